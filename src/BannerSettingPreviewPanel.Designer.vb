Partial Class BannerSettingPreviewPanel
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BannerSettingPreviewPanel))
        Me.SettingControlArea = New System.Windows.Forms.Panel
        Me.PV_Area = New System.Windows.Forms.Panel
        Me.LABEL_WidthInfo = New System.Windows.Forms.Label
        Me.LABEL_HeightInfo = New System.Windows.Forms.Label
        Me.IMG_LRoll = New System.Windows.Forms.Panel
        Me.IMG_LRollBottom = New System.Windows.Forms.Panel
        Me.IMG_LRollMid = New System.Windows.Forms.Panel
        Me.IMG_LRollTop = New System.Windows.Forms.Panel
        Me.IMG_PRoll = New System.Windows.Forms.Panel
        Me.IMG_PRollRight = New System.Windows.Forms.Panel
        Me.IMG_PRollMid = New System.Windows.Forms.Panel
        Me.IMG_PRollLeft = New System.Windows.Forms.Panel
        Me.PV_Paper = New System.Windows.Forms.Panel
        Me.PV_R = New System.Windows.Forms.Label
        Me.IL_R0 = New System.Windows.Forms.ImageList(Me.components)
        Me.PV_Area.SuspendLayout()
        Me.IMG_LRoll.SuspendLayout()
        Me.IMG_PRoll.SuspendLayout()
        Me.PV_Paper.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingControlArea
        '
        Me.SettingControlArea.AccessibleDescription = Nothing
        Me.SettingControlArea.AccessibleName = Nothing
        resources.ApplyResources(Me.SettingControlArea, "SettingControlArea")
        Me.SettingControlArea.BackgroundImage = Nothing
        Me.SettingControlArea.Font = Nothing
        Me.SettingControlArea.Name = "SettingControlArea"
        '
        'PV_Area
        '
        Me.PV_Area.AccessibleDescription = Nothing
        Me.PV_Area.AccessibleName = Nothing
        resources.ApplyResources(Me.PV_Area, "PV_Area")
        Me.PV_Area.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.PV_Area.BackgroundImage = Nothing
        Me.PV_Area.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PV_Area.Controls.Add(Me.LABEL_WidthInfo)
        Me.PV_Area.Controls.Add(Me.LABEL_HeightInfo)
        Me.PV_Area.Controls.Add(Me.IMG_LRoll)
        Me.PV_Area.Controls.Add(Me.IMG_PRoll)
        Me.PV_Area.Controls.Add(Me.PV_Paper)
        Me.PV_Area.Font = Nothing
        Me.PV_Area.Name = "PV_Area"
        '
        'LABEL_WidthInfo
        '
        Me.LABEL_WidthInfo.AccessibleDescription = Nothing
        Me.LABEL_WidthInfo.AccessibleName = Nothing
        resources.ApplyResources(Me.LABEL_WidthInfo, "LABEL_WidthInfo")
        Me.LABEL_WidthInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LABEL_WidthInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LABEL_WidthInfo.Name = "LABEL_WidthInfo"
        '
        'LABEL_HeightInfo
        '
        Me.LABEL_HeightInfo.AccessibleDescription = Nothing
        Me.LABEL_HeightInfo.AccessibleName = Nothing
        resources.ApplyResources(Me.LABEL_HeightInfo, "LABEL_HeightInfo")
        Me.LABEL_HeightInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LABEL_HeightInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LABEL_HeightInfo.Name = "LABEL_HeightInfo"
        '
        'IMG_LRoll
        '
        Me.IMG_LRoll.AccessibleDescription = Nothing
        Me.IMG_LRoll.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_LRoll, "IMG_LRoll")
        Me.IMG_LRoll.BackgroundImage = Nothing
        Me.IMG_LRoll.Controls.Add(Me.IMG_LRollBottom)
        Me.IMG_LRoll.Controls.Add(Me.IMG_LRollMid)
        Me.IMG_LRoll.Controls.Add(Me.IMG_LRollTop)
        Me.IMG_LRoll.Font = Nothing
        Me.IMG_LRoll.Name = "IMG_LRoll"
        '
        'IMG_LRollBottom
        '
        Me.IMG_LRollBottom.AccessibleDescription = Nothing
        Me.IMG_LRollBottom.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_LRollBottom, "IMG_LRollBottom")
        Me.IMG_LRollBottom.BackgroundImage = My.Resources.Resource.Ro_l_Bottom
        Me.IMG_LRollBottom.Font = Nothing
        Me.IMG_LRollBottom.Name = "IMG_LRollBottom"
        '
        'IMG_LRollMid
        '
        Me.IMG_LRollMid.AccessibleDescription = Nothing
        Me.IMG_LRollMid.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_LRollMid, "IMG_LRollMid")
        Me.IMG_LRollMid.BackgroundImage = My.Resources.Resource.Ro_l_Mid
        Me.IMG_LRollMid.Font = Nothing
        Me.IMG_LRollMid.Name = "IMG_LRollMid"
        '
        'IMG_LRollTop
        '
        Me.IMG_LRollTop.AccessibleDescription = Nothing
        Me.IMG_LRollTop.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_LRollTop, "IMG_LRollTop")
        Me.IMG_LRollTop.BackgroundImage = My.Resources.Resource.Ro_l_Top
        Me.IMG_LRollTop.Font = Nothing
        Me.IMG_LRollTop.Name = "IMG_LRollTop"
        '
        'IMG_PRoll
        '
        Me.IMG_PRoll.AccessibleDescription = Nothing
        Me.IMG_PRoll.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_PRoll, "IMG_PRoll")
        Me.IMG_PRoll.BackgroundImage = Nothing
        Me.IMG_PRoll.Controls.Add(Me.IMG_PRollRight)
        Me.IMG_PRoll.Controls.Add(Me.IMG_PRollMid)
        Me.IMG_PRoll.Controls.Add(Me.IMG_PRollLeft)
        Me.IMG_PRoll.Font = Nothing
        Me.IMG_PRoll.Name = "IMG_PRoll"
        '
        'IMG_PRollRight
        '
        Me.IMG_PRollRight.AccessibleDescription = Nothing
        Me.IMG_PRollRight.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_PRollRight, "IMG_PRollRight")
        Me.IMG_PRollRight.BackgroundImage = My.Resources.Resource.Ro_p_Right
        Me.IMG_PRollRight.Font = Nothing
        Me.IMG_PRollRight.Name = "IMG_PRollRight"
        '
        'IMG_PRollMid
        '
        Me.IMG_PRollMid.AccessibleDescription = Nothing
        Me.IMG_PRollMid.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_PRollMid, "IMG_PRollMid")
        Me.IMG_PRollMid.BackgroundImage = My.Resources.Resource.Ro_p_Mid
        Me.IMG_PRollMid.Font = Nothing
        Me.IMG_PRollMid.Name = "IMG_PRollMid"
        '
        'IMG_PRollLeft
        '
        Me.IMG_PRollLeft.AccessibleDescription = Nothing
        Me.IMG_PRollLeft.AccessibleName = Nothing
        resources.ApplyResources(Me.IMG_PRollLeft, "IMG_PRollLeft")
        Me.IMG_PRollLeft.BackgroundImage = My.Resources.Resource.Ro_p_Left
        Me.IMG_PRollLeft.Font = Nothing
        Me.IMG_PRollLeft.Name = "IMG_PRollLeft"
        '
        'PV_Paper
        '
        Me.PV_Paper.AccessibleDescription = Nothing
        Me.PV_Paper.AccessibleName = Nothing
        resources.ApplyResources(Me.PV_Paper, "PV_Paper")
        Me.PV_Paper.BackColor = System.Drawing.Color.White
        Me.PV_Paper.BackgroundImage = Nothing
        Me.PV_Paper.Controls.Add(Me.PV_R)
        Me.PV_Paper.Font = Nothing
        Me.PV_Paper.Name = "PV_Paper"
        '
        'PV_R
        '
        Me.PV_R.AccessibleDescription = Nothing
        Me.PV_R.AccessibleName = Nothing
        resources.ApplyResources(Me.PV_R, "PV_R")
        Me.PV_R.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.PV_R.Font = Nothing
        Me.PV_R.ImageList = Me.IL_R0
        Me.PV_R.Name = "PV_R"
        '
        'IL_R0
        '
        Me.IL_R0.ImageStream = CType(resources.GetObject("IL_R0.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_R0.TransparentColor = System.Drawing.Color.Transparent
        Me.IL_R0.Images.SetKeyName(0, "Prt_Pv_R_0.png")
        Me.IL_R0.Images.SetKeyName(1, "Prt_Pv_R_0_m.png")
        Me.IL_R0.Images.SetKeyName(2, "Prt_Pv_R_0_s.png")
        '
        'BannerSettingPreviewPanel
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.PV_Area)
        Me.Controls.Add(Me.SettingControlArea)
        Me.DoubleBuffered = True
        Me.Font = Nothing
        Me.Name = "BannerSettingPreviewPanel"
        Me.PV_Area.ResumeLayout(False)
        Me.PV_Area.PerformLayout()
        Me.IMG_LRoll.ResumeLayout(False)
        Me.IMG_PRoll.ResumeLayout(False)
        Me.PV_Paper.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SettingControlArea As System.Windows.Forms.Panel
    Friend WithEvents PV_Area As System.Windows.Forms.Panel
    Friend WithEvents IL_R0 As System.Windows.Forms.ImageList
    Friend WithEvents PV_R As System.Windows.Forms.Label
    Friend WithEvents PV_Paper As System.Windows.Forms.Panel
    Friend WithEvents IMG_PRollLeft As System.Windows.Forms.Panel
    Friend WithEvents IMG_PRollMid As System.Windows.Forms.Panel
    Friend WithEvents IMG_PRollRight As System.Windows.Forms.Panel
    Friend WithEvents IMG_LRollBottom As System.Windows.Forms.Panel
    Friend WithEvents IMG_LRollMid As System.Windows.Forms.Panel
    Friend WithEvents IMG_LRollTop As System.Windows.Forms.Panel
    Friend WithEvents IMG_PRoll As System.Windows.Forms.Panel
    Friend WithEvents IMG_LRoll As System.Windows.Forms.Panel
    Friend WithEvents LABEL_HeightInfo As System.Windows.Forms.Label
    Friend WithEvents LABEL_WidthInfo As System.Windows.Forms.Label

End Class
