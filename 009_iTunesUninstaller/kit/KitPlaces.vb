Namespace quameVik.Components
    ''' <summary>
    ''' Where a control puts its text against its icon: Right, to the right of the icon; Center,
    ''' over the middle of the control. The buttons read the value as the gap in pixels between
    ''' icon and text.
    ''' </summary>
    Public Enum ItemPlace
        Center = 0
        Right = 1
    End Enum

    ''' <summary>
    ''' The other kit version's name for the same setting (Left: the text keeps no gap from the
    ''' icon).
    ''' </summary>
    Public Enum TextIconPlace
        Left = 0
    End Enum

    ''' <summary>
    ''' The data of a WM_COPYDATA message from another process: a number, the byte count and the
    ''' text.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As String
    End Structure
End Namespace
