Namespace quameVik.Components
    ''' <summary>
    ''' The kit's input controls that BTPhone's script manager (frmScript) holds: the Windows Forms
    ''' controls under the kit's names.
    ''' </summary>
    Public Class tbTextBox
        Inherits TextBox
    End Class

    Public Class tbRadioButton
        Inherits RadioButton
    End Class

    Public Class tbCheckBox
        Inherits CheckBox
    End Class

    Public Class tbComboBox
        Inherits ComboBox
    End Class

    Public Class tbToolStripButton
        Inherits ToolStripButton
    End Class
End Namespace
