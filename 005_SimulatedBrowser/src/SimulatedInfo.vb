''' <summary>
''' Plain data holder with an id, type id, key and title, plus two regular-expression pattern
''' strings whose defaults extract a page title and a meta-refresh redirect target.
''' </summary>
Public Class SimulatedInfo
    Private mId As Integer = 0
    Public Property Id() As Integer
        Get
            Return mId
        End Get
        Set(ByVal Value As Integer)
            mId = Value
        End Set
    End Property

    Private mTypeId As Integer = 0
    Public Property TypeId() As Integer
        Get
            Return mTypeId
        End Get
        Set(ByVal Value As Integer)
            mTypeId = Value
        End Set
    End Property

    Private mStrKey As String = ""
    Public Property StrKey() As String
        Get
            Return mStrKey
        End Get
        Set(ByVal Value As String)
            mStrKey = Value
        End Set
    End Property

    Private mStrTitle As String = ""
    Public Property StrTitle() As String
        Get
            Return mStrTitle
        End Get
        Set(ByVal Value As String)
            mStrTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Group 1 lazily captures the title text, but only when the title element sits directly inside
    ''' head with nothing but whitespace around it.
    ''' </summary>
    Private mStrTitleRegular As String = "<head>\s*<title>(.+?)</title>\s*</head>"
    Public Property StrTitleRegular() As String
        Get
            Return mStrTitleRegular
        End Get
        Set(ByVal Value As String)
            mStrTitleRegular = Value
        End Set
    End Property

    ''' <summary>
    ''' Group 3 captures the redirect URL; groups 1 and 2 hold optional quotes, so
    ''' content="0;url=next.html" yields next.html, ending at the closing quote before &gt;.
    ''' </summary>
    Private mStrUrlRegular As String = "<meta\s*http-equiv=(""?)refresh\1?\s*content=(""?)[\d; ]*url=(.*?)\2>(?s:.*?)"
    Public Property StrUrlRegular() As String
        Get
            Return mStrUrlRegular
        End Get
        Set(ByVal Value As String)
            mStrUrlRegular = Value
        End Set
    End Property
End Class
