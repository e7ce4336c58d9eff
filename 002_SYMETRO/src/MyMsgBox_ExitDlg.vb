''' <summary>
''' Exit confirmation dialog that records which button closed it in SelButton: 1 is log off and
''' exit, 2 is exit anyway, 3 is cancel.
''' </summary>
Public Class MyMsgBox_ExitDlg
    ''' <summary>
    ''' Stays 1 if the form is closed without a button.
    ''' </summary>
    Public SelButton As Integer = 1

    Private Sub MyMsgBox_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub btnLogoffAndExit_Click(sender As Object, e As EventArgs) Handles btnLogoffAndExit.Click
        SelButton = 1
        Me.Close()
    End Sub

    Private Sub btnExitAnyway_Click(sender As Object, e As EventArgs) Handles btnExitAnyway.Click
        SelButton = 2
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        SelButton = 3
        Me.Close()
    End Sub
End Class
