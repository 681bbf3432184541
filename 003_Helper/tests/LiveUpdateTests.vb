Imports System.Collections.Concurrent
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Runtime.ExceptionServices
Imports System.Threading

' The forms share one UI thread, and the update folders in %TEMP% are fixed: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Part 003's live update as the host program runs it: its tray form (ProcForm) running, the update
''' forms made with the package's address on a local update server (127.0.0.1) and shown, and the
''' user's "upgrade now" click. The tests run as the GarroVik program (see the project file).
''' </summary>
Public Class LiveUpdateTests
    Implements IDisposable

    ''' <summary>
    ''' The fallback page of the GarroVik program. Common.OpenExplorer gives it to Process.Start,
    ''' which under Mono first runs it as a program name looked up on PATH: a script at that name,
    ''' in a folder put first on PATH, stands for the browser. It only writes the name it was run by
    ''' to Opened, so no browser starts and nothing is fetched.
    ''' </summary>
    Private Const FallbackPage As String = "https://www.remoteapp.example/get.html"
    Private Shared ReadOnly Browser As String = Path.Combine(Path.GetTempPath(), "helper-tests-bin")
    Private Shared ReadOnly Opened As String = Path.Combine(Browser, "opened.txt")

    Shared Sub New()
        Dim script As String = Browser & "/" & FallbackPage
        Directory.CreateDirectory(Path.GetDirectoryName(script))
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & Opened & """" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Browser & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim ui As New Thread(Sub()
                                 For Each job As Action In UiJobs.GetConsumingEnumerable()
                                     job()
                                 Next
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
    End Sub

    ''' <summary>
    ''' The jobs of the one UI thread that runs them all, as a program has one: under Mono,
    ''' WindowsFormsSynchronizationContext posts to the thread that made the first one.
    ''' </summary>
    Private Shared ReadOnly UiJobs As New BlockingCollection(Of Action)()

    Private Shared ReadOnly AppFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Private Shared ReadOnly FormFolder As String = Path.Combine(Path.GetTempPath(), "GarroVikUpgrade")
    Private Shared ReadOnly HelperFolder As String = Path.Combine(Path.GetTempPath(), "tbUpgrade")
    Private Shared ReadOnly Lang As New LanguageInterface()

    Private ReadOnly mServer As New UpdateServer()
    Private ReadOnly mProgram As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly mMainExe As String = Path.Combine(mProgram, "Client.exe")
    Private ReadOnly mBoxes As New List(Of String)
    Private mTray As ProcForm

    Public Sub New()
        Directory.CreateDirectory(mProgram)
        File.WriteAllText(mMainExe, "v1")
        File.Delete(Opened)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mServer.Dispose()
        For Each folder As String In {mProgram, FormFolder, HelperFolder}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        File.Delete(Path.Combine(AppFolder, "hash.ini"))
    End Sub

    ''' <summary>
    ''' Runs the job as the host does: on its UI thread with the tray form running, where a message
    ''' box is answered (closed) as soon as it shows and its caption kept in mBoxes.
    ''' </summary>
    Private Sub AsHost(ByVal job As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            UiJobs.Add(Sub()
                           Dim boxes As New System.Windows.Forms.Timer With {.Interval = 50}
                           Try
                               SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                               ' The tray form's window, made and hidden as the tray form keeps it
                               ' (showing it would open the program's main window as well).
                               mTray = New ProcForm()
                               Dim window As IntPtr = mTray.Handle
                               AddHandler boxes.Tick, Sub()
                                                          ' Mono's message box is the form MessageBox+MessageBoxForm.
                                                          For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                                              mBoxes.Add(box.Text)
                                                              box.Close()
                                                          Next
                                                      End Sub
                               boxes.Start()
                               job()
                           Catch ex As Exception
                               failure = ExceptionDispatchInfo.Capture(ex)
                           Finally
                               boxes.Dispose()
                               done.Set()
                           End Try
                       End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Runs the UI thread until the condition holds (at most 30 seconds).
    ''' </summary>
    Private Shared Function WaitFor(ByVal done As Func(Of Boolean)) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(30)
        Do
            Application.DoEvents()
            Try
                If done() Then Return True
            Catch ex As IOException
            End Try
            Thread.Sleep(20)
        Loop While DateTime.Now < until
        Return False
    End Function

    Private Shared Sub ClickUpgradeNow(ByVal form As Form)
        CType(form.Controls.Find("btnDownload", True)(0), IButtonControl).PerformClick()
    End Sub

    Private Shared Function Md5Hex(ByVal data As Object) As String
        Dim bytes As Byte() = If(TypeOf data Is String, Text.Encoding.UTF8.GetBytes(CStr(data)), data)
        Return String.Concat(MD5.Create().ComputeHash(bytes).Select(Function(b) b.ToString("x2")))
    End Function

    ''' <summary>
    ''' A zip of (name, content) pairs; a content is a string (UTF-8) or bytes.
    ''' </summary>
    Private Shared Function Zip(ParamArray entries() As Object) As Byte()
        Using ms As New MemoryStream()
            Using archive As New ZipArchive(ms, ZipArchiveMode.Create)
                For i As Integer = 0 To entries.Length - 1 Step 2
                    Dim data As Byte() = If(TypeOf entries(i + 1) Is String, Text.Encoding.UTF8.GetBytes(CStr(entries(i + 1))), entries(i + 1))
                    Using entry As Stream = archive.CreateEntry(CStr(entries(i))).Open()
                        entry.Write(data, 0, data.Length)
                    End Using
                Next
            End Using
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The full package: LiveUpdate.exe (the stand-in) and app.zip, whose Client.exe is "v2".
    ''' </summary>
    Private Shared Function FullPackage() As Byte()
        Return Zip("LiveUpdate.exe", File.ReadAllBytes(Path.Combine(AppFolder, "LiveUpdate.exe")), "app.zip", Zip("Client.exe", "v2"))
    End Function

    Private Shared Function HashIni(ByVal version As String, ParamArray keys() As String) As String
        Dim lines As New List(Of String) From {"[Version]", "version=" & version, "[Setting]"}
        For i As Integer = 0 To keys.Length - 1 Step 2
            lines.Add(keys(i) & "=" & keys(i + 1))
        Next
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>
    ''' A running process of the name (a copy of sleep), as the helpers the update ends.
    ''' </summary>
    Private Function StartProcessNamed(ByVal name As String) As Process
        Dim file As String = Path.Combine(mProgram, name)
        IO.File.Copy("/bin/sleep", file)
        Return Process.Start(file, "60")
    End Function

    <Fact>
    Public Sub FullPackageIsDownloadedCheckedUnpackedAndHandedToLiveUpdate()
        AsHost(Sub()
            Dim package As Byte() = FullPackage()
            mServer.Files("/full/Upgrade.zip") = package
            Dim helpers As Process() = {StartProcessNamed("Server"), StartProcessNamed("FlashHelper"), StartProcessNamed("FindDataHelper")}
            Dim form As New LiveUpdateForm(Lang, "2.0", mServer.Root & "full/Upgrade.zip", "", mMainExe, "Client", "", "1.0", False, Md5Hex(package), False, False)
            form.Show()
            ClickUpgradeNow(form)

            ' LiveUpdate.exe got the package and unpacked app.zip over the program.
            Assert.True(WaitFor(Function() File.ReadAllText(mMainExe) = "v2"))
            Assert.Equal({mMainExe, Path.Combine(FormFolder, "app.zip"), "2.0", "0", "1", "0"}, File.ReadAllLines(Path.Combine(FormFolder, "LiveUpdate.args")))
            Assert.Equal({"HEAD /full/Upgrade.zip", "GET /full/Upgrade.zip"}, mServer.Requests)
            Assert.Equal(package, File.ReadAllBytes(Path.Combine(mProgram, "Upgrade.dat")))
            Assert.Equal("Client Update 100%", mTray.NotifyIcon.Text)
            Assert.All(helpers, Sub(p) Assert.True(p.WaitForExit(5000)))
            Assert.True(form.IsDisposed)
        End Sub)
    End Sub

    <Fact>
    Public Sub AFinishedPackageOfTheServersSizeIsNotDownloadedAgain()
        AsHost(Sub()
            Dim package As Byte() = FullPackage()
            mServer.Files("/full/Upgrade.zip") = package
            File.WriteAllBytes(Path.Combine(mProgram, "Upgrade.dat"), package)
            Dim form As New LiveUpdateForm(Lang, "2.0", mServer.Root & "full/Upgrade.zip", "", mMainExe, "Client", "", "1.0", False, Md5Hex(package), False, True)
            form.Show()

            Assert.True(WaitFor(Function() File.ReadAllText(mMainExe) = "v2"))
            Assert.Equal({"HEAD /full/Upgrade.zip"}, mServer.Requests)
        End Sub)
    End Sub

    <Fact>
    Public Sub IncrementalUpdateFetchesAndChecksOnlyTheChangedFiles()
        AsHost(Sub()
            File.WriteAllText(Path.Combine(mProgram, "same.txt"), "same")
            File.WriteAllText(Path.Combine(mProgram, "changed.txt"), "old")
            File.WriteAllText(Path.Combine(AppFolder, "hash.ini"), HashIni("1.0", "same.txt", Md5Hex("same"), "changed.txt", Md5Hex("old")))
            Dim serverIni As String = HashIni("2.0", "same.txt", Md5Hex("same"), "changed.txt", Md5Hex("new"), "sub/added.txt", Md5Hex("added"))
            mServer.Files("/inc/update.zip") = Zip("hash.ini", serverIni, "LiveUpdate.exe", File.ReadAllBytes(Path.Combine(AppFolder, "LiveUpdate.exe")))
            mServer.Files("/inc/" & Md5Hex("new") & ".zip") = Zip("changed.txt", "new")
            mServer.Files("/inc/sub/" & Md5Hex("added") & ".zip") = Zip("added.txt", "added")
            Dim form As New LiveUpdateForm(Lang, "2.0", mServer.Root & "inc/update.zip", "", mMainExe, "Client", "", "1.0", False, "", False, True, False, True)
            form.Show()

            Assert.True(WaitFor(Function() File.ReadAllLines(Path.Combine(FormFolder, "LiveUpdate.args")).Length = 6))
            Assert.Equal({mMainExe, FormFolder, "2.0", "0", "1", "1"}, File.ReadAllLines(Path.Combine(FormFolder, "LiveUpdate.args")))
            Assert.Equal({"GET /inc/update.zip", "GET /inc/" & Md5Hex("new") & ".zip", "GET /inc/sub/" & Md5Hex("added") & ".zip"}, mServer.Requests)
            Assert.Equal("new", File.ReadAllText(Path.Combine(FormFolder, "changed.txt")))
            Assert.Equal("added", File.ReadAllText(Path.Combine(FormFolder, "sub", "added.txt")))
            Assert.True(File.Exists(Path.Combine(mProgram, "Upgrade.dat")))
        End Sub)
    End Sub

    <Fact>
    Public Sub AFileOutsideTheFolderOrWithAnotherHashStopsTheIncrementalUpdate()
        AsHost(Sub()
            mServer.Files("/inc/" & Md5Hex("new") & ".zip") = Zip("changed.txt", "tampered")
            For Each key As String In {"../outside.txt", "changed.txt"}
                mServer.Requests.Clear()
                mServer.Files("/inc/update.zip") = Zip("hash.ini", HashIni("2.0", key, Md5Hex("new")))
                File.WriteAllText(Path.Combine(mProgram, "Upgrade.dat"), "")   ' left by an earlier update
                Dim form As New LiveUpdateForm(Lang, "2.0", mServer.Root & "inc/update.zip", "", mMainExe, "Client", "", "1.0", False, "", False, True, False, True)
                form.Show()

                Assert.True(WaitFor(Function() form.IsDisposed))
                Assert.False(File.Exists(Path.Combine(mProgram, "Upgrade.dat")))
                Assert.False(File.Exists(Path.Combine(FormFolder, "LiveUpdate.args")))
                Assert.Equal(If(key = "changed.txt", 2, 1), mServer.Requests.Count)
            Next
            Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "outside.txt.zip")))
        End Sub)
    End Sub

    <Fact>
    Public Sub RingtoneFormUpdatesThroughTheHelper()
        AsHost(Sub()
            mServer.Files("/ring/Upgrade.zip") = FullPackage()
            Dim form As New LiveUpdateFormRingtone(Lang, "2.0", mServer.Root & "ring/Upgrade.zip", "", mMainExe, "Client", "", "1.0", False, "", False, False)
            form.Show()
            ClickUpgradeNow(form)

            Assert.True(WaitFor(Function() File.ReadAllText(mMainExe) = "v2"))
            Assert.Equal({mMainExe, Path.Combine(HelperFolder, "app.zip"), "2.0", "0", "1", "0", "2"}, File.ReadAllLines(Path.Combine(HelperFolder, "LiveUpdate.args")))
            Assert.Equal({"HEAD /ring/Upgrade.zip", "GET /ring/Upgrade.zip"}, mServer.Requests)
            Assert.True(form.IsDisposed)
        End Sub)
    End Sub

    <Fact>
    Public Sub AFailedOrTamperedDownloadShowsTheFallbackPage()
        AsHost(Sub()
            For Each tampered As Boolean In {False, True}
                ' Not on the server at all, or served with another MD5 than the update names.
                If tampered Then mServer.Files("/full/Upgrade.zip") = FullPackage()
                File.Delete(Opened)
                mBoxes.Clear()
                Dim form As New LiveUpdateForm(Lang, "2.0", mServer.Root & "full/Upgrade.zip", "", mMainExe, "Client", "", "1.0", False, Md5Hex("another package"), False, True)
                form.Show()

                Assert.True(WaitFor(Function() File.Exists(Opened) AndAlso New FileInfo(Opened).Length > 0))   ' written by the script, not only made
                Assert.Equal(Browser & "/" & FallbackPage, File.ReadAllText(Opened).Trim())
                Assert.Equal({"Information"}, mBoxes)
                Assert.False(File.Exists(Path.Combine(mProgram, "Upgrade.dat")))
                Assert.True(WaitFor(Function() form.IsDisposed))
            Next

            ' An incremental archive that does not unpack: the fallback is shown once.
            mServer.Files("/inc/update.zip") = Text.Encoding.UTF8.GetBytes("not a zip")
            mBoxes.Clear()
            Dim incremental As New LiveUpdateForm(Lang, "2.0", mServer.Root & "inc/update.zip", "", mMainExe, "Client", "", "1.0", False, "", False, True, False, True)
            incremental.Show()
            Assert.True(WaitFor(Function() incremental.IsDisposed))
            Assert.Equal({"Information"}, mBoxes)
        End Sub)
    End Sub

    <Fact>
    Public Sub ExitAndProgressDialogsAnswerByTheirButtons()
        AsHost(Sub()
            For Each answer As KeyValuePair(Of String, DialogResult) In New Dictionary(Of String, DialogResult) From {{"btnYes", DialogResult.OK}, {"btnNo", DialogResult.Cancel}, {"btnCloseForm", DialogResult.Cancel}}
                Dim dialog As New frmExit()
                dialog.Show()
                CType(dialog.Controls.Find(answer.Key, True)(0), IButtonControl).PerformClick()
                Assert.Equal(answer.Value, dialog.DialogResult)
                Assert.True(dialog.IsDisposed)
            Next

            Dim progress As New frmUpdating()
            progress.Show()
            progress.SetProgress(40)
            Assert.Equal(40, CType(progress.Controls.Find("prgDownload", True)(0), quameVik.Components.tbControlBar).Value)
            CType(progress.Controls.Find("btnCancel", True)(0), IButtonControl).PerformClick()
            Assert.Equal(DialogResult.Cancel, progress.DialogResult)
            Assert.True(progress.IsDisposed)
        End Sub)
    End Sub

    ''' <summary>
    ''' The update server: an HttpListener on 127.0.0.1 that serves Files by path (HEAD gives the
    ''' length alone; a missing path gives 404) and keeps each request as "METHOD /path".
    ''' </summary>
    Private Class UpdateServer
        Implements IDisposable

        Public ReadOnly Files As New Dictionary(Of String, Byte())
        Public ReadOnly Requests As New List(Of String)
        Public ReadOnly Root As String
        Private ReadOnly mListener As New HttpListener()

        Public Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Root = String.Format("http://127.0.0.1:{0}/", CType(probe.LocalEndpoint, IPEndPoint).Port)
            probe.Stop()
            mListener.Prefixes.Add(Root)
            mListener.Start()
            mListener.BeginGetContext(AddressOf Serve, Nothing)
        End Sub

        Private Sub Serve(ByVal result As IAsyncResult)
            Dim context As HttpListenerContext
            Try
                context = mListener.EndGetContext(result)
                mListener.BeginGetContext(AddressOf Serve, Nothing)
            Catch ex As Exception
                Return
            End Try
            Dim body As Byte() = Nothing
            SyncLock Requests
                Requests.Add(context.Request.HttpMethod & " " & context.Request.Url.AbsolutePath)
                Files.TryGetValue(context.Request.Url.AbsolutePath, body)
            End SyncLock
            If body Is Nothing Then
                context.Response.StatusCode = 404
            Else
                context.Response.ContentLength64 = body.Length
                If context.Request.HttpMethod <> "HEAD" Then context.Response.OutputStream.Write(body, 0, body.Length)
            End If
            context.Response.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mListener.Close()
        End Sub
    End Class

End Class
