''' <summary>
''' Pairs an integer topic id with a description string; both are stored without checks and default
''' to 0 and Nothing until set.
''' </summary>
Public Class Topic
    Private pTopicID As Integer

    Public Property TopicID() As Integer
        Get
            Return pTopicID
        End Get
        Set(value As Integer)
            pTopicID = value
        End Set
    End Property

    Private pTopicDesc As String

    Public Property TopicDesc() As String
        Get
            Return pTopicDesc
        End Get
        Set(value As String)
            pTopicDesc = value
        End Set
    End Property


End Class
