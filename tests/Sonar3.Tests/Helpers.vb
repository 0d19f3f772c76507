Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Threading
Imports LibSonar

''' <summary>
''' Test helper: serves stubs/update-site on a free loopback port.
''' </summary>
Friend Module UpdateSite
    ''' <summary>
    ''' This is set once, on the module's first use. Each ProgramProcess writes it into a fresh ini
    ''' so that the program's update checks reach this local server.
    ''' </summary>
    Public ReadOnly Address As String = Start()

    Private Function Start() As String
        ' Binding port 0 lets the OS choose a free port. The probe is stopped at once so the
        ' HttpListener can take that port.
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Prefix As String = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, IPEndPoint).Port & "/"
        Probe.Stop()
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(Prefix)
        Listener.Start()
        Dim Folder As String = RepoFolder("stubs/update-site")
        ' The server handles one request at a time. It serves the file under stubs/update-site
        ' whose path matches the URL path, or 404 if there is none. It closes each response so the
        ' client sees it end.
        Dim T As New Thread(Sub()
                                Do
                                    Dim C As HttpListenerContext = Listener.GetContext()
                                    Dim F As String = Path.Combine(Folder, C.Request.Url.AbsolutePath.TrimStart("/"c))
                                    If File.Exists(F) Then
                                        Dim Bytes() As Byte = File.ReadAllBytes(F)
                                        C.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                                    Else
                                        C.Response.StatusCode = 404
                                    End If
                                    C.Response.Close()
                                Loop
                            End Sub) With {.IsBackground = True}
        T.Start()
        Return Prefix
    End Function

    Function RepoFolder(ByVal Name As String) As String
        ' The search starts beside the test assembly and climbs parent folders until one contains
        ' Name. This lets tests find repository folders wherever the build output sits.
        Dim Dir As String = Path.GetDirectoryName(GetType(UpdateSite).Assembly.Location)
        Do Until Directory.Exists(Path.Combine(Dir, Name))
            Dir = Path.GetDirectoryName(Dir)
        Loop
        Return Path.Combine(Dir, Name)
    End Function
End Module

''' <summary>
''' Test helper: runs Sonar3.exe as its own process and closes its window as a person would, with
''' the window manager's WM_DELETE_WINDOW message.
''' </summary>
Friend Class ProgramProcess
    Implements IDisposable

    ''' <summary>
    ''' These native Xlib calls find the program's top-level window by title and send it the same
    ''' close request a window manager would.
    ''' </summary>
    Private Const Lib11 As String = "libX11.so.6"
    <DllImport(Lib11)> Private Shared Function XOpenDisplay(ByVal Name As IntPtr) As IntPtr
    End Function
    <DllImport(Lib11)> Private Shared Function XDefaultRootWindow(ByVal D As IntPtr) As IntPtr
    End Function
    <DllImport(Lib11)> Private Shared Function XQueryTree(ByVal D As IntPtr, ByVal W As IntPtr, ByRef RootW As IntPtr, ByRef Parent As IntPtr, ByRef Children As IntPtr, ByRef Count As Integer) As Integer
    End Function
    <DllImport(Lib11)> Private Shared Function XFetchName(ByVal D As IntPtr, ByVal W As IntPtr, ByRef Name As IntPtr) As Integer
    End Function
    <DllImport(Lib11)> Private Shared Function XInternAtom(ByVal D As IntPtr, ByVal Name As String, ByVal OnlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport(Lib11)> Private Shared Function XSendEvent(ByVal D As IntPtr, ByVal W As IntPtr, ByVal Propagate As Boolean, ByVal Mask As IntPtr, ByVal Ev() As IntPtr) As Integer
    End Function
    <DllImport(Lib11)> Private Shared Function XFlush(ByVal D As IntPtr) As Integer
    End Function

    Public ReadOnly Config As String
    Private ReadOnly P As Process
    ''' <summary>
    ''' Each instance opens one X display connection, named by the environment because the name
    ''' passed is null.
    ''' </summary>
    Private ReadOnly Display As IntPtr = XOpenDisplay(IntPtr.Zero)
    ''' <summary>
    ''' WaitForWindow sets this and CloseWindow reads it, so a window must be waited for before it
    ''' can be closed.
    ''' </summary>
    Private Window As IntPtr

    ''' <summary>
    ''' Starts the program with its own data folder under Config and the arguments given.
    ''' </summary>
    Public Sub New(ByVal Config As String, ByVal ParamArray Args() As String)
        Me.Config = Config
        Dim Ini As String = Path.Combine(Config, "Sonar3", "Sonar3.ini")
        Directory.CreateDirectory(Path.GetDirectoryName(Ini))
        ' The ini is written only when none exists yet. A later run sharing Config therefore keeps
        ' what an earlier run saved, such as the most recent file.
        If Not File.Exists(Ini) Then File.WriteAllText(Ini, "UpdateSite=" & UpdateSite.Address & vbLf)
        Dim Exe As String = GetType(Sonar3.frmMain).Assembly.Location
        ' The program runs under mono, and every argument is wrapped in double quotes so a path
        ' with spaces stays one argument.
        Dim Info As New ProcessStartInfo("mono", String.Join(" ", {Exe}.Concat(Args).Select(Function(A) """" & A & """"))) With {.UseShellExecute = False}
        ' The program keeps its settings and log in a Sonar3 folder under XDG_CONFIG_HOME, as the
        ' tests' reads under Config show.
        Info.EnvironmentVariables("XDG_CONFIG_HOME") = Config
        P = Process.Start(Info)
    End Sub

    ''' <summary>
    ''' True once a window of this title shows, False when none shows in 30 s.
    ''' </summary>
    Public Function WaitForWindow(ByVal Title As String) As Boolean
        ' The loop polls every 200 ms until the deadline, which means roughly 150 lookups at most.
        Dim Until As Date = Now.AddSeconds(30)
        Do While Now < Until
            Window = FindWindow(Title)
            If Window <> IntPtr.Zero Then Return True
            Thread.Sleep(200)
        Loop
        Return False
    End Function

    Private Function FindWindow(ByVal Title As String) As IntPtr
        Dim RootW, Parent, Children As IntPtr, Count As Integer
        ' Only direct children of the root window are searched, and the title must match exactly.
        XQueryTree(Display, XDefaultRootWindow(Display), RootW, Parent, Children, Count)
        For Idx As Integer = 0 To Count - 1
            ' Children points to an array of window IDs, each pointer-sized, so entry Idx sits Idx
            ' * IntPtr.Size bytes in.
            Dim W As IntPtr = Marshal.ReadIntPtr(Children, Idx * IntPtr.Size), Name As IntPtr
            If XFetchName(Display, W, Name) <> 0 AndAlso Marshal.PtrToStringAnsi(Name) = Title Then Return W
        Next
        Return IntPtr.Zero
    End Function

    ''' <summary>
    ''' Asks the window last waited for to close and waits for the program to end; False when it
    ''' doesn't.
    ''' </summary>
    Public Function CloseWindow() As Boolean
        Dim W As IntPtr = Window
        ' The 24 pointer-sized slots span a whole Xlib event. The filled slots follow the
        ' client-message layout: type, send flag, display, window, message type and format, then a
        ' first data word that names WM_DELETE_WINDOW under WM_PROTOCOLS.
        Dim Ev(23) As IntPtr
        Ev(0) = New IntPtr(33)
        Ev(2) = New IntPtr(1)
        Ev(3) = Display
        Ev(4) = W
        Ev(5) = XInternAtom(Display, "WM_PROTOCOLS", False)
        Ev(6) = New IntPtr(32)
        Ev(7) = XInternAtom(Display, "WM_DELETE_WINDOW", False)
        ' The event goes straight to the window with an empty event mask. The flush pushes it out
        ' of Xlib's buffer before the wait begins.
        XSendEvent(Display, W, False, IntPtr.Zero, Ev)
        XFlush(Display)
        ' The result is True only when the program exits within 30 s.
        Return P.WaitForExit(30000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This stops a program that didn't close from outliving its test.
        If Not P.HasExited Then P.Kill()
    End Sub
End Class

''' <summary>
''' Test data: a project with every kind of main-list row.
''' </summary>
Friend Module Data
    ''' <summary>
    ''' The Long Night: sold to Aurora for 25, now out at Blue Pencil (40 promised); Glass Harbour:
    ''' returned by Blue Pencil; Old Bones: returned and trunked; Quiet Hours: never submitted.
    ''' </summary>
    Function Sample() As clsProject
        ' IDs are handed out in the order records are added. Works 1 to 4 follow the title list,
        ' the two markets are 1 and 2, and the submissions are 1 to 4.
        Dim P As New clsProject
        For Each Title As String In {"The Long Night", "Glass Harbour", "Old Bones", "Quiet Hours"}
            P.AddWork(New clsWork With {.Title = Title, .Words = "4500", .Genre = "Horror"})
        Next
        ' Work 3 is Old Bones.
        P.WorkByID(3).Trunked = True
        P.AddMarket(New clsMarket With {.Title = "Aurora Magazine", .Editor = "Ann Reed", .URL = "aurora.example", .Email = "ed@aurora.example"})
        P.AddMarket(New clsMarket With {.Title = "Blue Pencil Review", .Editor = "Bo Lind"})
        P.AddSub(New clsSub With {.WorkID = 1, .MarketID = 1, .DateSent = #1/10/2026#, .Dateback = #2/1/2026#, .Sale = True, .Published = True, .Payment = 25})
        ' A Dateback of OA date -1 marks this submission as still out. The open-submission tests
        ' rely on this.
        P.AddSub(New clsSub With {.WorkID = 1, .MarketID = 2, .DateSent = #3/1/2026#, .Dateback = Date.FromOADate(-1), .Payment = 40})
        P.AddSub(New clsSub With {.WorkID = 2, .MarketID = 2, .DateSent = #2/1/2026#, .Dateback = #3/1/2026#})
        P.AddSub(New clsSub With {.WorkID = 3, .MarketID = 1, .DateSent = #5/1/2025#, .Dateback = #6/1/2025#})
        Return P
    End Function
End Module
