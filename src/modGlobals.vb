' Program-wide state: open project, data path, registration details, image folder.
Imports LibSonar

Module modGlobals

    Public cProject As clsProject
	Public DataPath As String

	Public Registered As Boolean = False
	Public RegName As String = ""
	Public RegSerial As String = ""

	Public ImageFolder As String = ""

End Module
