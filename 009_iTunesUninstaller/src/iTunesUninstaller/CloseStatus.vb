' Named close results: none, close or not close.
Namespace quameVik.Components
    Public Enum CloseStatus
        None = 0
        Close = 1
        UnClose = 2
    End Enum

End Namespace
