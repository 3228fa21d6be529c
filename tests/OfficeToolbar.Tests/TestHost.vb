Imports Microsoft.Win32

''' <summary>
''' Documents, registry and print log for the tests, and the start of the add-in in the stand-in
''' host as the host program does it.
''' </summary>
Friend Module TestHost

    Public Const PlugInKey As String = "Software\Selnevel\iPF PrintPlug-In"
    Public Const SearchEntry As String = "Search for printers..."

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
    ''' papers) and turns the start screen off, as a user who ticked its box.
    ''' </summary>
    Public Sub ResetStore()
        Registry.CurrentUser.DeleteSubKeyTree(PlugInKey, False)
        Options.ShowBootSprash = False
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
        Dim path As String = Environment.GetEnvironmentVariable("OFFICETOOLBAR_PRINT_LOG")
        If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(IO.Path.GetTempPath(), "officetoolbar-print.log")
        Dim before As Integer = If(IO.File.Exists(path), IO.File.ReadAllLines(path).Length, 0)
        act()
        Dim lines As String() = If(IO.File.Exists(path), IO.File.ReadAllLines(path), New String() {})
        Return lines.Skip(before).ToList()
    End Function

End Module
