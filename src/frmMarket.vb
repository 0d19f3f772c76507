' Runs a modal dialog for adding or editing one market held in cProject: AddMarket or EditMarket
' sets Editing and CurrentID, fills the controls, then calls ShowDialog. Any text change marks the
' form dirty and shows the Save button, and saving copies the controls into a new clsMarket, adds
' or updates it in cProject, and raises SaveProject. CurrentID also drives FillList, which lists
' the submissions made to this market. A double-click opens one in frmSubEntry and then rebuilds
' the list. The handlers share the dirty flag, the address box array and the column sorter.
Option Strict Off
Option Explicit On

Imports LibSpacejockWin
Imports LibSpacejockWin.Globals

	
Partial Public Class frmMarket

    
    ''' <summary>
    ''' Raised after each successful save so the owner of this form can persist the project.
    ''' </summary>
    Public Event SaveProject()
	''' <summary>
	''' Set by MakeDirty on the first text change and cleared by MakeClean; while true, Exit asks
	''' before discarding and the Save button is visible.
	''' </summary>
	Private Dirty As Boolean
	''' <summary>
	''' Chooses update over add in cmdSave_Click, and becomes true after the first add so later
	''' saves update that same market.
	''' </summary>
	Private Editing As Boolean
	''' <summary>
	''' Market being shown: -1 for a new one, otherwise its IDCode. FormToData copies it only when
	''' positive, and FillList keeps subs whose MarketID equals it.
	''' </summary>
	Private CurrentID As Integer
	''' <summary>
	''' Upper bound 4 gives five slots, but SetupAddressBoxes fills only 0 to 3, so slot 4 stays
	''' Nothing.
	''' </summary>
	Private txtAddress(4) As System.Windows.Forms.TextBox
	Private lvwColumnSorter As New LibSpacejockWin.clsListViewSort
	
	''' <summary>
	''' The On Error handlers here and below log the error and resume at the next statement, so a
	''' failing step is skipped rather than ending the method.
	''' </summary>
	Public Sub AddMarket()
		
		On Error GoTo EH
		
		Editing = False
		
		' -1 is never positive, so FormToData leaves the new market's IDCode alone.
		CurrentID = - 1
		
		' Clears any dirty state left from an earlier use of this form, which Close does not
		' dispose.
		MakeClean()
		
		Me.ShowDialog()
		
		Exit Sub
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Public Sub EditMarket(ByVal IDCode As Integer)
		
		On Error GoTo EH
		
		Editing = True
		
		CurrentID = IDCode
		
		' The controls' Handles-based TextChanged handlers are already live, so filling them marks
		' the form dirty; the MakeClean call after FillList undoes that before the user sees the
		' form.
		DataToForm(IDCode)
		
        FillList()

        MakeClean()
		
		Me.ShowDialog()
		
		Exit Sub
		
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub MakeClean()
		
		On Error GoTo EH
		
		cmdSave.Visible = False
		
		Dirty = False
		
		cDelay.RegularDoEvents()
		
		Exit Sub
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
		
		On Error GoTo EH
		
		If Not txtURL.Text = "" Then
			
			If InStr(1, txtURL.Text, "http://", CompareMethod.Text) = 0 And InStr(1, txtURL.Text, "https://", CompareMethod.Text) = 0 Then
				
				cWWW.WebSiteVisit("http://" & Trim(txtURL.Text))
				
			Else
				
				cWWW.WebSiteVisit(txtURL.Text)
				
			End If
			
		End If
		
		
		
		Exit Sub
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub cmdClip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClip.Click
		
		Dim sAddressString As String = ""
		
		' The clipboard is still set after a caught error, using whatever lines were built before
		' it.
		Try
			
			
			sAddressString = txtTitle.Text & vbCrLf
			
			sAddressString = sAddressString & txtAddress1.Text & vbCrLf
			
			sAddressString = sAddressString & txtAddress2.Text & vbCrLf
			
			sAddressString = sAddressString & txtAddress3.Text & vbCrLf
			
			sAddressString = sAddressString & txtAddress4.Text
			
			
		Catch ex As Exception
			
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
			
		End Try
		
		My.Computer.Clipboard.Clear()
		
		My.Computer.Clipboard.SetText(sAddressString)
		
	End Sub
	
	Private Sub cmdEmail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmail.Click
		
		If Not txtEmail.Text = "" Then
			
			cWWW.WebSiteVisit("mailto:" & txtEmail.Text)
			
		End If
		
	End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		
		Dim result As MsgBoxResult

		On Error GoTo EH
		
		If Dirty Then
			
			' Only OK goes on to close; Cancel keeps the form open with its edits.
			result = MsgBox("You will lose all changes if you exit", MsgBoxStyle.OkCancel)
			
			If result = vbCancel Then
				
				Exit Sub
				
			End If
			
		End If
		
		' Closing a modal form returns control from ShowDialog to the caller without disposing it.
		Me.Close()
		
		cDelay.DoEvents()
		
		Exit Sub
		
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub cmdLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLabel.Click
		
		' **************************************************************
        ' Draw a label
		' **************************************************************

		Try
			
			Dim Printer As New clsPrintLabels
			
			Printer.PrintLabel(txtTitle.Text, txtEditor.Text, txtAddress(0).Text, txtAddress(1).Text, txtAddress(2).Text, txtAddress(3).Text)
			
		Catch ex As Exception
			
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
			
		End Try
		
	End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		
		On Error GoTo EH
		
		If txtTitle.Text = "" Then
			
			MsgBox("You must enter a title!")
			
			Exit Sub
			
		End If
		
		' FormToData has no check of its own, so a blank title is stopped before this point.
		Dim NewMarket As LibSonar.clsMarket = FormToData()
		
		If Editing Then
			
			cProject.UpdateMarket(NewMarket)
			
		Else
			
			cProject.AddMarket(NewMarket)
			Editing = True
			' Reads back the IDCode the market carries after AddMarket, so FillList and later
			' updates refer to the stored market.
			CurrentID = NewMarket.IDCode
			
		End If
		
		RaiseEvent SaveProject()
		
		' Hides Save again, so the next edit shows it again.
		MakeClean()
		
		Exit Sub
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub cmdViewSub_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		On Error GoTo EH
		
		ViewSelected()
		
		Exit Sub
		
EH: 
		cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub ViewSelected()
		
		Dim SelectedSubID As Integer
		
		
        On Error GoTo EH

        ' Tag holds the sub's IDCode from FillList, and 0 is treated as no selection.
        If ListView1.FocusedItem Is Nothing Then Exit Sub
				
        SelectedSubID = ListView1.FocusedItem.Tag
        
        If Not SelectedSubID = 0 Then

            Dim EditorForm As New frmSubEntry()

            EditorForm.ShowSub(SelectedSubID)

            ' Rebuilds the list after the sub dialog closes, so any change to the sub's dates or
            ' sale status is shown.
            FillList()
            
        End If
        
        
        Exit Sub

EH:        
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
        
    End Sub
    
   
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
		
		' Determine whether the column is the same as the last column clicked
		If e.Column = lvwColumnSorter.SortColumn Then
			' Reverse the current sort direction for this column.
			If lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending Then
				lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Descending
			Else
				lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
			End If
		Else
			' Set the column number that is to be sorted; default to ascending.
			lvwColumnSorter.SortColumn = e.Column
			lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
		End If
		
		' Perform the sort with these new sort options.
		Me.ListView1.Sort()
		
	End Sub
	
	Private Sub frmMarket_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		' Uses the same "Market" key that Load reads, so size and position come back on the next
		' open.
		cSettingsW.StoreWindowSettings("Market", Me)

		
	End Sub
	
	Private Sub frmMarket_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Icon = frmMain.Icon
				
		cSettingsW.ReadWindowSettings("Market", Me, True)
		
		' Set listview ordering class
		Me.ListView1.ListViewItemSorter = lvwColumnSorter

        ' Load runs at ShowDialog, after DataToForm, so both set up the array; repeating it only
        ' reassigns the same four boxes.
        SetupAddressBoxes()

        ' Walks every nested control, which also covers text boxes with no Handles entry, such as
        ' txtComments; because this runs at Load, the fills done earlier in DataToForm never reach
        ' these added handlers.
        SetTextHandlers(Me)

	End Sub

    ''' <summary>
    ''' The array holds the address boxes from top to bottom, txtAddress1 to txtAddress4, whatever
    ''' the order of PanelAddr.Controls.
    ''' </summary>
    Private Sub SetupAddressBoxes()
		
        Dim ctl As System.Windows.Forms.Control
		
        Dim i As Integer = 0
		
        For Each ctl In New Control() {txtAddress1, txtAddress2, txtAddress3, txtAddress4}
			
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
				
                ' All four listed controls are TextBoxes, so i ends at 4 and slots 0 to 3 hold
                ' Address1 to Address4 in order.
                txtAddress(i) = ctl
				
                i = i + 1
				
            End If
        Next ctl
		
	End Sub
	
    Private Sub SetTextHandlers(ByRef ParentControl As Control)

        Dim ctl As Control

        For Each ctl In ParentControl.Controls

            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                AddHandler ctl.TextChanged, AddressOf All_TextChanged
            End If

            ' Recurses into every control, including text boxes, so boxes inside panels or group
            ' boxes are reached at any depth.
            SetTextHandlers(ctl)

        Next ctl

    End Sub
    
   
    
    Private Sub All_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        MakeDirty()

    End Sub

    ''' <summary>
    ''' The address array must be built here because EditMarket calls this before ShowDialog
    ''' triggers Load.
    ''' </summary>
    Private Sub DataToForm(ByVal IDCode As Integer)

        On Error GoTo EH

        Dim m As LibSonar.clsMarket
        Dim i As Integer = 0

        ' *******************************************
        ' Get the market from the project

        m = cProject.MarketByID(IDCode)

        ' *******************************************
        ' Set up the address control array

        Call SetupAddressBoxes()

        ' *******************************************
        ' Enter data into the controls

        txtComments.Text = Trim(m.Comments)
        txtTitle.Text = Trim(m.Title)

        For i = 0 To 3
            ' Market addresses are numbered from 1 and the array from 0, so slot 0 shows
            ' Address(1), slot 3 shows Address(4).
            txtAddress(i).Text = Trim(m.Address(i + 1))
        Next

        txtEditor.Text = Trim(m.Editor)
        txtEmail.Text = Trim(m.Email)
        txtFax.Text = Trim(m.Fax)
        txtPhone.Text = Trim(m.Phone)
        txtURL.Text = Trim(m.URL)

        ' *******************************

        txtGuidelines.Text = m.Guidelines

        MakeClean()

        Exit Sub

EH:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

        
    End Sub

    Private Function FormToData() As LibSonar.clsMarket

        On Error GoTo EH

        Dim Market As New LibSonar.clsMarket
        Dim i As Integer = 0

        ' A new market (CurrentID -1) keeps whatever IDCode clsMarket starts with.
        If CurrentID > 0 Then Market.IDCode = CurrentID
        Market.Comments = txtComments.Text
        Market.Title = txtTitle.Text

        For i = 0 To 3
            Market.Address(i + 1) = txtAddress(i).Text
        Next

        Market.Editor = txtEditor.Text
        Market.Email = txtEmail.Text
        Market.Fax = txtFax.Text
        Market.Phone = txtPhone.Text
        Market.URL = txtURL.Text
        Market.Guidelines = txtGuidelines.Text

        FormToData = Market

        Exit Function

EH:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function
   
    Private Sub ListView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.DoubleClick

        ViewSelected()

    End Sub


    Private Sub MakeDirty()

        ' Text changes can reach this through both the Handles clause and the handlers added at
        ' Load, and the early exit makes the repeat calls harmless.
        If Dirty = True Then Exit Sub

        Dirty = True

        cmdSave.Visible = True

    End Sub

    Private Sub DeleteIt(ByVal IDCode As Integer)

        On Error GoTo EH

        ' Removes the market first, then every sub that names it, so no listed sub points at a
        ' missing market.
        cProject.DeleteMarketByID(IDCode)
        cProject.DeleteSubsBelongingToMarket(IDCode)

        Exit Sub

EH:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub AnyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged, txtTitle.TextChanged, txtPhone.TextChanged, _
        txtGuidelines.TextChanged, txtFax.TextChanged, txtEmail.TextChanged, _
        txtEditor.TextChanged, txtAddress4.TextChanged, txtAddress3.TextChanged, txtAddress2.TextChanged, _
        txtAddress1.TextChanged

        MakeDirty()

    End Sub

    Public Sub FillList()

        Dim li As ListViewItem
        Dim s As LibSonar.clsSub
        Dim DisplayDate As Date
        Dim DisplayLine As String
        Dim DaysOut As Integer
        Dim wk As LibSonar.clsWork

        ListView1.Items.Clear()

        ' Set list column width

        ListView1.Columns(0).Width = CType(ListView1.ClientSize.Width * 1.0 / 4.0, Integer)
        ' With a client width of 400, the date column gets 100 and the description 300.
        ListView1.Columns(1).Width = CType(ListView1.ClientSize.Width * 3.0 / 4.0, Integer)

        ' Each sub gets a line in one of three forms: returned (not sold, Dateback after the
        ' sentinel literal), bought (sold with a Dateback), or still out, which is dated by
        ' DateSent.
        For Each s In cProject.Subs

            ' Do we put this sub in the list?

            If s.MarketID <> CurrentID Then GoTo SkipSub

            ' Get the work in question
            wk = cProject.WorkByID(s.WorkID)

            ' Check to see if we've got it back yet

            If s.Sale = False And s.Dateback > #12/30/1899# Then

                ' Work made a round trip: 

                ' < Returned work on 99/99/99
                DaysOut = NumDaysOut(s.DateSent, s.Dateback)
                DisplayDate = s.Dateback
                DisplayLine = "< Returned '" & Trim(wk.Title) & "' on " & cDateSubs.ShortFormatDate(s.Dateback) & " [" & CStr(DaysOut) & " days]"

            ElseIf s.Sale = True And s.Dateback > #12/30/1899# Then

                ' Item was sold

                ' $ Bought work on 99/99/99
                DisplayLine = "$ Bought '" & Trim(wk.Title) & "' on " & cDateSubs.ShortFormatDate(s.Dateback)
                DisplayDate = s.Dateback

            Else

                ' Item hasn't made it back yet (no date back)
                DaysOut = NumDaysOut(s.DateSent, s.Dateback)
                DisplayDate = s.DateSent
                DisplayLine = "> Submitted '" & Trim(wk.Title) & "' on " & cDateSubs.ShortFormatDate(s.DateSent) & " [" & CStr(DaysOut) & " days]"

            End If

            ' The yyyy-MM-dd text in column 0 compares as text in date order, e.g. "2019-02-01"
            ' before "2019-10-01".
            li = ListView1.Items.Add(Format(DisplayDate, "yyyy-MM-dd"))
            li.SubItems.Add(DisplayLine)

            li.Tag = s.IDCode

SkipSub:
        Next

        ' Sort the list by date
        ListView1.Sorting = Windows.Forms.SortOrder.Ascending
        ListView1.Sort()

        ' If we got anything back, highlight the first one
        If ListView1.Items.Count > 0 Then
            ' Gives ViewSelected a focused item to open on double-click without a prior click.
            ListView1.FocusedItem = ListView1.Items(0)
        End If


    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

End Class
