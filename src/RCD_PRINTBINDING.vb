' Runs a modal dialog that edits binding settings held in the shared CommonBase object's
' UISettings: whether to bind, the bind direction and the binder width. The constructor fills an
' image combo with four direction items, picks one from the stored direction and the
' CheckBindingStatus result, and loads three width items. While the dialog is open, the chosen
' direction lives only in m_SelectedDirection. The combo's change handler keeps it in step and
' rejects directions the status forbids. OK copies the direction, width and on/off state back into
' UISettings, while Cancel writes nothing.
Imports OfficeToolbar.PlugInUISettings.UISettingDataSet


Friend Class RCD_PRINTBINDING


    Private m_comObj As CommonBase
    ''' <summary>
    ''' Working copy of the direction, written to UISettings only on OK; the change handler uses it
    ''' to restore the combo after a rejected pick.
    ''' </summary>
    Private m_SelectedDirection As BIND_DIRECTION

    Sub New(ByRef comObj As CommonBase)
        m_comObj = comObj
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        SetImageComboBox()

        ' The Select below maps directions to indexes 0 to 3, which relies on SetImageComboBox
        ' adding LEFT, RIGHT, TOP and BOTTOM in that order.
        m_SelectedDirection = m_comObj.UISettings.BindDirection

        Select Case m_SelectedDirection
            Case BIND_DIRECTION.LEFT
                ' When the stored direction is blocked by the status, a direction on the other
                ' axis is shown instead. For example, LEFT with CANNOT_WIDTH selects index 2
                ' (TOP). If that assignment raises SelectedIndexChanged, the handler accepts TOP
                ' and m_SelectedDirection becomes TOP.
                If (m_comObj.CheckBindingStatus() = BINDING_STATUS.CANNOT_WIDTH) Then
                    m_imgCombo.SelectedIndex = 2
                Else
                    m_imgCombo.SelectedIndex = 0
                End If
            Case BIND_DIRECTION.RIGHT
                If (m_comObj.CheckBindingStatus() = BINDING_STATUS.CANNOT_WIDTH) Then
                    m_imgCombo.SelectedIndex = 2
                Else
                    m_imgCombo.SelectedIndex = 1
                End If
            Case BIND_DIRECTION.TOP
                If (m_comObj.CheckBindingStatus() = BINDING_STATUS.CANNOT_HEIGHT) Then
                    m_imgCombo.SelectedIndex = 0
                Else
                    m_imgCombo.SelectedIndex = 2
                End If
            Case BIND_DIRECTION.BOTTOM
                If (m_comObj.CheckBindingStatus() = BINDING_STATUS.CANNOT_HEIGHT) Then
                    m_imgCombo.SelectedIndex = 0
                Else
                    m_imgCombo.SelectedIndex = 3
                End If
        End Select

        ' --- FUG2577 Binding Margin Settingアイテムの追加 2008.9.11------------------
        '「API_BINDERWIDTH_SUPERWIDE」に対応不能の出力機のために、コンボボックスの選択できる候補を減らすこと
        Dim normalItem, wideItem, superWideItem As BinderWidthComboBoxItem

        ' Item labels come from the form's own localized resources, so each width item carries its
        ' display text together with its BINDERWIDTH value.
        Dim res As New System.ComponentModel.ComponentResourceManager(GetType(RCD_PRINTBINDING))
        normalItem = New BinderWidthComboBoxItem(res.GetString("CMBBOX_BIND_LENGTH.Items"), BINDERWIDTH.NORMAL)
        wideItem = New BinderWidthComboBoxItem(res.GetString("CMBBOX_BIND_LENGTH.Items1"), BINDERWIDTH.WIDE)
        superWideItem = New BinderWidthComboBoxItem(res.GetString("CMBBOX_BIND_LENGTH.Items2"), BINDERWIDTH.SUPERWIDE)

        ' Clears the designer-supplied items so the combo holds only these three typed items,
        ' which the OK handler casts back to BinderWidthComboBoxItem.
        CMBBOX_BIND_LENGTH.Items.Clear()
        CMBBOX_BIND_LENGTH.Items.Add(normalItem)
        CMBBOX_BIND_LENGTH.Items.Add(wideItem)
        CMBBOX_BIND_LENGTH.Items.Add(superWideItem)

        ' Indexes 0 to 2 match the Add order above; a stored value outside these three cases
        ' leaves no item selected.
        Select Case m_comObj.UISettings.BinderWidthSetting
            Case BINDERWIDTH.NORMAL
                CMBBOX_BIND_LENGTH.SelectedIndex = 0
            Case BINDERWIDTH.WIDE
                CMBBOX_BIND_LENGTH.SelectedIndex = 1
            Case BINDERWIDTH.SUPERWIDE
                CMBBOX_BIND_LENGTH.SelectedIndex = 2
        End Select
        ' --------------------------------------------------------------------------------------

        CHKBOX_BINDING.Checked = m_comObj.UISettings.IsBinding

        ' Enables the settings group only while the checkbox is ticked; with
        ' DataSourceUpdateMode.Never, changes to the group's Enabled never flow back to the
        ' checkbox.
        Me.GRP_BindingSetting.DataBindings.Add(New Binding("Enabled", Me.CHKBOX_BINDING, "Checked", False, DataSourceUpdateMode.Never))

    End Sub

    ''' <summary>
    ''' Commits the dialog's working values to the shared UISettings; this is the only place the
    ''' dialog writes them.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'ここで値を格納
        m_comObj.UISettings.BindDirection = m_SelectedDirection

        ' --- FUG2577 Binding Margin Settingアイテムの追加 2008.9.11---------------------------
        Dim item As BinderWidthComboBoxItem = Me.CMBBOX_BIND_LENGTH.SelectedItem
        ' Takes the width from the selected item's enum value, not from its index or text.
        m_comObj.UISettings.BinderWidthSetting = item.BinderWidthSetting
        ' ------------------------------------------------------------------------------------------------

        m_comObj.UISettings.IsBinding = Me.CHKBOX_BINDING.Checked
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without touching UISettings, so the direction picked in the combo is discarded.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds items in the fixed order LEFT, RIGHT, TOP, BOTTOM, so the index mappings in the
    ''' constructor and the change handler depend on it. Portrait and landscape use different images
    ''' and label strings for the same four directions.
    ''' </summary>
    Private Sub SetImageComboBox()

        If (m_comObj.Orientation = ORIENTATION.PORTRAIT) Then
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_LL, My.Resources.Resource.BL_LL_G, My.Resources.Resource.RCSTR_Binding_Left_P, BIND_DIRECTION.LEFT))
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_RL, My.Resources.Resource.BL_RL_G, My.Resources.Resource.RCSTR_Binding_Right_P, BIND_DIRECTION.RIGHT))
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_TS, My.Resources.Resource.BL_TS_G, My.Resources.Resource.RCSTR_Binding_Top_P, BIND_DIRECTION.TOP))
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_BS, My.Resources.Resource.BL_BS_G, My.Resources.Resource.RCSTR_Binding_Bottom_P, BIND_DIRECTION.BOTTOM))
        Else
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_LS, My.Resources.Resource.BL_LS_G, My.Resources.Resource.RCSTR_Binding_Left_L, BIND_DIRECTION.LEFT))
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_RS, My.Resources.Resource.BL_RS_G, My.Resources.Resource.RCSTR_Binding_Right_L, BIND_DIRECTION.RIGHT))
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_TL, My.Resources.Resource.BL_TL_G, My.Resources.Resource.RCSTR_Binding_Top_L, BIND_DIRECTION.TOP))
            m_imgCombo.Items.Add(New PrintBindingComboBoxItem(My.Resources.Resource.BL_BL, My.Resources.Resource.BL_BL_G, My.Resources.Resource.RCSTR_Binding_Bottom_L, BIND_DIRECTION.BOTTOM))
        End If

    End Sub

    ''' <summary>
    ''' Validates each new selection against CheckBindingStatus. CANNOT_WIDTH forbids LEFT and
    ''' RIGHT, and CANNOT_HEIGHT forbids TOP and BOTTOM. Any other status accepts every direction.
    ''' </summary>
    Private Sub m_imgCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_imgCombo.SelectedIndexChanged
        Dim currentSelectItem As PrintBindingComboBoxItem = m_imgCombo.SelectedItem
        Dim selectedDirection As BIND_DIRECTION = currentSelectItem.BindDirection
        Dim isSelectedDirectionOk As Boolean = True
        Select Case m_comObj.CheckBindingStatus()
            Case BINDING_STATUS.CANNOT_WIDTH
                If (selectedDirection = BIND_DIRECTION.LEFT Or selectedDirection = BIND_DIRECTION.RIGHT) Then
                    isSelectedDirectionOk = False
                End If
            Case BINDING_STATUS.CANNOT_HEIGHT
                If (selectedDirection = BIND_DIRECTION.TOP Or selectedDirection = BIND_DIRECTION.BOTTOM) Then
                    isSelectedDirectionOk = False
                End If
        End Select


        ' On a rejected pick, the user is warned and the combo is moved back to the index of the
        ' last accepted direction. That assignment runs this handler again with the restored item.
        If (isSelectedDirectionOk = False) Then
            MsgBox(My.Resources.Resource.ERR_CannontChangeBinding, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
            Select Case m_SelectedDirection
                Case BIND_DIRECTION.LEFT
                    m_imgCombo.SelectedIndex = 0
                Case BIND_DIRECTION.RIGHT
                    m_imgCombo.SelectedIndex = 1
                Case BIND_DIRECTION.TOP
                    m_imgCombo.SelectedIndex = 2
                Case BIND_DIRECTION.BOTTOM
                    m_imgCombo.SelectedIndex = 3
            End Select

        Else
            ' Only accepted directions reach m_SelectedDirection, which OK later writes to
            ' UISettings.
            m_SelectedDirection = selectedDirection
        End If
    End Sub
End Class

''' <summary>
''' Combo item pairing an image, a gray image and text, which are passed to the base class, with the
''' bind direction that the dialog reads back from the selected item.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class PrintBindingComboBoxItem
    Inherits ImageComboBoxItem

    Private m_BindDirection As BIND_DIRECTION

    Sub New(ByVal _image As Image, ByVal _grayImage As Image, ByVal _text As String, ByVal _direction As BIND_DIRECTION)
        MyBase.New(_image, _grayImage, _text)
        Me.BindDirection = _direction
    End Sub

    Public Property BindDirection() As BIND_DIRECTION
        Get
            Return m_BindDirection
        End Get
        Set(ByVal value As BIND_DIRECTION)
            m_BindDirection = value
        End Set
    End Property


End Class

' --- FUG2577 Binding Margin Settingアイテムの追加 2008.9.11------------------
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class BinderWidthComboBoxItem
    ''' <summary>
    ''' Width item for the binder width combo; the combo shows the text through ToString, while the
    ''' dialog reads BinderWidthSetting.
    ''' </summary>
    Private m_text As String
    Private m_BinderWidth As PlugInUISettings.UISettingDataSet.BINDERWIDTH

    Public Sub New(ByVal text As String, ByVal binderWidthSetting As PlugInUISettings.UISettingDataSet.BINDERWIDTH)
        Me.Text = text
        Me.BinderWidthSetting = binderWidthSetting
    End Sub

    Public Property Text() As String
        Get
            Return m_text
        End Get
        Set(ByVal value As String)
            m_text = value
        End Set
    End Property

    Public Property BinderWidthSetting() As PlugInUISettings.UISettingDataSet.BINDERWIDTH
        Get
            Return m_BinderWidth
        End Get
        Set(ByVal value As PlugInUISettings.UISettingDataSet.BINDERWIDTH)
            m_BinderWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Text so the ComboBox, which displays items through ToString, shows the localized
    ''' label.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Text
    End Function

End Class
