' Supplies skin images from an external folder first and from embedded resources second. One
' shared instance, built lazily under a lock, fixes the folder as Skin beside the program and
' loads it at once. The first line of Skin.Setting names the active skin, and each file in
' Skin/{name}_Files that decodes as an image is cached under its file name without extension.
' GetSkinBitmap tries that cache, then a caller-supplied ResourceManager and dictionary. A changed
' setting takes effect only after GetSkin(True) reloads the cache.
Namespace quameVik.CoreReses
    ''' <summary>
    ''' 皮肤总控类。默认的皮肤由resx自身管理，外部皮肤位置在exe目录下，文件夹名为Skin/，Skin.Setting 中设置的皮肤名对应 Skin/{皮肤名}_Files/ 文件夹。文件夹中的所有图片文件均为一张图片，其文件名即为资源key，需要与Resources.Designer.vb一致，获取后会缓存至dict。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Skin

        ''' <summary>
        ''' Fixed when the single instance is built; it is not checked to exist.
        ''' </summary>
        Public ReadOnly Property SkinFolder() As String
            Get
                Return mSkinFolder
            End Get
        End Property

        ''' <summary>
        ''' Set before loading starts, so an empty or failed load is not retried by GetSkin(False);
        ''' only GetSkin(True) reloads.
        ''' </summary>
        Private mLoaded As Boolean = False
        ''' <summary>
        ''' GetSkin returns this same object, so a caller holding it sees later reloads.
        ''' </summary>
        Private mDictSkinImages As New Dictionary(Of String, Object)
        Private mSkinFolder As String = ""

        Private mSkinSettingFile As String = ""


        ''' <summary>
        ''' Default Instance
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared mInstance As Skin = Nothing

        Public Shared Function Instance() As Skin
            ' The outer test skips the lock once the instance exists; the inner test stops two
            ' threads that both passed it from building two instances.
            If mInstance Is Nothing Then
                SyncLock locker
                    If mInstance Is Nothing Then
                        mInstance = New Skin
                    End If
                End SyncLock
            End If

            Return mInstance
        End Function

        'private constructor 
        Private Sub New()
            ' The startup path and then the current directory are used only when the base
            ' directory does not exist.
            Dim runningPath As String = AppDomain.CurrentDomain.BaseDirectory
            If Not IO.Directory.Exists(runningPath) Then
                runningPath = Application.StartupPath
                If Not IO.Directory.Exists(runningPath) Then
                    runningPath = Environment.CurrentDirectory
                End If
            End If
            mSkinFolder = IO.Path.Combine(runningPath, "Skin")

            mSkinSettingFile = IO.Path.Combine(mSkinFolder, "Skin.Setting")

            GetSkin(True)
        End Sub

        Public Function GetSkin(ByVal blnRefresh As Boolean) As Dictionary(Of String, Object)
            Try

                ' After the first load, GetSkin(False) returns the cache untouched.
                If blnRefresh OrElse Not mLoaded Then
                    Me.mDictSkinImages.Clear()
                    mLoaded = True
                    Dim strSkinSetting As String = Me.GetSkinSetting()
                    'Skin/文件夹
                    Dim strSkinPath As String = GetSkinFilePath()
                    ' A missing Skin folder, a missing skin subfolder or an empty setting leaves
                    ' the cache empty, so every lookup falls to the resources.
                    If Not System.IO.Directory.Exists(mSkinFolder) OrElse Not System.IO.Directory.Exists(strSkinPath) OrElse String.IsNullOrEmpty(strSkinSetting) Then
                        Return Me.mDictSkinImages
                    End If
                    Dim files As String() = System.IO.Directory.GetFiles(strSkinPath, "*.*")
                    For Each fi As String In files
                        ' Example: Blue_Files/close.png is stored under key close; if close.png
                        ' and close.jpg both load, the one enumerated later wins.
                        Dim key As String = System.IO.Path.GetFileNameWithoutExtension(fi)
                        Dim img As Image = GetImageFormFileName(fi)
                        ' Files that do not decode as images are skipped.
                        If img Is Nothing Then Continue For
                        mDictSkinImages(key) = img
                    Next
                End If
            Catch
            End Try
            ' Any exception ends the load quietly and keeps the images cached so far.
            Return Me.mDictSkinImages
        End Function
        
        Public Function GetSkinBitmap(ByVal strKey As String, ByVal ResourceManager As System.Resources.ResourceManager, ByVal resourceDict As System.Collections.Generic.Dictionary(Of String, Object), ByVal resourceCulture As System.Globalization.CultureInfo) As Object
            Dim objReturn As Object = Nothing

            ' A skin image overrides the embedded resource with the same key.
            objReturn = GetFromDictSkinImages(strKey)
            If objReturn Is Nothing Then
                objReturn = GetFromResourceManager(strKey, ResourceManager, resourceDict, resourceCulture)
            End If

            Return objReturn
        End Function

        Private Function GetFromDictSkinImages(ByVal strKey As String) As Object
            Dim objReturn As Object = Nothing
            Try
                ' An absent key returns Nothing at once, with no disk lookup.
                If Me.mDictSkinImages Is Nothing OrElse Me.mDictSkinImages.Count <= 0 OrElse Not Me.mDictSkinImages.ContainsKey(strKey) OrElse Me.mDictSkinImages(strKey) Is Nothing Then
                    Return Nothing
                Else
                    objReturn = Me.mDictSkinImages(strKey)
                End If
            Catch
            End Try

            Try
                ' Reading Width tests for a usable Bitmap: a disposed or non-Bitmap image throws,
                ' and the catch reloads it from disk.
                Dim w As Integer = CType(objReturn, System.Drawing.Bitmap).Width
            Catch
                objReturn = Nothing
                ' Only the .png name is tried; if that file is missing the result is Nothing and
                ' the cached entry is left as it was.
                Dim filename As String = System.IO.Path.Combine(GetSkinFilePath(), String.Format("{0}.png", strKey))
                If System.IO.File.Exists(filename) Then
                    objReturn = GetImageFormFileName(filename)
                    Me.mDictSkinImages(strKey) = objReturn
                End If
            End Try
            Return objReturn
        End Function
        Private Function GetFromResourceManager(ByVal strKey As String, ByVal ResourceManager As System.Resources.ResourceManager, ByVal resourceDict As System.Collections.Generic.Dictionary(Of String, Object), ByVal resourceCulture As System.Globalization.CultureInfo) As Object

            ' Both ResourceManager and resourceDict must be non-Nothing, because this part is
            ' outside the Try.
            If Not resourceDict.ContainsKey(strKey) Then
                resourceDict(strKey) = ResourceManager.GetObject(strKey, resourceCulture)
            End If
            Try
                ' A cached entry that is Nothing, disposed or not a Bitmap (an Icon, say) fails
                ' here and is fetched again on every call.
                Dim w As Integer = CType(resourceDict(strKey), System.Drawing.Bitmap).Width
            Catch
                resourceDict(strKey) = ResourceManager.GetObject(strKey, resourceCulture)
            End Try
            Return resourceDict(strKey)
        End Function

        ''' <summary>
        ''' Skin.Settingから皮膚folder名を取得する
        ''' </summary>
        ''' <remarks></remarks>
        Public Function GetSkinSetting() As String
            Dim strSetting As String = ""
            Try
                ' No setting file gives an empty string, which GetSkin treats as no external skin.
                If Not System.IO.File.Exists(mSkinSettingFile) Then
                    Return strSetting
                End If

                Using sr As System.IO.StreamReader = New System.IO.StreamReader(mSkinSettingFile, System.Text.Encoding.UTF8)
                    ' Only the first line counts; an empty file gives Nothing, which GetSkin also
                    ' treats as no skin.
                    strSetting = sr.ReadLine()
                End Using
            Catch
            End Try

            Return strSetting
        End Function
        ''' <summary>
        ''' Setting に設定している皮膚nameフォルダpath
        ''' </summary>
        ''' <remarks></remarks>
        Public Function GetSkinFilePath() As String
            ' Rereads the file each call: setting Blue gives {SkinFolder}\Blue_Files, and an empty
            ' setting gives {SkinFolder}\_Files.
            Dim strFolder As String = GetSkinSetting()
            Dim strFilePath As String = System.IO.Path.Combine(mSkinFolder, String.Format("{0}_Files", strFolder))
            Return strFilePath
        End Function

        ''' <summary>
        ''' Skin.Setting に設定したskinフォルダを 皮膚name(sub folder)フォルダに設定する
        ''' </summary>
        ''' <param name="strFileName"></param>
        ''' <remarks></remarks>
        Public Sub SetSkinSetting(ByVal strFileName As String)
            Try
                ' Nothing is written when the Skin folder is absent, because the folder is not
                ' created here.
                If Not System.IO.Directory.Exists(mSkinFolder) Then
                    Return
                End If

                ' Overwrites the whole file but does not reload the cache; call GetSkin(True) to
                ' apply the new skin.
                Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(mSkinSettingFile, False, System.Text.Encoding.UTF8)
                    sw.WriteLine(strFileName)
                End Using
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' 皮膚の設定する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CreateSkinSetting()
            ' Writes Default only when no setting exists, so a chosen skin is kept.
            If Not IO.File.Exists(mSkinSettingFile) Then
                SetSkinSetting("Default")
            End If
        End Sub


        Private Function GetImageFormFileName(ByVal imgFile As String) As Image
            If Not IO.File.Exists(imgFile) Then
                Return Nothing
            End If
            Try
                ' Loading from the bytes leaves the file unlocked; the MemoryStream stays open
                ' because GDI+ reads from it for the image's lifetime.
                Dim file As Byte() = IO.File.ReadAllBytes(imgFile)
                Dim img As Image = Image.FromStream(New IO.MemoryStream(file))
                Return img
            Catch
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Lock object used only by Instance.
        ''' </summary>
        Private Shared locker As New Object
    End Class
End Namespace
