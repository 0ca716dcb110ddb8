Namespace Amazon.ECS.Model

<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class Items

    ''' <summary>
    ''' Each Item element directly under Items adds one entry, with no wrapper element; the
    ''' initializer makes a group with no matches an empty list rather than Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Item")> _
    Public Property Item As List(Of Item) = New List(Of Item)

End Class

''' <summary>
''' Properties map to child elements of the same name; an image element missing from the answer
''' leaves its property Nothing, which is what the IsSet methods test.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class Item

    Public Property SmallImage As Image

    Public Property MediumImage As Image

    Public Property LargeImage As Image

    Public Function IsSetSmallImage() As Boolean
        Return SmallImage IsNot Nothing
    End Function

    Public Function IsSetMediumImage() As Boolean
        Return MediumImage IsNot Nothing
    End Function

    Public Function IsSetLargeImage() As Boolean
        Return LargeImage IsNot Nothing
    End Function

End Class

''' <summary>
''' Only the URL child is kept; XmlSerializer skips any other child element of an image.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16")> _
<System.Xml.Serialization.XmlRootAttribute([Namespace] := "http://webservices.amazon.com/AWSECommerceService/2007-07-16", IsNullable := False)> _
Public Class Image

    Public Property URL As String

    Public Function IsSetURL() As Boolean
        Return URL IsNot Nothing
    End Function

End Class

End Namespace
