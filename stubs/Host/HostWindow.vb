' Stands in for the Office host program's main window: the document's name, and the add-in's
' ribbon group (built from its custom UI XML, asked again after each invalidation) or the
' command bars it created (buttons, combo box, popup menu), whose use runs the add-in's handlers.

Public Class HostWindow
    Inherits Form

    Private ReadOnly m_session As HostSession
    Private ReadOnly m_top As New FlowLayoutPanel()
    Private ReadOnly m_docLabel As New Label()
    ' Ribbon: the window control shown for each ribbon id; ids waiting to be asked again.
    Private ReadOnly m_shown As New Dictionary(Of String, Object)
    Private ReadOnly m_dirty As New HashSet(Of String)
    Private m_allDirty As Boolean
    Private m_refreshQueued As Boolean
    Private m_updating As Boolean
    Private m_tabPage As TabPage
    ' Toolbar: one strip for each of the add-in's bars, and the bars' controls they were built for.
    Private ReadOnly m_barStrips As New List(Of ToolStrip)
    Private m_barShape As New List(Of Object)

    Public Sub New(ByVal session As HostSession)
        m_session = session
        Text = IO.Path.GetFileName(session.Document) & " - " & CStr(session.Application.Name)
        Size = New Size(760, 420)
        m_top.Dock = DockStyle.Top
        m_top.AutoSize = True
        m_top.FlowDirection = FlowDirection.TopDown
        m_top.WrapContents = False
        m_docLabel.Dock = DockStyle.Fill
        m_docLabel.TextAlign = ContentAlignment.MiddleCenter
        m_docLabel.BackColor = Color.White
        m_docLabel.Text = "Document: " & IO.Path.GetFileName(session.Document)
        Controls.Add(m_docLabel)
        Controls.Add(m_top)
        If session.Program = "excel" Then Controls.Add(ExcelBar())
        AddHandler session.Invalidated, AddressOf OnRibbonInvalidated
    End Sub

    ''' <summary>Loads the add-in once the window is up, as Office does at start-up.</summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Try
            m_session.Start()
        Catch ex As Exception
            Console.Error.WriteLine("The add-in failed to load: " & ex.ToString())
        End Try
        If m_session.UsesRibbon Then
            If m_session.RibbonTab IsNot Nothing Then BuildRibbon()
        Else
            BuildToolbars()
        End If
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        Try
            m_session.Close()
        Catch ex As Exception
            Console.Error.WriteLine("The add-in failed to unload: " & ex.ToString())
        End Try
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>Runs an add-in call for the window; a failure is reported and ignored, as Office does.</summary>
    Private Function Safe(Of T)(ByVal what As String, ByVal fallback As T, ByVal f As Func(Of T)) As T
        Try
            Return f()
        Catch ex As Exception
            Console.Error.WriteLine("Add-in callback failed (" & what & "): " & ex.ToString())
            Return fallback
        End Try
    End Function

#Region "Excel's cells and sheets"

    ''' <summary>
    ''' As in Excel: the name box selects the cells typed in (such as B2:K50); a sheet tab makes
    ''' its sheet the active and only selected one, Ctrl and a tab adds it to the selected sheets
    ''' (shown in bold), and + adds a sheet.
    ''' </summary>
    Private Function ExcelBar() As FlowLayoutPanel
        Dim bar As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Dim nameBox As New TextBox() With {.Width = 100}
        AddHandler nameBox.KeyDown,
            Sub(sender, e)
                If e.KeyCode <> Keys.Enter Then Return
                Safe("select " & nameBox.Text, False, Function()
                                                          m_session.Application.ActiveSheet.Range(nameBox.Text).Select()
                                                          Return True
                                                      End Function)
            End Sub
        bar.Controls.Add(New Label() With {.Text = "Cells:", .AutoSize = True, .Anchor = AnchorStyles.Left})
        bar.Controls.Add(nameBox)
        ShowSheetTabs(bar)
        Return bar
    End Function

    Private Sub ShowSheetTabs(ByVal bar As FlowLayoutPanel)
        While bar.Controls.Count > 2
            bar.Controls.RemoveAt(2)
        End While
        Dim book As Object = m_session.Application.ActiveWorkbook
        Dim selected As Object = m_session.Application.ActiveWindow.SelectedSheets
        For i As Integer = 1 To CInt(book.Worksheets.Count)
            Dim sheet As Object = book.Worksheets.Item(i)
            Dim tab As New Button() With {.Text = CStr(sheet.Name), .AutoSize = True}
            For j As Integer = 1 To CInt(selected.Count)
                If selected.Item(j) Is sheet Then tab.Font = New Font(tab.Font, FontStyle.Bold)
            Next
            AddHandler tab.Click,
                Sub()
                    sheet.Select(Control.ModifierKeys <> Keys.Control)
                    ShowSheetTabs(bar)
                End Sub
            bar.Controls.Add(tab)
        Next
        Dim add As New Button() With {.Text = "+", .Width = 30}
        AddHandler add.Click,
            Sub()
                book.Worksheets.Add()
                ShowSheetTabs(bar)
            End Sub
        bar.Controls.Add(add)
    End Sub

#End Region

#Region "Ribbon"

    Private Sub BuildRibbon()
        Dim tabs As New TabControl()
        tabs.Height = 110
        tabs.Width = 730
        m_tabPage = New TabPage()
        tabs.TabPages.Add(m_tabPage)
        m_shown(m_session.RibbonTab.Id) = tabs
        For Each group As RibbonElement In m_session.RibbonTab.Children
            Dim box As New GroupBox()
            box.Dock = DockStyle.Left
            box.Width = 700
            m_shown(group.Id) = box
            Dim strip As New ToolStrip()
            strip.Dock = DockStyle.Top
            strip.GripStyle = ToolStripGripStyle.Hidden
            strip.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
            box.Controls.Add(strip)
            For Each child As RibbonElement In group.Children
                strip.Items.Add(RibbonItem(child))
            Next
            m_tabPage.Controls.Add(box)
        Next
        m_top.Controls.Add(tabs)
        RefreshRibbon(Nothing)
    End Sub

    Private Function RibbonItem(ByVal e As RibbonElement) As ToolStripItem
        Dim item As ToolStripItem
        Select Case e.Kind
            ' A comboBox is treated here like a dropDown: a fixed list whose choice calls onAction
            ' with the item's id and index. In Office, a ribbon comboBox also takes typed text and
            ' reports the text through onChange rather than onAction.
            Case "dropDown", "comboBox"
                Dim combo As New ToolStripComboBox()
                combo.DropDownStyle = ComboBoxStyle.DropDownList
                combo.Width = 220
                AddHandler combo.SelectedIndexChanged, Sub() ItemChosen(e.Id, combo.SelectedIndex)
                item = combo
            Case "menu"
                Dim menu As New ToolStripDropDownButton()
                For Each child As RibbonElement In e.Children
                    menu.DropDownItems.Add(RibbonItem(child))
                Next
                item = menu
            ' Every other kind, such as checkBox, toggleButton, splitButton, separator or
            ' labelControl, becomes a plain push button here whose click calls onAction. Office
            ' draws each of these as its own kind of control.
            Case Else
                Dim button As ToolStripItem
                If e.Parent IsNot Nothing AndAlso e.Parent.Kind = "menu" Then
                    button = New ToolStripMenuItem()
                Else
                    button = New ToolStripButton()
                    If e.Attribute("size") = "large" Then button.TextImageRelation = TextImageRelation.ImageAboveText
                End If
                AddHandler button.Click, Sub() Pressed(e.Id)
                item = button
        End Select
        m_shown(e.Id) = item
        Return item
    End Function

    Private Sub Pressed(ByVal id As String)
        Safe("onAction " & id, False, Function() m_session.Click(id))
    End Sub

    Private Sub ItemChosen(ByVal id As String, ByVal index As Integer)
        If m_updating OrElse index < 0 Then Return
        Safe("onAction " & id, False, Function() m_session.SelectItem(id, index))
    End Sub

    ''' <summary>Marks controls to be asked again; the window asks once the add-in's call is over.</summary>
    Private Sub OnRibbonInvalidated(ByVal controlId As String)
        If controlId Is Nothing Then m_allDirty = True Else m_dirty.Add(controlId)
        If m_refreshQueued OrElse Not IsHandleCreated Then Return
        m_refreshQueued = True
        BeginInvoke(New MethodInvoker(AddressOf RefreshDirty))
    End Sub

    Private Sub RefreshDirty()
        m_refreshQueued = False
        If m_allDirty Then
            m_allDirty = False
            m_dirty.Clear()
            RefreshRibbon(Nothing)
        Else
            Dim ids As New List(Of String)(m_dirty)
            m_dirty.Clear()
            RefreshRibbon(ids)
        End If
    End Sub

    ''' <summary>Asks the add-in again for the given controls' state, or for all with Nothing.</summary>
    Private Sub RefreshRibbon(ByVal ids As List(Of String))
        If m_tabPage Is Nothing Then Return
        m_updating = True
        Try
            For Each id As String In m_session.ControlIds
                If ids Is Nothing OrElse ids.Contains(id) Then RefreshControl(id)
            Next
        Finally
            m_updating = False
        End Try
    End Sub

    Private Sub RefreshControl(ByVal id As String)
        Dim shown As Object = Nothing
        If Not m_shown.TryGetValue(id, shown) Then Return
        Dim e As RibbonElement = m_session.Element(id)
        Dim label As String = Safe("getLabel " & id, "", Function() m_session.Label(id))
        Dim visible As Boolean = Safe("getVisible " & id, True, Function() m_session.Visible(id))
        If TypeOf shown Is TabControl Then
            m_tabPage.Text = label
            CType(shown, TabControl).Visible = visible
            Return
        End If
        If TypeOf shown Is GroupBox Then
            CType(shown, GroupBox).Text = label
            CType(shown, GroupBox).Visible = visible
            Return
        End If
        Dim item As ToolStripItem = CType(shown, ToolStripItem)
        item.Visible = visible
        item.Enabled = Safe("getEnabled " & id, True, Function() m_session.Enabled(id))
        item.ToolTipText = Safe("getSupertip " & id, "", Function() m_session.SuperTip(id))
        If TypeOf item Is ToolStripComboBox Then
            Dim combo As ToolStripComboBox = CType(item, ToolStripComboBox)
            combo.Items.Clear()
            For Each text As String In Safe("getItemLabel " & id, New List(Of String), Function() m_session.ItemLabels(id))
                combo.Items.Add(text)
            Next
            Dim sel As Integer = Safe("getSelectedItemIndex " & id, -1, Function() m_session.SelectedIndex(id))
            combo.SelectedIndex = If(sel >= 0 AndAlso sel < combo.Items.Count, sel, -1)
        Else
            item.Text = label.Replace(vbCr, "")
            item.Image = TryCast(m_session.Image(id), Image)
        End If
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>Shows the add-in's command bars as they are now: the strips are built again only
    ''' when the bars' controls change, else their items are brought up to date.</summary>
    Private Sub BuildToolbars()
        Dim bars As List(Of Global.Office.CommandBar) = m_session.AddInCommandBars()
        Dim shape As New List(Of Object)
        For Each bar As Global.Office.CommandBar In bars
            shape.Add(bar)
            AddShape(shape, bar.Controls)
        Next
        If Not shape.SequenceEqual(m_barShape) Then
            m_barShape = shape
            m_top.SuspendLayout()
            For Each strip As ToolStrip In m_barStrips
                strip.Items.Clear()
                strip.Visible = False
            Next
            For i As Integer = 0 To bars.Count - 1
                If i = m_barStrips.Count Then
                    Dim strip As New ToolStrip()
                    strip.GripStyle = ToolStripGripStyle.Hidden
                    m_barStrips.Add(strip)
                    m_top.Controls.Add(strip)
                End If
                Dim items As ToolStripItemCollection = m_barStrips(i).Items
                ' Each strip begins with a bold label holding the bar's name, which Office does
                ' not show on a docked toolbar.
                items.Add(New ToolStripLabel(bars(i).Name) With {.Font = New Font(m_barStrips(i).Font, FontStyle.Bold)})
                For Each ctrl As Global.Office.CommandBarControl In bars(i).Controls
                    If ctrl.BeginGroup Then items.Add(New ToolStripSeparator())
                    items.Add(BarItem(ctrl))
                Next
            Next
            m_top.ResumeLayout()
        End If
        m_updating = True
        Try
            For i As Integer = 0 To bars.Count - 1
                m_barStrips(i).Visible = bars(i).Visible
                For Each item As ToolStripItem In m_barStrips(i).Items
                    UpdateItem(item)
                Next
            Next
        Finally
            m_updating = False
        End Try
    End Sub

    Private Shared Sub AddShape(ByVal shape As List(Of Object), ByVal controls As Global.Office.CommandBarControls)
        For Each ctrl As Global.Office.CommandBarControl In controls
            shape.Add(ctrl)
            shape.Add(ctrl.BeginGroup)
            If TypeOf ctrl Is Global.Office.CommandBarPopup Then AddShape(shape, CType(ctrl, Global.Office.CommandBarPopup).Controls)
        Next
    End Sub

    Private Function BarItem(ByVal ctrl As Global.Office.CommandBarControl) As ToolStripItem
        Dim item As ToolStripItem
        If TypeOf ctrl Is Global.Office.CommandBarComboBox Then
            Dim cb As Global.Office.CommandBarComboBox = CType(ctrl, Global.Office.CommandBarComboBox)
            Dim combo As New ToolStripComboBox()
            combo.DropDownStyle = ComboBoxStyle.DropDownList
            combo.Width = Math.Max(cb.Width, 160)
            AddHandler combo.SelectedIndexChanged,
                Sub()
                    If m_updating OrElse combo.SelectedIndex < 0 Then Return
                    cb.Text = CStr(combo.SelectedItem)
                    Use(cb)
                End Sub
            item = combo
        ElseIf TypeOf ctrl Is Global.Office.CommandBarPopup Then
            Dim menu As New ToolStripDropDownButton()
            For Each child As Global.Office.CommandBarControl In CType(ctrl, Global.Office.CommandBarPopup).Controls
                ' Each child of a popup becomes a plain menu entry that executes the child when
                ' clicked. A popup inside a popup therefore gets no submenu here, unlike Office,
                ' which shows it as a cascading submenu.
                Dim entry As New ToolStripMenuItem()
                entry.Tag = child
                Dim target As Global.Office.CommandBarControl = child
                AddHandler entry.Click, Sub() Use(target)
                menu.DropDownItems.Add(entry)
            Next
            item = menu
        Else
            Dim button As New ToolStripButton()
            AddHandler button.Click, Sub() Use(ctrl)
            item = button
        End If
        item.Tag = ctrl
        Return item
    End Function

    ''' <summary>Brings an item up to date with its command bar control.</summary>
    Private Sub UpdateItem(ByVal item As ToolStripItem)
        Dim ctrl As Global.Office.CommandBarControl = TryCast(item.Tag, Global.Office.CommandBarControl)
        If ctrl Is Nothing Then Return
        item.Visible = ctrl.Visible
        item.Enabled = ctrl.Enabled
        item.ToolTipText = ctrl.TooltipText
        If TypeOf item Is ToolStripComboBox Then
            Dim cb As Global.Office.CommandBarComboBox = CType(ctrl, Global.Office.CommandBarComboBox)
            Dim combo As ToolStripComboBox = CType(item, ToolStripComboBox)
            combo.Items.Clear()
            For i As Integer = 1 To cb.ListCount
                combo.Items.Add(cb.List(i))
            Next
            combo.SelectedIndex = cb.ListIndex - 1
            Return
        End If
        item.Text = ctrl.Caption
        If TypeOf item Is ToolStripDropDownButton Then
            For Each entry As ToolStripItem In CType(item, ToolStripDropDownButton).DropDownItems
                UpdateItem(entry)
            Next
        ElseIf TypeOf ctrl Is Global.Office.CommandBarButton Then
            Dim btn As Global.Office.CommandBarButton = CType(ctrl, Global.Office.CommandBarButton)
            ' A picture is shown only for msoButtonIconAndCaption, and every other style shows the
            ' caption text alone. Office, by contrast, shows the picture without a caption for
            ' msoButtonIcon.
            Dim showImage As Boolean = btn.Style = Global.Office.MsoButtonStyle.msoButtonIconAndCaption AndAlso btn.Picture IsNot Nothing
            item.Image = If(showImage, btn.Picture, Nothing)
            item.DisplayStyle = If(showImage, ToolStripItemDisplayStyle.ImageAndText, ToolStripItemDisplayStyle.Text)
        End If
    End Sub

    ''' <summary>Raises the control's Click or Change, then shows the bars as they are now.</summary>
    Private Sub Use(ByVal ctrl As Global.Office.CommandBarControl)
        Safe("Execute " & ctrl.Caption, False, Function()
                                                     ctrl.Execute()
                                                     Return True
                                                 End Function)
        BeginInvoke(New MethodInvoker(AddressOf BuildToolbars))
    End Sub

#End Region

End Class
