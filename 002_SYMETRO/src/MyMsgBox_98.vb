''' <summary>
''' Dialog offering an update: Yes calls Utility.DownloadUpdateFiles and on success launches
''' AppUpdater.exe and ends the whole process with End, otherwise asks the user to check the VPN
''' connection. Any exception is shown and appended, with time and stack trace, to a daily log file
''' in the working directory before the form closes; Continue just closes the form.
''' </summary>
Public Class MyMsgBox_98
    Inherits System.Windows.Forms.Form

    Public TitleStr, MsgStr As String


    Private Sub MyMsgBox_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try
            If Utility.DownloadUpdateFiles() Then
                System.Diagnostics.Process.Start("AppUpdater.exe")
                End
            Else
                MsgBox("Please check your VPN Connection.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox("Error : " & ex.Message, MsgBoxStyle.Critical)
            Dim strLog As String
            strLog = "Date :" & Date.Now.ToString("dd/MM/yyyy HH:mm:ss") & vbCrLf
            strLog = strLog & ex.Message.ToString & vbCrLf
            strLog = strLog & ex.StackTrace.ToString & vbCrLf & vbCrLf
            Dim strFile As String = "SELDAREXErrLog_" & System.DateTime.Now.ToString("yyyyMMdd") & ".txt"
            My.Computer.FileSystem.WriteAllText(strFile, strLog, True)
        End Try

        Me.Close()
    End Sub

    Private Sub btnExitSELDAREX_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        Me.Close()
    End Sub

End Class
