Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Security
Imports quameVik.CoreFoundation

''' <summary>
''' Shows an update prompt and downloads an upgrade on a BackgroundWorker, either when the user
''' accepts or silently. It then starts an external updater and exits the application. One path
''' downloads a single archive as Upgrade.dat next to the main executable. The other fetches a
''' hash.ini archive, compares it with the local hash.ini and downloads only changed items into a
''' temp folder, then writes an empty Upgrade.dat. The completion handler treats the existence of
''' Upgrade.dat as success for both paths. Closing the form without _AppExit set hides it and
''' restarts the download silently.
''' </summary>
Public Class LiveUpdateForm
    Inherits quameVik.Components.tbBaseGuiForm

    ''' <summary>
    ''' Download URL. For the GarroVik app type the constructor appends a random query value, so
    ''' each request URL differs.
    ''' </summary>
    Private _strUrl As String = ""
    ''' <summary>
    ''' Temp folder for the current run. DoWork rebuilds the path on each run and deletes the folder
    ''' before downloading.
    ''' </summary>
    Private _strUpdateFolder As String = ""
    ''' <summary>
    ''' Upgrade.dat beside the main executable. In the single-archive path it is the archive itself.
    ''' In the incremental path it is an empty marker written after every item is downloaded and
    ''' verified.
    ''' </summary>
    Private _strUpdateFile As String = ""
    Private _strUpdateVersion As String = ""
    ''' <summary>
    ''' True after the form was closed without exiting. The completion handler then stops before
    ''' prompting if the form is still hidden.
    ''' </summary>
    Private _blnDownloadSilently As Boolean = False
    Private _strMainExeFile As String = ""
    Private _strAppName As String = ""
    ''' <summary>
    ''' When True, OnFormClosing lets the close go through instead of hiding the form and restarting
    ''' the download.
    ''' </summary>
    Private _AppExit As Boolean = False
    Private _CurrentVersionType As String = ""
    Private _strOldVersion As String = String.Empty
    Private _strGarroVikUpdate As String = "https://www.remoteapp.example/get.html"
    Private _isUpdateForX64 As Boolean = False
    ''' <summary>
    ''' Expected hash of the single-archive download. It is checked only for the GarroVik app type
    ''' and only when non-empty.
    ''' </summary>
    Private _strZipMD5 As String = String.Empty
    ''' <summary>
    ''' When True, the Shown handler closes the form at once, which sends it down the
    ''' hide-and-download-silently path in OnFormClosing.
    ''' </summary>
    Private _isOnlySlientDownload As Boolean = False

    ''' <summary>
    ''' The download URL with its last segment removed. DownloadNewList appends item paths to it.
    ''' </summary>
    Private _downloadHead As String = ""
    ''' <summary>
    ''' Selects the incremental download path instead of the single archive. It also changes what is
    ''' unzipped and what is passed to the updater.
    ''' </summary>
    Private _isNewIncrease As Boolean = False
    ''' <summary>
    ''' Prefix for progress text sent to ProcForm, filled in SetInterface.
    ''' </summary>
    Private _strDownloadProgress As String = String.Empty

    ''' <summary>
    ''' Delegates used by the UI-update helpers to re-invoke themselves on the form's thread when
    ''' called from the worker.
    ''' </summary>
    Private Delegate Sub SetProgressHandler(ByVal value As Integer)
    Private Delegate Sub SetUpdateMsgHandler(ByVal strMessage As String)
    Private Delegate Sub SetViewHandler(ByVal blnDownload As Boolean)

    ''' <summary>
    ''' Stores the update details, sets up the form and starts in prompt layout. When isSilent is
    ''' set, the download begins from inside the constructor while the buttons are still shown.
    ''' </summary>
    Public Sub New(ByVal lang As quameVik.CoreFoundation.LanguageInterface, ByVal strVersion As String, ByVal strUrl As String, ByVal strHistory As String, ByVal strMainExeFile As String, _
                   ByVal strAppName As String, ByVal strCurrentVersionType As String, ByVal strOldVersion As String, ByVal isUpdateForX64 As Boolean, ByVal strZipMD5 As String, _
                   ByVal isBeta As Boolean, ByVal isSilent As Boolean, Optional ByVal isSmallTool As Boolean = False, Optional isNewIncrease As Boolean = False)

        InitializeComponent()

        Language = lang

        Me.Icon = My.Resources.update

        Me.tbGuiBackground = My.Resources.frm_bg_blank
        Me.tbSplit = "10,50,10,33"
        Me.BackColor = System.Drawing.Color.FromArgb(233, 237, 243)

        Me.FilletRadius = 5

        Me.AutoSetFont = False
        Me.TopMost = True

        _strUpdateVersion = strVersion
        _strUrl = strUrl
        ' Joins the random 32-hex-digit value with "&" when the URL already has a query and with
        ' "?" otherwise. For example, "x.zip" becomes "x.zip?_" followed by the hex digits.
        If RunType.GarroVik = Folder.AppType Then
            If _strUrl.Contains("?") Then
                ' 带有参数不能加_
                _strUrl = strUrl + "&_" + Guid.NewGuid.ToString("N")
            Else
                _strUrl = strUrl + "?_" + Guid.NewGuid.ToString("N")
            End If
        End If
        _strMainExeFile = strMainExeFile
        _strAppName = strAppName
        _CurrentVersionType = strCurrentVersionType
        _strOldVersion = strOldVersion
        _isUpdateForX64 = isUpdateForX64
        _strZipMD5 = strZipMD5
        rtfHistory.Text = strHistory
        _isOnlySlientDownload = isSmallTool
        _isNewIncrease = isNewIncrease
        ' Beta builds of the GarroVik app type open a different fallback page in ShowUpdateFailed.
        If isBeta AndAlso RunType.GarroVik = Folder.AppType Then
            _strGarroVikUpdate = "https://www.remoteapp.example/beta/"
        End If

        ' Starts in prompt layout: buttons visible, progress bar and message hidden.
        SetView(False)

        ' Any failure while applying the font is swallowed, and the form keeps its designer fonts.
        Try
            If Common.VerIs30 Then
                Me.Font = Common.CreateFont("微软雅黑", 9.0, FontStyle.Regular)
                lblTitle.Font = Me.Font
                lblInfo.Font = Me.Font
                rtfHistory.Font = Me.Font
                btnDownload.Font = Me.Font
                btnCancel.Font = Me.Font
            End If
        Catch ex As System.Exception

        End Try

        ' Silent mode starts the worker immediately. StartToCheckUpdate ignores later calls while
        ' the worker is still busy.
        If isSilent Then
            StartToCheckUpdate()
        End If

    End Sub

    ''' <summary>
    ''' Fills in localized texts after the base class setup. The button position depends on the
    ''' width the download button gets after auto-sizing.
    ''' </summary>
    Protected Overrides Sub SetInterface()
        MyBase.SetInterface()

        btnCancel.tbText = Language.GetString("Main.Upgrade.Button.UpgradeLater") '"稍后再说"
        btnDownload.tbText = Language.GetString("Main.Upgrade.Button.UpgradeAtOnce") '"立刻升级"

        Me.Text = _strAppName & Language.GetString("App.Button.Update")
        lblTitle.Text = _strAppName & " " & Language.GetString("Main.Upgrade.Text")

        _strDownloadProgress = _strAppName & " " & Language.GetString("App.Button.Update")

        btnDownload.tbAutoSizeEx = True
        ' Places the download button 8 pixels to the left of the cancel button, using its
        ' auto-sized width.
        btnDownload.Location = New Point(btnCancel.Left - 8 - btnDownload.Width, btnDownload.Top)
        ' Format arguments: {0} is the old version, {1} the new version, {2} "64" or "32"
        ' depending on _isUpdateForX64.
        lblInfo.Text = String.Format(Language.GetString("Main.Upgrade.Label.UpgradeInfo"), _strOldVersion, _strUpdateVersion, IIf(_isUpdateForX64, "64", "32"))
        lblMessage.Text = Language.GetString("Main.Message.DownloadingNewVersion")

        ' For these two app types, a fixed product-name substring in the info text is replaced
        ' with another name.
        If RunType.QuamevikHelper = Folder.AppType Then
            lblInfo.Text = lblInfo.Text.Replace("同步助手", "微信管理大师")
        ElseIf RunType.Smart = Folder.AppType Then
            lblInfo.Text = lblInfo.Text.Replace("同步助手", "微信备份助手")
        End If

        If RunType.Rollback20 = Folder.AppType OrElse RunType.wxbeichuan = Folder.AppType Then
            lblTitle.ForeColor = Color.FromArgb(51, 51, 51)
        End If

    End Sub

    ''' <summary>
    ''' Decides whether closing exits the application or only hides the form while the download
    ''' continues silently.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        ' 不是强制升级的话，选择了稍后再说的话就退出，不在检查更新，因为有提示语“强制升级会导致程序无法使用，建议立即升级”
        If Not GetForcedToUpgrade() AndAlso _strUpdateVersion.StartsWith("3") Then
            If _CurrentVersionType = "tbzs20" OrElse _CurrentVersionType = "64tbzs20" Then
                _AppExit = True
                Application.Exit()
            End If
        End If

        ' An app name containing "garrovik" in any letter case always exits on close.
        If _strAppName.ToLower.Contains("garrovik") Then
            _AppExit = True
            Application.Exit()
        End If

        ' Any other close, except a Windows shutdown, is cancelled. The form hides and the worker
        ' starts silently, so completion exits without prompting while the form stays hidden.
        If Not _AppExit AndAlso e.CloseReason <> CloseReason.WindowsShutDown Then
            e.Cancel = True

            _blnDownloadSilently = True

            Me.Hide()
            StartToCheckUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Reads ForcedToUpgrade from the server config ini. Only the value "true", in any letter case,
    ''' returns True. A missing key or a read error gives False.
    ''' </summary>
    Private Function GetForcedToUpgrade() As Boolean
        '      检查是否强制升级，默认为False，如果ForcedToUpgrade=True，需要强制安装升级
        Dim blnReturn As Boolean = False

        Try
            ' Formatting with "{0}" turns Nothing into an empty string, so the ToLower call below
            ' cannot fail on a missing value.
            Dim strReturn As String = String.Format("{0}", IniClass.GetIniSectionKey("Setting", "ForcedToUpgrade", Folder.ConfigServerIniFile))
            If strReturn.ToLower = "true" Then
                blnReturn = True
            End If
        Catch ex As Exception
        End Try

        Return blnReturn
    End Function

    ''' <summary>
    ''' With _blnDownloadSilently cleared, the completion handler will still launch the updater even
    ''' though the form is hidden here.
    ''' </summary>
    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        _blnDownloadSilently = False

        ' Switches to progress layout before starting, so the form shows progress if it is shown
        ' again.
        SetView(True)
        StartToCheckUpdate()
        Try
            Dim frmprog As ProcForm = ProcForm.Instance()
            If Not frmprog Is Nothing Then
                ' Shows a tip through the shared ProcForm instance, which also receives the
                ' percentage text during the download.
                frmprog.ShowTip(_strAppName & vbCrLf & Language.GetString("Main.Message.DownloadingNewVersion"), 3, True)
            End If

            Me.Hide()
        Catch ex As Exception
            Common.LogException(ex.ToString, "LiveUpdateForm_btnDownload_Click")
        End Try
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens a clicked link from the release notes. Empty link text is ignored.
    ''' </summary>
    Private Sub rtfHistory_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtfHistory.LinkClicked
        If e.LinkText.Length > 0 Then
            Common.OpenExplorer(e.LinkText)
        End If
    End Sub

    ''' <summary>
    ''' Single entry point for starting the worker, used by the constructor, the download button and
    ''' OnFormClosing.
    ''' </summary>
    Public Sub StartToCheckUpdate()
        Try
            ' RunWorkerAsync throws while the worker is busy, so repeated requests are dropped
            ' here.
            If bgwCheckUpdate.IsBusy Then
                Exit Sub
            End If

            bgwCheckUpdate.RunWorkerAsync()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. UI changes go through SetUpdateMsg and SetProgress, which marshal
    ''' to the form's thread.
    ''' </summary>
    Private Sub bgwCheckUpdate_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwCheckUpdate.DoWork
        Try

            _strUpdateFile = Path.Combine(Path.GetDirectoryName(_strMainExeFile), "Upgrade.dat")

            ' The temp folder is named "tbUpgrade" for Panda and "<AppType>Upgrade" otherwise. For
            ' example, AppType Smart gives "%TEMP%\SmartUpgrade".
            Dim strTmpDir As String = "tbUpgrade"
            If Not Folder.AppType = RunType.Panda Then
                strTmpDir = String.Format("{0}Upgrade", Folder.AppType.ToString)
            End If
            _strUpdateFolder = Path.Combine(Path.GetTempPath, strTmpDir)

            ' Without a network connection the run ends here. Completion then decides success only
            ' by whether an Upgrade.dat from an earlier run exists.
            If Not My.Computer.Network.IsAvailable Then
                SetUpdateMsg(Language.GetString("Main.Message.NetworkDisconnectCanNotUpgrade"))
                Exit Sub
            End If
            SetUpdateMsg(Language.GetString("Main.Message.DownloadingNewVersion"))

            ' Removes files left by an earlier run, so items are not mixed across versions.
            ' Deletion errors are ignored.
            Try
                If Directory.Exists(_strUpdateFolder) Then
                    Directory.Delete(_strUpdateFolder, True)
                End If
            Catch
            End Try

            If _isNewIncrease Then
                DownloadUpgradeNewIncrease()
            Else
                DownloadUpgradeOld()
            End If


        Catch ex As Exception
            Common.LogException(ex.ToString, "bgwCheckUpdate_DoWork")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the whole package to a ".mark" file, then renames it to Upgrade.dat, so
    ''' Upgrade.dat appears only after the download finishes.
    ''' </summary>
    Private Sub DownloadUpgradeOld()

        Try
            Dim strTempFile As String = _strUpdateFile + ".mark"
            ' The server size is also written to the config ini under UpdateFileLength.
            Dim lngServerFile As Long = Utility.GetFileSizeByUrl(_strUrl)
            SetUpdateFileLength(lngServerFile.ToString)

            ' An existing Upgrade.dat whose length matches the server size is reused. For example,
            ' a local and a server length of both 1048576 skip the download.
            If CheckUpdateFileIsFull(_strUpdateFile, lngServerFile.ToString) Then
                Return
            End If

            Try
                If File.Exists(strTempFile) Then
                    File.Delete(strTempFile)
                End If
            Catch ex As Exception
                Common.LogException("delete .tmp failed：" & ex.ToString)
            End Try

            ' Progress arrives through DownloadCallBack. On failure no new Upgrade.dat is
            ' produced.
            If Not Utility.DownLoadFile(_strUrl, strTempFile, 60, AddressOf DownloadCallBack) Then Return

            Try
                ' File.Move fails if the destination exists, so the old Upgrade.dat is removed
                ' first.
                If File.Exists(_strUpdateFile) Then
                    File.Delete(_strUpdateFile)
                End If


                ' The MD5 of the temp file, as a hex string, must equal _strZipMD5 with a
                ' case-sensitive comparison. On a mismatch the method returns without creating
                ' Upgrade.dat, and completion reports failure.
                If RunType.GarroVik = Folder.AppType AndAlso Not String.IsNullOrEmpty(_strZipMD5) Then
                    Dim strTempMD5 As String = String.Empty
                    Using sminfo As New System.IO.FileStream(strTempFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        Dim oserver As New System.Security.Cryptography.MD5CryptoServiceProvider()
                        Dim ohash As Byte() = oserver.ComputeHash(sminfo)
                        strTempMD5 = quameVik.CoreFoundation.Common.ToHexString(ohash)
                    End Using
                    If Not strTempMD5.Equals(_strZipMD5) Then
                        Return
                    End If
                End If
                IO.File.Move(strTempFile, _strUpdateFile)
            Catch ex As Exception
                Common.LogException("download complete, create .dat failed:" & ex.ToString)
            End Try

        Catch ex As Exception
            Common.LogException(ex.ToString, "DownloadUpgrade")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads an archive expected to hold hash.ini and unzips it into the update folder. It then
    ''' downloads only the items that differ from the local install.
    ''' </summary>
    Private Sub DownloadUpgradeNewIncrease()
        Try
            Folder.CheckFolder(_strUpdateFolder)

            ' Takes the archive name from the URL path before any query. For example,
            ' ".../pkg.zip?_abc" gives "pkg.zip".
            Dim strUpdateZip As String = Path.Combine(_strUpdateFolder, Path.GetFileName(_strUrl.Split("?"c)(0)))

            Common.Log("下载liveupdate和hash.ini的压缩包")
            If Utility.DownLoadFile(_strUrl, strUpdateZip, 60) Then

                Common.Log("下载成功,解压")
                Dim files As Integer = Utility.unzip(strUpdateZip, _strUpdateFolder)
                ' An archive that extracts zero files ends the run without Upgrade.dat, which
                ' completion treats as failure.
                If files <= 0 Then Common.LogException(String.Format("Update Unzip failure:{0}", strUpdateZip), "DownloadUpgradeNewIncrease") : Exit Sub

                File.Delete(strUpdateZip)

                '获取新增列表
                Dim OldIni As String = Path.Combine(Folder.AppFolder, "hash.ini")
                ' The local hash.ini lives in the application folder. The new one comes from the
                ' archive just extracted.
                Dim NewIni As String = Path.Combine(_strUpdateFolder, "hash.ini")
                Common.Log("获取新增列表")
                Dim lstNew As List(Of String) = GetNewList(OldIni, NewIni)

                _downloadHead = _strUrl.Replace(Path.GetFileName(_strUrl), "")
                Common.Log("下载新增列表")
                ' DownloadNewList creates Upgrade.dat only after every item succeeds. On failure
                ' any existing marker is deleted, so completion sees a failure.
                If Not DownloadNewList(lstNew) Then
                    If File.Exists(_strUpdateFile) Then
                        File.Delete(_strUpdateFile)
                    End If
                End If
            End If
        Catch ex As Exception
            Common.LogException(ex.ToString, "DownloadUpgradeNewIncrease")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the keys of the server hash.ini Setting section that must be downloaded. Errors are
    ''' logged and the items collected so far are returned.
    ''' </summary>
    Private Function GetNewList(ByVal localHashIniPath As String, ByVal serverIniPath As String) As List(Of String)
        Dim lstReturn As New List(Of String)

        Try
            ' Reads the Setting keys of the server file with a 2048 buffer size. Each key is an
            ' item path relative to the main executable's folder.
            Dim newKeys() As String = quameVik.CoreFoundation.IniClass.GetIniSectionAllKey("Setting", serverIniPath, 2048)
            Dim newID As String = IniClass.GetIniSectionKey("Version", "version", localHashIniPath)
            ' If the local hash.ini records a version other than the installed one, it is deleted,
            ' and every server key is then treated as new.
            If Not String.IsNullOrEmpty(newID) AndAlso Not newID = _strOldVersion Then
                Try
                    If File.Exists(localHashIniPath) Then
                        File.Delete(localHashIniPath)
                    End If
                Catch ex As Exception
                    Common.LogException(ex.ToString, "GetNewList.DeleteOldHashIni")
                End Try
            End If

            For Each item As String In newKeys
                ' An item is needed when there is no local hash.ini, or when the item is not on
                ' disk as a relative file, a bare file name or a directory beside the main
                ' executable.
                If Not File.Exists(localHashIniPath) OrElse Not (File.Exists(Path.Combine(Path.GetDirectoryName(_strMainExeFile), item)) OrElse File.Exists(Path.Combine(Path.GetDirectoryName(_strMainExeFile), Path.GetFileName(item))) OrElse Directory.Exists(Path.Combine(Path.GetDirectoryName(_strMainExeFile), item))) Then
                    lstReturn.Add(item)
                Else
                    ' Otherwise the local and server hash values decide. For example, a local
                    ' value "abc" against a server value "abd" adds the item.
                    Dim strLocalID As String = IniClass.GetIniSectionKey("Setting", item, localHashIniPath)
                    Dim strServerID As String = IniClass.GetIniSectionKey("Setting", item, serverIniPath)
                    If strLocalID <> strServerID Then
                        lstReturn.Add(item)
                    End If
                End If
            Next
        Catch ex As Exception
            Common.LogException(ex.ToString, "GetNewList")
        End Try

        Return lstReturn
    End Function

    ''' <summary>
    ''' Downloads, unzips and verifies each listed item in order. It stops at the first failure with
    ''' False, and on full success writes the empty Upgrade.dat marker.
    ''' </summary>
    Private Function DownloadNewList(ByVal lstNew As List(Of String)) As Boolean
        Dim blnReturn As Boolean = False

        Try
            ' x is the 1-based item counter and y the progress step per item. With 3 items, y is
            ' Floor(100/3) = 33, giving 33, 66 and 99. Completion later sets 100.
            Dim x As Integer = 1
            Dim y As Integer = 0
            If lstNew.Count > 0 Then
                y = CInt(Math.Floor(100 / lstNew.Count))
            End If

            For Each item As String In lstNew

                SetUpdateMsg(String.Format("{0} ({1}/{2})  {3}", Language.GetString("App.Cell.Downloading"), x, lstNew.Count, item))
                Dim strServerIni As String = Path.Combine(_strUpdateFolder, "hash.ini")
                Dim strID As String = IniClass.GetIniSectionKey("Setting", item, strServerIni)

                Dim strDownloadUrl As String = String.Format("{0}{1}", _downloadHead, item)
                strDownloadUrl = strDownloadUrl.Replace(Path.GetFileName(strDownloadUrl), strID)
                If Path.GetExtension(strDownloadUrl) <> ".zip" Then
                    strDownloadUrl = strDownloadUrl & ".zip"
                End If


                ' Each item is saved as a zip at its relative path inside the update folder.
                Dim strFilePath As String = Path.Combine(_strUpdateFolder, item)
                If Path.GetExtension(strFilePath) <> ".zip" Then
                    strFilePath = strFilePath & ".zip"
                End If

                ' Rejects items that resolve outside the update folder, such as "..\x". One bad
                ' item fails the whole download.
                If Not IsPathInFolder(_strUpdateFolder, Path.Combine(_strUpdateFolder, item)) OrElse Not IsPathInFolder(_strUpdateFolder, strFilePath) Then
                    Common.LogException(String.Format("Invalid item path:{0}", item), "DownloadNewList")
                    blnReturn = False
                    Return blnReturn
                End If

                Folder.CheckFolder(Path.GetDirectoryName(strFilePath))
                If Not Utility.DownLoadFile(strDownloadUrl, strFilePath, 60) Then
                    blnReturn = False
                    Return blnReturn
                End If
                ' This archive is kept as a zip and moved to its fixed name. It is not unzipped or
                ' hash-checked and does not advance the progress counter.
                If Path.GetFileName(item) = "usbdriver32.zip" Then
                    Dim newFilePath As String = strFilePath.Replace(Path.GetFileName(strFilePath), "usbdriver32.zip")
                    File.Move(strFilePath, newFilePath)
                Else
                    ' Extracts next to the archive. Zero extracted files fails the download.
                    Dim files As Integer = Utility.unzip(strFilePath, Path.GetDirectoryName(strFilePath))
                    If files <= 0 Then
                        blnReturn = False
                        Return blnReturn
                    End If
                    If File.Exists(strFilePath) Then
                        File.Delete(strFilePath)
                    End If

                    ' Paths containing "Skin" skip the hash check and the progress update.
                    If strFilePath.Contains("Skin") Then
                        Continue For
                    End If

                    ' The extracted file must sit at the item's own path, and its MD5 must match
                    ' the server hash value exactly as a string.
                    Dim strMD5FilePath As String = Path.Combine(_strUpdateFolder, item)
                    Dim strMD5 = Common.GetMd5HexFromFile(strMD5FilePath)
                    If strMD5 <> strID Then
                        blnReturn = False
                        Return blnReturn
                    End If

                    SetProgress(CInt(x * y))
                    x = x + 1
                End If
            Next

            ' The marker is empty. The completion handler and the updater use the folder instead
            ' of this file's content.
            If Not File.Exists(_strUpdateFile) Then
                File.Create(_strUpdateFile).Close()
            End If
            Common.Log("下载新增列表完成,生成Upgrade.dat文件")

            blnReturn = True
        Catch ex As Exception
            Common.LogException(ex.ToString, "DownloadNewList")
        End Try

        Return blnReturn
    End Function

    ''' <summary>
    ''' Returns True only when candidatePath resolves inside baseFolder, with case ignored.
    ''' GetFullPath resolves "..".
    ''' </summary>
    Private Function IsPathInFolder(ByVal baseFolder As String, ByVal candidatePath As String) As Boolean
        ' The trailing separator stops a sibling from matching. For example, base "C:\T\Up\" does
        ' not match "C:\T\Up2\a".
        Dim strBase As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim strFull As String = Path.GetFullPath(candidatePath)
        Return strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Runs on the form's thread after the worker ends, with either a launched updater or a failure
    ''' page as the outcome. AppExit at the end runs in every case.
    ''' </summary>
    Private Sub bgwCheckUpdate_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCheckUpdate.RunWorkerCompleted
        Try
            ' Success is judged only by Upgrade.dat existing. The worker's own errors are logged
            ' and not passed on here.
            If IO.File.Exists(_strUpdateFile) = False Then
                ShowUpdateFailed()
                Common.LogException("Update not exist", "ShowUpdateFailed:")
                Exit Try
            End If
            prgDownload.tbPlayValue = 100
            SetUpdateMsg(Language.GetString("Download.Cell.DoenloadCompleted"))

            ' A silent download with the form hidden leaves the Try here. AppExit below then still
            ' runs, and no updater is started.
            If _blnDownloadSilently AndAlso Not MyBase.Visible Then
                Exit Try
            End If

            ' If the main program is running, the form is brought back and the user is shown an
            ' OK-only warning before the upgrade starts.
            Dim blnExistProcess As Boolean = CheckProcessExist(Path.GetFileNameWithoutExtension(_strMainExeFile))
            '是否启动升级
            Dim blnCanUpgrade As Boolean = True

            If blnExistProcess Then
                If MyBase.WindowState = FormWindowState.Minimized OrElse Not MyBase.Visible Then
                    MyBase.Show()
                    MyBase.WindowState = FormWindowState.Normal
                    MyBase.Activate()
                End If
                If MessageBox.Show(Me, String.Format(Language.GetString("Main.Message.UpdateNow"), _strAppName), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.OK Then
                    blnCanUpgrade = False
                End If
            End If

            If blnCanUpgrade Then
                ' The single-archive path unzips Upgrade.dat into the update folder, which must
                ' supply LiveUpdate.exe and app.zip. On failure the .dat is deleted, so the next
                ' run downloads again instead of reusing it.
                If Not _isNewIncrease Then
                    Dim numFiles As Integer = Utility.unzip(_strUpdateFile, _strUpdateFolder)
                    If numFiles <= 0 Then
                        If IO.File.Exists(_strUpdateFile) Then
                            IO.File.Delete(_strUpdateFile)
                        End If
                        ShowUpdateFailed()
                        Common.LogException(String.Format("Update Unzip failure:{0}", _strUpdateFolder), "ShowUpdateFailed:")
                        Exit Try
                    End If
                End If
                StartLiveUpdateExe(_strMainExeFile, _strUpdateVersion, _strUpdateFile, _strUpdateFolder)
            End If
        Catch ex As System.Exception
            Common.LogException(ex.ToString, "bgwCheckUpdate_RunWorkerCompleted")
        End Try

        ' Exits the application whether the upgrade started, failed or was skipped.
        AppExit()
    End Sub

    ''' <summary>
    ''' Shows a warning and opens the download page for the current app type. The 64 or 32 choice
    ''' follows _isUpdateForX64. App types not listed get no message.
    ''' </summary>
    Private Sub ShowUpdateFailed()
        If RunType.GarroVik = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Common.OpenExplorer(_strGarroVikUpdate)
        ElseIf RunType.Panda = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://zs.syncvendor.example?from=update&bit={0}", IIf(_isUpdateForX64, "64", "32"))
            ' Panda builds where Utility.IsPanda is set open a different page.
            If Utility.IsPanda Then
                strTmpUrl = String.Format("http://www.altvendor.example/?form=update&bit={0}", IIf(_isUpdateForX64, "64", "32"))
            End If
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.iPodBackup = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://zj.syncvendor.example/login?bit={0}", IIf(_isUpdateForX64, "64", "32"))
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.iTongzs = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://zs.syncvendor.example?from=update&bit={0}", IIf(_isUpdateForX64, "64", "32"))
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.QuamevikHelper = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://wechat.syncvendor.example/")
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.Rollback20 = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://rollback.syncvendor.example/")
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.Recovery = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://recovery.syncvendor.example/")
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.racebowl = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://zs.syncvendor.example/racebowl")
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.Smart = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://backup.wxtools.example")
            Common.OpenExplorer(strTmpUrl)
        ElseIf RunType.wxbeichuan = Folder.AppType Then
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strTmpUrl As String = String.Format("http://rollback.wxtools.example")
            Common.OpenExplorer(strTmpUrl)
        End If
    End Sub

    ''' <summary>
    ''' Stops the helper processes first, each in its own Try, so one failure does not block the
    ''' others or the updater launch.
    ''' </summary>
    Private Sub StartLiveUpdateExe(ByVal softPath As String, ByVal upgradeVersion As String, ByVal upgradeFile As String, ByVal upgradeFolder As String)
        Try
            ApplicationEntry.KillServer()
        Catch ex As Exception
            Common.LogException(ex.ToString, "StartLiveUpdateExe_UnSetUsbServiceManager")
        End Try
        Try
            ApplicationEntry.KillFlashHelper()
        Catch ex As Exception
            Common.LogException(ex.ToString, "StartLiveUpdateExe_UnSetUsbServiceManager_1")
        End Try
        Try
            ApplicationEntry.KillFindDataHelper()
        Catch ex As Exception
            Common.LogException(ex.ToString, "StartLiveUpdateExe_UnSetUsbServiceManager_2")
        End Try
        ' The updater is LiveUpdate.exe in the update folder. It receives the folder in
        ' incremental mode and app.zip otherwise.
        Try
            Dim strLiveUpdate As String
            Dim strUpgradeFile As String

            strLiveUpdate = Path.Combine(upgradeFolder, "LiveUpdate.exe")
            strUpgradeFile = Path.Combine(upgradeFolder, "app.zip")

            If _isNewIncrease Then
                PassParameters(strLiveUpdate, softPath, upgradeFolder, upgradeVersion)
            Else
                PassParameters(strLiveUpdate, softPath, strUpgradeFile, upgradeVersion)
            End If

        Catch ex As Exception
            Common.LogException(ex.ToString, "StartLiveUpdateExe")
        End Try
    End Sub

    ''' <summary>
    ''' Builds six quoted arguments: program path, upgrade folder or zip, version, x64 flag, a
    ''' constant "1" and the incremental flag. Embedded quotes are stripped so they cannot break the
    ''' quoting. For example: "C:\A\a.exe" "C:\T\XUpgrade\app.zip" "3.1" "0" "1" "0".
    ''' </summary>
    Private Overloads Sub PassParameters(ByVal strLiveUpdate As String, ByVal softPath As String, ByVal upgradeFolder As String, ByVal upgradeVersion As String)
        Try
            Dim args As String = "" _
                                 & "" & """" & softPath.Replace("""", "") & """ " _
                                 & """" & upgradeFolder.Replace("""", "") & """ " & """" & upgradeVersion.Replace("""", "") & """ " _
                                 & """" & IIf(_isUpdateForX64, "1", "0") & """ " & """" & "1" & """ " & """" & IIf(_isNewIncrease, "1", "0") & """" _
                                 & ""
            ' The target must exist before launching: a folder in incremental mode, a file
            ' otherwise. If it is missing, the method returns without any message.
            If _isNewIncrease AndAlso Not Directory.Exists(upgradeFolder) Then
                Exit Sub
            End If
            If Not _isNewIncrease AndAlso Not File.Exists(upgradeFolder) Then
                Exit Sub
            End If
            ' If LiveUpdate.exe is missing, nothing is launched and nothing is logged.
            If strLiveUpdate.Length > 0 Then
                If File.Exists(strLiveUpdate) Then
                    Common.Log(String.Format("{0} {1}", strLiveUpdate, args))
                    Process.Start(strLiveUpdate, args)
                End If
            End If
        Catch ex As Exception
            Common.LogException(ex.ToString, "PassParameters")
        End Try
    End Sub

    ''' <summary>
    ''' Called from the worker thread, so the call is re-invoked on the form's thread. It updates
    ''' both the bar and the ProcForm text.
    ''' </summary>
    Private Sub SetProgress(ByVal value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New SetProgressHandler(AddressOf SetProgress), value)
        Else
            prgDownload.tbPlayValue = value
            ProcForm.Instance().SetDownloadProgress(String.Format("{0} {1}%", _strDownloadProgress, value))
        End If
    End Sub

    ''' <summary>
    ''' Computes the percentage received. For example, 512 of 2048 bytes gives 25. A zero or unknown
    ''' total leaves it at 0.
    ''' </summary>
    Private Sub DownloadCallBack(ByVal sender As Object, ByVal e As DownLoadEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(Of DownLoadEventArgs)(AddressOf DownloadCallBack), sender, e)
        Else
            Dim pro As Integer = 0
            If e.Length > 0 Then
                pro = CInt(e.ReceiveLength * 100 / e.Length)
            End If
            prgDownload.tbPlayValue = pro

            ProcForm.Instance().SetDownloadProgress(String.Format("{0} {1}%", _strDownloadProgress, pro))
        End If
    End Sub

    ''' <summary>
    ''' True shows progress layout, hiding the buttons. False shows the prompt layout.
    ''' </summary>
    Private Sub SetView(ByVal blnDownload As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New SetViewHandler(AddressOf SetView), blnDownload)
        Else
            If blnDownload Then
                btnDownload.Visible = False
                btnCancel.Visible = False
                prgDownload.Visible = True
                lblMessage.Visible = True
            Else
                btnDownload.Visible = True
                btnCancel.Visible = True
                prgDownload.Visible = False
                lblMessage.Visible = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Marshals the message to the form's thread before setting the label.
    ''' </summary>
    Private Sub SetUpdateMsg(ByVal strMessage As String)
        If Me.InvokeRequired Then
            Me.Invoke(New SetUpdateMsgHandler(AddressOf SetUpdateMsg), strMessage)
        Else
            lblMessage.Text = strMessage
        End If

    End Sub

    ''' <summary>
    ''' True when the file exists and its length, as text, equals the given server length exactly.
    ''' Errors give False.
    ''' </summary>
    Private Function CheckUpdateFileIsFull(ByVal strUpdateFile As String, ByVal strServerFileLength As String) As Boolean
        Dim blnReturn As Boolean = False

        If File.Exists(strUpdateFile) Then
            Try
                Dim tmpInfo As FileInfo = New FileInfo(strUpdateFile)
                If String.Compare(tmpInfo.Length.ToString, strServerFileLength) = 0 Then
                    blnReturn = True
                End If
            Catch
            End Try
        End If

        Return blnReturn
    End Function

    ''' <summary>
    ''' Sets _AppExit before Close, so OnFormClosing lets the form close instead of hiding it and
    ''' restarting the download.
    ''' </summary>
    Private Sub AppExit()
        Try
            _AppExit = True

            Me.Close()
            Application.Exit()
        Catch ex As Exception
            Common.LogException(ex.ToString, "AppExit")
        End Try
    End Sub

    ''' <summary>
    ''' Matches process names with case ignored. Processes whose name cannot be read are skipped.
    ''' </summary>
    Private Function CheckProcessExist(ByVal processName As String) As Boolean
        Dim blnReturn As Boolean = False

        Dim arrProcess() As Process = Process.GetProcesses()
        For Each tmpProcess As Process In arrProcess
            Try
                If String.Compare(tmpProcess.ProcessName, processName, True) = 0 Then
                    blnReturn = True
                    Exit For
                End If
            Catch

            End Try
        Next

        Return blnReturn
    End Function

    ''' <summary>
    ''' Reads back the server size stored by SetUpdateFileLength.
    ''' </summary>
    Private Function GetUpdateFileLength() As String
        Dim strReturn As String = IniClass.GetIniSectionKey("Setting", "UpdateFileLength", Folder.ConfigIniFile)
        Return strReturn
    End Function

    Private Sub SetUpdateFileLength(ByVal length As String)
        IniClass.SetIniSectionKey("Setting", "UpdateFileLength", length, Folder.ConfigIniFile)
    End Sub

    ''' <summary>
    ''' Double-clicking the title exits the application directly, without downloading.
    ''' </summary>
    Private Sub lblTitle_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.DoubleClick
        _AppExit = True
        Me.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' A WM_COPYDATA message with wParam 61728 and the text "ReloadSkin" reloads the skin. Every
    ''' message still goes to the base class.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = Win32Const.WM_COPYDATA Then
            If m.WParam.ToInt32 = 61728 Then
                Try
                    Dim cpyData As New quameVik.Components.COPYDATASTRUCT
                    Dim cpyDataType As Type = cpyData.GetType
                    cpyData = m.GetLParam(cpyDataType)
                    Dim strMsg As String = cpyData.lpData
                    Select Case strMsg
                        Case "ReloadSkin"
                            ReadMeForm.ReloadSkinThread()
                    End Select
                Catch ex As Exception
                    Common.LogException(ex.ToString, "WndProc_ReloadSkin")
                End Try
            End If
        End If
        MyBase.WndProc(m)
    End Sub


    ''' <summary>
    ''' In small-tool mode, the form closes as soon as it is shown. OnFormClosing then hides it and
    ''' starts the silent download, unless one of its exit rules applies.
    ''' </summary>
    Private Sub LiveUpdateForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If _isOnlySlientDownload Then
            Me.Close()
        End If
    End Sub

End Class
