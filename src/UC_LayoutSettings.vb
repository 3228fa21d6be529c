' Lets the user pick roll width, image size and n-up layout for a printing wizard, writing each
' choice into the shared settings object and asking the wizard dialog to redraw its preview. The
' constructor fixes the wizard state and orientation; the Load handler then wires the size
' controls, fills the roll list and preselects the current n-up entry, and m_bLoaded marks the end
' of that setup. Image-size changes pass from the track bar to the numeric box through a data
' binding, then to a timer that redraws the preview later. Choosing a roll width recomputes the
' lowest allowed size and resets the size to 100.
#Region "Imports"
Imports LPSDKControllerLib
#End Region

Partial Friend Class UC_LayoutSettings
    Private m_mainDlg As RCD_PrintingWizard
    Private m_comObj As OfficeToolbar.CommonBase
    Private m_state As PW_STATE
    ''' <summary>
    ''' True only in the full-bleed state; it is passed to the roll-list and roll-fit-size calls.
    ''' </summary>
    Private m_bNoMargin As Boolean
    ''' <summary>
    ''' Stays False until Load finishes, so the binding preview is not redrawn while the controls
    ''' are still being set up.
    ''' </summary>
    Private m_bLoaded As Boolean

    ''' <summary>
    ''' One n-up choice (pages per sheet plus page order), stored in each layout list item's Tag.
    ''' </summary>
    Public Structure NupItem
        Public iNup As Integer
        Public nupOrder As NUPORDER
    End Structure

    Public Sub New(ByRef mainDlg As RCD_PrintingWizard, ByRef comObj As OfficeToolbar.CommonBase, ByVal state As PW_STATE)
        m_mainDlg = mainDlg
        m_comObj = comObj
        m_state = state
        m_bNoMargin = (state = PW_STATE.PW_STATE_FULLBLEED)

        ' この呼び出しは、コンポーネント デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not m_comObj.Orientation = ORIENTATION.PORTRAIT Then
            ' Landscape pages use the landscape thumbnail set; portrait keeps the designer's
            ' default list.
            Me.RCLV_Layout.SmallImageList = Me.NupListLand
        End If
    End Sub

    Private Sub UC_LayoutSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Eleven entries: index 0 is 2-up, then each count in nupCounts fills two neighbouring
            ' slots, one for each page order.
            Dim nupItems(10) As NupItem
            Dim itemIndex As Integer

            ' The track bar follows the numeric box, and track-bar moves are written back to it at
            ' once, so the box's ValueChanged is the single place where size changes are handled.
            Me.RCTB_ImageSize.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.RCUD_ImageSize, "Value", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            AddHandler Me.RCUD_ImageSize.ValueChanged, AddressOf Me.RCUD_ImageSize_ValueChanged

            ' m_bLoaded is still False here, so this sets the binding button without redrawing the
            ' binding preview.
            BindingButtonStateChange(Me.RCTB_ImageSize.Value)

            ' The SelectedIndexChanged handler writes the combo text into PS_RollWidthName, so the
            ' saved name is read before binding in case binding fires that handler with another
            ' entry.
            Dim strPrvSelRollWidth As String = m_comObj.SDKSetting.PS_RollWidthName
            Me.RCCMB_RollWidth.DataSource = m_comObj.SDKSetting.PS_RollWidthItemList(m_bNoMargin)
            If strPrvSelRollWidth IsNot Nothing Then
                Me.RCCMB_RollWidth.Text = strPrvSelRollWidth
            End If

            ShowHideControls(CInt(m_state))

            nupItems(0).iNup = 2
            nupItems(0).nupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_None

            Dim nupCounts() As Integer = {4, 6, 8, 9, 16}

            For nupIndex As Integer = 0 To (nupCounts.Length - 1)
                ' For nupIndex 2 (8-up) this fills slots 5 and 6; the layout list's items are
                ' matched to slots by their position.
                nupItems(nupIndex * 2 + 1).iNup = nupCounts(nupIndex)
                nupItems(nupIndex * 2 + 1).nupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_UpToDown_LeftToRight
                nupItems(nupIndex * 2 + 2).iNup = nupCounts(nupIndex)
                nupItems(nupIndex * 2 + 2).nupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown
            Next nupIndex

            'nUpリストビュー初期選択
            If m_state = PW_STATE.PW_STATE_LAYOUT Then
                For Each Item As ListViewItem In RCLV_Layout.Items
                    itemIndex = Item.Index
                    ' The Tag is set before Selected, because selecting raises
                    ' ItemSelectionChanged, which reads the Tag and redraws the preview.
                    Item.Tag = nupItems(itemIndex)
                    If m_comObj.UISettings.NUP = nupItems(itemIndex).iNup AndAlso m_comObj.UISettings.NupOrder = nupItems(itemIndex).nupOrder Then
                        Item.Selected = True
                        Item.Focused = True
                        Item.EnsureVisible()
                    End If
                Next
            End If

            Me.RCCMB_RollWidth.Focus()
            If m_mainDlg.IsRecoverMode() Then
                ' Setting this raises ValueChanged, which starts the preview timer; m_bLoaded is
                ' still False, so the binding preview is not redrawn.
                Me.RCUD_ImageSize.Value = m_mainDlg.PrtWizSetting.ImageSizeRate()
            End If

            m_bLoaded = True


        Catch ex As OfficeToolbar.ExceptionBase
            ' Any failure during setup shows a message and sets the wizard's result to Cancel.
            ex.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As System.Exception
            Dim expOther As OfficeToolbar.ExceptionCriticalError = New OfficeToolbar.ExceptionCriticalError(ex)
            expOther.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try

    End Sub

#Region "メソッド"
    'コントロールの表示ステータスの変更
    Public Overloads Sub ShowHideControls(ByVal state As Integer)

        ' State values outside these three cases leave both panels as they were.
        Select Case state
            Case CInt(PW_STATE.PW_STATE_LARGE)
                Me.RCP_ImageSize.Visible = True
                Me.RCP_Layout.Visible = False

            Case CInt(PW_STATE.PW_STATE_LAYOUT)
                Me.RCP_ImageSize.Visible = False
                Me.RCP_Layout.Visible = True

            Case CInt(PW_STATE.PW_STATE_FULLBLEED)
                Me.RCP_ImageSize.Visible = False
                Me.RCP_Layout.Visible = False

        End Select
    End Sub

    'ロールロングサイド指定
    Private Sub RCCMB_RollWidth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RCCMB_RollWidth.SelectedIndexChanged
        Try
            Dim rollImgSize As System.Drawing.Size

            m_comObj.SDKSetting.PS_RollWidthName = Me.RCCMB_RollWidth.Text

            'ロールで印刷する実際にロールにプリントされるイメージのサイズ
            rollImgSize = m_comObj.CalcRollFitSize(m_bNoMargin, False)

            Dim minimumPrtAreaHeight As Integer
            Dim marginWidth As Integer
            Dim marginHeight As Integer

            minimumPrtAreaHeight = m_comObj.SDKSetting.DrvUDPMinSize.Height
            marginHeight = m_comObj.SDKSetting.DrvMarginSize.Height
            marginWidth = m_comObj.SDKSetting.DrvMarginSize.Width

            '2010/02/22 拡大縮小の下限値は、ドライバの印刷可能領域の最小サイズとする
            Dim zoomrateByHeight As Double = CDbl((minimumPrtAreaHeight - marginWidth) * 100) / (rollImgSize.Width - marginWidth) + 0.5
            Dim zoomrateByWidth As Double = CDbl((minimumPrtAreaHeight - marginHeight) * 100) / (rollImgSize.Height - marginHeight) + 0.5

            ' The larger of the two rates becomes the floor, capped at 100. For example, rates 33
            ' and 24 give 33. A roll size equal to the margin gives an infinite or NaN rate, which
            ' CInt rejects with an exception that the catch below handles.
            Me.RCUD_ImageSize.Minimum = Math.Min(CInt(Math.Max(zoomrateByHeight, zoomrateByWidth)), 100)
            ' The numeric box gets its new minimum before the bound track bar, and both get it
            ' before the value is reset to 100.
            Me.RCTB_ImageSize.Minimum = Convert.ToInt32(Me.RCUD_ImageSize.Minimum)
            Me.RCPL_MinusSize.Enabled = Not (Me.RCTB_ImageSize.Minimum = Me.RCTB_ImageSize.Maximum)
            Me.RCST_ImageSizeUnit.Text = String.Format(My.Resources.Resource.RCSTR_ImageSizeUnit, Me.RCTB_ImageSize.Minimum)

            Me.RCUD_ImageSize.Value = 100
            Me.RCTB_ImageSize.Value = 100


            ' Clears the output paper size before the preview is redrawn at 100 percent for the
            ' new roll.
            m_comObj.SDKSetting.PS_OutPaperWidth = 0
            m_comObj.SDKSetting.PS_OutPaperHeight = 0
            m_mainDlg.ChangePreviewImage(100)

        Catch ex As OfficeToolbar.ExceptionBase
            ex.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As System.Exception
            Dim expOther As OfficeToolbar.ExceptionCriticalError = New OfficeToolbar.ExceptionCriticalError(ex)
            expOther.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    'nUp選択
    Private Sub RCLV_Layout_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles RCLV_Layout.ItemSelectionChanged
        ' Deselection events are ignored; only the newly selected item's n-up and order are
        ' written.
        If e.IsSelected Then
            Dim selItem As NupItem = CType(e.Item.Tag, NupItem)
            m_comObj.UISettings.NUP = selItem.iNup
            m_comObj.UISettings.NupOrder = selItem.nupOrder
            m_mainDlg.ChangePreviewImage(100)
        End If
    End Sub

    Private Sub RCLV_Layout_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles RCLV_Layout.DrawItem
        ' Draw the ListView item.

        Dim itmPosition As Rectangle
        Dim itmBackColor As Color
        itmPosition = e.Bounds
        If e.Item.Selected Then
            If RCLV_Layout.Focused Then
                ' The selection colour is darker while the list has focus and lighter when it does
                ' not.
                itmBackColor = ColorTranslator.FromWin32(&H80C0FF)
            Else
                itmBackColor = ColorTranslator.FromWin32(&HC0E0FF)
            End If
        Else
            itmBackColor = ColorTranslator.FromWin32(&HFFFFFF)
        End If
        ' Setting an item's colour repaints it even when the colour is the same, so it is set
        ' only when it changes; otherwise every paint would ask for the next one.
        If e.Item.BackColor <> itmBackColor Then
            e.Item.BackColor = itmBackColor
        End If

        ' DrawBackground fills with the item's BackColor, so it must come after the colour is set.
        ' Only the thumbnail is drawn, at the top-left of the item bounds; no text is drawn.
        e.DrawBackground()
        e.DrawFocusRectangle()
        e.Item.ImageList.Draw(e.Graphics, New Point(itmPosition.Left, itmPosition.Top), e.Item.ImageIndex)

    End Sub

    'イメージサイズの指定
    Private Sub RCUD_ImageSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The plus and minus buttons are disabled when the value is at the maximum or minimum.
            Me.RCPL_MinusSize.Enabled = Not (Me.RCUD_ImageSize.Value = CDec(Me.RCTB_ImageSize.Minimum))
            Me.RCPL_PlusSize.Enabled = Not (Me.RCUD_ImageSize.Value = CDec(Me.RCTB_ImageSize.Maximum))
            ' A timer that is already running is not restarted, so quick changes cause one preview
            ' redraw, using the value current when it ticks.
            If Not ImageSize_ValueChangedTimer.Enabled Then
                Me.ImageSize_ValueChangedTimer.Enabled = True
            End If

            BindingButtonStateChange(Convert.ToInt32(Me.RCUD_ImageSize.Value))

        Catch ex As OfficeToolbar.ExceptionBase
            ex.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As System.Exception
            Dim expOther As OfficeToolbar.ExceptionCriticalError = New OfficeToolbar.ExceptionCriticalError(ex)
            expOther.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Finally
        End Try
    End Sub

    'フォームの表示
    Private Sub ImageSize_ValueChangedTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageSize_ValueChangedTimer.Tick
        Try
            ' Stopping the timer first makes each start give a single tick.
            Me.ImageSize_ValueChangedTimer.Enabled = False
            ' No redraw happens before the roll list has been bound in Load.
            If Not Me.RCCMB_RollWidth.DataSource Is Nothing Then
                If Not Me.m_mainDlg Is Nothing Then
                    Me.m_mainDlg.ChangePreviewImage(Convert.ToInt32(Me.RCUD_ImageSize.Value))
                End If
            End If
        Catch ex As System.Exception
            Dim expOther As OfficeToolbar.ExceptionCriticalError = New OfficeToolbar.ExceptionCriticalError(ex)
            expOther.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Double clicks are handled too, so fast repeated clicks each take a step.
    ''' </summary>
    Private Sub RCPL_PlusSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCPL_PlusSize.Click, RCPL_PlusSize.DoubleClick

        Try
            ' Steps by LargeChange, clamped to Maximum; the binding passes the new value to the
            ' numeric box, whose ValueChanged redraws the preview and updates the buttons.
            Me.RCTB_ImageSize.Value = Math.Min(Me.RCTB_ImageSize.Maximum, Me.RCTB_ImageSize.Value + Me.RCTB_ImageSize.LargeChange)
        Catch ex As OfficeToolbar.ExceptionBase
            ex.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As System.Exception
            Dim expOther As OfficeToolbar.ExceptionCriticalError = New OfficeToolbar.ExceptionCriticalError(ex)
            expOther.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Finally
        End Try
    End Sub

    Private Sub RCPL_MinusSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCPL_MinusSize.Click, RCPL_MinusSize.DoubleClick
        Try
            ' Same step as the plus button, clamped to Minimum instead.
            Me.RCTB_ImageSize.Value = Math.Max(Me.RCTB_ImageSize.Minimum, Me.RCTB_ImageSize.Value - Me.RCTB_ImageSize.LargeChange)

        Catch ex As OfficeToolbar.ExceptionBase
            ex.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As System.Exception
            Dim expOther As OfficeToolbar.ExceptionCriticalError = New OfficeToolbar.ExceptionCriticalError(ex)
            expOther.ShowErrMsgBox()
            'フォームが閉じられない問題の暫定対処
            m_mainDlg.DialogResult = Windows.Forms.DialogResult.Cancel

        Finally
        End Try
    End Sub

    Private Sub BindingButtonStateChange(ByVal imageSizePercent As Integer)
        ' Once the force-disabled flag is set, every later call takes this branch and only keeps
        ' the button disabled.
        If m_comObj.UISettings.BindingIsForceDisabled Then
            m_mainDlg.RCBTN_BINDING.Enabled = False
        ElseIf m_comObj.IsXLRapidAnalysis() Then
            ' Sets the flag for good, so this branch runs at most once for a settings object.
            m_comObj.UISettings.BindingIsForceDisabled = True
            m_mainDlg.RCBTN_BINDING.Enabled = False
            m_mainDlg.ChangePreviewImageBinding()
        Else
            ' Any size other than 100 percent turns binding off and disables the button. Going
            ' back to 100 re-enables the button but leaves IsBinding off.
            If imageSizePercent <> 100 Then
                m_comObj.UISettings.IsBinding = False

                m_mainDlg.RCBTN_BINDING.Enabled = False
                If m_bLoaded Then
                    m_mainDlg.ChangePreviewImageBinding()
                End If
            Else
                m_mainDlg.RCBTN_BINDING.Enabled = True
            End If
        End If
    End Sub

#End Region

End Class
