Namespace quameVik.Components
    ''' <summary>
    ''' Word helpers for packed window-message parameters.
    ''' </summary>
    Friend NotInheritable Class NativeMethods

        ''' <summary>The TRUE result of a handled message.</summary>
        Public Shared ReadOnly [True] As IntPtr = New IntPtr(1)

        ''' <summary>The low 16 bits, unsigned: &amp;H0012FFFF gives 65535.</summary>
        Public Shared Function GetLOWORD(ByVal value As Integer) As Integer
            Return value And &HFFFF
        End Function

        ''' <summary>The high 16 bits, unsigned: &amp;H0012FFFF gives 18.</summary>
        Public Shared Function GetHIWORD(ByVal value As Integer) As Integer
            Return (value >> 16) And &HFFFF
        End Function
    End Class
End Namespace
