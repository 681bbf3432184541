Namespace quameVik.Components
    ''' <summary>
    ''' this is an enumeration ,in this program,Form will be changed include some properties,
    ''' the control is similar to form.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum MouseAction
        'when you press the form and then you can move form
        FormMove
        'when you pess the form you can resize form , top .... down and so on...
        FormResize
        'when you click the form and then form will be focused
        FormFocus
        'no implemented in Mouse Message
        None
    End Enum

End Namespace
