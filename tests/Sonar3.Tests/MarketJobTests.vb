Imports Sonar3

''' <summary>
''' Markets > Add, List and Delete, and the market dialog.
''' </summary>
Public Class MarketJobTests

    ''' <summary>
    ''' Drives one add session through two frmMarket answers. The first saves with only the editor
    ''' filled, so the title check fires and the queued message answer dismisses it. The second
    ''' fills the title and four address lines, saves, changes the phone and saves again.
    ''' </summary>
    <Fact>
    Sub AddRefusesAnEmptyTitleThenKeepsTheAddressInOrder()
        Run(Sub()
                OpenProject(Sample())
                Answer(Of frmMarket)(Sub(M)
                                         M.txtEditor.Text = "Cy Hale"
                                         M.cmdSave.PerformClick()
                                     End Sub)
                AnswerMessage()
                Answer(Of frmMarket)(Sub(M)
                                         M.txtTitle.Text = "Cinder Press"
                                         M.txtAddress1.Text = "1 High St"
                                         M.txtAddress2.Text = "Leeds"
                                         M.txtAddress3.Text = "LS1 1AA"
                                         M.txtAddress4.Text = "UK"
                                         M.cmdSave.PerformClick()
                                         ' The second save in the same dialog must update the
                                         ' market just added rather than add another. The checks
                                         ' that market 3 holds the new phone and market 4 does not
                                         ' exist prove this.
                                         M.txtPhone.Text = "555 0100"
                                         M.cmdSave.PerformClick()
                                         M.cmdExit.PerformClick()
                                     End Sub)
                Main.mnuAddMarket_Click(Nothing, Nothing)
                Assert.Equal({"You must enter a title!"}, Messages)
                ' The new market is expected to take ID 3, the next one after the sample's
                ' markets.
                Dim Added As LibSonar.clsMarket = cProject.MarketByID(3)
                Assert.Equal({"Cinder Press", "Cy Hale"}, {Added.Title, Added.Editor})
                ' Address is indexed from 1, so Range(1, 4) yields indexes 1 to 4 in the same
                ' order as txtAddress1 to txtAddress4.
                Assert.Equal({"1 High St", "Leeds", "LS1 1AA", "UK"}, Enumerable.Range(1, 4).Select(Function(I) Added.Address(I)))
                Assert.Equal("555 0100", Added.Phone)
                Assert.Null(cProject.MarketByID(4))
            End Sub)
    End Sub

    ''' <summary>
    ''' Opens market 1 from the picker and presses each button that hands data out: web, email,
    ''' clipboard and label. It then opens a submission from the market's own list, returns to the
    ''' market dialog and saves a phone change there.
    ''' </summary>
    <Fact>
    Sub ListEditsAMarketWithItsSubmissionsLinksClipboardAndLabel()
        Run(Sub()
                Dim P As LibSonar.clsProject = Sample()
                ' Numbered address lines are set before the project opens, so the boxes, the
                ' clipboard text and the label file can each be checked line by line.
                For I As Integer = 1 To 4
                    P.MarketByID(1).Address(I) = "Line " & I
                Next
                OpenProject(P)
                Dim Boxes() As String = Nothing, Subs() As String = Nothing, Clip As String = "", Shown As Integer
                ' The picker row is matched by its text, which is the market title followed by the
                ' editor in parentheses.
                Answer(Of frmPickItem)(Sub(L) DoubleClickRow(L.ListView1, "Aurora Magazine (Ann Reed)"))
                Answer(Of frmMarket)(Sub(M)
                                         Boxes = {M.txtAddress1.Text, M.txtAddress2.Text, M.txtAddress3.Text, M.txtAddress4.Text}
                                         Subs = Rows(M.ListView1, 1)
                                         M.cmdBrowse.PerformClick()
                                         M.cmdEmail.PerformClick()
                                         M.TabControl1.SelectedTab = M.TabPage2
                                         M.cmdClip.PerformClick()
                                         Clip = Clipboard.GetText()
                                         M.cmdLabel.PerformClick()
                                         ' Double-clicking a submission row by its date opens
                                         ' frmSubEntry. The frmMarket answer after it shows that
                                         ' the market dialog is still in use once that entry form
                                         ' closes.
                                         DoubleClickRow(M.ListView1, "2025-06-01")
                                     End Sub)
                Answer(Of frmSubEntry)(Sub(S)
                                           ' Maps the shown work title back to an ID; the
                                           ' double-clicked row must belong to work 3.
                                           Shown = cProject.WorkIDByTitle(S.cmbWorkTitle.Text)
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Answer(Of frmMarket)(Sub(M)
                                         M.txtPhone.Text = "555 0100"
                                         M.cmdSave.PerformClick()
                                         M.cmdExit.PerformClick()
                                     End Sub)
                Answer(Of frmPickItem)(Sub(L) L.cmdClose.PerformClick())
                Main.mnuViewMarket_Click(Nothing, Nothing)
                Assert.Equal({"Line 1", "Line 2", "Line 3", "Line 4"}, Boxes)
                Assert.Equal(2, Subs.Length)
                Assert.StartsWith("$ Bought 'The Long Night' on ", Subs(1))
                Assert.StartsWith("< Returned 'Old Bones' on ", Subs(0))
                Assert.Equal(3, Shown)
                ' The clipboard holds only the title and the four address lines joined by CRLF.
                ' The label file adds the editor as its own first line.
                Assert.Equal("Aurora Magazine" & vbCrLf & "Line 1" & vbCrLf & "Line 2" & vbCrLf & "Line 3" & vbCrLf & "Line 4", Clip)
                Dim Label As String = Path.Combine(Path.GetTempPath(), "MailingLabel.txt")
                Assert.Equal({"Ann Reed", "Aurora Magazine", "Line 1", "Line 2", "Line 3", "Line 4"}, File.ReadAllLines(Label))
                ' The expected three targets are put in ordinal order before they are compared
                ' with what was opened.
                Assert.Equal({"http://aurora.example", "mailto:ed@aurora.example", Label}.OrderBy(Function(S) S, StringComparer.Ordinal), Opened(3))
                Assert.Equal("555 0100", cProject.MarketByID(1).Phone)
            End Sub)
    End Sub

    ''' <summary>
    ''' Picks the second picker row and answers Yes to the cascade warning. Market 2 and every
    ''' submission to it must then be gone.
    ''' </summary>
    <Fact>
    Sub DeleteRemovesThePickedMarketAndItsSubmissions()
        Run(Sub()
                OpenProject(Sample())
                Answer(Of frmPickItem)(Sub(L)
                                           L.ListView1.Items(1).Selected = True
                                           L.cmdSelect.PerformClick()
                                       End Sub)
                AnswerMessage("Yes")
                Main.mnuDeleteMarket_Click(Nothing, Nothing)
                Assert.Equal({"WARNING! This will delete all submissions to this market as well.  Are you sure?"}, Messages)
                Assert.Null(cProject.MarketByID(2))
                ' Submissions 2 and 3 belonged to market 2, so only 1 and 4 remain.
                Assert.Equal({1, 4}, cProject.Subs.Select(Function(S) S.IDCode))
            End Sub)
    End Sub
End Class
