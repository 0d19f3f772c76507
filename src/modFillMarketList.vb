' Rebuilds a ListView from the open project's markets, one row per market showing "Title (Editor)"
' and tagged with its ID, then focuses the first row.
Imports LibSonar

Module modFillMarketList

	Public Sub FillList(ByRef Listview1 As System.Windows.Forms.ListView)
		'fills the list

		Dim Market As clsMarket
		Listview1.Items.Clear()
		With Listview1.Columns.Item(0)
			.Width = Listview1.ClientSize.Width
		End With

		For Each Market In cProject.Markets
			With Listview1
                .Items.Add(Market.Title & " (" & Market.Editor & ")").Tag = Market.IDCode
			End With
		Next

		'select first item in list
		If Listview1.Items.Count > 0 Then
			Listview1.FocusedItem = Listview1.Items.Item(0)
		End If

	End Sub
End Module
