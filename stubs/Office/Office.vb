' Stand-in for the Office shared type library (namespace Office): the command bars of the host
' applications, kept in memory, and the Mso enums the add-in uses (values as Office documents them).

Imports System.Drawing

Namespace Office

    Public Enum MsoBarPosition
        msoBarLeft = 0
        msoBarTop = 1
        msoBarRight = 2
        msoBarBottom = 3
        msoBarFloating = 4
    End Enum

    Public Enum MsoBarProtection
        msoBarNoProtection = 0
        msoBarNoCustomize = 1
        msoBarNoResize = 2
        msoBarNoVerticalDock = 32
    End Enum

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
    End Enum

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlDropdown = 3
        msoControlPopup = 10
    End Enum

    Public Enum MsoButtonStyle
        msoButtonCaption = 2
        msoButtonIconAndCaption = 3
    End Enum

    Public Enum MsoComboStyle
        msoComboNormal = 0
    End Enum

    Public Enum MsoOrientation
        msoOrientationHorizontal = 1
        msoOrientationVertical = 2
    End Enum

    Public Enum MsoShapeType
        msoComment = 4
    End Enum

    ''' <summary>The command bars of one host application.</summary>
    Public Class CommandBars
        Implements IEnumerable(Of CommandBar)

        Private ReadOnly m_bars As New List(Of CommandBar)

        ''' <summary>A bar by its 1-based place or by its name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBar
            Get
                If TypeOf Index Is String Then
                    For Each bar As CommandBar In m_bars
                        If String.Equals(bar.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return bar
                    Next
                    Throw New ArgumentException("No command bar named " & CStr(Index) & ".")
                End If
                Return m_bars(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds a bar; a name already in use is refused, as Office does.</summary>
        Public Function Add(Optional ByVal Name As Object = Nothing, Optional ByVal Position As Object = Nothing,
                            Optional ByVal MenuBar As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBar
            Dim barName As String = If(Name Is Nothing, "Custom " & (m_bars.Count + 1).ToString(), CStr(Name))
            For Each bar As CommandBar In m_bars
                If String.Equals(bar.Name, barName, StringComparison.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("A command bar named " & barName & " already exists.")
                End If
            Next
            ' MenuBar and Temporary are ignored in this stub, whereas in Office a MenuBar of True
            ' makes the new bar the application's active menu bar.
            Dim pos As MsoBarPosition = If(Position Is Nothing, MsoBarPosition.msoBarFloating, CType(CInt(Position), MsoBarPosition))
            Dim newBar As New CommandBar(Me, barName, pos)
            m_bars.Add(newBar)
            Return newBar
        End Function

        Friend Sub Remove(ByVal bar As CommandBar)
            m_bars.Remove(bar)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of CommandBar) Implements IEnumerable(Of CommandBar).GetEnumerator
            Return New List(Of CommandBar)(m_bars).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class CommandBar
        Private ReadOnly m_owner As CommandBars
        Private ReadOnly m_name As String
        Private ReadOnly m_controls As New CommandBarControls()

        Friend Sub New(ByVal owner As CommandBars, ByVal name As String, ByVal position As MsoBarPosition)
            m_owner = owner
            m_name = name
            Me.Position = position
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return m_controls
            End Get
        End Property

        Public Property Position() As MsoBarPosition
        Public Property Top() As Integer
        Public Property Left() As Integer
        Public Property RowIndex() As Integer
        Public Property Visible() As Boolean
        Public Property Protection() As MsoBarProtection

        ''' <summary>The bar is as wide as its visible controls together.</summary>
        Public ReadOnly Property Width() As Integer
            Get
                Dim w As Integer = 0
                For Each c As CommandBarControl In m_controls
                    If c.Visible Then w += c.Width
                Next
                Return w
            End Get
        End Property

        ''' <summary>The bar is as high as its highest visible control.</summary>
        Public ReadOnly Property Height() As Integer
            Get
                Dim h As Integer = 0
                For Each c As CommandBarControl In m_controls
                    If c.Visible Then h = Math.Max(h, c.Height)
                Next
                Return h
            End Get
        End Property

        Public Sub Delete()
            m_owner.Remove(Me)
        End Sub
    End Class

    ''' <summary>The controls of a bar or of a popup menu.</summary>
    Public Class CommandBarControls
        Implements IEnumerable(Of CommandBarControl)

        Private ReadOnly m_controls As New List(Of CommandBarControl)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_controls.Count
            End Get
        End Property

        ''' <summary>A control by its 1-based place or by its caption.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBarControl
            Get
                If TypeOf Index Is String Then
                    For Each c As CommandBarControl In m_controls
                        If c.Caption = CStr(Index) Then Return c
                    Next
                    Throw New ArgumentException("No control captioned " & CStr(Index) & ".")
                End If
                Return m_controls(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds a control of the given type at the end, or before the 1-based place Before.</summary>
        Public Function Add(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing,
                            Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing,
                            Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            ' Id and Parameter are ignored in this stub, so every added control is a blank custom
            ' one, whereas in Office an Id other than 1 adds that built-in control.
            Dim ctrlType As MsoControlType = If(Type Is Nothing, MsoControlType.msoControlButton, CType(CInt(Type), MsoControlType))
            Dim ctrl As CommandBarControl
            Select Case ctrlType
                Case MsoControlType.msoControlButton
                    ctrl = New CommandBarButton(Me)
                Case MsoControlType.msoControlDropdown
                    ctrl = New CommandBarComboBox(Me)
                Case MsoControlType.msoControlPopup
                    ctrl = New CommandBarPopup(Me)
                Case Else
                    Throw New ArgumentException("Control type " & CInt(ctrlType).ToString() & " is not supported.")
            End Select
            If Before Is Nothing Then
                m_controls.Add(ctrl)
            Else
                m_controls.Insert(CInt(Before) - 1, ctrl)
            End If
            Return ctrl
        End Function

        Friend Sub Remove(ByVal ctrl As CommandBarControl)
            m_controls.Remove(ctrl)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of CommandBarControl) Implements IEnumerable(Of CommandBarControl).GetEnumerator
            Return New List(Of CommandBarControl)(m_controls).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class CommandBarControl
        Private ReadOnly m_owner As CommandBarControls

        Friend Sub New(ByVal owner As CommandBarControls, ByVal width As Integer)
            m_owner = owner
            Me.Width = width
            Me.Enabled = True
            Me.Visible = True
        End Sub

        Public Property Caption() As String = ""
        Public Property Tag() As String = ""
        Public Property TooltipText() As String = ""
        Public Property OnAction() As String = ""
        Public Property Enabled() As Boolean
        Public Property Visible() As Boolean
        Public Property BeginGroup() As Boolean
        Public Property Width() As Integer
        ''' <summary>
        ''' Height is fixed at 22 and hidden from callers here, whereas in Office a control's Height
        ''' is a public property that can be set.
        ''' </summary>
        Friend ReadOnly Property Height() As Integer = 22

        ''' <summary>Does what a click on the control does; a disabled control does nothing.</summary>
        Public Overridable Sub Execute()
        End Sub

        Public Sub Delete()
            m_owner.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Friend Sub New(ByVal owner As CommandBarControls)
            MyBase.New(owner, 23)
        End Sub

        Public Property Style() As MsoButtonStyle

        ''' <summary>The face image, set by PasteFace.</summary>
        Public ReadOnly Property Picture() As Image
            Get
                Return m_picture
            End Get
        End Property
        Private m_picture As Image

        ''' <summary>Takes the clipboard's picture as the button face; without one nothing changes.</summary>
        Public Sub PasteFace()
            Dim img As Image = Nothing
            If System.Windows.Forms.Clipboard.ContainsImage() Then img = System.Windows.Forms.Clipboard.GetImage()
            If img IsNot Nothing Then m_picture = img
        End Sub

        ''' <summary>Raises Click, as a click by the user does.</summary>
        Public Overrides Sub Execute()
            ' Only Click is raised here: OnAction is never run, and CancelDefault is ignored,
            ' whereas Office runs the macro named in OnAction.
            If Not Enabled Then Return
            Dim cancel As Boolean = False
            RaiseEvent Click(Me, cancel)
        End Sub
    End Class

    Public Class CommandBarComboBox
        Inherits CommandBarControl

        Public Event Change(ByVal Ctrl As CommandBarComboBox)

        Private ReadOnly m_items As New List(Of String)
        Private m_text As String = ""

        Friend Sub New(ByVal owner As CommandBarControls)
            MyBase.New(owner, 100)
        End Sub

        Public Property Style() As MsoComboStyle

        ''' <summary>Adds an item at the end, or at the 1-based place Index.</summary>
        Public Sub AddItem(ByVal Text As String, Optional ByVal Index As Object = Nothing)
            If Index Is Nothing Then
                m_items.Add(Text)
            Else
                m_items.Insert(CInt(Index) - 1, Text)
            End If
        End Sub

        Public Sub Clear()
            m_items.Clear()
            m_text = ""
        End Sub

        Public ReadOnly Property ListCount() As Integer
            Get
                Return m_items.Count
            End Get
        End Property

        ''' <summary>The item at the 1-based place Index.</summary>
        Public Property List(ByVal Index As Integer) As String
            Get
                Return m_items(Index - 1)
            End Get
            Set(ByVal value As String)
                m_items(Index - 1) = value
            End Set
        End Property

        ''' <summary>1-based place of the shown item; 0 when the text is no item.</summary>
        Public Property ListIndex() As Integer
            Get
                Return m_items.IndexOf(m_text) + 1
            End Get
            Set(ByVal value As Integer)
                m_text = If(value >= 1 AndAlso value <= m_items.Count, m_items(value - 1), "")
            End Set
        End Property

        Public Property Text() As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = value
            End Set
        End Property

        ''' <summary>Raises Change, as a choice by the user does.</summary>
        Public Overrides Sub Execute()
            If Not Enabled Then Return
            RaiseEvent Change(Me)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Private ReadOnly m_controls As New CommandBarControls()

        Friend Sub New(ByVal owner As CommandBarControls)
            MyBase.New(owner, 40)
        End Sub

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return m_controls
            End Get
        End Property
    End Class

    ''' <summary>Builds a host's menu bar with its File menu, as the hosts have it built in.</summary>
    Friend Module MenuBars
        Public Function Create(ByVal menuBarName As String) As CommandBars
            Dim bars As New CommandBars()
            Dim menuBar As CommandBar = bars.Add(menuBarName, MsoBarPosition.msoBarTop, True, False)
            menuBar.Visible = True
            Dim file As CommandBarPopup = CType(menuBar.Controls.Add(MsoControlType.msoControlPopup), CommandBarPopup)
            file.Caption = "&File"
            For Each caption As String In New String() {"&New...", "&Open...", "&Close", "&Print..."}
                file.Controls.Add(MsoControlType.msoControlButton).Caption = caption
            Next
            Return bars
        End Function
    End Module

End Namespace
