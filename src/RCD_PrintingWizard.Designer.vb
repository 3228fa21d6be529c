<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RCD_PrintingWizard
    Inherits OfficeToolbar.WizardBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RCD_PrintingWizard))
        Me.RCBTN_Cancel = New System.Windows.Forms.Button
        Me.RCBTN_Print = New System.Windows.Forms.Button
        Me.RCBTN_Next = New System.Windows.Forms.Button
        Me.RCBTN_Prev = New System.Windows.Forms.Button
        Me.RCP_OrientationLayout = New System.Windows.Forms.Panel
        Me.RCPANEL_RadioBtns = New System.Windows.Forms.Panel
        Me.RCRB_Rotate0 = New OfficeToolbar.RCFlatRadioButton
        Me.IL_Layout_P = New System.Windows.Forms.ImageList(Me.components)
        Me.RCRB_Rotate180 = New OfficeToolbar.RCFlatRadioButton
        Me.RCST_Line5 = New System.Windows.Forms.Label
        Me.RCST_OrientationLayoutTitle = New System.Windows.Forms.Label
        Me.RCST_MiddleLine = New System.Windows.Forms.Label
        Me.RCRB_Rotate270 = New OfficeToolbar.RCFlatRadioButton
        Me.RCRB_Rotate90 = New OfficeToolbar.RCFlatRadioButton
        Me.RCBTN_BINDING = New System.Windows.Forms.Button
        Me.IL_NMLayout_P = New System.Windows.Forms.ImageList(Me.components)
        Me.RCST_PrintWizardCurrentPhase = New System.Windows.Forms.Label
        Me.RCST_PrintWizardPhaseInfo = New System.Windows.Forms.Label
        Me.RCST_PrintMenuPhase = New System.Windows.Forms.Label
        Me.RCST_LayoutSettingPhase = New System.Windows.Forms.Label
        Me.RCST_PrintPagePhase = New System.Windows.Forms.Label
        Me.RCST_BottmLine = New System.Windows.Forms.Label
        Me.RCST_TopLine = New System.Windows.Forms.Label
        Me.IL_Layout_L = New System.Windows.Forms.ImageList(Me.components)
        Me.RCPV_RollCenter = New System.Windows.Forms.PictureBox
        Me.RCP_Preview = New System.Windows.Forms.Panel
        Me.RCPV_Bind_B = New System.Windows.Forms.PictureBox
        Me.RCPV_Bind_R = New System.Windows.Forms.PictureBox
        Me.RCST_OutputHeight = New System.Windows.Forms.Label
        Me.RCPV_Bind_T = New System.Windows.Forms.PictureBox
        Me.RCPV_Bind_L = New System.Windows.Forms.PictureBox
        Me.RCPV_RollRight = New System.Windows.Forms.PictureBox
        Me.RCPV_CutLine = New System.Windows.Forms.Panel
        Me.RCST_OutputWidth = New System.Windows.Forms.Label
        Me.RCPV_Image = New System.Windows.Forms.Panel
        Me.RCPV_Paper = New System.Windows.Forms.PictureBox
        Me.RCPV_RollLeft = New System.Windows.Forms.PictureBox
        Me.LABEL_ProgressNo1 = New System.Windows.Forms.Label
        Me.LABEL_ProgressNo2 = New System.Windows.Forms.Label
        Me.LABEL_ProgressNo3 = New System.Windows.Forms.Label
        Me.RCBTN_Close = New System.Windows.Forms.Button
        Me.IL_NMLayout_L = New System.Windows.Forms.ImageList(Me.components)
        Me.RCP_WizardButtons = New System.Windows.Forms.Panel
        Me.RCBTN_AddPreset = New System.Windows.Forms.Button
        Me.RCP_AddPreset = New System.Windows.Forms.Panel
        Me.RCP_OrientationLayout.SuspendLayout()
        Me.RCPANEL_RadioBtns.SuspendLayout()
        CType(Me.RCPV_RollCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RCP_Preview.SuspendLayout()
        CType(Me.RCPV_Bind_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCPV_Bind_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCPV_Bind_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCPV_Bind_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCPV_RollRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCPV_Paper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCPV_RollLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RCP_WizardButtons.SuspendLayout()
        Me.RCP_AddPreset.SuspendLayout()
        Me.SuspendLayout()
        '
        'RCBTN_Cancel
        '
        resources.ApplyResources(Me.RCBTN_Cancel, "RCBTN_Cancel")
        Me.RCBTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RCBTN_Cancel.Name = "RCBTN_Cancel"
        '
        'RCBTN_Print
        '
        resources.ApplyResources(Me.RCBTN_Print, "RCBTN_Print")
        Me.RCBTN_Print.Name = "RCBTN_Print"
        '
        'RCBTN_Next
        '
        resources.ApplyResources(Me.RCBTN_Next, "RCBTN_Next")
        Me.RCBTN_Next.Name = "RCBTN_Next"
        '
        'RCBTN_Prev
        '
        resources.ApplyResources(Me.RCBTN_Prev, "RCBTN_Prev")
        Me.RCBTN_Prev.Name = "RCBTN_Prev"
        '
        'RCP_OrientationLayout
        '
        Me.RCP_OrientationLayout.Controls.Add(Me.RCPANEL_RadioBtns)
        Me.RCP_OrientationLayout.Controls.Add(Me.RCBTN_BINDING)
        resources.ApplyResources(Me.RCP_OrientationLayout, "RCP_OrientationLayout")
        Me.RCP_OrientationLayout.Name = "RCP_OrientationLayout"
        '
        'RCPANEL_RadioBtns
        '
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCRB_Rotate0)
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCRB_Rotate180)
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCST_Line5)
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCST_OrientationLayoutTitle)
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCST_MiddleLine)
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCRB_Rotate270)
        Me.RCPANEL_RadioBtns.Controls.Add(Me.RCRB_Rotate90)
        resources.ApplyResources(Me.RCPANEL_RadioBtns, "RCPANEL_RadioBtns")
        Me.RCPANEL_RadioBtns.Name = "RCPANEL_RadioBtns"
        '
        'RCRB_Rotate0
        '
        resources.ApplyResources(Me.RCRB_Rotate0, "RCRB_Rotate0")
        Me.RCRB_Rotate0.BackColor = System.Drawing.SystemColors.Control
        Me.RCRB_Rotate0.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate0.BorderThickness = 1
        Me.RCRB_Rotate0.CornerRound = 2
        Me.RCRB_Rotate0.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate0.FlatAppearance.BorderSize = 0
        Me.RCRB_Rotate0.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCRB_Rotate0.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCRB_Rotate0.ImageList = Me.IL_Layout_P
        Me.RCRB_Rotate0.Name = "RCRB_Rotate0"
        Me.RCRB_Rotate0.TabStop = True
        Me.RCRB_Rotate0.UseVisualStyleBackColor = False
        '
        'IL_Layout_P
        '
        Me.IL_Layout_P.ImageStream = CType(resources.GetObject("IL_Layout_P.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_Layout_P.Tag = "IL_Layout_P"
        Me.IL_Layout_P.TransparentColor = System.Drawing.Color.Empty
        Me.IL_Layout_P.Images.SetKeyName(0, "Roll_Po_Up_n.png")
        Me.IL_Layout_P.Images.SetKeyName(1, "Roll_Po_Right_n.png")
        Me.IL_Layout_P.Images.SetKeyName(2, "Roll_Po_Down_n.png")
        Me.IL_Layout_P.Images.SetKeyName(3, "Roll_Po_Left_n.png")
        '
        'RCRB_Rotate180
        '
        resources.ApplyResources(Me.RCRB_Rotate180, "RCRB_Rotate180")
        Me.RCRB_Rotate180.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate180.BorderThickness = 1
        Me.RCRB_Rotate180.CornerRound = 2
        Me.RCRB_Rotate180.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate180.FlatAppearance.BorderSize = 0
        Me.RCRB_Rotate180.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCRB_Rotate180.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCRB_Rotate180.ImageList = Me.IL_Layout_P
        Me.RCRB_Rotate180.Name = "RCRB_Rotate180"
        Me.RCRB_Rotate180.UseVisualStyleBackColor = True
        '
        'RCST_Line5
        '
        Me.RCST_Line5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.RCST_Line5, "RCST_Line5")
        Me.RCST_Line5.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_Line5.Name = "RCST_Line5"
        '
        'RCST_OrientationLayoutTitle
        '
        resources.ApplyResources(Me.RCST_OrientationLayoutTitle, "RCST_OrientationLayoutTitle")
        Me.RCST_OrientationLayoutTitle.Name = "RCST_OrientationLayoutTitle"
        '
        'RCST_MiddleLine
        '
        Me.RCST_MiddleLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.RCST_MiddleLine, "RCST_MiddleLine")
        Me.RCST_MiddleLine.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_MiddleLine.Name = "RCST_MiddleLine"
        '
        'RCRB_Rotate270
        '
        resources.ApplyResources(Me.RCRB_Rotate270, "RCRB_Rotate270")
        Me.RCRB_Rotate270.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate270.BorderThickness = 1
        Me.RCRB_Rotate270.CornerRound = 2
        Me.RCRB_Rotate270.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate270.FlatAppearance.BorderSize = 0
        Me.RCRB_Rotate270.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCRB_Rotate270.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCRB_Rotate270.ImageList = Me.IL_Layout_P
        Me.RCRB_Rotate270.Name = "RCRB_Rotate270"
        Me.RCRB_Rotate270.UseVisualStyleBackColor = True
        '
        'RCRB_Rotate90
        '
        resources.ApplyResources(Me.RCRB_Rotate90, "RCRB_Rotate90")
        Me.RCRB_Rotate90.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate90.BorderThickness = 1
        Me.RCRB_Rotate90.CornerRound = 2
        Me.RCRB_Rotate90.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RCRB_Rotate90.FlatAppearance.BorderSize = 0
        Me.RCRB_Rotate90.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RCRB_Rotate90.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCRB_Rotate90.ImageList = Me.IL_Layout_P
        Me.RCRB_Rotate90.Name = "RCRB_Rotate90"
        Me.RCRB_Rotate90.UseVisualStyleBackColor = True
        '
        'RCBTN_BINDING
        '
        resources.ApplyResources(Me.RCBTN_BINDING, "RCBTN_BINDING")
        Me.RCBTN_BINDING.Name = "RCBTN_BINDING"
        Me.RCBTN_BINDING.UseVisualStyleBackColor = True
        '
        'IL_NMLayout_P
        '
        Me.IL_NMLayout_P.ImageStream = CType(resources.GetObject("IL_NMLayout_P.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_NMLayout_P.Tag = "IL_NMLayout_P"
        Me.IL_NMLayout_P.TransparentColor = System.Drawing.Color.Transparent
        Me.IL_NMLayout_P.Images.SetKeyName(0, "NMRoll_Po_Up_n.png")
        Me.IL_NMLayout_P.Images.SetKeyName(1, "NMRoll_Po_Right_n.png")
        Me.IL_NMLayout_P.Images.SetKeyName(2, "NMRoll_Po_Down_n.png")
        Me.IL_NMLayout_P.Images.SetKeyName(3, "NMRoll_Po_Left_n.png")
        '
        'RCST_PrintWizardCurrentPhase
        '
        Me.RCST_PrintWizardCurrentPhase.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.RCST_PrintWizardCurrentPhase, "RCST_PrintWizardCurrentPhase")
        Me.RCST_PrintWizardCurrentPhase.Name = "RCST_PrintWizardCurrentPhase"
        '
        'RCST_PrintWizardPhaseInfo
        '
        resources.ApplyResources(Me.RCST_PrintWizardPhaseInfo, "RCST_PrintWizardPhaseInfo")
        Me.RCST_PrintWizardPhaseInfo.BackColor = System.Drawing.Color.White
        Me.RCST_PrintWizardPhaseInfo.Name = "RCST_PrintWizardPhaseInfo"
        '
        'RCST_PrintMenuPhase
        '
        Me.RCST_PrintMenuPhase.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(104, Byte), Integer))
        resources.ApplyResources(Me.RCST_PrintMenuPhase, "RCST_PrintMenuPhase")
        Me.RCST_PrintMenuPhase.Name = "RCST_PrintMenuPhase"
        '
        'RCST_LayoutSettingPhase
        '
        Me.RCST_LayoutSettingPhase.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.RCST_LayoutSettingPhase, "RCST_LayoutSettingPhase")
        Me.RCST_LayoutSettingPhase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RCST_LayoutSettingPhase.Name = "RCST_LayoutSettingPhase"
        '
        'RCST_PrintPagePhase
        '
        Me.RCST_PrintPagePhase.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.RCST_PrintPagePhase, "RCST_PrintPagePhase")
        Me.RCST_PrintPagePhase.Name = "RCST_PrintPagePhase"
        '
        'RCST_BottmLine
        '
        Me.RCST_BottmLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.RCST_BottmLine, "RCST_BottmLine")
        Me.RCST_BottmLine.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_BottmLine.Name = "RCST_BottmLine"
        '
        'RCST_TopLine
        '
        Me.RCST_TopLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.RCST_TopLine, "RCST_TopLine")
        Me.RCST_TopLine.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_TopLine.Name = "RCST_TopLine"
        '
        'IL_Layout_L
        '
        Me.IL_Layout_L.ImageStream = CType(resources.GetObject("IL_Layout_L.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_Layout_L.Tag = "IL_Layout_L"
        Me.IL_Layout_L.TransparentColor = System.Drawing.Color.Empty
        Me.IL_Layout_L.Images.SetKeyName(0, "Roll_La_Up_n.png")
        Me.IL_Layout_L.Images.SetKeyName(1, "Roll_La_Right_n.png")
        Me.IL_Layout_L.Images.SetKeyName(2, "Roll_La_Down_n.png")
        Me.IL_Layout_L.Images.SetKeyName(3, "Roll_La_Left_n.png")
        '
        'RCPV_RollCenter
        '
        Me.RCPV_RollCenter.BackgroundImage = My.Resources.Resource.Ro_p_Mid
        resources.ApplyResources(Me.RCPV_RollCenter, "RCPV_RollCenter")
        Me.RCPV_RollCenter.Name = "RCPV_RollCenter"
        Me.RCPV_RollCenter.TabStop = False
        '
        'RCP_Preview
        '
        Me.RCP_Preview.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.RCP_Preview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCP_Preview.Controls.Add(Me.RCPV_Bind_B)
        Me.RCP_Preview.Controls.Add(Me.RCPV_Bind_R)
        Me.RCP_Preview.Controls.Add(Me.RCST_OutputHeight)
        Me.RCP_Preview.Controls.Add(Me.RCPV_Bind_T)
        Me.RCP_Preview.Controls.Add(Me.RCPV_Bind_L)
        Me.RCP_Preview.Controls.Add(Me.RCPV_RollRight)
        Me.RCP_Preview.Controls.Add(Me.RCPV_CutLine)
        Me.RCP_Preview.Controls.Add(Me.RCST_OutputWidth)
        Me.RCP_Preview.Controls.Add(Me.RCPV_Image)
        Me.RCP_Preview.Controls.Add(Me.RCPV_Paper)
        Me.RCP_Preview.Controls.Add(Me.RCPV_RollLeft)
        Me.RCP_Preview.Controls.Add(Me.RCPV_RollCenter)
        resources.ApplyResources(Me.RCP_Preview, "RCP_Preview")
        Me.RCP_Preview.Name = "RCP_Preview"
        '
        'RCPV_Bind_B
        '
        Me.RCPV_Bind_B.BackColor = System.Drawing.Color.Azure
        Me.RCPV_Bind_B.BackgroundImage = My.Resources.Resource.IMG_Mesh
        resources.ApplyResources(Me.RCPV_Bind_B, "RCPV_Bind_B")
        Me.RCPV_Bind_B.Name = "RCPV_Bind_B"
        Me.RCPV_Bind_B.TabStop = False
        '
        'RCPV_Bind_R
        '
        Me.RCPV_Bind_R.BackColor = System.Drawing.Color.Azure
        Me.RCPV_Bind_R.BackgroundImage = My.Resources.Resource.IMG_Mesh
        resources.ApplyResources(Me.RCPV_Bind_R, "RCPV_Bind_R")
        Me.RCPV_Bind_R.Name = "RCPV_Bind_R"
        Me.RCPV_Bind_R.TabStop = False
        '
        'RCST_OutputHeight
        '
        resources.ApplyResources(Me.RCST_OutputHeight, "RCST_OutputHeight")
        Me.RCST_OutputHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCST_OutputHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RCST_OutputHeight.Name = "RCST_OutputHeight"
        '
        'RCPV_Bind_T
        '
        Me.RCPV_Bind_T.BackColor = System.Drawing.Color.Azure
        Me.RCPV_Bind_T.BackgroundImage = My.Resources.Resource.IMG_Mesh
        resources.ApplyResources(Me.RCPV_Bind_T, "RCPV_Bind_T")
        Me.RCPV_Bind_T.Name = "RCPV_Bind_T"
        Me.RCPV_Bind_T.TabStop = False
        '
        'RCPV_Bind_L
        '
        Me.RCPV_Bind_L.BackColor = System.Drawing.Color.Azure
        Me.RCPV_Bind_L.BackgroundImage = My.Resources.Resource.IMG_Mesh
        resources.ApplyResources(Me.RCPV_Bind_L, "RCPV_Bind_L")
        Me.RCPV_Bind_L.Name = "RCPV_Bind_L"
        Me.RCPV_Bind_L.TabStop = False
        '
        'RCPV_RollRight
        '
        Me.RCPV_RollRight.BackgroundImage = My.Resources.Resource.Ro_p_Right
        resources.ApplyResources(Me.RCPV_RollRight, "RCPV_RollRight")
        Me.RCPV_RollRight.Name = "RCPV_RollRight"
        Me.RCPV_RollRight.TabStop = False
        '
        'RCPV_CutLine
        '
        Me.RCPV_CutLine.BackColor = System.Drawing.Color.White
        Me.RCPV_CutLine.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.RCPV_CutLine, "RCPV_CutLine")
        Me.RCPV_CutLine.Name = "RCPV_CutLine"
        '
        'RCST_OutputWidth
        '
        resources.ApplyResources(Me.RCST_OutputWidth, "RCST_OutputWidth")
        Me.RCST_OutputWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RCST_OutputWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RCST_OutputWidth.Name = "RCST_OutputWidth"
        '
        'RCPV_Image
        '
        Me.RCPV_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.RCPV_Image.BackgroundImage = My.Resources.Resource.Prt_Pv_R_0
        resources.ApplyResources(Me.RCPV_Image, "RCPV_Image")
        Me.RCPV_Image.MinimumSize = New System.Drawing.Size(25, 27)
        Me.RCPV_Image.Name = "RCPV_Image"
        '
        'RCPV_Paper
        '
        Me.RCPV_Paper.BackgroundImage = My.Resources.Resource.Ro_x_Paper
        resources.ApplyResources(Me.RCPV_Paper, "RCPV_Paper")
        Me.RCPV_Paper.Name = "RCPV_Paper"
        Me.RCPV_Paper.TabStop = False
        '
        'RCPV_RollLeft
        '
        Me.RCPV_RollLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.RCPV_RollLeft.BackgroundImage = My.Resources.Resource.Ro_p_Left
        resources.ApplyResources(Me.RCPV_RollLeft, "RCPV_RollLeft")
        Me.RCPV_RollLeft.InitialImage = Nothing
        Me.RCPV_RollLeft.Name = "RCPV_RollLeft"
        Me.RCPV_RollLeft.TabStop = False
        '
        'LABEL_ProgressNo1
        '
        Me.LABEL_ProgressNo1.BackColor = System.Drawing.Color.Transparent
        Me.LABEL_ProgressNo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.LABEL_ProgressNo1, "LABEL_ProgressNo1")
        Me.LABEL_ProgressNo1.Name = "LABEL_ProgressNo1"
        '
        'LABEL_ProgressNo2
        '
        Me.LABEL_ProgressNo2.BackColor = System.Drawing.Color.Transparent
        Me.LABEL_ProgressNo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.LABEL_ProgressNo2, "LABEL_ProgressNo2")
        Me.LABEL_ProgressNo2.Name = "LABEL_ProgressNo2"
        '
        'LABEL_ProgressNo3
        '
        Me.LABEL_ProgressNo3.BackColor = System.Drawing.Color.Transparent
        Me.LABEL_ProgressNo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.LABEL_ProgressNo3, "LABEL_ProgressNo3")
        Me.LABEL_ProgressNo3.Name = "LABEL_ProgressNo3"
        '
        'RCBTN_Close
        '
        resources.ApplyResources(Me.RCBTN_Close, "RCBTN_Close")
        Me.RCBTN_Close.Name = "RCBTN_Close"
        '
        'IL_NMLayout_L
        '
        Me.IL_NMLayout_L.ImageStream = CType(resources.GetObject("IL_NMLayout_L.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_NMLayout_L.Tag = "IL_NMLayout_L"
        Me.IL_NMLayout_L.TransparentColor = System.Drawing.Color.Transparent
        Me.IL_NMLayout_L.Images.SetKeyName(0, "NMRoll_La_Up_n.png")
        Me.IL_NMLayout_L.Images.SetKeyName(1, "NMRoll_La_Right_n.png")
        Me.IL_NMLayout_L.Images.SetKeyName(2, "NMRoll_La_Down_n.png")
        Me.IL_NMLayout_L.Images.SetKeyName(3, "NMRoll_La_Left_n.png")
        '
        'RCP_WizardButtons
        '
        Me.RCP_WizardButtons.Controls.Add(Me.RCBTN_Cancel)
        Me.RCP_WizardButtons.Controls.Add(Me.RCBTN_Next)
        Me.RCP_WizardButtons.Controls.Add(Me.RCBTN_Close)
        Me.RCP_WizardButtons.Controls.Add(Me.RCBTN_Print)
        Me.RCP_WizardButtons.Controls.Add(Me.RCBTN_Prev)
        resources.ApplyResources(Me.RCP_WizardButtons, "RCP_WizardButtons")
        Me.RCP_WizardButtons.Name = "RCP_WizardButtons"
        '
        'RCBTN_AddPreset
        '
        resources.ApplyResources(Me.RCBTN_AddPreset, "RCBTN_AddPreset")
        Me.RCBTN_AddPreset.Name = "RCBTN_AddPreset"
        '
        'RCP_AddPreset
        '
        Me.RCP_AddPreset.Controls.Add(Me.RCBTN_AddPreset)
        resources.ApplyResources(Me.RCP_AddPreset, "RCP_AddPreset")
        Me.RCP_AddPreset.Name = "RCP_AddPreset"
        '
        'RCD_PrintingWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.RCBTN_Cancel
        Me.ControlBox = False
        Me.Controls.Add(Me.LABEL_ProgressNo2)
        Me.Controls.Add(Me.LABEL_ProgressNo3)
        Me.Controls.Add(Me.LABEL_ProgressNo1)
        Me.Controls.Add(Me.RCP_Preview)
        Me.Controls.Add(Me.RCST_TopLine)
        Me.Controls.Add(Me.RCST_BottmLine)
        Me.Controls.Add(Me.RCST_PrintPagePhase)
        Me.Controls.Add(Me.RCST_LayoutSettingPhase)
        Me.Controls.Add(Me.RCST_PrintMenuPhase)
        Me.Controls.Add(Me.RCST_PrintWizardPhaseInfo)
        Me.Controls.Add(Me.RCST_PrintWizardCurrentPhase)
        Me.Controls.Add(Me.RCP_OrientationLayout)
        Me.Controls.Add(Me.RCP_WizardButtons)
        Me.Controls.Add(Me.RCP_AddPreset)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RCD_PrintingWizard"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.RCP_OrientationLayout.ResumeLayout(False)
        Me.RCPANEL_RadioBtns.ResumeLayout(False)
        Me.RCPANEL_RadioBtns.PerformLayout()
        CType(Me.RCPV_RollCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RCP_Preview.ResumeLayout(False)
        Me.RCP_Preview.PerformLayout()
        CType(Me.RCPV_Bind_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCPV_Bind_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCPV_Bind_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCPV_Bind_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCPV_RollRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCPV_Paper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCPV_RollLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RCP_WizardButtons.ResumeLayout(False)
        Me.RCP_AddPreset.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RCBTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents RCBTN_Print As System.Windows.Forms.Button
    Friend WithEvents RCBTN_Next As System.Windows.Forms.Button
    Friend WithEvents RCBTN_Prev As System.Windows.Forms.Button
    Friend WithEvents RCP_OrientationLayout As System.Windows.Forms.Panel
    Friend WithEvents RCST_OrientationLayoutTitle As System.Windows.Forms.Label
    Friend WithEvents IL_Layout_P As System.Windows.Forms.ImageList
    Friend WithEvents RCST_Line5 As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintWizardCurrentPhase As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintWizardPhaseInfo As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintMenuPhase As System.Windows.Forms.Label
    Friend WithEvents RCST_LayoutSettingPhase As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintPagePhase As System.Windows.Forms.Label
    Friend WithEvents RCST_BottmLine As System.Windows.Forms.Label
    Friend WithEvents RCST_TopLine As System.Windows.Forms.Label
    Friend WithEvents IL_Layout_L As System.Windows.Forms.ImageList
    Friend WithEvents RCPV_RollCenter As System.Windows.Forms.PictureBox
    Friend WithEvents RCP_Preview As System.Windows.Forms.Panel
    Friend WithEvents RCST_OutputHeight As System.Windows.Forms.Label
    Friend WithEvents RCPV_Image As System.Windows.Forms.Panel
    Friend WithEvents LABEL_ProgressNo1 As System.Windows.Forms.Label
    Friend WithEvents LABEL_ProgressNo2 As System.Windows.Forms.Label
    Friend WithEvents LABEL_ProgressNo3 As System.Windows.Forms.Label
    Friend WithEvents RCST_OutputWidth As System.Windows.Forms.Label
    Friend WithEvents RCBTN_Close As System.Windows.Forms.Button
    Friend WithEvents RCPV_CutLine As System.Windows.Forms.Panel
    Friend WithEvents IL_NMLayout_P As System.Windows.Forms.ImageList
    Friend WithEvents IL_NMLayout_L As System.Windows.Forms.ImageList
    Friend WithEvents RCPV_RollLeft As System.Windows.Forms.PictureBox
    Friend WithEvents RCPV_RollRight As System.Windows.Forms.PictureBox
    Friend WithEvents RCPV_Paper As System.Windows.Forms.PictureBox
    Friend WithEvents RCP_WizardButtons As System.Windows.Forms.Panel
    Friend WithEvents RCBTN_BINDING As System.Windows.Forms.Button
    Friend WithEvents RCST_MiddleLine As System.Windows.Forms.Label
    Friend WithEvents RCPV_Bind_L As System.Windows.Forms.PictureBox
    Friend WithEvents RCPV_Bind_T As System.Windows.Forms.PictureBox
    Friend WithEvents RCPV_Bind_R As System.Windows.Forms.PictureBox
    Friend WithEvents RCPV_Bind_B As System.Windows.Forms.PictureBox
    Friend WithEvents RCBTN_AddPreset As System.Windows.Forms.Button
    Friend WithEvents RCP_AddPreset As System.Windows.Forms.Panel
    Friend WithEvents RCPANEL_RadioBtns As System.Windows.Forms.Panel
    Friend WithEvents RCRB_Rotate0 As OfficeToolbar.RCFlatRadioButton
    Friend WithEvents RCRB_Rotate180 As OfficeToolbar.RCFlatRadioButton
    Friend WithEvents RCRB_Rotate270 As OfficeToolbar.RCFlatRadioButton
    Friend WithEvents RCRB_Rotate90 As OfficeToolbar.RCFlatRadioButton
End Class
