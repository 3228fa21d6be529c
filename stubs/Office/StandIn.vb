' Stand-in for the parts of Office that the three host applications share: the printers they
' offer (the machine's installed printers) and the printer output, which goes to the project's
' print log instead of a printer.

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO

Friend Module HostPrinters

    ''' <summary>The installed printers, in the order the system lists them.</summary>
    Public Function Names() As List(Of String)
        Dim list As New List(Of String)
        Try
            For Each name As String In PrinterSettings.InstalledPrinters
                list.Add(name)
            Next
        Catch ex As Exception
        End Try
        Return list
    End Function

    ''' <summary>The system's default printer, else the first installed one, else "".</summary>
    Public Function DefaultName() As String
        Dim list As List(Of String) = Names()
        Try
            Dim name As String = New PrinterSettings().PrinterName
            If list.Contains(name) Then Return name
        Catch ex As Exception
        End Try
        If list.Count > 0 Then Return list(0)
        Return ""
    End Function

    ''' <summary>"name on NeNN:", where NN is the printer's place in the installed list.</summary>
    Public Function WithPort(ByVal name As String) As String
        If String.IsNullOrEmpty(name) Then Return ""
        Dim idx As Integer = Math.Max(0, Names().IndexOf(name))
        Return name & " on Ne" & idx.ToString("00") & ":"
    End Function

    ''' <summary>
    ''' The installed printer named by value, which may be a bare name or "name on port". Returns
    ''' Nothing when no installed printer fits; the longest fitting name wins.
    ''' </summary>
    Public Function Resolve(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        Dim found As String = Nothing
        For Each name As String In Names()
            If value = name OrElse value.StartsWith(name & " on ") Then
                If found Is Nothing OrElse name.Length > found.Length Then found = name
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' Size in millimetres of the paper whose driver number is rawKind, as the printer lists it.
    ''' Returns an empty size when the printer has no such paper.
    ''' </summary>
    Public Function PrinterPaperMm(ByVal printerName As String, ByVal rawKind As Integer) As SizeF
        Try
            Dim ps As New PrinterSettings()
            If Not String.IsNullOrEmpty(printerName) Then ps.PrinterName = printerName
            For Each p As PaperSize In ps.PaperSizes
                If p.RawKind = rawKind Then
                    ' PaperSize is in hundredths of an inch.
                    Return New SizeF(CSng(p.Width * 0.254), CSng(p.Height * 0.254))
                End If
            Next
        Catch ex As Exception
        End Try
        Return SizeF.Empty
    End Function

End Module

Friend Module PrintLog

    Public ReadOnly Property FilePath() As String
        Get
            Dim p As String = Environment.GetEnvironmentVariable("OFFICETOOLBAR_PRINT_LOG")
            If String.IsNullOrEmpty(p) Then p = Path.Combine(Path.GetTempPath(), "officetoolbar-print.log")
            Return p
        End Get
    End Property

    ''' <summary>Appends one line for one print job: tab-separated fields after the program name.</summary>
    Public Sub Write(ByVal program As String, ByVal document As String, ByVal printer As String,
                     ByVal paper As String, ByVal portrait As Boolean, ByVal copies As Integer,
                     ByVal range As String)
        Dim line As String = String.Join(vbTab, New String() {
            program,
            "document=" & document,
            "printer=" & printer,
            "paper=" & paper,
            "orientation=" & If(portrait, "portrait", "landscape"),
            "copies=" & copies.ToString(),
            "range=" & range})
        File.AppendAllText(FilePath, line & Environment.NewLine)
    End Sub

    ''' <summary>Paper text for the log, for example "9 210.0x297.0mm".</summary>
    Public Function Paper(ByVal id As String, ByVal widthMm As Double, ByVal heightMm As Double) As String
        Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1:0.0}x{2:0.0}mm", id, widthMm, heightMm)
    End Function

    ''' <summary>Number of copies from an optional argument; missing or below 1 gives 1.</summary>
    Public Function Copies(ByVal value As Object) As Integer
        If value Is Nothing OrElse TypeOf value Is Reflection.Missing Then Return 1
        Return Math.Max(1, CInt(value))
    End Function

End Module
