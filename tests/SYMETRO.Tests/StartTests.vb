<Collection("Init")>
Public Class StartTests

    <Fact>
    Public Sub StartOpensWithItsResourcesMenusAndBridge()
        Dim Main As New Start
        Main.Show()
        Assert.True(Main.IsMdiContainer)
        Assert.Equal("Access", Main.MainMenuStrip.Items(0).Text)
        Assert.Same(Init.NIML_MsgBridge, Init.MITAREN_MsgBridge)
        Assert.NotNull(Main.PostUMSFetchArr)
        Main.Close()
    End Sub

End Class
