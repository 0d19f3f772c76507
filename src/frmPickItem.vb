Imports LibSpacejockWin.Globals

''' <summary>
''' One list of works, markets or submissions: a double-click edits a row, Select picks one.
''' </summary>
Partial Public Class frmPickItem

    ''' <summary>
    ''' IDCode of the row picked with Select; 0 when the list was closed without one.
    ''' </summary>
    Public SelectedID As Integer
    ''' <summary>
    ''' ListWork, ListMarkets and ListSubs set Fill and Edit before calling ShowList, so the
    ''' double-click handler and the refill work on whichever kind of item was listed last.
    ''' </summary>
    Private Fill As Action(Of ListView)
    Private Edit As Action(Of Integer)

    Public Sub ListWork(ByVal Caption As String)
        Fill = Sub(L) modFillWorksList.FillList(L)
        ' The edit form does its own editing inside EditWork and is closed afterwards. The list is
        ' then refilled from the project, so changes show.
        Edit = Sub(ID)
                   Dim fm As New frmWork
                   fm.EditWork(ID)
                   fm.Close()
               End Sub
        ShowList(Caption)
    End Sub

    Public Sub ListMarkets(ByVal Caption As String)
        Fill = Sub(L) modFillMarketList.FillList(L)
        Edit = Sub(ID)
                   Dim fm As New frmMarket
                   fm.EditMarket(ID)
                   fm.Close()
               End Sub
        ShowList(Caption)
    End Sub

    Public Sub ListSubs(ByVal Caption As String)
        Fill = Sub(L) modFillSubsList.FillList(L)
        Edit = Sub(ID)
                   Dim fm As New frmSubEntry
                   fm.EditSub(ID)
                   fm.Close()
               End Sub
        ShowList(Caption)
    End Sub

    Private Sub ShowList(ByVal Caption As String)
        Text = Caption
        ' Reset on every showing, so a pick from an earlier showing of this form is never
        ' reported.
        SelectedID = 0
        Fill(ListView1)
        ' ShowDialog blocks until the form closes, so a caller reads SelectedID once ListWork,
        ' ListMarkets or ListSubs has returned.
        ShowDialog()
    End Sub

    Private Sub frmPickItem_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Icon = frmMain.Icon
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        ' The row's Tag holds the item's IDCode. The list is refilled after the edit, so an edited
        ' title or new values show at once.
        Edit(ListView1.FocusedItem.Tag)
        Fill(ListView1)
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
        ' Reads the first selected row, not the focused one. With nothing selected, SelectedID
        ' stays 0, the same as closing the form.
        If ListView1.SelectedItems.Count > 0 Then SelectedID = ListView1.SelectedItems(0).Tag
        Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

End Class
