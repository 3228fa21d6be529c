' Stands in for the Office host program's start: OfficeHost.exe <excel|word|powerpoint> <version> <document>
' opens the document in that program, reporting that version (12 or later: the ribbon; 9 to 11:
' the command bars), and loads the add-in once its window is shown.

Public Module Program

    <STAThread()>
    Public Function Main(ByVal args As String()) As Integer
        If args.Length <> 3 Then
            Console.Error.WriteLine("Usage: OfficeHost.exe <excel|word|powerpoint> <version> <document>")
            Return 2
        End If
        Application.EnableVisualStyles()
        Dim session As New HostSession(args(0), CInt(args(1)), args(2))
        Application.Run(New HostWindow(session))
        Return 0
    End Function

End Module
