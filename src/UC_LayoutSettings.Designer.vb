<Global.System.Runtime.InteropServices.ComVisible(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_LayoutSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_LayoutSettings))
        Me.RCP_RollWidth = New System.Windows.Forms.Panel
        Me.RCST_Line3 = New System.Windows.Forms.Label
        Me.RCCMB_RollWidth = New System.Windows.Forms.ComboBox
        Me.RCST_RollWidthTitle = New System.Windows.Forms.Label
        Me.RCP_Layout = New System.Windows.Forms.Panel
        Me.RCST_Line5 = New System.Windows.Forms.Label
        Me.RCLV_Layout = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.NupList = New System.Windows.Forms.ImageList(Me.components)
        Me.RCST_LayoutTitle = New System.Windows.Forms.Label
        Me.RCP_ImageSize = New System.Windows.Forms.Panel
        Me.RCPL_PlusSize = New OfficeToolbar.PushableLabel
        Me.PlusSizeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.RCPL_MinusSize = New OfficeToolbar.PushableLabel
        Me.MinusSizeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.RCTB_ImageSize = New OfficeToolbar.RevTrackBar
        Me.RCUD_ImageSize = New System.Windows.Forms.NumericUpDown
        Me.RCST_ImageSizeUnit = New System.Windows.Forms.Label
        Me.RCST_ImageSizeTitle = New System.Windows.Forms.Label
        Me.NupListLand = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageSize_ValueChangedTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RCP_RollWidth.SuspendLayout()
        Me.RCP_Layout.SuspendLayout()
        Me.RCP_ImageSize.SuspendLayout()
        CType(Me.RCTB_ImageSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCUD_ImageSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RCP_RollWidth
        '
        Me.RCP_RollWidth.Controls.Add(Me.RCST_Line3)
        Me.RCP_RollWidth.Controls.Add(Me.RCCMB_RollWidth)
        Me.RCP_RollWidth.Controls.Add(Me.RCST_RollWidthTitle)
        resources.ApplyResources(Me.RCP_RollWidth, "RCP_RollWidth")
        Me.RCP_RollWidth.Name = "RCP_RollWidth"
        '
        'RCST_Line3
        '
        Me.RCST_Line3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.RCST_Line3, "RCST_Line3")
        Me.RCST_Line3.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_Line3.Name = "RCST_Line3"
        '
        'RCCMB_RollWidth
        '
        Me.RCCMB_RollWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.RCCMB_RollWidth, "RCCMB_RollWidth")
        Me.RCCMB_RollWidth.FormattingEnabled = True
        Me.RCCMB_RollWidth.Name = "RCCMB_RollWidth"
        '
        'RCST_RollWidthTitle
        '
        resources.ApplyResources(Me.RCST_RollWidthTitle, "RCST_RollWidthTitle")
        Me.RCST_RollWidthTitle.Name = "RCST_RollWidthTitle"
        '
        'RCP_Layout
        '
        Me.RCP_Layout.Controls.Add(Me.RCST_Line5)
        Me.RCP_Layout.Controls.Add(Me.RCLV_Layout)
        Me.RCP_Layout.Controls.Add(Me.RCST_LayoutTitle)
        resources.ApplyResources(Me.RCP_Layout, "RCP_Layout")
        Me.RCP_Layout.Name = "RCP_Layout"
        '
        'RCST_Line5
        '
        Me.RCST_Line5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.RCST_Line5, "RCST_Line5")
        Me.RCST_Line5.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_Line5.Name = "RCST_Line5"
        '
        'RCLV_Layout
        '
        resources.ApplyResources(Me.RCLV_Layout, "RCLV_Layout")
        Me.RCLV_Layout.AutoArrange = False
        Me.RCLV_Layout.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.RCLV_Layout.HideSelection = False
        Me.RCLV_Layout.Items.AddRange(New System.Windows.Forms.ListViewItem() {CType(resources.GetObject("RCLV_Layout.Items"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items1"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items2"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items3"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items4"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items5"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items6"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items7"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items8"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items9"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("RCLV_Layout.Items10"), System.Windows.Forms.ListViewItem)})
        Me.RCLV_Layout.LargeImageList = Me.NupList
        Me.RCLV_Layout.MultiSelect = False
        Me.RCLV_Layout.Name = "RCLV_Layout"
        Me.RCLV_Layout.OwnerDraw = True
        Me.RCLV_Layout.SmallImageList = Me.NupList
        Me.RCLV_Layout.TileSize = New System.Drawing.Size(1, 1)
        Me.RCLV_Layout.UseCompatibleStateImageBehavior = False
        Me.RCLV_Layout.View = System.Windows.Forms.View.List
        '
        'NupList
        '
        Me.NupList.ImageStream = CType(resources.GetObject("NupList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.NupList.TransparentColor = System.Drawing.Color.Magenta
        Me.NupList.Images.SetKeyName(0, "lay_2up_e.png")
        Me.NupList.Images.SetKeyName(1, "lay_4up_e_lt_b_e.png")
        Me.NupList.Images.SetKeyName(2, "lay_4up_e_lt_r_e.png")
        Me.NupList.Images.SetKeyName(3, "lay_6up_e_rt_l_e.png")
        Me.NupList.Images.SetKeyName(4, "lay_6up_e_rt_b_e.png")
        Me.NupList.Images.SetKeyName(5, "lay_8up_e_rt_l_e.png")
        Me.NupList.Images.SetKeyName(6, "lay_8up_e_rt_b_e.png")
        Me.NupList.Images.SetKeyName(7, "lay_9up_e_lt_b_e.png")
        Me.NupList.Images.SetKeyName(8, "lay_9up_e_lt_r_e.png")
        Me.NupList.Images.SetKeyName(9, "lay_16up_e_lt_b_e.png")
        Me.NupList.Images.SetKeyName(10, "lay_16up_e_lt_r_e.png")
        '
        'RCST_LayoutTitle
        '
        resources.ApplyResources(Me.RCST_LayoutTitle, "RCST_LayoutTitle")
        Me.RCST_LayoutTitle.Name = "RCST_LayoutTitle"
        '
        'RCP_ImageSize
        '
        Me.RCP_ImageSize.Controls.Add(Me.RCPL_PlusSize)
        Me.RCP_ImageSize.Controls.Add(Me.RCPL_MinusSize)
        Me.RCP_ImageSize.Controls.Add(Me.RCTB_ImageSize)
        Me.RCP_ImageSize.Controls.Add(Me.RCUD_ImageSize)
        Me.RCP_ImageSize.Controls.Add(Me.RCST_ImageSizeUnit)
        Me.RCP_ImageSize.Controls.Add(Me.RCST_ImageSizeTitle)
        resources.ApplyResources(Me.RCP_ImageSize, "RCP_ImageSize")
        Me.RCP_ImageSize.Name = "RCP_ImageSize"
        '
        'RCPL_PlusSize
        '
        resources.ApplyResources(Me.RCPL_PlusSize, "RCPL_PlusSize")
        Me.RCPL_PlusSize.ImageList = Me.PlusSizeImages
        Me.RCPL_PlusSize.MouseDownColor = System.Drawing.Color.Gold
        Me.RCPL_PlusSize.MouseOverColor = System.Drawing.Color.LemonChiffon
        Me.RCPL_PlusSize.Name = "RCPL_PlusSize"
        Me.RCPL_PlusSize.NormalColor = System.Drawing.SystemColors.Control
        '
        'PlusSizeImages
        '
        Me.PlusSizeImages.ImageStream = CType(resources.GetObject("PlusSizeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.PlusSizeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.PlusSizeImages.Images.SetKeyName(0, "prt_btn_bigger_e.png")
        Me.PlusSizeImages.Images.SetKeyName(1, "prt_btn_bigger_e.png")
        Me.PlusSizeImages.Images.SetKeyName(2, "prt_btn_bigger_c.png")
        Me.PlusSizeImages.Images.SetKeyName(3, "prt_btn_bigger_d.png")
        '
        'RCPL_MinusSize
        '
        resources.ApplyResources(Me.RCPL_MinusSize, "RCPL_MinusSize")
        Me.RCPL_MinusSize.ImageList = Me.MinusSizeImages
        Me.RCPL_MinusSize.MouseDownColor = System.Drawing.Color.Gold
        Me.RCPL_MinusSize.MouseOverColor = System.Drawing.Color.LemonChiffon
        Me.RCPL_MinusSize.Name = "RCPL_MinusSize"
        Me.RCPL_MinusSize.NormalColor = System.Drawing.SystemColors.Control
        '
        'MinusSizeImages
        '
        Me.MinusSizeImages.ImageStream = CType(resources.GetObject("MinusSizeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MinusSizeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.MinusSizeImages.Images.SetKeyName(0, "prt_btn_smaller_e.png")
        Me.MinusSizeImages.Images.SetKeyName(1, "prt_btn_smaller_e.png")
        Me.MinusSizeImages.Images.SetKeyName(2, "prt_btn_smaller_c.png")
        Me.MinusSizeImages.Images.SetKeyName(3, "prt_btn_smaller_d.png")
        '
        'RCTB_ImageSize
        '
        resources.ApplyResources(Me.RCTB_ImageSize, "RCTB_ImageSize")
        Me.RCTB_ImageSize.Maximum = 100
        Me.RCTB_ImageSize.Minimum = 5
        Me.RCTB_ImageSize.Name = "RCTB_ImageSize"
        Me.RCTB_ImageSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.RCTB_ImageSize.Value = 100
        '
        'RCUD_ImageSize
        '
        resources.ApplyResources(Me.RCUD_ImageSize, "RCUD_ImageSize")
        Me.RCUD_ImageSize.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.RCUD_ImageSize.Name = "RCUD_ImageSize"
        Me.RCUD_ImageSize.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'RCST_ImageSizeUnit
        '
        resources.ApplyResources(Me.RCST_ImageSizeUnit, "RCST_ImageSizeUnit")
        Me.RCST_ImageSizeUnit.Name = "RCST_ImageSizeUnit"
        '
        'RCST_ImageSizeTitle
        '
        resources.ApplyResources(Me.RCST_ImageSizeTitle, "RCST_ImageSizeTitle")
        Me.RCST_ImageSizeTitle.Name = "RCST_ImageSizeTitle"
        '
        'NupListLand
        '
        Me.NupListLand.ImageStream = CType(resources.GetObject("NupListLand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.NupListLand.TransparentColor = System.Drawing.Color.Magenta
        Me.NupListLand.Images.SetKeyName(0, "lay_2up_e.png")
        Me.NupListLand.Images.SetKeyName(1, "lay_4up_e_rt_l_e.png")
        Me.NupListLand.Images.SetKeyName(2, "lay_4up_e_rt_b_e.png")
        Me.NupListLand.Images.SetKeyName(3, "lay_6up_e_lt_b_e.png")
        Me.NupListLand.Images.SetKeyName(4, "lay_6up_e_lt_r_e.png")
        Me.NupListLand.Images.SetKeyName(5, "lay_8up_e_lt_b_e.png")
        Me.NupListLand.Images.SetKeyName(6, "lay_8up_e_lt_r_e.png")
        Me.NupListLand.Images.SetKeyName(7, "lay_9up_e_rt_l_e.png")
        Me.NupListLand.Images.SetKeyName(8, "lay_9up_e_rt_b_e.png")
        Me.NupListLand.Images.SetKeyName(9, "lay_16up_e_rt_l_e.png")
        Me.NupListLand.Images.SetKeyName(10, "lay_16up_e_rt_b_e.png")
        '
        'ImageSize_ValueChangedTimer
        '
        Me.ImageSize_ValueChangedTimer.Interval = 10
        '
        'UC_LayoutSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.RCP_Layout)
        Me.Controls.Add(Me.RCP_RollWidth)
        Me.Controls.Add(Me.RCP_ImageSize)
        Me.Name = "UC_LayoutSettings"
        Me.RCP_RollWidth.ResumeLayout(False)
        Me.RCP_RollWidth.PerformLayout()
        Me.RCP_Layout.ResumeLayout(False)
        Me.RCP_Layout.PerformLayout()
        Me.RCP_ImageSize.ResumeLayout(False)
        Me.RCP_ImageSize.PerformLayout()
        CType(Me.RCTB_ImageSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCUD_ImageSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RCP_RollWidth As System.Windows.Forms.Panel
    Friend WithEvents RCST_Line3 As System.Windows.Forms.Label
    Friend WithEvents RCCMB_RollWidth As System.Windows.Forms.ComboBox
    Friend WithEvents RCST_RollWidthTitle As System.Windows.Forms.Label
    Friend WithEvents RCP_Layout As System.Windows.Forms.Panel
    Friend WithEvents RCST_Line5 As System.Windows.Forms.Label
    Friend WithEvents RCLV_Layout As System.Windows.Forms.ListView
    Friend WithEvents RCST_LayoutTitle As System.Windows.Forms.Label
    Friend WithEvents RCP_ImageSize As System.Windows.Forms.Panel
    Friend WithEvents RCST_ImageSizeUnit As System.Windows.Forms.Label
    Friend WithEvents RCST_ImageSizeTitle As System.Windows.Forms.Label
    Friend WithEvents NupList As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PlusSizeImages As System.Windows.Forms.ImageList
    Friend WithEvents MinusSizeImages As System.Windows.Forms.ImageList
    Friend WithEvents NupListLand As System.Windows.Forms.ImageList
    Friend WithEvents RCUD_ImageSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents RCTB_ImageSize As RevTrackBar
    Friend WithEvents RCPL_PlusSize As PushableLabel
    Friend WithEvents RCPL_MinusSize As PushableLabel
    Friend WithEvents ImageSize_ValueChangedTimer As System.Windows.Forms.Timer

End Class
