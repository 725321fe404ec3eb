''' <summary>
''' List and combo controls show ToString, so they display the name while callers read the ID back
''' from the selected item.
''' </summary>
Public Class ListItem

    Private m_sListItemName As String = ""
    Private m_sListItemID As String = ""

    ''' <summary>
    ''' The empty defaults are always overwritten here with whatever is passed, including Nothing.
    ''' </summary>
    Public Sub New(ByVal sName As String, ByVal sID As String)
        m_sListItemName = sName
        m_sListItemID = sID
    End Sub

    Public Overrides Function ToString() As String
        Return m_sListItemName
    End Function

    Public Property ID() As String
        Get
            Return m_sListItemID
        End Get
        Set(ByVal value As String)
            m_sListItemID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_sListItemName
        End Get
        Set(ByVal value As String)
            m_sListItemName = value
        End Set
    End Property
End Class
