<Collection("Init")>
Public Class StartTests

    <Fact>
    Public Sub StartOpensWithItsResourcesMenusAndBridge()
        Dim OldPath = Init.PathStr
        Init.PathStr = IO.Path.Combine(IO.Path.GetTempPath(), "StartTest" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Init.PathStr)
        Try
            Dim Main As New Start
            Main.Show()
            Assert.True(Main.IsMdiContainer)
            Assert.Equal("Access", Main.MainMenuStrip.Items(0).Text)
            Assert.Same(Init.NIML_MsgBridge, Init.MITAREN_MsgBridge)
            Assert.NotNull(Main.PostUMSFetchArr)
            ' With no saved market watch, Load writes the default one.
            Assert.True(IO.File.Exists(Init.PathStr & "\MWConfig.xml"))
            Main.Close()
            ' A closed main window's timers stop: its tickers write no more into its disposed boxes.
            Assert.False(Main.BCastFetchTimer.Enabled)
        Finally
            IO.File.Delete(Init.PathStr & "\MWConfig.xml")
            IO.Directory.Delete(Init.PathStr, True)
            Init.PathStr = OldPath
        End Try
    End Sub

End Class
