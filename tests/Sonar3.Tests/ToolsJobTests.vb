Imports LibSonar
Imports LibSpacejockWin.Globals
Imports Sonar3

''' <summary>
''' Tools: CSV import, Sonar2 conversion, updates; Help: about, registration, manual and links.
''' </summary>
Public Class ToolsJobTests

    ''' <summary>
    ''' Imports two lines that each name one unknown item. The missing work or market is created and
    ''' the project file is rewritten. A second file with unrecognised headings is then refused and
    ''' shows the same help text as the about-import menu.
    ''' </summary>
    <Fact>
    Sub ImportCreatesMissingWorksAndMarketsAndExplainsTheHeadings()
        Run(Sub()
                Dim Proj As String = OpenProject(Sample())
                Dim Csv As String = NewFile(".csv")
                ' The headings have spaces after their commas and the lines end in LF only, so
                ' both must be tolerated for this file to import.
                File.WriteAllText(Csv, "MarketTitle, StoryTitle, DateSent" & vbLf & "Aurora Magazine,New Story,2026-04-01" & vbLf & "Fresh Market,The Long Night,2026-04-02" & vbLf)
                AnswerFile(Csv)
                AnswerMessage()
                Main.mnuImport_Click(Nothing, Nothing)
                Assert.Equal({"2 submissions imported successfully"}, Messages)
                ' Row 1 keeps market 1 and gets new work 5. Row 2 gets new market 3 and keeps work
                ' 1.
                Assert.Equal({1, 5}, {cProject.SubByID(5).MarketID, cProject.SubByID(5).WorkID})
                Assert.Equal({3, 1}, {cProject.SubByID(6).MarketID, cProject.SubByID(6).WorkID})
                Assert.Equal(#4/2/2026#, cProject.SubByID(6).DateSent)
                Assert.Contains("Fresh Market", File.ReadAllText(Proj))
                Assert.Contains("New Story", Rows(Main.ListView1))
                ' None of these headings is recognised, so ImportSubs returns False and must not
                ' create the work named on the line.
                File.WriteAllText(Csv, "Market,Story,Sent" & vbCrLf & "Aurora Magazine,Other Story,2026-04-01" & vbCrLf)
                AnswerMessage()
                Assert.False(ImportSubs(Csv))
                AnswerMessage()
                Main.mnuAboutImport_Click(Nothing, Nothing)
                ' Three messages in total: the success note, the help text from the failed import
                ' and the same text from the about menu.
                Assert.Equal(3, Messages.Count)
                Assert.StartsWith("Your data file must be comma delimited.", Messages(1))
                Assert.Equal(Messages(1), Messages(2))
                Assert.Equal(-1, cProject.WorkIDByTitle("Other Story"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Headings arrive in a different order with mixed case and stray spaces. The rows are cut
    ''' short to different lengths, and a blank line ends the file. The test checks which fields
    ''' survive and what goes to the log.
    ''' </summary>
    <Fact>
    Sub ImportReadsHeadingAliasesLogsShortLinesAndFallsBackForDates()
        Run(Sub()
                OpenProject(New clsProject)
                Dim Csv As String = NewFile(".csv")
                ' Row 2 has five fields, row 3 has two, row 4 has seven with an empty last field,
                ' and a blank line follows.
                File.WriteAllText(Csv, "SubComment,WorkTitle,MarketTitle,DateSent,DateBack,SALE , WorkComment" & vbCrLf &
                                  "took a month,Alpha,Aurora,2026-01-05,2026-02-05,Y,first draft" & vbCrLf &
                                  ",Beta,Blue,soon,2026-03-03" & vbCrLf &
                                  ",Delta" & vbCrLf &
                                  ",Gamma,Aurora,unknown,never,N," & vbCrLf & vbCrLf)
                AnswerMessage()
                Assert.True(ImportSubs(Csv))
                ' Three rows import; the row with only two fields is rejected and counts as the
                ' error.
                Assert.Equal({"3 submissions imported, with errors. Please view the log file for details."}, Messages)
                Dim A As clsSub = cProject.SubByID(1), B As clsSub = cProject.SubByID(2), C As clsSub = cProject.SubByID(3)
                Assert.Equal({#1/5/2026#, #2/5/2026#}, {A.DateSent, A.Dateback})
                Assert.True(A.Sale)
                Assert.Equal({"took a month", "first draft"}, {A.Comments, cProject.WorkByID(1).Comments})
                ' The sent value is not a date, so the reply date is used for both fields.
                Assert.Equal({#3/3/2026#, #3/3/2026#}, {B.DateSent, B.Dateback})
                Assert.False(B.Sale)
                ' With neither date readable, the sent date falls back to Today and Dateback stays
                ' at or before OA date zero.
                Assert.Equal(Today, C.DateSent)
                Assert.True(C.Dateback <= Date.FromOADate(0))
                ' Markets are created as 1 and 2 in order of first appearance, and the last row
                ' reuses market 1 by title.
                Assert.Equal({1, 2, 1}, {A.MarketID, B.MarketID, C.MarketID})
                Assert.Equal({Path.Combine(DataFolder, "log.txt")}, Opened())
                Dim Log As String = File.ReadAllText(Path.Combine(DataFolder, "log.txt"))
                ' Each log entry is the raw line followed by the reason. A short line loses only
                ' the fields it lacks and is still added.
                Assert.Contains(",Beta,Blue,soon,2026-03-03 doesn't have enough fields on the line. Sale/no sale skipped.", Log)
                Assert.Contains(",Beta,Blue,soon,2026-03-03 doesn't have enough fields on the line. Work comment skipped.", Log)
                Assert.Contains(",Delta doesn't have enough fields on the line. Submission NOT added.", Log)
                Assert.Equal(-1, cProject.WorkIDByTitle("Delta"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Returns Length bytes holding each character's code, with the unused tail left zero. CByte
    ''' overflows for codes above 255, and CopyTo throws when the text is longer than Length.
    ''' </summary>
    Private Shared Function Fixed(ByVal Text As String, ByVal Length As Integer) As Byte()
        Dim Bytes(Length - 1) As Byte
        Text.Select(Function(Ch) CByte(AscW(Ch))).ToArray().CopyTo(Bytes, 0)
        Return Bytes
    End Function

    ''' <summary>
    ''' Writes three fixed-record binary files with FilePut, plus per-ID text files for guidelines
    ''' and comments. It then converts them into a new project file and checks every field read
    ''' back.
    ''' </summary>
    <Fact>
    Sub ConvertSonar2ReadsTheThreeDatFilesWithGuidelinesAndComments()
        Dim Folder As String = Path.Combine(Root, "Sonar2-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "Guidelines"))
        Directory.CreateDirectory(Path.Combine(Folder, "SubComments"))
        ' Named by market ID, so this text becomes market 3's guidelines.
        File.WriteAllText(Path.Combine(Folder, "Guidelines", "GL3.txt"), "Up to 5000 words")
        File.WriteAllText(Path.Combine(Folder, "SubComments", "SUB9.txt"), "Loved it")
        ' Submission 11 keeps the comment from its own record. Submission 9's record holds only
        ' "-", and the check shows it takes this file's text instead.
        File.WriteAllText(Path.Combine(Folder, "SubComments", "SUB11.txt"), "not used")
        Dim F As Integer = FreeFile()
        FileOpen(F, Path.Combine(Folder, "markets.dat"), OpenMode.Binary)
        For Each M In {New With {.ID = 3, .Title = "Aurora Magazine"}, New With {.ID = 7, .Title = "Blue Pencil Review"}}
            ' Seek positions are 1-based. A market record is 914 bytes: 2 + 4 + 40 + 60 + 60 +
            ' 6×60 + 80 + 200 + 8 + 100. The second record therefore starts at 915.
            Seek(F, If(M.ID = 3, 1, 915))
            FilePut(F, True)
            FilePut(F, M.ID)
            ' The editor is padded with trailing spaces, which the check on the converted market
            ' expects to be trimmed.
            FilePut(F, Fixed("Ann Reed   ", 40))
            FilePut(F, Fixed("ed@aurora.example", 60))
            FilePut(F, Fixed(M.Title, 60))
            For Each Field As String In {"555 0100", "555 0101", "1 High St", "Leeds", "LS1 1AA", "UK"}
                FilePut(F, Fixed(Field, 60))
            Next
            FilePut(F, Fixed("aurora.example", 80))
            FilePut(F, Fixed("Pays on acceptance", 200))
            FilePut(F, #1/2/2020#)
            FilePut(F, Fixed("", 100))
        Next
        FileClose(F)
        FileOpen(F, Path.Combine(Folder, "stories.dat"), OpenMode.Binary)
        For Each W In {New With {.ID = 5, .Title = "The Long Night", .Text = "Horror", .Trunked = False}, New With {.ID = 6, .Title = "Old Bones", .Text = "-", .Trunked = True}}
            ' A story record is 548 bytes: 2 + 4 + 80 + 200 + 120 + 20 + 20 + 2 + 100. The second
            ' record starts at 549.
            Seek(F, If(W.ID = 5, 1, 549))
            FilePut(F, True)
            FilePut(F, W.ID)
            FilePut(F, Fixed(W.Title, 80))
            FilePut(F, Fixed(W.Text, 200))
            FilePut(F, Fixed(W.Text, 120))
            FilePut(F, Fixed(W.Text, 20))
            ' The trunked work uses "-" in every text field; the checks expect each of them to
            ' come out as an empty string.
            FilePut(F, Fixed(If(W.Trunked, "-", "4500"), 20))
            FilePut(F, W.Trunked)
            FilePut(F, Fixed("", 100))
        Next
        FileClose(F)
        FileOpen(F, Path.Combine(Folder, "subs.dat"), OpenMode.Binary)
        For Each S In {New With {.ID = 9, .Work = 5, .Market = 3, .Comment = "-", .Back = #2/1/2019#, .Sale = True, .Pay = 25D},
                       New With {.ID = 11, .Work = 6, .Market = 7, .Comment = "Form rejection", .Back = Date.FromOADate(0), .Sale = False, .Pay = 0D}}
            Seek(F, If(S.ID = 9, 1, 335))
            FilePut(F, True)
            FilePut(F, S.ID)
            FilePut(F, S.Work)
            FilePut(F, S.Market)
            FilePut(F, Fixed(S.Comment, 200))
            FilePut(F, #1/10/2019#)
            FilePut(F, S.Back)
            FilePut(F, S.Sale)
            ' Sale is written into two consecutive Boolean slots; the check expects both Sale and
            ' Published to be True.
            FilePut(F, S.Sale)
            FilePut(F, S.Pay)
            ' Seek(F) minus the record start is the number of bytes written so far. Padding with
            ' the rest keeps every submission record at 334 bytes, so the second one starts at
            ' 335.
            FilePut(F, Fixed("", 334 - CInt(Seek(F) - If(S.ID = 9, 1, 335))))
        Next
        FileClose(F)
        Run(Sub()
                ' The open project is closed first. One message is answered, then two file dialogs
                ' in turn: the source subs.dat, then the project file to create.
                Main.mnuCloseFile_Click(Nothing, Nothing)
                Dim Proj As String = NewFile(".sonar3")
                AnswerMessage()
                AnswerFile(Path.Combine(Folder, "subs.dat"))
                AnswerFile(Proj)
                Main.mnuImportSonar2_Click(Nothing, Nothing)
                Assert.Equal(Proj, Main.CurrentFile)
                ' The written file must load back as a project from its XML.
                Assert.True(New clsProject().CreateFromXML(File.ReadAllText(Proj)))
                Dim M As clsMarket = cProject.MarketByID(3)
                Assert.Equal({"Aurora Magazine", "Ann Reed", "ed@aurora.example", "555 0100", "555 0101", "aurora.example", "Pays on acceptance", "Up to 5000 words"},
                             {M.Title, M.Editor, M.Email, M.Phone, M.Fax, M.URL, M.Comments, M.Guidelines})
                Assert.Equal({"1 High St", "Leeds", "LS1 1AA", "UK"}, Enumerable.Range(1, 4).Select(Function(I) M.Address(I)))
                Assert.Equal(#1/2/2020#, M.LastUpdated)
                Dim W As clsWork = cProject.WorkByID(5), Trunk As clsWork = cProject.WorkByID(6)
                Assert.Equal({"The Long Night", "Horror", "Horror", "Horror", "4500"}, {W.Title, W.Comments, W.Description, W.Genre, W.Words})
                Assert.Equal({"", "", "", ""}, {Trunk.Comments, Trunk.Description, Trunk.Genre, Trunk.Words})
                Assert.True(Trunk.Trunked)
                Dim S9 As clsSub = cProject.SubByID(9), S11 As clsSub = cProject.SubByID(11)
                Assert.Equal({5, 3, 6, 7}, {S9.WorkID, S9.MarketID, S11.WorkID, S11.MarketID})
                Assert.Equal({"Loved it", "Form rejection"}, {S9.Comments, S11.Comments})
                Assert.Equal({#1/10/2019#, #2/1/2019#}, {S9.DateSent, S9.Dateback})
                Assert.Equal({True, True}, {S9.Sale, S9.Published})
                Assert.Equal(25D, S9.Payment)
                ' The main list sorts by work title. The work with no reply shows a ">" sent
                ' status.
                Assert.Equal({"Old Bones", "The Long Night"}, Rows(Main.ListView1))
                Assert.StartsWith("> Sent to Blue Pencil Review", Main.ListView1.Items(0).SubItems(2).Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' With the last-check setting cleared, a timer tick runs the update check. The status button
    ''' opens the updater, whose Download saves the installer and stores its path in the private
    ''' RunOnExit field read here by reflection.
    ''' </summary>
    <Fact>
    Sub CheckForUpdateReportsOffersTheDownloadAndKeepsItForExit()
        Run(Sub()
                cSettings.sSet("LastUpdateCheck", "")
                Raise(Main.TimerUpdate, "OnTick", EventArgs.Empty)
                Assert.EndsWith(" 3.1.0 is available. Click here for details.", Main.tsbStatus.Text)
                Dim Details As String = ""
                Answer(Of LibSpacejockWin.frmUpdater)(Sub(U)
                                                          Details = Descendants(U).OfType(Of TextBox).First().Text
                                                          ClickButton(U, "Download")
                                                      End Sub)
                Main.tsbStatus.PerformClick()
                Assert.Contains("The main list remembers its sort column.", Details)
                Dim Installer As String = Path.Combine(DataFolder, "Sonar3Upd.exe")
                ' The downloaded installer must match the stub file byte for byte as text.
                Assert.Equal(File.ReadAllText(Path.Combine(RepoFolder("stubs/update-site"), "Sonar3Upd.exe")), File.ReadAllText(Installer))
                Assert.Equal(Installer, Main.GetType().GetField("RunOnExit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main))
                Answer(Of LibSpacejockWin.frmUpdater)(Sub(U) ClickButton(U, "Close"))
                Main.CheckForBetaUpdateToolStripMenuItem.PerformClick()
                Assert.EndsWith(" 3.2.0 is available. Click here for details.", Main.tsbStatus.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' About opens without blocking, so it is found in OpenForms, checked as visible and closed by
    ''' hand. The name and serial entered are saved to settings even though Registered stays False.
    ''' </summary>
    <Fact>
    Sub AboutShowsAndRegistrationIsStoredButTheLicenceRefusesIt()
        Run(Sub()
                Main.cmdAbout_Click(Nothing, Nothing)
                Dim About As LibSpacejockWin.frmAbout = Application.OpenForms.OfType(Of LibSpacejockWin.frmAbout).Single()
                Assert.True(About.Visible)
                About.Close()
                Answer(Of LibSpacejockWin.frmReg)(Sub(R)
                                                      R.txtName.Text = "Jo Writer"
                                                      R.txtSerial.Text = "SNR3-1234-5678"
                                                      ClickButton(R, "OK")
                                                  End Sub)
                Main.RegisterToolStripMenuItem.PerformClick()
                Assert.Equal({"Jo Writer", "SNR3-1234-5678"}, {cSettings.sGet("RegName", ""), cSettings.sGet("RegSer", "")})
                Assert.False(Registered)
                ' The window title still reports an unregistered copy after the serial is stored.
                Assert.EndsWith(" (Unregistered Version)", Main.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Fires the manual menu and four web-link menus. Exactly five targets must be opened: the
    ''' local help index first, then the four web pages in ordinal order.
    ''' </summary>
    <Fact>
    Sub ManualAndWebLinksOpenThroughTheDesktop()
        Run(Sub()
                AnswerMessage()
                Main.mnuHelpHelp_Click(Nothing, Nothing)
                Main.mnuSonarPage_Click(Nothing, Nothing)
                Main.mnuSpacejock_Click(Nothing, Nothing)
                Main.mnuWritingArticles_Click(Nothing, Nothing)
                Main.HowToWriteANovelBySimonLordeliaToolStripMenuItem.PerformClick()
                Dim Links() As String = Opened(5)
                ' The articles link carries the application version as a suffix.
                Assert.Equal({"http://www.quillworks.example", "http://www.quillworks.example/Articles.html?Sonar" & LibSpacejockWin.App.App.Version(),
                              "http://www.quillworks.example/HowToWriteANovel.html", "http://www.quillworks.example/Sonar3.html"}, Links.Skip(1))
                Assert.Equal(Path.Combine(LibSpacejockWin.App.App.Path, "help", "index.htm"), Links(0))
                ' The help index must also exist next to the assembly that holds frmMain.
                Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "help", "index.htm")))
            End Sub)
    End Sub
End Class
