''' <summary>Asked of the server: request 1445 (no payload), reply 1545 with 20-byte rows.</summary>
Public Class frmCollStatus
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Collateral Status", 1445, 1545, "Collateral Type|S|10", "|X|2", "Deposited|I|4", "Utilised|I|4")
    End Sub
End Class
