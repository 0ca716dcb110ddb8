Namespace Amazon.ECS.Model

''' <summary>
''' Every member is optional: a missing element leaves its property Nothing, and each IsSet method
''' tests exactly that.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class OperationRequest

    Public Property HTTPHeaders As HTTPHeaders

    Public Property RequestId As String

    Public Property Arguments As Arguments

    ''' <summary>
    ''' Nullable so a missing element can be told from a time of zero; IsSetRequestProcessingTime
    ''' therefore checks HasValue.
    ''' </summary>
    Public Property RequestProcessingTime As Decimal?

    Public Function IsSetHTTPHeaders() As Boolean
        Return HTTPHeaders IsNot Nothing
    End Function

    Public Function IsSetRequestId() As Boolean
        Return RequestId IsNot Nothing
    End Function

    Public Function IsSetArguments() As Boolean
        Return Arguments IsNot Nothing
    End Function

    Public Function IsSetRequestProcessingTime() As Boolean
        Return RequestProcessingTime.HasValue
    End Function

End Class

''' <summary>
''' No members, so XmlSerializer drops the element's children and only whether HTTPHeaders appeared
''' survives, through IsSetHTTPHeaders.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class HTTPHeaders
End Class

''' <summary>
''' Also empty: only the element's presence is kept, and OperationRequest.IsSetArguments reports it.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class Arguments
End Class

End Namespace
