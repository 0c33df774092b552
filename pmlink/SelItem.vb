''' <summary>
''' Holds one selectable entry as a key, display text and integer index; the three values are stored
''' independently and nothing here checks that the index matches a position in any list.
''' </summary>
Public Class SelItem
    Private pKey As String
    Private pItem As String
    Private pIndex As Integer

    Public Property itemKey() As String
        Get
            Return pKey
        End Get
        Set(value As String)
            pKey = value
        End Set
    End Property

    Public Property itemText() As String
        Get
            Return pItem
        End Get
        Set(value As String)
            pItem = value
        End Set
    End Property

    Public Property itemIndex() As Integer
        Get
            Return pIndex
        End Get
        Set(value As Integer)
            pIndex = value
        End Set
    End Property


End Class
