Imports System.IO
Imports System.Security.Cryptography
Imports System.Management

Imports AppUnion
Imports quameVik
Imports quameVik.CoreFoundation


''' <summary>
''' Downloads a client upgrade, either as one full package or as only the changed files found by
''' comparing hash.ini files, and reports progress through UpdateNewVersionEvent before handing off
''' to LiveUpdate.exe. StartToUpdate must run first, because it sets the Upgrade.dat path beside the
''' main exe and the temp tbUpgrade work folder that every later step reads. The full route
''' downloads to a .mark file and renames it to Upgrade.dat. The incremental route unpacks a zip
''' holding LiveUpdate.exe and the server hash.ini, then fetches, unpacks and MD5-checks each
''' changed file and creates an empty Upgrade.dat. Either way, the presence of Upgrade.dat is the
''' success signal, and UpdateAtOnce then unpacks if needed, stops helper processes and starts
''' LiveUpdate.exe.
''' </summary>
Public Class LiveUpdateHelper

#Region "字段"
    ''' <summary>
    ''' For a full update this is the package URL. For an incremental update it is the zip holding
    ''' LiveUpdate.exe and hash.ini, and the part before its file name becomes _downloadHead, the
    ''' base for each per-file URL.
    ''' </summary>
    Private _strUrl As String = ""
    Private _strMainExeFile As String = ""
    ''' <summary>
    ''' Stays empty until StartToUpdate sets it to the tbUpgrade folder under the system temp path,
    ''' which is wiped before each download.
    ''' </summary>
    Private _strUpdateFolder As String = ""
    ''' <summary>
    ''' Stays empty until StartToUpdate sets it to Upgrade.dat beside the main exe. In full mode it
    ''' holds the package itself; in incremental mode it is an empty file created only after every
    ''' changed file passed its checks.
    ''' </summary>
    Private _strUpdateFile As String = ""
    Public Event UpdateNewVersionEvent(ByVal sender As Object, ByVal e As UpdateNewVersionProgress) '下载新增列表发生事件（升级包分包）
    ''' <summary>
    ''' Chooses between the two download routes and changes how UpdateAtOnce, StartLiveUpdateExe and
    ''' PassParameters treat the work folder.
    ''' </summary>
    Private _isNewIncrease As Boolean = False
    ''' <summary>
    ''' Checked against the downloaded package only when it is not empty and the app runs as the
    ''' Aurora run type.
    ''' </summary>
    Private _strZipMD5 As String = String.Empty

    Private _downloadHead As String = "" '分包下载时文件头
    Private _CurrentFileName As String = "" '当前文件名称
    Private _strUpdateVersion As String = "" '更新版本号
    ''' <summary>
    ''' Passed unchanged as the last LiveUpdate.exe argument.
    ''' </summary>
    Private _intType As Integer = 1 ' 1正常更新；2强制更新
#End Region

#Region "构造函数"

    ''' <summary>
    ''' Only stores its arguments; nothing touches the file system or network until StartToUpdate.
    ''' </summary>
    Public Sub New(ByVal strUrl As String, ByVal strVersion As String, ByVal strMainExeFile As String, Optional ByVal isNewIncrease As Boolean = False, Optional ByVal intType As Integer = 1)
        _strUrl = strUrl '更新包下载地址
        _strMainExeFile = strMainExeFile
        _isNewIncrease = isNewIncrease
        _strUpdateVersion = strVersion
        _intType = intType
    End Sub

#End Region

#Region "自定义事件"
    ''' <summary>
    ''' Event payload shared by every progress, success and failure notice; Value is a percentage
    ''' from 0 to 100, and the file name, count and index are filled in only for per-file
    ''' incremental progress.
    ''' </summary>
    Public Class UpdateNewVersionProgress
        Inherits EventArgs

        Public Enum UpdateStatus
            DownloadSucceed = 0 '下载成功
            DownloadFailed = 1 '下载失败
            Downloading = 2
            NetworkUnAvailable = 3 '网络不可用
            UpdateFailed = 4 '更新失败
        End Enum

        Private mValue As Integer = 0 '进度
        Private mCurrentFileName As String = "" '当前下载文件名
        Private mTotalFileCounts As Integer = 0 '下载文件个数
        Private mCurrentIndex As Integer = 0 '当前下载文件索引
        Private mStatus As UpdateStatus '更新状态

        Public Sub New(ByVal iValue As Integer, ByVal status As UpdateStatus, ByVal currentFileName As String, Optional ByVal totalCount As Integer = 0, Optional ByVal currentIndex As Integer = 0)
            mValue = iValue
            mStatus = status
            mCurrentFileName = currentFileName
            mTotalFileCounts = totalCount
            mCurrentIndex = currentIndex
        End Sub

        Public Property Value() As Integer
            Get
                Return mValue
            End Get
            Set(ByVal value As Integer)
                mValue = value
            End Set
        End Property

        Public Property CurrentFileName() As String
            Get
                Return mCurrentFileName
            End Get
            Set(ByVal value As String)
                mCurrentFileName = value
            End Set
        End Property

        Public Property TotalFileCounts() As Integer
            Get
                Return mTotalFileCounts
            End Get
            Set(ByVal value As Integer)
                mTotalFileCounts = value
            End Set
        End Property

        Public Property CurrentIndex() As Integer
            Get
                Return mCurrentIndex
            End Get
            Set(ByVal value As Integer)
                mCurrentIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as the enum but exposed as its Integer value, so handlers compare against the
        ''' UpdateStatus numbers.
        ''' </summary>
        Public Property Status() As Integer
            Get
                Return mStatus
            End Get
            Set(ByVal value As Integer)
                mStatus = value
            End Set
        End Property
    End Class

#End Region

#Region "方法"
    ''' <summary>
    ''' 开始更新客户端
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartToUpdate()
        Try
            ' These two paths must be set here, because DownloadUpgradeOld,
            ' DownloadUpgradeNewIncrease, DoWorkAfterDownloaded and UpdateAtOnce all read them and
            ' are otherwise left with empty strings.
            _strUpdateFile = Path.Combine(Path.GetDirectoryName(_strMainExeFile), "Upgrade.dat")
            Dim strAppFileName As String = "tbUpgrade"
            _strUpdateFolder = Path.Combine(Path.GetTempPath(), strAppFileName)

            '检查网络状态
            If Not My.Computer.Network.IsAvailable Then
                RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(0, UpdateNewVersionProgress.UpdateStatus.NetworkUnAvailable, String.Empty))
                Return
            End If

            ' Announces the start with 0% before any file work, so listeners switch to a
            ' downloading state even if the folder cleanup below is slow.
            RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(0, UpdateNewVersionProgress.UpdateStatus.Downloading, ""))
            Try
                ' Leftovers from an earlier run are cleared so stale files cannot pass the MD5
                ' checks or be picked up by LiveUpdate.exe. Delete errors are swallowed and the
                ' download goes on anyway.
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

            ' Runs on both routes, because neither download method reports final success itself;
            ' it only checks whether Upgrade.dat now exists.
            DoWorkAfterDownloaded()

        Catch ex As Exception
            Common.LogException(ex.ToString(), "StartToUpdate")
        End Try
    End Sub

    Public Sub DoWorkAfterDownloaded()
        Try
            ' A missing Upgrade.dat covers every download failure: no network response, an MD5
            ' mismatch, a failed unzip or a rejected path, since each of those leaves the file
            ' absent.
            If Not File.Exists(_strUpdateFile) Then
                '下载失败
                RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(0, UpdateNewVersionProgress.UpdateStatus.UpdateFailed, String.Empty))
                Common.LogException("Update not exist", "ShowUpdateFailed:")
                Return
            End If

            RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(100, UpdateNewVersionProgress.UpdateStatus.DownloadSucceed, ""))
        Catch ex As Exception
            Common.LogException(ex.ToString(), "bgwCheckUpdate_RunWorkerCompleted")
        End Try
    End Sub

    Public Sub UpdateAtOnce()
        Try
            ' Use exe to replace the app file.
            If Not _isNewIncrease Then
                Dim iRet As Integer = Utility.unzip(_strUpdateFile, _strUpdateFolder)
                ' A result of zero or less counts as failure. Upgrade.dat is deleted so that the
                ' next run's length check cannot treat a bad archive as already complete and will
                ' download it again.
                If iRet <= 0 Then
                    If File.Exists(_strUpdateFile) Then
                        File.Delete(_strUpdateFile)
                    End If
                    RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(0, UpdateNewVersionProgress.UpdateStatus.UpdateFailed, String.Empty))
                    Common.LogException(String.Format("Update Unzip failure:{0}", _strUpdateFolder), "ShowUpdateFailed:")
                    Return
                End If
            End If
            StartLiveUpdateExe(_strMainExeFile, _strUpdateVersion, _strUpdateFile, _strUpdateFolder)
        Catch ex As Exception
            Common.LogException(ex.ToString(), "UpdateAtOnce")
        End Try
    End Sub

    ''' <summary>
    ''' 下載升級包到本地
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DownloadUpgradeOld()
        Try
            ' The package first goes to Upgrade.dat.mark and is renamed only after a complete
            ' download, so a partly written file never carries the Upgrade.dat name that the
            ' completion check looks for.
            Dim strUpdateMarkFile As String = _strUpdateFile + ".mark"
            Dim fileLength As Long = Utility.GetFileSizeByUrl(_strUrl)
            ' Saves the server size under Setting/UpdateFileLength in the config ini before
            ' comparing, so the value is recorded even when no download follows.
            SetUpdateFileLength(fileLength.ToString())
            ' 檢查本地的檔案是否已經全部下載完整
            If CheckUpdateFileIsFull(_strUpdateFile, fileLength.ToString()) Then
                Return
            End If

            ' 如果沒有全部下載完善，刪除現有的Mark檔案
            Try
                If File.Exists(strUpdateMarkFile) Then
                    File.Delete(strUpdateMarkFile)
                End If
            Catch ex As Exception
                Common.LogException("delete .tmp failed：" + ex.ToString())
            End Try

            ' DownloadCallBack turns the byte counts of this download into Downloading events; the
            ' value 60 is passed on to Utility.DownLoadFile as given.
            If Utility.DownLoadFile(_strUrl, strUpdateMarkFile, 60, AddressOf DownloadCallBack) Then
                Try

                    ' The old Upgrade.dat is removed before the MD5 check, so a mismatch that
                    ' returns early leaves no Upgrade.dat, and DoWorkAfterDownloaded then reports
                    ' UpdateFailed.
                    If File.Exists(_strUpdateFile) Then
                        File.Delete(_strUpdateFile)
                    End If

                    '校验zip包是否被篡改
                    If Folder.AppType = RunType.Aurora AndAlso Not String.IsNullOrEmpty(_strZipMD5) Then
                        Dim strtempMD5 As String = String.Empty
                        Using fs As New System.IO.FileStream(strUpdateMarkFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                            Dim md5 As New MD5CryptoServiceProvider
                            Dim MD5Bytes() As Byte = md5.ComputeHash(fs)
                            ' Hashes the finished .mark file as a stream and converts the bytes to
                            ' hex with Common.ToHexString; the result is compared with _strZipMD5
                            ' using an exact, case-sensitive Equals.
                            strtempMD5 = Common.ToHexString(MD5Bytes)
                        End Using

                        If Not strtempMD5.Equals(_strZipMD5) Then
                            Return
                        End If
                    End If

                    File.Move(strUpdateMarkFile, _strUpdateFile)
                Catch ex As Exception
                    Common.LogException("download complete, create .dat failed:" + ex.ToString())
                End Try
            End If

        Catch ex As Exception
            Common.LogException(ex.ToString(), "DownloadUpgrade")
        End Try
    End Sub

    ''' <summary>
    ''' 从服务器下载新增列表
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Sub DownloadUpgradeNewIncrease()
        Try
            ' The work folder was just deleted by StartToUpdate, so it has to be created again
            ' before the first zip is saved into it.
            Folder.CheckFolder(_strUpdateFolder)
            Dim strLocalFile As String = Path.Combine(_strUpdateFolder, Path.GetFileName(_strUrl))
            Common.Log("下载liveupdate和hash.ini的压缩包")
            If Utility.DownLoadFile(_strUrl, strLocalFile, 60) Then
                Common.Log("下载成功,解压")
                ' The first zip must contain the server hash.ini, which GetNewList and
                ' DownloadNewList read from the work folder, and the LiveUpdate.exe that
                ' StartLiveUpdateExe later starts from there.
                Dim iRet As Integer = Utility.unzip(strLocalFile, _strUpdateFolder)
                If iRet <= 0 Then
                    RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(0, UpdateNewVersionProgress.UpdateStatus.DownloadFailed, String.Empty))
                    Return
                End If
                '解压成功后删掉压缩包
                File.Delete(strLocalFile)

                Dim strLocalIniFile As String = Path.Combine(Folder.AppFolder, "hash.ini")
                Dim strServerIniFile As String = Path.Combine(_strUpdateFolder, "hash.ini")
                Common.Log("获取新增列表")
                Dim lstNew As List(Of String) = GetNewList(strLocalIniFile, strServerIniFile)
                ' Strips the zip's file name from the URL to get the base folder URL. For example,
                ' a URL of base/pkg.zip gives base/, and each listed relative path is then
                ' appended to it.
                _downloadHead = _strUrl.Replace(Path.GetFileName(_strUrl), "")    '文件头
                Common.Log("下载新增列表")
                ' When any file fails, Upgrade.dat is deleted, so DoWorkAfterDownloaded sees the
                ' whole incremental update as failed even if earlier files succeeded.
                If Not DownloadNewList(lstNew) Then
                    If File.Exists(_strUpdateFile) Then
                        File.Delete(_strUpdateFile)
                    End If
                End If

            End If
        Catch ex As Exception
            Common.LogException(ex.ToString(), "DownloadUpgradeNewIncrease")
        End Try
    End Sub
    ''' <summary>
    ''' 比较本地hash.ini和服务器hash.ini获取新增列表，例：程序新增了Message文件夹包含两个文件，大写H小写H  该方法只获取大写H小写h
    ''' </summary>
    ''' <param name="localHashIniPath">本地hash.ini路径</param>
    ''' <param name="serverIniPath"> 服务器hash.ini路径</param>
    ''' <returns> 新增列表</returns>
    ''' <remarks></remarks>
    Private Function GetNewList(ByVal localHashIniPath As String, ByVal serverIniPath As String) As List(Of String)
        Dim lstNew As New List(Of String)
        Try
            ' Reads every key name of the Setting section in the server hash.ini; each key is a
            ' path relative to the app folder, and its value is the file's MD5 hash. The 2048 is
            ' passed to IniClass as given.
            Dim serverFileHashList As String() = IniClass.GetIniSectionAllKey("Setting", serverIniPath, 2048)  '服务器端所有配置文件路径
            For Each hashfile In serverFileHashList   '遍历hash.ini中的文件
                ' A file is queued without comparing hashes if there is no local hash.ini, as on a
                ' first install, or if it is absent locally in all three forms: at its relative
                ' path, by bare file name in the exe folder, or as a directory at that path.
                If Not File.Exists(localHashIniPath) OrElse (Not File.Exists(Path.Combine(Path.GetDirectoryName(_strMainExeFile), hashfile)) AndAlso Not File.Exists(Path.Combine(Path.GetDirectoryName(_strMainExeFile), Path.GetFileName(hashfile))) AndAlso Not Directory.Exists(Path.Combine(Path.GetDirectoryName(_strMainExeFile), hashfile))) Then   '本地ini文件不存在，客户端没有连接，第一次安装，那么需要下载所有列表  || 本地不存在hash.ini同名文件 兼容hash.ini本身不包括在列表文件中的移动端
                    lstNew.Add(hashfile)
                    Continue For
                End If
                Dim localFileHash As String = IniClass.GetIniSectionKey("Setting", hashfile, localHashIniPath)   '本地hash.ini文件中文件key
                Dim serverFileHash As String = IniClass.GetIniSectionKey("Setting", hashfile, serverIniPath)   '服务器hash.ini文件中文件key

                ' A file that does exist locally is queued only when the local and server hash
                ' values differ, including when the local hash.ini has no key for it.
                If localFileHash <> serverFileHash Then  'hash.ini key值不一样，那么就需要下载
                    lstNew.Add(hashfile)
                End If
            Next

        Catch ex As Exception
            ' Any exception ends the scan, and the entries gathered so far are returned, so a
            ' partial list is possible.
            Common.LogException(ex.ToString(), "GetNewList")
        End Try
        Return lstNew
    End Function
    ''' <summary>
    ''' 下载新增列表
    ''' </summary>
    ''' <param name="lstNew"></param>
    ''' <returns></returns>
    ''' <remarks></remarks> 
    Private Function DownloadNewList(ByVal lstNew As List(Of String)) As Boolean
        Dim isSuccess As Boolean = False
        Try
            Dim intCount As Integer = 1  '当前索引
            ' Each file gets an equal whole-number share of 100. For 3 files, Floor(100/3) is 33,
            ' so progress goes 0, 33, 66, 99. For an empty list, Max gives 1, the loop is skipped
            ' and Upgrade.dat is created at once.
            Dim iStep As Integer = Math.Floor(100 / Math.Max(lstNew.Count, 1))  '计算每一个文件所占的百分比
            For Each newFile In lstNew
                _CurrentFileName = Path.GetFileName(newFile)   '当前正在下载的文件名称
                RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress((intCount - 1) * iStep, UpdateNewVersionProgress.UpdateStatus.Downloading, _CurrentFileName, lstNew.Count, intCount))
                Dim hashIniPath As String = Path.Combine(_strUpdateFolder, "hash.ini") '服务器hash.ini文件地址
                Dim hashKey As String = IniClass.GetIniSectionKey("Setting", newFile, hashIniPath)  'hash.ini key值用于做文件hash校验
                Dim currentFileDownloadUrl As String = String.Format("{0}{1}", _downloadHead, newFile)  '当前下载文件url
                ' The server stores each file under its hash rather than its name. For example,
                ' head plus Message/H.txt becomes head plus Message/ followed by the hash value,
                ' and then .zip is appended.
                currentFileDownloadUrl = currentFileDownloadUrl.Replace(Path.GetFileName(currentFileDownloadUrl), hashKey)  '将url设置为hash.ini key值
                If Path.GetExtension(currentFileDownloadUrl) <> ".zip" Then
                    currentFileDownloadUrl = currentFileDownloadUrl & ".zip"
                End If
                ' The local zip copies the relative path inside the work folder, for example
                ' tbUpgrade\Message\H.txt.zip, so that unzipping beside it recreates
                ' tbUpgrade\Message\H.txt.
                Dim strLocalFile As String = Path.Combine(_strUpdateFolder, newFile)  '本地文件保存地址
                If Path.GetExtension(strLocalFile) <> ".zip" Then
                    strLocalFile = strLocalFile & ".zip"
                End If
                ' Rejects any listed path that resolves outside the work folder, for example one
                ' using .. segments, and this ends the whole list as a failure.
                If Not IsPathUnderFolder(strLocalFile, _strUpdateFolder) Then
                    Common.LogException(String.Format("Invalid file path:{0}", newFile), "DownloadNewList")
                    isSuccess = False
                    Return isSuccess
                End If
                Folder.CheckFolder(Path.GetDirectoryName(strLocalFile)) 'create dir
                If Not Utility.DownLoadFile(currentFileDownloadUrl, strLocalFile, 60) Then  '下载文件到本地
                    isSuccess = False
                    Return isSuccess
                End If
                ' This driver archive is kept as a zip and is never unpacked or MD5-checked, and
                ' the progress index is not advanced for it.
                If Path.GetFileName(newFile) = "usbdriver32.zip" Then '不解压 ，直接重命名为usbdriver32.zip
                    Dim driver64Name As String = strLocalFile.Replace(Path.GetFileName(strLocalFile), "usbdriver32.zip")
                    File.Move(strLocalFile, driver64Name)
                Else
                    Dim iRet As Integer = Utility.unzip(strLocalFile, Path.GetDirectoryName(strLocalFile)) '解压文件
                    If iRet <= 0 Then                     '解压失败
                        isSuccess = False
                        Return isSuccess
                    End If
                    If File.Exists(strLocalFile) Then
                        File.Delete(strLocalFile)   '删除zip包
                    End If
                    ' Any local path that contains Skin is accepted after unzipping without the
                    ' MD5 check, so theme packages with nested folders are not compared against a
                    ' single file hash.
                    If strLocalFile.Contains("Skin") Then     '兼容主题包多层
                        Continue For
                    End If
                    Dim downloadFilePath As String = Path.Combine(_strUpdateFolder, newFile) '下载下来的文件地址
                    ' The unpacked file is expected at the listed relative path; its MD5 hex must
                    ' equal the hash.ini value exactly, or the whole list fails.
                    Dim md5StrFromLocalFile As String = Common.GetMd5HexFromFile(downloadFilePath)  '对下载下来的文件做MD5加密
                    If md5StrFromLocalFile <> hashKey Then          '和服务器上hash.ini key值做校验
                        isSuccess = False
                        Return isSuccess
                    End If
                    RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(intCount * iStep, UpdateNewVersionProgress.UpdateStatus.Downloading, _CurrentFileName, lstNew.Count, intCount))
                    intCount += 1
                End If
            Next
            ' Creates an empty Upgrade.dat as the completion marker that DoWorkAfterDownloaded
            ' checks for. It is reached only when every listed file passed.
            If Not File.Exists(_strUpdateFile) Then
                File.Create(_strUpdateFile).Close()
            End If
            Common.Log("下载新增列表完成,生成Upgrade.dat文件")
            isSuccess = True
        Catch ex As Exception
            Common.LogException(ex.ToString(), "DownloadNewList")
        End Try
        Return isSuccess
    End Function

    ''' <summary>
    ''' 检查本地的压缩包是否已经全部下载完整
    ''' </summary>
    ''' <param name="strUpdateFile"></param>
    ''' <param name="strServerFileLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckUpdateFileIsFull(ByVal strUpdateFile As String, ByVal strServerFileLength As String) As Boolean
        Dim isFileFull As Boolean = False
        If File.Exists(strUpdateFile) Then

            Try
                Dim fi As New FileInfo(strUpdateFile)
                ' Compares the two lengths as decimal strings, so an exact byte match counts as
                ' complete and any other length, shorter or longer, does not. A missing file or a
                ' read error gives False.
                If String.Compare(fi.Length.ToString(), strServerFileLength) = 0 Then
                    isFileFull = True
                End If
            Catch ex As Exception
            End Try
        End If

        Return isFileFull
    End Function
    ''' <summary>
    ''' check exist
    ''' </summary>
    ''' <param name="processName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckProcessExist(ByVal processName As String) As Boolean
        Dim isExist As Boolean = False
        Dim processes As Process() = Process.GetProcesses()
        ' The name is matched case-insensitively against ProcessName, which has no .exe extension.
        ' Processes that throw while being read, for example because they exited meanwhile, are
        ' skipped.
        For Each proc As Process In processes
            Try
                If String.Compare(proc.ProcessName, processName, True) = 0 Then
                    isExist = True
                    Exit For
                End If
            Catch
            End Try
        Next
        Return isExist
    End Function

    Private Sub DownloadCallBack(ByVal sender As Object, ByVal e As DownLoadEventArgs)
        Try
            Dim iValue As Integer = 0
            ' Turns received bytes into a percentage. For example, 512 of 2048 bytes gives 25. A
            ' length of zero or less reports 0, so an unknown size never causes a division by
            ' zero.
            If e.Length > 0 Then
                iValue = CInt(e.ReceiveLength * 100 / e.Length)
            End If
            RaiseEvent UpdateNewVersionEvent(Me, New UpdateNewVersionProgress(iValue, UpdateNewVersionProgress.UpdateStatus.Downloading, String.Empty))
        Catch ex As Exception
            Common.LogException(ex.ToString(), "DownloadCallBack")
        End Try
    End Sub

    ''' <summary>
    ''' 更新前，结束相关进程，再执行LiveUpdate.exe 更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StartLiveUpdateExe(ByVal softPath As String, ByVal upgradeVersion As String, ByVal upgradeFile As String, ByVal upgradeFolder As String)
        Try
            ' Each helper is stopped in its own Try, so a failure to stop one does not prevent
            ' stopping the others or starting LiveUpdate.exe.
            ApplicationEntry.KillServer()
        Catch ex As Exception
            Common.LogException(ex.ToString(), "StartLiveUpdateExe_UnSetUsbServiceManager")
        End Try

        Try
            ApplicationEntry.KillFlashHelper()
        Catch ex As Exception
            Common.LogException(ex.ToString(), "StartLiveUpdateExe_UnSetUsbServiceManager_1")
        End Try
        Try
            ApplicationEntry.KillFindDataHelper()
        Catch ex As Exception
            Common.LogException(ex.ToString(), "StartLiveUpdateExe_UnSetUsbServiceManager_1")
        End Try
        Try

            Dim execute_LiveUpdate As String = Path.Combine(upgradeFolder, "LiveUpdate.exe")
            Dim appZipPath As String = Path.Combine(upgradeFolder, "app.zip")
            ' In incremental mode LiveUpdate.exe receives the whole work folder; in full mode it
            ' receives app.zip, which UpdateAtOnce unpacked from Upgrade.dat.
            If _isNewIncrease Then
                '新增列表
                PassParameters(execute_LiveUpdate, softPath, upgradeFolder, upgradeVersion)
            Else
                '整包
                PassParameters(execute_LiveUpdate, softPath, appZipPath, upgradeVersion)
            End If

        Catch ex As Exception
            Common.LogException(ex.ToString(), "StartLiveUpdateExe")
        End Try
    End Sub

    ''' <summary>
    ''' 传参数更新
    ''' </summary>
    ''' <param name="strLiveUpdate"></param>
    ''' <param name="softPath"></param>
    ''' <remarks></remarks>
    Private Sub PassParameters(ByVal strLiveUpdate As String, ByVal softPath As String, ByVal upgradeFolder As String, ByVal upgradeVersion As String, Optional ByVal isUpdateForX64 As Boolean = False)
        Try
            'LiveUpdate.exe C:\quameVik\quameVik.exe C:\quameVik\quameVik.zip 2.0 0 6 1
            Dim strParameters As String = "" & _
                "" & """" & softPath & """ " & _
                "" & """" & upgradeFolder & """ " & _
                "" & """" & upgradeVersion & """ " & _
                "" & """" & IIf(isUpdateForX64, "1", "0") & """ " & _
                "" & """" & "1" & """ " & _
                "" & """" & IIf(_isNewIncrease, "1", "0") & """ " & _
                "" & """" & _intType.ToString() & """"
            ' The second argument has to exist before the updater is started: as a directory in
            ' incremental mode, or as a file in full mode. Otherwise the method returns without
            ' starting anything.
            If _isNewIncrease Then
                If Not Directory.Exists(upgradeFolder) Then 'updateexe
                    Return
                End If
            Else
                If Not File.Exists(upgradeFolder) Then 'versionexe
                    Return
                End If
            End If
            ' LiveUpdate.exe is started only if it exists in the work folder; this method does not
            ' wait for it to exit.
            If strLiveUpdate.Length > 0 AndAlso File.Exists(strLiveUpdate) Then
                Common.Log(String.Format("{0} {1}", strLiveUpdate, strParameters))
                Process.Start(strLiveUpdate, strParameters)
            End If
        Catch ex As Exception
            Common.LogException(ex.ToString(), "PassParameters")
        End Try
    End Sub
#End Region

    Private Function IsPathUnderFolder(ByVal strPath As String, ByVal strFolder As String) As Boolean
        ' Both paths are made absolute so that .. segments are resolved. The folder gets exactly
        ' one trailing separator, so C:\T\tbUpgrade\ does not match C:\T\tbUpgrade2\x.zip; the
        ' comparison ignores case.
        Dim strFullFolder As String = Path.GetFullPath(strFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim strFullPath As String = Path.GetFullPath(strPath)
        Return strFullPath.StartsWith(strFullFolder, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Reads back the server package size saved by SetUpdateFileLength, as a string from the
    ''' Setting section of the config ini.
    ''' </summary>
    Private Function GetUpdateFileLength() As String
        Dim tmp = IniClass.GetIniSectionKey("Setting", "UpdateFileLength", Folder.ConfigIniFile)
        Return tmp
    End Function
    Private Sub SetUpdateFileLength(ByVal length As String)
        IniClass.SetIniSectionKey("Setting", "UpdateFileLength", length, Folder.ConfigIniFile)
    End Sub
End Class
