''' <summary>The institutional clients as loaded into InstClientArr from inst.mas.</summary>
Public Class frmQR_InstMaster
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Inst. Master", "Client Code|S", "Client Name|S", "Client Id|I", "Client Type|S", _
                   "Clearing Member Code|S", "Clearing Member Name|S", "Group Id|I")
    End Sub

    Protected Overrides Sub FillData()
        ' A master with no rows leaves InstClientArr unset.
        If Init.InstClientArr Is Nothing Then Exit Sub
        For i As Integer = 1 To Init.InstClientArr.GetLength(0) - 1
            With Init.InstClientArr(i)
                AddRow(.ClientCode, .ClientName, .ClientId, .ClientType, .ClrMemberCd, .ClrMemberName, .GroupId)
            End With
        Next
    End Sub
End Class
