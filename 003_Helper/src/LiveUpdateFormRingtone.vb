''' <summary>
''' A topmost update dialog that shows release notes and offers to update now or later, and both
''' choices start the same background worker that builds a LiveUpdateHelper and listens to its
''' UpdateNewVersionEvent. Progress events are marshalled to the UI thread, where download status
''' moves the progress bar, and the success or failure states lead to message boxes and then
''' application exit. _blnDownloadSilently together with Visible decides whether an outcome is shown
''' or passed over. _AppExit lets the final Close go through instead of being turned into a hidden
''' background download.
''' </summary>
Public Class LiveUpdateFormRingtone
    Inherits quameVik.Components.tbBaseGuiForm

    Private _strUrl As String = ""
    '更新的MainExe文件全路径
    Private _strMainExeFile As String = ""
    '更新的静默下载
    Private _blnDownloadSilently As Boolean = False
    ''' <summary>
    ''' Set only by AppExit, so that OnFormClosing stops cancelling the close.
    ''' </summary>
    Private _AppExit As Boolean = False
    ''' <summary>
    ''' Replaced on every worker run, and DoWorkOnDownloadSucceed calls UpdateAtOnce on the latest
    ''' instance.
    ''' </summary>
    Private mLiveUpdateHelper As LiveUpdateHelper = Nothing
    Private _strAppName As String = ""
    Private _strUpdateVersion As String = ""

    Protected Overrides Sub SetInterface()
        ' The message label starts with the downloading text, and OnDownloadingProgress sets the
        ' same text again on each progress event.
        lblMessage.Text = Language.GetString("Main.Message.DownloadingNewVersion")
        Text = Language.GetString("App.Button.Update")
        btnCancel.tbText = Language.GetString("Main.Upgrade.Button.UpgradeLater")
        btnDownload.tbText = Language.GetString("Main.Upgrade.Button.UpgradeAtOnce")
    End Sub

    Public Sub New(ByVal lang As quameVik.CoreFoundation.LanguageInterface, ByVal strVersion As String, ByVal strUrl As String, _
                   ByVal strHistory As String, ByVal strMainExeFile As String, _
                   ByVal strAppName As String, ByVal strCurrentVersionType As String, _
                   ByVal strOldVersion As String, ByVal isUpdateForX64 As Boolean, ByVal strZipMD5 As String, ByVal isBeta As Boolean, ByVal isSilent As Boolean, Optional ByVal isSmallTool As Boolean = False, Optional ByVal isNewIncrease As Boolean = False)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Language = lang
        Me.FilletRadius = 5
        Me.AutoSetFont = False
        TopMost = True
        _strUrl = strUrl
        _strMainExeFile = strMainExeFile
        _strAppName = strAppName
        _strUpdateVersion = strVersion
        rtxUpdateLog.Text = strHistory
        ' Opens in the choice state: buttons shown, progress bar and message hidden.
        SetView(False)
    End Sub

    ''' <summary>
    ''' Closing never really closes the form unless _AppExit is set or Windows is shutting down:
    ''' the close is cancelled, the form hides, and the download goes on silently in the background.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If _AppExit OrElse e.CloseReason = System.Windows.Forms.CloseReason.WindowsShutDown Then Return
        e.Cancel = True
        _blnDownloadSilently = True
        Hide()
        ' If the worker is already running after an "update now" click, StartToCheckUpdate returns
        ' at once, so the running download simply continues, now treated as silent.
        StartToCheckUpdate()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Goes through OnFormClosing, so "later" still hides the form and downloads in the
        ' background instead of closing.
        Me.Close()
        Return
    End Sub

    Private Sub btnDownload_Click(sender As System.Object, e As System.EventArgs) Handles btnDownload.Click
        Try
            ' Clears a silent flag that an earlier close may have set, so the outcome dialogs
            ' appear again.
            _blnDownloadSilently = False
            SetView(True)
            StartToCheckUpdate()
        Catch ex As System.Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "btnDownload_Click")
        End Try
    End Sub

    Private Delegate Sub SetViewHandler(ByVal blnDownload As Boolean)
    ''' <summary>
    ''' Marshals itself to the UI thread, then swaps between the two layouts: True shows progress,
    ''' False shows the buttons.
    ''' </summary>
    Private Sub SetView(ByVal blnDownload As Boolean)
        If InvokeRequired Then
            Invoke(New SetViewHandler(AddressOf SetView), blnDownload)
            Return
        End If
        If blnDownload Then
            btnDownload.Visible = False
            btnCancel.Visible = False
            prgDownload.Visible = True
            lblMessage.Visible = True
            Return
        End If
        btnDownload.Visible = True
        btnCancel.Visible = True
        prgDownload.Visible = False
        lblMessage.Visible = False
    End Sub

    Public Sub StartToCheckUpdate()
        Try
            ' Only one run at a time; a call while busy is dropped, not queued.
            If bgwCheckUpdate.IsBusy Then Return
            bgwCheckUpdate.RunWorkerAsync()
        Catch ex As System.Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "StartToCheckUpdate")
        End Try
    End Sub

    Private Sub bgwCheckUpdate_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCheckUpdate.DoWork
        Try
            mLiveUpdateHelper = New LiveUpdateHelper(_strUrl, _strUpdateVersion, _strMainExeFile, False, 2)
            ' Subscribed before StartToUpdate, so no progress event from this run is missed.
            AddHandler mLiveUpdateHelper.UpdateNewVersionEvent, AddressOf OnDownloadingProgress
            mLiveUpdateHelper.StartToUpdate()

        Catch ex As System.Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "bgwCheckUpdate_DoWork")
        End Try
    End Sub

    Private Sub OnDownloadingProgress(ByVal sender As Object, ByVal e As LiveUpdateHelper.UpdateNewVersionProgress)
        Try
            ' Events arrive on the worker thread; Invoke runs this handler again on the UI thread
            ' and makes the worker wait until it finishes.
            If InvokeRequired Then
                Invoke(New EventHandler(Of LiveUpdateHelper.UpdateNewVersionProgress)(AddressOf OnDownloadingProgress), sender, e)
                Return
            End If

            If e.Status = LiveUpdateHelper.UpdateNewVersionProgress.UpdateStatus.Downloading Then
                prgDownload.tbPlayValue = e.Value
                lblMessage.Text = Language.GetString("Main.Message.DownloadingNewVersion")

            ElseIf e.Status = LiveUpdateHelper.UpdateNewVersionProgress.UpdateStatus.DownloadFailed Then
                '下载异常
                ShowUpdateFailed()
            ElseIf e.Status = LiveUpdateHelper.UpdateNewVersionProgress.UpdateStatus.NetworkUnAvailable Then
                ' 网络断开无法升级
                ShowNetworkDisconnectCanNotUpgrade()
            ElseIf e.Status = LiveUpdateHelper.UpdateNewVersionProgress.UpdateStatus.DownloadSucceed Then
                ' DoWorkOnDownloadSucceed already ends in AppExit, so AppExit runs a second time
                ' here.
                DoWorkOnDownloadSucceed()
                AppExit()
            ElseIf e.Status = LiveUpdateHelper.UpdateNewVersionProgress.UpdateStatus.UpdateFailed Then
                ShowUpdateFailed()
            End If
        Catch ex As System.Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "frmMore.OnInstallKingRoot")
        End Try
    End Sub

    Private Sub DoWorkOnDownloadSucceed()
        Try
            ' A hidden silent download skips the install step but still falls through to AppExit,
            ' so the app quits without calling UpdateAtOnce.
            If _blnDownloadSilently AndAlso Not Visible Then
                Exit Try
            End If
            ' The process name is the exe name without its extension, e.g. a path ending in
            ' Main.exe gives "Main"; the helper process is checked only if that one is not found.
            Dim blnProcessExist As Boolean = LiveUpdateHelper.CheckProcessExist(System.IO.Path.GetFileNameWithoutExtension(_strMainExeFile))
            If Not blnProcessExist Then
                blnProcessExist = LiveUpdateHelper.CheckProcessExist("SyncMobileDeviceHelper")
            End If
            Dim blnDoWork As Boolean = True
            If blnProcessExist Then
                ' Brings the form back to the front so the warning below has a visible owner.
                If WindowState = FormWindowState.Minimized OrElse Not Visible Then
                    Show()
                    WindowState = FormWindowState.Normal
                    Activate()
                End If
                ' The install runs only when the dialog returns OK; any other result sets
                ' blnDoWork to False.
                If MessageBox.Show(Me, String.Format(Language.GetString("Main.Message.UpdateNow"), _strAppName), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
                Else
                    blnDoWork = False
                End If
            End If
            If blnDoWork Then
                mLiveUpdateHelper.UpdateAtOnce()
            End If
        Catch ex As System.Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "DoWorkOnDownloadSucceed")
        End Try
        ' Runs whether the install ran, was skipped or threw.
        AppExit()
    End Sub

    Private Sub AppExit()
        Try
            ' Set before Close so that OnFormClosing returns without cancelling; Application.Exit
            ' then ends the message loop.
            _AppExit = True
            Me.Close()
            Application.Exit()
        Catch ex As System.Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "AppExit")
        End Try
    End Sub

    Private Sub ShowUpdateFailed()
        Try
            ' For a hidden silent download, failure is ignored and the app keeps running with the
            ' form hidden.
            If _blnDownloadSilently AndAlso Not Visible Then
                Return
            End If
            MessageBox.Show(Me, String.Format(Language.GetString("Update.Message.GoToWebSite")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Dim strDownloadUrl As String = "www.vendor-site.example"
            ' Opens the download site for a manual update, then quits.
            quameVik.CoreFoundation.Common.OpenExplorer(strDownloadUrl)
            AppExit()
        Catch ex As Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "ShowUpdateFailed")
        End Try
    End Sub

    Private Sub ShowNetworkDisconnectCanNotUpgrade()
        Try
            ' Same rule as ShowUpdateFailed: a hidden silent download reports nothing and keeps
            ' running.
            If _blnDownloadSilently AndAlso Not Visible Then
                Return
            End If
            MessageBox.Show(Me, String.Format(Language.GetString("Main.Message.NetworkDisconnectCanNotUpgrade")), Language.GetString("Common.Info"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AppExit()

        Catch ex As Exception
            quameVik.CoreFoundation.Common.LogException(ex.ToString(), "ShowUpdateFailedNetworkDisconnectCanNotUpgrade")
        End Try
    End Sub


End Class
