' Runs the dialog for adding, editing or deleting one work and lists that work's submissions.
' AddWork, EditWork and DeleteWork set Editing and CurrentID, fill the controls through
' DataToForm, reset the form with SetupForm and MakeClean, fill the list with LoadSubs, and then
' show the form. Any edit calls MakeDirty, which reveals Save. Save builds a clsWork from the
' controls with FormToData, adds it to cProject or updates it there, raises SaveProject and hides
' Save again. Most routines log errors to cLog and Resume Next, so a failing statement is skipped
' and the routine carries on.
Option Strict On
Option Explicit On
Imports LibSpacejock.SJWindows.Controls
Imports System.IO
Imports LibSonar
Imports LibSonar.Globals
Imports LibSpacejockWin
Imports LibSpacejock.SJFile
Imports LibSpacejock
Imports LibSpacejockWin.Globals

Public Class frmWork

    ''' <summary>
    ''' Raised after each accepted save, once cProject holds the added or updated work.
    ''' </summary>
    Public Event SaveProject()
    ''' <summary>
    ''' True after any text, trunk or image change since the last load or save; it controls whether
    ''' Save is shown and whether Exit warns.
    ''' </summary>
    Private Dirty As Boolean
    ''' <summary>
    ''' False for a work that has never been saved; it chooses UpdateWork over AddWork and decides
    ''' whether submissions can be added.
    ''' </summary>
    Private Editing As Boolean
    ''' <summary>
    ''' -1 while adding; FormToData copies it into the work only when it is above zero.
    ''' </summary>
    Private CurrentID As Integer

    ''' <summary>
    ''' No work is loaded into the controls here, and with Editing False the first save goes through
    ''' cProject.AddWork.
    ''' </summary>
    Public Sub AddWork()
        ' With Resume Next, an error in any step is logged and the remaining steps still run.
        On Error GoTo ErrorTrap
        Editing = False
        CurrentID = -1
        SetupForm()
        ' Blocks until Exit closes the form.
        Me.ShowDialog()
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' The work and its submissions are loaded and the form is shown non-modally, so the user can
    ''' see what would go while the confirmation box is open; the form is hidden whatever the
    ''' answer.
    ''' </summary>
    Public Sub DeleteWork(IDCode As Integer)
        On Error GoTo ErrorTrap

        Dim Response As Integer
        DataToForm(IDCode)
        SetupForm()
        LoadSubs(IDCode)
        ' Loading text can fire the TextChanged handlers and mark the form dirty, so the flag is
        ' cleared after everything is loaded.
        MakeClean()
        Show()
        Response = MsgBox("Are you sure you wish to delete this work?" & vbCr & _
                "(All submissions for the work will go as well)", MsgBoxStyle.OkCancel)
        Hide()
        ' Cancel or closing the box keeps the work.
        If Response = MsgBoxResult.Ok Then
            Call DeleteIt(IDCode)
            Call MsgBox("Work deleted", MsgBoxStyle.OkOnly)
        End If
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub EditWork(IDCode As Integer)
        On Error GoTo ErrorTrap
        ' Editing and CurrentID must be set before SetupForm, which reads Editing to show the
        ' add-submission button.
        Editing = True
        CurrentID = IDCode
        DataToForm(IDCode)
        SetupForm()
        LoadSubs(IDCode)
        MakeClean()
        Me.ShowDialog()
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub chkTrunk_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkTrunk.CheckStateChanged
        MakeDirty()
    End Sub

    ''' <summary>
    ''' Submissions need a saved work to attach to, so nothing happens until the work is in editing
    ''' mode; the list is reloaded after the submission dialog call returns.
    ''' </summary>
    Private Sub cmdAddSub_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdAddSub.Click
        On Error GoTo ErrorTrap
        Dim CurrentWorkID As Integer
        Dim F As frmSubEntry
        If Editing = True Then
            CurrentWorkID = CurrentID
            F = New frmSubEntry
            F.AddSubWithWorkID(CurrentWorkID)
            F.Close()
            F = Nothing
            LoadSubs(CurrentWorkID)
        End If
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub MakeClean()
        cmdSave.Visible = False
        Dirty = False
    End Sub

    ''' <summary>
    ''' Each selected row's Tag holds a submission ID. Only IDs that cProject reports as in use are
    ''' deleted, and the list is rebuilt for CurrentID afterwards.
    ''' </summary>
    Private Sub cmdDelSub_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDelSub.Click
        Dim IDCode As Integer
        Dim LI As ListViewItem
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("Are you sure you want to delete the selected submission(s)?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        For Each LI In ListView1.SelectedItems
            IDCode = CInt(LI.Tag)
            If cProject.SubIDUsed(IDCode) Then
                Call cProject.DeleteSubByID(IDCode)
            End If
        Next LI
        LoadSubs(CurrentID)
    End Sub

    ''' <summary>
    ''' The warning appears only when there are unsaved changes; Cancel leaves the form open.
    ''' </summary>
    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        On Error GoTo ErrorTrap
        If Dirty = True Then
            If MsgBox("You will lose all changes if you exit", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If
        Close()
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmdSave_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSave.Click
        On Error GoTo ErrorTrap
        Dim cTempWork As clsWork
        ' An empty title stops the save before FormToData or cProject is touched.
        If txtTitle.Text = "" Then
            Call MsgBox("You must enter a title!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        cTempWork = FormToData()
        If Editing Then
            Call cProject.UpdateWork(cTempWork)
        Else
            Call cProject.AddWork(cTempWork)
            ' After the first add the form switches to editing mode. The new ID is read from
            ' cTempWork after AddWork, so later saves update that same work.
            Editing = True
            CurrentID = cTempWork.IDCode
        End If
        RaiseEvent SaveProject()
        MakeClean()
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub frmWork_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window layout under the "Work" key, which frmWork_Load reads back.
        cSettingsW.StoreWindowSettings("Work", Me)
    End Sub

    Private Sub frmWork_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        cSettingsW.ReadWindowSettings("Work", Me, True)

        ' Handlers are attached once the form loads, so text set before the first Show or
        ' ShowDialog does not go through MakeDirty.
        Call SetTextHandlers(Me)
    End Sub

    ''' <summary>
    ''' Recurses into every child control, so text boxes inside tab pages and other containers also
    ''' get the dirty handler.
    ''' </summary>
    Private Sub SetTextHandlers(ByRef ParentControl As Control)
        Dim ctl As Control
        For Each ctl In ParentControl.Controls
            If TypeOf ctl Is TextBox Then
                AddHandler ctl.TextChanged, AddressOf All_TextChanged
            End If
            SetTextHandlers(ctl)
        Next ctl
    End Sub

    Private Sub All_TextChanged(eventSender As Object, eventArgs As EventArgs)
        MakeDirty()
    End Sub

    Private Sub Label7_Click()

    End Sub

    Private Sub ListView1_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles ListView1.DoubleClick
        On Error GoTo ErrorTrap
        Dim SubID As Integer
        Dim F As frmSubEntry
        ' A missing focused item, or a row whose Tag converts to 0 such as the "No submissions"
        ' row, leaves the dialog closed.
        If ListView1.FocusedItem Is Nothing Then
        Else
            SubID = CInt(ListView1.FocusedItem.Tag)
            If SubID = 0 Then
            Else
                F = New frmSubEntry
                Call F.ShowSub(SubID)
                F.Close()
                F = Nothing
                Call LoadSubs(CurrentID)
            End If
        End If
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Save starts hidden, and the add-submission button shows only in editing mode.
    ''' </summary>
    Private Sub SetupForm()
        On Error GoTo ErrorTrap
        MakeClean()
        If Editing Then
            cmdAddSub.Visible = True
        Else
            cmdAddSub.Visible = False
        End If
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub DataToForm(IDCode As Integer)
        On Error GoTo ErrorTrap
        Dim cTempWork As clsWork
        ' DisplayImage also sets picThumbnail.Tag, and FormToData later saves that value as the
        ' work's image file.
        cTempWork = cProject.WorkByID(IDCode)
        txtComments.Text = cTempWork.Comments
        txtDescription.Text = cTempWork.Description
        txtGenre.Text = cTempWork.Genre
        txtTitle.Text = cTempWork.Title
        txtWords.Text = cTempWork.Words
        txtFilename.Text = cTempWork.Filename
        DisplayImage(cProject, cTempWork.ImageFile)
        If cTempWork.Trunked = True Then
            chkTrunk.CheckState = CheckState.Checked
        Else
            chkTrunk.CheckState = CheckState.Unchecked
        End If
        MakeClean()
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Function FormToData() As clsWork
        On Error GoTo ErrorTrap
        ' A fresh clsWork is built on each call, so fields not set here keep the values a new
        ' clsWork starts with.
        Dim cTempWork As New clsWork

        If CurrentID > 0 Then cTempWork.IDCode = CurrentID
        cTempWork.Comments = txtComments.Text
        cTempWork.Description = txtDescription.Text
        cTempWork.Genre = txtGenre.Text
        cTempWork.Title = txtTitle.Text
        cTempWork.Words = txtWords.Text
        cTempWork.Filename = txtFilename.Text
        ' The Tag holds whatever path DisplayImage last stored, or is cleared when no image could
        ' be shown.
        cTempWork.ImageFile = CStr(picThumbnail.Tag)

        If chkTrunk.CheckState = CheckState.Checked Then
            cTempWork.Trunked = True
        Else
            cTempWork.Trunked = False
        End If

        FormToData = cTempWork
        Exit Function
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    Private Sub MakeDirty()
        ' Only the first change does anything; later calls find Dirty already True.
        If Dirty = False Then
            Dirty = True
            cmdSave.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list by scanning all of cProject.Subs for this work ID. The counters are locals
    ''' that start at zero on each call.
    ''' </summary>
    Private Sub LoadSubs(WorkID As Integer)
        On Error GoTo ErrorTrap
        Dim cMainSub As clsSub
        Dim cMarket As clsMarket
        Dim cLabel As String
        Dim Earnings As Decimal
        Dim SoldTimes As Integer
        Dim SubbedTimes As Integer
        Dim Item As ListViewItem

        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        ' Columns split the client width 25/75; for example, a width of 400 gives 100 and 300.
        ListView1.Columns(0).Width = CInt(ListView1.ClientSize.Width * 0.25)
        ListView1.Columns(1).Width = CInt(ListView1.ClientSize.Width * 0.75)

        For Each cMainSub In cProject.Subs
            If cMainSub.WorkID = WorkID Then
                cMarket = cProject.MarketByID(cMainSub.MarketID)
                If cMainSub.Sale Then
                    SoldTimes = SoldTimes + 1
                    cLabel = " (" & Format(cMainSub.Payment, "0.00") & ")"
                Else
                    cLabel = ""
                End If
                ' A DateSent equal to the default Date value counts as never sent and is not added
                ' to the Subbed count.
                If cMainSub.DateSent = #12:00:00 AM# Then
                Else
                    SubbedTimes = SubbedTimes + 1
                End If
                ' A sale is shown by its return date in green with the payment, a submission whose
                ' Dateback is not after the OLE Automation zero date is shown as sent, and any
                ' other submission is shown as returned in red.
                If cMainSub.Sale Then '-- SOLD
                    Item = ListView1.Items.Add(Format(cMainSub.Dateback, "yyyy-MM-dd"))
                    Item.SubItems.Add("$ Sold  to " & cMarket.Title & cLabel)
                    Item.Tag = cMainSub.IDCode
                    Item.UseItemStyleForSubItems = True
                    Item.ForeColor = Color.DarkGreen
                ElseIf cMainSub.Dateback <= Date.FromOADate(0) Then
                    Item = ListView1.Items.Add(Format(cMainSub.DateSent, "yyyy-MM-dd"))
                    Item.SubItems.Add("> Sent to " & cMarket.Title)
                    Item.Tag = cMainSub.IDCode
                Else
                    Item = ListView1.Items.Add(Format(cMainSub.Dateback, "yyyy-MM-dd"))
                    Item.SubItems.Add("< Returned by " & cMarket.Title)
                    Item.Tag = cMainSub.IDCode
                    Item.UseItemStyleForSubItems = True
                    Item.ForeColor = Color.DarkRed
                End If
                ' Payment is added for every matching submission, not only for sales.
                Earnings = Earnings + cMainSub.Payment
            End If
        Next cMainSub

        ' The placeholder row has no Tag, and Delete is disabled while it is shown. For example,
        ' three submissions with one sale of 25.5 give "Income: 25.50", "Sold: once" and the
        ' Subbed count from the sent dates.
        If ListView1.Items.Count = 0 Then
            Item = ListView1.Items.Add("No submissions")
            lblEarnings.Text = "Income: N/A"
            lblSoldTimes.Text = "Sold: N/A times"
            lblSubbed.Text = "Subbed: N/A times"
            cmdDelSub.Enabled = False
        Else
            lblEarnings.Text = "Income: " & CType(IIf(Earnings = 0, "Nil", Format(Earnings, "0.00")), String)
            lblSoldTimes.Text = "Sold: " & CType(IIf(SoldTimes = 1, "once", SoldTimes & " times"), String)
            lblSubbed.Text = "Subbed: " & CType(IIf(SubbedTimes = 1, "once", SubbedTimes & " times"), String)
            cmdDelSub.Enabled = True
        End If
        ListView1.EndUpdate()
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub DeleteIt(WorkIDCode As Integer)
        On Error GoTo ErrorTrap
        ' Deletes the work record first and then every submission carrying its ID.
        Call cProject.DeleteWorkByID(WorkIDCode)
        Call cProject.DeleteSubsBelongingToWork(WorkIDCode)
        Exit Sub
ErrorTrap:
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmdOpenFile_Click(sender As Object, e As EventArgs) Handles cmdOpenFile.Click
        If cFile.FileExists(txtFilename.Text) Then
            cFile.RunFile(txtFilename.Text)
        Else
            Call MsgBox("File not found", MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' SelectAndCopyImage returns an empty string when no file was chosen, and the current
    ''' thumbnail then stays as it is.
    ''' </summary>
    Private Sub cmdChoosePic_Click(sender As Object, e As EventArgs) Handles cmdChoosePic.Click
        Try
            Dim ImgName As String
            ImgName = SelectAndCopyImage(cProject)
            If ImgName <> "" Then
                Call DisplayImage(cProject, ImgName)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Starts browsing in the last source folder, or in Documents when that folder no longer
    ''' exists. It copies the chosen image into ImageFolder under its own file name, remembers the
    ''' source folder and marks the form dirty. It returns the bare file name, or "" if nothing was
    ''' picked.
    ''' </summary>
    Public Function SelectAndCopyImage(ByRef cProject As clsProject) As String

        Dim sImageFile As String = ""
        Dim ImageFileToCopy As String
        Dim Folder As String
        Dim ImageSource As String

        Folder = cSettings.sGet("SourceImageFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        If cFile.FolderExists(Folder) = False Then
            Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If
        ImageFileToCopy = cFileSel.GetFile(Folder, ImageExtensions)
        If ImageFileToCopy <> "" Then
            ImageSource = IO.Path.Combine(ImageFolder, cFile.FileOnly(ImageFileToCopy))
            cFile.CopyFile(ImageFileToCopy, ImageSource)
            sImageFile = cFile.FileOnly(ImageSource)
            cSettings.sSet("SourceImageFolder", cFile.PathOnly(ImageFileToCopy))
            MakeDirty()
        End If
        Return sImageFile
    End Function

    ''' <summary>
    ''' Scales the picture to the tab page's width and keeps its aspect ratio, then shrinks it if it
    ''' is too tall. For example, an 800x600 image has a ratio of 0.75; a tab 410 wide gives
    ''' 400x300, and if the tab is 250 high the height is capped at 234 and the width becomes 312.
    ''' </summary>
    Public Sub DisplayImage(ByRef cProject As clsProject, ImageFile As String)
        On Error GoTo ErrorTrap
        Dim TempImage As PictureBox
        Dim Ratio As Single
        TempImage = New PictureBox
        ' The old image and its path are cleared before the early exits, so a work without an image
        ' never shows or saves the previous work's picture.
        picThumbnail.Image = Nothing
        picThumbnail.Tag = Nothing
        If cFile.FileOnly(ImageFile) = "" Then Exit Sub
        ImageFile = IO.Path.Combine(ImageFolder, ImageFile)
        If cFile.FileExists(ImageFile) = False Then Exit Sub
        ' The image is loaded into a temporary PictureBox, and picThumbnail receives it only after
        ' the sizing is done.
        TempImage.Image = Image.FromFile(ImageFile)
        Ratio = CSng(TempImage.Image.Height / TempImage.Image.Width)
        picThumbnail.Top = 8
        picThumbnail.Left = 5
        picThumbnail.Width = TabPage4.Width - 10
        picThumbnail.Height = CInt(picThumbnail.Width * Ratio)
        If picThumbnail.Height > TabPage4.Height - 16 Then
            picThumbnail.Height = TabPage4.Height - 16
            picThumbnail.Width = CInt(picThumbnail.Height / Ratio)
        End If
        picThumbnail.Image = TempImage.Image
        picThumbnail.Tag = ImageFile
        TempImage.Image = Nothing
        Exit Sub
ErrorTrap:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

End Class
