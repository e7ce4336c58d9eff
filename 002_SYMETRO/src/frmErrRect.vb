''' <summary>The submitted error rectifications, as DL_ErrRect writes them to ErrorRectFileName.</summary>
Public Class frmErrRect
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Submitted Error Rectification", "Trade No|I", "Contract|S", "Quantity|I", "Price|R", "Client Code|S", _
                   "New Client Code|S", "Time|S", "Status|S", "Type|S")
    End Sub

    Protected Overrides Sub FillData()
        If Not IO.File.Exists(Init.PathStr & "\" & Init.ErrorRectFileName) Then Exit Sub
        For Each Line As String In IO.File.ReadAllLines(Init.PathStr & "\" & Init.ErrorRectFileName)
            Dim F() As String = Line.Split("|"c)
            If F.Length < 9 Then Continue For
            AddRow(Val(F(0)), F(1), Val(F(2)), Val(F(3)) / 100, F(4), F(5), F(6), F(7), F(8))
        Next
    End Sub
End Class
