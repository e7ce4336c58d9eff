''' <summary>
''' Upgrade prompt whose upgrade button downloads update files and starts AppUpdater.exe, or asks
''' the user to check the VPN if the download reports failure. Either button then ends the whole
''' application with End.
''' </summary>
Public Class MyMsgBox_99
    Public TitleStr As String
    Public MsgStr As String

    Private Sub MyMsgBox_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnUpgradeNow.Click

        Try

            If Utility.DownloadUpdateFiles() Then
                Process.Start("AppUpdater.exe")
            Else
                MsgBox("Please check your VPN Connection.", MsgBoxStyle.Critical)
            End If


        Catch ex As Exception
            MsgBox("Error : " & ex.Message, MsgBoxStyle.Critical)


            ' Each failure is appended to the log with a timestamp, message and stack trace.
            Dim str As String = "Date :" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & vbNewLine
            str = str & ex.Message.ToString & vbNewLine
            str = str & ex.StackTrace.ToString & vbNewLine & vbNewLine

            ' The file name changes daily and is relative to the working directory, so failures on
            ' the same day go into one file.
            Dim ErrLogFile As String = "SELDAREXErrLog_" & DateTime.Now.ToString("yyyyMMdd") & ".txt"
            My.Computer.FileSystem.WriteAllText(ErrLogFile, str, True)

        End Try

        End


    End Sub

    Private Sub btnExitSELDAREX_Click(sender As Object, e As EventArgs) Handles btnExitSELDAREX.Click

        End

    End Sub
End Class
