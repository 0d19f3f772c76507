' Rebuilds a ListView with one row per work in the open project, showing its title and tagged with
' its ID, then focuses the first row.
Imports LibSonar

Module modFillWorksList

	Public Sub FillList(ByRef Listview1 As System.Windows.Forms.ListView)

		Dim Work As clsWork

		Listview1.Items.Clear()
		With Listview1.Columns.Item(0)
			.Width = Listview1.ClientSize.Width
		End With

		For Each Work In cProject.Works
			With Listview1
				.Items.Add(Work.Title).Tag = Work.IDCode
			End With
		Next
		'select first item in list
		If Listview1.Items.Count > 0 Then
			Listview1.FocusedItem = Listview1.Items.Item(0)
		End If
	End Sub

End Module
