Namespace Amazon.ECS

''' <summary>
''' Raised by the client when a call fails or the service answers with an error.
''' </summary>
Public Class AmazonECSException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

End Class

End Namespace
