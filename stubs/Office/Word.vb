' Stand-in for the Word type library (Microsoft.Office.Interop.Word): an in-memory Word whose
' documents are text files. A form feed starts a new section; pages are counted from the lines
' that fit a page. A file that cannot be written opens as a document protected for reading only.
' PrintOut writes one line to the print log. Enum values are the ones Word documents.

Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Imitates the parts of Word used for printing. Text files open as documents that are split
    ''' into sections at form feeds, page setup can be read and changed for one section or for the
    ''' whole document, and PrintOut appends one line to the print log. Application holds the
    ''' printer name, which WordBasic.FilePrintSetup sets and PrintOut reads. Documents.Open
    ''' activates each new document, which raises DocumentChange.
    ''' </summary>
    Public Enum WdPaperTray
        wdPrinterDefaultBin = 0
    End Enum

    Public Enum WdOrientation
        wdOrientPortrait = 0
        wdOrientLandscape = 1
    End Enum

    Public Enum WdPaperSize
        wdPaperLetter = 2
        wdPaperLegal = 4
        wdPaperA3 = 6
        wdPaperA4 = 7
        wdPaperA5 = 9
        wdPaperB4 = 10
        wdPaperB5 = 11
        wdPaperCustom = 41
    End Enum

    Public Enum WdProtectionType
        wdNoProtection = -1
        wdAllowOnlyReading = 3
    End Enum

    Public Enum WdPrintOutRange
        wdPrintAllDocument = 0
        wdPrintCurrentPage = 2
        wdPrintFromTo = 3
    End Enum

    Public Enum WdPageFit
        wdPageFitNone = 0
        wdPageFitFullPage = 1
    End Enum

    Public Enum WdCursorType
        wdCursorWait = 0
        wdCursorNormal = 2
    End Enum

    Public Enum WdAlertLevel
        wdAlertsAll = -1
        wdAlertsNone = 0
    End Enum

    Public Class Application
        Private ReadOnly m_version As String
        Private ReadOnly m_documents As Documents
        Private ReadOnly m_commandBars As Global.Office.CommandBars
        ''' <summary>
        ''' ActiveWindow returns this single window even when no document is open. Word raises an
        ''' error while no document is open and gives each document its own window.
        ''' </summary>
        Private ReadOnly m_window As New Window()
        Private ReadOnly m_system As New System()
        Private m_printer As String

        ''' <summary>Raised when another document becomes the active one.</summary>
        Public Event DocumentChange()

        ''' <summary>A running Word without documents; version is what Version reports.</summary>
        Public Sub New(Optional ByVal version As String = "11.0")
            m_version = version
            m_documents = New Documents(Me)
            m_commandBars = Global.Office.MenuBars.Create("Menu Bar")
            m_printer = HostPrinters.DefaultName()
            DisplayAlerts = WdAlertLevel.wdAlertsAll
        End Sub

        Friend Sub OnDocumentChange()
            RaiseEvent DocumentChange()
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return "Microsoft Word"
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return m_version
            End Get
        End Property

        Public ReadOnly Property Documents() As Documents
            Get
                Return m_documents
            End Get
        End Property

        ''' <summary>Fails, as in Word, while no document is open.</summary>
        Public ReadOnly Property ActiveDocument() As Document
            Get
                If m_documents.Active Is Nothing Then
                    Throw New COMException("This command is not available because no document is open.", &H800A1066)
                End If
                Return m_documents.Active
            End Get
        End Property

        ''' <summary>"name on NeNN:".</summary>
        Public ReadOnly Property ActivePrinter() As String
            Get
                Return HostPrinters.WithPort(m_printer)
            End Get
        End Property

        Friend Property PrinterName() As String
            Get
                Return m_printer
            End Get
            Set(ByVal value As String)
                m_printer = value
            End Set
        End Property

        ''' <summary>The WordBasic object, for the old print setup command.</summary>
        Public ReadOnly Property WordBasic() As Object
            Get
                Return New WordBasic(Me)
            End Get
        End Property

        Public ReadOnly Property CommandBars() As Global.Office.CommandBars
            Get
                Return m_commandBars
            End Get
        End Property

        Public ReadOnly Property ActiveWindow() As Window
            Get
                Return m_window
            End Get
        End Property

        Public ReadOnly Property System() As System
            Get
                Return m_system
            End Get
        End Property

        Public Property DisplayAlerts() As WdAlertLevel

        Public ReadOnly Property ProtectedViewWindows() As ProtectedViewWindows
            Get
                Return New ProtectedViewWindows()
            End Get
        End Property

        Public Function PointsToMillimeters(ByVal Points As Single) As Single
            Return CSng(Points * 25.4 / 72.0)
        End Function

        Public Function MillimetersToPoints(ByVal Millimeters As Single) As Single
            Return CSng(Millimeters * 72.0 / 25.4)
        End Function
    End Class

    ''' <summary>Word has no protected view windows here.</summary>
    Public Class ProtectedViewWindows
        Friend Sub New()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Public Class WordBasic
        Private ReadOnly m_app As Application

        Friend Sub New(ByVal app As Application)
            m_app = app
        End Sub

        ''' <summary>Makes Printer, an installed printer, Word's printer.</summary>
        Public Sub FilePrintSetup(Optional ByVal Printer As Object = Nothing, Optional ByVal DoNotSetAsSysDefault As Object = Nothing)
            ' DoNotSetAsSysDefault is ignored, and the system default printer is never changed.
            ' Word's FilePrintSetup also makes the printer the system default unless that argument
            ' is 1.
            If Printer Is Nothing Then Return
            Dim name As String = HostPrinters.Resolve(CStr(Printer))
            If name Is Nothing Then Throw New COMException("Printer not found: " & CStr(Printer))
            m_app.PrinterName = name
        End Sub
    End Class

    Public Class System
        Friend Sub New()
            Cursor = WdCursorType.wdCursorNormal
        End Sub

        Public Property Cursor() As WdCursorType
    End Class

    Public Class Window
        Private ReadOnly m_view As New View()

        Friend Sub New()
        End Sub

        Public ReadOnly Property View() As View
            Get
                Return m_view
            End Get
        End Property
    End Class

    Public Class View
        Private ReadOnly m_zoom As New Zoom()

        Friend Sub New()
        End Sub

        Public ReadOnly Property Zoom() As Zoom
            Get
                Return m_zoom
            End Get
        End Property
    End Class

    Public Class Zoom
        Friend Sub New()
            Percentage = 100
        End Sub

        Public Property Percentage() As Integer
        Public Property PageFit() As WdPageFit
    End Class

    Public Class Documents
        Private ReadOnly m_app As Application
        Private ReadOnly m_list As New List(Of Document)

        Friend Sub New(ByVal app As Application)
            m_app = app
        End Sub

        Friend Property Active() As Document

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>Opens a text file as a document and makes it the active one.</summary>
        Public Function Open(ByVal FileName As Object) As Document
            ' A missing file fails here with the .NET exception from File.GetAttributes, not with
            ' the COMException that Word raises.
            Dim doc As New Document(m_app, CStr(FileName))
            m_list.Add(doc)
            doc.Activate()
            Return doc
        End Function
    End Class

    Public Class Document
        ''' <summary>Text is taken as 12 pt lines, 14.4 pt apart, with characters 6 pt wide on average.</summary>
        Private Const LineHeight As Double = 14.4
        Private Const CharWidth As Double = 6.0

        Private ReadOnly m_app As Application
        Private ReadOnly m_name As String
        Private ReadOnly m_sections As Sections
        Private ReadOnly m_pageSetup As PageSetup
        Private ReadOnly m_protection As WdProtectionType = WdProtectionType.wdNoProtection

        Friend Sub New(ByVal app As Application, ByVal fileName As String)
            m_app = app
            m_name = Path.GetFileName(fileName)
            ' Word opens a read-only file with Document.ReadOnly set and no protection. This stub
            ' reports the file attribute as reading-only protection instead.
            If (File.GetAttributes(fileName) And FileAttributes.ReadOnly) <> 0 Then m_protection = WdProtectionType.wdAllowOnlyReading
            m_sections = New Sections(File.ReadAllText(fileName).Split(ChrW(12)))
            m_pageSetup = New PageSetup(m_sections)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property Sections() As Sections
            Get
                Return m_sections
            End Get
        End Property

        ''' <summary>The whole document's page setup: it reads the first section and sets every section.</summary>
        Public ReadOnly Property PageSetup() As PageSetup
            Get
                Return m_pageSetup
            End Get
        End Property

        Public ReadOnly Property CommandBars() As Global.Office.CommandBars
            Get
                Return m_app.CommandBars
            End Get
        End Property

        Public ReadOnly Property ProtectionType() As WdProtectionType
            Get
                Return m_protection
            End Get
        End Property

        ''' <summary>Makes this the active document.</summary>
        Public Sub Activate()
            Dim docs As Documents = m_app.Documents
            If docs.Active Is Me Then Return
            docs.Active = Me
            m_app.OnDocumentChange()
        End Sub

        ''' <summary>Each section starts a page; its lines, wrapped to the text width, fill pages.</summary>
        Friend Function PageCount() As Integer
            Dim pages As Integer = 0
            For Each s As Section In m_sections
                Dim ps As PageSetup = s.PageSetup
                Dim perPage As Integer = Math.Max(1, CInt(Math.Floor((ps.PageHeight - ps.TopMargin - ps.BottomMargin) / LineHeight)))
                Dim perLine As Integer = Math.Max(1, CInt(Math.Floor((ps.PageWidth - ps.LeftMargin - ps.RightMargin) / CharWidth)))
                Dim lines As Integer = 0
                For Each line As String In s.Text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                    lines += Math.Max(1, CInt(Math.Ceiling(line.Length / perLine)))
                Next
                pages += Math.Max(1, CInt(Math.Ceiling(lines / perPage)))
            Next
            Return pages
        End Function

        Public Sub PrintOut(Optional ByVal Background As Object = Nothing, Optional ByVal Range As Object = Nothing,
                            Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing,
                            Optional ByVal Copies As Object = Nothing)
            ' Background is ignored. The page count is an estimate from PageCount's fixed line and
            ' character sizes, not from Word's layout.
            If m_app.PrinterName = "" Then Throw New COMException("No printer is installed.")
            Dim rangeText As String
            Select Case If(Range Is Nothing, WdPrintOutRange.wdPrintAllDocument, CType(CInt(Range), WdPrintOutRange))
                Case WdPrintOutRange.wdPrintCurrentPage
                    ' The insertion point stays at the start of the document.
                    rangeText = "1"
                Case WdPrintOutRange.wdPrintFromTo
                    rangeText = CStr(From) & "-" & CStr([To])
                ' Any other Range value, such as Word's selection or page-list ranges, prints the
                ' whole document here.
                Case Else
                    rangeText = "1-" & PageCount().ToString()
            End Select
            Dim ps As PageSetup = m_sections.First.PageSetup
            PrintLog.Write("Word", m_name, m_app.PrinterName,
                           PrintLog.Paper(CInt(ps.PaperSize).ToString(), m_app.PointsToMillimeters(ps.PageWidth), m_app.PointsToMillimeters(ps.PageHeight)),
                           ps.Orientation = WdOrientation.wdOrientPortrait, PrintLog.Copies(Copies), rangeText)
        End Sub
    End Class

    Public Class Sections
        Implements IEnumerable(Of Section)

        Private ReadOnly m_list As New List(Of Section)

        Friend Sub New(ByVal texts As String())
            For Each t As String In texts
                m_list.Add(New Section(t))
            Next
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Public ReadOnly Property First() As Section
            Get
                Return m_list(0)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Section
            Get
                Return m_list(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Section) Implements IEnumerable(Of Section).GetEnumerator
            Return m_list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Section
        Private ReadOnly m_pageSetup As New PageSetup(Nothing)

        Friend Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Friend ReadOnly Property Text() As String

        Public ReadOnly Property PageSetup() As PageSetup
            Get
                Return m_pageSetup
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A section's page setup, or with sections given the document's, which reads the first
    ''' section and writes all of them. New pages are A4 portrait with 1 in top and bottom and
    ''' 1.25 in side margins.
    ''' </summary>
    Public Class PageSetup
        Private ReadOnly m_sections As Sections
        Private m_width As Single = 595.3F
        Private m_height As Single = 841.9F
        Private m_orientation As WdOrientation = WdOrientation.wdOrientPortrait
        Private m_left As Single = 90.0F
        Private m_right As Single = 90.0F
        Private m_top As Single = 72.0F
        Private m_bottom As Single = 72.0F
        Private m_firstTray As WdPaperTray = WdPaperTray.wdPrinterDefaultBin
        Private m_otherTray As WdPaperTray = WdPaperTray.wdPrinterDefaultBin

        Friend Sub New(ByVal sections As Sections)
            m_sections = sections
        End Sub

        Private Function Targets() As List(Of PageSetup)
            Dim list As New List(Of PageSetup)
            If m_sections Is Nothing Then
                list.Add(Me)
            Else
                For Each s As Section In m_sections
                    list.Add(s.PageSetup)
                Next
            End If
            Return list
        End Function

        Private ReadOnly Property FirstTarget() As PageSetup
            Get
                ' When sections differ, Word's document-wide PageSetup returns wdUndefined
                ' (9999999) for that property. Here the first section's value is returned instead.
                Return Targets()(0)
            End Get
        End Property

        ''' <summary>Portrait size in points of the papers known here.</summary>
        Private Shared Function KnownPaper(ByVal paper As WdPaperSize) As SizeF
            Dim mm As SizeF
            Select Case paper
                Case WdPaperSize.wdPaperLetter : mm = New SizeF(215.9F, 279.4F)
                Case WdPaperSize.wdPaperLegal : mm = New SizeF(215.9F, 355.6F)
                Case WdPaperSize.wdPaperA3 : mm = New SizeF(297.0F, 420.0F)
                Case WdPaperSize.wdPaperA4 : mm = New SizeF(210.0F, 297.0F)
                Case WdPaperSize.wdPaperA5 : mm = New SizeF(148.0F, 210.0F)
                Case WdPaperSize.wdPaperB4 : mm = New SizeF(257.0F, 364.0F)
                Case WdPaperSize.wdPaperB5 : mm = New SizeF(182.0F, 257.0F)
                Case Else : Return SizeF.Empty
            End Select
            Return New SizeF(CSng(mm.Width * 72.0 / 25.4), CSng(mm.Height * 72.0 / 25.4))
        End Function

        Public Property PageWidth() As Single
            Get
                Return FirstTarget.m_width
            End Get
            Set(ByVal value As Single)
                For Each t As PageSetup In Targets() : t.m_width = value : Next
            End Set
        End Property

        Public Property PageHeight() As Single
            Get
                Return FirstTarget.m_height
            End Get
            Set(ByVal value As Single)
                For Each t As PageSetup In Targets() : t.m_height = value : Next
            End Set
        End Property

        ''' <summary>Turning the page swaps its width and height.</summary>
        Public Property Orientation() As WdOrientation
            Get
                Return FirstTarget.m_orientation
            End Get
            Set(ByVal value As WdOrientation)
                For Each t As PageSetup In Targets()
                    If t.m_orientation <> value Then
                        Dim w As Single = t.m_width
                        t.m_width = t.m_height
                        t.m_height = w
                        t.m_orientation = value
                    End If
                Next
            End Set
        End Property

        ''' <summary>The known paper whose size the page has, else wdPaperCustom. Setting a known
        ''' paper sizes the page in its orientation; setting wdPaperCustom keeps the size.</summary>
        Public Property PaperSize() As WdPaperSize
            Get
                Dim w As Single = Math.Min(PageWidth, PageHeight)
                Dim h As Single = Math.Max(PageWidth, PageHeight)
                For Each paper As WdPaperSize In [Enum].GetValues(GetType(WdPaperSize))
                    Dim p As SizeF = KnownPaper(paper)
                    If Not p.IsEmpty AndAlso Math.Abs(p.Width - w) < 0.5 AndAlso Math.Abs(p.Height - h) < 0.5 Then Return paper
                Next
                Return WdPaperSize.wdPaperCustom
            End Get
            Set(ByVal value As WdPaperSize)
                Dim p As SizeF = KnownPaper(value)
                If p.IsEmpty Then Return
                For Each t As PageSetup In Targets()
                    If t.m_orientation = WdOrientation.wdOrientPortrait Then
                        t.m_width = p.Width : t.m_height = p.Height
                    Else
                        t.m_width = p.Height : t.m_height = p.Width
                    End If
                Next
            End Set
        End Property

        Public Property LeftMargin() As Single
            Get
                Return FirstTarget.m_left
            End Get
            Set(ByVal value As Single)
                For Each t As PageSetup In Targets() : t.m_left = value : Next
            End Set
        End Property

        Public Property RightMargin() As Single
            Get
                Return FirstTarget.m_right
            End Get
            Set(ByVal value As Single)
                For Each t As PageSetup In Targets() : t.m_right = value : Next
            End Set
        End Property

        Public Property TopMargin() As Single
            Get
                Return FirstTarget.m_top
            End Get
            Set(ByVal value As Single)
                For Each t As PageSetup In Targets() : t.m_top = value : Next
            End Set
        End Property

        Public Property BottomMargin() As Single
            Get
                Return FirstTarget.m_bottom
            End Get
            Set(ByVal value As Single)
                For Each t As PageSetup In Targets() : t.m_bottom = value : Next
            End Set
        End Property

        Public Property FirstPageTray() As WdPaperTray
            Get
                Return FirstTarget.m_firstTray
            End Get
            Set(ByVal value As WdPaperTray)
                For Each t As PageSetup In Targets() : t.m_firstTray = value : Next
            End Set
        End Property

        Public Property OtherPagesTray() As WdPaperTray
            Get
                Return FirstTarget.m_otherTray
            End Get
            Set(ByVal value As WdPaperTray)
                For Each t As PageSetup In Targets() : t.m_otherTray = value : Next
            End Set
        End Property
    End Class

End Namespace
