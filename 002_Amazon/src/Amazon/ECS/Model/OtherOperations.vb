Namespace Amazon.ECS.Model

' The operations DArt does not use: requests and responses with no members of their own.

Public Class HelpRequest
End Class

''' <summary>
''' The XmlRoot attribute names no element, so XmlSerializer expects a root element named after the
''' class, here HelpResponse, in the service namespace; with no members every child is skipped, and
''' a successful Help call returns an empty instance.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class HelpResponse
End Class

''' <summary>
''' Request classes carry no XML attributes because Invoke never serializes them: it reads public
''' properties by reflection, and with none here a request adds nothing beyond Service, Version,
''' Operation, AWSAccessKeyId and Timestamp.
''' </summary>
Public Class ItemLookupRequest
End Class

''' <summary>
''' If the answer's root is not ItemLookupResponse in that namespace, Deserialize throws
''' InvalidOperationException, which Invoke rethrows as AmazonECSException.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class ItemLookupResponse
End Class

''' <summary>
''' Passing several of these to BrowseNodeLookup sends the same parameters as passing one, because
''' the numbered prefix is applied only to property names and this class has none.
''' </summary>
Public Class BrowseNodeLookupRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class BrowseNodeLookupResponse
End Class

Public Class ListSearchRequest
End Class

''' <summary>
''' ThrowIfError inspects every answer before deserialization, so an instance is only ever built
''' from an answer with no Error element.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class ListSearchResponse
End Class

Public Class ListLookupRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class ListLookupResponse
End Class

Public Class CustomerContentSearchRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class CustomerContentSearchResponse
End Class

Public Class CustomerContentLookupRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class CustomerContentLookupResponse
End Class

Public Class SimilarityLookupRequest
End Class

''' <summary>
''' Nothing from the answer's body is kept; a caller gets only proof that the call succeeded and
''' that the root element matched.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class SimilarityLookupResponse
End Class

Public Class SellerLookupRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class SellerLookupResponse
End Class

''' <summary>
''' TransactionLookup with this request sends exactly the base parameters, signed like any other
''' call.
''' </summary>
Public Class TransactionLookupRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class TransactionLookupResponse
End Class

Public Class SellerListingSearchRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class SellerListingSearchResponse
End Class

Public Class SellerListingLookupRequest
End Class

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class SellerListingLookupResponse
End Class

Public Class TagLookupRequest
End Class

''' <summary>
''' The class name is the expected root element name; renaming the class changes which root is
''' accepted unless the XmlRoot attribute is given an ElementName.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class TagLookupResponse
End Class

End Namespace
