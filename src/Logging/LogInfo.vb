Imports melvavan
Namespace Global.Logging
Class LogInfo
    Public Sub New()

    End Sub
    Dim _title As String
    Property Title() As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property

    Dim _content As String

    Property Content() As String
        Get
            Return _content
        End Get
        Set(value As String)
            _content = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as plain text; no date format is parsed or enforced here.
    ''' </summary>
    Dim _createTime As String

    Property CreateTime() As String
        Get
            Return _createTime
        End Get
        Set(value As String)
            _createTime = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a number, so Count reads "0" until set, while the other text fields start as
    ''' Nothing.
    ''' </summary>
    Dim _count As Integer

    ''' <summary>
    ''' Relies on implicit String/Integer conversion: setting "12" stores 12 and reads back "12",
    ''' while non-numeric text throws InvalidCastException on set.
    ''' </summary>
    Property Count() As String
        Get
            Return _count
        End Get
        Set(value As String)
            _count = value
        End Set
    End Property

    Property Sender As String
    Property Remark As String


End Class
End Namespace
