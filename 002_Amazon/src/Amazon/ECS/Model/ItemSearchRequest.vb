Namespace Amazon.ECS.Model

''' <summary>
''' Never serialized as XML: AmazonECSQuery.Invoke reads these properties by reflection, and each
''' one that isn't Nothing becomes a query parameter of the same name.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class ItemSearchRequest

    Public Property Artist As String

    Public Property Title As String

    Public Property SearchIndex As String

    ''' <summary>
    ''' Sent as one comma-joined value, e.g. Small and Large become "Small,Large".
    ''' </summary>
    Public Property ResponseGroup As List(Of String)

End Class

End Namespace
