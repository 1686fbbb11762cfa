''' <summary>Analyse, download and cancel, against the video site's stand-in.</summary>
Public Class SiteTests
    Const Link As String = "https://www.youtube.com/watch?v=aBcDeFgHiJ1"

    ''' <summary>Analyses the link, as "2). Analyse the URL" does.</summary>
    Sub Analyse(window As frmMain, url As String)
        window.txtURL.Text = url
        window.btnGenerateLinks.PerformClick()
    End Sub

    ''' <summary>Analyses the link and downloads its first format, as the two buttons do.</summary>
    Function StartDownload(window As frmMain, Optional signatureSuffix As String = "") As Downloader
        Analyse(window, Link)
        window.videoInfo.Items(0).Selected = True
        window.videoInfo.Items(0).SubItems(1).Text &= signatureSuffix
        window.btnDownloadSelected.PerformClick()
        ' The new download row is expected as the first control in Stack.
        Return window.Stack.Controls(0)
    End Function

    <Fact>
    Public Sub AnalysingListsOneRowPerFormat()
        SiteFolder()
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       Analyse(window, Link)
                       ' The callback in Helpers records each link whose connection was secured.
                       ' The watch page is expected to be fetched from youtube.com, without the
                       ' www of the typed link.
                       Assert.Contains(New Uri("https://youtube.com/watch?v=aBcDeFgHiJ1"), SecureRequests)
                       Dim rows = window.videoInfo.Items.Cast(Of ListViewItem)().Select(Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
                       Assert.Equal({"MP4 360p H.264 Baseline 0.5 AAC 96k|http://youtube.com/videoplayback?id=aBcDeFgHiJ1&itag=18&signature=" & VideoSite.VideoSite.Signature("aBcDeFgHiJ1", "18") & "|Sample clip one.MP4|aBcDeFgHiJ1",
                                     "WebM 360p VP8 0.5 Vorbis 128k|http://youtube.com/videoplayback?id=aBcDeFgHiJ1&itag=43&signature=" & VideoSite.VideoSite.Signature("aBcDeFgHiJ1", "43") & "|Sample clip one.WebM|aBcDeFgHiJ1"}, rows)
                       ' No folder exists for this id, so its watch page lists no formats. The
                       ' rows from the first analysis must also be gone.
                       Analyse(window, "youtu.be/NoSuchVideo")
                       Assert.Empty(window.videoInfo.Items)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ADownloadFinishesWithTheServedBytes()
        Dim served As Byte() = File.ReadAllBytes(Path.Combine(SiteFolder(), "aBcDeFgHiJ1", "18.mp4"))
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       Dim row As Downloader = StartDownload(window)
                       Assert.True(WaitFor(Function() row.DownloadStatus.Text = "Finish!", 30))
                       Assert.Equal(Color.Yellow, row.DownloadStatus.GradientColor1)
                       Assert.Equal(served, File.ReadAllBytes(DownloadFolder(window) & "Sample clip one.MP4"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ARefusedDownloadShowsTheErrorAndLeavesNoFile()
        SiteFolder()
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       ' A suffix of "0" spoils the signature.
                       Dim row As Downloader = StartDownload(window, "0")
                       ' The red gradient marks the failure, and the bar's text then carries the
                       ' status code.
                       Assert.True(WaitFor(Function() row.DownloadStatus.GradientColor1 = Color.Red, 30))
                       Assert.Contains("403", row.DownloadStatus.Text)
                       Assert.False(File.Exists(DownloadFolder(window) & "Sample clip one.MP4"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub CancellingARunningDownloadLeavesNoFile()
        SiteFolder()
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       Dim row As Downloader = StartDownload(window)
                       ' Waiting for some progress ensures the cancel lands mid-transfer; the
                       ' paced sending keeps the file from finishing first.
                       Assert.True(WaitFor(Function() row.DownloadStatus.Value > 0, 30))
                       Raise(row, "btnCancel_Click")
                       Assert.True(WaitFor(Function() row.DownloadStatus.Text = "Canceled!", 10))
                       Assert.Equal(Color.Red, row.DownloadStatus.GradientColor1)
                       ' A cancelled download must leave no partial file behind.
                       Assert.False(File.Exists(DownloadFolder(window) & "Sample clip one.MP4"))
                   End Sub)
    End Sub
End Class
