''' <summary>The main window's jobs that need no video site: start, its rules, clear, tray, paste.</summary>
Public Class WindowTests

    <Fact>
    Public Sub LoadingTheWindowCreatesTheDownloadsFolder()
        ' MainWindow points DownloadDir at a new temp path that does not exist yet, so the folder
        ' existing shows that showing the window created it.
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       Assert.True(Directory.Exists(DownloadFolder(window)))
                       Assert.Equal(2, window.TabControl1.TabPages.Count)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheFirstMatchingFormatBranchWins()
        OnUiThread(Sub()
                       ' The format lookups are called on a window that is never shown.
                       Dim window As New frmMain
                       Assert.Equal(".MP4", window.GetExtension("videoplayback?itag=22&id=x"))
                       Assert.Equal("MP4 720p H.264 High 2-2.9 AAC 192k", window.GetInfo("videoplayback?itag=22&id=x"))
                       Assert.Equal(".WebM", window.GetExtension("videoplayback?itag=43"))
                       Assert.Equal("WebM 360p VP8 0.5 Vorbis 128k", window.GetInfo("videoplayback?itag=43"))
                       ' An itag with no branch, such as 99, falls through to ".Unknown" and
                       ' "Unknown".
                       Assert.Equal(".Unknown", window.GetExtension("videoplayback?itag=99"))
                       Assert.Equal("Unknown", window.GetInfo("videoplayback?itag=99"))
                       window.Dispose()
                   End Sub)
    End Sub

    <Fact>
    Public Sub LinksTitlesAndSizesAreDecodedAndFormatted()
        OnUiThread(Sub()
                       Dim window As New frmMain, row As New Downloader
                       ' "+" decodes to a space and %2F to "/".
                       Assert.Equal("a b/c", window.URLDecode("a+b%2Fc"))
                       ' From the first title only, " - YouTube" is cut and "/" and ":" are
                       ' dropped, so "a/b: c" becomes "ab c".
                       Assert.Equal("ab c", window.GetTitle("<html><title>a/b: c - YouTube</title><title>x</title>"))
                       ' 1572864 is 1.5 × 1048576, shown with two decimals.
                       Assert.Equal("1.50 MB", row.FormatBytes(1572864))
                       ' FormatKB takes kilobytes: 2048 KB becomes 2.00 MB, while 512 stays in KB
                       ' without decimals.
                       Assert.Equal("2.00 MB\s", row.FormatKB(2048))
                       Assert.Equal("512 KB\s", row.FormatKB(512))
                       window.Dispose()
                       row.Dispose()
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClearAllRemovesOnlyFinishedRows()
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       ' A name starting with "Remove!" marks a row as finished for the clear
                       ' link; the unnamed row stands for a running download.
                       Dim finished As New Downloader With {.Name = "Remove!123"}, running As New Downloader
                       window.Stack.Controls.Add(finished)
                       window.Stack.Controls.Add(running)
                       Raise(window, "btnClear_LinkClicked")
                       ' Only the running row may remain, and the removed row must be disposed.
                       Assert.Equal({running}, window.Stack.Controls.Cast(Of Control)())
                       Assert.True(finished.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheTrayMenuHidesShowsAndCloses()
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       Assert.True(window.NotifyIcon1.Visible)
                       ' The same menu item toggles; its first click hides the window and relabels
                       ' the item.
                       window.MinimizeToTrayToolStripMenuItem.PerformClick()
                       ' The window manager minimises the window; the menu then brings it back.
                       Assert.True(WaitFor(Function() window.WindowState = FormWindowState.Minimized, 10))
                       Assert.False(window.Visible)
                       Assert.Equal("Show to Destop", window.MinimizeToTrayToolStripMenuItem.Text)
                       window.MinimizeToTrayToolStripMenuItem.PerformClick()
                       Assert.True(window.Visible)
                       Assert.True(WaitFor(Function() window.WindowState = FormWindowState.Normal, 10))
                       Assert.Equal("Minimize to Tray", window.MinimizeToTrayToolStripMenuItem.Text)
                       ' Closing through the menu disposes the window; OnUiThread then clears the
                       ' default form.
                       window.CloseToolStripMenuItem.PerformClick()
                       Assert.True(window.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub HoveringPastesACopiedVideoLinkOnly()
        OnUiThread(Sub()
                       Dim window As frmMain = MainWindow()
                       ' The clipboard needs an STA thread, which the shared UI thread is.
                       Clipboard.SetText("some other text")
                       ' Text that is not a video link must leave the box empty.
                       Raise(window, "txtURL_MouseHover")
                       Assert.Equal("", window.txtURL.Text)
                       Clipboard.SetText("https://youtu.be/aBcDeFgHiJ1")
                       Raise(window, "txtURL_MouseHover")
                       Assert.Equal("https://youtu.be/aBcDeFgHiJ1", window.txtURL.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheBarFillsValueOverMaximumOfItsWidth()
        OnUiThread(Sub()
                       ' A value of 25 of 100 on 200 pixels clips the fill at 200 * 25 \ 100 = 50
                       ' pixels.
                       Dim bar As New pBar With {.Width = 200, .Height = 16, .Maximum = 100, .Value = 25}
                       Dim picture As New Bitmap(200, 16)
                       ' DrawToBitmap runs OnPaint without the bar being shown.
                       bar.DrawToBitmap(picture, New Rectangle(0, 0, 200, 16))
                       ' Both ends of the quarter are filled alike, and the rest is the unfilled track.
                       Assert.Equal(picture.GetPixel(10, 8), picture.GetPixel(45, 8))
                       ' The gradient is vertical, so along row 8 the fill has a single colour; x
                       ' = 45 lies inside the 50-pixel clip and x = 55 outside it.
                       Assert.NotEqual(picture.GetPixel(45, 8), picture.GetPixel(55, 8))
                       ' Both points lie clear of the 6-pixel corner arcs, on the unfilled dark
                       ' track.
                       Assert.Equal(picture.GetPixel(55, 8), picture.GetPixel(190, 8))
                       bar.Dispose()
                   End Sub)
    End Sub
End Class
