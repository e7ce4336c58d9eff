''' <summary>
''' Shows a message in a dialog that closes itself after a delay based on the message's word count,
''' or at once when OK is clicked. Callers must set MsgStr before showing it, since Trim on Nothing
''' throws.
''' </summary>
Public Class MyMsgBox

    Public TitleStr As String
    Public MsgStr As String

    Private Sub MyMsgBox_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        lblText.Text = MsgStr.Trim
        Me.Text = TitleStr

        Dim AryWord() As String
        AryWord = MsgStr.Split(" ")

        Dim i, cnt As Integer

        For i = 0 To AryWord.Length - 1
            ' Empty entries from repeated spaces and one-character words are not counted.
            If AryWord(i).Trim.Length > 1 Then
                cnt += 1
            End If
        Next

        ' For example, five counted words give 5 / 2.5 * 1000 = 2000 ms, and adding 2000 gives
        ' 4000 ms.
        Dim tmrInt As Integer = cnt / 2.5 * 1000 '2.5 words shows per second and convert to mili sec
        tmrInt += 2000 'OK Button Time
        ' Only zero or one counted words fall below the floor: one word gives 2400 ms, which
        ' becomes 2500.
        Timer1.Interval = IIf(tmrInt < 2500, 2500, tmrInt) 'Min Time 2.5 Sec
        Timer1.Start()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Timer1.Stop()
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Me.Close()
    End Sub
End Class
