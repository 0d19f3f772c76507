' Counts days between two dates, using now when the end date is at or before OLE date zero; CInt
' rounds the fractional difference.
Imports LibSpacejockWin.Globals

Module modSubs

	Public Function NumDaysOut(ByVal FirstDate As Date, ByVal LastDate As Date) As Integer

		On Error GoTo ErrorHandler

		If LastDate <= Date.FromOADate(0) Then
            NumDaysOut = CInt(Now.ToOADate - FirstDate.ToOADate)
		Else
            NumDaysOut = CInt(LastDate.ToOADate - FirstDate.ToOADate)
		End If

		Exit Function

ErrorHandler:
		cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Function

End Module
