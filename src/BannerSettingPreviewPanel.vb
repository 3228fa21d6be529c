' Hosts the banner setting control and shows a scaled preview of the chosen sheet beside it, then
' writes that sheet into the shared common object when the wizard commits. The preview follows the
' setting control's CurrentPaperSize through a data binding added on Load. Its setter sizes
' PV_Paper first, then places it, then pads it. PV_Paper's SizeChanged, LocationChanged and
' PaddingChanged handlers then move the roll images, the size labels and the inner PV_R panel.
' Every layout value is a read-only property computed from current sizes, so a position is only
' right once the size it reads has been set.
Imports System.ComponentModel

'''<summary>
''' 印刷設定のコントロールを行うためのユーザーコントロール
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> Partial Friend Class BannerSettingPreviewPanel
    Inherits System.Windows.Forms.UserControl
    Implements BannerPanelBaseIF, INotifyPropertyChanged

#Region " プロパティ変更通知 "

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with this panel as sender, for whatever property name the caller
    ''' passes.
    ''' </summary>
    Public Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub


#End Region



    ''' <summary>
    ''' Shared object that CommitSetting writes the paper size, orientation, roll width and banner
    ''' length into.
    ''' </summary>
    Private m_common As CommonBase
    Private m_logicalParent As RCD_BannerPrintingWizard
    Private WithEvents m_settingControl As BannerSettingControl
    Private m_settingMode As RCD_BannerPrintingWizard.SettingMode
    ''' <summary>
    ''' The frame rectangle painted last time, so the next paint can white it out; it starts as an
    ''' empty rectangle.
    ''' </summary>
    Private prevRect As Rectangle '描画されている枠

    Public Sub New(ByRef logicalParent As RCD_BannerPrintingWizard, ByRef commonObj As CommonBase)
        ' この呼び出しは、Windows フォーム デザイナー で必要です。
        InitializeComponent()
        m_common = commonObj 'Ribbonオブジェクトをコピー
        m_logicalParent = logicalParent
        ' The panel takes the size of the parent wizard's base panel, so it fills the area it is
        ' shown in.
        Me.Width = m_logicalParent.BasePanel.Width
        Me.Height = m_logicalParent.BasePanel.Height
        'コントロール配置
        m_settingControl = New BannerSettingControl(m_common)
        SettingControlArea.Controls.Add(m_settingControl)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub BannerSettingPreviewPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        PV_Paper.Location = PV_Paper_Location
        PV_R.Location = PV_R_Location
        PV_R.Size = PV_R_Size
        ' Binds this panel's CurrentPaperSize to the setting control's, so the preview setter runs
        ' with the control's value. The binding is added after PV_Paper and PV_R are first placed.
        Me.DataBindings.Add(New System.Windows.Forms.Binding("CurrentPaperSize", Me.m_settingControl, "CurrentPaperSize", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    '---------------------------------------------プロパティ------------------------------------------------

    Public Property SettingMode() As RCD_BannerPrintingWizard.SettingMode
        Get
            Return m_settingMode
        End Get
        Set(ByVal value As RCD_BannerPrintingWizard.SettingMode)
            m_settingMode = value
            ' The setting control may report a different size in the new mode, so the preview is
            ' rebuilt from it just after.
            m_settingControl.SettingMode = value
            Me.PV_Paper.Location = PV_Paper_Location
            Me.CurrentPaperSize = m_settingControl.CurrentPaperSize
            ' A hanging scroll shows its roll under the sheet (IMG_PRoll); any other mode shows it
            ' on the right (IMG_LRoll).
            If RCD_BannerPrintingWizard.SettingMode.HangingScroll = value Then
                Me.IMG_PRoll.Visible = True
                Me.IMG_LRoll.Visible = False
            Else
                Me.IMG_PRoll.Visible = False
                Me.IMG_LRoll.Visible = True
            End If
            PV_Paper.Visible = True
        End Set
    End Property

    ''' <summary>
    ''' Applies the sheet. The driver gets it (roll width by length) as its destination paper, the
    ''' document's page becomes the sheet, scaled down where the host cannot hold so large a page,
    ''' landscape for a banner, and the roll width and length are kept. A length outside the
    ''' driver's user-defined paper range is refused with its message, and False is returned.
    ''' </summary>
    Public Function CommitSetting() As Boolean Implements BannerPanelBaseIF.CommitSetting
        ' The sheet in tenths of a millimetre: Width is the roll width, Height is the length
        ' checked against the driver's range.
        Dim dstSize As Size = m_settingControl.PaperSizeMm10
        Dim minLength As Integer = m_common.SDKSetting.DrvUDPMinSize.Height
        Dim maxLength As Integer = m_common.SDKSetting.DrvUDPMaxSize.Height
        If dstSize.Height < minLength Then
            Dim exTooSmall As New ExceptionInPaperTooSmall(minLength)
            exTooSmall.ShowErrMsgBox()
            Return False
        ElseIf dstSize.Height > maxLength Then
            ' Formatted as the print wizard does: whole mm, and inches truncated to two decimals.
            MsgBox(String.Format(My.Resources.Resource.ERR_CanNotPrintMaxSize, CInt(Math.Truncate(maxLength / 10)), Math.Truncate(maxLength / 2.54) / 100), MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
            Return False
        End If

        m_common.UserPaparSpaceAllocate()
        m_common.AddPaperSize(m_common.DstPaperSizeName, dstSize)
        ' dstSize is registered under the destination name before the source page size is derived
        ' from it.
        Dim srcSize As Size = m_common.CreateNewSrcPaperSize(dstSize)

        ' pageSize is the page as it lies, landscape for a banner. Word's setter takes it so;
        ' PowerPoint's takes the page upright and turns it when the slide reads as landscape, so
        ' it is given turned then.
        Dim isBanner As Boolean = (RCD_BannerPrintingWizard.SettingMode.Banner = SettingMode)
        m_common.Orientation = IIf(isBanner, ORIENTATION.LANDSCAPE, ORIENTATION.PORTRAIT)
        ' For example, a srcSize of 600x3000 becomes a banner page of 3000x600, and PowerPoint
        ' turns it back to 600x3000.
        Dim pageSize As Size = IIf(isBanner, New Size(srcSize.Height, srcSize.Width), srcSize)
        If m_common.AppliType = APPLI_TYPE.APPLI_POWERPOINT AndAlso m_common.Orientation = ORIENTATION.LANDSCAPE Then
            pageSize = New Size(pageSize.Height, pageSize.Width)
        End If
        ' The page is stored under the orientation just chosen, so a later reader of SrcPaperSize
        ' must use the same orientation.
        m_common.SrcPaperSize(m_common.Orientation) = pageSize

        ' The length has passed the driver range check above; only then are the roll width and
        ' length stored and the UI settings committed.
        m_common.SDKSetting.PS_RollWidthMm10 = CUInt(dstSize.Width)
        m_common.UISettings.BannerPaperLength = dstSize.Height
        m_common.UISettings.Commit()
        Return True
    End Function

    Public Sub GoPrev() Implements BannerPanelBaseIF.GoPrev
        ' Going back hands control to the wizard's selection step without committing anything.
        m_logicalParent.GoSelection()
    End Sub

    Public Shadows Property Visible() As Boolean Implements BannerPanelBaseIF.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
            ' Showing the panel puts focus on the setting control's page width box; hiding it
            ' moves no focus.
            If value Then m_settingControl.RCCB_PageWidth.Focus()
        End Set
    End Property

    Public Property CurrentPaperSize() As System.Drawing.Size
        Get
            Return m_settingControl.CurrentPaperSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            ' Room left for the sheet: the area's height less its vertical padding and the roll
            ' image drawn under a hanging scroll.
            Dim dsp_height As Integer = PV_Area.Height - PV_Area.Padding.Vertical - IMG_PRoll.Height
            ' The scale always fits value.Height into that room. For example, 600x3000 with 300
            ' pixels gives mag 0.1, so a hanging scroll shows 60x300 and any other mode shows
            ' 300x60.
            Dim mag As Double = dsp_height / value.Height
            Dim UnitInfoFormat As String = m_common.RegionalUnitFmt & " " & m_common.RegionalUnit 'フォーマット文字列生成
            If RCD_BannerPrintingWizard.SettingMode.HangingScroll = SettingMode Then
                PV_Paper.Size = New Size(CInt(value.Width * mag), CInt(value.Height * mag))
                ' value is in regional units times RegionalTruncPos, so dividing gives the figure
                ' shown in the regional unit.
                LABEL_WidthInfo.Text = String.Format(UnitInfoFormat, value.Width / m_common.RegionalTruncPos)
                LABEL_HeightInfo.Text = String.Format(UnitInfoFormat, value.Height / m_common.RegionalTruncPos)
            Else
                ' In other modes the sheet lies turned, so the on-screen width is the length and
                ' the labels swap too.
                PV_Paper.Size = New Size(CInt(value.Height * mag), CInt(value.Width * mag))
                LABEL_WidthInfo.Text = String.Format(UnitInfoFormat, value.Height / m_common.RegionalTruncPos)
                LABEL_HeightInfo.Text = String.Format(UnitInfoFormat, value.Width / m_common.RegionalTruncPos)
            End If
            ' Setting Location here, once the size is set, raises LocationChanged, which moves the
            ' roll images and the labels after the sheet.
            PV_Paper.Location = PV_Paper_Location

            ' Ten millimetres in the same scaled units as value, so multiplying by mag gives
            ' pixels.
            Dim marginSpace As Double = m_common.Mm2Regional(10) * m_common.RegionalTruncPos
            ' Rounding up and adding one pixel keeps the margin at least one pixel even when mag
            ' is very small. For example, a marginSpace of 100 at mag 0.5 gives a padding of 51.
            PV_Paper.Padding = New Padding(CInt(Math.Ceiling(marginSpace * mag)) + 1)
        End Set
    End Property

    Public ReadOnly Property PV_Paper_Location() As System.Drawing.Point
        Get
            ' Centers the sheet in PV_Area and then shifts it by half the roll image, so sheet and
            ' roll together sit centered. For example, an area 400 wide, a sheet 300 wide and a
            ' right cap 20 wide give x = 50 - 10 = 40.
            Dim DspPaperLocation_x As Integer = CInt((PV_Area.Width - PV_Paper.Width) / 2)
            Dim DspPaperLocation_y As Integer = CInt((PV_Area.Height - PV_Paper.Height) / 2)
            If RCD_BannerPrintingWizard.SettingMode.HangingScroll = SettingMode Then
                DspPaperLocation_x -= CInt(IMG_PRollRight.Width / 2)
                DspPaperLocation_y -= CInt(IMG_PRoll.Height / 2)
                ' The clamp keeps the sheet from rising above the area's top padding when it is
                ' taller than the room.
                If DspPaperLocation_y < PV_Area.Padding.Top Then DspPaperLocation_y = PV_Area.Padding.Top
            Else
                DspPaperLocation_y -= CInt(IMG_LRollBottom.Height / 2)
                DspPaperLocation_x -= CInt(IMG_LRoll.Width / 2)
                If DspPaperLocation_x < PV_Area.Padding.Left Then DspPaperLocation_x = PV_Area.Padding.Left
            End If
            Return New Point(DspPaperLocation_x, DspPaperLocation_y)
        End Get
    End Property

    Private Sub PV_Paper_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PV_Paper.LocationChanged
        IMG_PRoll.Location = PRollLocation
        IMG_LRoll.Location = LRollLocation
        LABEL_HeightInfo.Location = LABEL_HeightInfo_location
        LABEL_WidthInfo.Location = LABEL_WidthInfo_Location
    End Sub

    Private ReadOnly Property LABEL_WidthInfo_Location() As Point
        Get
            ' Centered above the sheet with a 2-pixel gap; X and Y never go below 5, so the label
            ' stays inside the panel.
            Dim RetPoint As New Point(CInt(PV_Paper.Left + (PV_Paper.Width / 2) - (LABEL_WidthInfo.Width / 2)), PV_Paper.Top - LABEL_WidthInfo.Height - 2)
            If RetPoint.X < 5 Then RetPoint.X = 5
            If RetPoint.Y < 5 Then RetPoint.Y = 5
            Return RetPoint
        End Get
    End Property

    Private ReadOnly Property LABEL_HeightInfo_location() As Point
        Get
            ' Left of the sheet with a 2-pixel gap and vertically centered, clamped the same way.
            Dim RetPoint As New Point(PV_Paper.Left - LABEL_HeightInfo.Width - 2, CInt(PV_Paper.Top + (PV_Paper.Height / 2) - LABEL_HeightInfo.Height / 2))
            If RetPoint.X < 5 Then RetPoint.X = 5
            If RetPoint.Y < 5 Then RetPoint.Y = 5
            Return RetPoint
        End Get
    End Property


    Private Sub LABEL_HeightInfo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LABEL_HeightInfo.SizeChanged
        ' A new text that resizes the label recenters it against the sheet.
        LABEL_HeightInfo.Location = LABEL_HeightInfo_location
    End Sub

    Private Sub LABEL_WidthInfo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LABEL_WidthInfo.SizeChanged
        LABEL_WidthInfo.Location = LABEL_WidthInfo_Location
    End Sub

    Private Sub PV_Paper_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PV_Paper.SizeChanged
        IMG_PRoll.Width = PRollWidth
        IMG_LRoll.Height = LRollHeight
        PV_R.Location = PV_R_Location
        PV_R.Size = PV_R_Size
        ' The frame is redrawn at the new size by the Paint handler.
        PV_Paper.Invalidate()
    End Sub
    Private Sub PV_Paper_PaddingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PV_Paper.PaddingChanged
        PV_R.Location = PV_R_Location
        PV_R.Size = PV_R_Size
    End Sub


    Private Sub PV_Paper_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PV_Paper.Paint
        Dim paper As Panel = DirectCast(sender, Panel)
        Dim framePen As New Pen(Color.FromArgb(255, 144, 144, 144)) '描画する枠
        Dim frameRect As Rectangle = paper.ClientRectangle
        ' DrawRectangle covers Width+1 by Height+1 pixels, so shrinking by one keeps the right and
        ' bottom edges visible.
        frameRect.Width -= 1
        frameRect.Height -= 1
        ' The frame from the previous paint is painted over in white first, so a frame left from
        ' the sheet's old size does not remain.
        e.Graphics.DrawRectangle(Pens.White, prevRect)
        e.Graphics.DrawRectangle(framePen, frameRect)
        framePen.Dispose()
        prevRect = frameRect
    End Sub


#Region " 背景描画 "
    Public ReadOnly Property PRollLocation() As System.Drawing.Point
        Get
            ' The roll starts on the sheet's last pixel row, so the two overlap by one pixel.
            Return New Point(PV_Paper.Left, PV_Paper.Top + PV_Paper.Height - 1)
        End Get
    End Property
    Public ReadOnly Property PRollWidth() As Integer
        Get
            ' The roll reaches past the sheet by its right cap, less the one overlapping pixel.
            ' For example, a 300-wide sheet and a 20-wide cap give 319.
            Return PV_Paper.Width + IMG_PRollRight.Width - 1
        End Get
    End Property
    Public ReadOnly Property PRollMidWidth() As Integer
        Get
            ' The middle piece fills the space between the two caps; with a 15-wide left cap and a
            ' 319-wide roll that is 284.
            Return IMG_PRoll.Width - IMG_PRollLeft.Width - IMG_PRollRight.Width
        End Get
    End Property
    Public ReadOnly Property LRollLocation() As System.Drawing.Point
        Get
            Return New Point(PV_Paper.Left + PV_Paper.Width - 1, PV_Paper.Top)
        End Get
    End Property
    Public ReadOnly Property LRollHeight() As Integer
        Get
            Return PV_Paper.Height + IMG_LRollBottom.Height - 1
        End Get
    End Property
    Public ReadOnly Property LRollMidHeight() As Integer
        Get
            Return IMG_LRoll.Height - IMG_LRollTop.Height - IMG_LRollBottom.Height
        End Get
    End Property

    Private Sub IMG_PRoll_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_PRoll.SizeChanged
        Me.IMG_PRollMid.Width = PRollMidWidth
        ' Stretching the middle piece and pinning the right cap to the edge lets the roll image
        ' grow with the sheet.
        Me.IMG_PRollRight.Left = IMG_PRoll.Width - Me.IMG_PRollRight.Width
    End Sub

    Private Sub IMG_LRoll_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_LRoll.SizeChanged
        ' The vertical roll works the same way, pinning its bottom cap to the roll's bottom edge.
        Me.IMG_LRollMid.Height = LRollMidHeight
        Me.IMG_LRollBottom.Top = IMG_LRoll.Height - IMG_LRollBottom.Height
    End Sub

#End Region

#Region " PV_R "
    Public ReadOnly Property PV_R_Location() As System.Drawing.Point
        Get
            ' PV_R sits inside the sheet's padding, which the CurrentPaperSize setter derives from
            ' a 10 mm margin.
            Return New Point(PV_Paper.Padding.Left, PV_Paper.Padding.Top)
        End Get
    End Property

    Public ReadOnly Property PV_R_Size() As System.Drawing.Size
        Get
            ' For example, a 300x200 sheet with padding 11 gives a 278x178 inner panel.
            Return New Size(PV_Paper.Width - (PV_Paper.Padding.Left + PV_Paper.Padding.Right), PV_Paper.Height - (PV_Paper.Padding.Top + PV_Paper.Padding.Bottom))
        End Get
    End Property

    Public ReadOnly Property PV_R_ImageIndex() As Integer
        Get
            ' Both sides must pass a threshold: a 120x80 sheet fails 100 on height and gets index
            ' 1, and anything with a side of 50 or less gets 2.
            If PV_Paper.Height > 100 And PV_Paper.Width > 100 Then
                Return 0
            ElseIf PV_Paper.Height > 50 And PV_Paper.Width > 50 Then
                Return 1
            Else
                Return 2
            End If
        End Get
    End Property

    Private Sub PV_R_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PV_R.SizeChanged
        ' Each resize of PV_R picks its image again from the sheet's current size.
        PV_R.ImageIndex = PV_R_ImageIndex
    End Sub
#End Region

End Class
