Imports System.Globalization
Imports System.Xml.Linq

''' <summary>
''' A whole project: its works, markets and submissions, and the XML text of its .sonar3 file.
''' </summary>
Public Class clsProject
    ''' <summary>
    ''' Works hands out this same list object, so an item added to it directly gets neither the
    ''' IDCode from NextID nor, for a work, the Project link that AddWork sets and that EverSold and
    ''' EverPublished need.
    ''' </summary>
    Private mvarWorks As New clsWorks
    Private mvarMarkets As New clsMarkets
    Private mvarSubs As New clsSubs

    Public ReadOnly Property Works() As clsWorks
        Get
            Return mvarWorks
        End Get
    End Property

    Public ReadOnly Property Markets() As clsMarkets
        Get
            Return mvarMarkets
        End Get
    End Property

    Public ReadOnly Property Subs() As clsSubs
        Get
            Return mvarSubs
        End Get
    End Property

    Public ReadOnly Property WorkCount() As Integer
        Get
            ' Same as Works.Count, kept as its own property.
            Return mvarWorks.Count
        End Get
    End Property

    Public ReadOnly Property SubCount() As Integer
        Get
            Return mvarSubs.Count
        End Get
    End Property

    Public Function WorkByID(ByVal ID As Integer) As clsWork
        ' Find gives the first match in list order, or Nothing. AddWork, AddMarket and AddSub keep
        ' any IDCode of 1 or more as given, so if two items share an ID, the one added first is
        ' returned here.
        Return mvarWorks.Find(Function(W) W.IDCode = ID)
    End Function

    Public Function MarketByID(ByVal ID As Integer) As clsMarket
        Return mvarMarkets.Find(Function(M) M.IDCode = ID)
    End Function

    Public Function SubByID(ByVal ID As Integer) As clsSub
        Return mvarSubs.Find(Function(S) S.IDCode = ID)
    End Function

    ''' <summary>
    ''' 1-based, in For Each order; Nothing past either end.
    ''' </summary>
    Public Function WorkByIndex(ByVal Index As Integer) As clsWork
        ' With three works, Index 1 gives mvarWorks(0) and Index 3 gives mvarWorks(2), while 0 or
        ' 4 give Nothing rather than throwing as the list's own indexer would.
        Return If(Index >= 1 AndAlso Index <= mvarWorks.Count, mvarWorks(Index - 1), Nothing)
    End Function

    Public Function MarketByIndex(ByVal Index As Integer) As clsMarket
        Return If(Index >= 1 AndAlso Index <= mvarMarkets.Count, mvarMarkets(Index - 1), Nothing)
    End Function

    Public Function SubByIndex(ByVal Index As Integer) As clsSub
        Return If(Index >= 1 AndAlso Index <= mvarSubs.Count, mvarSubs(Index - 1), Nothing)
    End Function

    ''' <summary>
    ''' The ID of the work with this title, -1 when there is none.
    ''' </summary>
    Public Function WorkIDByTitle(ByVal Title As String) As Integer
        ' The first work in list order whose Title equals the given text wins. A title that
        ' matches nothing gives -1, which no NextID result can be, because NextID never goes below
        ' 1.
        Dim W As clsWork = mvarWorks.Find(Function(X) X.Title = Title)
        Return If(W Is Nothing, -1, W.IDCode)
    End Function

    Public Function MarketIDByTitle(ByVal Title As String) As Integer
        Dim M As clsMarket = mvarMarkets.Find(Function(X) X.Title = Title)
        Return If(M Is Nothing, -1, M.IDCode)
    End Function

    Public Function SubIDUsed(ByVal ID As Integer) As Boolean
        ' True when any submission has this ID, found through the same first-match search as
        ' SubByID.
        Return SubByID(ID) IsNot Nothing
    End Function

    ''' <summary>
    ''' True when a submission to this market has no reply yet.
    ''' </summary>
    Public Function MarketHasOpenSub(ByVal MarketID As Integer) As Boolean
        ' A clsSub whose Dateback was never set holds the Date default (Date.MinValue), which lies
        ' before Date.FromOADate(0), so such a submission counts as still open.
        Return mvarSubs.Exists(Function(S) S.MarketID = MarketID AndAlso S.Dateback <= Date.FromOADate(0))
    End Function

    ''' <summary>
    ''' The work's submission with the latest date sent; of equal dates, the one added last.
    ''' </summary>
    Public Function LatestSubForWork(ByVal WorkID As Integer) As clsSub
        ' Stays Nothing, and so is returned as Nothing, when no submission has this WorkID.
        Dim Latest As clsSub = Nothing
        For Each S As clsSub In mvarSubs
            If S.WorkID = WorkID AndAlso (Latest Is Nothing OrElse S.DateSent >= Latest.DateSent) Then Latest = S
        Next
        Return Latest
    End Function

    ''' <summary>
    ''' A work whose IDCode is below 1 gets the next free ID, written into the work itself.
    ''' </summary>
    Public Sub AddWork(ByVal Work As clsWork)
        ' A new clsWork has IDCode 0, so it takes this branch. The ID is written into the caller's
        ' object, so the caller can read it after the call. Setting Project lets the work reach
        ' its submissions for EverSold and EverPublished.
        If Work.IDCode < 1 Then Work.IDCode = NextID(mvarWorks.Select(Function(W) W.IDCode))
        Work.Project = Me
        mvarWorks.Add(Work)
    End Sub

    Public Sub AddMarket(ByVal Market As clsMarket)
        ' clsMarket has no back-reference to the project, so only the ID is set here.
        If Market.IDCode < 1 Then Market.IDCode = NextID(mvarMarkets.Select(Function(M) M.IDCode))
        mvarMarkets.Add(Market)
    End Sub

    Public Sub AddSub(ByVal NewSub As clsSub)
        If NewSub.IDCode < 1 Then NewSub.IDCode = NextID(mvarSubs.Select(Function(S) S.IDCode))
        mvarSubs.Add(NewSub)
    End Sub

    Private Shared Function NextID(ByVal IDs As IEnumerable(Of Integer)) As Integer
        ' DefaultIfEmpty(0) stops Max from throwing on an empty list, so the first item gets 1.
        ' With IDs 2, 5 and 3 the result is 6. IDs freed by a delete are not reused: after
        ' deleting 5 from {1, 5}, the next ID is still 2.
        Return IDs.DefaultIfEmpty(0).Max() + 1
    End Function

    ''' <summary>
    ''' Replaces the work that has the same IDCode.
    ''' </summary>
    Public Sub UpdateWork(ByVal Work As clsWork)
        ' Only an existing IDCode is replaced, in place, so list order and the 1-based indexes
        ' stay as they were. An IDCode that matches nothing is ignored rather than added.
        Dim Idx As Integer = mvarWorks.FindIndex(Function(W) W.IDCode = Work.IDCode)
        If Idx >= 0 Then
            ' The new object takes the project link. The replaced object keeps its own Project
            ' field unchanged.
            Work.Project = Me
            mvarWorks(Idx) = Work
        End If
    End Sub

    Public Sub UpdateMarket(ByVal Market As clsMarket)
        Dim Idx As Integer = mvarMarkets.FindIndex(Function(M) M.IDCode = Market.IDCode)
        ' A market that matches no IDCode is dropped silently, as in UpdateWork.
        If Idx >= 0 Then mvarMarkets(Idx) = Market
    End Sub

    Public Sub UpdateSub(ByVal NewSub As clsSub)
        Dim Idx As Integer = mvarSubs.FindIndex(Function(S) S.IDCode = NewSub.IDCode)
        ' Matches on the submission's IDCode only, so a changed WorkID or MarketID is taken over
        ' as given.
        If Idx >= 0 Then mvarSubs(Idx) = NewSub
    End Sub

    Public Sub DeleteWorkByID(ByVal ID As Integer)
        ' Only the work is removed. Its submissions stay and still hold its ID until
        ' DeleteSubsBelongingToWork is called with that ID as well.
        mvarWorks.RemoveAll(Function(W) W.IDCode = ID)
    End Sub

    Public Sub DeleteMarketByID(ByVal ID As Integer)
        ' As with works, submissions to this market are left in place; DeleteSubsBelongingToMarket
        ' removes them.
        mvarMarkets.RemoveAll(Function(M) M.IDCode = ID)
    End Sub

    Public Sub DeleteSubByID(ByVal ID As Integer)
        mvarSubs.RemoveAll(Function(S) S.IDCode = ID)
    End Sub

    Public Sub DeleteSubsBelongingToWork(ByVal WorkID As Integer)
        ' Removes every submission of the work, open ones and replied ones alike.
        mvarSubs.RemoveAll(Function(S) S.WorkID = WorkID)
    End Sub

    Public Sub DeleteSubsBelongingToMarket(ByVal MarketID As Integer)
        mvarSubs.RemoveAll(Function(S) S.MarketID = MarketID)
    End Sub

    Public Sub Clear()
        ' CreateFromXML calls this before it parses and again when the load fails, so a load never
        ' merges into existing data.
        mvarWorks.Clear()
        mvarMarkets.Clear()
        mvarSubs.Clear()
    End Sub

    ''' <summary>
    ''' The whole project as the XML text of a .sonar3 file. Every value is an attribute, so line
    ''' breaks in comments survive the round trip.
    ''' </summary>
    Public Function DataAsXML() As String
        ' Works, then markets, then submissions are written in list order, so a reload through
        ' CreateFromXML gives back the same order and the same IDCodes.
        Dim Root As New XElement("Sonar3Project")
        For Each W As clsWork In mvarWorks
            Root.Add(New XElement("Work", Attr("IDCode", W.IDCode), Attr("Title", W.Title),
                Attr("Words", W.Words), Attr("Genre", W.Genre), Attr("Comments", W.Comments),
                Attr("Description", W.Description), Attr("Filename", W.Filename),
                Attr("ImageFile", W.ImageFile), Attr("Trunked", W.Trunked)))
        Next
        For Each M As clsMarket In mvarMarkets
            ' Suffix and TitleSpecial are not written, so after a reload Suffix is back to ""
            ' until something sets it again.
            Root.Add(New XElement("Market", Attr("IDCode", M.IDCode), Attr("Title", M.Title),
                Attr("Editor", M.Editor), Attr("Email", M.Email), Attr("Fax", M.Fax),
                Attr("Phone", M.Phone), Attr("URL", M.URL), Attr("Comments", M.Comments),
                Attr("Guidelines", M.Guidelines), Attr("LastUpdated", DateText(M.LastUpdated)),
                Attr("Address1", M.Address(1)), Attr("Address2", M.Address(2)),
                Attr("Address3", M.Address(3)), Attr("Address4", M.Address(4))))
        Next
        For Each S As clsSub In mvarSubs
            ' Payment goes through InvariantCulture, so 12.5 is written as "12.5" on every machine
            ' and Decimal.Parse reads it back the same. Booleans pass through Attr as objects, and
            ' XAttribute writes them as "true" or "false", which CBool reads back.
            Root.Add(New XElement("Sub", Attr("IDCode", S.IDCode), Attr("WorkID", S.WorkID),
                Attr("MarketID", S.MarketID), Attr("DateSent", DateText(S.DateSent)),
                Attr("Dateback", DateText(S.Dateback)), Attr("Sale", S.Sale),
                Attr("Published", S.Published), Attr("Payment", S.Payment.ToString(CultureInfo.InvariantCulture)),
                Attr("Comments", S.Comments)))
        Next
        Return Root.ToString()
    End Function

    ''' <summary>
    ''' Loads a project written by DataAsXML in place of the current one. False, with the project
    ''' left empty, for a text that is not a project.
    ''' </summary>
    Public Function CreateFromXML(ByVal Text As String) As Boolean
        ' The current data is dropped before the text is even parsed, so a caller that wants to
        ' keep it must save it first.
        Clear()
        Try
            ' Malformed XML throws here and goes to the Catch, which returns False.
            Dim Root As XElement = XElement.Parse(Text)
            ' Returning here skips the Catch, but the project is already empty because of the
            ' Clear above.
            If Root.Name.LocalName <> "Sonar3Project" Then Return False
            For Each E As XElement In Root.Elements("Work")
                ' The IDCodes in the file are 1 or more, so AddWork keeps them, and the WorkID and
                ' MarketID values of the submissions still point at the same items. AddWork also
                ' sets each work's Project.
                Dim W As New clsWork With {.IDCode = CInt(E.@IDCode), .Title = E.@Title, .Words = E.@Words,
                    .Genre = E.@Genre, .Comments = E.@Comments, .Description = E.@Description,
                    .Filename = E.@Filename, .ImageFile = E.@ImageFile, .Trunked = CBool(E.@Trunked)}
                AddWork(W)
            Next
            For Each E As XElement In Root.Elements("Market")
                Dim M As New clsMarket With {.IDCode = CInt(E.@IDCode), .Title = E.@Title, .Editor = E.@Editor,
                    .Email = E.@Email, .Fax = E.@Fax, .Phone = E.@Phone, .URL = E.@URL, .Comments = E.@Comments,
                    .Guidelines = E.@Guidelines, .LastUpdated = TextDate(E.@LastUpdated)}
                For Idx As Integer = 1 To 4
                    ' Unlike the E.@ form used elsewhere, E.Attribute returns Nothing for a
                    ' missing attribute, so .Value throws and a market without all four address
                    ' attributes fails the whole load.
                    M.Address(Idx) = E.Attribute("Address" & Idx).Value
                Next
                AddMarket(M)
            Next
            For Each E As XElement In Root.Elements("Sub")
                ' A missing or badly formed Payment or date makes Decimal.Parse or TextDate throw,
                ' which fails the whole load. WorkID and MarketID are taken as written, without
                ' checking that such a work or market exists.
                AddSub(New clsSub With {.IDCode = CInt(E.@IDCode), .WorkID = CInt(E.@WorkID), .MarketID = CInt(E.@MarketID),
                    .DateSent = TextDate(E.@DateSent), .Dateback = TextDate(E.@Dateback), .Sale = CBool(E.@Sale),
                    .Published = CBool(E.@Published), .Payment = Decimal.Parse(E.@Payment, CultureInfo.InvariantCulture),
                    .Comments = E.@Comments})
            Next
            Return True
        Catch ex As Exception
            ' This also removes whatever loaded before the failure. For example, two works already
            ' added before a bad Sub element are cleared too, so the project is either whole or
            ' empty.
            Clear()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An attribute whose value is Nothing is written as "".
    ''' </summary>
    Private Shared Function Attr(ByVal Name As String, ByVal Value As Object) As XAttribute
        ' Value is Object, so only a String property can arrive as Nothing. XAttribute does not
        ' accept a null value, so the If is what lets an unset text property save as "".
        Return New XAttribute(Name, If(Value, ""))
    End Function

    Private Shared Function DateText(ByVal D As Date) As String
        ' The "o" format keeps the full tick count and the DateTimeKind. A Date that was never set
        ' is written as 0001-01-01T00:00:00.0000000.
        Return D.ToString("o", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function TextDate(ByVal Text As String) As Date
        ' RoundtripKind gives back the Kind that "o" wrote, so a reloaded Dateback compares with
        ' Date.FromOADate(0) exactly as it did before saving.
        Return Date.Parse(Text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
    End Function
End Class
