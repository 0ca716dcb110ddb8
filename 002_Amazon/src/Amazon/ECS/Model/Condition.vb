' Enum of item condition values used to filter offers, mapped to XML under the service namespace.
Namespace Amazon.ECS.Model

''' <summary>
''' These attributes place the enum in the service's XML namespace so serialized values match the
''' service schema.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Enum Condition

    All

    [New]

    Used

    Collectible

    Refurbished

End Enum

End Namespace
