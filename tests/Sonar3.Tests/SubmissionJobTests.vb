Imports LibSonar
Imports Sonar3

''' <summary>
''' Submissions > Add, List All, List by work and by market, Delete a submission.
''' </summary>
Public Class SubmissionJobTests

    ''' <summary>
    ''' Builds a submission entirely through the entry form. Both dates come from the date-picker
    ''' answers, and the form is saved twice so that the second save edits the new record in place.
    ''' </summary>
    <Fact>
    Sub AddTakesWorkMarketDatesFromThePickerSaleAndPayment()
        Run(Sub()
                OpenProject(Sample())
                Dim Markets() As String = Nothing
                Answer(Of frmSubEntry)(Sub(S)
                                           ' Captures every market's TitleSpecial. The check below
                                           ' shows that exactly one of the two markets carries a
                                           ' trailing " *".
                                           Markets = S.cmbMarkets.Items.Cast(Of clsMarket).Select(Function(M) M.TitleSpecial).ToArray()
                                           S.cmbWorkTitle.SelectedItem = "Quiet Hours"
                                           ' The markets combo holds clsMarket objects, unlike the
                                           ' works combo which is set from a string. The item must
                                           ' therefore be found by IDCode.
                                           S.cmbMarkets.SelectedItem = S.cmbMarkets.Items.Cast(Of clsMarket).First(Function(M) M.IDCode = 1)
                                           ' Raise calls the label's protected OnClick, which is
                                           ' what brings up the date picker that the following
                                           ' AnswerDate answers.
                                           Raise(S.lblSubDate, "OnClick", EventArgs.Empty)
                                       End Sub)
                AnswerDate(#4/1/2026#)
                Answer(Of frmSubEntry)(Sub(S)
                                           ' The response box is ticked before the response date
                                           ' label is clicked, so the second picked date lands in
                                           ' Dateback.
                                           S.chkResponse.Checked = True
                                           Raise(S.lblResponseDate, "OnClick", EventArgs.Empty)
                                       End Sub)
                AnswerDate(#5/2/2026#)
                Answer(Of frmSubEntry)(Sub(S)
                                           S.chkSale.Checked = True
                                           S.txtPayment.Text = "12.50"
                                           S.txtComments.Text = "Acceptance"
                                           S.cmdSave.PerformClick()
                                           S.txtComments.Text = "Acceptance letter"
                                           ' Changing the comment and saving again must overwrite
                                           ' submission 5. The count of 5 afterwards shows that no
                                           ' sixth record was made.
                                           S.cmdSave.PerformClick()
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Main.mnuAddSub_Click(Nothing, Nothing)
                Assert.Equal({"Aurora Magazine", "Blue Pencil Review *"}, Markets.OrderBy(Function(M) M))
                Dim N As clsSub = cProject.SubByID(5)
                Assert.Equal({4, 1}, {N.WorkID, N.MarketID})
                Assert.Equal({#4/1/2026#, #5/2/2026#}, {N.DateSent, N.Dateback})
                ' Ticking Sale does not set Published.
                Assert.Equal({True, False}, {N.Sale, N.Published})
                Assert.Equal(12.5D, N.Payment)
                Assert.Equal("Acceptance letter", N.Comments)
                Assert.Equal(5, cProject.SubCount)
                ' Row 2 of the main list is refreshed after the save; its column 2 now reports the
                ' sale with a "$" prefix.
                Assert.StartsWith("$ Sold to Aurora Magazine on ", Main.ListView1.Items(2).SubItems(2).Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Covers two refusals. A reply dated one day before the sent date is rejected with a message.
    ''' A project that has a market but no works refuses any save.
    ''' </summary>
    <Fact>
    Sub SaveRefusesAReplyBeforeTheDateSentAndAProjectWithoutWorks()
        Run(Sub()
                OpenProject(Sample())
                Dim Refused As Integer
                Answer(Of frmSubEntry)(Sub(S)
                                           ' The date labels are written directly with
                                           ' ToShortDateString, bypassing the picker, so the form
                                           ' must read them back in the same current culture.
                                           S.lblSubDate.Text = #4/1/2026#.ToShortDateString()
                                           S.chkResponse.Checked = True
                                           S.lblResponseDate.Text = #3/31/2026#.ToShortDateString()
                                           S.cmdSave.PerformClick()
                                       End Sub)
                AnswerMessage()
                Answer(Of frmSubEntry)(Sub(S)
                                           ' Read in the second answer, after the refused save, so
                                           ' it shows the count was still 4.
                                           Refused = cProject.SubCount
                                           ' A reply on the same day as the sent date is accepted,
                                           ' as the Dateback check on submission 5 confirms.
                                           S.lblResponseDate.Text = #4/1/2026#.ToShortDateString()
                                           S.cmdSave.PerformClick()
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Main.mnuAddSub_Click(Nothing, Nothing)
                Assert.Equal({"Response date must be later than submission date"}, Messages)
                Assert.Equal(4, Refused)
                Assert.Equal(#4/1/2026#, cProject.SubByID(5).Dateback)
                Dim NoWorks As New clsProject
                NoWorks.AddMarket(New clsMarket With {.Title = "Aurora Magazine"})
                OpenProject(NoWorks)
                Answer(Of frmSubEntry)(Sub(S)
                                           S.cmdSave.PerformClick()
                                           S.cmdExit.PerformClick()
                                       End Sub)
                AnswerMessage()
                Main.mnuAddSub_Click(Nothing, Nothing)
                ' Last is used because Messages still holds the date refusal from the first
                ' project.
                Assert.Equal("Please add an item to the database before you attempt to add a submission", Messages.Last())
                Assert.Equal(0, cProject.SubCount)
            End Sub)
    End Sub

    ''' <summary>
    ''' Reads every row of the all-submissions picker, edits one row's payment through a
    ''' double-click, then closes the picker so the menu call returns.
    ''' </summary>
    <Fact>
    Sub ListAllShowsEverySubmissionAndDoubleClickEditsOne()
        Run(Sub()
                OpenProject(Sample())
                Dim Listed() As String = Nothing
                Answer(Of frmPickItem)(Sub(P)
                                           Listed = Rows(P.ListView1)
                                           DoubleClickRow(P.ListView1, "Glass Harbour to ")
                                       End Sub)
                Answer(Of frmSubEntry)(Sub(S)
                                           S.txtPayment.Text = "5.00"
                                           S.cmdSave.PerformClick()
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Answer(Of frmPickItem)(Sub(P) P.cmdClose.PerformClick())
                Main.mnuListAllSubs_Click(Nothing, Nothing)
                Assert.Equal(4, Listed.Length)
                ' Each row ends with its status in parentheses: row 0 is a sale and row 1 has had
                ' no reply.
                Assert.EndsWith(" (Still out)", Listed(1))
                Assert.EndsWith(" - Sale)", Listed(0))
                ' The payment lands on submission 3, which identifies the double-clicked row.
                Assert.Equal(5D, cProject.SubByID(3).Payment)
            End Sub)
    End Sub

    ''' <summary>
    ''' The by-market list is driven by the first three frmSubList answers. The by-work list gets
    ''' its own answer, queued after the first menu call returns.
    ''' </summary>
    <Fact>
    Sub ListByMarketAndByWorkSortEditAndEditOnDoubleClick()
        Run(Sub()
                OpenProject(Sample())
                Dim Listed() As String = Nothing, Sorted() As String = Nothing, ByWork() As String = Nothing
                Dim DoubleClicked As String = "", Edited As String = ""
                Answer(Of frmSubList)(Sub(L)
                                          ' Index 1 selects the second market in the title combo,
                                          ' which fills the list with that market's submissions.
                                          L.cmbTitle.SelectedIndex = 1
                                          Listed = Rows(L.ListView1, 1)
                                          ' Clicking column 0 reverses the two rows, as the Listed
                                          ' and Sorted checks show.
                                          Raise(L.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                                          Sorted = Rows(L.ListView1, 1)
                                          DoubleClickRow(L.ListView1, "2026-02-01")
                                      End Sub)
                Answer(Of frmSubEntry)(Sub(S)
                                           DoubleClicked = S.cmbWorkTitle.Text
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Answer(Of frmSubList)(Sub(L)
                                          ' cmdEdit works on FocusedItem, so focus alone picks the
                                          ' row. After the sort, row 0 is the other work.
                                          L.ListView1.FocusedItem = L.ListView1.Items(0)
                                          L.cmdEdit.PerformClick()
                                      End Sub)
                Answer(Of frmSubEntry)(Sub(S)
                                           Edited = S.cmbWorkTitle.Text
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Answer(Of frmSubList)(Sub(L) L.cmdExit.PerformClick())
                Main.mnuViewSubByMarket_Click(Nothing, Nothing)
                Answer(Of frmSubList)(Sub(L)
                                          ' In the by-work list, column 1 holds market titles
                                          ' rather than work titles.
                                          ByWork = Rows(L.ListView1, 1)
                                          L.cmdExit.PerformClick()
                                      End Sub)
                Main.mnuViewSub_Click(Nothing, Nothing)
                Assert.Equal({"Glass Harbour", "The Long Night"}, Listed)
                Assert.Equal({"The Long Night", "Glass Harbour"}, Sorted)
                Assert.Equal("Glass Harbour", DoubleClicked)
                Assert.Equal("The Long Night", Edited)
                Assert.Equal({"Aurora Magazine", "Blue Pencil Review"}, ByWork)
            End Sub)
    End Sub

    <Fact>
    Sub DeleteASubmissionFromTheByMarketList()
        Run(Sub()
                OpenProject(Sample())
                Dim Status As String = ""
                Answer(Of frmSubList)(Sub(L)
                                          ' The row is found by its first-column date text and
                                          ' focused, because cmdDelete works on the focused row.
                                          L.ListView1.FocusedItem = L.ListView1.Items.Cast(Of ListViewItem).First(Function(I) I.Text = "2025-05-01")
                                          L.cmdDelete.PerformClick()
                                      End Sub)
                AnswerMessage("OK")
                Answer(Of frmSubList)(Sub(L)
                                          Status = L.lblStatus.Text
                                          L.cmdExit.PerformClick()
                                      End Sub)
                Main.mnuDeleteSub_Click(Nothing, Nothing)
                Assert.Equal({"Are you sure you wish to delete this submission?"}, Messages)
                Assert.Null(cProject.SubByID(4))
                ' The status label is recounted after the delete, from 4 submissions to 3.
                Assert.Equal("Total subs: 3", Status)
            End Sub)
    End Sub
End Class
