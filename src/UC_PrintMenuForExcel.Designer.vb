<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
 Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Class UC_PrintMenuForExcel
    Inherits PrintMenuBase

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_PrintMenuForExcel))
        Me.RCST_PrintMenuButtonInfoLabel = New System.Windows.Forms.Label
        Me.RCST_SelectPrint = New System.Windows.Forms.Label
        Me.RCST_AllPrint = New System.Windows.Forms.Label
        Me.RCBTN_SelectPrint = New System.Windows.Forms.Button
        Me.IL_RCBTN_SelectPrint = New System.Windows.Forms.ImageList(Me.components)
        Me.RCBTN_AllPrint = New System.Windows.Forms.Button
        Me.IL_RCBTN_AllPrint = New System.Windows.Forms.ImageList(Me.components)
        Me.RCST_GetPaperSizeInfomation = New System.Windows.Forms.Label
        Me.SuspendLayout()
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
        'RCST_SelectPrint
        '
        Me.RCST_SelectPrint.AccessibleDescription = Nothing
        Me.RCST_SelectPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_SelectPrint, "RCST_SelectPrint")
        Me.RCST_SelectPrint.Name = "RCST_SelectPrint"
        '
        'RCST_AllPrint
        '
        Me.RCST_AllPrint.AccessibleDescription = Nothing
        Me.RCST_AllPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_AllPrint, "RCST_AllPrint")
        Me.RCST_AllPrint.Name = "RCST_AllPrint"
        '
        'RCBTN_SelectPrint
        '
        Me.RCBTN_SelectPrint.AccessibleDescription = Nothing
        Me.RCBTN_SelectPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_SelectPrint, "RCBTN_SelectPrint")
        Me.RCBTN_SelectPrint.BackgroundImage = Nothing
        Me.RCBTN_SelectPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCBTN_SelectPrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCBTN_SelectPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCBTN_SelectPrint.Font = Nothing
        Me.RCBTN_SelectPrint.ImageList = Me.IL_RCBTN_SelectPrint
        Me.RCBTN_SelectPrint.Name = "RCBTN_SelectPrint"
        Me.RCBTN_SelectPrint.UseVisualStyleBackColor = True
        '
        'IL_RCBTN_SelectPrint
        '
        Me.IL_RCBTN_SelectPrint.ImageStream = CType(resources.GetObject("IL_RCBTN_SelectPrint.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_RCBTN_SelectPrint.TransparentColor = System.Drawing.Color.Magenta
        Me.IL_RCBTN_SelectPrint.Images.SetKeyName(0, "prt_btn_exl_select-e.png")
        Me.IL_RCBTN_SelectPrint.Images.SetKeyName(1, "prt_btn_exl_select-e.png")
        Me.IL_RCBTN_SelectPrint.Images.SetKeyName(2, "prt_btn_exl_Select-c.png")
        Me.IL_RCBTN_SelectPrint.Images.SetKeyName(3, "prt_btn_exl_select-d.png")
        '
        'RCBTN_AllPrint
        '
        Me.RCBTN_AllPrint.AccessibleDescription = Nothing
        Me.RCBTN_AllPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_AllPrint, "RCBTN_AllPrint")
        Me.RCBTN_AllPrint.BackgroundImage = Nothing
        Me.RCBTN_AllPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCBTN_AllPrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCBTN_AllPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCBTN_AllPrint.Font = Nothing
        Me.RCBTN_AllPrint.ImageList = Me.IL_RCBTN_AllPrint
        Me.RCBTN_AllPrint.Name = "RCBTN_AllPrint"
        Me.RCBTN_AllPrint.UseVisualStyleBackColor = True
        '
        'IL_RCBTN_AllPrint
        '
        Me.IL_RCBTN_AllPrint.ImageStream = CType(resources.GetObject("IL_RCBTN_AllPrint.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_RCBTN_AllPrint.TransparentColor = System.Drawing.Color.Magenta
        Me.IL_RCBTN_AllPrint.Images.SetKeyName(0, "prt_btn_exl_all-e.png")
        Me.IL_RCBTN_AllPrint.Images.SetKeyName(1, "prt_btn_exl_all-e.png")
        Me.IL_RCBTN_AllPrint.Images.SetKeyName(2, "prt_btn_exl_All-c.png")
        Me.IL_RCBTN_AllPrint.Images.SetKeyName(3, "prt_btn_exl_All-d.png")
        '
        'RCST_GetPaperSizeInfomation
        '
        Me.RCST_GetPaperSizeInfomation.AccessibleDescription = Nothing
        Me.RCST_GetPaperSizeInfomation.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_GetPaperSizeInfomation, "RCST_GetPaperSizeInfomation")
        Me.RCST_GetPaperSizeInfomation.Name = "RCST_GetPaperSizeInfomation"
        '
        'UC_PrintMenuForExcel
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.RCST_GetPaperSizeInfomation)
        Me.Controls.Add(Me.RCST_SelectPrint)
        Me.Controls.Add(Me.RCST_AllPrint)
        Me.Controls.Add(Me.RCBTN_SelectPrint)
        Me.Controls.Add(Me.RCBTN_AllPrint)
        Me.Controls.Add(Me.RCST_PrintMenuButtonInfoLabel)
        Me.Name = "UC_PrintMenuForExcel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RCST_PrintMenuButtonInfoLabel As System.Windows.Forms.Label
    Friend WithEvents RCST_SelectPrint As System.Windows.Forms.Label
    Friend WithEvents RCST_AllPrint As System.Windows.Forms.Label
    Friend WithEvents RCBTN_SelectPrint As System.Windows.Forms.Button
    Friend WithEvents RCBTN_AllPrint As System.Windows.Forms.Button
    Friend WithEvents RCST_GetPaperSizeInfomation As System.Windows.Forms.Label
    Friend WithEvents IL_RCBTN_AllPrint As System.Windows.Forms.ImageList
    Friend WithEvents IL_RCBTN_SelectPrint As System.Windows.Forms.ImageList
End Class
