Imports System.IO

Namespace quameVik.CoreFoundation
''' <summary>
''' The members of Folder that the live-update forms (part 003) use.
''' </summary>
Partial Public Class Folder

    ''' <summary>
    ''' 服务器配置文件: ConfigServer.ini in the document folder, beside Config.ini.
    ''' </summary>
    Public Shared ReadOnly Property ConfigServerIniFile() As String
        Get
            Return DocumentFolder & "ConfigServer.ini"
        End Get
    End Property

    ''' <summary>
    ''' Makes the folder, with any missing parent folders, when it does not exist yet.
    ''' </summary>
    Public Shared Sub CheckFolder(ByVal strFolder As String)
        If Not Directory.Exists(strFolder) Then
            Directory.CreateDirectory(strFolder)
        End If
    End Sub

End Class
End Namespace
