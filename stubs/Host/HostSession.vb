' Stands in for the Office host program (Excel, Word or PowerPoint) around the add-in: it starts
' the application stand-in with a document, plays Windows' part where the add-in reads it (the
' printer list in the registry, the driver's paper sizes), loads the add-in by its ProgId and
' calls it as Office does: IDTExtensibility2, and with the ribbon (version 12 or later) the
' custom UI XML and its callbacks by name, late-bound as through IDispatch.

Imports System.Drawing.Printing
Imports System.Reflection
Imports Extensibility
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Public Class HostSession

    Private Const DevicesKey As String = "Software\Microsoft\Windows NT\CurrentVersion\Devices"

    Private ReadOnly m_program As String
    Private ReadOnly m_version As Integer
    Private ReadOnly m_document As String
    Private ReadOnly m_app As Object
    Private ReadOnly m_barsBefore As New List(Of String)
    Private m_addIn As Object
    Private m_custom As Array = New Object() {}
    Private m_ribbonXml As String
    Private m_tab As RibbonElement
    Private ReadOnly m_elements As New Dictionary(Of String, RibbonElement)
    Private m_started As Boolean

    ''' <summary>Raised when the add-in invalidates the ribbon: the control id, or Nothing for all.</summary>
    Public Event Invalidated(ByVal controlId As String)

    ''' <summary>
    ''' Starts the application (excel, word or powerpoint) reporting the given version and opens
    ''' the document in it.
    ''' </summary>
    Public Sub New(ByVal program As String, ByVal version As Integer, ByVal document As String)
        m_program = program.ToLowerInvariant()
        m_version = version
        m_document = IO.Path.GetFullPath(document)
        WriteDevices()
        Dim ver As String = version.ToString() & ".0"
        Select Case m_program
            Case "excel"
                Dim xl As New Excel.Application(ver)
                xl.Workbooks.Open(m_document)
                m_app = xl
                Excel.Application.PaperSizeLookup = AddressOf DriverPaperMm
            Case "word"
                Dim wd As New Word.Application(ver)
                wd.Documents.Open(m_document)
                m_app = wd
            Case "powerpoint"
                Dim pp As New PowerPoint.Application(ver)
                pp.Presentations.Open(m_document)
                m_app = pp
            Case Else
                Throw New ArgumentException("Unknown program " & program & "; use excel, word or powerpoint.")
        End Select
    End Sub

#Region "Windows' part"

    ''' <summary>
    ''' Lists the installed printers in HKCU\...\Devices as "winspool,NeNN:", NN being the place in
    ''' the installed list, as the application's ActivePrinter numbers them.
    ''' </summary>
    Private Shared Sub WriteDevices()
        Dim cu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        cu.DeleteSubKeyTree(DevicesKey, False)
        Using key As Microsoft.Win32.RegistryKey = cu.CreateSubKey(DevicesKey)
            Dim i As Integer = 0
            For Each name As String In PrinterSettings.InstalledPrinters
                key.SetValue(name, "winspool,Ne" & i.ToString("00") & ":")
                i += 1
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Size in millimetres of a paper number of the active printer's driver, from the driver
    ''' SDK (tenths of a millimetre); empty when the driver has no such paper.
    ''' </summary>
    Private Function DriverPaperMm(ByVal paperId As Integer) As SizeF
        If paperId < 0 Then Return SizeF.Empty
        Dim sdk As New LPSDKControllerLib.Controller()
        Dim printer As String = CStr(m_app.ActivePrinter)
        Dim cut As Integer = printer.LastIndexOf(" on ")
        If cut >= 0 Then printer = printer.Substring(0, cut)
        sdk.SetControlTo(printer)
        Dim info As New LPSDKControllerLib.PAPERSIZEINFO_COM
        If Not sdk.GetPaperSizeInfoFromID(CUInt(paperId), info) Then Return SizeF.Empty
        Return New SizeF(info.width / 10.0F, info.height / 10.0F)
    End Function

#End Region

#Region "Properties"

    ''' <summary>excel, word or powerpoint.</summary>
    Public ReadOnly Property Program() As String
        Get
            Return m_program
        End Get
    End Property

    ''' <summary>Full path of the open document.</summary>
    Public ReadOnly Property Document() As String
        Get
            Return m_document
        End Get
    End Property

    ''' <summary>The application stand-in (Excel, Word or PowerPoint Application).</summary>
    Public ReadOnly Property Application() As Object
        Get
            Return m_app
        End Get
    End Property

    ''' <summary>The add-in object, once Start has created it.</summary>
    Public ReadOnly Property AddIn() As Object
        Get
            Return m_addIn
        End Get
    End Property

    ''' <summary>True for version 12 and later, which show the ribbon instead of command bars.</summary>
    Public ReadOnly Property UsesRibbon() As Boolean
        Get
            Return m_version >= 12
        End Get
    End Property

    ''' <summary>The add-in's ribbon tab as parsed from its XML; Nothing when it gave none.</summary>
    Public ReadOnly Property RibbonTab() As RibbonElement
        Get
            Return m_tab
        End Get
    End Property

    ''' <summary>The ids of the ribbon's controls (tab, group, their controls) in XML order.</summary>
    Public ReadOnly Property ControlIds() As List(Of String)
        Get
            Return New List(Of String)(m_elements.Keys)
        End Get
    End Property

    Public Function Element(ByVal id As String) As RibbonElement
        Dim e As RibbonElement = Nothing
        If Not m_elements.TryGetValue(id, e) Then Throw New ArgumentException("No ribbon control " & id & ".")
        Return e
    End Function

    ''' <summary>The application's command bars (the toolbar hosts).</summary>
    Public ReadOnly Property CommandBars() As Global.Office.CommandBars
        Get
            Return CType(m_app.CommandBars, Global.Office.CommandBars)
        End Get
    End Property

    ''' <summary>The command bars that were not there before Start: the add-in's.</summary>
    Public Function AddInCommandBars() As List(Of Global.Office.CommandBar)
        Dim list As New List(Of Global.Office.CommandBar)
        For Each bar As Global.Office.CommandBar In CommandBars
            If Not m_barsBefore.Contains(bar.Name) Then list.Add(bar)
        Next
        Return list
    End Function

#End Region

#Region "Loading and unloading"

    ''' <summary>
    ''' Loads the add-in as Office does at start-up: creates it by ProgId, connects it, asks for
    ''' its ribbon XML (version 12 or later), completes the start-up and loads the ribbon.
    ''' </summary>
    Public Sub Start()
        If m_started Then Return
        m_started = True
        For Each bar As Global.Office.CommandBar In CommandBars
            m_barsBefore.Add(bar.Name)
        Next

        ' CreateObject looks the ProgId up among the loaded assemblies; naming one of the
        ' add-in's types loads its assembly, as registering it would let COM find it.
        Dim addInAssembly As Assembly = GetType(OfficeToolbar.IRibbonExtensibility).Assembly
        m_addIn = CreateObject("iPFAddin.Connect")
        Dim ext As IDTExtensibility2 = CType(m_addIn, IDTExtensibility2)

        ext.OnConnection(m_app, ext_ConnectMode.ext_cm_Startup, Nothing, m_custom)

        If UsesRibbon AndAlso TypeOf m_addIn Is OfficeToolbar.IRibbonExtensibility Then
            m_ribbonXml = CType(m_addIn, OfficeToolbar.IRibbonExtensibility).GetCustomUI(RibbonId())
        End If

        ext.OnStartupComplete(m_custom)

        If Not String.IsNullOrEmpty(m_ribbonXml) Then LoadRibbon()
    End Sub

    ''' <summary>Unloads the add-in as Office does when it closes.</summary>
    Public Sub Close()
        If m_addIn Is Nothing Then Return
        Dim ext As IDTExtensibility2 = CType(m_addIn, IDTExtensibility2)
        Try
            ext.OnBeginShutdown(m_custom)
        Finally
            ext.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, m_custom)
            m_addIn = Nothing
        End Try
    End Sub

    ''' <summary>The ribbon id Office passes to GetCustomUI for this program's main window.</summary>
    Private Function RibbonId() As String
        Select Case m_program
            Case "excel" : Return "Microsoft.Excel.Workbook"
            Case "word" : Return "Microsoft.Word.Document"
            Case Else : Return "Microsoft.PowerPoint.Presentation"
        End Select
    End Function

    ''' <summary>Parses the custom UI XML and calls its onLoad callback with the ribbon object.</summary>
    Private Sub LoadRibbon()
        Dim root As XElement = XElement.Parse(m_ribbonXml)
        Dim tabElement As XElement = root.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = "tab")
        If tabElement IsNot Nothing Then m_tab = New RibbonElement(tabElement, Nothing, m_elements)
        Dim onLoad As String = CStr(root.Attribute("onLoad"))
        If Not String.IsNullOrEmpty(onLoad) Then Callback(onLoad, New RibbonUI(Me))
    End Sub

    Friend Sub RaiseInvalidated(ByVal controlId As String)
        RaiseEvent Invalidated(controlId)
    End Sub

#End Region

#Region "Ribbon model: each value is asked from the add-in when wanted"

    ''' <summary>Calls an add-in method by name, late-bound, as Office does through IDispatch.</summary>
    Private Function Callback(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Try
            Return CallByName(m_addIn, name, CallType.Method, args)
        Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
            Throw ex.InnerException
        End Try
    End Function

    Private Function Control(ByVal e As RibbonElement) As RibbonControl
        Return New RibbonControl(e.Id, e.Attribute("tag"), ActiveWindow())
    End Function

    ''' <summary>The context Office passes with a control: the active document window.</summary>
    Private Function ActiveWindow() As Object
        Try
            Return m_app.ActiveWindow
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>The getX callback's answer, else the static attribute x, else Nothing.</summary>
    Private Function Ask(ByVal id As String, ByVal attr As String) As Object
        Dim e As RibbonElement = Element(id)
        Dim getter As String = e.Attribute("get" & Char.ToUpperInvariant(attr(0)) & attr.Substring(1))
        If Not String.IsNullOrEmpty(getter) Then Return Callback(getter, Control(e))
        Return e.Attribute(attr)
    End Function

    Public Function Label(ByVal id As String) As String
        Dim v As Object = Ask(id, "label")
        Return If(v Is Nothing, "", CStr(v))
    End Function

    Public Function SuperTip(ByVal id As String) As String
        Dim v As Object = Ask(id, "supertip")
        Return If(v Is Nothing, "", CStr(v))
    End Function

    Public Function Visible(ByVal id As String) As Boolean
        Dim v As Object = Ask(id, "visible")
        Return If(v Is Nothing, True, CBool(v))
    End Function

    ''' <summary>A control inside a disabled menu is disabled too.</summary>
    Public Function Enabled(ByVal id As String) As Boolean
        Dim v As Object = Ask(id, "enabled")
        Dim own As Boolean = If(v Is Nothing, True, CBool(v))
        Dim parent As RibbonElement = Element(id).Parent
        If own AndAlso parent IsNot Nothing AndAlso parent.Kind = "menu" Then Return Enabled(parent.Id)
        Return own
    End Function

    ''' <summary>
    ''' The control's picture, or Nothing. A getImage that fails (the picture conversion has no
    ''' COM under Mono) gives no picture, as Office shows none.
    ''' </summary>
    Public Function Image(ByVal id As String) As Object
        Dim e As RibbonElement = Element(id)
        Dim getter As String = e.Attribute("getImage")
        If String.IsNullOrEmpty(getter) Then Return Nothing
        Try
            Return Callback(getter, Control(e))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function ItemCount(ByVal id As String) As Integer
        Dim e As RibbonElement = Element(id)
        Dim getter As String = e.Attribute("getItemCount")
        If String.IsNullOrEmpty(getter) Then Return e.Items.Count
        Return CInt(Callback(getter, Control(e)))
    End Function

    Public Function ItemLabel(ByVal id As String, ByVal index As Integer) As String
        Dim e As RibbonElement = Element(id)
        Dim getter As String = e.Attribute("getItemLabel")
        If String.IsNullOrEmpty(getter) Then Return If(e.Items(index).Attribute("label"), "")
        Dim v As Object = Callback(getter, Control(e), index)
        Return If(v Is Nothing, "", CStr(v))
    End Function

    ''' <summary>All item labels, asked one by one as Office does.</summary>
    Public Function ItemLabels(ByVal id As String) As List(Of String)
        Dim list As New List(Of String)
        Dim n As Integer = ItemCount(id)
        For i As Integer = 0 To n - 1
            list.Add(ItemLabel(id, i))
        Next
        Return list
    End Function

    Public Function ItemId(ByVal id As String, ByVal index As Integer) As String
        Dim e As RibbonElement = Element(id)
        Dim getter As String = e.Attribute("getItemID")
        If Not String.IsNullOrEmpty(getter) Then Return CStr(Callback(getter, Control(e), index))
        If index < e.Items.Count Then Return If(e.Items(index).Attribute("id"), "")
        Return ""
    End Function

    Public Function SelectedIndex(ByVal id As String) As Integer
        Dim e As RibbonElement = Element(id)
        Dim getter As String = e.Attribute("getSelectedItemIndex")
        If String.IsNullOrEmpty(getter) Then Return 0
        Return CInt(Callback(getter, Control(e)))
    End Function

    ''' <summary>
    ''' Presses a button as the user does: calls its onAction. A hidden or disabled control
    ''' cannot be pressed; returns whether onAction was called.
    ''' </summary>
    Public Function Click(ByVal id As String) As Boolean
        Dim e As RibbonElement = Element(id)
        Dim action As String = e.Attribute("onAction")
        If String.IsNullOrEmpty(action) OrElse Not Visible(id) OrElse Not Enabled(id) Then Return False
        Callback(action, Control(e))
        Return True
    End Function

    ''' <summary>
    ''' Chooses the item at index (0-based) in a drop-down as the user does: calls onAction with
    ''' the item's id and index. Returns whether onAction was called.
    ''' </summary>
    Public Function SelectItem(ByVal id As String, ByVal index As Integer) As Boolean
        Dim e As RibbonElement = Element(id)
        Dim action As String = e.Attribute("onAction")
        If String.IsNullOrEmpty(action) OrElse Not Visible(id) OrElse Not Enabled(id) Then Return False
        Callback(action, Control(e), ItemId(id, index), index)
        Return True
    End Function

#End Region

End Class

''' <summary>One element of the custom UI XML (tab, group, button, dropDown, menu ...).</summary>
Public Class RibbonElement
    Private ReadOnly m_xml As XElement
    Private ReadOnly m_parent As RibbonElement
    Private ReadOnly m_children As New List(Of RibbonElement)
    Private ReadOnly m_items As New List(Of XElement)

    Friend Sub New(ByVal xml As XElement, ByVal parent As RibbonElement, ByVal byId As Dictionary(Of String, RibbonElement))
        m_xml = xml
        m_parent = parent
        If Id IsNot Nothing Then byId(Id) = Me
        For Each child As XElement In xml.Elements()
            If child.Name.LocalName = "item" Then
                m_items.Add(child)
            Else
                m_children.Add(New RibbonElement(child, Me, byId))
            End If
        Next
    End Sub

    ''' <summary>The element name: tab, group, button, dropDown, menu ...</summary>
    Public ReadOnly Property Kind() As String
        Get
            Return m_xml.Name.LocalName
        End Get
    End Property

    Public ReadOnly Property Id() As String
        Get
            Return Attribute("id")
        End Get
    End Property

    ''' <summary>An attribute's value, Nothing when absent.</summary>
    Public Function Attribute(ByVal name As String) As String
        Return CStr(m_xml.Attribute(name))
    End Function

    Public ReadOnly Property Parent() As RibbonElement
        Get
            Return m_parent
        End Get
    End Property

    Public ReadOnly Property Children() As List(Of RibbonElement)
        Get
            Return m_children
        End Get
    End Property

    ''' <summary>Static item elements of a dropDown.</summary>
    Friend ReadOnly Property Items() As List(Of XElement)
        Get
            Return m_items
        End Get
    End Property
End Class

''' <summary>The ribbon object Office passes to onLoad: invalidation marks controls to ask again.</summary>
Friend Class RibbonUI
    Implements OfficeToolbar.IRibbonUI

    Private ReadOnly m_session As HostSession

    Public Sub New(ByVal session As HostSession)
        m_session = session
    End Sub

    Public Sub Invalidate() Implements OfficeToolbar.IRibbonUI.Invalidate
        m_session.RaiseInvalidated(Nothing)
    End Sub

    Public Sub InvalidateControl(ByVal ControlID As String) Implements OfficeToolbar.IRibbonUI.InvalidateControl
        m_session.RaiseInvalidated(ControlID)
    End Sub
End Class

''' <summary>The control object Office passes to the callbacks.</summary>
Friend Class RibbonControl
    Implements OfficeToolbar.IRibbonControl

    Private ReadOnly m_id As String
    Private ReadOnly m_tag As String
    Private ReadOnly m_context As Object

    Public Sub New(ByVal id As String, ByVal tag As String, ByVal context As Object)
        m_id = id
        m_tag = If(tag, "")
        m_context = context
    End Sub

    Public ReadOnly Property Id() As String Implements OfficeToolbar.IRibbonControl.Id
        Get
            Return m_id
        End Get
    End Property

    Public ReadOnly Property Context() As Object Implements OfficeToolbar.IRibbonControl.Context
        Get
            Return m_context
        End Get
    End Property

    Public ReadOnly Property Tag() As String Implements OfficeToolbar.IRibbonControl.Tag
        Get
            Return m_tag
        End Get
    End Property
End Class
