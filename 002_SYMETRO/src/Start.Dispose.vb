Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form overrides dispose to clean up the component list: a closed main window's timers stop,
    ''' so its broadcast and ticker timer does not write into its disposed ticker boxes.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
