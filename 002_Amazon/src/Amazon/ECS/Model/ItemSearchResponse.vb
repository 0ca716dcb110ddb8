Namespace Amazon.ECS.Model

''' <summary>
''' AmazonECSQuery.Invoke deserializes this from a root element named ItemSearchResponse in the
''' service namespace; any other root makes XmlSerializer throw, and Invoke wraps that in
''' AmazonECSException.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class ItemSearchResponse

    Public Property OperationRequest As OperationRequest

    ''' <summary>
    ''' One group per request sent, in order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Items")> _
    Public Property Items As List(Of Items) = New List(Of Items)

    ''' <summary>
    ''' False when the answer had no OperationRequest element.
    ''' </summary>
    Public Function IsSetOperationRequest() As Boolean
        Return OperationRequest IsNot Nothing
    End Function

End Class

End Namespace
