Imports System.IO
Imports System.Runtime.InteropServices

Namespace cytaNo
Module cytaNo
#Region "Win32"
    <DllImport("tbChatWebPage.temp", _
               CharSet:=CharSet.Ansi, _
               CallingConvention:=CallingConvention.Cdecl)>
    Public Function Aud2Wav(ByVal armFile As String, ByVal wavFile As String, ByVal key As String) As Integer

    End Function

    <DllImport("tbChatWebPageEx.temp", _
            CharSet:=CharSet.Ansi, _
           CallingConvention:=CallingConvention.Cdecl)>
    Public Function SilkToWav(ByVal silkfilename As String, ByVal wavfilename As String) As Integer

    End Function

    <DllImport("Kernel32.dll", _
                EntryPoint:="SetDllDirectory", _
                 CallingConvention:=CallingConvention.Winapi)>
    Public Function SetDllDirectory(ByVal lpPathName As String) As Boolean

    End Function

#End Region ' "Win32"


    ''' <summary>
    ''' 应用程序的主入口点。
    ''' </summary>
    Public Sub Main(ByVal arrArgs() As String)
        Try
            If arrArgs Is Nothing OrElse arrArgs.Length = 0 Then Return
            Dim strCmd As String
            Dim returnCode As Integer = -1

            strCmd = arrArgs(0)

            If strCmd = "SilkToWav" Then
                ' Needs exactly the source and target paths; any other count does nothing.
                If arrArgs.Length = 3 Then
                    ' The library is loaded on first call, not at start-up, so the search
                    ' directory must be set before it; otherwise loading fails and the exception
                    ' is caught below.
                    SetDllDirectory(IO.Path.Combine(Folder.CacheFolder, "RubbishClearWebPage"))
                    returnCode = SilkToWav(arrArgs(1), arrArgs(2))
                End If
            ElseIf strCmd = "Aud2Wav" Then
                ' Needs source path, target path and key.
                If arrArgs.Length = 4 Then
                    SetDllDirectory(IO.Path.Combine(Folder.CacheFolder, "RubbishClearWebPage"))
                    returnCode = Aud2Wav(arrArgs(1), arrArgs(2), arrArgs(3))
                End If
            End If

            ' An unknown command or wrong argument count leaves returnCode at -1, so Flase is
            ' printed then.
            If returnCode = 0 Then
                Console.WriteLine("True")
            Else
                Console.WriteLine("Flase")
            End If
        Catch ex As Exception
            Debug.Print(ex.ToString)
            Environment.ExitCode = 1
        End Try
    End Sub

End Module
End Namespace
