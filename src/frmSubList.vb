' Shows a modal list of submissions filtered to one work or one market, picked in a combo box.
' ShowSubs sets the mode, FillCombo fills the combo from cProject's Works or Markets, and
' FillSubGrid rebuilds the ListView from cProject.Subs for the picked entry, writing each row
' through EnterRow. FillSubGrid maps the combo position to a one-based WorkByIndex or
' MarketByIndex lookup, so it relies on the combo order matching those collections. Each row's Tag
' carries the submission ID as a string, which the edit, double-click and delete handlers read
' back. Window placement is read on load and stored on closing under the same "SubList" key.
Option Strict Off
Option Explicit On

Imports LibSonar
Imports LibSpacejockWin
Imports LibSpacejockWin.Globals
Imports LibSpacejockWin.Extensions
Public Class frmSubList
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True lists the submissions of one work, with markets in the second column. False lists those
    ''' of one market, with works in the second column.
    ''' </summary>
    Private ByWork As Boolean 'else by market
    ''' <summary>
    ''' Raised by FillCombo while it clears and refills the combo, so SelectedIndexChanged does not
    ''' rebuild the grid against a partly filled list.
    ''' </summary>
    Private SuppressChange As Boolean

    ''' <summary>
    ''' Attached to ListView1 in Load. ColumnClick changes its column and direction.
    ''' </summary>
    Private lvwColumnSorter As New LibSpacejockWin.clsListViewSort

    ''' <summary>
    ''' ByWork must be set before FillCombo and FillSubGrid, because both read it. Errors are logged
    ''' and Resume Next carries on, so the dialog still opens after a failed fill.
    ''' </summary>
    Public Sub ShowSubs(ByVal ByWorkTrueOrMarketFalse As Boolean)
        On Error GoTo L0

        ByWork = ByWorkTrueOrMarketFalse

        FillCombo()
        ' Setting SelectedIndex in FillCombo already raises SelectedIndexChanged, which fills the
        ' grid. This call fills it again, and FillSubGrid clears the list first, so the result is
        ' the same.
        If cmbTitle.Items.Count > 0 Then
            FillSubGrid()
        End If

        ShowDialog()
        Exit Sub

L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmbTitle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTitle.SelectedIndexChanged
        On Error GoTo L0

        ' Ignores the changes that FillCombo makes while it repopulates the combo.
        If SuppressChange Then Exit Sub
        If cmbTitle.Items.Count > 0 Then
            FillSubGrid()
        End If

        Exit Sub

L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo L0

        Dim ans As Integer

        If ListView1.FocusedItem Is Nothing Then Exit Sub
        'IDCode is in the tag
        Dim SubID As String = ListView1.FocusedItem.Tag
        ' With Option Strict Off, the string tag is converted to a number for this comparison.
        If SubID > 0 Then
            ans = MsgBox("Are you sure you wish to delete this submission?", MsgBoxStyle.OkCancel)
            If ans = vbOK Then
                ' The grid is rebuilt right after the delete so the removed row disappears.
                cProject.DeleteSubByID(SubID)
                FillSubGrid()
            End If
        End If

        Exit Sub

L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
        On Error GoTo L0
        Dim SaveLine As Integer
        Dim SubID As String
        Dim frmSubEnt As frmSubEntry

        If ListView1.FocusedItem Is Nothing Then Exit Sub
        SubID = ListView1.FocusedItem.Tag
        ' The row index is saved before the grid is rebuilt, so the row at the same position can
        ' be selected again afterwards.
        SaveLine = ListView1.FocusedItem.Index

        If SubID <> 0 Then
            frmSubEnt = New frmSubEntry
            ' The grid is refilled after EditSub returns, so any changes made there show in the
            ' list.
            frmSubEnt.EditSub(SubID)
            frmSubEnt.Close()
            FillSubGrid()
            ListView1.Items.Item(SaveLine).Selected = True
        End If

        Exit Sub

L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Close ends ShowDialog without disposing the form.
        Close()
        ' DoEvents lets pending window messages run after the dialog closes.
        cDelay.DoEvents()
    End Sub


    Private Sub frmSubList_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub frmSubList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Uses the same key that Load reads, so the size and position are restored next time.
        cSettingsW.StoreWindowSettings("SubList", Me)
    End Sub

    Private Sub frmSubList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Icon = frmMain.Icon

        cSettingsW.ReadWindowSettings("SubList", Me, True)

        ' Once assigned, ListView1.Sort and added items are ordered by lvwColumnSorter.
        ListView1.ListViewItemSorter = lvwColumnSorter

    End Sub

    ''' <summary>
    ''' For example, clicking the Days column twice sorts it ascending and then descending. Clicking
    ''' another column after that starts again at ascending.
    ''' </summary>
    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If lvwColumnSorter.Order = SortOrder.Ascending Then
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

    Private Sub FillCombo()
        On Error GoTo L0
        Dim work As clsWork
        Dim market As clsMarket

        SuppressChange = True

        cmbTitle.Items.Clear()
        If ByWork Then
            For Each work In cProject.Works
                ' Works appear as "Title [N words]" and markets as the title alone.
                cmbTitle.Items.Add(Trim(work.Title) & " [" & Trim(work.Words) & " words]")
            Next
            ' A placeholder is added when the collection is empty, so the combo always holds at
            ' least one entry.
            If cmbTitle.Items.Count = 0 Then cmbTitle.Items.Add("No Works")
        Else 'by market
            For Each market In cProject.Markets
                cmbTitle.Items.Add(Trim(market.Title))
            Next
            If cmbTitle.Items.Count = 0 Then cmbTitle.Items.Add("No Markets")
        End If
        ' Suppression is lifted before SelectedIndex is set, so the assignment below raises the
        ' change event and fills the grid.
        SuppressChange = False

        If cmbTitle.Items.Count > 0 Then
            cmbTitle.SelectedIndex = 0
        End If

        Exit Sub

L0:
        ' Errors here are skipped without being logged.
        Resume Next
    End Sub

    Private Sub ListView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.DoubleClick
        On Error GoTo L0
        Dim SubID As Integer
        Dim SaveLine As Integer
        Dim frmSubEnt As frmSubEntry

        If ListView1.FocusedItem Is Nothing Then Exit Sub
        SubID = ListView1.FocusedItem.Tag
        If SubID <> 0 Then
            SaveLine = ListView1.FocusedItem.Index
            frmSubEnt = New frmSubEntry
            frmSubEnt.EditSub(SubID)
            FillSubGrid()
            ListView1.Items.Item(SaveLine).Selected = True
        End If

        Exit Sub

L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the grid for the submissions that match the current combo entry, then
    ''' updates the buttons, the selection and the status text.
    ''' </summary>
    Private Sub FillSubGrid()
        On Error GoTo L0
        Dim Submission As clsSub
        Dim market As clsMarket
        Dim thiswork As clsWork
        Dim linenumber As Integer
        Dim kloop As Integer
        Dim IDCode As Integer
        Dim Daysout As Integer

        ListView1.Items.Clear()

        'set second column heading in grid
        If ByWork Then
            ' The second column shows whichever side the list is not filtered by.
            ListView1.Columns(1).Text = "Market"
        Else
            ListView1.Columns(1).Text = "Work"
        End If

        linenumber = 0
        'submissions for this
        If ByWork Then
            ' The combo index is zero-based and the lookup is one-based, so combo entry 0 maps to
            ' WorkByIndex(1).
            IDCode = cProject.WorkByIndex(cmbTitle.SelectedIndex + 1).IDCode
        Else 'by market
            IDCode = cProject.MarketByIndex(cmbTitle.SelectedIndex + 1).IDCode
        End If

        ' When IDCode is 0 the scan is skipped, linenumber stays 0 and the placeholder row is
        ' shown.
        If IDCode <> 0 Then
            For Each Submission In cProject.Subs

                'print submissions for this ID
                'require that it be by work and requested work, or by market and request market
                If (ByWork And (Submission.WorkID = IDCode)) Or ((Not ByWork) And (Submission.MarketID = IDCode)) Then
                    market = cProject.MarketByID(Submission.MarketID)
                    thiswork = cProject.WorkByID(Submission.WorkID)

                    linenumber = linenumber + 1
                    ' The days out are worked out from the sent and reply dates by NumDaysOut.
                    Daysout = NumDaysOut(Submission.DateSent, Submission.Dateback)
                    If ByWork Then
                        'show by work
                        EnterRow(linenumber, Submission.DateSent, Trim(market.Title), Submission.Dateback, Submission.Sale, Submission.IDCode, Daysout)
                    Else
                        'show by market
                        EnterRow(linenumber, Submission.DateSent, Trim(thiswork.Title), Submission.Dateback, Submission.Sale, Submission.IDCode, Daysout)
                    End If
                    market = Nothing
                    thiswork = Nothing
                End If
            Next
        End If

        ' When no rows were added, a placeholder row is built instead. It has an empty first cell
        ' and four empty subitems, with "No Submissions" in the reply column. Edit and Delete are
        ' disabled because the row carries no ID tag.
        If linenumber = 0 Then
            Dim lst As System.Windows.Forms.ListViewItem

            lst = ListView1.Items.Add("")

            For kloop = 0 To 3
                lst.SubItems.Add("")
            Next kloop
            lst.SubItems(2).Text = "No Submissions"
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
        Else
            cmdEdit.Enabled = True
            cmdDelete.Enabled = True
        End If

        If ListView1.Items.Count > 0 Then
            ListView1.Items.Item(0).Selected = True
        End If

        ' The count covers every submission in the project, not only the rows listed.
        lblStatus.Text = "Total subs: " & CStr(cProject.SubCount())
        Exit Sub
L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes one row: the sent date in the first column, then the title, reply date, sale flag and
    ''' days out. The submission ID is stored in the row's Tag.
    ''' </summary>
    Private Sub EnterRow(ByVal GridRow As Object, ByRef Sentdate As Date, ByRef Market As String, ByRef Dateback As Date, ByRef Sale As Boolean, ByRef IDCode As Integer, ByRef Daysout As Integer)
        'enter the data into the grid
        On Error GoTo L0
        Dim lst As System.Windows.Forms.ListViewItem
        Dim kloop As Integer


        lst = ListView1.Items.Add(Format(Sentdate, "yyyy-MM-dd"))
        For kloop = 1 To 7
            lst.SubItems.Add("")
        Next kloop

        lst.SubItems(1).Text = Market

        ' Dates on or before OLE date zero, including an unset Date, are shown as "No Reply".
        If Dateback <= Date.FromOADate(0) Then
            lst.SubItems(2).Text = "No Reply"
        Else
            lst.SubItems(2).Text = Format(Dateback, "yyyy-MM-dd")
        End If

        If Sale Then
            lst.SubItems(3).Text = "Yes"
            ' Sales show in dark green and non-sales in dark red.
            lst.SubItems(3).ForeColor = Drawing.Color.DarkGreen
        Else
            lst.SubItems(3).Text = "No"
            lst.SubItems(3).ForeColor = Drawing.Color.DarkRed
        End If

        ' The "0" format shows the day count as a whole number.
        lst.SubItems(4).Text = Format(Daysout, "0")

        ' This tag is read back by the edit, double-click and delete handlers to find the
        ' submission.
        lst.Tag = CStr(IDCode)
        Exit Sub
L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

End Class
