Imports EM3.V2.Base.AccountAssignment
Imports EM3.V2.Base.EM3Invoice
Imports EM3.V2.Base.AccountAssignment.MatchCodes
