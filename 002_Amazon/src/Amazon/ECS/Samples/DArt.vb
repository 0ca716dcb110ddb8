' Finds cover art for a title and artist and saves the image to a file. DownloadArt builds an item
' search in the given index asking for the "Large" response group, trims the title and asks
' GetImageURL for a URL. If that finds nothing, it searches again by artist alone, then downloads
' any URL with WebClient. GetImageURL looks only at the first returned item and takes its large,
' medium or small image URL in that order. Every failure ends quietly with no file written.
Imports System
Imports System.Collections.Generic
Imports Amazon.ECS
Imports Amazon.ECS.Model
Imports Amazon.ECS.Query

Namespace Amazon.ECS.Samples

''' <summary>
''' Read Me First:
'''
''' This is a simple test driver showing how the Amazon ECS client library 
''' can be used.  A live AWSAccessKeyId is required in order to run 
''' the examples.  See the Developer's Guide, the Getting Started Guide and this
''' source code samples for more information.
'''
''' </summary>
Public Class DArt

    Public Sub DownloadArt(ByVal SearchType As String, ByVal FilePath As String, ByVal Title As String, ByVal Artist As String)
        Dim AwsKeyID As String = "YOUR_AWS_ACCESS_KEY_ID"
        Dim sSecretKey As String = "YOUR_AWS_SECRET_KEY"
        ' One client serves both search attempts below.
        Dim ECSClient As AmazonECS = New AmazonECSQuery(AwsKeyID, sSecretKey)

        Try
            Dim ISR As New ItemSearchRequest

            'Request*****
            Dim ImageURL As String
            Dim ResponseGroup As List(Of String) = New List(Of String)
            ' GetImageURL reads only the large, medium and small image fields of an item, and this
            ' response group is what it asks the search to include.
            ResponseGroup.Add("Large")

            ISR.Artist = Artist

            ' Cuts the title at its first "(" only when that is not the first character. For
            ' example, "Abbey Road (Remastered)" has InStr 12, Mid(1, 11) gives "Abbey Road " and
            ' Trim gives "Abbey Road". A title that starts with "(" is kept whole.
            If InStr(Title, "(") > 1 Then
                Title = Mid(Title, 1, InStr(Title, "(") - 1)
            End If

            ' The same cut for "[", applied after the parenthesis cut.
            If InStr(Title, "[") > 1 Then
                Title = Mid(Title, 1, InStr(Title, "[") - 1)
            End If

            Title = Trim(Title)

            ISR.Title = Title

            ISR.SearchIndex = SearchType

            ISR.ResponseGroup = ResponseGroup


            'Execute*****
            ImageURL = GetImageURL(ECSClient, ISR)
            ' Fallback search: when nothing was found and both values are non-empty, clear the
            ' title so that any item by the artist can supply the image. The check uses the
            ' cleaned title.
            If ImageURL = "" And Not Artist = "" And Not Title = "" Then
                ISR.Title = ""
                ImageURL = GetImageURL(ECSClient, ISR)
            End If

            ' Downloads only when a URL was found. The empty Catch below swallows network and
            ' search errors, so the caller gets no signal beyond the missing file.
            If Not ImageURL = "" Then
                Using WC As New System.Net.WebClient
                    WC.DownloadFile(ImageURL, FilePath)
                End Using
            End If

        Catch
        End Try
    End Sub


    ''' <summary>
    ''' This method function returns Image URL of the the Search Item
    ''' </summary>
    Public Function GetImageURL(ByVal service As AmazonECS, ByVal ParamArray request As ItemSearchRequest()) As String
        Dim response As ItemSearchResponse

        ' Make a search query
        Try
            ' The OperationRequest checks that follow read values but do not affect the result.
            response = service.ItemSearch(request)
            If response.IsSetOperationRequest() Then
                Dim operationRequest As OperationRequest = response.OperationRequest
                If operationRequest.IsSetHTTPHeaders() Then
                    Dim HTTPHeaders As HTTPHeaders = operationRequest.HTTPHeaders
                End If
                If operationRequest.IsSetRequestId() Then
                End If
                If operationRequest.IsSetArguments() Then
                    Dim Arguments As Arguments = operationRequest.Arguments
                End If
                If operationRequest.IsSetRequestProcessingTime() Then
                End If
            End If

            Dim itemsList As List(Of Items) = response.Items
            ' Both loops return on their first pass, so only the first item of the first Items
            ' group is ever examined. An empty list falls through to the final return.
            For Each items As Items In itemsList
                Dim itemList As List(Of Item) = items.Item
                For Each item As Item In itemList
                    ' Preference order is large, then medium, then small. An item that has only a
                    ' small image URL returns that URL.
                    If item.IsSetLargeImage() Then
                        Dim largeImage As Image = item.LargeImage
                        If largeImage.IsSetURL() Then
                            Return largeImage.URL
                        End If
                    End If

                    If item.IsSetMediumImage() Then
                        Dim mediumImage As Image = item.MediumImage
                        If mediumImage.IsSetURL() Then
                            Return mediumImage.URL
                        End If
                    End If

                    If item.IsSetSmallImage() Then
                        Dim smallImage As Image = item.SmallImage
                        If smallImage.IsSetURL() Then
                            Return smallImage.URL
                        End If
                    End If
                    Return ""
                Next
                Return ""
            Next
        Catch exception As AmazonECSException
        End Try
        Return ""
    End Function

End Class
End Namespace
