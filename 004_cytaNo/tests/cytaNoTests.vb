Imports AppInfo

Public Class cytaNoTests

    Private Shared Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "cytaNoTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' What a path the code joins with backslashes names on this machine.
    Private Shared Function OnDisk(ByVal path As String) As String
        Return path.Replace("\", "/")
    End Function

    ' What Main prints, the result that the calling program reads.
    Private Shared Function Run(ParamArray args() As String) As String
        Dim out As New StringWriter()
        Dim before As TextWriter = Console.Out
        Console.SetOut(out)
        Try
            Global.cytaNo.cytaNo.Main(args)
        Finally
            Console.SetOut(before)
        End Try
        Return out.ToString().Trim()
    End Function

    <Fact>
    Public Sub VerbsWriteWavMadeFromTheSource()
        Dim dir As String = NewFolder()
        Dim src As String = Path.Combine(dir, "in.silk")
        File.WriteAllBytes(src, New Byte() {1, 2, 3, 4, 5})

        Assert.Equal("True", Run("SilkToWav", src, Path.Combine(dir, "a.wav")))
        Assert.Equal("True", Run("Aud2Wav", src, Path.Combine(dir, "b.wav"), "KEY"))

        For Each name As String In New String() {"a.wav", "b.wav"}
            Dim wav As Byte() = File.ReadAllBytes(Path.Combine(dir, name))
            Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wav, 0, 4))
            Assert.Equal("WAVE", Text.Encoding.ASCII.GetString(wav, 8, 4))
            Assert.Equal(New Byte() {1, 2, 3, 4, 5, 0}, wav.Skip(44).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub UnknownVerbWrongCountOrMissingSourceWriteNothing()
        Dim dir As String = NewFolder()
        Dim src As String = Path.Combine(dir, "in.aud")
        Dim dst As String = Path.Combine(dir, "out.wav")
        File.WriteAllBytes(src, New Byte() {9, 9})

        Assert.Equal("Flase", Run("ToMp3", src, dst))
        Assert.Equal("Flase", Run("SilkToWav", src))
        Assert.Equal("Flase", Run("Aud2Wav", src, dst))
        Assert.Equal("Flase", Run("SilkToWav", Path.Combine(dir, "missing.silk"), dst))
        Assert.Equal("", Run())

        Assert.False(File.Exists(dst))
    End Sub

    <Fact>
    Public Sub PrepareWorkspaceMakesTheFolderTree()
        WorkspaceManager.PrepareWorkspace()

        For Each folder As String In New String() {WorkspaceManager.GetUserUpdatePath(), WorkspaceManager.GetRunModePath(),
                WorkspaceManager.GetTempRootUpdatePath(), WorkspaceManager.GetUserPluginPath(), WorkspaceManager.GetDataFilePath(),
                WorkspaceManager.GetUserConfigPath(), WorkspaceManager.GetUserLogPath(), WorkspaceManager.GetUserDataSubPath()}
            Assert.True(Directory.Exists(OnDisk(folder)), folder)
        Next
        Assert.StartsWith(OnDisk(Environment.GetFolderPath(Environment.SpecialFolder.Personal)), OnDisk(WorkspaceManager.GetUserRootPath()))
    End Sub

    <Fact>
    Public Sub LogWritesOnlyInTestModeAndLogExceptionAlways()
        Dim base As String = OnDisk(WorkspaceManager.GetBaseDirectory())
        Dim marker As String = Path.Combine(base, "test.txt")
        Dim logs As String = Path.Combine(base, "logs")
        File.Delete(marker)

        Dim quiet As String = "quiet " & Guid.NewGuid().ToString()
        Dim device As String = "deviceId " & Guid.NewGuid().ToString() & " "
        Dim runMode As Reflection.FieldInfo = GetType(WorkspaceManager).GetField("mRunType", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim mode As Object = runMode.GetValue(Nothing)
        Global.quameVik.CoreFoundation.Common.Log(quiet)
        Try
            File.WriteAllText(marker, "")
            Global.quameVik.CoreFoundation.Common.Log("loud line")
            ' GarroVik mode: a device line is cut just after the start of its "UsbHostHook device"
            ' marker; one without the marker is dropped.
            runMode.SetValue(Nothing, Global.quameVik.CoreFoundation.RunType.GarroVik)
            Global.quameVik.CoreFoundation.Common.Log(device & "UsbHostHook device serial 42")
            Global.quameVik.CoreFoundation.Common.Log(device & "adbhelper connected")
        Finally
            runMode.SetValue(Nothing, mode)
            File.Delete(marker)
        End Try
        Dim logged As String = String.Join("|", Directory.GetFiles(logs).Select(Function(f) File.ReadAllText(f)))
        Assert.Contains("loud line", logged)
        Assert.DoesNotContain(quiet, logged)
        Assert.Contains(device & "U", Directory.GetFiles(logs).SelectMany(Function(f) File.ReadAllLines(f)))
        Assert.DoesNotContain(device & "adbhelper", logged)

        Dim failure As String = "failure " & Guid.NewGuid().ToString()
        Global.quameVik.CoreFoundation.Common.LogException(failure, "Title")
        Dim exceptions As String = String.Join("|", Directory.GetFiles(Path.Combine(base, "exception")).Select(Function(f) File.ReadAllText(f)))
        Assert.Contains("[FunctionTitle]Title" & Environment.NewLine & failure, exceptions)
    End Sub

End Class
