Imports System.IO.Compression
Imports Sonar3

''' <summary>
''' The jobs of the start, the File menu, Exit and the data folder.
''' </summary>
Public Class FileJobTests

    ''' <summary>
    ''' The third column of the first row holds the text the list shows when it has no works to
    ''' show, such as "No database loaded" or "No works in database" followed by the file name.
    ''' </summary>
    Private Shared Function Placeholder() As String
        Return Main.ListView1.Items(0).SubItems(2).Text
    End Function

    <Fact>
    Sub StartOpensTheFileGivenThenTheMostRecentOne()
        ' Each test gets a fresh folder under Root, and ProgramProcess points XDG_CONFIG_HOME at
        ' it, so the program's settings, log and most-recent-file entry start empty and nothing
        ' leaks between tests.
        Dim Config As String = Path.Combine(Root, Guid.NewGuid().ToString("N"))
        Dim Proj As String = NewFile(".sonar3")
        File.WriteAllText(Proj, Sample().DataAsXML())
        Using P As New ProgramProcess(Config, Proj)
            Assert.True(P.WaitForWindow("Sonar3 - " & Path.GetFileNameWithoutExtension(Proj) & " (Unregistered Version)"))
            Assert.True(P.CloseWindow())
        End Using
        ' The first run has written its log into the Sonar3 folder under the test's own config
        ' folder.
        Assert.Contains(" startup", File.ReadAllText(Path.Combine(Config, "Sonar3", "log.txt")))
        ' This run gets no file argument, so it can find the project only through the
        ' MostRecentFile entry the first run saved. That entry survives because ProgramProcess
        ' leaves an existing ini untouched.
        Using P As New ProgramProcess(Config)
            Assert.True(P.WaitForWindow("Sonar3 - " & Path.GetFileNameWithoutExtension(Proj) & " (Unregistered Version)"))
            Assert.True(P.CloseWindow())
        End Using
    End Sub

    <Fact>
    Sub ClosingTheWindowSavesProjectSettingsAndLayout()
        Dim Config As String = Path.Combine(Root, Guid.NewGuid().ToString("N"))
        Dim Proj As String = NewFile(".sonar3")
        ' Stripping the double spaces saves a copy laid out differently from the program's own
        ' output. Equality after closing therefore proves that closing rewrote the file.
        File.WriteAllText(Proj, Sample().DataAsXML().Replace("  ", ""))
        Using P As New ProgramProcess(Config, Proj)
            Assert.True(P.WaitForWindow("Sonar3 - " & Path.GetFileNameWithoutExtension(Proj) & " (Unregistered Version)"))
            Assert.True(P.CloseWindow())
        End Using
        Assert.Equal(Sample().DataAsXML(), File.ReadAllText(Proj))
        Dim Ini As String = File.ReadAllText(Path.Combine(Config, "Sonar3", "Sonar3.ini"))
        Assert.Contains("MostRecentFile=" & Proj, Ini)
        Assert.Contains("WindowMain=", Ini)
        ' These are the main list's widths, one per column in column order, each followed by a
        ' comma.
        Assert.Contains("ColumnsMain=260,140,500,90,90,120,", Ini)
    End Sub

    <Fact>
    Sub NewAsksANameAndCreatesAnEmptyProject()
        Run(Sub()
                Dim F As String = NewFile(".sonar3")
                AnswerFile(F)
                ' The path given to AnswerFile is where the New command writes the project. The
                ' parse check that follows confirms it holds a valid empty project.
                Main.mnuNewFile_Click(Nothing, Nothing)
                Assert.True(New LibSonar.clsProject().CreateFromXML(File.ReadAllText(F)))
                Assert.Equal("No works in database " & Path.GetFileName(F), Placeholder())
                Assert.Equal("Sonar3 - " & Path.GetFileNameWithoutExtension(F) & " (Unregistered Version)", Main.Text)
            End Sub)
    End Sub

    <Fact>
    Sub OpenLoadsAProjectAndABadFileLeavesNoneLoaded()
        Run(Sub()
                OpenProject(Sample())
                Assert.Equal({"Glass Harbour", "Old Bones", "Quiet Hours", "The Long Night"}, Rows(Main.ListView1))
                Dim Bad As String = NewFile(".sonar3")
                ' This text is not project XML. Opening it unloads the sample that was open
                ' instead of keeping it, so the placeholder reports no database.
                File.WriteAllText(Bad, "not a project")
                AnswerFile(Bad)
                Main.mnuOpenFile_Click(Nothing, Nothing)
                Assert.Equal("No database loaded", Placeholder())
            End Sub)
    End Sub

    <Fact>
    Sub SaveSaveAsAndClose()
        Run(Sub()
                Dim F As String = OpenProject(Sample())
                ' In Sample, work 4 is Quiet Hours, so its title must be gone from the saved file.
                cProject.DeleteWorkByID(4)
                Main.mnuSaveFile_Click(Nothing, Nothing)
                Assert.DoesNotContain("Quiet Hours", File.ReadAllText(F))
                Dim F2 As String = NewFile(".sonar3")
                AnswerFile(F2)
                Main.mnuSaveFileAs_Click(Nothing, Nothing)
                Assert.Contains("Glass Harbour", File.ReadAllText(F2))
                ' Save As makes the new path the current file, so later saves go there.
                Assert.Equal(F2, Main.CurrentFile)
                Main.mnuCloseFile_Click(Nothing, Nothing)
                Assert.Equal("No database loaded", Placeholder())
                ' With no project loaded, Save As only shows this message and writes nothing.
                AnswerMessage()
                Main.mnuSaveFileAs_Click(Nothing, Nothing)
                Assert.Equal({"Use 'File-New' to create a project."}, Messages)
            End Sub)
    End Sub

    <Fact>
    Sub PrintListMakesAnHtmlReportOfTheListedRows()
        Run(Sub()
                OpenProject(Sample())
                ' Filter 3 lists works under submission. Only The Long Night is out, so Glass
                ' Harbour must stay out of the report.
                Main.cmbFilter.SelectedIndex = 3
                Main.PrintListToolStripMenuItem.PerformClick()
                ' Both prints write this same fixed file in the temp folder, so the second
                ' overwrites the first. Opened then shows the same path twice.
                Dim Report As String = Path.Combine(Path.GetTempPath(), "Sonar subs list.html")
                Assert.Equal({Report}, Opened())
                Dim Html As String = File.ReadAllText(Report)
                Assert.Contains("Status of works under submission.", Html)
                ' The ">" that starts the details text is HTML-encoded inside its cell.
                Assert.Contains("<td style="""">The Long Night</td><td style="""">&gt; Sent to Blue Pencil Review", Html)
                Assert.DoesNotContain("Glass Harbour", Html)
                Main.cmbFilter.SelectedIndex = 4
                Main.PrintListToolStripMenuItem.PerformClick()
                Assert.Equal({Report, Report}, Opened(2))
                Assert.Contains("Status of trunked works.", File.ReadAllText(Report))
            End Sub)
    End Sub

    <Fact>
    Sub ExportListWritesTheMainListAsCsv()
        Run(Sub()
                OpenProject(Sample())
                Dim Csv As String = NewFile(".csv")
                AnswerFile(Csv)
                Main.ExportListToolStripMenuItem.PerformClick()
                Dim Lines() As String = File.ReadAllLines(Csv)
                Assert.Equal("Title,Date,Details,Sold,Published,Income,Words,Genre/Category", Lines(0))
                ' The file has a header plus one line per work, so 4 works give 5 lines. The last
                ' line is The Long Night, which comes last by title.
                Assert.Equal(5, Lines.Length)
                Assert.StartsWith("The Long Night,2026-03-01,> Sent to Blue Pencil Review on ", Lines(4))
                ' The income of 65.00 is the 25 paid on the sale plus the 40 promised by the open
                ' submission. The word count 4500 and the genre Horror come from Sample.
                Assert.EndsWith(",Y,Y,65.00,4500,Horror", Lines(4))
            End Sub)
    End Sub

    <Fact>
    Sub BackupZipsProjectSettingsAndLogAlsoOnEveryOpen()
        Run(Sub()
                Dim F As String = OpenProject(Sample())
                Dim Backups As String = Path.Combine(DataFolder, "Autobackups")
                ' Opening the project has already made exactly one automatic backup of it, before
                ' any menu is used.
                Assert.Single(Directory.GetFiles(Backups, "* Automatic backup of " & Path.GetFileNameWithoutExtension(F) & ".zip"))
                AnswerMessage()
                Main.mnuBackupData_Click(Nothing, Nothing)
                Assert.Equal({"Backed up to " & Main.LatestBackupFile}, Messages)
                ' Manual backup names begin with the short day name that Format(Now, "ddd") gives.
                Assert.StartsWith(Path.Combine(Backups, Format(Now, "ddd") & " Manual backup of "), Main.LatestBackupFile)
                Using Zip As New ZipArchive(File.OpenRead(Main.LatestBackupFile))
                    ' The zip holds the project file, the settings file and the log, in that
                    ' order.
                    Assert.Equal({Path.GetFileName(F), "Sonar3.ini", "log.txt"}, Zip.Entries.Select(Function(E) E.Name))
                End Using
                Assert.Equal({Backups}, Opened())
            End Sub)
    End Sub

    <Fact>
    Sub LogFileAndSettingsFolderOpenThroughTheDesktop()
        Run(Sub()
                Main.ViewLogFileToolStripMenuItem.PerformClick()
                Main.ViewLogFileToolStripMenuItem1.PerformClick()
                Main.OpenSettingsFolderToolStripMenuItem.PerformClick()
                Dim Log As String = Path.Combine(DataFolder, "log.txt")
                ' Both log items open the same log.txt in the data folder, and the settings item
                ' opens the folder itself.
                Assert.Equal({DataFolder, Log, Log}, Opened(3))
            End Sub)
    End Sub
End Class
