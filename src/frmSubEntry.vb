' Runs a modal dialog that creates, edits or shows one submission record, which links a work to a
' market with dates, payment and flags. Each public entry point sets the mode flags and CurrentID,
' calls SetupForm to refill the combos and reset the fields, loads the record with DataToForm when
' editing, then calls ShowDialog. Any control change calls MakeDirty, which reveals Save.
' cmdSave_Click validates, builds a clsSub through FormToData, adds or updates it in cProject,
' raises SaveProject and hides Save again. MakeClean must run after fields are filled, because
' filling them fires the change handlers.
Imports LibSpacejockWin
Imports LibSonar
Imports LibSpacejock.Globals.modStrings
Imports LibSpacejockWin.Globals.modGlobals
Public Class frmSubEntry
	''' <summary>
	''' Set by MakeDirty and cleared by MakeClean; cmdExit_Click checks it to warn before discarding
	''' edits.
	''' </summary>
	Private Dirty As Boolean
	''' <summary>
	''' When true, Save updates an existing record instead of adding one; cmdSave_Click sets it
	''' after the first add so later saves update that record.
	''' </summary>
	Private Editing As Boolean	'Single items
	''' <summary>
	''' Set by ShowSub; SetupForm locks the work and market pickers when it is set, and Save treats
	''' it like Editing.
	''' </summary>
	Private LimitedEditing As Boolean	'Single items
	''' <summary>
	''' -1 marks a new record; FormToData copies it to IDCode only when it is above zero.
	''' </summary>
	Private CurrentID As Integer

	''' <summary>
	''' Raised after every successful add or update so the owner can persist the project.
	''' </summary>
	Public Event SaveProject()


	Public Sub DeleteSub(ByVal IDCode As Integer)

		' Errors are logged with the method name, then Resume Next carries on at the statement
		' after the failing one.
		On Error GoTo ErrorTrap
		cProject.DeleteSubByID(IDCode)

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Public Sub AddSub()

		On Error GoTo ErrorTrap

		Editing = False
		CurrentID = -1	'new
		SetupForm()
		' SetupForm's MakeClean hid Save, so it is shown again here to let an untouched new record
		' be saved with its default values.
		cmdSave.Visible = True
		Me.ShowDialog()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	''' <summary>
	''' Preselects the given work by matching its title. If the match is already at index 0, the
	''' selection does not change and Save stays hidden until another edit.
	''' </summary>
	Public Sub AddSubWithWorkID(ByVal WorkID As Integer)
		Dim Ctr As Integer
		Dim Title As String
		On Error GoTo ErrorTrap

		Editing = False

		SetupForm()
		CurrentID = -1	'new

		Title = cProject.WorkByID(WorkID).Title
		' Matches on display text, so the first of several works with the same title is chosen.
		For Ctr = 0 To cmbWorkTitle.Items.Count - 1
			If cmbWorkTitle.Items(Ctr).ToString = Title Then
				cmbWorkTitle.SelectedIndex = Ctr
				Exit For
			End If
		Next

		Me.ShowDialog()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Public Sub EditSub(ByVal SubIDCode As Integer)
		On Error GoTo ErrorTrap

		Editing = True

		SetupForm()
		CurrentID = SubIDCode
		DataToForm(SubIDCode)
		' DataToForm's control updates fire change handlers that call MakeDirty, so the form is
		' marked clean afterwards.
		MakeClean()

		Me.ShowDialog()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Public Sub ShowSub(ByVal SubIDCode As Integer)
		On Error GoTo ErrorTrap

		' Work and market are locked, but comments, dates, payment and flags stay editable, and
		' Save updates the record.
		LimitedEditing = True
		SetupForm()
		CurrentID = SubIDCode
		DataToForm(SubIDCode)
		MakeClean()

		Me.ShowDialog()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Sub cmbWorkTitle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbWorkTitle.SelectedIndexChanged
		MakeDirty()
	End Sub

	Private Sub cmdAddMarket_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddMarket.Click
		Dim frmMarket As New frmMarket

		On Error GoTo ErrorTrap

		frmMarket.AddMarket()
		FillMarketCombo()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Sub cmdAddWork_Click()
		Dim frmWork As New frmWork

		On Error GoTo ErrorTrap

		frmWork.AddWork()
		FillWorkCombo()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Sub cmdAddStory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddStory.Click
		Dim frmWork As New frmWork
		frmWork.AddWork()
		frmWork.Close()

		'refill drop-down list
		FillWorkCombo()

	End Sub

	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

		On Error GoTo ErrorTrap

		If Dirty = True Then
			' Cancel keeps the dialog open with its edits; OK closes it without saving.
			If MsgBox("You will lose all changes if you exit", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
		End If

		Me.Close()

		Exit Sub

ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		On Error GoTo ErrorTrap

		'Sanity check
		If cmbMarkets.Items.Count = 0 Then
			MsgBox("Please add a market to the database before you attempt to add a submission")
			Exit Sub
		End If

		If cProject.WorkCount = 0 Then
			MsgBox("Please add an item to the database before you attempt to add a submission")
			Exit Sub
		End If

		If cmbMarkets.SelectedIndex = -1 Then
			MsgBox("Please select the market from the drop-down list")
			Exit Sub
		End If

		If cmbWorkTitle.SelectedIndex = -1 Then
			MsgBox("Please select the work from the drop-down list")
			Exit Sub
		End If

		If chkResponse.CheckState = System.Windows.Forms.CheckState.Checked Then
			' Both labels are parsed back from their displayed text; equal dates pass.
			If DateValue(lblResponseDate.Text) < DateValue(lblSubDate.Text) Then
				MsgBox("Response date must be later than submission date")
				Exit Sub
			End If
		End If

		'Save it
		Dim Submission As clsSub = FormToData()

		If Editing Or LimitedEditing Then
			cProject.UpdateSub(Submission)
		Else
			cProject.AddSub(Submission)
			Editing = True
			' Takes the object's IDCode after cProject.AddSub, so FormToData sends it on the next
			' save.
			CurrentID = Submission.IDCode
		End If

		RaiseEvent SaveProject()

		MakeClean()

		Exit Sub
ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	''' <summary>
	''' Any user edit lands here; it only shows Save and sets the flag.
	''' </summary>
	Private Sub MakeDirty()
		cmdSave.Visible = True
		Dirty = True
	End Sub

	Private Sub MakeClean()
		cmdSave.Visible = False
		Dirty = False
	End Sub

	Private Sub SetupForm()
		On Error GoTo ErrorTrap

		' Shows or hides the response-date controls to match the checkbox's current state.
		CheckResponseChecked()		'hides response date box
		FillWorkCombo()				'Fills combobox for fiction works
		FillMarketCombo()			'Fills combobox for markets

		txtComments.Text = ""

		' Filling the combos and clearing comments fire change handlers, so dirtiness is reset
		' only after them.
		MakeClean()

		' Both dates default to today; a loaded record overwrites them in DataToForm.
		lblSubDate.Text = cDateSubs.ShortFormatDate(Now)
		lblResponseDate.Text = cDateSubs.ShortFormatDate(Now)

		If LimitedEditing = True Then
			cmbWorkTitle.Enabled = False
			cmbMarkets.Enabled = False
			cmdAddMarket.Enabled = False
			cmdAddStory.Enabled = False
		Else
			cmbWorkTitle.Enabled = True
			cmbMarkets.Enabled = True
			cmdAddMarket.Enabled = True
			cmdAddStory.Enabled = True
		End If

		Exit Sub
ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	''' <summary>
	''' Items are plain title strings, so other methods match and look up works by title text.
	''' Errors here are skipped without logging.
	''' </summary>
	Private Sub FillWorkCombo()
		Dim WorkItem As clsWork
		'fill combobox with fiction titles
		'========================================

		On Error GoTo ErrorTrap

		cmbWorkTitle.Items.Clear()
		For	Each WorkItem In cProject.Works
			cmbWorkTitle.Items.Add(WorkItem.Title)
		Next

		If cmbWorkTitle.Items.Count = 0 Then
			' The placeholder keeps index 0 selectable when the project has no works.
			cmbWorkTitle.Items.Add("No Works")
		End If

		cmbWorkTitle.SelectedIndex = 0


		Exit Sub
ErrorTrap:
		Resume Next
	End Sub

	''' <summary>
	''' Items are clsMarket objects displayed through TitleSpecial. Each market with an open
	''' submission gets its Suffix set to " *". The Suffix is written onto the objects from
	''' cProject.Markets, not onto copies made here.
	''' </summary>
	Private Sub FillMarketCombo()
		Dim MarketItem As clsMarket
		'fill combobox with markets
		'================================
		On Error GoTo ErrorTrap
		cmbMarkets.Items.Clear()
		cmbMarkets.DisplayMember = "TitleSpecial"

		'Fill combobox
		For	Each MarketItem In cProject.Markets
			If cProject.MarketHasOpenSub(MarketItem.IDCode()) Then
				MarketItem.Suffix = " *"
			Else
				MarketItem.Suffix = ""
			End If

			cmbMarkets.Items.Add(MarketItem)
		Next

		' With no markets, SelectedIndex stays -1, and cmdSave_Click reports it.
		If cmbMarkets.Items.Count > 0 Then cmbMarkets.SelectedIndex = 0

		Exit Sub
ErrorTrap:
		Resume Next
	End Sub

	''' <summary>
	''' Looks up the market and work titles from their IDs, then selects the combo entries whose
	''' titles match. Entries with no match keep the index SetupForm chose.
	''' </summary>
	Private Sub DataToForm(ByVal SubID As Integer)
		Dim Ctr As Integer
		Dim WorkID As Integer
		Dim MarketID As Integer
		Dim MarketTitle As String
		Dim WorkTitle As String

		On Error GoTo ErrorTrap

		Dim Submission As clsSub = cProject.SubByID(SubID)

		'Get info from the clsSub object and put it into the form
		'========================================================
		txtComments.Text = Submission.Comments	'get the comment 

		MarketID = Submission.MarketID
		MarketTitle = cProject.MarketByID(MarketID).Title

		WorkID = Submission.WorkID
		WorkTitle = cProject.WorkByID(WorkID).Title

		For Ctr = 0 To cmbMarkets.Items.Count - 1	'get market 
			If CType(cmbMarkets.Items(Ctr), clsMarket).Title = MarketTitle Then
				cmbMarkets.SelectedIndex = Ctr
				Exit For
			End If
		Next

		For Ctr = 0 To cmbWorkTitle.Items.Count - 1	' get work 
			If cmbWorkTitle.Items(Ctr).ToString = WorkTitle Then
				cmbWorkTitle.SelectedIndex = Ctr
				Exit For
			End If
		Next

		lblSubDate.Text = cDateSubs.ShortFormatDate(Submission.DateSent)	'get sub date   
		txtPayment.Text = Format(Submission.Payment, "0.00")

		' An OA date of 0 is 30 Dec 1899. FormToData stores OA -1 (29 Dec 1899) for "no response",
		' which fails this test and leaves the box unchecked.
		If Submission.Dateback > System.DateTime.FromOADate(0) Then		'get response date   
			lblResponseDate.Text = cDateSubs.ShortFormatDate(Submission.Dateback)
			chkResponse.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			' The response label keeps today's date from SetupForm, ready if the box is checked
			' later.
			chkResponse.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If

		If Submission.Published Then
			chkPublished.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkPublished.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If

		If Submission.Sale Then
			chkSale.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkSale.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If


		MakeClean()

		Exit Sub
ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Function FormToData() As clsSub

		On Error GoTo ErrorTrap

		Dim Submission As New clsSub
		' For a new record, CurrentID is -1, so IDCode keeps clsSub's default.
		If CurrentID > 0 Then Submission.IDCode = CurrentID
		Submission.Comments = ""	'not sure why I need this?
		If chkResponse.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			' OA -1 is the "no response" marker that DataToForm tests against OA 0.
			Submission.Dateback = System.DateTime.FromOADate(-1)
		Else
			Submission.Dateback = DateValue(lblResponseDate.Text)
		End If

		If chkPublished.CheckState = System.Windows.Forms.CheckState.Checked Then
			Submission.Published = True
		Else
			Submission.Published = False
		End If

		If chkSale.CheckState = System.Windows.Forms.CheckState.Checked Then
			Submission.Sale = True
		Else
			Submission.Sale = False
		End If

		' Val reads the leading number: "12.50abc" gives 12.5, and empty text gives 0.
		Submission.Payment = Val(txtPayment.Text)
		Submission.DateSent = DateValue(lblSubDate.Text)

		' cmdSave_Click has already made sure a market is selected, so the cast has an item to
		' work on.
		Submission.MarketID = CType(cmbMarkets.SelectedItem, clsMarket).IDCode
		' The work ID is resolved from the selected title text, because the combo holds strings,
		' not work objects.
		Submission.WorkID = cProject.WorkIDByTitle(cmbWorkTitle.Items(cmbWorkTitle.SelectedIndex).ToString)
		Submission.Comments = txtComments.Text

		FormToData = Submission

		Exit Function
ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Function

	Private Sub frmSubEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		' Saves this window's settings under the key that frmSubEntry_Load reads.
		cSettingsW.StoreWindowSettings("SubEntry", Me)

	End Sub

	Private Sub frmSubEntry_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrorTrap

		Icon = frmMain.Icon

		' Restores the window's settings saved under "SubEntry" when it last closed.
		cSettingsW.ReadWindowSettings("SubEntry", Me, True)

		SetTextHandlers(Me)

		Exit Sub
ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	''' <summary>
	''' Recurses through container controls so every TextBox at any depth marks the form dirty.
	''' txtComments and txtPayment also have their own handlers, so MakeDirty runs twice for them,
	''' with the same result.
	''' </summary>
	Private Sub SetTextHandlers(ByRef ParentControl As Control)
		Dim Ctrl As Control
		For	Each Ctrl In ParentControl.Controls
			If TypeOf Ctrl Is TextBox Then
				AddHandler Ctrl.TextChanged, AddressOf All_TextChanged
			End If
			SetTextHandlers(Ctrl)
		Next
	End Sub

	Private Sub All_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MakeDirty()
	End Sub

	''' <summary>
	''' Response date, its caption and Frame2 are shown only while the response box is checked.
	''' </summary>
	Private Sub CheckResponseChecked()
		On Error GoTo ErrorTrap

		'Is it checked or not?
		'=======================

		'Set label
		'==============
		If chkResponse.CheckState = System.Windows.Forms.CheckState.Checked Then
			lblResponseDate.Visible = True
			lblDt2.Visible = True
			Frame2.Visible = True
		Else
			lblResponseDate.Visible = False
			lblDt2.Visible = False
			Frame2.Visible = False
		End If

		Exit Sub
ErrorTrap:
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Sub lblResponseDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblResponseDate.Click
		' Any failure, such as label text that does not parse as a date, skips that statement and
		' continues.
		On Error Resume Next
		Dim NewDate As Date = cGetDate.GetDate("Enter Submission Date", DateValue(lblResponseDate.Text))
		' A returned date whose OA value rounds to 0 is treated as no choice, and the label is
		' left unchanged.
		If CLng(NewDate.ToOADate()) <> 0 Then
			lblResponseDate.Text = cDateSubs.ShortFormatDate(NewDate)
			MakeDirty()
		End If
	End Sub

	Private Sub lblSubDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSubDate.Click
		On Error Resume Next
		Dim NewDate As Date = cGetDate.GetDate("Enter Submission Date", DateValue(lblSubDate.Text))
		If CLng(NewDate.ToOADate()) <> 0 Then
			lblSubDate.Text = cDateSubs.ShortFormatDate(NewDate)
			MakeDirty()
		End If
	End Sub

	Private Sub txtComments_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtComments.TextChanged
		MakeDirty()
	End Sub

	Private Sub txtPayment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPayment.TextChanged
		MakeDirty()
	End Sub

	Private Sub chkResponse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResponse.CheckedChanged
		' Visibility is updated first, so the date is shown as soon as the box is checked.
		CheckResponseChecked()

		MakeDirty()
	End Sub

	Private Sub chkSale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSale.CheckedChanged
		MakeDirty()
	End Sub

	Private Sub chkPublished_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPublished.CheckedChanged
		MakeDirty()
	End Sub

	Private Sub cmbMarkets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMarkets.SelectedIndexChanged
		MakeDirty()
	End Sub

	Private Sub FrameMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FrameMain.Enter

	End Sub

End Class
