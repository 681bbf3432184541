' Four unsigned 32-bit fields named after the Windows Tool Help heap-list record.
Option Strict On
Option Explicit On

Namespace quameVik.Components
    Public Structure HEAPLIST32
        Public dwSize As UInteger
        Public th32ProcessID As UInteger
        Public th32HeapID As UInteger
        Public dwFlags As UInteger
    End Structure
End Namespace
