' Resolves the application's folders, run type and language once, when the shared constructor
' first runs, and exposes them and the paths built from them as shared properties. The constructor
' sets AppFolder first, then the run type, which probes AppFolder for executables, then the
' language, which reads the config file named after AppName. That order matters because each step
' reads the result of the one before. DocumentFolder is computed on first read and cached, and the
' Cache, Config.ini and ScreenShot paths are all built on it.
Imports cytaNo
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml

Namespace quameVik.CoreFoundation
Partial Public Class Folder
    Private Shared mAppFolder As String = String.Empty
    Private Shared mDocFolder As String = String.Empty
    Private Shared mAppType As RunType = RunType.Welmero
    Private Shared mLangName As String = String.Empty
    Private Shared mblnCreateDoc As Boolean = True
    Private Shared mblnCreateTemp As Boolean = True
    Shared Sub New()
        ' Any exception here is swallowed, leaving the later fields at their initial values, such
        ' as run type Welmero and an empty language name.
        Try
            '取保存安装程序的目录
            mAppFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\") & "\"
            If Not Directory.Exists(mAppFolder) Then
                mAppFolder = Application.StartupPath.TrimEnd("\") & "\"
                If Not Directory.Exists(mAppFolder) Then
                    mAppFolder = Environment.CurrentDirectory.TrimEnd("\") & "\"
                End If
            End If
            mAppType = GetRunType()
            mLangName = GetLangName()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An executable name matching a RunType, ignoring case, wins; otherwise the first RunType in
    ''' enum order whose exe is in AppFolder; otherwise Welmero.
    ''' </summary>
    Private Shared Function GetRunType() As RunType
        Dim rt As RunType = RunType.Welmero
        Try
            '获取Exe名称
            Dim strExeName As String = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            ' Exit Try jumps past both loops straight to the Return, so a match on the executable
            ' name beats the file probe.
            For Each tmpType As RunType In [Enum].GetValues(GetType(RunType))
                If String.Compare(strExeName, tmpType.ToString, True) = 0 Then
                    rt = tmpType
                    Exit Try
                End If
            Next
            For Each currentType As RunType In [Enum].GetValues(GetType(RunType))
                Dim strPath As String = (Folder.AppFolder & String.Format("{0}.exe", currentType.ToString))
                If File.Exists(strPath) Then
                    ' A process named PkgInstaller skips AirDroid.exe and keeps probing the later
                    ' run types.
                    If currentType = RunType.AirDroid AndAlso strExeName = "PkgInstaller" Then
                        Continue For
                    End If
                    rt = currentType
                    Exit Try
                End If
            Next
        Catch ex As Exception
            MsgBox("GetRunType" & vbCrLf & ex.ToString)
        End Try
        Return rt
    End Function

    Private Shared Function GetLangName() As String
        Dim strResult As String = "zh-CN"
        Try
            ' E.g. run type Welmero reads AppFolder & "Welmero.exe.config".
            Dim strConfigFile As String = (Folder.AppFolder & String.Format("{0}.exe.config", AppName))
            If Not File.Exists(strConfigFile) Then Return strResult
            Dim settings As New XmlReaderSettings()
            ' No resolver is set, so external DTDs and entities named in the file are not fetched.
            settings.XmlResolver = Nothing
            settings.CheckCharacters = False
            settings.IgnoreComments = True
            settings.IgnoreWhitespace = True
            settings.ValidationType = ValidationType.None

            Dim xddoc As New XmlDocument
            Using xdReader As XmlReader = XmlReader.Create(strConfigFile, settings)
                xddoc.Load(xdReader)
            End Using

            If xddoc.Item("configuration") Is Nothing OrElse xddoc.Item("configuration").Item("applicationSettings") Is Nothing OrElse xddoc.Item("configuration").Item("applicationSettings").Item("quameVik.My.MySettings") Is Nothing Then
                Return strResult
            End If
            Dim nodeValue As XmlNode = xddoc.Item("configuration").Item("applicationSettings").Item("quameVik.My.MySettings")
            Dim nodeCustom As XmlNode = nodeValue.ChildNodes(1)
            ' Only elements with exactly two attributes are considered, and the first whose name
            ' attribute is LangName supplies its inner text. For example, a setting element with
            ' name LangName, serializeAs String and value en-US gives en-US.
            For Each xd As XmlNode In nodeValue.ChildNodes
                If xd.Attributes.Count = 2 Then
                    If xd.Attributes("name") IsNot Nothing Then
                        If xd.Attributes("name").Value = "LangName" Then
                            strResult = xd.InnerText
                            Exit For
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' On any read or parse error a message box is shown and the default zh-CN is returned.
            MsgBox("GetLangName" & vbCrLf & ex.ToString)
        End Try
        Return strResult
    End Function

    Public Shared ReadOnly Property AppName() As String
        Get
            Return mAppType.ToString
        End Get
    End Property

    Public Shared ReadOnly Property LangName() As String
        Get
            Return mLangName
        End Get
    End Property

    Public Shared ReadOnly Property LangType() As LanguageType
        Get
            Dim rlt As LanguageType = LanguageType.zh_CN
            Try
                ' A name such as en-US becomes en_US and is parsed as a LanguageType member. If no
                ' member matches, Enum.Parse throws and the zh_CN default stands.
                Dim str As String = LangName.Replace("-", "_")
                rlt = [Enum].Parse(GetType(LanguageType), str)
            Catch ex As Exception

            End Try
            Return rlt
        End Get
    End Property

    Public Shared ReadOnly Property AppType() As RunType
        Get
            Return mAppType
        End Get
    End Property


    ''' <summary>
    ''' 个人文档目录
    ''' </summary>
    Public Shared ReadOnly Property DocumentFolder() As String
        Get
            ' An empty mDocFolder means the folder is not yet computed. The first result is kept,
            ' so every later read returns the same path.
            If String.IsNullOrEmpty(mDocFolder) Then
                Dim strDoc As String = String.Empty
                ' When mblnCreateDoc is False, the folder sits under AppFolder instead of the
                ' user's Documents folder.
                If mblnCreateDoc Then
                    strDoc = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Else
                    strDoc = Folder.AppFolder
                End If
                ' JBHelper shares the Welmero folder, e.g. Documents\Welmero\.
                If mAppType = RunType.JBHelper Then
                    mDocFolder = String.Format("{0}\{1}\", strDoc.TrimEnd("\"), RunType.Welmero.ToString)
                Else
                    mDocFolder = String.Format("{0}\{1}\", strDoc.TrimEnd("\"), AppName)
                End If
            End If
            Return mDocFolder
        End Get
    End Property

    ''' <summary>
    ''' 获取Exe的目录
    ''' </summary>
    Public Shared ReadOnly Property AppFolder() As String
        Get
            Return mAppFolder
        End Get
    End Property

    ''' <summary>
    ''' 获取缓存目录
    ''' </summary>
    Public Shared ReadOnly Property CacheFolder() As String
        Get
            ' E.g. Documents\Welmero\Cache\, always with a trailing backslash.
            Return DocumentFolder & "Cache\"
        End Get
    End Property

    ''' <summary>
    ''' 临时目录: the system temp folder's AppName subfolder, e.g. /tmp/Welmero\.
    ''' </summary>
    Public Shared ReadOnly Property TempFolder() As String
        Get
            ' Both slash kinds are trimmed so that exactly one backslash separates the temp path
            ' from AppName.
            Return String.Format("{0}\{1}\", Path.GetTempPath().TrimEnd("\", "/"), AppName)
        End Get
    End Property

    ''' <summary>
    ''' 配置文件: Config.ini in the document folder.
    ''' </summary>
    Public Shared ReadOnly Property ConfigIniFile() As String
        Get
            ' Like CacheFolder, this relies on DocumentFolder ending in a backslash, which its
            ' Format call guarantees.
            Return DocumentFolder & "Config.ini"
        End Get
    End Property

    ''' <summary>
    ''' 截图目录: Documents\<AppName>\ScreenShot\.
    ''' </summary>
    Public Shared ReadOnly Property ScreenShotFolder() As String
        Get
            Return DocumentFolder & "ScreenShot\"
        End Get
    End Property

End Class
End Namespace
