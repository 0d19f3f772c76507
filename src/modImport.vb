' Imports submissions from a comma-delimited text file into the open project. The header row is
' scanned for known column names to find each field's position. Each later line is trimmed and
' matched to an existing market and work by title, creating new ones when the lookup fails, and a
' submission linking them is added. Problems on single lines are logged rather than stopping the
' import. At the end the user sees a count, and if any line had trouble the log is written and
' opened.
Imports LibSonar
Imports LibSpacejockWin.Globals

Module modImport

	''' <summary>
	''' Returns False only when a required column heading is missing; otherwise it returns True,
	''' even when lines were skipped.
	''' </summary>
	Public Function ImportSubs(ByVal Filename As String) As Boolean

		' Each column index stays NOT_FOUND until the header names it; -1 can never match a real
		' column.
		Dim MarketTitleField As Integer = NOT_FOUND
		Dim WorkTitleField As Integer = NOT_FOUND
		Dim DateSentField As Integer = NOT_FOUND
		Dim DateBackField As Integer = NOT_FOUND
		Dim SaleField As Integer = NOT_FOUND
		Dim StoryCommentField As Integer = NOT_FOUND
		Dim SubCommentField As Integer = NOT_FOUND
		Dim NewMarket As clsMarket
		Dim NewWork As clsWork
		Dim NewSub As clsSub
		Dim MarketID As Integer
		Dim WorkID As Integer
		Dim DateToday As Date
		Dim Fields() As String
        Dim strData As String = ""
        ' Set by any line-level problem; it decides the closing message and whether the log is
        ' opened.
        Dim ErrorsFound As Boolean
        Dim ImportLines() As String
        Dim LineNum As Integer
        Dim Idx As Integer
        Dim Idx2 As Integer
        ' Counts only submissions actually added, so lines dropped for an unusable sent date are
        ' not included.
        Dim NumImported As Integer

        ImportSubs = False

        cFile.LoadTextFile(Filename, strData, False)
        ' Lines end in CR LF or in a bare line feed.
        ImportLines = Split(Replace(strData, vbCrLf, vbLf), vbLf)

        'check which column fields marked
        Fields = Split(ImportLines(0), ",")
        ' Paired headings (storytitle/worktitle, storycomment/workcomment) fill the same index, so
        ' if both appear, or a heading repeats, the later column wins.
        For Idx = 0 To UBound(Fields)
            If cText.StringsEqual(Fields(Idx), "markettitle") Then
                MarketTitleField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "storytitle") Then
                WorkTitleField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "worktitle") Then
                WorkTitleField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "datesent") Then
                DateSentField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "dateback") Then
                DateBackField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "sale") Then
                SaleField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "storycomment") Then
                StoryCommentField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "workcomment") Then
                StoryCommentField = Idx
            End If
            If cText.StringsEqual(Fields(Idx), "subcomment") Then
                SubCommentField = Idx
            End If
        Next

        ' Validate that required fields exist
        If MarketTitleField = NOT_FOUND Or WorkTitleField = NOT_FOUND Or DateSentField = NOT_FOUND Then
            ' Without market, work and sent-date columns no submission can be built, so nothing is
            ' imported and the format help is shown.
            ImportSubs = False
            ShowImportMessagebox()
            Exit Function
        End If

        ' Captured once so every line lacking a usable sent date gets the same substitute date.
        DateToday = Now

        ' Row 0 is the header. A trailing newline yields a final empty line, which the field-count
        ' test below skips.
        For Idx = 1 To UBound(ImportLines)
            'separate fields
            Fields = Split(ImportLines(Idx), ",")
            ' Lines with a single field, blank ones included, are ignored without logging or
            ' setting ErrorsFound.
            If UBound(Fields) > 0 Then
                For Idx2 = 0 To UBound(Fields)
                    Fields(Idx2) = Trim(Fields(Idx2))
                Next
                LineNum = Idx + 1
                ' Guards only the two title lookups. With columns 0, 1, 2 a two-field line passes
                ' here and the market and work may still be created, but the submission is later
                ' rejected for lacking a sent date.
                If Fields.Length <= Math.Max(MarketTitleField, WorkTitleField) Then
                    ErrorsFound = True
                    cLog.AddAction(ImportLines(Idx) & " doesn't have enough fields on the line. Submission NOT added.")
                    Continue For
                End If

                'if non-valid field, create the data...
                MarketID = cProject.MarketIDByTitle(Fields(MarketTitleField))
                ' Each ID is NOT_FOUND when no record has that title.
                WorkID = cProject.WorkIDByTitle(Fields(WorkTitleField))

                'new market
                If MarketID = NOT_FOUND Then
                    ' An unknown market title creates a blank market. IDCode is set to NOT_FOUND
                    ' before AddMarket and read back afterwards as the submission's market ID.
                    NewMarket = New clsMarket
                    With NewMarket
                        .IDCode = NOT_FOUND
                        .Title = Fields(MarketTitleField)
                        .Address(1) = ""
                        .Address(2) = ""
                        .Address(3) = ""
                        .Address(4) = ""
                        .Comments = ""
                        .Guidelines = ""
                        .Editor = ""
                        .Email = ""
                        .Fax = ""
                        .Phone = ""
                        .URL = ""
                    End With
                    cProject.AddMarket(NewMarket)
                    MarketID = NewMarket.IDCode
                    NewMarket = Nothing
                End If

                'new work
                If WorkID = NOT_FOUND Then
                    ' Same pattern for an unknown work: zero words, empty genre, not trunked, plus
                    ' the work comment when that column exists on this line.
                    NewWork = New clsWork

                    With NewWork
                        .IDCode = NOT_FOUND
                        .Title = Fields(WorkTitleField)
                        .Words = 0
                        .Genre = ""
                        .Trunked = False
                        If StoryCommentField <> NOT_FOUND Then
                            If Fields.Length > StoryCommentField Then
                                .Comments = Fields(StoryCommentField)
                            Else
                                ErrorsFound = True
                                cLog.AddAction(ImportLines(Idx) & " doesn't have enough fields on the line. Work comment skipped.")
                            End If
                        End If
                    End With
                    cProject.AddWork(NewWork)
                    WorkID = NewWork.IDCode
                    NewWork = Nothing
                End If

                'new sub
                NewSub = New clsSub

                ' The submission is filled in before its sent date is checked; it is added only if
                ' a valid or substituted sent date is found.
                With NewSub
                    .MarketID = MarketID
                    .WorkID = WorkID
                    ' A line too short for the comment column gets an empty comment, and the
                    ' submission is still built.
                    If SubCommentField <> NOT_FOUND Then
                        If Fields.Length > SubCommentField Then
                            .Comments = Fields(SubCommentField)
                        Else
                            ErrorsFound = True
                            cLog.AddAction(ImportLines(Idx) & " doesn't have enough fields on the line. Sub comment skipped.")
                            .Comments = ""
                        End If
                    End If
                    If DateBackField <> NOT_FOUND Then
                        If Fields.Length > DateBackField Then
                            ' An unparseable return date is skipped without logging.
                            If IsDate(Fields(DateBackField)) = True Then
                                .Dateback = DateValue(Fields(DateBackField))
                            End If
                        Else
                            ErrorsFound = True
                            cLog.AddAction(ImportLines(Idx) & " doesn't have enough fields on the line. Date Back skipped.")
                        End If
                    End If
                    .Sale = False
                    .Payment = 0
                    .Published = False
                    If SaleField <> NOT_FOUND Then
                        If Fields.Length > SaleField Then
                            ' Sale is recognised from "Y" or "y", the exact text "True", or "-1";
                            ' anything else, an empty field included, means no sale.
                            If UCase(Fields(SaleField)) = "Y" Or Fields(SaleField) = "True" Or Fields(SaleField) = "-1" Then
                                .Sale = True
                            End If
                        Else
                            ErrorsFound = True
                            cLog.AddAction(ImportLines(Idx) & " doesn't have enough fields on the line. Sale/no sale skipped.")
                        End If
                    End If

                    ' A sent date that fails IsDate is replaced by a parseable return date from
                    ' the same line, otherwise by today's date in short format. For example, a
                    ' sent field of "unknown" with a valid back field takes the back date.
                    If Fields.Length > DateSentField Then
                        If Not IsDate(Fields(DateSentField)) Then
                            If DateBackField <> NOT_FOUND And Fields.Length > DateBackField Then
                                If IsDate(Fields(DateBackField)) = True Then
                                    Fields(DateSentField) = Fields(DateBackField)
                                Else
                                    Fields(DateSentField) = cDateSubs.ShortFormatDate(DateToday)
                                End If
                            Else
                                Fields(DateSentField) = cDateSubs.ShortFormatDate(DateToday)
                            End If
                        End If
                    Else
                        ' A line too short for the sent column is logged here and again below, so
                        ' it appears twice in the log.
                        ErrorsFound = True
                        cLog.AddAction(ImportLines(Idx) & " doesn't have enough fields on the line. Date Sent skipped.")
                    End If

                    ' The substitute is stored as text and parsed again here. IDCode is reset to
                    ' NOT_FOUND before AddSub, as for markets and works.
                    If Fields.Length > DateSentField Then
                        If IsDate(Fields(DateSentField)) Then
                            .IDCode = NOT_FOUND
                            .DateSent = DateValue(Fields(DateSentField))
                            cProject.AddSub(NewSub)
                            NumImported = NumImported + 1
                        End If
                    Else
                        ErrorsFound = True
                        cLog.AddAction(ImportLines(Idx) & " submission doesn't have enough fields on the line. Submission NOT added.")
                    End If

                End With

            End If
        Next Idx

        ' Both branches return True; ErrorsFound only changes the message and whether the log is
        ' written and opened with RunFile.
        If Not ErrorsFound Then
            ImportSubs = True
            MsgBox(CStr(NumImported) & " submissions imported successfully")
        Else
            ImportSubs = True
            MsgBox(CStr(NumImported) & " submissions imported, with errors. Please view the log file for details.")
            cLog.WriteActionsToLog(vbNewLine)
            cFile.RunFile(cLog.CurrentLogFilename)
        End If

        Return ImportSubs

    End Function
	''' <summary>
	''' Describes the accepted file format; shown when required headings are missing.
	''' </summary>
	Public Sub ShowImportMessagebox()
		MsgBox("Your data file must be comma delimited." & vbNewLine & _
			  "It must contain a first row with 'MarketTitle, StoryTitle (or WorkTitle), DateSent' in any order. You can also have 'DateBack', 'Sale', 'StoryComment' (or 'WorkComment') and 'SubComment'. Other column headings will be ignored. Fields must not contain commas.")
	End Sub

End Module
