Public Class CirQueueTests

    <Fact>
    Public Sub KeepsOrderPeeksAndWrapsAround()
        Dim q As New CirQueue(8)
        q.CQ_Append(New Byte() {1, 2, 3, 4, 5, 99}, 5)
        Assert.Equal(New Byte() {1, 2}, q.CQ_Fetch(2, True))
        Assert.Equal(5, q.CQ_Length)
        Assert.Equal(New Byte() {1, 2, 3}, q.CQ_Fetch(3, False))
        ' The next five bytes run past the end of the 8-byte buffer and wrap to its start.
        q.CQ_Append(New Byte() {6, 7, 8, 9, 10}, 5)
        Assert.Null(q.CQ_Fetch(8, True))
        Assert.Equal(New Byte() {4, 5, 6, 7, 8, 9, 10}, q.CQ_Fetch(7, False))
        Assert.Equal(0, q.CQ_Length)
    End Sub

End Class
