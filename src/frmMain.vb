' Serves as the main window of a tracker for written works, the markets they are sent to, and the
' submissions that link the two. All data lives in the shared cProject, which is loaded from and
' saved to a Unicode XML project file whose path is held in CurrentFile; an empty CurrentFile
' means no project is open, and the menu DropDownOpening handlers use that to enable or disable
' items. FillList rebuilds the list view from cProject under the chosen filter, and each add, edit
' or delete handler opens a dialog and then calls FillList with CurrentStyle so the view keeps its
' filter. Startup goes through frmMain_Load, and every user exit goes through EndProgram, which
' saves the project and settings and may launch a downloaded updater before ending the process.
' Sonar2 data is imported by reading fixed-length binary records.
Option Explicit On

Imports LibSpacejock
Imports LibSonar
Imports LibSpacejockWin.Globals.modGlobals
Imports LibSpacejockWin

Partial Friend Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ProgName feeds the update-check links, the updater file choice and the report footer;
    ''' RegCode is handed to the registration form and to cReg.PassedReg.
    ''' </summary>
    Const ProgName As String = "Sonar3"
    Const RegCode As String = "SNR3"
    ''' <summary>
    ''' Created with the form, so its events (status text, install file, finished) can arrive at any
    ''' time after the update timer fires.
    ''' </summary>
    Private WithEvents Updater As frmUpdater = New frmUpdater(False)
    ''' <summary>
    ''' Full path of a downloaded installer, set only by Updater_InstallFile and launched by
    ''' EndProgram after the window is hidden.
    ''' </summary>
    Private RunOnExit As String
    ''' <summary>
    ''' Backing field for CurrentFile; go through the property so that ImageFolder stays in step
    ''' with it.
    ''' </summary>
    Private mvarCurrentFilename As String
    ''' <summary>
    ''' Holds "None" until BackupProject succeeds for the first time, after which it holds the path
    ''' of the newest zip.
    ''' </summary>
    Private mvarLatestBackupFile As String = "None"
    ''' <summary>
    ''' Row index of the last find hit, or -1 when the next search should start from the top of the
    ''' list.
    ''' </summary>
    Dim PrevMatch As Integer = -1
    Dim PrevString As String = ""

    ''' <summary>
    ''' One comparer shared for the life of the form: frmMain_Load assigns it to the list view, and
    ''' ListView1_ColumnClick changes its column and order between clicks.
    ''' </summary>
    Dim lvwColumnSorter As New clsListViewSort()

    ''' <summary>
    ''' Remembers the last filter given to FillList, so the refresh after an edit reuses it, and
    ''' PrintList bases its caption on it.
    ''' </summary>
    Private CurrentStyle As eWithWhat

    ''' <summary>
    ''' The order of these values must match the order of the items added to cmbFilter in
    ''' InitialScreenSetup, because the combo's SelectedIndex is passed straight to FillList. For
    ''' example, index 2 ("Ready to send") becomes Notout and index 3 ("Under Submission") becomes
    ''' waiting.
    ''' </summary>
    Private Enum eWithWhat
        AllWorks
        SoldWorks
        Notout
        waiting
        Trunked
    End Enum

    ''' <summary>
    ''' Last search text. When it is empty, Find Next asks for a new string instead of searching.
    ''' </summary>
    Private FindText As String

    Private Sub cmbFilter_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmbFilter.SelectedIndexChanged
        ' The index is used as an eWithWhat by position, which is why the combo items and the enum
        ' have to stay in the same order.
        FillList(cmbFilter.SelectedIndex)
    End Sub


    ''' <summary>
    ''' The About form opens modeless with its donate option hidden, so the main window stays
    ''' usable.
    ''' </summary>
    Public Sub cmdAbout_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdAbout.Click
        Dim f As frmAbout = New frmAbout
        f.HideDonate()
        f.Show()
    End Sub

    ''' <summary>
    ''' F3 starts a new search and Shift+F3 repeats the last one. Both calls go through the same
    ''' handlers the menu items use.
    ''' </summary>
    Private Sub frmMain_KeyUp(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If eventArgs.KeyCode = Keys.F3 Then
            If eventArgs.Shift Then
                mnuFindNextWork_Click(mnuFindNextWork, New System.EventArgs())
            Else
                mnuFindWork_Click(mnuFindWork, New System.EventArgs())
            End If

        End If
    End Sub

    ''' <summary>
    ''' The five filter captions are added in eWithWhat order; adding, removing or reordering one
    ''' here means changing the enum as well.
    ''' </summary>
    Private Sub InitialScreenSetup()

        cmbFilter.Items.Add("Show All")
        cmbFilter.Items.Add("Sold")
        cmbFilter.Items.Add("Ready to send")
        cmbFilter.Items.Add("Under Submission")
        cmbFilter.Items.Add("Trunked")
        ' Column widths are set here, and ReadColumnSettings later in frmMain_Load can override
        ' them with saved values.
        SetupGrid()
    End Sub

    ''' <summary>
    ''' With On Error GoTo L1 and Resume Next, a failing step is logged and the next statement runs,
    ''' so no single error can abort startup.
    ''' </summary>
    Private Sub frmMain_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo L1
        cSubs.BusyMouse()

        Dim FF As clsFindSettingsFolder = New clsFindSettingsFolder
        ' DataPath is shared state: it holds the settings file, the log, autobackups and
        ' downloaded updates, and it is the default folder for Open.
        DataPath = FF.FindSettingsFolder("Sonar3.ini", False)
        cFile.MkMissingDir(DataPath)
        ' The folder is tested by actually writing a small file. If that fails the user is warned,
        ' but startup still goes on.
        If Not cFile.WriteAsciiForced(IO.Path.Combine(DataPath, "test.tmp"), "Test") Then
            MsgBox("Your data folder (" & DataPath & " does not exist, cannot be created or is read-only. Sonar3 will not work properly until you fix this.")
        Else
            cFile.EraseFile(IO.Path.Combine(DataPath, "test.tmp"))
        End If

        ' The log is moved into the data folder before the startup event is logged, so that entry
        ' ends up in the same file.
        cLog.OverrideLogFilename(IO.Path.Combine(DataPath, "log.txt"))
        cLog.LogEvent(LibSpacejockWin.App.App.Title & " " & LibSpacejockWin.App.App.Version() & " startup")

        ' DoEvents gives the splash screen a chance to paint before the slower loading begins.
        Dim SF As New frmSplash
        SF.Show()
        cDelay.DoEvents()
        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        ' object. Setting this property immediately sorts the
        ' ListView using the ListViewItemComparer object.

        ListView1.ListViewItemSorter = lvwColumnSorter

        ' cProject has to exist before LoadProj runs, because LoadProj calls ClearProject, which
        ' calls cProject.Clear.
        cProject = New clsProject

        InitialScreenSetup()
        ' SETTINGS_FILE is set before the first use of cSettings; BackupProject and EndProgram
        ' later rely on the same path.
        SETTINGS_FILE = IO.Path.Combine(DataPath, "Sonar3.ini")
        cSettings.LoadSettings(SETTINGS_FILE)

        ' A project path given as the first command-line argument takes priority; otherwise the
        ' file last saved with success, kept as MostRecentFile by SaveProject, is reopened.
        If My.Application.CommandLineArgs.Count > 0 Then
            Dim ProjFile As String = My.Application.CommandLineArgs.Item(0)
            If Not LoadProj(ProjFile) Then
                cLog.AddAction("Failed to load project from commandline")
                cLog.AddAction(ProjFile)
                ' A failed load is only logged. LoadProj has already cleared the project, so the
                ' window opens with nothing loaded.
                GoTo DoneCommandLine
            End If
        Else

            Dim Filename As String = cSettings.sGet("MostRecentFile", "")

            If Filename <> "" Then
                If Not LoadProj(Filename) Then
                    cLog.AddAction("Failed to load most recent project")
                    cLog.AddAction(Filename)
                    GoTo DoneCommandLine
                End If
            End If
        End If
' Both the success and the failure paths meet here, so window and column settings are always
' restored.
DoneCommandLine:
        cSettingsW.ReadWindowSettings("Main", Me, True)
        cSettingsW.ReadColumnSettings("Main", ListView1)

        ' Selecting the first filter raises cmbFilter_SelectedIndexChanged, which does the first
        ' FillList with AllWorks.
        cmbFilter.SelectedIndex = 0

        ' This comes after LoadSettings because the registration name and serial are read from the
        ' settings file; it also refreshes the window title.
        CheckReg()

        ' The splash stays up for at least one second, then is hidden and closed, and the busy
        ' cursor is cleared.
        cDelay.Sleep(1000)
        SF.Hide()
        cDelay.DoEvents()
        SF.Close()
        cSubs.NormalMouse()

        ' The timer is only started once loading is done; its first tick turns it off again, so
        ' the automatic update check runs at most once per session.
        TimerUpdate.Enabled = True
        cDelay.DoEvents()


        Exit Sub
' Shared handler: logs the error with the method name and carries on at the statement after the
' one that failed.
L1:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' A user close is cancelled and sent to EndProgram, which saves and then ends the process
    ''' itself. Closes for other reasons pass through without saving.
    ''' </summary>
    Private Sub frmMain_FormClosing(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            EndProgram()
        End If
    End Sub

    Public Sub mnuAboutImport_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuAboutImport.Click
        ShowImportMessagebox()
    End Sub

    ''' <summary>
    ''' The dialog's own method does the work; the form is then closed and the list refilled under
    ''' the current filter so the change shows at once.
    ''' </summary>
    Public Sub mnuAddMarket_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuAddMarket.Click
        On Error GoTo L0
        Dim fm As frmMarket = New frmMarket
        fm.AddMarket()
        fm.Close()
        fm = Nothing
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same pattern as adding a market: the work form's AddWork does the entry, then the form is
    ''' closed and the list refreshed.
    ''' </summary>
    Public Sub mnuAddWork_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuAddWork.Click
        On Error GoTo L0
        Dim fm As frmWork = New frmWork
        fm.AddWork()
        fm.Close()
        fm = Nothing
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same pattern for a single submission, entered through frmSubEntry.
    ''' </summary>
    Public Sub mnuAddSub_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuAddSub.Click
        On Error GoTo L0
        Dim fm As frmSubEntry = New frmSubEntry
        fm.AddSub()
        fm.Close()
        fm = Nothing
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    ''' <summary>
    ''' Makes a zip labelled as manual, opens the folder that holds LatestBackupFile, and reports
    ''' the path. If this backup fails, LatestBackupFile still holds the previous zip or "None".
    ''' </summary>
    Public Sub mnuBackupData_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuBackupData.Click
        If CurrentFile <> "" Then
            BackupProject(CurrentFile, "Manual backup of")
            cFile.RunFile(cFile.PathOnly(LatestBackupFile))
            MsgBox("Backed up to " & LatestBackupFile)
        End If
    End Sub

    ''' <summary>
    ''' Saves before clearing, then replaces cProject with a fresh instance. The refill then shows
    ''' the "No database loaded" placeholder row.
    ''' </summary>
    Public Sub mnuCloseFile_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuCloseFile.Click
        If CurrentFile <> "" Then
            SaveProject()
            ClearProject()
        End If
        cProject = Nothing
        cProject = New clsProject
        FillList(cmbFilter.SelectedIndex)
    End Sub

    ''' <summary>
    ''' A SelectedID above zero means a market was picked. After confirmation the market is deleted
    ''' first and then every submission that points to it, so no submission is left naming a missing
    ''' market.
    ''' </summary>
    Public Sub mnuDeleteMarket_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuDeleteMarket.Click
        On Error GoTo L0
        Dim fpi As frmPickItem = New frmPickItem
        fpi.ListMarkets("Select a market to delete")
        Dim MarketID As Integer = fpi.SelectedID
        If MarketID > 0 Then
            If MsgBox("WARNING! This will delete all submissions to this market as well.  Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                cProject.DeleteMarketByID(MarketID)
                cProject.DeleteSubsBelongingToMarket(MarketID)
            End If
        End If
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    ''' <summary>
    ''' The delete itself is done by frmWork.DeleteWork; the form is only closed when a work was
    ''' actually picked.
    ''' </summary>
    Public Sub mnuDeleteWork_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuDeleteWork.Click
        Dim fpi As frmPickItem = New frmPickItem
        Dim fm As frmWork = New frmWork
        fpi.ListWork("Select an item to delete")
        Dim WorkID As Integer = fpi.SelectedID
        If WorkID > 0 Then
            fm.DeleteWork(WorkID)
            fm.Close()
        End If
        FillList(CurrentStyle)
    End Sub


    ''' <summary>
    ''' The removal is done inside the submission list form, opened here with False; the main list
    ''' is refilled afterwards.
    ''' </summary>
    Public Sub mnuDeleteSub_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuDeleteSub.Click
        On Error GoTo L0
        Dim FL As frmSubList = New frmSubList
        FL.ShowSubs(False)
        FL.Close()
        FL = Nothing
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Picks a market in frmPickItem and, for a positive ID, opens it in frmMarket for editing
    ''' before refreshing the list.
    ''' </summary>
    Private Sub mnuEditMarket_Click()

        On Error GoTo L0
        Dim fpi As frmPickItem = New frmPickItem
        fpi.ListMarkets("Select a market to edit")
        Dim MarketID As Integer = fpi.SelectedID
        If MarketID > 0 Then
            Dim fm As frmMarket = New frmMarket
            fm.EditMarket(MarketID)
            fm.Close()
            fm = Nothing
        End If
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    ''' <summary>
    ''' Editing happens inside the pick list by double-clicking; this handler only opens it and
    ''' refreshes afterwards.
    ''' </summary>
    Public Sub mnuEditWork_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuEditWork.Click
        On Error GoTo L0
        Dim fpi As New frmPickItem
        fpi.ListWork("All works (double-click to edit an entry)")
        FillList(CurrentStyle)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub
    ''' <summary>
    ''' Opens the submission list with True and refreshes the main list once it is closed.
    ''' </summary>
    Private Sub mnuEditSub_Click()

        On Error GoTo L0
        Dim FL As frmSubList = New frmSubList
        FL.ShowSubs(True)
        FL.Close()
        FL = Nothing
        FillList(CurrentStyle)
        Exit Sub

L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Repeats the last search from the row after PrevMatch, matching only the title text (column
    ''' 0) and ignoring case. When nothing matches after a previous hit, PrevMatch is reset to -1
    ''' and the method calls itself, so the search wraps to the top. Example: rows 0 to 4 with
    ''' matches at 1 and 3, and PrevMatch = 3: the loop checks only row 4, fails, resets to -1, and
    ''' the recursive call finds row 1.
    ''' </summary>
    Public Sub mnuFindNextWork_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuFindNextWork.Click
        Dim match As Boolean

        If FindText = "" Then
            mnuFindWork_Click(mnuFindWork, New System.EventArgs())

        Else

            ' Every selection is cleared first so that only the new hit ends up highlighted.
            For i As Integer = 0 To Me.ListView1.Items.Count - 1
                Me.ListView1.Items.Item(i).Selected = False
            Next i


            ' With no previous hit and nothing focused, the first row gets focus and PrevMatch
            ' becomes 0, so the loop below starts scanning at row 1.
            If (PrevMatch < 0) AndAlso (Me.ListView1.FocusedItem Is Nothing) AndAlso (Me.ListView1.Items.Count > 0) Then
                Me.ListView1.FocusedItem = Me.ListView1.Items.Item(0)
                PrevMatch = 0
            End If

            For i As Integer = PrevMatch + 1 To Me.ListView1.Items.Count - 1

                ' InStr with CompareMethod.Text is case-insensitive, so "moon" matches "Blue Moon
                ' Rising".
                If (InStr(1, Me.ListView1.Items.Item(i).Text, FindText, CompareMethod.Text) > 0) Then
                    Me.ListView1.Items.Item(i).Selected = True
                    Me.ListView1.FocusedItem = ListView1.Items(i)
                    Me.ListView1.FocusedItem.EnsureVisible()
                    PrevMatch = i
                    match = True
                    Exit For
                End If
            Next i
        End If

        ' match is only set by the loop above, so this branch is the wrap-around case described
        ' for this method.
        If (PrevMatch >= 0 And Not match) Then
            PrevMatch = -1

            mnuFindNextWork_Click(mnuFindNextWork, New System.EventArgs())

        End If

    End Sub

    ''' <summary>
    ''' Asks for a search string with the previous text as the default and selects the first title
    ''' that contains it. A cancelled or empty input leaves nothing selected and PrevMatch at -1.
    ''' </summary>
    Public Sub mnuFindWork_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuFindWork.Click
        PrevString = FindText

        FindText = InputBox("Enter your search string", , FindText)
        ' Resetting here makes any later Find Next start counting from this search's first hit.
        PrevMatch = -1

        If FindText <> "" Then

            For i As Integer = 0 To Me.ListView1.Items.Count - 1
                Me.ListView1.Items.Item(i).Selected = False
            Next i

            For i As Integer = 0 To Me.ListView1.Items.Count - 1

                If (InStr(1, Me.ListView1.Items.Item(i).Text, FindText, CompareMethod.Text) > 0) Then
                    Me.ListView1.Items.Item(i).Selected = True
                    Me.ListView1.FocusedItem = ListView1.Items(i)
                    Me.ListView1.FocusedItem.EnsureVisible()
                    PrevMatch = i
                    Exit For
                End If
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Opens index.htm from the help folder under the application path, then shows a note about
    ''' which manual is included.
    ''' </summary>
    Public Sub mnuHelpHelp_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuHelpHelp.Click
        cHelp.ShowHelpFile(IO.Path.Combine(LibSpacejockWin.App.App.Path, "help"), "index.htm")
        MsgBox("The Sonar 3 help file isn't ready yet, so the Sonar 2 manual is included instead.")
    End Sub

    ''' <summary>
    ''' The import folder is remembered in settings for next time, and the project is saved and the
    ''' list refreshed only when ImportSubs reports success.
    ''' </summary>
    Public Sub mnuImport_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuImport.Click
        Dim LastFolder As String = cSettings.sGet("ImportFolder", cSpecialFolders.MyDocsFolder)
        Dim FName As String = cFileSel.AskForFilename("Select your import file", LastFolder, "*.txt;*.csv")
        If FName <> "" Then
            cSettings.sSet("ImportFolder", cFile.PathOnly(FName))
            If ImportSubs(FName) Then
                SaveProject()
                FillList(CurrentStyle)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds a new project from the three Sonar2 data files. The user picks any one of them, and
    ''' its folder is used to find all three.
    ''' </summary>
    Public Sub mnuImportSonar2_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuImportSonar2.Click
        On Error GoTo L0
        ' The import clears cProject, so it is refused while a project is open to avoid losing
        ' unsaved data.
        If CurrentFile <> "" Then
            MsgBox("Please save and close your current project before importing a Sonar2 database.")
            Exit Sub
        End If
        Dim DefFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.ProgramFiles, "Sonar2")



        MsgBox("To import Sonar2 data, on the next screen navigate to your Sonar2 data folder (usually " & DefFolder & ") and select one of the three DAT files. The other two will be loaded automatically.")

        Dim Mk As New clsMarkets
        Dim Wk As New clsWorks
        Dim Sb As New clsSubs
        Dim ProjFilename As String
        Dim Folder As String = DefFolder
        ' Falls back to My Documents when the usual Sonar2 folder does not exist.
        If Not cFile.FolderExists(Folder) Then
            Folder = cSpecialFolders.MyDocsFolder
        End If
        Dim WorksDat As String = cFileSel.AskForFilename("Select stories.dat, markets.dat or subs.dat", Folder, "*.dat")
        'Retrieves the selected file name
        Dim NewName As String
        ' The name is lower-cased before the check, so "STORIES.DAT" is accepted. A cancelled
        ' dialog gives an empty name and ends up at the error message.
        NewName = LCase(cFile.FileOnly(WorksDat))

        'Checks if file name is stories.dat or not
        If NewName <> "stories.dat" And NewName <> "markets.dat" And NewName <> "subs.dat" Then
            'Displays message box if different file name selected
            MsgBox("You MUST select one of stories.dat, markets.dat or subs.dat.")
            Exit Sub
        Else
            ' The chosen output file becomes the new project's path through SaveProjectAs inside
            ' ImportSonar2.
            ProjFilename = cFileSel.GetOutputFilename("Enter a new project file name", cSpecialFolders.MyDocsFolder, "Imported Sonar2 Project.sonar3", "*.sonar3")

            If ProjFilename <> "" Then
                cSubs.BusyMouse()
                ImportSonar2(cFile.PathOnly(WorksDat), ProjFilename)
                FillList(cmbFilter.SelectedIndex)
            End If
        End If
        ' The busy cursor is cleared on every path that gets this far, including a cancelled
        ' output-file dialog.
        cSubs.NormalMouse()

        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Editing is done inside the pick list by double-clicking; the main list is refreshed
    ''' afterwards.
    ''' </summary>
    Public Sub mnuListAllSubs_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuListAllSubs.Click
        Dim fpi As frmPickItem = New frmPickItem
        fpi.ListSubs("All submissions (Double-click to edit)")
        FillList(CurrentStyle)
    End Sub


    ''' <summary>
    ''' Saves any open project, empties cProject, and writes the empty project at once, so
    ''' CurrentFile is set and the project menus become enabled.
    ''' </summary>
    Public Sub mnuNewFile_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuNewFile.Click

        Dim ProjFilename As String
        ProjFilename = cFileSel.GetOutputFilename("Enter a new project file name", cSpecialFolders.MyDocsFolder, "New Project.sonar3", "*.sonar3")

        If ProjFilename <> "" Then
            If CurrentFile <> "" Then
                SaveProject()
            End If
            ClearProject()
            SaveProjectAs(ProjFilename)
            FillList(cmbFilter.SelectedIndex)
        End If

    End Sub

    ''' <summary>
    ''' The current project is saved and cleared before a fresh cProject is created. LoadProj's
    ''' result is not checked here; on failure CurrentFile stays empty and the list shows the
    ''' no-database row.
    ''' </summary>
    Public Sub mnuOpenFile_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuOpenFile.Click
        Dim FF As String = cFileSel.GetFile(DataPath, "My Project.Sonar3", "Select a SONAR3 file to open", "*.sonar3")

        If FF <> "" Then
            If CurrentFile <> "" Then
                SaveProject()
                ClearProject()
            End If

            cProject = New clsProject
            LoadProj(FF)
            FillList(cmbFilter.SelectedIndex)
        End If
    End Sub

    Public Sub mnuQuit_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuQuit.Click
        EndProgram()
    End Sub

    ''' <summary>
    ''' Does nothing beyond SaveProject's own message when no project is open.
    ''' </summary>
    Public Sub mnuSaveFile_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuSaveFile.Click
        SaveProject()

    End Sub


    Public Sub mnuSaveFileAs_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuSaveFileAs.Click

        ' Save As needs an open project, because it only moves an existing one to a new path.
        If CurrentFile = "" Then
            MsgBox("Use 'File-New' to create a project.")
            Exit Sub
        End If


        Dim NewFilename As String = cFileSel.GetOutputFilename("Enter a new project file name", cSpecialFolders.MyDocsFolder, "New Project.sonar3", "*.sonar3")
        If NewFilename <> "" Then
            ' SaveProjectAs has already changed CurrentFile by the time this message appears.
            If Not SaveProjectAs(NewFilename) Then
                MsgBox("There was an error saving your project. Please try again with a new location and/or filename.")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the program's web page in the default browser through cWWW.
    ''' </summary>
    Public Sub mnuSonarPage_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuSonarPage.Click
        cWWW.WebSiteVisit("http://www.quillworks.example/Sonar3.html")
    End Sub


    Public Sub mnuSpacejock_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuSpacejock.Click
        cWWW.WebSiteVisit("http://www.quillworks.example")
    End Sub

    Public Sub mnuViewMarket_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuViewMarket.Click
        Dim fpi As New frmPickItem
        fpi.ListMarkets("All markets (Double-click to edit)")
        FillList(CurrentStyle)
    End Sub

    Public Sub mnuViewSub_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuViewSub.Click
        On Error GoTo L0
        Dim FL As frmSubList = New frmSubList
        FL.ShowSubs(True)
        FL.Close()
        FL = Nothing
        FillList(CurrentStyle)
        Exit Sub

L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Public Sub mnuViewSubByMarket_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuViewSubByMarket.Click
        On Error GoTo L0
        Dim FL As frmSubList = New frmSubList
        FL.ShowSubs(False)
        FL.Close()
        FL = Nothing
        FillList(CurrentStyle)
        Exit Sub


L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Public Sub mnuWritingArticles_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuWritingArticles.Click
        ' The current application version is appended to the query string of the page that is
        ' opened.
        cWWW.WebSiteVisit("http://www.quillworks.example/Articles.html?Sonar" & LibSpacejockWin.App.App.Version())
    End Sub

    ''' <summary>
    ''' The timer is disabled first so the check runs once. Updater.NoAutoCheck takes priority, and
    ''' otherwise DoCheckNow decides; an automatic check runs with its form hidden.
    ''' </summary>
    Private Sub TimerUpdate_Tick(eventSender As System.Object, eventArgs As System.EventArgs) Handles TimerUpdate.Tick
        TimerUpdate.Enabled = False
        If Updater.NoAutoCheck() Then

        ElseIf Updater.DoCheckNow Then
            CheckForUpdate(True, False)
        End If

    End Sub


    ''' <summary>
    ''' Builds the version and details links for the release or beta channel and the matching
    ''' installer file name, then lets the updater compare them with the running version. Downloads
    ''' go into DataPath.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)
        Dim vl As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim dl As String = cWWW.GenDetailsLink(ProgName, Beta)
        Dim UpdFilename As String
        If Beta Then
            UpdFilename = "Sonar3BetaUpd.exe"
        Else
            UpdFilename = "Sonar3Upd.exe"
        End If
        Updater.CheckForUpdate(SuppressForm, vl, dl, UpdFilename, DataPath, My.Application.Info.Version.ToString, My.Application.Info.ProductName)
    End Sub

    ''' <summary>
    ''' The status text invites a click, and tsbStatus_Click then runs a check with the updater's
    ''' form visible.
    ''' </summary>
    Private Sub Updater_NewVersionAvailable(ByVal VersionString As String) Handles Updater.NewVersionAvailable
        tsbStatus.Text = VersionString & " is available. Click here for details."
    End Sub

    Public Sub Updater_Finished() Handles Updater.Finished
        cLog.LogEvent("Updater has finished.")
    End Sub

    Public Sub Updater_Status(ByVal Message As String) Handles Updater.Status
        tsbStatus.Text = Message

    End Sub

    ''' <summary>
    ''' The installer is only recorded here; EndProgram runs it after saving, so files are not
    ''' replaced while the program still has them in use.
    ''' </summary>
    Public Sub Updater_InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String) Handles Updater.InstallFile
        RunOnExit = IO.Path.Combine(SaveToFolder, UpdateFilename)
    End Sub


    ''' <summary>
    ''' If SaveProject returns False the exit is abandoned and the program keeps running, because
    ''' the user's close was already cancelled. An exception while saving is only logged, and the
    ''' exit goes on.
    ''' </summary>
    Private Sub EndProgram()
        Try
            If Not CurrentFile = "" Then
                If Not SaveProject() Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' Window, column and general settings are saved after the project, so they are kept even
        ' when no project is open.
        cSettingsW.StoreWindowSettings("Main", Me)
        cSettingsW.StoreColumnSettings("Main", ListView1)

        cSettings.SaveSettings(SETTINGS_FILE)

        Me.Hide()

        ' After the installer is started, pending messages are processed and the program waits two
        ' seconds before ending.
        If RunOnExit <> "" Then
            cFile.RunFile(RunOnExit)
            cDelay.DoEventsForced()
            cDelay.Sleep(2000)

        End If
        ' Pending log actions are flushed, then End stops the process at once without raising
        ' further form events.
        cLog.WriteActionsToLog(vbCrLf)
        End
    End Sub

    ''' <summary>
    ''' Rebuilds the list for the given filter. For each work, the payments of all its submissions
    ''' are added up to give Income. A work with no submissions gets an unsubmitted row; otherwise
    ''' its latest submission decides the status text and which filters show it. Example: a work
    ''' with payments of 25.00 and 0 whose latest submission came back as a sale is shown as "$ Sold
    ''' to &lt;market&gt;" with 25.00 income under Show All and Sold.
    ''' </summary>
    Private Sub FillList(ByVal WithWhat As eWithWhat)
        On Error GoTo L0
        ' The filter is stored before anything else, so later refreshes and PrintList use it even
        ' if an error happens below.
        CurrentStyle = WithWhat
        UpdateWindowTitle()
        ' BeginUpdate stops the control from repainting until EndUpdate below, which the error
        ' handler's Resume Next also reaches.
        ListView1.BeginUpdate()

        ListView1.Items.Clear()
        Dim Action As String
        Dim NotOut As Boolean
        Dim NumDays As Integer
        Dim E As clsSub
        Dim W As clsWork
        Dim M As clsMarket
        Dim S As clsSub
        Dim Income As Decimal
        Dim li As System.Windows.Forms.ListViewItem
        Dim Found As Boolean
        Dim Ok As Boolean

        For Each W In cProject.Works

            Income = 0
            NotOut = True
            For Each S In cProject.Subs
                If S.WorkID = W.IDCode Then
                    Income += S.Payment
                    NotOut = False
                End If
            Next S

            ' A never-submitted work appears under Show All, under Ready to send when not trunked,
            ' and under Trunked when trunked; it never appears under Sold or Under Submission.
            If NotOut Then
                If WithWhat = eWithWhat.AllWorks Or (WithWhat = eWithWhat.Notout And Not W.Trunked) Or (WithWhat = eWithWhat.Trunked And W.Trunked) Then
                    EnterUnsubRow(W)
                    Found = True
                End If
                NotOut = False
            Else


                Ok = False
                ' Only the latest submission decides the row; earlier ones only add to Income.
                E = cProject.LatestSubForWork(W.IDCode)
                M = cProject.MarketByID(E.MarketID)

                ' The day count is shown in every status text, whether the work is still out or
                ' has come back.
                NumDays = NumDaysOut(E.DateSent, E.Dateback)
                ' A work that was ever sold is included under the Sold filter even when its latest
                ' submission is not a sale.
                If (WithWhat = eWithWhat.AllWorks Or (WithWhat = eWithWhat.SoldWorks And W.EverSold)) Then
                    Action = "$ Previously Sold"
                    Ok = True
                End If

                ' A return date at or before the OLE Automation zero date is treated as not
                ' returned, so the work counts as still out and appears under Under Submission.
                If E.Dateback <= Date.FromOADate(0) Then
                    Action = "> Sent to " & M.Title & " on " & cDateSubs.ShortFormatDate(E.DateSent) & " (Out " & NumDays & " days)"
                    If (WithWhat = eWithWhat.AllWorks Or WithWhat = eWithWhat.waiting) Then Ok = True

                Else
                    If E.Sale Then
                        Action = "$ Sold to " & Trim(M.Title) & " on " & cDateSubs.ShortFormatDate(E.Dateback) & " (Out " & NumDays & " days)"
                        If (WithWhat = eWithWhat.AllWorks Or WithWhat = eWithWhat.SoldWorks) Then Ok = True
                    Else
                        ' A returned, unsold work goes to Ready to send unless trunked, in which
                        ' case it goes to Trunked and its text gets a TRUNKED suffix.
                        Action = "< Returned by " & M.Title & " on " & cDateSubs.ShortFormatDate(E.Dateback) & " (Out " & NumDays & " days) " & IIf(W.Trunked, " (TRUNKED)", "")
                        If (WithWhat = eWithWhat.AllWorks Or (WithWhat = eWithWhat.Notout And Not W.Trunked) Or (WithWhat = eWithWhat.Trunked And W.Trunked)) Then Ok = True
                    End If
                End If
                If Ok Then
                    EnterSubRow(W, Action, E, Income)
                    Found = True
                End If

            End If
        Next W

        ' When no work passed the filter, one placeholder row explains why: no project loaded, an
        ' empty project, or no works matching the filter caption.
        If Not Found Then
            li = ListView1.Items.Add("")
            li.SubItems.Add("")
            If CurrentFile = "" Then
                li.SubItems.Add("No database loaded")
            Else
                If cProject.WorkCount = 0 Then
                    li.SubItems.Add("No works in database " & cFile.FileOnly(CurrentFile))
                Else
                    li.SubItems.Add("No works matching filter '" & cmbFilter.Text & "'")
                End If
            End If
            ' Blank Sale and Published cells, which PrintList reads from every row.
            li.SubItems.Add("")
            li.SubItems.Add("")
        End If

        ListView1.EndUpdate()
        cDelay.DoEvents()

        Exit Sub
L0:
        ' Error 52000 is handled by setting NotOut and resuming; any other error is logged and
        ' skipped, so one bad work does not stop the list from being built.
        Select Case Err.Number
            Case 52000
                NotOut = True
                Resume Next
            Case Else


                cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
                Resume Next
        End Select
    End Sub

    ''' <summary>
    ''' Sets widths for the first six columns. Any error, such as a missing column, is logged, and
    ''' the remaining widths are still applied.
    ''' </summary>
    Private Sub SetupGrid()
        On Error GoTo L0
        ListView1.Columns.Item(0).Width = 260
        ListView1.Columns.Item(1).Width = 140
        ListView1.Columns.Item(2).Width = 500
        ListView1.Columns.Item(3).Width = 90
        ListView1.Columns.Item(4).Width = 90
        ListView1.Columns.Item(5).Width = 120

        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Seven blank sub-items are added so that indexes 1 to 7 exist, in the same layout that
    ''' EnterSubRow and PrintList use. Tag holds the work ID that ViewWork reads on double-click.
    ''' </summary>
    Private Sub EnterUnsubRow(ByRef Work As clsWork)
        On Error GoTo L0
        Dim i As Integer
        Dim li As System.Windows.Forms.ListViewItem
        li = ListView1.Items.Add(Work.Title)
        ' Turning off item-wide styling lets single cells keep their own colours.
        li.UseItemStyleForSubItems = False
        For i = 1 To 7
            li.SubItems.Add("")
        Next i
        If Work.Trunked Then
            li.SubItems.Item(2).Text = "Trunked, Never submitted"
        Else
            li.SubItems.Item(2).Text = "Work has never been submitted"
        End If
        li.Tag = Work.IDCode
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills one row: column 1 holds the date, 2 the coloured status, 3 and 4 Y or N for ever sold
    ''' and ever published, 5 the income, 6 the word count and 7 the genre. Tag holds the work ID
    ''' for ViewWork.
    ''' </summary>
    Private Sub EnterSubRow(ByVal Work As clsWork, ByVal WorkStatus As String, ByVal cSub As clsSub, ByVal Income As Decimal)
        On Error GoTo L0
        Dim i As Integer
        Dim li As System.Windows.Forms.ListViewItem
        li = ListView1.Items.Add(Work.Title)
        li.UseItemStyleForSubItems = False
        For i = 1 To 7
            li.SubItems.Add("")
        Next i
        ' An unreturned submission shows its sent date and a returned one shows its return date.
        ' The yyyy-MM-dd format makes a text sort also a date sort.
        If cSub.Dateback <= Date.FromOADate(0) Then
            li.SubItems.Item(1).Text = Format(cSub.DateSent, "yyyy-MM-dd")
        Else
            li.SubItems.Item(1).Text = Format(cSub.Dateback, "yyyy-MM-dd")
        End If

        li.SubItems.Item(2).Text = WorkStatus
        ' Dark green marks a sale and dark red anything else, including submissions still out.
        If cSub.Sale Then
            li.SubItems.Item(2).ForeColor = Color.DarkGreen
        Else
            li.SubItems.Item(2).ForeColor = Color.DarkRed
        End If

        If Work.EverSold Then
            li.SubItems.Item(3).Text = "Y"
        Else
            li.SubItems.Item(3).Text = "N"
        End If
        ' Example: an Income of 12.5 is shown as "12.50"; zero income is shown as "-".
        If Income > 0 Then
            li.SubItems.Item(5).Text = Format(Income, "0.00")
        Else
            li.SubItems.Item(5).Text = "-"
        End If
        If Work.EverPublished Then
            li.SubItems.Item(4).Text = "Y"
        Else
            li.SubItems.Item(4).Text = "N"
        End If
        li.SubItems.Item(6).Text = Work.Words
        li.SubItems.Item(7).Text = Work.Genre

        li.Tag = Work.IDCode

        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' Builds an HTML report from the rows currently in the list view rather than from cProject, so
    ''' it follows the active filter and sort order. Each row must have at least five cells, because
    ''' cells 2 to 4 are read. Any exception ends the report without a message.
    ''' </summary>
    Private Sub PrintList()
        Dim ln As ListViewItem
        Dim HS As clsReportAsHtml = New clsReportAsHtml("Sonar subs list")
        Dim Caption As String = ""
        Try
            cSubs.BusyMouse()
            HS.AddTitle()

            HS.AddBR(1)

            Caption = "Status of "
            ' The caption follows CurrentStyle, the filter used by the last FillList.
            Select Case CurrentStyle
                Case eWithWhat.AllWorks : Caption &= "all works."
                Case eWithWhat.SoldWorks : Caption &= "SOLD works only."
                Case eWithWhat.Notout : Caption &= "works not currently submitted."
                Case eWithWhat.waiting : Caption &= "works under submission."
                Case eWithWhat.Trunked : Caption &= "trunked works."
            End Select

            HS.AddCentered(Caption)
            HS.AddBR(1)

            HS.OpenTable("")
            HS.OpenRow("")
            HS.AddCell("Work Title", "")
            HS.AddCell("Details", "")
            HS.AddCell("Sale?", "")
            HS.AddCell("Published?", "")
            HS.CloseRow()

            For Each ln In ListView1.Items
                HS.OpenRow("")
                HS.AddCell(ln.Text, "")

                HS.AddCell(ln.SubItems(2).Text, "")
                HS.AddCell(ln.SubItems(3).Text, "")
                HS.AddCell(ln.SubItems(4).Text, "")

                HS.CloseRow()
            Next ln


            HS.CloseTable()


            HS.AddFooter(ProgName)
            HS.Show()

            cSubs.NormalMouse()

        Catch Ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The sorter's column and order persist between clicks, which is what allows the direction to
    ''' toggle.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Determine if clicked column is already the column that is being sorted.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        ListView1.Sort()
    End Sub

    ''' <summary>
    ''' Remembers the position of the focused row, edits that work, rebuilds the list, and puts the
    ''' focus back on the same position if it still exists. Because the list is rebuilt, that
    ''' position may now hold a different work.
    ''' </summary>
    Private Sub ListView1_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles ListView1.DoubleClick
        Dim FPos As Integer
        If ListView1.FocusedItem Is Nothing Then

        Else
            FPos = ListView1.FocusedItem.Index
            ViewWork()
            FillList(CurrentStyle)
            If FPos < ListView1.Items.Count Then ListView1.FocusedItem = ListView1.Items(FPos)
        End If

    End Sub

    ''' <summary>
    ''' Reads the work ID from the row's Tag. The placeholder row has no Tag, which converts to 0,
    ''' so no editor opens for it.
    ''' </summary>
    Private Sub ViewWork()
        On Error GoTo L0
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        Dim WorkID As Integer = ListView1.FocusedItem.Tag
        If WorkID <> 0 Then
            Dim fm As frmWork = New frmWork
            fm.EditWork(WorkID)
            fm.Close()
            fm = Nothing
        End If
        Exit Sub
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    ''' <summary>
    ''' Pending actions are written out first so the file that opens is up to date. Two menu items
    ''' share this handler.
    ''' </summary>
    Private Sub ViewLogFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewLogFileToolStripMenuItem.Click, ViewLogFileToolStripMenuItem1.Click
        cLog.WriteActionsToLog(vbCrLf)
        cFile.RunFile(cLog.CurrentLogFilename)
    End Sub


    Private Sub mnuHelp_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelp.Click

    End Sub

    Private Sub PrintListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintListToolStripMenuItem.Click
        ' Lets the menu close and the window repaint before the report is built.
        Application.DoEvents()
        PrintList()
    End Sub


    Private Sub MainMenu1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked

    End Sub

    ''' <summary>
    ''' A click on the status text runs a release-channel check with the updater's form shown.
    ''' </summary>
    Private Sub tsbStatus_Click(sender As System.Object, e As System.EventArgs) Handles tsbStatus.Click
        CheckForUpdate(False, False)
    End Sub

    Private Sub pbarx_Click(sender As System.Object, e As System.EventArgs) Handles pbarx.Click

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub mnuSubs_Click(sender As System.Object, e As System.EventArgs) Handles mnuSubs.Click

    End Sub

    ''' <summary>
    ''' Submission, work and market commands are only enabled while a project is open.
    ''' </summary>
    Private Sub mnuSubs_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuSubs.DropDownOpening
        If CurrentFile <> "" Then
            cMenuSubs.EnableDropdownItems(Me.mnuSubs)
        Else
            cMenuSubs.DisableDropdownItems(Me.mnuSubs)
        End If

    End Sub

    Private Sub mnuWorks_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuWorks.DropDownOpening
        If CurrentFile <> "" Then
            cMenuSubs.EnableDropdownItems(Me.mnuWorks)
        Else
            cMenuSubs.DisableDropdownItems(Me.mnuWorks)
        End If
    End Sub

    Private Sub mnuMarkets_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuMarkets.DropDownOpening
        If CurrentFile <> "" Then
            cMenuSubs.EnableDropdownItems(Me.mnuMarkets)
        Else
            cMenuSubs.DisableDropdownItems(Me.mnuMarkets)
        End If
    End Sub

    ''' <summary>
    ''' Everything is disabled first, then only the items that work without a project are turned
    ''' back on; backup and import also need an open project.
    ''' </summary>
    Private Sub mnuUtil_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuUtil.DropDownOpening
        cMenuSubs.DisableDropdownItems(Me.mnuUtil)
        Me.mnuAboutImport.Enabled = True
        Me.CheckForUpdateToolStripMenuItem.Enabled = True
        Me.BetaToolStripMenuItem.Enabled = True
        Me.ViewLogFileToolStripMenuItem.Enabled = True
        Me.OpenSettingsFolderToolStripMenuItem.Enabled = True
        If CurrentFile <> "" Then
            Me.mnuBackupData.Enabled = True
            Me.mnuImport.Enabled = True

        End If

    End Sub

    Private Sub mnuFile_Click(sender As System.Object, e As System.EventArgs) Handles mnuFile.Click

    End Sub

    ''' <summary>
    ''' With no project open, only New, Open, Quit and the Sonar2 import make sense, so everything
    ''' else stays disabled.
    ''' </summary>
    Private Sub mnuFile_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuFile.DropDownOpening
        cMenuSubs.DisableDropdownItems(Me.mnuFile)
        If CurrentFile <> "" Then
            'If the file is open, everything necessary gets enabled
            cMenuSubs.EnableDropdownItems(Me.mnuFile)
        Else
            Me.mnuNewFile.Enabled = True
            Me.mnuOpenFile.Enabled = True
            Me.mnuQuit.Enabled = True
            Me.mnuImportSonar2.Enabled = True
        End If
    End Sub


    Private Sub cmbFilter_Click(sender As System.Object, e As System.EventArgs) Handles cmbFilter.Click

    End Sub

    Private Sub CheckForUpdateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
        CheckForUpdate(False, False)
    End Sub

    Private Sub CheckForBetaUpdateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CheckForBetaUpdateToolStripMenuItem.Click
        CheckForUpdate(False, True)
    End Sub


    ''' <summary>
    ''' Writes the list view as it is shown, so the current filter and sort apply, to a CSV file the
    ''' user picks.
    ''' </summary>
    Private Sub ExportListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportListToolStripMenuItem.Click
        Dim ExportFile As String = cFileSel.GetOutputFilename("Export to CSV", cSpecialFolders.MyDocsFolder, "Sonar3Export.csv", "*.csv")
        If ExportFile <> "" Then
            If Not cFile.ExportListviewToCSV(ExportFile, Me.ListView1, True) Then
                MsgBox("There was an error writing your data to " & ExportFile & vbNewLine &
                       "If this file exists, you might want to delete it and try again." & vbNewLine &
                       "Or, if the file is open in another app you must close it before trying to export.")
            End If
        End If

    End Sub


    ''' <summary>
    ''' The registration form runs modally, and its result is then read back from settings by
    ''' CheckReg.
    ''' </summary>
    Private Sub RegisterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Dim FF As frmReg = New frmReg(RegCode, ProgName)
        FF.ShowDialog()
        CheckReg()
        If Registered Then cLog.LogEvent("Registered to " & RegName)
    End Sub

    ''' <summary>
    ''' Resets the registration state first, so any failure leaves the program unregistered.
    ''' Decrypting and checking are in separate Try blocks: if decrypting fails, the check still
    ''' runs with empty values and simply fails.
    ''' </summary>
    Private Sub CheckReg()
        RegName = ""
        RegSerial = ""
        Registered = False
        Try
            RegName = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegName", ""))
            RegSerial = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegSer", ""))
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            If cReg.PassedReg(RegCode, RegName, RegSerial) Then
                Registered = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' The window title shows the registration state, so it is refreshed after every check.
        UpdateWindowTitle()
    End Sub

    ''' <summary>
    ''' Starts from the plain title and, once cProject exists, replaces it with the project name and
    ''' adds the registration state. Example: CurrentFile "C:\Docs\Stories.sonar3" while registered
    ''' gives "Sonar3 - Stories (Registered Version)".
    ''' </summary>
    Private Sub UpdateWindowTitle()
        Text = "Sonar3 - (c) Quillworks Software"
        If cProject IsNot Nothing Then
            If CurrentFile <> "" Then
                Text = "Sonar3 - " & cFile.FileWithoutExt(cFile.FileOnly(CurrentFile))
            End If

            If Registered Then
                Text = Text & " (Registered Version)"
            Else
                Text = Text & " (Unregistered Version)"
            End If

        End If

    End Sub


    ''' <summary>
    ''' Opens the data folder in the shell; any error is ignored.
    ''' </summary>
    Private Sub OpenSettingsFolderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenSettingsFolderToolStripMenuItem.Click
        Try
            cFile.RunFile(DataPath)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuUtil_Click(sender As System.Object, e As System.EventArgs) Handles mnuUtil.Click

    End Sub

    ''' <summary>
    ''' Clears the project first, so any failure leaves an empty project with no current file. It
    ''' returns False when the file is missing, unreadable or not valid project XML. Only a
    ''' successful load sets CurrentFile, which also sets ImageFolder, and takes an automatic
    ''' backup.
    ''' </summary>
    Public Function LoadProj(ByVal Filename As String) As Boolean
        On Error GoTo L0
        cLog.AddAction("Attempting to load project file " & Filename)
        ClearProject()
        If Not cFile.FileExists(Filename) Then
            cLog.AddAction("Project file " & Filename & " not found.")
            ' The function result still has its default of False at this point, so the caller sees
            ' a failure.
            Exit Function
        End If
        LoadProj = True
        cSubs.BusyMouse()
        Dim ProjectXML As String = ""
        If Not cFile.ReadUnicodeForced(Filename, ProjectXML) Then
            LoadProj = False
            cLog.AddAction("Unable to load project file!")
            cSubs.NormalMouse()
            Exit Function
        End If
        LoadProj = cProject.CreateFromXML(ProjectXML)
        If LoadProj Then
            cLog.AddAction("Loading Complete")
        Else
            cLog.AddAction("Loading of project FAILED")
        End If
        If LoadProj Then
            CurrentFile = Filename
            cFile.MkMissingDir(AutobackupFolder(DataPath))
            BackupProject(Filename, "Automatic backup of")
        End If
        cFile.MkMissingDir(ImageFolder)
        cSubs.NormalMouse()
        Exit Function
L0:
        ' An unexpected error forces the result to False before execution continues with the next
        ' statement.
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        LoadProj = False
        Resume Next
    End Function

    ''' <summary>
    ''' Path of the newest zip written by BackupProject, or "None".
    ''' </summary>
    Public ReadOnly Property LatestBackupFile() As String
        Get
            Return mvarLatestBackupFile
        End Get
    End Property

    ''' <summary>
    ''' Setting the path also sets the shared ImageFolder to an Images folder beside the project.
    ''' For example, C:\Docs\Stories.sonar3 gives C:\Docs\Images.
    ''' </summary>
    Public Property CurrentFile() As String
        Get
            Return mvarCurrentFilename
        End Get
        Set(ByVal value As String)
            mvarCurrentFilename = value
            ImageFolder = cFile.PathCombine(cFile.PathOnly(value), "Images")
        End Set
    End Property

    ''' <summary>
    ''' Serialises cProject to XML and writes it to CurrentFile as Unicode. MostRecentFile is only
    ''' updated after a successful write, so a failed save never becomes the file reopened at
    ''' startup. The cursor is reset after the Try block on every path except the early exit for no
    ''' filename.
    ''' </summary>
    Public Function SaveProject() As Boolean
        Try
            If CurrentFile = "" Then
                MsgBox("Error: Trying to save project with NO filename. Please specify a filename and try again")
                SaveProject = False
                Exit Function
            End If
            cSubs.BusyMouse()
            Dim ProjectXML As String = cProject.DataAsXML()
            If cFile.WriteUnicodeForced(CurrentFile, ProjectXML) Then
                SaveProject = True
                cSettings.sSet("MostRecentFile", CurrentFile)
            Else
                SaveProject = False
            End If
        Catch ex As Exception
            SaveProject = False
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        cSubs.NormalMouse()
    End Function

    ''' <summary>
    ''' CurrentFile is changed before saving, so it points at the new name even when the write
    ''' fails.
    ''' </summary>
    Public Function SaveProjectAs(ByVal NewFilename As String) As Boolean
        CurrentFile = NewFilename
        Return SaveProject()
    End Function

    ''' <summary>
    ''' All backups go into an Autobackups folder under the given path.
    ''' </summary>
    Public Function AutobackupFolder(ByVal DestPath As String) As String
        Return IO.Path.Combine(DestPath, "Autobackups")
    End Function

    ''' <summary>
    ''' Zips the project file, the settings file and the current log into Autobackups. The name
    ''' begins with the abbreviated weekday from the current culture, so names repeat week to week.
    ''' Example: project Stories.sonar3 backed up on a Tuesday with English settings gives "Tue
    ''' Automatic backup of Stories.zip". LatestBackupFile is only updated when the zip succeeds.
    ''' </summary>
    Public Function BackupProject(ByVal ProjectFile As String, ByVal BackupPrefix As String) As Boolean
        BackupProject = False
        On Error GoTo L0
        Dim FilesToBackup As New clsCollection(Of String)
        FilesToBackup.Add(ProjectFile, Nothing, Nothing, Nothing)
        FilesToBackup.Add(SETTINGS_FILE, Nothing, Nothing, Nothing)
        FilesToBackup.Add(cLog.CurrentLogFilename, Nothing, Nothing, Nothing)
        cFile.MkMissingDir(AutobackupFolder(DataPath))
        Dim ZipFile As String = IO.Path.Combine(AutobackupFolder(DataPath), Format(Now, "ddd") & " " & BackupPrefix & " " & cFile.FileWithoutExt(cFile.FileOnly(ProjectFile)) & ".zip")
        Dim Backup As New clsBackup
        If Backup.BackupToZip(FilesToBackup, ZipFile) Then
            cLog.LogEvent("Backup to " & ZipFile & " complete")
            BackupProject = True
            mvarLatestBackupFile = ZipFile
        Else
            cLog.LogEvent("Backup to " & ZipFile & " failed")
            BackupProject = False
        End If
        Exit Function
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Markets and works are imported before submissions, which refer to both by ID. The importers'
    ''' own results are not checked; the return value only reflects whether the new project file
    ''' could be saved.
    ''' </summary>
    Public Function ImportSonar2(ByVal Path As String, ByVal NewFile As String) As Boolean
        ClearProject()
        Path = cFile.AddSlashIfMissing(Path)
        ImportV2Markets(Path & "markets.dat")
        ImportV2Works(Path & "stories.dat")
        ImportV2Subs(Path & "subs.dat")
        If SaveProjectAs(NewFile) Then
            ImportSonar2 = True
        Else
            ImportSonar2 = False
        End If
    End Function

    ''' <summary>
    ''' Reads the data file as fixed records of 334 bytes. The record count is the file length
    ''' divided by 334, rounded by CInt, and record n starts at byte (n - 1) * 334 + 1, so record 3
    ''' starts at byte 669. FileGet reads each field in declaration order, with its size taken from
    ''' the variable's type; byte arrays read exactly their length, 200 bytes for the comment.
    ''' Errors are logged per statement and reading goes on.
    ''' </summary>
    Public Function ImportV2Subs(ByVal SubDatFile As String) As Boolean
        Dim InUse As Boolean
        Dim SubID As Integer
        Dim WorkID As Integer
        Dim MarketID As Integer
        Dim SentDate As Date
        Dim BackDate As Date
        Dim SubSale As Boolean
        Dim SubPublished As Boolean
        Dim SubPayment As Decimal
        On Error GoTo L0
        Dim CommentBytes(199) As Byte
        Dim SpareBytes(91) As Byte
        Dim NumRecs, RecNum, FNum As Integer
        Dim NewSub As clsSub
        Dim SubComments As String = ""
        Dim CommentFolder As String = IO.Path.Combine(cFile.PathOnly(SubDatFile), "SubComments")
        FNum = FreeFile()
        FileOpen(FNum, SubDatFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, -1)
        NumRecs = CInt(LOF(FNum) / 334)
        For RecNum = 1 To NumRecs
            NewSub = New clsSub
            Seek(FNum, (RecNum - 1) * 334 + 1)
            FileGet(FNum, InUse)
            FileGet(FNum, SubID)
            FileGet(FNum, WorkID)
            FileGet(FNum, MarketID)
            FileGet(FNum, CommentBytes)
            FileGet(FNum, SentDate)
            FileGet(FNum, BackDate)
            FileGet(FNum, SubSale)
            FileGet(FNum, SubPublished)
            FileGet(FNum, SubPayment)
            FileGet(FNum, SpareBytes)
            NewSub.IDCode = SubID
            NewSub.Comments = cHtml.ByteArrayToString(CommentBytes)
            NewSub.DateSent = SentDate
            NewSub.Dateback = BackDate
            NewSub.Payment = SubPayment
            NewSub.MarketID = MarketID
            NewSub.Published = SubPublished
            NewSub.Sale = SubSale
            NewSub.WorkID = WorkID
            ' A comment stored as blank or "-" in the record is replaced with the text file
            ' SUB<id>.txt from the SubComments folder beside the data file.
            cFile.LoadTextFile(IO.Path.Combine(CommentFolder, "SUB" & SubID & ".txt"), SubComments, False)
            If Trim(NewSub.Comments) = "" Or Trim(NewSub.Comments) = "-" Then
                NewSub.Comments = SubComments
            End If
            cProject.AddSub(NewSub)
        Next RecNum
        FileClose(FNum)
        Exit Function
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Reads work records of 548 bytes in the same way as the submission import, with fixed-length
    ''' text fields turned into strings. A field holding only "-" in the old data becomes an empty
    ''' string.
    ''' </summary>
    Public Function ImportV2Works(ByVal WorkDatFile As String) As Boolean
        Dim InUse As Boolean
        Dim WorkID As Integer
        Dim IsTrunked As Boolean
        On Error GoTo L0
        Dim TitleBytes(79) As Byte
        Dim CommentBytes(199) As Byte
        Dim DescriptionBytes(119) As Byte
        Dim GenreBytes(19) As Byte
        Dim WordsBytes(19) As Byte
        Dim SpareBytes(99) As Byte
        Dim NumRecs, RecNum As Integer
        Dim FNum As Integer = FreeFile()
        FileOpen(FNum, WorkDatFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, -1)
        NumRecs = CInt(LOF(FNum) / 548)
        Dim NewWork As clsWork
        For RecNum = 1 To NumRecs
            NewWork = New clsWork
            Seek(FNum, (RecNum - 1) * 548 + 1)
            FileGet(FNum, InUse)
            FileGet(FNum, WorkID)
            NewWork.IDCode = WorkID
            FileGet(FNum, TitleBytes)
            NewWork.Title = cHtml.ByteArrayToString(TitleBytes)
            FileGet(FNum, CommentBytes)
            NewWork.Comments = cHtml.ByteArrayToString(CommentBytes)
            FileGet(FNum, DescriptionBytes)
            NewWork.Description = cHtml.ByteArrayToString(DescriptionBytes)
            FileGet(FNum, GenreBytes)
            NewWork.Genre = cHtml.ByteArrayToString(GenreBytes)
            FileGet(FNum, WordsBytes)
            NewWork.Words = cHtml.ByteArrayToString(WordsBytes)
            FileGet(FNum, IsTrunked)
            NewWork.Trunked = IsTrunked
            FileGet(FNum, SpareBytes)
            If NewWork.Comments = "-" Then
                NewWork.Comments = ""
            End If
            If NewWork.Description = "-" Then
                NewWork.Description = ""
            End If
            If NewWork.Genre = "-" Then
                NewWork.Genre = ""
            End If
            If NewWork.Words = "-" Then
                NewWork.Words = ""
            End If
            cProject.AddWork(NewWork)
        Next RecNum
        FileClose(FNum)
        Exit Function
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Reads market records of 914 bytes in the same way, with four address lines and the other
    ''' text fields taken from fixed byte arrays. Each market's guidelines come from
    ''' GL&lt;id&gt;.txt in the Guidelines folder beside the data file.
    ''' </summary>
    Private Function ImportV2Markets(ByVal MarketDatFile As String) As Boolean
        Dim InUse As Boolean
        Dim MarketID As Integer
        Dim UpdatedDate As Date
        On Error GoTo L0
        Dim EditorBytes(39) As Byte
        Dim EmailBytes(59) As Byte
        Dim TitleBytes(59) As Byte
        Dim PhoneBytes(59) As Byte
        Dim FaxBytes(59) As Byte
        Dim Address1Bytes(59) As Byte
        Dim Address2Bytes(59) As Byte
        Dim Address3Bytes(59) As Byte
        Dim Address4Bytes(59) As Byte
        Dim URLBytes(79) As Byte
        Dim CommentBytes(199) As Byte
        Dim SpareBytes(99) As Byte
        Dim GuidelineFolder As String
        Dim NumRecs, RecNum, FNum As Integer
        Dim NewMarket As clsMarket
        Dim GuidelineText As String = ""
        FNum = FreeFile()
        FileOpen(FNum, MarketDatFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, -1)
        NumRecs = CInt(LOF(FNum) / 914)
        For RecNum = 1 To NumRecs
            NewMarket = New clsMarket
            Seek(FNum, (RecNum - 1) * 914 + 1)
            FileGet(FNum, InUse)
            FileGet(FNum, MarketID)
            FileGet(FNum, EditorBytes)
            FileGet(FNum, EmailBytes)
            FileGet(FNum, TitleBytes)
            FileGet(FNum, PhoneBytes)
            FileGet(FNum, FaxBytes)
            FileGet(FNum, Address1Bytes)
            FileGet(FNum, Address2Bytes)
            FileGet(FNum, Address3Bytes)
            FileGet(FNum, Address4Bytes)
            FileGet(FNum, URLBytes)
            FileGet(FNum, CommentBytes)
            FileGet(FNum, UpdatedDate)
            FileGet(FNum, SpareBytes)
            NewMarket.IDCode = MarketID
            NewMarket.Address(1) = cHtml.ByteArrayToString(Address1Bytes)
            NewMarket.Address(2) = cHtml.ByteArrayToString(Address2Bytes)
            NewMarket.Address(3) = cHtml.ByteArrayToString(Address3Bytes)
            NewMarket.Address(4) = cHtml.ByteArrayToString(Address4Bytes)
            NewMarket.Comments = cHtml.ByteArrayToString(CommentBytes)
            NewMarket.Editor = cHtml.ByteArrayToString(EditorBytes)
            NewMarket.Email = cHtml.ByteArrayToString(EmailBytes)
            NewMarket.Fax = cHtml.ByteArrayToString(FaxBytes)
            NewMarket.Phone = cHtml.ByteArrayToString(PhoneBytes)
            NewMarket.Title = cHtml.ByteArrayToString(TitleBytes)
            NewMarket.URL = cHtml.ByteArrayToString(URLBytes)
            NewMarket.LastUpdated = UpdatedDate
            GuidelineFolder = IO.Path.Combine(cFile.PathOnly(MarketDatFile), "Guidelines")
            cFile.LoadTextFile(IO.Path.Combine(GuidelineFolder, "GL" & MarketID & ".txt"), GuidelineText, False)
            NewMarket.Guidelines = GuidelineText
            cProject.AddMarket(NewMarket)
        Next RecNum
        FileClose(FNum)
        Exit Function
L0:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Setting CurrentFile to empty also resets ImageFolder. cProject must already exist, because
    ''' Clear is called on it.
    ''' </summary>
    Private Sub ClearProject()
        CurrentFile = ""
        cProject.Clear()
    End Sub

    ''' <summary>
    ''' Opens an article page in the default browser through cWWW.
    ''' </summary>
    Private Sub HowToWriteANovelBySimonLordeliaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HowToWriteANovelBySimonLordeliaToolStripMenuItem.Click
        cWWW.WebSiteVisit("http://www.quillworks.example/HowToWriteANovel.html")
    End Sub
End Class
