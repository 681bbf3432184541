' Shows an update window whose log box is filled, once the form is first displayed, by a
' background worker that reads a local text file and keeps only lines not containing "Start",
' after which the download button appears. The update details given to the constructor are kept in
' fields and later passed to LiveUpdateHelper if the user confirms reinstalling. During that
' download a modal frmUpdating shows progress fed by the helper's progress event. Confirming a
' skip stores the version in GlobalVariableLocal and persists it.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports quameVik.CoreFoundation

Public Class LiveUpdateFormNew
    Inherits quameVik.Components.tbBaseGuiForm

#Region " Variables "
    Dim _updateVersion As String
    Dim _changeLog As String
    Dim _unZip As Boolean
    ''' <summary>
    ''' Created on first use in updateNewVersion and reused afterwards; the progress handler is
    ''' attached again on every call.
    ''' </summary>
    Private _updateHelper As LiveUpdateHelper
    Private _updateUrl As String
    Private _historyUrl As String
    Private _mainExeFile As String
    Private _applicationName As String
    Private _currentVersionType As String
    Private _oldVersion As String
    Private _isUpdateForX64 As Boolean
    Private _zipMd5 As String
    Private _isBeta As Boolean
    Private _isSilent As Boolean
    Private _isNewIncrease As Boolean
    Private _autoUpdate As Boolean
    ''' <summary>
    ''' Replaced by a new instance on each updateNewVersion call, so progress events always update
    ''' the most recent dialog.
    ''' </summary>
    Private _updateFormToShowUpdateDemo As frmUpdating
#End Region

#Region " Methods "
    Protected Overrides Sub SetInterface()
        MyBase.SetInterface()
    End Sub

    ''' <summary>
    ''' Only stores the arguments; nothing is read or downloaded until the form is shown.
    ''' </summary>
    Public Sub New(ByVal lang As LanguageInterface, strVersion As String, strUrl As String, strHistory As String, strMainExeFile As String, strAppName As String, strCurrentVersionType As String, strOldVersion As String, isUpdateForX64 As Boolean, strZipMD5 As String, isBeta As Boolean, isSilent As Boolean, Optional isSmallTool As Boolean = False, Optional isNewIncrease As Boolean = False, Optional homeUrl As String = "", Optional autoUpdate As Boolean = False)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _updateVersion = strVersion
        _changeLog = strHistory
        _updateUrl = strUrl
        _historyUrl = strHistory
        _mainExeFile = strMainExeFile
        _applicationName = strAppName
        _currentVersionType = strCurrentVersionType
        _oldVersion = strOldVersion
        _isUpdateForX64 = isUpdateForX64
        _zipMd5 = strZipMD5
        _isBeta = isBeta
        _isSilent = isSilent
        _isNewIncrease = isNewIncrease
        _autoUpdate = autoUpdate

    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub btnCloseForm(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnMinClicked(sender As Object, e As EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Public Sub StartToCheckUpdate()
        ' RunWorkerAsync throws InvalidOperationException if the worker is still busy, so a second
        ' call before DoWork finishes fails.
        CheckUpdateWorker.RunWorkerAsync()
    End Sub

    Private Sub CheckUpdateWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles CheckUpdateWorker.DoWork
        Dim logText As New System.Text.StringBuilder()
        ' The relative path resolves against the current working directory; if reading throws,
        ' BackgroundWorker captures the exception and neither control below is updated.
        For Each logLine As String In File.ReadLines("szr.kdt")
            If Not logLine.Contains("Start") Then
                logText.AppendLine(logLine)
            End If
        Next
        ' DoWork runs off the UI thread, so control changes go through Invoke; the filtered text
        ' is appended to any existing log text.
        Me.Invoke(Sub() rtxUpdateLog.Text += logText.ToString())
        Me.Invoke(Sub() btnDownload.Visible = True)
    End Sub

    Private Sub _updateHelper_UpdateNewVersionProgress(sender As Object, e As LiveUpdateHelper.UpdateNewVersionProgress)
        ' e.Progress goes straight into ProgressBar.Value, which throws if it lies outside the
        ' bar's Minimum to Maximum range.
        _updateFormToShowUpdateDemo.SetProgress(e.Progress)
    End Sub

    Private Sub updateNewVersion()
        If (SYNC.Message.Show("Are you sure want to reinstall the latest version now ?", String.Empty, Helper.SYNC.Message.Buttons.YesNo) = DialogResult.Yes) Then
            Me.Hide()
            If (_updateHelper Is Nothing) Then _updateHelper = New LiveUpdateHelper()
            _updateFormToShowUpdateDemo = New frmUpdating()
            AddHandler _updateHelper.UpdateNewVersionProgress, AddressOf _updateHelper_UpdateNewVersionProgress
            ' The first and third arguments both come from _isBeta, and the second is always True.
            _updateHelper.UpdateProgramsNew(_isBeta, True, _isBeta, _isSilent, _updateUrl, _mainExeFile, _applicationName, _currentVersionType, _oldVersion, _historyUrl, _isUpdateForX64, _zipMd5, _updateVersion)
            ' ShowDialog blocks until the progress dialog closes; OK closes this form and restarts
            ' the application unless it was auto-updated, and any other result, such as the Cancel
            ' button, cancels the download.
            If (_updateFormToShowUpdateDemo.ShowDialog() = DialogResult.OK) Then
                Me.Close()
                If Not _autoUpdate Then Application.Restart()
            Else
                _updateHelper.CancelDownload()
                Me.Close()
            End If
        End If
    End Sub

    Private Sub skipCurrentUpdateVersion()
        If (SYNC.Message.Show("Are you sure want to skip this version?", String.Empty, Helper.SYNC.Message.Buttons.YesNo) = DialogResult.Yes) Then
            ' Set before SetNewSettings so the persisted settings include the skipped version.
            GlobalVariableLocal._skipUpdateVersion = _updateVersion
            GlobalVariableLocal.SetNewSettings()
            Me.Close()
        End If
    End Sub

    Private Sub btnLaterClicked(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub BtnSmallToolClicked(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Starting here rather than in the constructor ensures the form's handle exists before the
        ' worker's Invoke calls need it.
        StartToCheckUpdate()
    End Sub
#End Region

End Class
