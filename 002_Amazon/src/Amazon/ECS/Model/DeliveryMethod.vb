' Enum of delivery choices, shipping or the ISPU option, serialized under the service XML
' namespace.
Namespace Amazon.ECS.Model

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Enum DeliveryMethod

    Ship

    ISPU

End Enum

End Namespace
