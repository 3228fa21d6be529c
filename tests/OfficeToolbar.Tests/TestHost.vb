Imports Microsoft.Win32

''' <summary>
''' Documents, registry and print log for the tests, and the start of the add-in in the stand-in
''' host as the host program does it.
''' </summary>
Friend Module TestHost

    Public Const PlugInKey As String = "Software\Selnevel\iPF PrintPlug-In"
    Public Const SearchEntry As String = "Search for printers..."
    ''' <summary>Where the printer driver keeps its locale and each driver's supported add-in version.</summary>
    Public Const DriverKey As String = "SOFTWARE\Selnevel\GARO1"

    ''' <summary>A new document for the program: a CSV sheet for Excel, a text file otherwise.</summary>
    Public Function NewDocument(ByVal program As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "officetoolbar-test-" & Guid.NewGuid().ToString("N"))
        If program = "excel" Then
            path &= ".csv"
            Dim rows As New List(Of String)
            For r As Integer = 1 To 60
                rows.Add(String.Join(",", Enumerable.Range(1, 12).Select(Function(c) (r * c).ToString())))
            Next
            IO.File.WriteAllLines(path, rows)
        Else
            path &= ".txt"
            IO.File.WriteAllText(path, "First page" & vbLf & vbLf & "Second page" & vbLf & vbLf & "Third page" & vbLf)
        End If
        Return path
    End Function

    ''' <summary>
    ''' Forgets what earlier runs stored (last printer, toolbar position, presets, temporary
    ''' papers) and turns the start screen and the waiting dialog off, as a user who ticked their boxes.
    ''' </summary>
    Public Sub ResetStore()
        Registry.CurrentUser.DeleteSubKeyTree(PlugInKey, False)
        Options.ShowBootSplash = False
        ' The waiting dialog runs on a second UI thread, which Mono's X11 layer does not always survive.
        Options.IsShowWaitingDlg = False
    End Sub

    ''' <summary>
    ''' Each installed printer's driver asks for an add-in version above this one, so no printer
    ''' is supported; DriverKey is deleted to undo it.
    ''' </summary>
    Public Sub MakeEveryDriverUnsupported()
        Dim sdk As New LPSDKControllerLib.Controller()
        For Each printer As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            Dim driver As String = ""
            If sdk.FriendlyNameToDriverName(printer, driver) Then
                Registry.LocalMachine.CreateSubKey(DriverKey & "\" & driver & "\iPF PrintPlug-In").SetValue("SupportVersion", 9999)
            End If
        Next
    End Sub

    ''' <summary>Starts the add-in in the program's stand-in host, after a clean store.</summary>
    Public Function StartHost(ByVal program As String, ByVal version As Integer) As HostSession
        ResetStore()
        Return RestartHost(program, version)
    End Function

    ''' <summary>Starts the add-in on what earlier sessions stored, as the program's next start does.</summary>
    Public Function RestartHost(ByVal program As String, ByVal version As Integer) As HostSession
        Dim session As New HostSession(program, version, NewDocument(program))
        session.Start()
        Return session
    End Function

    Public Function AddInOf(ByVal session As HostSession) As ConnectMain
        Return DirectCast(session.AddIn, ConnectMain)
    End Function

    ''' <summary>The lines the print log gets while act runs.</summary>
    Public Function PrintLogOf(ByVal act As Action) As List(Of String)
        Dim before As Integer = PrintLog().Length
        act()
        Return PrintLog().Skip(before).ToList()
    End Function

    Private Function PrintLog() As String()
        Dim path As String = Environment.GetEnvironmentVariable("OFFICETOOLBAR_PRINT_LOG")
        If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(IO.Path.GetTempPath(), "officetoolbar-print.log")
        Return If(IO.File.Exists(path), IO.File.ReadAllLines(path), New String() {})
    End Function

    ''' <summary>
    ''' The print log line of the help viewer (stubs/help-viewer.sh) that act opened: the file it
    ''' was given and whether it is there. The viewer runs on its own, so its line is waited for.
    ''' </summary>
    Public Function HelpOpened(ByVal act As Action) As String
        Dim giveUpAt As Date = Date.Now.AddSeconds(10)
        Dim isHelp As Func(Of String, Boolean) = Function(l) l.StartsWith("Help" & vbTab)
        Return PrintLogOf(Sub()
                              Dim before As Integer = PrintLog().Count(isHelp)
                              act()
                              Do While PrintLog().Count(isHelp) = before AndAlso Date.Now < giveUpAt
                                  Threading.Thread.Sleep(100)
                              Loop
                          End Sub).FirstOrDefault(isHelp)
    End Function

End Module
