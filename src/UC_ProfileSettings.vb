' A user control that lists the saved presets and shows the settings of the chosen one. Load fills
' the list from m_comObj, widens the two value columns to fill the list view, and selects the
' preset whose ID matches the wizard's CurRegSetID. Selecting a preset fires SelectedIndexChanged.
' That handler passes the preset to m_comObj, refreshes the roll-width and media lists, works out
' the output size and image percent, and fills ten name/value rows. It then enables the wizard's
' Next button and preview only when the preset's driver matches the target printer, and writes the
' preset ID back to CurRegSetID.
Partial Friend Class UC_ProfileSettings

    Private m_mainDlg As RCD_PrintingWizard
    Private m_comObj As CommonBase

    ''' <summary>
    ''' Both references are kept for the control's lifetime, and every handler dereferences them, so
    ''' neither may be Nothing.
    ''' </summary>
    Public Sub New(ByRef mainDlg As RCD_PrintingWizard, ByRef comObj As CommonBase)
        MyBase.New()
        InitializeComponent()
        m_mainDlg = mainDlg
        m_comObj = comObj
    End Sub

    Private Sub UC_ProfileSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RCLB_PresetList.Focus()


        Dim columnsWidth As Integer
        Dim iCount As Integer
        Dim iSel As Integer = 0
        Dim spareWidth As Integer

        ' Names are added in index order, so a list index equals the GetRegistSetting index, which
        ' SelectedIndexChanged relies on when it passes SelectedIndex to SetRegistSetting. If no
        ' ID matches, iSel stays 0; if several match, the last one wins.
        For iCount = 0 To m_comObj.GetRegSetCount() - 1
            Dim item As RegistSetting
            item = m_comObj.GetRegistSetting(iCount)
            Me.RCLB_PresetList.Items.Add(item.name)
            If m_mainDlg.CurRegSetID = item.ID Then
                iSel = iCount
            End If
        Next

        'リストビューの幅を調整
        columnsWidth = Me.RCLV_PresetValue.Columns.Item(0).Width + Me.RCLV_PresetValue.Columns.Item(1).Width
        ' Spare width is shared in proportion to the current widths. For example, columns of 100
        ' and 300 in a 600-wide client area leave 200 spare at rate 0.25, giving 150 and 450. The
        ' truncated remainder goes to column 1, so the columns sum exactly to the client width.
        spareWidth = Me.RCLV_PresetValue.ClientRectangle.Width - columnsWidth
        If 0 < spareWidth Then
            Dim firstColumnRate As Double
            Dim firstColumnExtra As Integer

            firstColumnRate = Me.RCLV_PresetValue.Columns.Item(0).Width / columnsWidth
            firstColumnExtra = CInt(System.Math.Truncate(spareWidth * firstColumnRate))
            Me.RCLV_PresetValue.Columns.Item(0).Width += firstColumnExtra
            Me.RCLV_PresetValue.Columns.Item(1).Width += (spareWidth - firstColumnExtra)
        End If

        ' SetSelected on an empty list would throw. Selecting an item raises SelectedIndexChanged,
        ' which fills the value view for the initial preset.
        If 0 < Me.RCLB_PresetList.Items.Count Then
            Me.RCLB_PresetList.SetSelected(iSel, True)
        End If
    End Sub

    Private Sub RCLB_PresetList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RCLB_PresetList.SelectedIndexChanged

        Dim preset As RegistSetting
        Dim ctl As Windows.Forms.Control
        Dim imageSizePercent As Integer = 0

        ' SetRegistSetting runs before any SDKSetting value below is read, so those reads follow
        ' this call.
        preset = m_comObj.SetRegistSetting(Me.RCLB_PresetList.SelectedIndex)

        'ロール幅/紙種類リスト更新
        If Not m_comObj.SDKSetting.RefreshRollWidthItemList(m_comObj.SDKSetting.PS_FullBleed) Then
            ' On a refresh failure, the wizard is cancelled and the handler returns before the
            ' value view or CurRegSetID changes.
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)

            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        If Not m_comObj.SDKSetting.RefreshMediaTypeList(m_comObj.SDKSetting.PS_FullBleed) Then
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)

            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        '用紙サイズ
        Dim rollFitSize As System.Drawing.Size = m_comObj.CalcRollFitSize(m_comObj.SDKSetting.PS_FullBleed, False)
        Dim margin As System.Drawing.Size = m_comObj.SDKSetting.DrvMarginSize
        Dim outWidthMm As Double
        Dim outHeightMm As Double

        ' When both output dimensions are zero, the output follows the roll-fit size at 100%, and
        ' its height is at least DrvUDPMinSize.Height. For example, a rollFitSize of 6100 x 4000
        ' with a minimum of 1000 gives 610 x 400 mm, or 400 x 610 mm with Rotate90 set.
        If m_comObj.SDKSetting.PS_OutPaperHeight = 0 And m_comObj.SDKSetting.PS_OutPaperWidth = 0 Then
            If m_comObj.SDKSetting.PS_Rotate90 Then
                outWidthMm = CDbl(rollFitSize.Height) / 10
                outHeightMm = Math.Max(CDbl(rollFitSize.Width) / 10, CDbl(m_comObj.SDKSetting.DrvUDPMinSize.Height) / 10)
            Else
                outWidthMm = CDbl(rollFitSize.Width) / 10
                outHeightMm = Math.Max(CDbl(rollFitSize.Height) / 10, CDbl(m_comObj.SDKSetting.DrvUDPMinSize.Height) / 10)
            End If

            imageSizePercent = 100
        Else
            'UDP
            If m_comObj.SDKSetting.PS_Rotate90 Then
                outWidthMm = CDbl(rollFitSize.Height) / 10
                outHeightMm = Math.Max(CDbl(m_comObj.SDKSetting.PS_OutPaperWidth) / 10, CDbl(m_comObj.SDKSetting.DrvUDPMinSize.Height) / 10)
            Else
                outWidthMm = CDbl(rollFitSize.Width) / 10
                outHeightMm = Math.Max(CDbl(m_comObj.SDKSetting.PS_OutPaperHeight) / 10, CDbl(m_comObj.SDKSetting.DrvUDPMinSize.Height) / 10)
            End If

            ' Width percentage of the output against the roll-fit width, both less the driver
            ' margin. For example, OutPaperWidth 5000, margin 100 and rollFitSize.Width 10000
            ' give 4900 * 100 / 9900 = 49.49, which CInt rounds to 49. rollFitSize.Width must
            ' differ from margin.Width, or the division yields infinity or NaN and CInt throws.
            imageSizePercent = CInt(CDbl((m_comObj.SDKSetting.PS_OutPaperWidth - margin.Width) * 100) / CDbl(rollFitSize.Width - margin.Width))
        End If

        ' The ten rows are always added in this fixed order, so index 0 exists for the selection
        ' below.
        Me.RCLV_PresetValue.Items.Clear()
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_Driver, preset.driver))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_FileName, preset.fileName))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_Date, preset.addDate.ToString()))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_OutputSize, OutputSizeString(outWidthMm, outHeightMm)))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_RollWidth, m_comObj.SDKSetting.PS_RollWidthName))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_ImageSize, ImageSizeString(imageSizePercent)))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_Layout, LayoutSettingString()))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_MediaType, m_comObj.SDKSetting.PS_MediaTypeName))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_DraftPrint, DraftPrintString()))
        Me.RCLV_PresetValue.Items.Add(New ProfileSettingItem(My.Resources.Resource.RCSTR_PS_ITEM_Saturation, SaturationString()))

        Me.RCLV_PresetValue.Items.Item(0).Selected = True

        '選択したプロファイルが選択しているプリンタのものか
        m_mainDlg.RCBTN_Next.Enabled = (preset.driver = m_comObj.SDKSetting.FriendlyNameToDriverName(m_comObj.TargetPrinter))
        Me.RCLV_PresetValue.Enabled = m_mainDlg.RCBTN_Next.Enabled

        For Each ctl In m_mainDlg.RCP_Preview.Controls
            ctl.Visible = m_mainDlg.RCBTN_Next.Enabled
        Next
        If m_mainDlg.RCBTN_Next.Enabled Then
            m_mainDlg.ChangePreviewImage(imageSizePercent)
        End If

        ' The ID is stored even when Next is disabled, so a later Load reselects this preset.
        m_mainDlg.CurRegSetID = preset.ID
    End Sub

#Region "value set"

    Private Function OutputSizeString(ByVal width As Double, ByVal height As Double) As String
        ' The regional format is applied to each dimension after converting millimetres to the
        ' regional unit, joined as "W unit x H unit".
        Dim fmt As String = m_comObj.RegionalUnitFmt & " " & m_comObj.RegionalUnit
        OutputSizeString = String.Format(fmt, m_comObj.Mm2Regional(width))
        OutputSizeString &= " x "
        OutputSizeString &= String.Format(fmt, m_comObj.Mm2Regional(height))
    End Function

    ''' <summary>
    ''' The percent is shown as an empty string for full-bleed or N-up layouts, since neither uses
    ''' the single-image scale.
    ''' </summary>
    Private Function ImageSizeString(ByVal percent As Integer) As String
        If m_comObj.SDKSetting.PS_FullBleed Then
            Return ""
        End If
        If m_comObj.UISettings.IsNUP Then
            Return ""
        End If

        Return CStr(percent) & "%"
    End Function

    ''' <summary>
    ''' N-up 1 maps the rotation to a name; 2 has one fixed name; 4, 6, 8, 9 and 16 choose by page
    ''' order. Any other N-up value, or an unlisted rotation, returns an empty string.
    ''' </summary>
    Private Function LayoutSettingString() As String
        Dim strSetting As String = ""

        Select Case m_comObj.UISettings.NUP
            Case 1
                Select Case m_comObj.UISettings.RotationSetting
                    Case PlugInUISettings.UISettingDataSet.ROTATION._UP
                        strSetting = My.Resources.Resource.RCSTR_Rotation0
                    Case PlugInUISettings.UISettingDataSet.ROTATION._LEFT
                        strSetting = My.Resources.Resource.RCSTR_Rotation90
                    Case PlugInUISettings.UISettingDataSet.ROTATION._DOWN
                        strSetting = My.Resources.Resource.RCSTR_Rotation180
                    Case PlugInUISettings.UISettingDataSet.ROTATION._RIGHT
                        strSetting = My.Resources.Resource.RCSTR_Rotation270
                End Select
            Case 2
                strSetting = My.Resources.Resource.RCSTR_2up
            Case 4, 6, 8, 9, 16
                If m_comObj.UISettings.NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown Then
                    'Left-To-Right, Up-To-Down
                    Select Case m_comObj.UISettings.NUP
                        Case 4
                            strSetting = My.Resources.Resource.RCSTR_4upLUR
                        Case 6
                            strSetting = My.Resources.Resource.RCSTR_6upLUR
                        Case 8
                            strSetting = My.Resources.Resource.RCSTR_8upLUR
                        Case 9
                            strSetting = My.Resources.Resource.RCSTR_9upLUR
                        Case 16
                            strSetting = My.Resources.Resource.RCSTR_16upLUR
                    End Select
                Else
                    Select Case m_comObj.UISettings.NUP
                        Case 4
                            strSetting = My.Resources.Resource.RCSTR_4upLUD
                        Case 6
                            strSetting = My.Resources.Resource.RCSTR_6upLUD
                        Case 8
                            strSetting = My.Resources.Resource.RCSTR_8upLUD
                        Case 9
                            strSetting = My.Resources.Resource.RCSTR_9upLUD
                        Case 16
                            strSetting = My.Resources.Resource.RCSTR_16upLUD
                    End Select
                End If
        End Select

        Return strSetting
    End Function

    Private Function DraftPrintString() As String
        Return OnOffString(m_comObj.UISettings.IsDraftPrint)
    End Function

    Private Function SaturationString() As String
        Return OnOffString(m_comObj.UISettings.IsSaturation)
    End Function

    ''' <summary>
    ''' Both the draft and saturation rows use the DraftPrint on/off resource strings.
    ''' </summary>
    Private Function OnOffString(ByVal setting As Boolean) As String
        If setting Then
            Return My.Resources.Resource.RCSTR_DraftPrintOn
        Else
            Return My.Resources.Resource.RCSTR_DraftPrintOff
        End If
    End Function

#End Region

    '===============================================================
    'ListViewItemのSubItems[1]に表示する文字列を追加するためのクラス
    '===============================================================
    <Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
    Public Class ProfileSettingItem
        Inherits ListViewItem

        ''' <summary>
        ''' The key becomes the item text in column 0, and the value is added as the sub-item shown
        ''' in column 1.
        ''' </summary>
        Public Sub New(ByVal key As String, ByVal value As String)
            MyBase.New(key)
            SubItems.Add(value)
        End Sub

    End Class

End Class
