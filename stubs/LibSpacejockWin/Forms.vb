' Stand-in for the outside utility library LibSpacejockWin (which can't be had): the dialogs the
' program shows, built in code, written from their callers.
Imports System.Net
Imports LibSpacejockWin.Globals

''' <summary>
''' A borderless window with the program's title and version.
''' </summary>
Public Class frmSplash
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        Size = New Size(360, 140)
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Font = New Font(Font.FontFamily, 14), .Text = App.App.Title & vbCrLf & "Version " & App.App.Version()})
    End Sub
End Class

Public Class frmAbout
    Inherits Form

    Private lblDonate As New Label With {.Dock = DockStyle.Top, .Text = "Donations keep this program going: see the web site."}

    Public Sub New()
        Text = "About " & App.App.Title
        StartPosition = FormStartPosition.CenterScreen
        Size = New Size(380, 200)
        Dim cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
        AddHandler cmdOK.Click, Sub() Close()
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = App.App.Title & " version " & App.App.Version() & vbCrLf & "(c) Quillworks Software"})
        Controls.Add(lblDonate)
        Controls.Add(cmdOK)
    End Sub

    Public Sub HideDonate()
        lblDonate.Visible = False
    End Sub
End Class

''' <summary>
''' Asks a name and a serial and stores them as the RegName and RegSer settings; the program checks
''' them itself.
''' </summary>
Public Class frmReg
    Inherits Form

    Public txtName As New TextBox With {.Dock = DockStyle.Top}
    Public txtSerial As New TextBox With {.Dock = DockStyle.Top}

    Public Sub New(ByVal RegCode As String, ByVal ProgName As String)
        Text = "Register " & ProgName
        StartPosition = FormStartPosition.CenterScreen
        Size = New Size(380, 200)
        txtName.Text = cSettings.sGet("RegName", "")
        txtSerial.Text = cSettings.sGet("RegSer", "")
        Dim cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        AddHandler cmdOK.Click, Sub()
                                    cSettings.sSet("RegName", txtName.Text)
                                    cSettings.sSet("RegSer", txtSerial.Text)
                                End Sub
        Controls.AddRange(New Control() {txtSerial, New Label With {.Dock = DockStyle.Top, .Text = "Serial:"},
            txtName, New Label With {.Dock = DockStyle.Top, .Text = "Name:"}, cmdOK})
        AcceptButton = cmdOK
    End Sub
End Class

''' <summary>
''' A modal date picker with OK and Cancel.
''' </summary>
Friend Class frmGetDate
    Inherits Form

    Public Picker As New DateTimePicker With {.Format = DateTimePickerFormat.Long, .Dock = DockStyle.Top}

    Public Sub New()
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(260, 64)
        Dim cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Left}
        Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}
        Dim Buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        Buttons.Controls.AddRange(New Control() {cmdOK, cmdCancel})
        Controls.AddRange(New Control() {Picker, Buttons})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub
End Class

''' <summary>
''' Asks the update site for the newest version, shows its details, downloads the installer and
''' hands it to the program to run.
''' </summary>
Public Class frmUpdater
    Inherits Form

    Public Event Status(ByVal Message As String)
    Public Event NewVersionAvailable(ByVal VersionString As String)
    Public Event InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String)
    Public Event Finished()

    Private mvarNoAutoCheck As Boolean
    Private txtDetails As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    Public Sub New(ByVal NoAutoCheck As Boolean)
        mvarNoAutoCheck = NoAutoCheck
        StartPosition = FormStartPosition.CenterScreen
        Size = New Size(520, 360)
        Dim Buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 34}
        Buttons.Controls.Add(New Button With {.Text = "Download", .DialogResult = DialogResult.Yes, .Dock = DockStyle.Left, .Width = 120})
        Buttons.Controls.Add(New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right})
        Controls.AddRange(New Control() {txtDetails, Buttons})
    End Sub

    Public Function NoAutoCheck() As Boolean
        Return mvarNoAutoCheck
    End Function

    ''' <summary>
    ''' An automatic check is due once a day.
    ''' </summary>
    Public Function DoCheckNow() As Boolean
        Return cSettings.sGet("LastUpdateCheck", "") <> Format(Today, "yyyy-MM-dd")
    End Function

    Public Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal VersionLink As String, ByVal DetailsLink As String, ByVal UpdateFilename As String, ByVal SaveToFolder As String, ByVal CurrentVersion As String, ByVal ProductName As String)
        Try
            Using Web As New WebClient
                Dim Latest As Version = Nothing
                Web.DownloadString(VersionLink).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault(Function(L) Version.TryParse(L.Trim(), Latest))
                If Latest Is Nothing Then Throw New FormatException(VersionLink & " holds no version number")
                cSettings.sSet("LastUpdateCheck", Format(Today, "yyyy-MM-dd"))
                If Latest <= New Version(CurrentVersion) Then
                    RaiseEvent Status(ProductName & " " & CurrentVersion & " is up to date.")
                    If Not SuppressForm Then MsgBox("You have the latest version of " & ProductName & ".", MsgBoxStyle.Information)
                Else
                    RaiseEvent NewVersionAvailable(ProductName & " " & Latest.ToString())
                    If Not SuppressForm Then
                        Text = ProductName & " " & Latest.ToString() & " is available"
                        txtDetails.Text = Web.DownloadString(DetailsLink)
                        If ShowDialog() = DialogResult.Yes Then
                            Web.DownloadFile(New Uri(New Uri(VersionLink), UpdateFilename), Path.Combine(SaveToFolder, UpdateFilename))
                            RaiseEvent Status(UpdateFilename & " downloaded; it runs when you exit.")
                            RaiseEvent InstallFile(SaveToFolder, UpdateFilename)
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            RaiseEvent Status("Update check failed: " & ex.Message)
        End Try
        RaiseEvent Finished()
    End Sub
End Class
