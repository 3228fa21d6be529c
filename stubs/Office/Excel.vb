' Stand-in for the Excel type library (Microsoft.Office.Interop.Excel): an in-memory Excel whose
' workbooks are CSV files read into one worksheet. Page breaks are worked out from the paper, the
' margins, the zoom and fixed cell sizes; PrintOut writes one line to the print log. The sheet of
' a file that cannot be written is protected. Enum values are the ones Excel documents.

Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlSheetType
        xlWorksheet = -4167
    End Enum

    Public Enum XlPrintLocation
        xlPrintNoComments = -4142
        xlPrintSheetEnd = 1
        xlPrintInPlace = 16
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Enum XlPaperSize
        xlPaperLetter = 1
        xlPaperLegal = 5
        xlPaperA3 = 8
        xlPaperA4 = 9
        xlPaperA5 = 11
        xlPaperB4 = 12
        xlPaperB5 = 13
    End Enum

    Public Enum XlCellType
        xlCellTypeLastCell = 11
    End Enum

    Public Enum XlWindowView
        xlNormalView = 1
        xlPageBreakPreview = 2
    End Enum

    Public Enum XlMousePointer
        xlDefault = -4143
        xlWait = 2
    End Enum

    Public Enum XlPageBreakExtent
        xlPageBreakPartial = 2
    End Enum

    Public Enum XlDirection
        xlDown = -4121
        xlToRight = -4161
    End Enum

    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
        xlCalculationSemiautomatic = 2
    End Enum

    ''' <summary>Excel's errors reach callers as COM errors with Excel's code 0x800A03EC.</summary>
    Friend Module ExcelErrors
        Public Function Fail(ByVal message As String) As COMException
            Return New COMException(message, &H800A03EC)
        End Function
    End Module

    Public Class Application
        Inherits _Application

        ''' <summary>A running Excel without workbooks; version is what Version reports.</summary>
        Public Sub New(Optional ByVal version As String = "11.0")
            MyBase.New(version)
        End Sub
    End Class

    Public MustInherit Class _Application
        Private ReadOnly m_version As String
        Private ReadOnly m_workbooks As Workbooks
        Private ReadOnly m_commandBars As Global.Office.CommandBars
        Private m_printer As String

        Friend Sub New(ByVal version As String)
            m_version = version
            m_workbooks = New Workbooks(Me)
            m_commandBars = Global.Office.MenuBars.Create("Worksheet Menu Bar")
            m_printer = HostPrinters.DefaultName()
            Calculation = XlCalculation.xlCalculationAutomatic
            Cursor = XlMousePointer.xlDefault
            DisplayAlerts = True
            ScreenUpdating = True
            EnableEvents = True
            EnableLargeOperationAlert = True
        End Sub

        ''' <summary>
        ''' Gives the size in millimetres of a paper number that is neither one of Excel's papers
        ''' nor listed by the printer (the printer driver's own forms). Set by the host.
        ''' </summary>
        Public Shared Property PaperSizeLookup() As Func(Of Integer, SizeF)

        Public ReadOnly Property Name() As String
            Get
                Return "Microsoft Excel"
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return m_version
            End Get
        End Property

        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return m_workbooks
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook() As Workbook
            Get
                Return m_workbooks.Active
            End Get
        End Property

        Public ReadOnly Property ActiveSheet() As Object
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property ActiveChart() As Chart
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveChart
            End Get
        End Property

        Public ReadOnly Property ActiveWindow() As Window
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.Window
            End Get
        End Property

        Public ReadOnly Property ActiveCell() As Range
            Get
                If ActiveWindow Is Nothing Then Return Nothing
                Return ActiveWindow.ActiveCell
            End Get
        End Property

        ''' <summary>"name on NeNN:"; set with such a string or a bare installed printer name.</summary>
        Public Property ActivePrinter() As String
            Get
                Return HostPrinters.WithPort(m_printer)
            End Get
            Set(ByVal value As String)
                Dim name As String = HostPrinters.Resolve(value)
                If name Is Nothing Then Throw ExcelErrors.Fail("Printer not found: " & value)
                m_printer = name
            End Set
        End Property

        Friend ReadOnly Property PrinterName() As String
            Get
                Return m_printer
            End Get
        End Property

        Public Property DisplayAlerts() As Boolean
        Public Property ScreenUpdating() As Boolean
        Public Property EnableEvents() As Boolean
        Public Property EnableLargeOperationAlert() As Boolean
        ''' <summary>
        ''' In this stub, Calculation keeps any value even when no workbook is open, whereas Excel
        ''' raises an error when Calculation is set with no workbook open.
        ''' </summary>
        Public Property Calculation() As XlCalculation
        Public Property Cursor() As XlMousePointer

        Public ReadOnly Property CommandBars() As Global.Office.CommandBars
            Get
                Return m_commandBars
            End Get
        End Property

        Public ReadOnly Property ProtectedViewWindows() As ProtectedViewWindows
            Get
                ' In this stub the collection is always empty, while Excel's ProtectedViewWindows
                ' lists the windows open in Protected View.
                Return New ProtectedViewWindows()
            End Get
        End Property

        Public Function CentimetersToPoints(ByVal Centimeters As Double) As Double
            Return Centimeters * 72.0 / 2.54
        End Function

        Public Function InchesToPoints(ByVal Inches As Double) As Double
            Return Inches * 72.0
        End Function

        ''' <summary>Runs an XLM macro; GET.DOCUMENT(50), the active sheet's page count, is known.</summary>
        Public Function ExecuteExcel4Macro(ByVal [String] As String) As Object
            Dim macro As String = [String].Replace(" ", "").ToUpperInvariant()
            If macro = "GET.DOCUMENT(50)" Then
                Dim sheet As Worksheet = TryCast(ActiveSheet, Worksheet)
                If sheet Is Nothing Then Return 0
                Return CDbl(sheet.PageCount())
            End If
            ' Any macro other than GET.DOCUMENT(50) raises an error in this stub, whereas Excel
            ' evaluates the whole XLM macro language.
            Throw ExcelErrors.Fail("Macro not supported: " & [String])
        End Function
    End Class

    ''' <summary>Excel has no protected view windows here.</summary>
    Public Class ProtectedViewWindows
        Friend Sub New()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Public Class Workbooks
        Private ReadOnly m_app As _Application
        Private ReadOnly m_list As New List(Of Workbook)

        Friend Sub New(ByVal app As _Application)
            m_app = app
        End Sub

        Friend Property Active() As Workbook

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>Opens a CSV file as a workbook with one worksheet and makes it active.</summary>
        Public Function Open(ByVal Filename As String) As Workbook
            ' Each file is read as plain CSV lines into a single worksheet in this stub, whereas
            ' Excel opens its own workbook formats with all the sheets they hold.
            Dim book As New Workbook(m_app, Filename)
            m_list.Add(book)
            Active = book
            Return book
        End Function
    End Class

    Public Class Workbook
        Inherits _Workbook

        Friend Sub New(ByVal app As _Application, ByVal fileName As String)
            MyBase.New(app, fileName)
        End Sub
    End Class

    Public MustInherit Class _Workbook
        Private ReadOnly m_app As _Application
        Private ReadOnly m_name As String
        Private ReadOnly m_sheets As Sheets
        Private ReadOnly m_window As Window

        Friend Sub New(ByVal app As _Application, ByVal fileName As String)
            m_app = app
            m_name = Path.GetFileName(fileName)
            Dim sheet As New Worksheet(Me, Path.GetFileNameWithoutExtension(fileName), File.ReadAllLines(fileName))
            ' A read-only file yields a protected sheet in this stub; Excel opens such a file
            ' read-only, and ProtectContents stays False there unless the sheet itself was
            ' protected.
            sheet.m_protected = (File.GetAttributes(fileName) And FileAttributes.ReadOnly) <> 0
            m_sheets = New Sheets(sheet, Me)
            m_window = New Window(sheet)
            ActiveSheet = sheet
        End Sub

        Friend ReadOnly Property App() As _Application
            Get
                Return m_app
            End Get
        End Property

        Friend ReadOnly Property Window() As Window
            Get
                Return m_window
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public Property ActiveSheet() As Object

        ''' <summary>The workbook's worksheets: the one read from the file, then those added.</summary>
        Public ReadOnly Property Worksheets() As Sheets
            Get
                Return m_sheets
            End Get
        End Property

        ''' <summary>Workbooks here hold worksheets only, so no chart is ever active.</summary>
        Public ReadOnly Property ActiveChart() As Chart
            Get
                Return TryCast(ActiveSheet, Chart)
            End Get
        End Property

        ''' <summary>Only a workbook embedded in another program has its own command bars.</summary>
        Public ReadOnly Property CommandBars() As Global.Office.CommandBars
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Class Window
        Private ReadOnly m_selected As Sheets

        Friend Sub New(ByVal sheet As Worksheet)
            m_selected = New Sheets(sheet)
            View = XlWindowView.xlNormalView
            Zoom = 100
            ActiveCell = sheet.Range("A1")
            Selection = ActiveCell
        End Sub

        Public Property View() As XlWindowView
        Public Property Zoom() As Object
        Public Property Selection() As Object
        Friend Property ActiveCell() As Range

        Public ReadOnly Property SelectedSheets() As Sheets
            Get
                Return m_selected
            End Get
        End Property
    End Class

    Public Class Sheets
        Friend ReadOnly m_list As New List(Of Object)
        Private ReadOnly m_book As _Workbook

        ''' <summary>book: the workbook whose sheets these are, to which Add adds; Nothing for a selection.</summary>
        Friend Sub New(ByVal sheet As Object, Optional ByVal book As _Workbook = Nothing)
            m_list.Add(sheet)
            m_book = book
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>The sheet at Index, from 1.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                ' Only a numeric index works in this stub, since a name fails the CInt conversion;
                ' Excel's Sheets.Item also accepts a sheet name.
                Return m_list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds an empty worksheet after the others; it becomes the active and only selected sheet.</summary>
        Public Function Add() As Object
            ' In this stub a new sheet always goes after all the others, whereas Excel's
            ' Sheets.Add without Before or After inserts it before the active sheet.
            Dim sheet As New Worksheet(m_book, "Sheet" & (m_list.Count + 1).ToString(), New String() {})
            m_list.Add(sheet)
            sheet.Select()
            Return sheet
        End Function
    End Class

    Public Class Worksheet
        ''' <summary>Every column is 48 pt wide and every row 15 pt high.</summary>
        Friend Const ColumnWidth As Double = 48.0
        Friend Const RowHeight As Double = 15.0

        Private ReadOnly m_book As _Workbook
        Private ReadOnly m_name As String
        Private ReadOnly m_cells As New Dictionary(Of Long, Object)
        Private m_firstRow, m_firstCol, m_lastRow, m_lastCol As Integer
        Private ReadOnly m_pageSetup As PageSetup

        Friend Sub New(ByVal book As _Workbook, ByVal name As String, ByVal csvLines As String())
            m_book = book
            m_name = name
            m_pageSetup = New PageSetup(book.App, Me)
            For r As Integer = 1 To csvLines.Length
                Dim fields As List(Of String) = SplitCsv(csvLines(r - 1))
                For c As Integer = 1 To fields.Count
                    If fields(c - 1) <> "" Then SetCell(r, c, fields(c - 1))
                Next
            Next
        End Sub

        ''' <summary>Splits one CSV line; fields may be quoted, with "" for a quote inside.</summary>
        Private Shared Function SplitCsv(ByVal line As String) As List(Of String)
            Dim fields As New List(Of String)
            Dim sb As New StringBuilder()
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            While i < line.Length
                Dim ch As Char = line(i)
                If quoted Then
                    If ch = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        sb.Append(""""c)
                        i += 1
                    ElseIf ch = """"c Then
                        quoted = False
                    Else
                        sb.Append(ch)
                    End If
                ElseIf ch = """"c Then
                    quoted = True
                ElseIf ch = ","c Then
                    fields.Add(sb.ToString())
                    sb.Clear()
                Else
                    sb.Append(ch)
                End If
                i += 1
            End While
            fields.Add(sb.ToString())
            Return fields
        End Function

        Private Sub SetCell(ByVal row As Integer, ByVal col As Integer, ByVal text As String)
            Dim number As Double
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
                m_cells(Key(row, col)) = number
            Else
                m_cells(Key(row, col)) = text
            End If
            If m_lastRow = 0 Then
                m_firstRow = row : m_lastRow = row : m_firstCol = col : m_lastCol = col
            Else
                m_firstRow = Math.Min(m_firstRow, row) : m_lastRow = Math.Max(m_lastRow, row)
                m_firstCol = Math.Min(m_firstCol, col) : m_lastCol = Math.Max(m_lastCol, col)
            End If
        End Sub

        Private Shared Function Key(ByVal row As Integer, ByVal col As Integer) As Long
            Return CLng(row) * 16384L + col
        End Function

        Friend Function CellValue(ByVal row As Integer, ByVal col As Integer) As Object
            Dim v As Object = Nothing
            m_cells.TryGetValue(Key(row, col), v)
            Return v
        End Function

        Friend ReadOnly Property Book() As _Workbook
            Get
                Return m_book
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property Type() As XlSheetType
            Get
                Return XlSheetType.xlWorksheet
            End Get
        End Property

        ''' <summary>
        ''' Selects the sheet and makes it active; with Replace False it joins the selected sheets
        ''' (a group) and the active sheet stays.
        ''' </summary>
        Public Sub [Select](Optional ByVal Replace As Object = True)
            Dim selected As List(Of Object) = m_book.Window.SelectedSheets.m_list
            If CBool(Replace) Then
                selected.Clear()
                m_book.ActiveSheet = Me
            End If
            If Not selected.Contains(Me) Then selected.Add(Me)
        End Sub

        Friend m_protected As Boolean

        ''' <summary>The sheet of a file that cannot be written is protected.</summary>
        Public ReadOnly Property ProtectContents() As Boolean
            Get
                Return m_protected
            End Get
        End Property

        ''' <summary>A sheet read from CSV has no drawing objects or comments.</summary>
        Public ReadOnly Property Shapes() As Shapes
            Get
                Return New Shapes()
            End Get
        End Property

        Public ReadOnly Property PageSetup() As PageSetup
            Get
                Return m_pageSetup
            End Get
        End Property

        Public Property DisplayPageBreaks() As Boolean

        ''' <summary>From the first to the last cell holding a value; $A$1 on an empty sheet.</summary>
        Public ReadOnly Property UsedRange() As Range
            Get
                If m_lastRow = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, m_firstRow, m_firstCol, m_lastRow, m_lastCol)
            End Get
        End Property

        Friend ReadOnly Property LastCell() As Range
            Get
                If m_lastRow = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, m_lastRow, m_lastCol, m_lastRow, m_lastCol)
            End Get
        End Property

        ''' <summary>The cells of an A1 or R1C1 address, such as "$A$1:$C$5" or "R1C1:R5C3".</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim bounds As Integer() = ParseAddress(CStr(Cell1))
                If Cell2 IsNot Nothing Then
                    Dim otherBounds As Integer() = ParseAddress(CStr(Cell2))
                    bounds = New Integer() {Math.Min(bounds(0), otherBounds(0)), Math.Min(bounds(1), otherBounds(1)), Math.Max(bounds(2), otherBounds(2)), Math.Max(bounds(3), otherBounds(3))}
                End If
                Return New Range(Me, bounds(0), bounds(1), bounds(2), bounds(3))
            End Get
        End Property

        ''' <summary>First row, first column, last row, last column of an address.</summary>
        Friend Shared Function ParseAddress(ByVal address As String) As Integer()
            Dim parts As String() = address.Trim().ToUpperInvariant().Split(":"c)
            If parts.Length > 2 Then Throw ExcelErrors.Fail("Bad reference: " & address)
            Dim a As Integer() = ParseCell(parts(0), address)
            Dim b As Integer() = If(parts.Length = 2, ParseCell(parts(1), address), a)
            Return New Integer() {Math.Min(a(0), b(0)), Math.Min(a(1), b(1)), Math.Max(a(0), b(0)), Math.Max(a(1), b(1))}
        End Function

        Private Shared Function ParseCell(ByVal cell As String, ByVal address As String) As Integer()
            Dim m As RegularExpressions.Match = RegularExpressions.Regex.Match(cell, "^R(\d+)C(\d+)$")
            If m.Success Then Return New Integer() {CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)}
            m = RegularExpressions.Regex.Match(cell, "^\$?([A-Z]{1,3})\$?(\d+)$")
            If Not m.Success Then Throw ExcelErrors.Fail("Bad reference: " & address)
            Dim col As Integer = 0
            For Each ch As Char In m.Groups(1).Value
                col = col * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return New Integer() {CInt(m.Groups(2).Value), col}
        End Function

        Public ReadOnly Property VPageBreaks() As VPageBreaks
            Get
                Return New VPageBreaks(Me)
            End Get
        End Property

        Public ReadOnly Property HPageBreaks() As HPageBreaks
            Get
                Return New HPageBreaks(Me)
            End Get
        End Property

        ''' <summary>Removes manual page breaks; the sheets here only have automatic ones.</summary>
        Public Sub ResetAllPageBreaks()
        End Sub

        ''' <summary>The range that prints: the print area, else the used range; Nothing when empty.</summary>
        Private Function PrintBounds() As Integer()
            If m_pageSetup.PrintArea <> "" Then Return ParseAddress(m_pageSetup.PrintArea)
            If m_lastRow = 0 Then Return Nothing
            Return New Integer() {m_firstRow, m_firstCol, m_lastRow, m_lastCol}
        End Function

        ''' <summary>
        ''' Page breaks at a zoom: columns (vertical) or rows (horizontal) are laid one after the
        ''' other, and a new page starts where the next one would pass the printable width or height.
        ''' </summary>
        Private Function CountBreaks(ByVal zoom As Integer, ByVal vertical As Boolean) As Integer
            Dim bounds As Integer() = PrintBounds()
            If bounds Is Nothing Then Return 0
            Dim page As SizeF = m_pageSetup.PagePoints()
            Dim avail As Double
            Dim cellSize As Double
            Dim count As Integer
            If vertical Then
                avail = page.Width - m_pageSetup.LeftMargin - m_pageSetup.RightMargin
                cellSize = ColumnWidth * zoom / 100.0
                count = bounds(3) - bounds(1) + 1
            Else
                avail = page.Height - m_pageSetup.TopMargin - m_pageSetup.BottomMargin
                cellSize = RowHeight * zoom / 100.0
                count = bounds(2) - bounds(0) + 1
            End If
            Dim breaks As Integer = 0
            Dim used As Double = 0
            For i As Integer = 1 To count
                If used > 0 AndAlso used + cellSize > avail + 0.000001 Then
                    breaks += 1
                    used = cellSize
                Else
                    used += cellSize
                End If
            Next
            Return breaks
        End Function

        ''' <summary>The zoom set, or with Zoom False the largest zoom that fits the FitToPages counts.</summary>
        Private Function EffectiveZoom() As Integer
            Dim z As Object = m_pageSetup.Zoom
            If Not (TypeOf z Is Boolean) Then Return CInt(z)
            Dim wide As Object = m_pageSetup.FitToPagesWide
            Dim tall As Object = m_pageSetup.FitToPagesTall
            For zoom As Integer = 100 To 10 Step -1
                Dim fitsWide As Boolean = TypeOf wide Is Boolean OrElse CountBreaks(zoom, True) + 1 <= CInt(wide)
                Dim fitsTall As Boolean = TypeOf tall Is Boolean OrElse CountBreaks(zoom, False) + 1 <= CInt(tall)
                If fitsWide AndAlso fitsTall Then Return zoom
            Next
            Return 10
        End Function

        Friend Function BreakCount(ByVal vertical As Boolean) As Integer
            Return CountBreaks(EffectiveZoom(), vertical)
        End Function

        ''' <summary>
        ''' Dragging a break off the print area, as in page break preview: the zoom drops to the
        ''' largest whole percent that leaves one break fewer in that direction, at least 10.
        ''' </summary>
        Friend Sub DragOffBreak(ByVal vertical As Boolean)
            Dim zoom As Integer = EffectiveZoom()
            Dim n As Integer = CountBreaks(zoom, vertical)
            Dim newZoom As Integer = 10
            For z As Integer = zoom - 1 To 10 Step -1
                If CountBreaks(z, vertical) < n Then
                    newZoom = z
                    Exit For
                End If
            Next
            m_pageSetup.Zoom = newZoom
        End Sub

        ''' <summary>Pages that print: pages across times pages down; 0 for an empty sheet.</summary>
        Friend Function PageCount() As Integer
            If PrintBounds() Is Nothing Then Return 0
            Return (BreakCount(True) + 1) * (BreakCount(False) + 1)
        End Function

        Public Sub PrintOut(Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing,
                            Optional ByVal Copies As Object = Nothing, Optional ByVal Preview As Object = Nothing,
                            Optional ByVal ActivePrinter As Object = Nothing, Optional ByVal PrintToFile As Object = Nothing,
                            Optional ByVal Collate As Object = Nothing)
            ' In this stub PrintToFile and Collate are ignored and printing writes one log line,
            ' whereas Excel honours both arguments when it sends the pages to the printer.
            If ActivePrinter IsNot Nothing Then m_book.App.ActivePrinter = CStr(ActivePrinter)
            ' With Preview True this stub returns without showing anything, while Excel opens
            ' print preview and waits for the user.
            If Preview IsNot Nothing AndAlso CBool(Preview) Then Return
            If m_book.App.PrinterName = "" Then Throw ExcelErrors.Fail("No printer is installed.")
            Dim bounds As Integer() = PrintBounds()
            Dim rangeText As String = m_name & "!" & If(bounds Is Nothing, "(empty)", New Range(Me, bounds(0), bounds(1), bounds(2), bounds(3)).Address())
            If From IsNot Nothing OrElse [To] IsNot Nothing Then
                rangeText &= " pages " & If(From Is Nothing, "1", CStr(From)) & "-" & If([To] Is Nothing, CStr(PageCount()), CStr([To]))
            End If
            m_pageSetup.Log(m_book.Name, PrintLog.Copies(Copies), rangeText)
        End Sub
    End Class

    ''' <summary>Chart sheets: the workbooks here never hold one.</summary>
    Public Class Chart
        Private ReadOnly m_book As _Workbook
        Private ReadOnly m_pageSetup As PageSetup

        Friend Sub New(ByVal book As _Workbook)
            m_book = book
            m_pageSetup = New PageSetup(book.App, Nothing)
        End Sub

        Public ReadOnly Property PageSetup() As PageSetup
            Get
                Return m_pageSetup
            End Get
        End Property

        Public Sub PrintOut(Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing,
                            Optional ByVal Copies As Object = Nothing, Optional ByVal Preview As Object = Nothing,
                            Optional ByVal ActivePrinter As Object = Nothing, Optional ByVal PrintToFile As Object = Nothing,
                            Optional ByVal Collate As Object = Nothing)
            If ActivePrinter IsNot Nothing Then m_book.App.ActivePrinter = CStr(ActivePrinter)
            If Preview IsNot Nothing AndAlso CBool(Preview) Then Return
            If m_book.App.PrinterName = "" Then Throw ExcelErrors.Fail("No printer is installed.")
            m_pageSetup.Log(m_book.Name, PrintLog.Copies(Copies), "chart")
        End Sub
    End Class

    Public Class PageSetup
        Private ReadOnly m_app As _Application
        Private ReadOnly m_sheet As Worksheet
        Private m_paperSize As XlPaperSize
        Private m_paperMm As SizeF
        Private m_printArea As String = ""
        Private m_zoom As Object = 100

        Friend Sub New(ByVal app As _Application, ByVal sheet As Worksheet)
            m_app = app
            m_sheet = sheet
            ' New sheets start on A4 with Excel's normal margins (0.7 in sides, 0.75 in top and bottom).
            PaperSize = XlPaperSize.xlPaperA4
            Orientation = XlPageOrientation.xlPortrait
            LeftMargin = 50.4 : RightMargin = 50.4
            TopMargin = 54.0 : BottomMargin = 54.0
            HeaderMargin = 21.6 : FooterMargin = 21.6
            FitToPagesWide = 1 : FitToPagesTall = 1
            PrintQuality = 600
            PrintComments = XlPrintLocation.xlPrintNoComments
        End Sub

        ''' <summary>Paper sizes in millimetres of the Excel papers known here.</summary>
        Private Shared Function KnownPaperMm(ByVal id As Integer) As SizeF
            Select Case id
                Case XlPaperSize.xlPaperLetter : Return New SizeF(215.9F, 279.4F)
                Case XlPaperSize.xlPaperLegal : Return New SizeF(215.9F, 355.6F)
                Case XlPaperSize.xlPaperA3 : Return New SizeF(297.0F, 420.0F)
                Case XlPaperSize.xlPaperA4 : Return New SizeF(210.0F, 297.0F)
                Case XlPaperSize.xlPaperA5 : Return New SizeF(148.0F, 210.0F)
                Case XlPaperSize.xlPaperB4 : Return New SizeF(257.0F, 364.0F)
                Case XlPaperSize.xlPaperB5 : Return New SizeF(182.0F, 257.0F)
            End Select
            Return SizeF.Empty
        End Function

        ''' <summary>
        ''' Set to any paper number: Excel's papers, the active printer's papers and, through
        ''' Application.PaperSizeLookup, the driver's forms. Any other number is refused.
        ''' </summary>
        Public Property PaperSize() As XlPaperSize
            Get
                Return m_paperSize
            End Get
            Set(ByVal value As XlPaperSize)
                Dim mm As SizeF = KnownPaperMm(value)
                If mm.IsEmpty Then mm = HostPrinters.PrinterPaperMm(m_app.PrinterName, value)
                If mm.IsEmpty AndAlso _Application.PaperSizeLookup IsNot Nothing Then mm = _Application.PaperSizeLookup(value)
                If mm.IsEmpty Then Throw ExcelErrors.Fail("Unable to set the PaperSize property of the PageSetup class")
                m_paperSize = value
                m_paperMm = mm
            End Set
        End Property

        ''' <summary>The page in points, turned for landscape.</summary>
        Friend Function PagePoints() As SizeF
            Dim w As Single = CSng(m_paperMm.Width * 72.0 / 25.4)
            Dim h As Single = CSng(m_paperMm.Height * 72.0 / 25.4)
            If Orientation = XlPageOrientation.xlLandscape Then Return New SizeF(h, w)
            Return New SizeF(w, h)
        End Function

        Public Property Orientation() As XlPageOrientation
        Public Property LeftMargin() As Double
        Public Property RightMargin() As Double
        Public Property TopMargin() As Double
        Public Property BottomMargin() As Double
        Public Property HeaderMargin() As Double
        Public Property FooterMargin() As Double
        Public Property LeftHeader() As String = ""
        Public Property CenterHeader() As String = ""
        Public Property RightHeader() As String = ""
        Public Property LeftFooter() As String = ""
        Public Property CenterFooter() As String = ""
        Public Property RightFooter() As String = ""
        Public Property CenterHorizontally() As Boolean
        Public Property CenterVertically() As Boolean
        Public Property PrintQuality() As Object
        Public Property PrintComments() As XlPrintLocation
        Public Property FitToPagesWide() As Object
        Public Property FitToPagesTall() As Object

        ''' <summary>10 to 400 percent, or False to fit the pages given by FitToPagesWide and -Tall.</summary>
        Public Property Zoom() As Object
            Get
                Return m_zoom
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is Boolean Then
                    If CBool(value) Then Throw ExcelErrors.Fail("Unable to set the Zoom property of the PageSetup class")
                    m_zoom = False
                Else
                    Dim z As Integer = CInt(value)
                    If z < 10 OrElse z > 400 Then Throw ExcelErrors.Fail("Unable to set the Zoom property of the PageSetup class")
                    m_zoom = z
                End If
            End Set
        End Property

        ''' <summary>An A1 or R1C1 address, kept and returned in A1 style; "" for none.</summary>
        Public Property PrintArea() As String
            Get
                Return m_printArea
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then
                    m_printArea = ""
                Else
                    Dim bounds As Integer() = Worksheet.ParseAddress(value)
                    m_printArea = Range.FormatA1(bounds(0), bounds(1), bounds(2), bounds(3))
                End If
            End Set
        End Property

        Public ReadOnly Property Pages() As Pages
            Get
                Return New Pages(m_sheet)
            End Get
        End Property

        Friend Sub Log(ByVal document As String, ByVal copies As Integer, ByVal rangeText As String)
            PrintLog.Write("Excel", document, m_app.PrinterName,
                           PrintLog.Paper(CInt(m_paperSize).ToString(), m_paperMm.Width, m_paperMm.Height),
                           Orientation = XlPageOrientation.xlPortrait, copies, rangeText)
        End Sub
    End Class

    Public Class Pages
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            m_sheet = sheet
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                If m_sheet Is Nothing Then Return 1
                Return m_sheet.PageCount()
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly m_sheet As Worksheet
        Private ReadOnly m_r1, m_c1, m_r2, m_c2 As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            m_sheet = sheet
            m_r1 = r1 : m_c1 = c1 : m_r2 = r2 : m_c2 = c2
        End Sub

        Friend Shared Function ColumnName(ByVal col As Integer) As String
            Dim s As String = ""
            While col > 0
                Dim d As Integer = (col - 1) Mod 26
                s = ChrW(AscW("A"c) + d) & s
                col = (col - 1) \ 26
            End While
            Return s
        End Function

        Friend Shared Function FormatA1(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As String
            Dim a As String = "$" & ColumnName(c1) & "$" & r1.ToString()
            If r1 = r2 AndAlso c1 = c2 Then Return a
            Return a & ":$" & ColumnName(c2) & "$" & r2.ToString()
        End Function

        Public ReadOnly Property Address(Optional ByVal ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1) As String
            Get
                If ReferenceStyle = XlReferenceStyle.xlR1C1 Then
                    Dim a As String = "R" & m_r1.ToString() & "C" & m_c1.ToString()
                    If m_r1 = m_r2 AndAlso m_c1 = m_c2 Then Return a
                    Return a & ":R" & m_r2.ToString() & "C" & m_c2.ToString()
                End If
                Return FormatA1(m_r1, m_c1, m_r2, m_c2)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return (m_r2 - m_r1 + 1) * (m_c2 - m_c1 + 1)
            End Get
        End Property

        Public ReadOnly Property Cells() As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>One cell's value (Nothing when empty), or a 1-based array for several cells.</summary>
        Public ReadOnly Property Value() As Object
            Get
                If Count = 1 Then Return m_sheet.CellValue(m_r1, m_c1)
                Dim values As Array = Array.CreateInstance(GetType(Object), New Integer() {m_r2 - m_r1 + 1, m_c2 - m_c1 + 1}, New Integer() {1, 1})
                For r As Integer = m_r1 To m_r2
                    For c As Integer = m_c1 To m_c2
                        values.SetValue(m_sheet.CellValue(r, c), r - m_r1 + 1, c - m_c1 + 1)
                    Next
                Next
                Return values
            End Get
        End Property

        ''' <summary>Cells here have no fill.</summary>
        Public ReadOnly Property Interior() As Interior
            Get
                Return New Interior()
            End Get
        End Property

        ''' <summary>Cells here have no borders.</summary>
        Public ReadOnly Property Borders() As Borders
            Get
                Return New Borders()
            End Get
        End Property

        Public Function SpecialCells(ByVal Type As XlCellType, Optional ByVal Value As Object = Nothing) As Range
            ' Type and Value are ignored in this stub, so every call gives the last used cell,
            ' whereas Excel returns the cells of the requested kind and raises an error when none
            ' exist.
            Return m_sheet.LastCell
        End Function

        ''' <summary>Selects the range; its first cell becomes the active cell.</summary>
        Public Sub [Select]()
            Dim w As Window = m_sheet.Book.Window
            w.Selection = Me
            w.ActiveCell = New Range(m_sheet, m_r1, m_c1, m_r1, m_c1)
        End Sub

        ''' <summary>Makes the cell active, keeping the selection when it holds the cell.</summary>
        Public Sub Activate()
            Dim w As Window = m_sheet.Book.Window
            Dim cell As New Range(m_sheet, m_r1, m_c1, m_r1, m_c1)
            Dim sel As Range = TryCast(w.Selection, Range)
            If sel Is Nothing OrElse Not sel.Holds(m_r1, m_c1) Then w.Selection = cell
            w.ActiveCell = cell
        End Sub

        Private Function Holds(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return row >= m_r1 AndAlso row <= m_r2 AndAlso col >= m_c1 AndAlso col <= m_c2
        End Function
    End Class

    Public Class Interior
        Friend Sub New()
        End Sub

        ''' <summary>xlColorIndexNone.</summary>
        Public ReadOnly Property ColorIndex() As Object
            Get
                Return -4142
            End Get
        End Property
    End Class

    Public Class Borders
        Implements IEnumerable(Of Border)

        Friend Sub New()
        End Sub

        ''' <summary>The four edges of the range.</summary>
        Public Function GetEnumerator() As IEnumerator(Of Border) Implements IEnumerable(Of Border).GetEnumerator
            Dim edges As New List(Of Border)
            For i As Integer = 1 To 4
                edges.Add(New Border())
            Next
            Return edges.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Border
        Friend Sub New()
        End Sub

        ''' <summary>xlLineStyleNone.</summary>
        Public ReadOnly Property LineStyle() As Object
            Get
                Return -4142
            End Get
        End Property
    End Class

    Public Class Shapes
        Implements IEnumerable(Of Shape)

        Private ReadOnly m_list As New List(Of Shape)

        Friend Sub New()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Shape) Implements IEnumerable(Of Shape).GetEnumerator
            Return m_list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Shape
        Friend Sub New()
        End Sub

        Public Property Type() As Global.Office.MsoShapeType
        Public Property Visible() As Global.Office.MsoTriState
    End Class

    ''' <summary>A selection of drawing objects; the sheets here have none.</summary>
    Public Class DrawingObjects
        Friend Sub New()
        End Sub

        Public ReadOnly Property ShapeRange() As ShapeRange
            Get
                Return New ShapeRange()
            End Get
        End Property
    End Class

    Public Class ShapeRange
        Friend Sub New()
        End Sub

        Public Sub [Select]()
        End Sub
    End Class

    Public Class VPageBreaks
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            m_sheet = sheet
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_sheet.BreakCount(True)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As VPageBreak
            Get
                If Index < 1 OrElse Index > Count Then Throw ExcelErrors.Fail("Page break " & Index.ToString() & " does not exist.")
                ' In this stub every valid index gives an equal break that only knows its sheet,
                ' whereas Excel returns the break at that position with its own location.
                Return New VPageBreak(m_sheet)
            End Get
        End Property
    End Class

    Public Class VPageBreak
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            m_sheet = sheet
        End Sub

        ''' <summary>Automatic breaks run only through the range that prints.</summary>
        Public ReadOnly Property Extent() As XlPageBreakExtent
            Get
                Return XlPageBreakExtent.xlPageBreakPartial
            End Get
        End Property

        Public Sub DragOff(ByVal Direction As XlDirection, ByVal RegionIndex As Integer)
            ' Direction and RegionIndex are ignored in this stub, and each call lowers the zoom
            ' until one vertical break fewer remains; Excel drags the given break off the print
            ' area in the given direction.
            m_sheet.DragOffBreak(True)
        End Sub
    End Class

    Public Class HPageBreaks
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            m_sheet = sheet
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_sheet.BreakCount(False)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As HPageBreak
            Get
                If Index < 1 OrElse Index > Count Then Throw ExcelErrors.Fail("Page break " & Index.ToString() & " does not exist.")
                Return New HPageBreak(m_sheet)
            End Get
        End Property
    End Class

    Public Class HPageBreak
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            m_sheet = sheet
        End Sub

        ''' <summary>Automatic breaks run only through the range that prints.</summary>
        Public ReadOnly Property Extent() As XlPageBreakExtent
            Get
                Return XlPageBreakExtent.xlPageBreakPartial
            End Get
        End Property

        Public Sub DragOff(ByVal Direction As XlDirection, ByVal RegionIndex As Integer)
            ' As with vertical breaks, this stub ignores Direction and RegionIndex and lowers the
            ' zoom until one horizontal break fewer remains, whereas Excel moves the break itself
            ' off the print area.
            m_sheet.DragOffBreak(False)
        End Sub
    End Class

End Namespace
