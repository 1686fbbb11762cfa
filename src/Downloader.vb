' Downloads one file asynchronously with a WebClient, shows a thumbnail built from the ID, and
' reports progress, speed and time left on the DownloadStatus control. Download wires the handlers
' and starts the transfer, the stopwatch and a one-second timer. The progress handler stores
' BytesReceived, the timer turns it into Speed, and the next progress event displays that Speed.
' DownloadCompleted reports the outcome, then stops the timer and resets the stopwatch, while the
' cancel button cancels the transfer and deletes the partial file.
Imports System.ComponentModel, System.IO, System.Net
Public Class Downloader
    ''' <summary>
    ''' BytesReceived is written by the progress handler and read by GetSpeedNOW. Second counts
    ''' timer ticks, and Speed holds the latest average in KB per second.
    ''' </summary>
    Dim BytesReceived As Long, Speed As Long, Second As Integer
    Dim outputFile_ As String
    Dim sw As New Stopwatch
    Dim wc As New WebClient
    ' Initialize the timer
    Dim GetSpeed As New Timer With {.Interval = 1000}
    Sub Download(videoURL As String, outputFile As String, ID As String)
        ' Try to start the download
        Try
            ' Kept in a field so the cancel, error and completion paths can name or delete the
            ' same file.
            outputFile_ = outputFile
            video_PictureBox.ImageLocation = String.Format("http://i3.ytimg.com/vi/{0}/default.jpg", ID)
            ' Initialize the event handlers
            AddHandler wc.DownloadFileCompleted, AddressOf DownloadCompleted
            AddHandler wc.DownloadProgressChanged, Sub(sender, e)
                                                       If e.ProgressPercentage > 0 Then
                                                           ' BytesReceived is for Speed
                                                           BytesReceived = e.BytesReceived
                                                           ' Get time
                                                           Dim ts As TimeSpan = sw.Elapsed, secondsElapsed As Integer = Convert.ToInt32(ts.TotalSeconds), Interval As Decimal = Convert.ToDecimal((secondsElapsed / e.ProgressPercentage) * 100)
                                                           ' Timeleft
                                                           Dim RemainingTime As New TimeSpan(0, 0, Convert.ToInt32(Interval - ts.TotalSeconds))
                                                           ' Inform
                                                           DownloadStatus.Value = e.ProgressPercentage
                                                           lblDownloadName.Text = "Downloading: " & Path.GetFileName(outputFile)
                                                           ' Speed is the value from the last timer tick, so it
                                                           ' stays 0 until the first tick.
                                                           DownloadStatus.Text = FormatBytes(e.BytesReceived) & " of " & FormatBytes(e.TotalBytesToReceive) & " | Speed: " & FormatKB(Speed) & " | Time Left: " & RemainingTime.ToString() & " | " & e.ProgressPercentage & "%"
                                                       End If
                                                   End Sub
            AddHandler GetSpeed.Tick, AddressOf GetSpeedNOW
            wc.DownloadFileAsync(New Uri(videoURL), outputFile_)
            sw.Start()
            GetSpeed.Start()
        Catch ex As Exception
            ' Inform error
            MsgBox(ex.StackTrace, MsgBoxStyle.Critical, ex.Message)
        End Try
    End Sub
    Function FormatBytes(bytes As Long) As String
        Dim Suffix() As String = {"Bytes", "KB", "MB", "GB", "TB", "PB", "EB"}
        ' The floor of the base-1024 logarithm picks the unit, for example 1,536,000 bytes gives i
        ' = 2, which formats as "1.46 MB".
        Dim i As Double = Math.Floor(Math.Log(bytes, 1024))
        ' Keeps the index within the seven suffixes.
        If i >= Suffix.Length Then
            i -= 1
        End If
        Return String.Format("{0} {1}", Format(bytes / Math.Pow(1024, i), "###,###,##0.00"), Suffix(CInt(i)))
    End Function
    Function FormatKB(kb As Long) As String
        ' Values from 1024 upward are shown in MB, so 2048 gives "2.00 MB\s", while 500 gives "500
        ' KB\s".
        If kb > 1023 Then
            ' Format to MB
            Return Format(kb / 1024, "###,###,##0.00") & " MB\s"
        Else
            ' Format to KB
            Return kb & " KB\s"
        End If
    End Function
    ''' <summary>
    ''' Runs once per timer tick, so Second approximates the elapsed seconds and Speed is an average
    ''' since the start. For example, 5,000,000 bytes after 10 ticks gives 5000 KB and a Speed of
    ''' 500.
    ''' </summary>
    Private Sub GetSpeedNOW()
        ' Second
        Second += 1
        ' Convert bytes to KB
        Dim KB As Integer = Convert.ToInt32(BytesReceived / 1000)
        ' Speed
        Speed = Convert.ToInt32(KB / Second)
    End Sub
    Private Sub Snooze(ByVal seconds As Integer)
        ' The loop runs seconds * 100 + 1 times at 10 ms each and pumps the message loop, so the
        ' UI keeps responding while it waits.
        For I As Integer = 0 To seconds * 100
            ' 10 miliseconds.
            System.Threading.Thread.Sleep(10)
            Application.DoEvents()
        Next
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If wc.IsBusy Then
            ' Cancel the download
            wc.CancelAsync()
            wc.Dispose()
            ' Wait for the download to cancel
            Snooze(1)
            Try
                ' Delete the file
                File.Delete(outputFile_)
            Catch
                ' Ignore
            End Try
        End If
    End Sub
    Private Sub Downloader_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using border As New Pen(Brushes.Silver, 2)
            e.Graphics.DrawRectangle(border, 0, 0, Width, Height)
        End Using
    End Sub
    ''' <summary>
    ''' A cancelled download is not deleted here, because btnCancel_Click already deletes it. An
    ''' error deletes the partial file.
    ''' </summary>
    Private Sub DownloadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ' Get status
        If e.Cancelled Then
            ' Cancelled
            frmMain.NotifyIcon1.ShowBalloonTip(3000, "Canceled!", Path.GetFileName(outputFile_), ToolTipIcon.None)
            DownloadStatus.Text = "Canceled!"
            DownloadStatus.GradientColor1 = Color.Red
            ' Fills the bar so the red colour shows across the whole bar.
            DownloadStatus.Value = 100
            DownloadStatus.Refresh()
        Else
            If e.Error IsNot Nothing Then
                ' Error
                frmMain.NotifyIcon1.ShowBalloonTip(3000, "Error Downloading...", Path.GetFileName(outputFile_), ToolTipIcon.Error)
                DownloadStatus.Text = e.Error.Message
                DownloadStatus.GradientColor1 = Color.Red
                DownloadStatus.Value = 100
                DownloadStatus.Refresh()
                Try
                    ' Delete
                    File.Delete(outputFile_)
                Catch
                    ' Ignore
                End Try
            Else
                ' The file is downloaded completely!
                frmMain.NotifyIcon1.ShowBalloonTip(3000, "Finish!", Path.GetFileName(outputFile_), ToolTipIcon.Info)
                DownloadStatus.Text = "Finish!"
                DownloadStatus.GradientColor1 = Color.Yellow
                DownloadStatus.Refresh()
            End If
        End If
        ' Stop the Timer
        GetSpeed.Stop()
        ' Stop the Stopwatch
        sw.Stop()
        sw.Reset()
        ' Disable the cancel button
        btnCancel.Enabled = False
        ' Renames the control with a "Remove!" prefix plus the current millisecond, after the
        ' timer, stopwatch and cancel button are shut down.
        Name = "Remove!" & Now.Millisecond.ToString
    End Sub
End Class
