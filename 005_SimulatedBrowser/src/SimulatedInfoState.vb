''' <summary>
''' Defines four states, None through ClickToView, with explicit integer values 0 to 3.
''' </summary>
Public Enum SimulatedInfoState
    None = 0
    Search = 1
    PageDown = 2
    ClickToView = 3
End Enum
