Namespace quameVik.Components
Partial Public Class tbBaseGuiForm

    Private m_DefaultImage As Image
    Private m_DefaultIcon As Icon

    Public Sub New()
        MyBase.New()
        ' The title is drawn in the form's font until tbTitleFont is set.
        m_TitleFont = Me.Font
    End Sub

    ''' <summary>
    ''' The skin background the form falls back on: it becomes tbGuiBackground while that is unset.
    ''' </summary>
    Public Property DefaultImage() As Image
        Get
            Return m_DefaultImage
        End Get
        Set(ByVal value As Image)
            m_DefaultImage = value
            If Me.tbGuiBackground Is Nothing Then Me.tbGuiBackground = value
        End Set
    End Property

    ''' <summary>
    ''' The form's default icon: setting it sets the form's Icon.
    ''' </summary>
    Public Property DefaultIcon() As Icon
        Get
            Return m_DefaultIcon
        End Get
        Set(ByVal value As Icon)
            m_DefaultIcon = value
            If value IsNot Nothing Then Me.Icon = value
        End Set
    End Property

End Class
End Namespace
