Imports LibSpacejockWin.Globals

Module modConvertFromV2

	''' <summary>
	''' Reads ByteArray as one big-endian integer, byte 0 most significant. Unless Unsigned,
	''' byte 0 carries the sign: {255, 254} gives -2 signed and 65534 unsigned.
	''' </summary>
	Public Function BytesToNum(ByRef ByteArray() As Byte, ByVal Unsigned As Boolean) As Double
		Dim idx As Integer 'Which byte we're on
		Dim exp As Double 'The current multiplier
        Dim Number As Double 'The current running total

		On Error GoTo ErrorHandler

		Dim NumBytes As Integer = UBound(ByteArray)

		exp = 1
		Number = 0

		Number = Number + ByteArray(NumBytes)
		' A single byte is byte 0 as well, so it carries the sign.
		If NumBytes = 0 And ByteArray(0) > 127 And Not Unsigned Then Number = Number - 256

		' Each step left multiplies the weight by 256. Only byte 0 is treated as two's complement.
		For idx = NumBytes - 1 To 0 Step -1
			exp = exp * 256
			If idx > 0 Then 'add as is
				Number = Number + ByteArray(idx) * exp
			ElseIf ByteArray(idx) > 127 And Not Unsigned Then 'handle last byte (long upper)
				Number = Number + ((ByteArray(idx) - 256) * exp)
			Else
				Number = Number + ByteArray(idx) * exp
			End If
		Next idx

		BytesToNum = Number

		Exit Function

ErrorHandler:
		' Resume Next logs the error and carries on, so a partial total can still be returned.
		cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Function

End Module
