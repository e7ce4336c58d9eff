''' <summary>
''' Shows a details form that takes its action bar and cancel button colours from clsCustColor when
''' it loads, and closes on the cancel button or the Escape key.
''' </summary>
Public Class frmNewsDetails
    Public NewsDetStr As String

    Private Sub frmNewsDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frmNewsDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetColor()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the shared colours onto the panel and the cancel button and always returns True,
    ''' which the Load handler ignores.
    ''' </summary>
    Function SetColor() As Boolean
        Me.Panel1.BackColor = clsCustColor.ActionBar_BackColor
        Me.btnCancel.ForeColor = clsCustColor.ActionButton_ForeColor
        Me.btnCancel.BackColor = clsCustColor.ActionButton_BackColor
        Return True
    End Function
End Class
