' Stand-in for the PowerPoint type library (Microsoft.Office.Interop.PowerPoint): an in-memory
' PowerPoint whose presentations are text files, one slide for each block of lines between blank
' lines. A file that cannot be written opens read-only: its print options cannot be changed.
' PrintOut writes one line to the print log. Enum values are the ones PowerPoint documents.

Imports System.IO
Imports System.Runtime.InteropServices
Imports Office

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>
    ''' Imitates enough of PowerPoint to open text files as presentations, change their page setup
    ''' and print options, and record each PrintOut as one line in the print log instead of
    ''' printing. Application owns one Presentations collection, and each Open makes the new
    ''' presentation the active one, on which ActivePresentation, ActivePrinter and ActiveWindow
    ''' depend. PpPrintRangeType defines only three of the range types; PowerPoint also has values
    ''' for the selection and for a named slide show.
    ''' </summary>
    Public Enum PpPrintRangeType
        ppPrintAll = 1
        ppPrintCurrent = 3
        ppPrintSlideRange = 4
    End Enum

    Public Enum PpPrintColorType
        ppPrintColor = 1
        ppPrintBlackAndWhite = 2
        ppPrintPureBlackAndWhite = 3
    End Enum

    Public Class Application
        Private ReadOnly m_version As String
        Private ReadOnly m_presentations As Presentations
        Private ReadOnly m_commandBars As Global.Office.CommandBars
        ''' <summary>
        ''' One window is created with the application and returned for every presentation, so its
        ''' view settings are shared. In PowerPoint each open presentation has its own document
        ''' window.
        ''' </summary>
        Private ReadOnly m_window As New DocumentWindow()

        ''' <summary>A running PowerPoint without presentations; version is what Version reports.</summary>
        Public Sub New(Optional ByVal version As String = "11.0")
            m_version = version
            m_presentations = New Presentations()
            m_commandBars = Global.Office.MenuBars.Create("Menu Bar")
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return "Microsoft PowerPoint"
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return m_version
            End Get
        End Property

        Public ReadOnly Property Presentations() As Presentations
            Get
                Return m_presentations
            End Get
        End Property

        ''' <summary>Fails, as in PowerPoint, while no presentation is open.</summary>
        Public ReadOnly Property ActivePresentation() As Presentation
            Get
                If m_presentations.Active Is Nothing Then
                    Throw New COMException("No presentation is currently open.", &H80048240)
                End If
                Return m_presentations.Active
            End Get
        End Property

        ''' <summary>"name on NeNN:" for the active presentation's printer, else the default printer.</summary>
        Public ReadOnly Property ActivePrinter() As String
            Get
                If m_presentations.Active Is Nothing Then Return HostPrinters.WithPort(HostPrinters.DefaultName())
                Return HostPrinters.WithPort(m_presentations.Active.PrintOptions.ActivePrinter)
            End Get
        End Property

        Public ReadOnly Property ActiveWindow() As DocumentWindow
            Get
                If m_presentations.Active Is Nothing Then
                    Throw New COMException("No window is active.", &H80048240)
                End If
                Return m_window
            End Get
        End Property

        Public ReadOnly Property CommandBars() As Global.Office.CommandBars
            Get
                Return m_commandBars
            End Get
        End Property

        Public ReadOnly Property ProtectedViewWindows() As ProtectedViewWindows
            Get
                Return New ProtectedViewWindows()
            End Get
        End Property
    End Class

    ''' <summary>PowerPoint has no protected view windows here.</summary>
    Public Class ProtectedViewWindows
        Friend Sub New()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Public Class DocumentWindow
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
        Friend Sub New()
        End Sub

        Public Property ZoomToFit() As MsoTriState
    End Class

    Public Class Presentations
        Private ReadOnly m_list As New List(Of Presentation)

        Friend Sub New()
        End Sub

        Friend Property Active() As Presentation

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>Opens a text file as a presentation and makes it the active one.</summary>
        Public Function Open(ByVal FileName As String) As Presentation
            ' A missing or unreadable file fails here with the .NET file exception from
            ' File.GetAttributes or File.ReadAllLines, not with the COMException that PowerPoint
            ' raises.
            Dim pres As New Presentation(FileName)
            m_list.Add(pres)
            Active = pres
            Return pres
        End Function
    End Class

    Public Class Presentation
        Private ReadOnly m_name As String
        Private ReadOnly m_slides As Slides
        Private ReadOnly m_pageSetup As New PageSetup()
        Private ReadOnly m_printOptions As PrintOptions

        Friend Sub New(ByVal fileName As String)
            m_name = Path.GetFileName(fileName)
            m_printOptions = New PrintOptions((File.GetAttributes(fileName) And FileAttributes.ReadOnly) <> 0)
            Dim count As Integer = 0
            Dim inBlock As Boolean = False
            For Each line As String In File.ReadAllLines(fileName)
                If line.Trim() = "" Then
                    inBlock = False
                ElseIf Not inBlock Then
                    inBlock = True
                    count += 1
                End If
            Next
            m_slides = New Slides(count)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property Slides() As Slides
            Get
                Return m_slides
            End Get
        End Property

        Public ReadOnly Property PageSetup() As PageSetup
            Get
                Return m_pageSetup
            End Get
        End Property

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return m_printOptions
            End Get
        End Property

        ''' <summary>Only a presentation embedded in another program has its own command bars.</summary>
        Public ReadOnly Property CommandBars() As Global.Office.CommandBars
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Prints the slides From to To when given, else those of PrintOptions.RangeType; the
        ''' current slide is the first, where the view stays. Copies 0 means one copy.
        ''' </summary>
        Public Sub PrintOut(Optional ByVal From As Integer = -1, Optional ByVal [To] As Integer = -1,
                            Optional ByVal PrintToFile As String = "", Optional ByVal Copies As Integer = 0,
                            Optional ByVal Collate As MsoTriState = MsoTriState.msoCTrue)
            ' PrintToFile and Collate are ignored here, as are FitToPage and PrintColorType.
            ' PowerPoint sends the job to the named file when PrintToFile is given.
            If m_printOptions.ActivePrinter = "" Then Throw New COMException("No printer is installed.")
            Dim rangeText As String
            If From <> -1 OrElse [To] <> -1 Then
                rangeText = If(From = -1, 1, From).ToString() & "-" & If([To] = -1, m_slides.Count, [To]).ToString()
            ElseIf m_printOptions.RangeType = PpPrintRangeType.ppPrintCurrent Then
                rangeText = "1"
            Else
                ' ppPrintSlideRange also ends up here and prints every slide, because these print
                ' options have no Ranges collection. PowerPoint prints the ranges listed in
                ' PrintOptions.Ranges.
                rangeText = "1-" & m_slides.Count.ToString()
            End If
            PrintLog.Write("PowerPoint", m_name, m_printOptions.ActivePrinter,
                           PrintLog.Paper("slide", m_pageSetup.SlideWidth * 25.4 / 72.0, m_pageSetup.SlideHeight * 25.4 / 72.0),
                           m_pageSetup.SlideOrientation = MsoOrientation.msoOrientationVertical,
                           PrintLog.Copies(Copies), rangeText)
        End Sub
    End Class

    Public Class Slides
        Private ReadOnly m_count As Integer

        Friend Sub New(ByVal count As Integer)
            m_count = count
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_count
            End Get
        End Property
    End Class

    ''' <summary>Slides start at 10 x 7.5 in, landscape.</summary>
    Public Class PageSetup
        Private m_width As Single = 720.0F
        Private m_height As Single = 540.0F
        Private m_orientation As MsoOrientation = MsoOrientation.msoOrientationHorizontal

        Friend Sub New()
        End Sub

        Public Property SlideWidth() As Single
            Get
                Return m_width
            End Get
            Set(ByVal value As Single)
                m_width = value
                UpdateOrientationFromSize()
            End Set
        End Property

        Public Property SlideHeight() As Single
            Get
                Return m_height
            End Get
            Set(ByVal value As Single)
                m_height = value
                UpdateOrientationFromSize()
            End Set
        End Property

        ''' <summary>A slide wider than high is horizontal, a higher one vertical; a square one keeps its orientation.</summary>
        Private Sub UpdateOrientationFromSize()
            If m_width > m_height Then m_orientation = MsoOrientation.msoOrientationHorizontal
            If m_height > m_width Then m_orientation = MsoOrientation.msoOrientationVertical
        End Sub

        ''' <summary>Turning the slide swaps its width and height.</summary>
        Public Property SlideOrientation() As MsoOrientation
            Get
                Return m_orientation
            End Get
            Set(ByVal value As MsoOrientation)
                If (value = MsoOrientation.msoOrientationVertical AndAlso m_width > m_height) OrElse
                   (value = MsoOrientation.msoOrientationHorizontal AndAlso m_height > m_width) Then
                    Dim w As Single = m_width
                    m_width = m_height
                    m_height = w
                End If
                m_orientation = value
            End Set
        End Property
    End Class

    ''' <summary>The print options of a presentation; those of a read-only one cannot be changed.</summary>
    Public Class PrintOptions
        Private ReadOnly m_readOnly As Boolean
        Private m_printer As String
        Private m_fitToPage As MsoTriState = MsoTriState.msoFalse
        Private m_printInBackground As MsoTriState = MsoTriState.msoTrue
        Private m_rangeType As PpPrintRangeType = PpPrintRangeType.ppPrintAll
        Private m_printColorType As PpPrintColorType = PpPrintColorType.ppPrintColor

        Friend Sub New(ByVal isReadOnly As Boolean)
            m_readOnly = isReadOnly
            m_printer = HostPrinters.DefaultName()
        End Sub

        Private Sub CheckWritable()
            If m_readOnly Then Throw New COMException("PrintOptions: the presentation is read-only.")
        End Sub

        ''' <summary>The printer this presentation prints on; set to an installed printer's name.</summary>
        Public Property ActivePrinter() As String
            Get
                Return m_printer
            End Get
            Set(ByVal value As String)
                CheckWritable()
                Dim name As String = HostPrinters.Resolve(value)
                If name Is Nothing Then Throw New COMException("Printer not found: " & value)
                m_printer = name
            End Set
        End Property

        Public Property FitToPage() As MsoTriState
            Get
                Return m_fitToPage
            End Get
            Set(ByVal value As MsoTriState)
                CheckWritable()
                m_fitToPage = value
            End Set
        End Property

        Public Property PrintInBackground() As MsoTriState
            Get
                Return m_printInBackground
            End Get
            Set(ByVal value As MsoTriState)
                CheckWritable()
                m_printInBackground = value
            End Set
        End Property

        Public Property RangeType() As PpPrintRangeType
            Get
                Return m_rangeType
            End Get
            Set(ByVal value As PpPrintRangeType)
                CheckWritable()
                m_rangeType = value
            End Set
        End Property

        Public Property PrintColorType() As PpPrintColorType
            Get
                Return m_printColorType
            End Get
            Set(ByVal value As PpPrintColorType)
                CheckWritable()
                m_printColorType = value
            End Set
        End Property
    End Class

End Namespace
