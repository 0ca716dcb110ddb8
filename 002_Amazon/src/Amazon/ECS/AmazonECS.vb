' Declares the client contract for the product advertising service, one function per operation.
' Every function takes its request objects as a ParamArray, so a caller may pass one request or
' several, and gets back one response object that covers all of them.
Namespace Amazon.ECS

Public Interface AmazonECS

    ''' <summary>
    ''' Help, like every operation below, accepts a variable number of requests and returns one
    ''' combined response type.
    ''' </summary>
    Function Help(ByVal ParamArray request As Model.HelpRequest()) As Model.HelpResponse


    ''' <summary>
    ''' Item search by criteria such as title, artist and search index; the sample downloader calls
    ''' this to find cover art.
    ''' </summary>
    Function ItemSearch(ByVal ParamArray request As Model.ItemSearchRequest()) As Model.ItemSearchResponse

    Function ItemLookup(ByVal ParamArray request As Model.ItemLookupRequest()) As Model.ItemLookupResponse

    Function BrowseNodeLookup(ByVal ParamArray request As Model.BrowseNodeLookupRequest()) As Model.BrowseNodeLookupResponse

    Function ListSearch(ByVal ParamArray request As Model.ListSearchRequest()) As Model.ListSearchResponse

    Function ListLookup(ByVal ParamArray request As Model.ListLookupRequest()) As Model.ListLookupResponse

    Function CustomerContentSearch(ByVal ParamArray request As Model.CustomerContentSearchRequest()) As Model.CustomerContentSearchResponse

    Function CustomerContentLookup(ByVal ParamArray request As Model.CustomerContentLookupRequest()) As Model.CustomerContentLookupResponse

    Function SimilarityLookup(ByVal ParamArray request As Model.SimilarityLookupRequest()) As Model.SimilarityLookupResponse

    Function SellerLookup(ByVal ParamArray request As Model.SellerLookupRequest()) As Model.SellerLookupResponse

    Function TransactionLookup(ByVal ParamArray request As Model.TransactionLookupRequest()) As Model.TransactionLookupResponse

    Function SellerListingSearch(ByVal ParamArray request As Model.SellerListingSearchRequest()) As Model.SellerListingSearchResponse

    Function SellerListingLookup(ByVal ParamArray request As Model.SellerListingLookupRequest()) As Model.SellerListingLookupResponse

    Function TagLookup(ByVal ParamArray request As Model.TagLookupRequest()) As Model.TagLookupResponse

End Interface

End Namespace
