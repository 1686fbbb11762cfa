' Builds a Windows Forms front end that fetches a YouTube watch page, pulls the stream addresses
' out of its raw text, and lists one row per stream with a format description, the signed address,
' a file name and the video ID. The generate button runs GenerateLink, which uses DownloadString,
' URLDecode, GetTitle, GetInfo and GetExtension to fill the videoInfo list. The download button
' reads a single selected row back by column position and hands it to a new Downloader control
' stacked in the Stack panel. The form also manages the shared download folder and toggles between
' the desktop and the tray icon.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmMain

    '---------------------------------------------------------------------
    ' Variables
    Dim DownloadDir As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\PelriTia\"


    ''' <summary>
    ''' Reads the whole response at url as text; on any failure it shows the message and returns an
    ''' empty string instead of throwing.
    ''' </summary>
    Public Function DownloadString(ByVal url As String) As String
        Dim str As String
        Try
            Dim wreq As System.Net.WebRequest = System.Net.WebRequest.Create(url)
            Using wresp As System.Net.WebResponse = wreq.GetResponse()
                ' The body is always decoded as UTF-8, whatever character set the server declares.
                Dim sr As New System.IO.StreamReader(wresp.GetResponseStream(), System.Text.Encoding.UTF8)
                str = sr.ReadToEnd()
                wresp.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
            ' With an empty page, GenerateLink's Split gives a one-element array, so its loop
            ' never runs and the list stays empty.
            str = ""
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Takes the text between the first "&lt;title&gt;" and the next "&lt;/title&gt;", then strips
    ''' characters Windows forbids in file names and the site suffix. For example "a: b - YouTube"
    ''' becomes "a b".
    ''' </summary>
    Public Function GetTitle(ByVal html As String) As String
        Dim s2 As String = html.Substring(html.IndexOf("<title>") + 7)
        s2 = s2.Remove(s2.IndexOf("</title>"))
        Return (Regex.Replace(s2, "[\\/:""*?<>|]+", "")).Replace(" - YouTube", "")
    End Function

    ''' <summary>
    ''' Decodes form-style escapes: "+" becomes a space, and "%" plus two hex digits becomes one
    ''' character, so "a%2Fb+c" gives "a/b c".
    ''' </summary>
    Public Function URLDecode(ByVal Source As String) As String
        Dim sb As System.Text.StringBuilder = _
            New System.Text.StringBuilder()

        Dim i As Integer
        For i = 0 To Source.Length - 1
            Select Case Source.Chars(i)
                Case "+"
                    sb.Append(" ")
                ' The two hex digits are read from positions i+1 and i+2, so a "%" within the last
                ' two characters throws an index error. Advancing i by 2 here, plus the loop's own
                ' step, skips past the escape.
                Case "%"
                    sb.Append( _
                        Chr(Int("&H" & _
                            Source.Chars(i + 1) _
                            & Source.Chars(i + 2)))
                        )
                    i = i + 2
                Case Else
                    sb.Append(Source.Chars(i))
            End Select
        Next
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Chooses the file extension by substring match on the itag parameter, testing the groups in
    ''' order; the first group that matches wins.
    ''' </summary>
    Public Function GetExtension(ByVal e As String) As String
        If e.Contains("itag=34") OrElse e.Contains("itag=35") OrElse e.Contains("itag=5") OrElse e.Contains("itag=6") OrElse e.Contains("itag=120") Then
            Return ".FLV"
        ElseIf e.Contains("itag=18") OrElse e.Contains("itag=22") OrElse e.Contains("itag=37") OrElse e.Contains("itag=38") OrElse e.Contains("itag=82") OrElse e.Contains("itag=83") OrElse e.Contains("itag=84") OrElse e.Contains("itag=85") Then
            Return ".MP4"
        ElseIf e.Contains("itag=13") OrElse e.Contains("itag=17") OrElse e.Contains("itag=36") Then
            Return ".3GP"
        ElseIf e.Contains("itag=43") OrElse e.Contains("itag=44") OrElse e.Contains("itag=45") OrElse e.Contains("itag=46") OrElse e.Contains("itag=100") OrElse e.Contains("itag=101") OrElse e.Contains("itag=102") Then
            Return ".WebM"
        Else
            Return ".Unknown"
        End If
    End Function


    ''' <summary>
    ''' Describes the stream format for the list's first column. Matching is by substring and the
    ''' first match wins, so "itag=5" also matches any tag that starts with 5.
    ''' </summary>
    Public Function GetInfo(ByVal e As String) As String
        If e.Contains("itag=13") Then
            Return "3GP MPEG-4 Visual 0.5 AAC"
        ElseIf e.Contains("itag=17") Then
            Return "3GP 144p MPEG-4 Visual Simple 0.05 AAC 24k"
        ElseIf e.Contains("itag=36") Then
            Return "3GP 240p MPEG-4 Visual Simple 0.17 AAC 38k"
        ElseIf e.Contains("itag=5") Then
            Return "FLV 240p Sorenson H.263 0.25 MP3 64k"
        ElseIf e.Contains("itag=6") Then
            Return "FLV 270p Sorenson H.263 0.8 MP3 64k"
        ElseIf e.Contains("itag=34") Then
            Return "FLV 360p H.264 Main 0.5 AAC 128k"
        ElseIf e.Contains("itag=35") Then
            Return "FLV 480p H.264 Main 0.8-1 AAC 128k"
        ElseIf e.Contains("itag=120") Then
            Return "FLV 720p AVC Main@L3.1 2 AAC 128k"
        ElseIf e.Contains("itag=18") Then
            Return "MP4 360p H.264 Baseline 0.5 AAC 96k"
        ElseIf e.Contains("itag=22") Then
            Return "MP4 720p H.264 High 2-2.9 AAC 192k"
        ElseIf e.Contains("itag=37") Then
            Return "MP4 1080p H.264 High 3–4.3 AAC 192k"
        ElseIf e.Contains("itag=38") Then
            Return "MP4 3072p H.264 High 3.5-5 AAC 192k"
        ElseIf e.Contains("itag=82") Then
            Return "MP4 360p H.264 3D 0.5 AAC 96k"
        ElseIf e.Contains("itag=83") Then
            Return "MP4 240p H.264 3D 0.5 AAC 96k"
        ElseIf e.Contains("itag=84") Then
            Return "MP4 720p H.264 3D 2-2.9 AAC 152k"
        ElseIf e.Contains("itag=85") Then
            Return "MP4 520p H.264 3D 2-2.9 AAC 152k"
        ElseIf e.Contains("itag=43") Then
            Return "WebM 360p VP8 0.5 Vorbis 128k"
        ElseIf e.Contains("itag=44") Then
            Return "WebM 480p VP8 1 Vorbis 128k"
        ElseIf e.Contains("itag=45") Then
            Return "WebM 720p VP8 2 Vorbis 192k"
        ElseIf e.Contains("itag=46") Then
            Return "WebM 1080p VP8 Vorbis 192k"
        ElseIf e.Contains("itag=100") Then
            Return "WebM 360p VP8 3D Vorbis 128k"
        ElseIf e.Contains("itag=101") Then
            Return "WebM 360p VP8 3D Vorbis 192k"
        ElseIf e.Contains("itag=102") Then
            Return "WebM 720p VP8 3D Vorbis 192k"
        Else
            Return "Unknown"
        End If
    End Function

    ''' <summary>
    ''' Clears the list first, so each run replaces the earlier results. Any exception in parsing is
    ''' shown with its stack trace rather than rethrown.
    ''' </summary>
    Public Sub GenerateLink(ByVal videoURL As String)
        videoInfo.Items.Clear()

        Try
            Dim url As String = videoURL
            If url.StartsWith("https://") Then

            ElseIf url.StartsWith("http://") Then

            Else

                url = "http://" & url

            End If
            url = url.Replace("youtu.be/", "youtube.com/watch?v=")
            url = url.Replace("www.youtube.com", "youtube.com")
            If url.StartsWith("http://youtube.com/v/") OrElse url.StartsWith("https://youtube.com/v/") Then

                url = url.Replace("youtube.com/v/", "youtube.com/watch?v=")

            ElseIf url.StartsWith("http://youtube.com/watch#") OrElse url.StartsWith("https://youtube.com/watch#") Then

                url = url.Replace("youtube.com/watch#", "youtube.com/watch?")

            End If

            ' Everything after the first "v=" is kept, so "watch?v=abc&t=5" yields "abc&t=5".
            Dim videoID As String = url.Substring(url.IndexOf("v=") + 2)
            Dim data As String = DownloadString(url)
            ' Both splits run over the same raw page, and the a-th url piece is paired with the
            ' a-th sig piece. A page with fewer sig pieces than url pieces makes the indexing
            ' throw, which ends in the catch below.
            Dim Links() As String = Split(data, "26url=")
            Dim sig() As String = Split(data, "sig=")

            ' Piece 0 is the text before the first marker, so real entries start at 1.
            For a As Integer = 1 To Links.Length - 1

                ' Each piece is cut at the first backslash, the escaped end of the value in the
                ' page text, then the decoded address gets its signature appended.
                Dim link As String = URLDecode(Links(a).Remove(Links(a).IndexOf("\"))) & "&signature=" & sig(a).Remove(sig(a).IndexOf("\"))

                ' The column order (info, link, file name, ID) must match the SubItems indexes
                ' read in btnDownloadSelected_Click.
                Dim item As New ListViewItem(GetInfo(link))
                item.SubItems.Add(link)
                item.SubItems.Add(GetTitle(data) & GetExtension(link))
                item.SubItems.Add(videoID)
                videoInfo.Items.Add(item)

            Next

        Catch ex As Exception

            MsgBox(ex.StackTrace, MsgBoxStyle.Critical, ex.Message)

        End Try

    End Sub

    Private Sub btnGenerateLinks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateLinks.Click
        If txtURL.Text.Contains("youtube.com/") OrElse txtURL.Text.Contains("youtu.be/") Then
            GenerateLink(txtURL.Text)
        Else
            MsgBox("Please enter a valid youtube video url!", MsgBoxStyle.Exclamation, "Invalid URL")
        End If
    End Sub

    ''' <summary>
    ''' Acts only when exactly one row is selected; with none or several selected, nothing happens.
    ''' </summary>
    Private Sub btnDownloadSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadSelected.Click

        If videoInfo.SelectedItems.Count = 1 Then

            Dim v As String = videoInfo.SelectedItems(0).SubItems(1).Text
            Dim t As String = videoInfo.SelectedItems(0).SubItems(2).Text
            Dim id As String = videoInfo.SelectedItems(0).SubItems(3).Text


            Dim c As New Downloader
            c.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            ' Leaves a 30-pixel margin inside the panel. Because the control is anchored left and
            ' right, it stretches when Stack resizes.
            c.Width = Stack.Width - 30
            c.Download(v, DownloadDir & t, id)
            Stack.Controls.Add(c)

        End If

    End Sub

    ''' <summary>
    ''' Hovering over the box replaces its text with the clipboard's whenever the clipboard holds a
    ''' YouTube-style link, discarding anything typed.
    ''' </summary>
    Private Sub txtURL_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.MouseHover
        If Clipboard.GetText.Contains("youtube.com/") OrElse Clipboard.GetText.Contains("youtu.be/") Then
            txtURL.Text = Clipboard.GetText
        End If
    End Sub

    Private Sub btnClear_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnClear.LinkClicked
        Dim i As Control
        ' Walks backwards so that removing a control does not shift the indexes still to be
        ' visited. Only controls whose Name carries the "Remove!" marker are taken out and
        ' disposed.
        For a As Integer = Stack.Controls.Count - 1 To 0 Step -1

            i = Stack.Controls(a)
            If i.Name.Contains("Remove!") Then

                Stack.Controls.Remove(i)
                i.Dispose()

            End If

        Next
    End Sub

    Private Sub btnDownloads_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnDownloads.LinkClicked
        System.Diagnostics.Process.Start(DownloadDir)
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Directory.Exists(DownloadDir) = False Then
            Directory.CreateDirectory(DownloadDir)
        End If
    End Sub

    ''' <summary>
    ''' Any state other than Normal, including Maximized, takes the show branch and restores the
    ''' window to Normal. The balloon tip stays up for 3000 ms.
    ''' </summary>
    Sub ShowHide()
        If Me.WindowState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Minimized
            Me.Hide()
            MinimizeToTrayToolStripMenuItem.Text = "Show to Destop"
            NotifyIcon1.ShowBalloonTip(3000, "DalleTec Video Downloader ", "Minimize to Tray", ToolTipIcon.Info)
        Else
            Me.Show()
            Me.WindowState = FormWindowState.Normal
            MinimizeToTrayToolStripMenuItem.Text = "Minimize to Tray"
        End If
    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        ' Only the left button toggles the window, so other buttons are left free for the icon's
        ' other uses.
        If e.Button = MouseButtons.Left Then ShowHide()
    End Sub

    Private Sub MinimizeToTrayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeToTrayToolStripMenuItem.Click
        ShowHide()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Mono ends the program without disposing the main window, and a tray icon still shown
        ' then hangs or fails in its finalizer, so the icon is removed here.
        NotifyIcon1.Dispose()
    End Sub
End Class
