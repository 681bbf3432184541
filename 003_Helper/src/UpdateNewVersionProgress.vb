''' <summary>
''' Event data describing update progress: a numeric value, the file being handled, its position
''' among the total files and an UpdateStatus, with a Retry flag that handlers can change. The
''' constructor fills every field except Retry, and each property reads or writes its backing field
''' directly.
''' </summary>
Public Class UpdateNewVersionProgress
    Inherits EventArgs

    Private _iValue As Integer
    Private _currentFileName As String
    Private _totalCount As Integer
    Private _currentIndex As Integer
    Private _status As UpdateStatus
    ''' <summary>
    ''' Retry starts as True because the constructor never sets it.
    ''' </summary>
    Private _retry As Boolean = True

    ''' <summary>
    ''' Callers may pass only the value and status; the file name then stays empty and both counts
    ''' stay zero.
    ''' </summary>
    Public Sub New(ByVal iValue As Integer, ByVal status As UpdateStatus, _
                   Optional currentFileName As String = "", Optional ByVal totalCount As Integer = 0, _
                   Optional currentIndex As Integer = 0)
        Me.Value = iValue
        Me.CurrentFileName = currentFileName
        ' The status is written straight to the enum field rather than through the Integer-typed
        ' Status property.
        Me._status = status
        Me.TotalFileCounts = totalCount
        Me.CurrentIndex = currentIndex
    End Sub

    Public Property Value() As Integer
        Get
            Return _iValue
        End Get
        Set(ByVal value As Integer)
            Me._iValue = value
        End Set
    End Property

    Public Property CurrentFileName() As String
        Get
            Return _currentFileName
        End Get
        Set(ByVal value As String)
            Me._currentFileName = value
        End Set
    End Property

    Public Property TotalFileCounts() As Integer
        Get
            Return _totalCount
        End Get
        Set(value As Integer)
            Me._totalCount = value
        End Set
    End Property

    Public Property CurrentIndex() As Integer
        Get
            Return Me._currentIndex
        End Get
        Set(value As Integer)
            Me._currentIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer, so reading Downloading returns 2, and the setter stores any Integer
    ''' without checking that it matches an UpdateStatus member.
    ''' </summary>
    Public Property Status As Integer
        Get
            Return Me._status
        End Get
        Set(value As Integer)
            Me._status = value
        End Set
    End Property

    Public Property Retry() As Boolean
        Get
            Return Me._retry
        End Get
        Set(value As Boolean)
            Me._retry = value
        End Set
    End Property

End Class


''' <summary>
''' The explicit numbers are what the Status property returns.
''' </summary>
Public Enum UpdateStatus
    DownloadSucceed = 0
    DownloadFailed = 1
    Downloading = 2
    NetworkUnAvailable = 3
    UpdateFailed = 4
End Enum
