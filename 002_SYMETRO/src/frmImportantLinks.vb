''' <summary>
''' On load, points the embedded browser at gURL over plain HTTP.
''' </summary>
Public Class frmImportantLinks
    Private Sub frmImportantLinks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        wbImportantLink.Navigate("http://" & gURL)
    End Sub
End Class
