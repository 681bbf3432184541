Option Strict On
Option Explicit On

Namespace quameVik.Components
    ''' <summary>
    ''' these are message for set listview icon spacing.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TB_ListView
        ''' <summary>
        ''' LVM_FIRST is the base, so LVM_SCROLL is &amp;H1014 (4116) and LVM_SETICONSPACING is
        ''' &amp;H1035 (4149).
        ''' </summary>
        LVM_FIRST = &H1000
        ''' <summary>
        ''' this is for scroll the list,and then set the icon spacing is different!
        ''' </summary>
        ''' <remarks></remarks>
        LVM_SCROLL = LVM_FIRST + 20

        ''' <summary>
        ''' this is for when in resize is running to set the icon spacing! this message is necessary to send or post in the base constructer!
        ''' </summary>
        ''' <remarks></remarks>
        LVM_SETICONSPACING = LVM_FIRST + 53
    End Enum
End Namespace
