Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: one thread that works like the program's, and the video site's stand-in.</summary>
Module Helpers
    Dim Site As VideoSite.VideoSite
    ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Dim UiThread As Thread
    ''' <summary>The links whose connection to the stand-in was secured.</summary>
    Friend ReadOnly SecureRequests As New Concurrent.ConcurrentQueue(Of Uri)
    ReadOnly DownloadDir As FieldInfo = GetType(frmMain).GetField("DownloadDir", BindingFlags.Instance Or BindingFlags.NonPublic)

    ''' <summary>
    ''' Runs the body on the one thread that holds every window of the tests (Mono marshals to the
    ''' first thread that makes a WindowsFormsSynchronizationContext), with the context that
    ''' Application.Run gives the program, and disposes that thread's frmMain afterwards.
    ''' </summary>
    Sub OnUiThread(body As Action)
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                      For Each job As Action In Work.GetConsumingEnumerable()
                                          job()
                                      Next
                                  End Sub) With {.IsBackground = True}
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         Global.PelriTia.My.MyProject.Forms.frmMain = Nothing
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>The default frmMain, as the program opens it, with its downloads in a new folder.</summary>
    Function MainWindow() As frmMain
        Dim window As frmMain = Global.PelriTia.My.MyProject.Forms.frmMain
        Dim dir As String = Path.Combine(Path.GetTempPath(), "PelriTia-" & Guid.NewGuid().ToString("N")) & "/"
        DownloadDir.SetValue(window, dir)
        window.Show()
        Return window
    End Function

    ''' <summary>The folder that the window downloads into.</summary>
    Function DownloadFolder(window As frmMain) As String
        Return DownloadDir.GetValue(window)
    End Function

    ''' <summary>Calls an event handler of the program, as a click or hover on its control does.</summary>
    Sub Raise(target As Object, handler As String)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {Nothing, Nothing})
    End Sub

    ''' <summary>Pumps messages until done, for at most the seconds given.</summary>
    Function WaitFor(done As Func(Of Boolean), seconds As Integer) As Boolean
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do Until done() OrElse clock.Elapsed.TotalSeconds > seconds
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ''' <summary>Starts the stand-in on a free loopback port once, and points the proxy at it.</summary>
    Function SiteFolder() As String
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "videos")
        If Site Is Nothing Then
            Dim port As Integer = VideoSite.VideoSite.FreePort()
            Site = New VideoSite.VideoSite(folder, port)
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("localhost", port)
            ' Trusts the stand-in's certificate alone, as a user does with cert-sync.
            Net.ServicePointManager.ServerCertificateValidationCallback =
                Function(sender, certificate, chain, errors)
                    SecureRequests.Enqueue(CType(sender, Net.HttpWebRequest).RequestUri)
                    Return certificate.GetCertHashString() = Site.Certificate.GetCertHashString()
                End Function
        End If
        Return folder
    End Function
End Module
