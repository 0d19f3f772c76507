' Rebuilds a ListView with one line per submission in the open project. Each submission's work and
' market are looked up by ID to build a readable description. Each row is tagged with the
' submission's ID so a selected row maps back to its record, and the first row gets focus.
Imports LibSonar
Imports LibSpacejockWin.Globals

Module modFillSubsList

	Public Sub FillList(ByRef Listview1 As System.Windows.Forms.ListView)
		'lists the Subs

		Dim Submission As clsSub
		Dim SubmissionString As String
		Dim Work As clsWork
		Dim Market As clsMarket

		Listview1.Items.Clear()
		With Listview1.Columns.Item(0)
			.Width = Listview1.ClientSize.Width
		End With

		For Each Submission In cProject.Subs
			Work = cProject.WorkByID(Submission.WorkID)
			Market = cProject.MarketByID(Submission.MarketID)
            SubmissionString = Trim(Work.Title) & " to " & Trim(Market.Title) & " on " & cDateSubs.ShortFormatDate(Submission.DateSent)
			' A return date whose OLE Automation value truncates to zero or below counts as not
			' returned, and a default Date gives 0. Such rows read "Work to Market on <sent>
			' (Still out)"; returned ones read "(Returned <back>)" or "(Returned <back> - Sale)".
			If CLng(Submission.Dateback.ToOADate) > 0 Then
                SubmissionString = SubmissionString & " (Returned " & cDateSubs.ShortFormatDate(Submission.Dateback)
				If Submission.Sale Then
					SubmissionString = SubmissionString & " - Sale)"
				Else
					SubmissionString = SubmissionString & ")"
				End If
			Else
				SubmissionString = SubmissionString & " (Still out)"
			End If
            Listview1.Items.Add(SubmissionString).Tag = Submission.IDCode
		Next
		'select first item in list
		If Listview1.Items.Count > 0 Then
			Listview1.FocusedItem = Listview1.Items.Item(0)
		End If

	End Sub
End Module
