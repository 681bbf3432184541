Imports quameVik.CoreReses.Properties

' The skin loader is one instance per process and the forms share one UI thread: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SkinTests

    ' Skin\ beside the loaded kit, here the test output folder.
    Private Shared ReadOnly SkinFolder As String = Skin.Instance().SkinFolder

    Private Shared Sub SavePng(ByVal file As String, ByVal width As Integer, ByVal height As Integer)
        Using bmp As New Bitmap(width, height)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
    End Sub

    Private Shared Function MakeSkin(ByVal name As String) As String
        Dim folder As String = Path.Combine(SkinFolder, name & "_Files")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(SkinFolder, "Skin.Setting"), name & Environment.NewLine)
        Return folder
    End Function

    Private Shared Sub RemoveSkin()
        If Directory.Exists(SkinFolder) Then Directory.Delete(SkinFolder, True)
        Skin.Instance().GetSkin(True)
    End Sub

    <Fact>
    Public Sub SkinFolderImagesWinAndOtherKeysFallBackToTheEmbeddedArt()
        Try
            Dim folder As String = MakeSkin("Blue")
            SavePng(Path.Combine(folder, "btn_close.png"), 12, 6)
            File.WriteAllText(Path.Combine(folder, "notes.txt"), "no image")
            Skin.Instance().GetSkin(True)

            Assert.Equal(New Size(12, 6), Resources.btn_close.Size)
            Assert.Equal(New Size(8, 8), Resources.frm_bg_blank.Size)
            Assert.False(Skin.Instance().GetSkin(False).ContainsKey("notes"))
        Finally
            RemoveSkin()
        End Try
        Assert.Equal(New Size(80, 20), Resources.btn_close.Size)
    End Sub

    <Fact>
    Public Sub MissingSkinFolderFallsBackAndADeadImageIsReadAgainFromItsFile()
        Try
            MakeSkin("Gone")
            Directory.Delete(Path.Combine(SkinFolder, "Gone_Files"))
            Skin.Instance().GetSkin(True)
            Assert.Equal(New Size(80, 20), Resources.btn_close.Size)

            Dim folder As String = MakeSkin("Red")
            SavePng(Path.Combine(folder, "btn_close.png"), 12, 6)
            Skin.Instance().GetSkin(True)
            Resources.btn_close.Dispose()
            SavePng(Path.Combine(folder, "btn_close.png"), 5, 4)
            Assert.Equal(New Size(5, 4), Resources.btn_close.Size)
            ' A dead image whose file is gone falls back to the embedded art.
            Resources.btn_close.Dispose()
            File.Delete(Path.Combine(folder, "btn_close.png"))
            Assert.Equal(New Size(80, 20), Resources.btn_close.Size)
        Finally
            RemoveSkin()
        End Try
    End Sub

End Class
