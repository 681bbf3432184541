' Function-key choices; only none is defined.
Namespace quameVik.Components
    Public Enum FunctionKey
        none = 0
    End Enum
End Namespace
