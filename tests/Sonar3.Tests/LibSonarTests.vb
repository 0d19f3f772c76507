Imports LibSonar

''' <summary>
''' The rules of the program's data that the jobs rest on.
''' </summary>
Public Class LibSonarTests

    <Fact>
    Sub NewRecordsGetTheNextFreeIDAndRecordsWithAnIDKeepIt()
        Dim P As New clsProject
        ' Kept keeps its ID of 7. Added's -1 is replaced by 8, one past the highest ID in use.
        P.AddWork(New clsWork With {.IDCode = 7, .Title = "Kept"})
        Dim Added As New clsWork With {.IDCode = -1, .Title = "New"}
        P.AddWork(Added)
        Assert.Equal(8, Added.IDCode)
        ' An ID of 0 also counts as unset, so this market gets 1. The sub with ID 4 keeps it, and
        ' the sub with the default ID gets 5.
        P.AddMarket(New clsMarket With {.IDCode = 0})
        P.AddSub(New clsSub With {.IDCode = 4})
        P.AddSub(New clsSub)
        Assert.Equal({1}, P.Markets.Select(Function(M) M.IDCode))
        Assert.Equal({4, 5}, P.Subs.Select(Function(S) S.IDCode))
        ' WorkByIndex counts from 1. Index 2 is the second work added, and index 3 is past the
        ' end, which gives Nothing.
        Assert.Equal("New", P.WorkByIndex(2).Title)
        Assert.Null(P.WorkByIndex(3))
        ' Title lookup is case-sensitive and returns -1 when no title matches.
        Assert.Equal({7, -1}, {P.WorkIDByTitle("Kept"), P.WorkIDByTitle("kept")})
    End Sub

    <Fact>
    Sub DeletesTakeTheSubmissionsAlongAndUpdatesReplaceTheRecord()
        Dim P As clsProject = Sample()
        P.DeleteWorkByID(1)
        ' Submissions 1 and 2 belong to work 1, so 3 and 4 remain. Submission 3 then goes along
        ' with market 2.
        P.DeleteSubsBelongingToWork(1)
        Assert.Equal({3, 4}, P.Subs.Select(Function(S) S.IDCode))
        P.DeleteSubsBelongingToMarket(2)
        Assert.Equal({4}, P.Subs.Select(Function(S) S.IDCode))
        ' The update replaces the record with the same ID in place, so list order is kept.
        P.UpdateMarket(New clsMarket With {.IDCode = 2, .Title = "Renamed"})
        Assert.Equal({"Aurora Magazine", "Renamed"}, P.Markets.Select(Function(M) M.Title))
        Assert.False(P.SubIDUsed(1))
    End Sub

    <Fact>
    Sub LatestSubmissionSalesAndOpenSubmissions()
        Dim P As clsProject = Sample()
        ' Work 1 has submissions 1 and 2, and 2 is the later one sent. Work 4 has none, so the
        ' result is Nothing.
        Assert.Equal(2, P.LatestSubForWork(1).IDCode)
        Assert.Null(P.LatestSubForWork(4))
        Assert.Equal({True, True, False}, {P.WorkByID(1).EverSold, P.WorkByID(1).EverPublished, P.WorkByID(2).EverSold})
        ' Both of market 1's submissions came back, while market 2 still has submission 2 out. A
        ' Dateback of OA date 0 also counts as open.
        Assert.Equal({False, True}, {P.MarketHasOpenSub(1), P.MarketHasOpenSub(2)})
        P.SubByID(4).Dateback = Date.FromOADate(0)
        Assert.True(P.MarketHasOpenSub(1))
        ' EverSold is read from the submissions when asked. It therefore follows submission 3's
        ' sale even on a blank replacement of work 2.
        P.UpdateWork(New clsWork With {.IDCode = 2})
        P.SubByID(3).Sale = True
        Assert.True(P.WorkByID(2).EverSold)
    End Sub

    <Fact>
    Sub TheProjectFileKeepsEveryFieldAndRefusesOtherText()
        Dim P As clsProject = Sample()
        P.WorkByID(2).Comments = "Line one" & vbCrLf & "Line two"
        P.WorkByID(2).ImageFile = Nothing
        P.MarketByID(1).Address(4) = "UK"
        P.MarketByID(1).LastUpdated = #3/4/2025 10:30:00 AM#
        P.SubByID(3).Payment = 12.34D
        Dim Back As New clsProject
        Assert.True(Back.CreateFromXML(P.DataAsXML()))
        ' Parsing and writing again must give identical XML, so no field is lost or reformatted on
        ' the round trip.
        Assert.Equal(P.DataAsXML(), Back.DataAsXML())
        Assert.Equal("Line one" & vbCrLf & "Line two", Back.WorkByID(2).Comments)
        Assert.True(Back.WorkByID(3).Trunked)
        Assert.Equal({"Aurora Magazine", "Ann Reed", "aurora.example", "ed@aurora.example", "UK"}, {Back.MarketByID(1).Title, Back.MarketByID(1).Editor, Back.MarketByID(1).URL, Back.MarketByID(1).Email, Back.MarketByID(1).Address(4)})
        Assert.Equal(#3/4/2025 10:30:00 AM#, Back.MarketByID(1).LastUpdated)
        Assert.Equal(Date.FromOADate(-1), Back.SubByID(2).Dateback)
        Assert.Equal({#1/10/2026#, #2/1/2026#}, {Back.SubByID(1).DateSent, Back.SubByID(1).Dateback})
        Assert.Equal({True, True}, {Back.SubByID(1).Sale, Back.SubByID(1).Published})
        Assert.Equal(12.34D, Back.SubByID(3).Payment)
        Assert.True(Back.WorkByID(1).EverSold)
        ' Text that is not XML and XML with another root are both refused. The failed load leaves
        ' Back empty, although it held the sample before.
        Assert.False(Back.CreateFromXML("not a project"))
        Assert.False(Back.CreateFromXML("<Other />"))
        Assert.Equal(0, Back.WorkCount)
    End Sub
End Class
