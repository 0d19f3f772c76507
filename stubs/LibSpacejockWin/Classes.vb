' Stand-in for the outside utility library LibSpacejockWin (which can't be had): the classes the
' program creates, written from their callers.
Imports System.IO.Compression
Imports System.Reflection
Imports LibSpacejockWin.Globals

Namespace App

    ''' <summary>
    ''' The running program's title, version and folder.
    ''' </summary>
    Public Class App
        Private Shared ReadOnly Property Program() As Assembly
            Get
                Return If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
            End Get
        End Property

        Public Shared ReadOnly Property Title() As String
            Get
                Return Program.GetName().Name
            End Get
        End Property

        Public Shared Function Version() As String
            Return Program.GetName().Version.ToString()
        End Function

        Public Shared ReadOnly Property Path() As String
            Get
                Return IO.Path.GetDirectoryName(Program.Location)
            End Get
        End Property
    End Class

End Namespace

''' <summary>
''' Sorts a ListView by the text of one column.
''' </summary>
Public Class clsListViewSort
    Implements Collections.IComparer

    Public SortColumn As Integer
    Public Order As SortOrder = SortOrder.Ascending

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements Collections.IComparer.Compare
        If Order = SortOrder.None Then Return 0
        Dim Result As Integer = String.Compare(ColumnText(x), ColumnText(y), StringComparison.CurrentCultureIgnoreCase)
        Return If(Order = SortOrder.Descending, -Result, Result)
    End Function

    Private Function ColumnText(ByVal Item As Object) As String
        Dim Row As ListViewItem = CType(Item, ListViewItem)
        Return If(SortColumn < Row.SubItems.Count, Row.SubItems(SortColumn).Text, "")
    End Function
End Class

''' <summary>
''' A list that takes VB Collection style Add calls; Before and After are 1-based positions.
''' </summary>
Public Class clsCollection(Of T)
    Inherits List(Of T)

    Public Overloads Sub Add(ByVal Item As T, ByVal Key As String, ByVal Before As Object, ByVal After As Object)
        If Before IsNot Nothing Then
            Insert(CInt(Before) - 1, Item)
        ElseIf After IsNot Nothing Then
            Insert(CInt(After), Item)
        Else
            Add(Item)
        End If
    End Sub
End Class

Public Class clsBackup
    ''' <summary>
    ''' Zips the files that exist; an older zip of the same name is replaced.
    ''' </summary>
    Public Function BackupToZip(ByVal Files As IEnumerable(Of String), ByVal ZipName As String) As Boolean
        Try
            Using Zip As New ZipArchive(New FileStream(ZipName, FileMode.Create), ZipArchiveMode.Create)
                For Each F As String In Files
                    If File.Exists(F) Then
                        Using Source As New FileStream(F, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), Entry As Stream = Zip.CreateEntry(Path.GetFileName(F)).Open()
                            Source.CopyTo(Entry)
                        End Using
                    End If
                Next
            End Using
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function
End Class

''' <summary>
''' Builds an HTML page; Show writes it to the temp folder as Title.html and opens it.
''' </summary>
Public Class clsReportAsHtml
    Private Title As String
    Private Html As New Text.StringBuilder

    Public Sub New(ByVal Title As String)
        Me.Title = Title
    End Sub

    Private Shared Function Enc(ByVal Text As String) As String
        Return Net.WebUtility.HtmlEncode(Text)
    End Function

    Public Sub AddTitle()
        Html.Append("<h1>" & Enc(Title) & "</h1>")
    End Sub

    Public Sub AddBR(ByVal Count As Integer)
        Html.Insert(Html.Length, "<br>", Count)
    End Sub

    Public Sub AddCentered(ByVal Text As String)
        Html.Append("<p style=""text-align:center"">" & Enc(Text) & "</p>")
    End Sub

    Public Sub OpenTable(ByVal Style As String)
        Html.Append("<table border=""1"" style=""" & Style & """>")
    End Sub

    Public Sub OpenRow(ByVal Style As String)
        Html.Append("<tr style=""" & Style & """>")
    End Sub

    Public Sub AddCell(ByVal Text As String, ByVal Style As String)
        Html.Append("<td style=""" & Style & """>" & Enc(Text) & "</td>")
    End Sub

    Public Sub CloseRow()
        Html.Append("</tr>" & vbCrLf)
    End Sub

    Public Sub CloseTable()
        Html.Append("</table>")
    End Sub

    Public Sub AddFooter(ByVal ProgName As String)
        Html.Append("<p><small>Made by " & Enc(ProgName) & " on " & Enc(Now.ToString()) & "</small></p>")
    End Sub

    Public Sub Show()
        Dim Filename As String = Path.Combine(Path.GetTempPath(), Title & ".html")
        If cFile.WriteUnicodeForced(Filename, "<html><head><meta charset=""utf-8""><title>" & Enc(Title) & "</title></head><body>" & Html.ToString() & "</body></html>") Then
            cFile.RunFile(Filename)
        End If
    End Sub
End Class

''' <summary>
''' Printer stand-in: there is no printer here, so the label's lines go to MailingLabel.txt in the
''' temp folder, which is then opened.
''' </summary>
Public Class clsPrintLabels
    Public Sub PrintLabel(ByVal Title As String, ByVal Editor As String, ByVal Line1 As String, ByVal Line2 As String, ByVal Line3 As String, ByVal Line4 As String)
        Dim Filename As String = Path.Combine(Path.GetTempPath(), "MailingLabel.txt")
        If cFile.WriteUnicodeForced(Filename, String.Join(vbCrLf, Editor, Title, Line1, Line2, Line3, Line4) & vbCrLf) Then
            cFile.RunFile(Filename)
        End If
    End Sub
End Class

Public Class clsFindSettingsFolder
    ''' <summary>
    ''' The program's per-user data folder, named after the ini file: Sonar3.ini gives
    ''' (application data)/Sonar3.
    ''' </summary>
    Public Function FindSettingsFolder(ByVal IniName As String, ByVal Create As Boolean) As String
        Dim Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Path.GetFileNameWithoutExtension(IniName))
        If Create Then cFile.MkMissingDir(Folder)
        Return Folder
    End Function
End Class
