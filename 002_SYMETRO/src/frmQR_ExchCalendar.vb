''' <summary>
''' Asked of the server: request 1441 (no payload), reply 1541 with 48-byte rows. Its grid is also
''' the skin that clsCustColor.SetGridSkin and Utility.SetGridSkin copy to every grid.
''' </summary>
Public Class frmQR_ExchCalendar
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Exchange Calendar", 1441, 1541, "Date|D|8", "Description|S|40")
    End Sub
End Class
