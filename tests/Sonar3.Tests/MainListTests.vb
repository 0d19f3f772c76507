Imports Sonar3

''' <summary>
''' The main list: its filters, rows, sorting, Find and the menus that need a project.
''' </summary>
Public Class MainListTests

    <Fact>
    Sub FilterSortAndDoubleClickEditTheWork()
        Run(Sub()
                OpenProject(Sample())
                ' Filter 2 shows works that are neither out nor trunked: Glass Harbour, which was
                ' returned, and Quiet Hours, which was never sent.
                Main.cmbFilter.SelectedIndex = 2
                Assert.Equal({"Glass Harbour", "Quiet Hours"}, Rows(Main.ListView1))
                ' The handler acts on the next frmWork shown. Ticking Trunk and saving drops Quiet
                ' Hours from this filter.
                Answer(Of frmWork)(Sub(W)
                                       Raise(W.chkTrunk, "OnClick", EventArgs.Empty)
                                       W.cmdSave.PerformClick()
                                       W.cmdExit.PerformClick()
                                   End Sub)
                DoubleClickRow(Main.ListView1, "Quiet Hours")
                Assert.Equal({"Glass Harbour"}, Rows(Main.ListView1))
                Main.cmbFilter.SelectedIndex = 0
                ' The first click on the title column sorts descending. The second click restores
                ' ascending order, and the rename check below depends on that order.
                Raise(Main.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal({"The Long Night", "Quiet Hours", "Old Bones", "Glass Harbour"}, Rows(Main.ListView1))
                Raise(Main.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                Dim Shown As String = ""
                Answer(Of frmWork)(Sub(W)
                                       Shown = W.txtTitle.Text
                                       W.txtTitle.Text = "Glass Harbour Lights"
                                       W.cmdSave.PerformClick()
                                       W.cmdExit.PerformClick()
                                   End Sub)
                DoubleClickRow(Main.ListView1, "Glass Harbour")
                ' The dialog for the double-clicked row shows that work's title, and the list
                ' shows the saved new title.
                Assert.Equal("Glass Harbour", Shown)
                Assert.Equal({"Glass Harbour Lights", "Old Bones", "Quiet Hours", "The Long Night"}, Rows(Main.ListView1))
            End Sub)
    End Sub

    <Fact>
    Sub EachFilterShowsItsWorksWithTheirLatestSubmission()
        Run(Sub()
                OpenProject(Sample())
                ' Each detail is cut to 30 characters so that only its fixed opening is compared.
                Dim Details = Function() Rows(Main.ListView1, 2).Select(Function(T) T.Substring(0, Math.Min(T.Length, 30))).ToArray()
                Assert.Equal({"< Returned by Blue Pencil Revi", "< Returned by Aurora Magazine ", "Work has never been submitted", "> Sent to Blue Pencil Review o"}, Details())
                ' Row 1 is Old Bones, whose details are marked as trunked.
                Assert.EndsWith(" (TRUNKED)", Main.ListView1.Items(1).SubItems(2).Text)
                ' The date column shows the return date for returned works, the send date for the
                ' work still out, and nothing for the work never sent.
                Assert.Equal({"2026-03-01", "2025-06-01", "", "2026-03-01"}, Rows(Main.ListView1, 1))
                Assert.Equal({"N", "N", "", "Y"}, Rows(Main.ListView1, 3))
                Assert.Equal({"N", "N", "", "Y"}, Rows(Main.ListView1, 4))
                ' The only income is The Long Night's 25 from its sale plus 40 promised by its
                ' open submission, which gives 65.00. Returned works show "-", and the unsent work
                ' shows nothing.
                Assert.Equal({"-", "-", "", "65.00"}, Rows(Main.ListView1, 5))
                Main.cmbFilter.SelectedIndex = 1
                Assert.Equal({"The Long Night"}, Rows(Main.ListView1))
                Main.cmbFilter.SelectedIndex = 3
                Assert.Equal({"The Long Night"}, Rows(Main.ListView1))
                Main.cmbFilter.SelectedIndex = 4
                Assert.Equal({"Old Bones"}, Rows(Main.ListView1))
                ' After Old Bones is deleted, the filter is switched away and back to rebuild the
                ' list. The list then shows the no-match text for Trunked.
                cProject.DeleteWorkByID(3)
                Main.cmbFilter.SelectedIndex = 0
                Main.cmbFilter.SelectedIndex = 4
                Assert.Equal("No works matching filter 'Trunked'", Main.ListView1.Items(0).SubItems(2).Text)
            End Sub)
    End Sub

    <Fact>
    Sub FindAndFindNextSelectTheNextTitleHoldingTheText()
        Run(Sub()
                OpenProject(Sample())
                Dim Selected = Function() Main.ListView1.SelectedItems(0).Text
                ' Ignoring case, "OU" matches Glass Harbour and Quiet Hours, and Find selects the
                ' first of them.
                AnswerInput("OU")
                Main.mnuFindWork_Click(Nothing, Nothing)
                Assert.Equal("Glass Harbour", Selected())
                ' Shift+F3, handled on key-up, moves to the other match. Find Next then wraps from
                ' Quiet Hours back to Glass Harbour.
                Raise(Main, "OnKeyUp", New KeyEventArgs(Keys.F3 Or Keys.Shift))
                Assert.Equal("Quiet Hours", Selected())
                Main.mnuFindNextWork_Click(Nothing, Nothing)
                Assert.Equal("Glass Harbour", Selected())
            End Sub)
    End Sub

    <Fact>
    Sub MenusAreDisabledUntilAProjectIsOpen()
        Run(Sub()
                ' Closing first ensures no project is loaded, whatever an earlier test left
                ' behind.
                Main.mnuCloseFile_Click(Nothing, Nothing)
                Dim Usable = Function(M As ToolStripMenuItem) As String()
                                 ' The drop-down show handler sets which items are enabled, so it
                                 ' is raised before Enabled is read.
                                 Raise(M, "OnDropDownShow", EventArgs.Empty)
                                 Return M.DropDownItems.OfType(Of ToolStripMenuItem).Where(Function(I) I.Enabled).Select(Function(I) I.Text).ToArray()
                             End Function
                Assert.Empty(Usable(Main.mnuWorks))
                Assert.Empty(Usable(Main.mnuSubs))
                Assert.Empty(Usable(Main.mnuMarkets))
                Assert.Equal({"New", "Open", "Convert Sonar2 Database", "Exit"}, Usable(Main.mnuFile))
                Assert.Equal({"About importing", "View Log File", "Open Settings Folder", "Check for Update", "Debug"}, Usable(Main.mnuUtil))
                OpenProject(Sample())
                For Each M As ToolStripMenuItem In {Main.mnuWorks, Main.mnuSubs, Main.mnuMarkets, Main.mnuFile, Main.mnuUtil}
                    ' With a project open, every item in each of the five menus is enabled.
                    Assert.Equal(M.DropDownItems.OfType(Of ToolStripMenuItem).Count(), Usable(M).Length)
                Next
            End Sub)
    End Sub
End Class
