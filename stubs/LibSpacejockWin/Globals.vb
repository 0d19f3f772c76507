' Stand-in for the outside utility library LibSpacejockWin (which can't be had): the shared
' objects the program calls through LibSpacejockWin.Globals, written from their callers.
Imports System.Reflection

Namespace Globals

    Public Module modGlobals
        Public cLog As New clsLog
        Public cFile As New clsFile
        Public cText As New clsText
        Public cDateSubs As New clsDateSubs
        Public cSubs As New clsSubs
        Public cDelay As New clsDelay
        Public cSettings As New clsSettings
        Public cSettingsW As New clsSettingsW
        Public cSpecialFolders As New clsSpecialFolders
        Public cFileSel As New clsFileSel
        Public cGetDate As New clsGetDate
        Public cHelp As New clsHelp
        Public cWWW As New clsWWW
        Public cMenuSubs As New clsMenuSubs
        Public cHtml As New clsHtml
        Public cReg As New clsReg
        Public cDecrypt As New clsDecrypt
    End Module

    ''' <summary>
    ''' The log file: actions are queued and written together, events are written at once.
    ''' </summary>
    Public Class clsLog
        Private Actions As New List(Of String)
        Private mvarLogFile As String = Path.Combine(Path.GetTempPath(), "log.txt")

        Public Sub AddAction(ByVal Text As String, Optional ByVal Method As MethodBase = Nothing)
            Actions.Add(Stamped(If(Method Is Nothing, "", Method.Name & ": ") & Text))
        End Sub

        Private Shared Function Stamped(ByVal Text As String) As String
            Return Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & Text
        End Function

        Public Sub AddAction(ByVal ex As Exception, ByVal Method As MethodBase)
            AddAction(ex.Message, Method)
        End Sub

        Public Sub LogEvent(ByVal Text As String)
            Try
                File.AppendAllText(mvarLogFile, Stamped(Text) & vbCrLf)
            Catch ex As Exception
            End Try
        End Sub

        Public Sub OverrideLogFilename(ByVal Filename As String)
            mvarLogFile = Filename
        End Sub

        Public Sub WriteActionsToLog(ByVal Separator As String)
            If Actions.Count = 0 Then Exit Sub
            Try
                File.AppendAllText(mvarLogFile, String.Join(Separator, Actions) & Separator)
                Actions.Clear()
            Catch ex As Exception
            End Try
        End Sub

        Public ReadOnly Property CurrentLogFilename() As String
            Get
                Return mvarLogFile
            End Get
        End Property
    End Class

    Public Class clsFile
        ''' <summary>
        ''' Text is "" when the file is missing or can't be read.
        ''' </summary>
        Public Function LoadTextFile(ByVal Filename As String, ByRef Text As String, ByVal ShowErrors As Boolean) As Boolean
            Text = ""
            If Not File.Exists(Filename) Then Return False
            Return ReadUnicodeForced(Filename, Text)
        End Function

        Public Function ReadUnicodeForced(ByVal Filename As String, ByRef Text As String) As Boolean
            Try
                Text = File.ReadAllText(Filename)
                Return True
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Function WriteUnicodeForced(ByVal Filename As String, ByVal Text As String) As Boolean
            Return WriteForced(Filename, Text, System.Text.Encoding.UTF8)
        End Function

        Public Function WriteAsciiForced(ByVal Filename As String, ByVal Text As String) As Boolean
            Return WriteForced(Filename, Text, System.Text.Encoding.ASCII)
        End Function

        ''' <summary>
        ''' Writes over a read-only file too.
        ''' </summary>
        Private Function WriteForced(ByVal Filename As String, ByVal Text As String, ByVal Enc As System.Text.Encoding) As Boolean
            Try
                If File.Exists(Filename) Then File.SetAttributes(Filename, FileAttributes.Normal)
                File.WriteAllText(Filename, Text, Enc)
                Return True
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Sub EraseFile(ByVal Filename As String)
            If File.Exists(Filename) Then File.Delete(Filename)
        End Sub

        Public Sub CopyFile(ByVal FromFile As String, ByVal ToFile As String)
            File.Copy(FromFile, ToFile, True)
        End Sub

        Public Sub MkMissingDir(ByVal Folder As String)
            If Folder <> "" AndAlso Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
        End Sub

        Public Function FileExists(ByVal Filename As String) As Boolean
            Return File.Exists(Filename)
        End Function

        Public Function FolderExists(ByVal Folder As String) As Boolean
            Return Directory.Exists(Folder)
        End Function

        Public Function PathOnly(ByVal Filename As String) As String
            Return If(Filename = "", "", Path.GetDirectoryName(Filename))
        End Function

        Public Function FileOnly(ByVal Filename As String) As String
            Return Path.GetFileName(Filename)
        End Function

        Public Function FileWithoutExt(ByVal Filename As String) As String
            Return Path.GetFileNameWithoutExtension(Filename)
        End Function

        ''' <summary>
        ''' "" without a folder, so no path is made relative to the working folder.
        ''' </summary>
        Public Function PathCombine(ByVal Folder As String, ByVal Name As String) As String
            Return If(Folder = "", "", Path.Combine(Folder, Name))
        End Function

        Public Function AddSlashIfMissing(ByVal Folder As String) As String
            Return If(Folder.EndsWith(Path.DirectorySeparatorChar), Folder, Folder & Path.DirectorySeparatorChar)
        End Function

        ''' <summary>
        ''' Opens a file, folder or URL with the desktop's opener, xdg-open where paths use "/";
        ''' a failure is logged.
        ''' </summary>
        Public Sub RunFile(ByVal Target As String)
            Try
                If Path.DirectorySeparatorChar = "/"c Then
                    Process.Start("xdg-open", """" & Target.Replace("""", "\""") & """")
                Else
                    Process.Start(Target)
                End If
            Catch ex As Exception
                cLog.AddAction("Could not open " & Target & ": " & ex.Message, MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Function ExportListviewToCSV(ByVal Filename As String, ByVal List As ListView, ByVal WithHeadings As Boolean) As Boolean
            Dim Lines As New List(Of String)
            If WithHeadings Then Lines.Add(CsvLine(From C As ColumnHeader In List.Columns Select C.Text))
            For Each Row As ListViewItem In List.Items
                Lines.Add(CsvLine(From S As ListViewItem.ListViewSubItem In Row.SubItems Select S.Text))
            Next
            Return WriteUnicodeForced(Filename, String.Join(vbCrLf, Lines) & vbCrLf)
        End Function

        Private Function CsvLine(ByVal Fields As IEnumerable(Of String)) As String
            Return String.Join(",", From F In Fields Select If(F.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0, F, """" & F.Replace("""", """""") & """"))
        End Function
    End Class

    Public Class clsText
        ''' <summary>
        ''' Equal ignoring case and surrounding spaces.
        ''' </summary>
        Public Function StringsEqual(ByVal A As String, ByVal B As String) As Boolean
            Return String.Equals(Trim(A), Trim(B), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Public Class clsDateSubs
        ''' <summary>
        ''' The current culture's short date, which DateValue and IsDate read back.
        ''' </summary>
        Public Function ShortFormatDate(ByVal D As Date) As String
            Return D.ToShortDateString()
        End Function
    End Class

    Public Class clsSubs
        Public Sub BusyMouse()
            Cursor.Current = Cursors.WaitCursor
        End Sub

        Public Sub NormalMouse()
            Cursor.Current = Cursors.Default
        End Sub
    End Class

    Public Class clsDelay
        Public Sub DoEvents()
            Application.DoEvents()
        End Sub

        Public Sub DoEventsForced()
            Application.DoEvents()
        End Sub

        Public Sub RegularDoEvents()
            Application.DoEvents()
        End Sub

        Public Sub Sleep(ByVal Milliseconds As Integer)
            Threading.Thread.Sleep(Milliseconds)
        End Sub
    End Class

    ''' <summary>
    ''' Program settings kept as key=value lines in an ini file.
    ''' </summary>
    Public Class clsSettings
        Private Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub LoadSettings(ByVal Filename As String)
            Values.Clear()
            If Not File.Exists(Filename) Then Exit Sub
            For Each Line As String In File.ReadAllLines(Filename)
                Dim Pos As Integer = Line.IndexOf("="c)
                If Pos > 0 Then Values(Line.Substring(0, Pos).Trim()) = Line.Substring(Pos + 1)
            Next
        End Sub

        Public Sub SaveSettings(ByVal Filename As String)
            cFile.WriteUnicodeForced(Filename, String.Concat(From KV In Values Select KV.Key & "=" & KV.Value & vbCrLf))
        End Sub

        Public Function sGet(ByVal Key As String, ByVal DefaultValue As String) As String
            Dim Value As String = Nothing
            Return If(Values.TryGetValue(Key, Value), Value, DefaultValue)
        End Function

        Public Sub sSet(ByVal Key As String, ByVal Value As String)
            Values(Key) = Value
        End Sub
    End Class

    ''' <summary>
    ''' Window position and size and list column widths, kept through cSettings.
    ''' </summary>
    Public Class clsSettingsW
        Public Sub ReadWindowSettings(ByVal Name As String, ByVal Frm As Form, ByVal WithSize As Boolean)
            Dim Parts() As String = cSettings.sGet("Window" & Name, "").Split(","c)
            If Parts.Length <> 4 Then Exit Sub
            Frm.StartPosition = FormStartPosition.Manual
            Frm.Location = New Point(CInt(Parts(0)), CInt(Parts(1)))
            If WithSize Then Frm.Size = New Size(CInt(Parts(2)), CInt(Parts(3)))
        End Sub

        Public Sub StoreWindowSettings(ByVal Name As String, ByVal Frm As Form)
            If Frm.WindowState <> FormWindowState.Normal Then Exit Sub
            cSettings.sSet("Window" & Name, String.Join(",", Frm.Left, Frm.Top, Frm.Width, Frm.Height))
        End Sub

        Public Sub ReadColumnSettings(ByVal Name As String, ByVal List As ListView)
            Dim Widths() As String = cSettings.sGet("Columns" & Name, "").Split(","c)
            If Widths.Length <> List.Columns.Count Then Exit Sub
            For Idx As Integer = 0 To Widths.Length - 1
                List.Columns(Idx).Width = CInt(Widths(Idx))
            Next
        End Sub

        Public Sub StoreColumnSettings(ByVal Name As String, ByVal List As ListView)
            cSettings.sSet("Columns" & Name, String.Join(",", From C As ColumnHeader In List.Columns Select C.Width))
        End Sub
    End Class

    Public Class clsSpecialFolders
        Public ReadOnly Property MyDocsFolder() As String
            Get
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' File dialogs; each returns "" when cancelled. Filters come as "*.txt;*.csv".
    ''' </summary>
    Public Class clsFileSel
        Public Function AskForFilename(ByVal Title As String, ByVal Folder As String, ByVal Filter As String) As String
            Return GetFile(Folder, "", Title, Filter)
        End Function

        Public Function GetFile(ByVal Folder As String, ByVal Filter As String) As String
            Return GetFile(Folder, "", "Select a file", Filter)
        End Function

        Public Function GetFile(ByVal Folder As String, ByVal DefaultName As String, ByVal Title As String, ByVal Filter As String) As String
            Return Ask(New OpenFileDialog, Title, Folder, DefaultName, Filter)
        End Function

        Public Function GetOutputFilename(ByVal Title As String, ByVal Folder As String, ByVal DefaultName As String, ByVal Filter As String) As String
            Return Ask(New SaveFileDialog, Title, Folder, DefaultName, Filter)
        End Function

        Private Function Ask(ByVal Dialog As FileDialog, ByVal Title As String, ByVal Folder As String, ByVal DefaultName As String, ByVal Filter As String) As String
            Using Dialog
                Dialog.Title = Title
                Dialog.InitialDirectory = Folder
                Dialog.FileName = DefaultName
                Dialog.Filter = Filter & "|" & Filter & "|All files (*.*)|*.*"
                Return If(Dialog.ShowDialog() = DialogResult.OK, Dialog.FileName, "")
            End Using
        End Function
    End Class

    Public Class clsGetDate
        ''' <summary>
        ''' A modal date picker; Cancel gives Date.FromOADate(0).
        ''' </summary>
        Public Function GetDate(ByVal Prompt As String, ByVal StartDate As Date) As Date
            Using F As New frmGetDate
                F.Text = Prompt
                F.Picker.Value = StartDate
                Return If(F.ShowDialog() = DialogResult.OK, F.Picker.Value.Date, Date.FromOADate(0))
            End Using
        End Function
    End Class

    Public Class clsHelp
        Public Sub ShowHelpFile(ByVal Folder As String, ByVal Filename As String)
            cFile.RunFile(Path.Combine(Folder, Filename))
        End Sub
    End Class

    ''' <summary>
    ''' Web pages, and the addresses on the update site, whose base is the UpdateSite setting.
    ''' </summary>
    Public Class clsWWW
        Public Sub WebSiteVisit(ByVal URL As String)
            cFile.RunFile(URL)
        End Sub

        Public Function GenVersionLink(ByVal ProgName As String, ByVal Beta As Boolean) As String
            Return UpdateSite() & ProgName & If(Beta, "Beta", "") & "Version.txt"
        End Function

        Public Function GenDetailsLink(ByVal ProgName As String, ByVal Beta As Boolean) As String
            Return UpdateSite() & ProgName & If(Beta, "Beta", "") & "Details.htm"
        End Function

        Private Function UpdateSite() As String
            Dim Site As String = cSettings.sGet("UpdateSite", "http://www.quillworks.example/")
            Return If(Site.EndsWith("/"), Site, Site & "/")
        End Function
    End Class

    Public Class clsMenuSubs
        Public Sub EnableDropdownItems(ByVal Menu As ToolStripMenuItem)
            For Each Item As ToolStripItem In Menu.DropDownItems
                Item.Enabled = True
            Next
        End Sub

        Public Sub DisableDropdownItems(ByVal Menu As ToolStripMenuItem)
            For Each Item As ToolStripItem In Menu.DropDownItems
                Item.Enabled = False
            Next
        End Sub
    End Class

    Public Class clsHtml
        ''' <summary>
        ''' A fixed-length text field: the bytes up to the first NUL, trailing spaces dropped.
        ''' </summary>
        Public Function ByteArrayToString(ByVal Bytes() As Byte) As String
            Return New String(Bytes.TakeWhile(Function(B) B <> 0).Select(Function(B) ChrW(B)).ToArray()).TrimEnd(" "c)
        End Function
    End Class

    ''' <summary>
    ''' Licence check stand-in: always refuses. No key is made and nothing passes it.
    ''' </summary>
    Public Class clsReg
        Public Function PassedReg(ByVal Code As String, ByVal Name As String, ByVal Serial As String) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Stand-in: returns the stored text unchanged; no cipher is written.
    ''' </summary>
    Public Class clsDecrypt
        Public Function DecryptWithUnwrapW(ByVal Text As String) As String
            Return Text
        End Function
    End Class

End Namespace
