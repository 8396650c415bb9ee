Imports EM3.V2.Base
Imports Ixnovia.Base.FormulaParser
