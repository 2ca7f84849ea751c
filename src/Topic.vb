''' <summary>
''' Pairs an integer topic ID with a description string. Both are stored without checks and default
''' to 0 and Nothing.
''' </summary>
Public Class Topic
    Private pTopicID As Integer
    Private pTopicDesc As String
    Public Property TopicID() As Integer
        Get
            Return pTopicID
        End Get
        Set(value As Integer)
            pTopicID = value
        End Set
    End Property
    Public Property TopicDesc() As String
        Get
            Return pTopicDesc
        End Get
        Set(value As String)
            pTopicDesc = value
        End Set
    End Property
End Class
