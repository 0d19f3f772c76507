Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports LibSonar

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: runs test bodies on one UI thread with the program's own main window, answers the
''' dialogs they open, records message boxes and what the desktop's opener is asked to open.
''' </summary>
Friend Module UI
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Answers As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents Ticker As Windows.Forms.Timer
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "Sonar3.Tests." & Process.GetCurrentProcess().Id)
    Public ReadOnly DataFolder As String = Path.Combine(Root, "config", "Sonar3")
    Private ReadOnly Recorded As New HashSet(Of IntPtr)
    ''' <summary>
    ''' When a test's dialogs are closed for it; MinValue once that happened.
    ''' </summary>
    Private Deadline As Date = Date.MaxValue
    Private ReadOnly OpenerLog As String = Path.Combine(Root, "opened.txt")

    Sub New()
        Directory.CreateDirectory(DataFolder)
        Directory.CreateDirectory(Path.Combine(Root, "bin"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        ' The desktop's opener: a script that records what it is asked to open.
        Dim Opener As String = Path.Combine(Root, "bin", "xdg-open")
        File.WriteAllText(Opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & OpenerLog & "'" & vbLf)
        Process.Start("chmod", "+x """ & Opener & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
        File.WriteAllText(Path.Combine(DataFolder, "Sonar3.ini"), "UpdateSite=" & UpdateSite.Address & vbLf)
        Dim T As New Thread(Sub()
                                Ticker = New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                For Each A As Action In Work.GetConsumingEnumerable()
                                    A()
                                Next
                            End Sub)
        T.IsBackground = True
        T.SetApartmentState(ApartmentState.STA)
        T.Start()
    End Sub

    ''' <summary>
    ''' The program's main window, as My.Forms creates it; shown, and so loaded, on first use.
    ''' </summary>
    ReadOnly Property Main() As Sonar3.frmMain
        Get
            Dim F As Sonar3.frmMain = Sonar3.My.MyProject.Forms.frmMain
            If Not F.Visible Then F.Show()
            Return F
        End Get
    End Property

    ''' <summary>
    ''' Runs Body on the UI thread and rethrows what it throws; every answer given must be used.
    ''' </summary>
    Sub Run(ByVal Body As Action)
        Dim Failure As Exception = Nothing
        Using Done As New ManualResetEventSlim
            Work.Add(Sub()
                         Answers.Clear()
                         Messages.Clear()
                         File.Delete(OpenerLog)
                         Deadline = Now.AddSeconds(60)
                         Try
                             Body()
                             If Deadline = Date.MinValue Then Throw New TimeoutException("A dialog was left open")
                             If Answers.Count > 0 Then Throw New Exception(Answers.Count & " expected dialog(s) never showed")
                         Catch ex As Exception
                             Failure = ex
                         Finally
                             Done.Set()
                         End Try
                     End Sub)
            Done.Wait()
        End Using
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    Private Sub AnswerWhen(ByVal Match As Func(Of Form, Boolean), ByVal Handler As Action(Of Form))
        Answers.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Match, Handler))
    End Sub

    ''' <summary>
    ''' When a form of type T next shows, Handler gets it; answers are used in the order given.
    ''' </summary>
    Sub Answer(Of T As Form)(ByVal Handler As Action(Of T))
        AnswerWhen(Function(F) TypeOf F Is T, Sub(F) Handler(CType(F, T)))
    End Sub

    ''' <summary>
    ''' For a form of the outside library that the tests can't name.
    ''' </summary>
    Sub AnswerNamed(ByVal TypeName As String, ByVal Handler As Action(Of Form))
        AnswerWhen(Function(F) F.GetType().Name = TypeName, Handler)
    End Sub

    ''' <summary>
    ''' The next message box is answered with the button of this text.
    ''' </summary>
    Sub AnswerMessage(Optional ByVal ButtonText As String = "OK")
        AnswerNamed("MessageBoxForm", Sub(F) ClickButton(F, ButtonText))
    End Sub

    ''' <summary>
    ''' The next file dialog is answered with this file name.
    ''' </summary>
    Sub AnswerFile(ByVal Filename As String)
        AnswerNamed("DialogForm", Sub(F)
                                      Descendants(F).First(Function(C) C.GetType() Is GetType(ComboBox) AndAlso CType(C, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = Filename
                                      Descendants(F).OfType(Of Button).First(Function(B) B.Text = "Save" OrElse B.Text = "Open").PerformClick()
                                  End Sub)
    End Sub

    ''' <summary>
    ''' The next InputBox is answered with this text.
    ''' </summary>
    Sub AnswerInput(ByVal Text As String)
        AnswerWhen(Function(F) F.GetType() Is GetType(Form) AndAlso Descendants(F).OfType(Of TextBox).Any(), Sub(F)
                                                                                                                Descendants(F).OfType(Of TextBox).First().Text = Text
                                                                                                                ClickButton(F, "OK")
                                                                                                            End Sub)
    End Sub

    Function Descendants(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C}.Concat(Descendants(C)))
    End Function

    Sub ClickButton(ByVal F As Control, ByVal ButtonText As String)
        Descendants(F).OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = ButtonText).PerformClick()
    End Sub

    ''' <summary>
    ''' Raises a control's event as the user would, through its protected On... method.
    ''' </summary>
    Sub Raise(ByVal Target As Object, ByVal OnMethod As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(OnMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {Args.GetType()}, Nothing).Invoke(Target, {Args})
    End Sub

    ''' <summary>
    ''' The next date picker is answered with this date.
    ''' </summary>
    Sub AnswerDate(ByVal D As Date)
        AnswerNamed("frmGetDate", Sub(F)
                                      CType(F.GetType().GetField("Picker").GetValue(F), DateTimePicker).Value = D
                                      ClickButton(F, "OK")
                                  End Sub)
    End Sub

    ''' <summary>
    ''' Focuses the first row whose text starts with Text and double-clicks it.
    ''' </summary>
    Sub DoubleClickRow(ByVal List As ListView, ByVal Text As String)
        Dim Row As ListViewItem = List.Items.Cast(Of ListViewItem).First(Function(I) I.Text.StartsWith(Text))
        List.FocusedItem = Row
        Row.Selected = True
        Raise(List, "OnDoubleClick", EventArgs.Empty)
    End Sub

    Function Rows(ByVal List As ListView, Optional ByVal Column As Integer = 0) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(Column).Text).ToArray()
    End Function

    ''' <summary>
    ''' What the desktop's opener has been asked to open during this test, sorted; waits up to 5 s
    ''' for Count of them, as the opener runs on its own.
    ''' </summary>
    Function Opened(Optional ByVal Count As Integer = 1) As String()
        Dim Lines() As String = {}
        Dim Until As Date = Now.AddSeconds(5)
        Do
            Thread.Sleep(100)
            If File.Exists(OpenerLog) Then Lines = File.ReadAllLines(OpenerLog)
        Loop While Lines.Length < Count AndAlso Now < Until
        Array.Sort(Lines)
        Return Lines
    End Function

    ''' <summary>
    ''' Writes the project to a new file in the test folder and opens it with File > Open.
    ''' </summary>
    Function OpenProject(ByVal Project As clsProject) As String
        Dim Filename As String = NewFile(".sonar3")
        File.WriteAllText(Filename, Project.DataAsXML())
        Main.cmbFilter.SelectedIndex = 0
        AnswerFile(Filename)
        Main.mnuOpenFile_Click(Nothing, Nothing)
        Return Filename
    End Function

    Function NewFile(ByVal Extension As String) As String
        Return Path.Combine(Root, Guid.NewGuid().ToString("N").Substring(0, 8) & Extension)
    End Function

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Dim Top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Visible)
        If Top Is Nothing Then Exit Sub
        If Now > Deadline AndAlso Top IsNot Main Then
            Deadline = Date.MinValue
            Top.DialogResult = DialogResult.Cancel
            Top.Close()
        End If
        If Top.GetType().Name = "MessageBoxForm" AndAlso Recorded.Add(Top.Handle) Then
            Messages.Add(Top.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Top))
        End If
        If Answers.Count > 0 AndAlso Answers.Peek().Key.Invoke(Top) Then
            Dim Handler As Action(Of Form) = Answers.Dequeue().Value
            Top.BeginInvoke(Sub() Handler(Top))
        End If
    End Sub
End Module
