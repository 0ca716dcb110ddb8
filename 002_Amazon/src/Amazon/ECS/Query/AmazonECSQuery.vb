Namespace Amazon.ECS.Query

''' <summary>
''' REST client of the product-search service. The service URL is the host program's
''' appSettings value "AmazonECS.ServiceURL"; every call is a signed GET.
''' </summary>
Public Class AmazonECSQuery
    Implements AmazonECS

    ''' <summary>
    ''' Sent as the Version parameter; it is the same version that appears in the model classes' XML
    ''' namespace, and answers must use that namespace to deserialize.
    ''' </summary>
    Private Const ServiceVersion As String = "2007-07-16"

    Private ReadOnly awsAccessKeyId As String
    ''' <summary>
    ''' Used only as the HMAC-SHA256 key; it is never put into the request.
    ''' </summary>
    Private ReadOnly awsSecretAccessKey As String
    Private ReadOnly serviceURL As String

    Public Sub New(ByVal awsAccessKeyId As String, ByVal awsSecretAccessKey As String)
        Me.awsAccessKeyId = awsAccessKeyId
        Me.awsSecretAccessKey = awsSecretAccessKey
        ' Read once, so the setting must exist before the client is built; if the setting is
        ' missing, the client still constructs and the first call fails inside Invoke with
        ' AmazonECSException.
        Me.serviceURL = ConfigurationManager.AppSettings("AmazonECS.ServiceURL")
    End Sub

    ''' <summary>
    ''' Each operation passes its own name, which becomes the Operation parameter and the numbering
    ''' prefix, plus the type the answer is read into.
    ''' </summary>
    Public Function Help(ByVal ParamArray request As HelpRequest()) As HelpResponse Implements AmazonECS.Help
        Return Invoke(Of HelpResponse)("Help", request)
    End Function

    ''' <summary>
    ''' With no arguments, request is an empty array and only the base parameters are sent.
    ''' </summary>
    Public Function ItemSearch(ByVal ParamArray request As ItemSearchRequest()) As ItemSearchResponse Implements AmazonECS.ItemSearch
        Return Invoke(Of ItemSearchResponse)("ItemSearch", request)
    End Function

    Public Function ItemLookup(ByVal ParamArray request As ItemLookupRequest()) As ItemLookupResponse Implements AmazonECS.ItemLookup
        Return Invoke(Of ItemLookupResponse)("ItemLookup", request)
    End Function

    Public Function BrowseNodeLookup(ByVal ParamArray request As BrowseNodeLookupRequest()) As BrowseNodeLookupResponse Implements AmazonECS.BrowseNodeLookup
        Return Invoke(Of BrowseNodeLookupResponse)("BrowseNodeLookup", request)
    End Function

    Public Function ListSearch(ByVal ParamArray request As ListSearchRequest()) As ListSearchResponse Implements AmazonECS.ListSearch
        Return Invoke(Of ListSearchResponse)("ListSearch", request)
    End Function

    Public Function ListLookup(ByVal ParamArray request As ListLookupRequest()) As ListLookupResponse Implements AmazonECS.ListLookup
        Return Invoke(Of ListLookupResponse)("ListLookup", request)
    End Function

    Public Function CustomerContentSearch(ByVal ParamArray request As CustomerContentSearchRequest()) As CustomerContentSearchResponse Implements AmazonECS.CustomerContentSearch
        Return Invoke(Of CustomerContentSearchResponse)("CustomerContentSearch", request)
    End Function

    Public Function CustomerContentLookup(ByVal ParamArray request As CustomerContentLookupRequest()) As CustomerContentLookupResponse Implements AmazonECS.CustomerContentLookup
        Return Invoke(Of CustomerContentLookupResponse)("CustomerContentLookup", request)
    End Function

    Public Function SimilarityLookup(ByVal ParamArray request As SimilarityLookupRequest()) As SimilarityLookupResponse Implements AmazonECS.SimilarityLookup
        Return Invoke(Of SimilarityLookupResponse)("SimilarityLookup", request)
    End Function

    Public Function SellerLookup(ByVal ParamArray request As SellerLookupRequest()) As SellerLookupResponse Implements AmazonECS.SellerLookup
        Return Invoke(Of SellerLookupResponse)("SellerLookup", request)
    End Function

    Public Function TransactionLookup(ByVal ParamArray request As TransactionLookupRequest()) As TransactionLookupResponse Implements AmazonECS.TransactionLookup
        Return Invoke(Of TransactionLookupResponse)("TransactionLookup", request)
    End Function

    Public Function SellerListingSearch(ByVal ParamArray request As SellerListingSearchRequest()) As SellerListingSearchResponse Implements AmazonECS.SellerListingSearch
        Return Invoke(Of SellerListingSearchResponse)("SellerListingSearch", request)
    End Function

    Public Function SellerListingLookup(ByVal ParamArray request As SellerListingLookupRequest()) As SellerListingLookupResponse Implements AmazonECS.SellerListingLookup
        Return Invoke(Of SellerListingLookupResponse)("SellerListingLookup", request)
    End Function

    Public Function TagLookup(ByVal ParamArray request As TagLookupRequest()) As TagLookupResponse Implements AmazonECS.TagLookup
        Return Invoke(Of TagLookupResponse)("TagLookup", request)
    End Function

    ''' <summary>
    ''' Sends the requests as one signed GET (several requests are numbered Operation.1.Name,
    ''' Operation.2.Name, ...) and reads the answer into TResponse. A failed call or an error
    ''' answer throws AmazonECSException.
    ''' </summary>
    Private Function Invoke(Of TResponse)(ByVal operation As String, ByVal requests As Object()) As TResponse
        Try
            ' Ordinal order is the canonical order that gets signed: uppercase sorts before
            ' lowercase, so AWSAccessKeyId comes before Artist.
            Dim parameters As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
            parameters("Service") = "AWSECommerceService"
            parameters("Version") = ServiceVersion
            parameters("Operation") = operation
            parameters("AWSAccessKeyId") = awsAccessKeyId
            ' UTC with a literal Z, formatted with the invariant culture, so the text doesn't vary
            ' with the machine's locale or time zone.
            parameters("Timestamp") = DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", CultureInfo.InvariantCulture)

            For i As Integer = 0 To requests.Length - 1
                Dim prefix As String = ""
                ' A single request is sent with plain names such as Title; two requests give
                ' ItemSearch.1.Title and ItemSearch.2.Title, numbered from 1.
                If requests.Length > 1 Then prefix = operation & "." & (i + 1) & "."
                For Each member As Reflection.PropertyInfo In requests(i).GetType().GetProperties()
                    Dim value As Object = member.GetValue(requests(i), Nothing)
                    ' Only Nothing is skipped: a property set to an empty string is still sent,
                    ' with nothing after the equals sign.
                    If value Is Nothing Then Continue For
                    ' Strings are excluded because they are IEnumerable of Char and must be sent
                    ' whole; an empty list sends an empty value, and a Nothing element would throw
                    ' and be wrapped below.
                    If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then
                        Dim values As New List(Of String)
                        For Each element As Object In CType(value, IEnumerable)
                            values.Add(element.ToString())
                        Next
                        parameters(prefix & member.Name) = String.Join(",", values.ToArray())
                    Else
                        parameters(prefix & member.Name) = value.ToString()
                    End If
                Next
            Next

            Dim service As New Uri(serviceURL)
            Dim query As New List(Of String)
            For Each pair As KeyValuePair(Of String, String) In parameters
                ' The same escaped pairs are both signed and sent, so a space in Small Hours is
                ' signed and sent as %20.
                query.Add(Uri.EscapeDataString(pair.Key) & "=" & Uri.EscapeDataString(pair.Value))
            Next
            Dim canonical As String = String.Join("&", query.ToArray())
            ' The authority keeps a non-default port, e.g. host:5000, and the server must rebuild
            ' this exact text (method, host, path, query on separate lines) for the signature to
            ' match.
            Dim toSign As String = "GET" & vbLf & service.Authority.ToLowerInvariant() & vbLf & service.AbsolutePath & vbLf & canonical
            Dim hmac As New HMACSHA256(Encoding.UTF8.GetBytes(awsSecretAccessKey))
            ' The signature covers the query, so it is appended after it rather than sorted into
            ' it; the signature is escaped because Base64 can contain +, / and =.
            Dim signature As String = Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(toSign)))

            Dim answer As String
            Try
                ' GetLeftPart drops any query already in the configured URL, so only the signed
                ' query is sent.
                answer = New WebClient() With {.Encoding = Encoding.UTF8}.DownloadString(service.GetLeftPart(UriPartial.Path) & "?" & canonical & "&Signature=" & Uri.EscapeDataString(signature))
            Catch ex As WebException When ex.Response IsNot Nothing
                ' An HTTP error status that carries a body: an Error element in it becomes the
                ' exception, so the service's code reaches the caller; otherwise the WebException
                ' is rethrown and wrapped. A failure with no response bypasses this handler.
                answer = New StreamReader(ex.Response.GetResponseStream()).ReadToEnd()
                ThrowIfError(answer)
                Throw
            End Try
            ' A success status can still carry an Error element, and it throws before
            ' deserialization.
            ThrowIfError(answer)
            Return CType(New XmlSerializer(GetType(TResponse)).Deserialize(New StringReader(answer)), TResponse)
        Catch ex As AmazonECSException
            ' Already the client's own exception type, so it passes through without a second wrap.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a bad URL, a network error, a non-XML body or an
            ' unmatched root, keeps the original as InnerException.
            Throw New AmazonECSException(ex.Message, ex)
        End Try
    End Function

    Private Shared Sub ThrowIfError(ByVal answer As String)
        Dim document As New XmlDocument()
        document.LoadXml(answer)
        ' The "*" matches Error elements in any namespace and at any depth; only the first is
        ' reported.
        Dim errors As XmlNodeList = document.GetElementsByTagName("Error", "*")
        If errors.Count > 0 Then
            Dim ns As String = errors(0).NamespaceURI
            ' Code and Message are looked up in the Error element's own namespace; a missing child
            ' leaves its part empty, e.g. ": text" when Code is absent.
            Throw New AmazonECSException(errors(0)("Code", ns)?.InnerText & ": " & errors(0)("Message", ns)?.InnerText)
        End If
    End Sub

End Class

End Namespace
