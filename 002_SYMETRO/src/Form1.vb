''' <summary>
''' Shows Start's four values as label text on each refresh click; ResetVar sets all four to zero
''' and always returns True.
''' </summary>
Public Class Form1

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        lblVar1.Text = CStr(Start.Var1)
        lblVar2.Text = CStr(Start.Var2)
        lblVar3.Text = CStr(Start.Var3)
        lblVar4.Text = CStr(Start.Var4)
    End Sub
    Function ResetVar() As Boolean
        ' The labels keep showing the old values until the refresh button is clicked again.
        Start.Var1 = 0
        Start.Var2 = 0
        Start.Var3 = 0
        Start.Var4 = 0
        Return True
    End Function
End Class
