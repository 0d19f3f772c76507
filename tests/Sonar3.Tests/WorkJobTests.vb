Imports Sonar3

''' <summary>
''' Works > Add, List and Delete, and the work dialog.
''' </summary>
Public Class WorkJobTests

    <Fact>
    Sub AddRefusesAnEmptyTitleThenAddsTheWork()
        ' Run executes the body on the UI thread, and the ticker matches queued answers, in order,
        ' against whichever form is on top. So every answer must be queued before the menu call,
        ' which blocks on the first dialog.
        Run(Sub()
                OpenProject(Sample())
                ' Saving with a genre but no title raises the refusal message. The dialog stays
                ' open, so the next frmWork answer fills in the same window.
                Answer(Of frmWork)(Sub(W)
                                       W.txtGenre.Text = "Fantasy"
                                       W.cmdSave.PerformClick()
                                   End Sub)
                ' Closes the "You must enter a title!" box, which the ticker also records in
                ' Messages.
                AnswerMessage()
                Answer(Of frmWork)(Sub(W)
                                       W.txtTitle.Text = "Bright Water"
                                       W.txtWords.Text = "1200"
                                       W.cmdSave.PerformClick()
                                       ' The second save must update the work just added rather
                                       ' than add another. The four sample works plus one give the
                                       ' count of 5 checked below.
                                       W.txtWords.Text = "1250"
                                       W.cmdSave.PerformClick()
                                       W.cmdExit.PerformClick()
                                   End Sub)
                ' Blocks until every queued dialog has been answered and closed. Run then fails if
                ' any answer was left unused.
                Main.mnuAddWork_Click(Nothing, Nothing)
                Assert.Equal({"You must enter a title!"}, Messages)
                Dim Work As LibSonar.clsWork = cProject.WorkByID(5)
                ' The genre typed before the refused save survives, and Words holds the second
                ' save's value.
                Assert.Equal({"Bright Water", "1250", "Fantasy"}, {Work.Title, Work.Words, Work.Genre})
                Assert.Equal(5, cProject.WorkCount)
                Assert.Contains("Bright Water", Rows(Main.ListView1))
            End Sub)
    End Sub

    <Fact>
    Sub ListShowsEveryWorkAndDoubleClickEditsOne()
        Run(Sub()
                OpenProject(Sample())
                Dim Listed() As String = Nothing, Stats() As String = Nothing, Subs() As String = Nothing, InView As Boolean
                ' The picker is on top first. Double-clicking a row opens the work dialog over it,
                ' so the frmWork answer is used next and the picker's close answer after that.
                Answer(Of frmPickItem)(Sub(P)
                                           Listed = Rows(P.ListView1)
                                           DoubleClickRow(P.ListView1, "The Long Night")
                                       End Sub)
                Answer(Of frmWork)(Sub(W)
                                       Stats = {W.lblEarnings.Text, W.lblSoldTimes.Text, W.lblSubbed.Text}
                                       ' The stats frame must lie wholly within the first tab and
                                       ' the add button within the info frame, so neither is
                                       ' clipped.
                                       InView = W.TabPage1.ClientRectangle.Contains(W.FrameStats.Bounds) AndAlso W.FrameInfo.ClientRectangle.Contains(W.cmdAddSub.Bounds)
                                       Subs = Rows(W.ListView1, 1)
                                       W.txtComments.Text = "Rewrite the ending"
                                       W.cmdSave.PerformClick()
                                       W.cmdExit.PerformClick()
                                   End Sub)
                ' Once the work dialog exits, the picker is on top again; closing it lets
                ' mnuEditWork_Click return.
                Answer(Of frmPickItem)(Sub(P) P.cmdClose.PerformClick())
                Main.mnuEditWork_Click(Nothing, Nothing)
                Assert.Equal({"The Long Night", "Glass Harbour", "Old Bones", "Quiet Hours"}, Listed)
                Assert.Equal({"Income: 65.00", "Sold: once", "Subbed: 2 times"}, Stats)
                Assert.True(InView)
                Assert.Equal({"$ Sold  to Aurora Magazine (25.00)", "> Sent to Blue Pencil Review"}, Subs)
                ' "The Long Night" is work 1, so its comment shows the double-clicked row opened
                ' that work.
                Assert.Equal("Rewrite the ending", cProject.WorkByID(1).Comments)
            End Sub)
    End Sub

    <Fact>
    Sub WorkDialogAddsAndDeletesSubmissions()
        Run(Sub()
                OpenProject(Sample())
                Dim Subs() As String = Nothing
                ' EditWork, called on a fresh frmWork below, shows the dialog for work 4; this
                ' first answer opens the submission entry over it.
                Answer(Of frmWork)(Sub(W) W.cmdAddSub.PerformClick())
                Answer(Of frmSubEntry)(Sub(S)
                                           ' Saving the entry with its defaults adds one
                                           ' submission, the only row seen in the next answer.
                                           S.cmdSave.PerformClick()
                                           S.cmdExit.PerformClick()
                                       End Sub)
                Answer(Of frmWork)(Sub(W)
                                       Subs = Rows(W.ListView1, 1)
                                       W.ListView1.Items(0).Selected = True
                                       W.cmdDelSub.PerformClick()
                                   End Sub)
                ' Confirms the deletion; the last frmWork answer then closes the dialog so
                ' EditWork returns.
                AnswerMessage("Yes")
                Answer(Of frmWork)(Sub(W) W.cmdExit.PerformClick())
                Dim fm As New frmWork
                fm.EditWork(4)
                Assert.Equal({"> Sent to Aurora Magazine"}, Subs)
                ' One row after the add means work 4 had no submissions before, so none remaining
                ' shows the added one was deleted.
                Assert.Empty(cProject.Subs.Where(Function(S) S.WorkID = 4))
            End Sub)
    End Sub

    <Fact>
    Sub ThumbnailIsCopiedToImagesAndTheFileOpens()
        Run(Sub()
                Dim Proj As String = OpenProject(Sample())
                Dim Picture As String = NewFile(".png")
                ' A 1600 by 1200 picture whose lower right quarter, from (800, 600) on, is red and
                ' the rest white.
                Using Bmp As New Drawing.Bitmap(1600, 1200), G As Drawing.Graphics = Drawing.Graphics.FromImage(Bmp)
                    G.Clear(Drawing.Color.White)
                    G.FillRectangle(Drawing.Brushes.Red, 800, 600, 800, 600)
                    Bmp.Save(Picture, Drawing.Imaging.ImageFormat.Png)
                End Using
                Answer(Of frmWork)(Sub(W)
                                       W.TabControl1.SelectedTab = W.TabPage4
                                       ' The chooser shows the file dialog that AnswerFile answers
                                       ' next with the new picture.
                                       W.cmdChoosePic.PerformClick()
                                   End Sub)
                AnswerFile(Picture)
                Dim Corner As Drawing.Color
                Answer(Of frmWork)(Sub(W)
                                       ' A large picture is drawn whole in the box: its lower right quarter is red.
                                       Using Shot As New Drawing.Bitmap(W.picThumbnail.Width, W.picThumbnail.Height)
                                           W.picThumbnail.DrawToBitmap(Shot, New Drawing.Rectangle(Drawing.Point.Empty, Shot.Size))
                                           ' Three quarters across and down the box maps, when the
                                           ' picture is scaled whole, to about (1200, 900) in the
                                           ' picture, inside the red quarter.
                                           Corner = Shot.GetPixel(Shot.Width * 3 \ 4, Shot.Height * 3 \ 4)
                                       End Using
                                       W.TabControl1.SelectedTab = W.TabPage3
                                       W.txtFilename.Text = Proj
                                       ' The existing file goes to the desktop opener; the missing
                                       ' one instead shows "File not found", answered by the
                                       ' AnswerMessage below.
                                       W.cmdOpenFile.PerformClick()
                                       W.txtFilename.Text = Proj & ".missing"
                                       W.cmdOpenFile.PerformClick()
                                   End Sub)
                AnswerMessage()
                Answer(Of frmWork)(Sub(W)
                                       W.cmdSave.PerformClick()
                                       W.cmdExit.PerformClick()
                                   End Sub)
                Dim fm As New frmWork
                fm.EditWork(2)
                ' The picture should be copied into an Images folder beside the project file,
                ' keeping its name, with the work pointing at the copy.
                Dim Copy As String = Path.Combine(Path.GetDirectoryName(Proj), "Images", Path.GetFileName(Picture))
                Assert.True(File.Exists(Copy))
                Assert.Equal(Copy, cProject.WorkByID(2).ImageFile)
                Assert.Equal(Drawing.Color.Red.ToArgb(), Corner.ToArgb())
                ' Opened waits for the opener script, which runs on its own; a single entry shows
                ' the missing file was never passed on.
                Assert.Equal({Proj}, Opened())
                Assert.Equal({"File not found"}, Messages)
            End Sub)
    End Sub

    <Fact>
    Sub DeleteRemovesThePickedWorkAndItsSubmissions()
        Run(Sub()
                OpenProject(Sample())
                Answer(Of frmPickItem)(Sub(P)
                                           ' The first row is the first work listed, "The Long
                                           ' Night", which is work 1.
                                           P.ListView1.Items(0).Selected = True
                                           P.cmdSelect.PerformClick()
                                       End Sub)
                ' The first OK answers the delete confirmation and the second the "Work deleted"
                ' notice; both texts are recorded in order.
                AnswerMessage("OK")
                AnswerMessage("OK")
                Main.mnuDeleteWork_Click(Nothing, Nothing)
                Assert.Equal({"Are you sure you wish to delete this work?" & vbCr & "(All submissions for the work will go as well)", "Work deleted"}, Messages)
                Assert.Null(cProject.WorkByID(1))
                Assert.Empty(cProject.Subs.Where(Function(S) S.WorkID = 1))
                Assert.DoesNotContain("The Long Night", Rows(Main.ListView1))
            End Sub)
    End Sub
End Class
