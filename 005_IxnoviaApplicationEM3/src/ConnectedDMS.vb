''' <summary>
''' Names the two document systems that can be connected, numbered from 1.
''' </summary>
Public Enum ConnectedDMS
    Invoice_net = 1
    ElectronicMail = 2
End Enum
