''' <summary>
''' Shared constants: a not-found sentinel, an ID prefix, the settings and data file names, and an
''' image file filter pattern used across the program.
''' </summary>
Module modConstants

	Public Const NOT_FOUND As Integer = -1
	Public Const ID_PREFIX As String = "ID_"

	Public Const RevisionLetter As String = "" 'letters
	Public SETTINGS_FILE As String
	Public Const INI_FILE As String = "Sonar3.ini"
	'Data files
	Public Const FILE_WORKS As String = "stories.dat"
	Public Const FILE_SUBS As String = "subs.dat"
	Public Const FILE_MARKETS As String = "markets.dat"
	Public Const FILE3_DATA As String = "sonar3_data.sonar3"

	Public Const ImageExtensions As String = "*.jpg;*.gif;*.bmp;*.png"

End Module
