''' <summary>
''' Merges local address-book entries with entries built from SM search results and gathers the
''' paging URLs those results report. AggregateResults adds the local entries first, tagged "LOCAL",
''' then passes each SMObject to AddIfNotExist. That method turns practices and practitioners into
''' AddBook entries unless a non-local entry with the same SourceID is already present. The URL
''' properties are lists because several searches can be combined into one result.
''' </summary>
Public Class AggregatedResult

    Private mCurrUrl As New List(Of String)
    Private mNextUrl As New List(Of String)
    Private mPrevUrl As New List(Of String)
    Private mFirstUrl As New List(Of String)
    Private mLastUrl As New List(Of String)
    Private mAddBooks As New List(Of AddBook)

    Public Shared Function AggregateResults(ByVal smResults As List(Of GPC.SMShared.SMSearchResult), ByVal local As List(Of AddBook)) As AggregatedResult
        Dim res As New AggregatedResult


        If Not local Is Nothing Then
            Dim addB As AddBook
            For Each addB In local
                ' Source is set on each entry passed in, and the local entries keep their order at
                ' the front of the merged list.
                addB.Source = "LOCAL"
                res.AddBooks.Add(addB)
            Next
        End If

        If Not smResults Is Nothing Then
            Dim smresult As GPC.SMShared.SMSearchResult
            For Each smresult In smResults
                Dim smObj As GPC.SMShared.SMObject
                For Each smObj In smresult.SMObjects
                    res.AddIfNotExist(smObj, True)
                Next
                ' Each current URL is kept once even when several results report it; empty or
                ' Nothing URLs are skipped.
                If String.IsNullOrEmpty(smresult.CurrUrl) = False Then
                    If res.CurrUrl.Contains(smresult.CurrUrl) = False Then
                        res.CurrUrl.Add(smresult.CurrUrl)
                    End If
                End If
                If String.IsNullOrEmpty(smresult.PrevUrl) = False Then
                    If res.CurrUrl.Contains(smresult.PrevUrl) = False Then
                        res.PrevUrl.Add(smresult.PrevUrl)
                    End If
                End If
                If String.IsNullOrEmpty(smresult.NextUrl) = False Then
                    If res.CurrUrl.Contains(smresult.NextUrl) = False Then
                        res.NextUrl.Add(smresult.NextUrl)
                    End If
                End If
                If String.IsNullOrEmpty(smresult.FirstUrl) = False Then
                    If res.CurrUrl.Contains(smresult.FirstUrl) = False Then
                        res.FirstUrl.Add(smresult.FirstUrl)
                    End If
                End If
                If String.IsNullOrEmpty(smresult.LastUrl) = False Then
                    If res.CurrUrl.Contains(smresult.LastUrl) = False Then
                        res.LastUrl.Add(smresult.LastUrl)
                    End If
                End If
            Next
        End If

        Return res
    End Function

    ''' <summary>
    ''' Linear search over the entries added so far. With ignoreLocal True, local entries are passed
    ''' over, so an SM object with the same SourceID as a local entry is still added beside it, and
    ''' an entry with an empty SourceID never matches.
    ''' </summary>
    Public Sub AddIfNotExist(ByVal smObject As GPC.SMShared.SMObject, ByVal ignoreLocal As Boolean)
        Dim i As Integer = 0
        Dim found As Boolean = False
        While i < Me.AddBooks.Count
            Dim currAddB As AddBook = Me.AddBooks.Item(i)
            If Not (ignoreLocal AndAlso currAddB.Source = "LOCAL") Then
                If String.IsNullOrEmpty(currAddB.SourceID) = False AndAlso currAddB.SourceID = smObject.SourceID Then
                    found = True
                    Exit While
                End If
            End If
            i = i + 1
        End While
        If found = False Then
            ' Only SMPractice and SMPractioner are converted; an SMObject of any other type is
            ' dropped without notice.
            If TypeOf (smObject) Is GPC.SMShared.SMPractice Then
                Me.AddBooks.Add(AddBook.FromSMPractice(DirectCast(smObject, GPC.SMShared.SMPractice)))
            ElseIf TypeOf (smObject) Is GPC.SMShared.SMPractioner Then
                Me.AddBooks.Add(AddBook.FromSMPractioner(DirectCast(smObject, GPC.SMShared.SMPractioner)))
            End If
        End If
    End Sub

    ' Returns a list since the search API will return a comma separated list of Urls
    Public Property CurrUrl() As List(Of String)
        Get
            Return mCurrUrl
        End Get
        Set(ByVal value As List(Of String))
            mCurrUrl = value
        End Set
    End Property
    Public Property NextUrl() As List(Of String)
        Get
            Return mNextUrl
        End Get
        Set(ByVal value As List(Of String))
            mNextUrl = value
        End Set
    End Property
    Public Property FirstUrl() As List(Of String)
        Get
            Return mFirstUrl
        End Get
        Set(ByVal value As List(Of String))
            mFirstUrl = value
        End Set
    End Property
    Public Property LastUrl() As List(Of String)
        Get
            Return mLastUrl
        End Get
        Set(ByVal value As List(Of String))
            mLastUrl = value
        End Set
    End Property
    Public Property PrevUrl() As List(Of String)
        Get
            Return mPrevUrl
        End Get
        Set(ByVal value As List(Of String))
            mPrevUrl = value
        End Set
    End Property
    ''' <summary>
    ''' The setters replace a whole list, while AggregateResults fills a new instance through the
    ''' getters.
    ''' </summary>
    Public Property AddBooks() As List(Of AddBook)
        Get
            Return mAddBooks
        End Get
        Set(ByVal value As List(Of AddBook))
            mAddBooks = value
        End Set
    End Property
End Class
