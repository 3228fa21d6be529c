<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_PrintMenu
    Inherits OfficeToolbar.PrintMenuBase

    'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_PrintMenu))
        Me.RCST_PresetPrint = New System.Windows.Forms.Label
        Me.RCST_FullBleed = New System.Windows.Forms.Label
        Me.RCST_PrintMenuButtonInfoLabel = New System.Windows.Forms.Label
        Me.RCST_LayoutPrint = New System.Windows.Forms.Label
        Me.RCST_LargePrint = New System.Windows.Forms.Label
        Me.RCBTN_PresetPrint = New System.Windows.Forms.Button
        Me.IL_RCBTN_PresetPrint = New System.Windows.Forms.ImageList(Me.components)
        Me.RCBTN_LayoutPrint = New System.Windows.Forms.Button
        Me.IL_RCBTN_LayoutPrint = New System.Windows.Forms.ImageList(Me.components)
        Me.RCBTN_FullBleed = New System.Windows.Forms.Button
        Me.IL_RCBTN_FullBleed = New System.Windows.Forms.ImageList(Me.components)
        Me.RCBTN_LargePrint = New System.Windows.Forms.Button
        Me.IL_RCBTN_LargePrint = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'RCST_PresetPrint
        '
        Me.RCST_PresetPrint.AccessibleDescription = Nothing
        Me.RCST_PresetPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PresetPrint, "RCST_PresetPrint")
        Me.RCST_PresetPrint.Name = "RCST_PresetPrint"
        '
        'RCST_FullBleed
        '
        Me.RCST_FullBleed.AccessibleDescription = Nothing
        Me.RCST_FullBleed.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_FullBleed, "RCST_FullBleed")
        Me.RCST_FullBleed.Name = "RCST_FullBleed"
        '
        'RCST_PrintMenuButtonInfoLabel
        '
        Me.RCST_PrintMenuButtonInfoLabel.AccessibleDescription = Nothing
        Me.RCST_PrintMenuButtonInfoLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrintMenuButtonInfoLabel, "RCST_PrintMenuButtonInfoLabel")
        Me.RCST_PrintMenuButtonInfoLabel.BackColor = System.Drawing.Color.White
        Me.RCST_PrintMenuButtonInfoLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_PrintMenuButtonInfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RCST_PrintMenuButtonInfoLabel.Name = "RCST_PrintMenuButtonInfoLabel"
        '
        'RCST_LayoutPrint
        '
        Me.RCST_LayoutPrint.AccessibleDescription = Nothing
        Me.RCST_LayoutPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_LayoutPrint, "RCST_LayoutPrint")
        Me.RCST_LayoutPrint.Name = "RCST_LayoutPrint"
        '
        'RCST_LargePrint
        '
        Me.RCST_LargePrint.AccessibleDescription = Nothing
        Me.RCST_LargePrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_LargePrint, "RCST_LargePrint")
        Me.RCST_LargePrint.Name = "RCST_LargePrint"
        '
        'RCBTN_PresetPrint
        '
        Me.RCBTN_PresetPrint.AccessibleDescription = Nothing
        Me.RCBTN_PresetPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_PresetPrint, "RCBTN_PresetPrint")
        Me.RCBTN_PresetPrint.BackgroundImage = Nothing
        Me.RCBTN_PresetPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCBTN_PresetPrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCBTN_PresetPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCBTN_PresetPrint.Font = Nothing
        Me.RCBTN_PresetPrint.ImageList = Me.IL_RCBTN_PresetPrint
        Me.RCBTN_PresetPrint.Name = "RCBTN_PresetPrint"
        Me.RCBTN_PresetPrint.UseVisualStyleBackColor = True
        '
        'IL_RCBTN_PresetPrint
        '
        Me.IL_RCBTN_PresetPrint.ImageStream = CType(resources.GetObject("IL_RCBTN_PresetPrint.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_RCBTN_PresetPrint.TransparentColor = System.Drawing.Color.Magenta
        Me.IL_RCBTN_PresetPrint.Images.SetKeyName(0, "prt_btn_fav_e.png")
        Me.IL_RCBTN_PresetPrint.Images.SetKeyName(1, "prt_btn_fav_e.png")
        Me.IL_RCBTN_PresetPrint.Images.SetKeyName(2, "prt_btn_fav_c.png")
        Me.IL_RCBTN_PresetPrint.Images.SetKeyName(3, "prt_btn_fav_d.png")
        '
        'RCBTN_LayoutPrint
        '
        Me.RCBTN_LayoutPrint.AccessibleDescription = Nothing
        Me.RCBTN_LayoutPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_LayoutPrint, "RCBTN_LayoutPrint")
        Me.RCBTN_LayoutPrint.BackgroundImage = Nothing
        Me.RCBTN_LayoutPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCBTN_LayoutPrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCBTN_LayoutPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCBTN_LayoutPrint.Font = Nothing
        Me.RCBTN_LayoutPrint.ImageList = Me.IL_RCBTN_LayoutPrint
        Me.RCBTN_LayoutPrint.Name = "RCBTN_LayoutPrint"
        Me.RCBTN_LayoutPrint.UseVisualStyleBackColor = True
        '
        'IL_RCBTN_LayoutPrint
        '
        Me.IL_RCBTN_LayoutPrint.ImageStream = CType(resources.GetObject("IL_RCBTN_LayoutPrint.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_RCBTN_LayoutPrint.TransparentColor = System.Drawing.Color.Magenta
        Me.IL_RCBTN_LayoutPrint.Images.SetKeyName(0, "prt_btn_lay_e.png")
        Me.IL_RCBTN_LayoutPrint.Images.SetKeyName(1, "prt_btn_lay_e.png")
        Me.IL_RCBTN_LayoutPrint.Images.SetKeyName(2, "prt_btn_lay_c.png")
        Me.IL_RCBTN_LayoutPrint.Images.SetKeyName(3, "prt_btn_lay_d.png")
        '
        'RCBTN_FullBleed
        '
        Me.RCBTN_FullBleed.AccessibleDescription = Nothing
        Me.RCBTN_FullBleed.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_FullBleed, "RCBTN_FullBleed")
        Me.RCBTN_FullBleed.BackgroundImage = Nothing
        Me.RCBTN_FullBleed.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCBTN_FullBleed.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCBTN_FullBleed.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCBTN_FullBleed.Font = Nothing
        Me.RCBTN_FullBleed.ImageList = Me.IL_RCBTN_FullBleed
        Me.RCBTN_FullBleed.Name = "RCBTN_FullBleed"
        Me.RCBTN_FullBleed.UseVisualStyleBackColor = True
        '
        'IL_RCBTN_FullBleed
        '
        Me.IL_RCBTN_FullBleed.ImageStream = CType(resources.GetObject("IL_RCBTN_FullBleed.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_RCBTN_FullBleed.TransparentColor = System.Drawing.Color.Magenta
        Me.IL_RCBTN_FullBleed.Images.SetKeyName(0, "prt_btn_nm_e.png")
        Me.IL_RCBTN_FullBleed.Images.SetKeyName(1, "prt_btn_nm_e.png")
        Me.IL_RCBTN_FullBleed.Images.SetKeyName(2, "prt_btn_nm_c.png")
        Me.IL_RCBTN_FullBleed.Images.SetKeyName(3, "prt_btn_nm_d.png")
        '
        'RCBTN_LargePrint
        '
        Me.RCBTN_LargePrint.AccessibleDescription = Nothing
        Me.RCBTN_LargePrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_LargePrint, "RCBTN_LargePrint")
        Me.RCBTN_LargePrint.BackgroundImage = Nothing
        Me.RCBTN_LargePrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCBTN_LargePrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCBTN_LargePrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCBTN_LargePrint.Font = Nothing
        Me.RCBTN_LargePrint.ImageList = Me.IL_RCBTN_LargePrint
        Me.RCBTN_LargePrint.Name = "RCBTN_LargePrint"
        Me.RCBTN_LargePrint.UseVisualStyleBackColor = True
        '
        'IL_RCBTN_LargePrint
        '
        Me.IL_RCBTN_LargePrint.ImageStream = CType(resources.GetObject("IL_RCBTN_LargePrint.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_RCBTN_LargePrint.TransparentColor = System.Drawing.Color.Magenta
        Me.IL_RCBTN_LargePrint.Images.SetKeyName(0, "prt_btn_bigsize_e.png")
        Me.IL_RCBTN_LargePrint.Images.SetKeyName(1, "prt_btn_bigsize_e.png")
        Me.IL_RCBTN_LargePrint.Images.SetKeyName(2, "prt_btn_bigsize_c.png")
        Me.IL_RCBTN_LargePrint.Images.SetKeyName(3, "prt_btn_bigsize_d.png")
        '
        'UC_PrintMenu
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.RCST_PresetPrint)
        Me.Controls.Add(Me.RCST_FullBleed)
        Me.Controls.Add(Me.RCST_PrintMenuButtonInfoLabel)
        Me.Controls.Add(Me.RCST_LayoutPrint)
        Me.Controls.Add(Me.RCST_LargePrint)
        Me.Controls.Add(Me.RCBTN_PresetPrint)
        Me.Controls.Add(Me.RCBTN_LayoutPrint)
        Me.Controls.Add(Me.RCBTN_FullBleed)
        Me.Controls.Add(Me.RCBTN_LargePrint)
        Me.Font = Nothing
        Me.Name = "UC_PrintMenu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RCST_PresetPrint As System.Windows.Forms.Label
    Friend WithEvents RCST_FullBleed As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintMenuButtonInfoLabel As System.Windows.Forms.Label
    Friend WithEvents RCST_LayoutPrint As System.Windows.Forms.Label
    Friend WithEvents RCST_LargePrint As System.Windows.Forms.Label
    Friend WithEvents RCBTN_PresetPrint As System.Windows.Forms.Button
    Friend WithEvents RCBTN_LayoutPrint As System.Windows.Forms.Button
    Friend WithEvents RCBTN_FullBleed As System.Windows.Forms.Button
    Friend WithEvents RCBTN_LargePrint As System.Windows.Forms.Button
    Friend WithEvents IL_RCBTN_PresetPrint As System.Windows.Forms.ImageList
    Friend WithEvents IL_RCBTN_LayoutPrint As System.Windows.Forms.ImageList
    Friend WithEvents IL_RCBTN_FullBleed As System.Windows.Forms.ImageList
    Friend WithEvents IL_RCBTN_LargePrint As System.Windows.Forms.ImageList
End Class
