<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend NotInheritable Class BootSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BootSplash))
        Me.Copyright = New System.Windows.Forms.Label
        Me.Version = New System.Windows.Forms.Label
        Me.CB_NeverShow = New System.Windows.Forms.CheckBox
        Me.BTN_Close = New System.Windows.Forms.Button
        Me.LBL_Installed = New System.Windows.Forms.Label
        Me.LBL_MainDescription = New System.Windows.Forms.Label
        Me.UIImage = New System.Windows.Forms.Panel
        Me.Panel_BannerWizArea = New System.Windows.Forms.Panel
        Me.Panel_PrintWizArea = New System.Windows.Forms.Panel
        Me.Panel_PrinterComboArea = New System.Windows.Forms.Panel
        Me.LBL_PrintWizDesc = New System.Windows.Forms.Label
        Me.LBL_BannerWizDesc = New System.Windows.Forms.Label
        Me.LBL_PrinterComboDesc = New System.Windows.Forms.Label
        Me.LBL_PrintWizDesc2007 = New System.Windows.Forms.Label
        Me.UIImage2007 = New System.Windows.Forms.Panel
        Me.Panel_BannerWizArea2007 = New System.Windows.Forms.Panel
        Me.Panel_PrintWizArea2007 = New System.Windows.Forms.Panel
        Me.Panel_PrinterComboArea2007 = New System.Windows.Forms.Panel
        Me.LBL_PrinterComboDesc2007 = New System.Windows.Forms.Label
        Me.LBL_BannerWizDesc2007 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.UIImage.SuspendLayout()
        Me.UIImage2007.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Copyright
        '
        Me.Copyright.AccessibleDescription = Nothing
        Me.Copyright.AccessibleName = Nothing
        resources.ApplyResources(Me.Copyright, "Copyright")
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.ForeColor = System.Drawing.Color.White
        Me.Copyright.Name = "Copyright"
        '
        'Version
        '
        Me.Version.AccessibleDescription = Nothing
        Me.Version.AccessibleName = Nothing
        resources.ApplyResources(Me.Version, "Version")
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.ForeColor = System.Drawing.Color.White
        Me.Version.Name = "Version"
        '
        'CB_NeverShow
        '
        Me.CB_NeverShow.AccessibleDescription = Nothing
        Me.CB_NeverShow.AccessibleName = Nothing
        resources.ApplyResources(Me.CB_NeverShow, "CB_NeverShow")
        Me.CB_NeverShow.BackColor = System.Drawing.Color.Transparent
        Me.CB_NeverShow.BackgroundImage = Nothing
        Me.CB_NeverShow.ForeColor = System.Drawing.Color.White
        Me.CB_NeverShow.Name = "CB_NeverShow"
        Me.CB_NeverShow.UseVisualStyleBackColor = False
        '
        'BTN_Close
        '
        Me.BTN_Close.AccessibleDescription = Nothing
        Me.BTN_Close.AccessibleName = Nothing
        resources.ApplyResources(Me.BTN_Close, "BTN_Close")
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.BackgroundImage = Nothing
        Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.UseVisualStyleBackColor = True
        '
        'LBL_Installed
        '
        Me.LBL_Installed.AccessibleDescription = Nothing
        Me.LBL_Installed.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_Installed, "LBL_Installed")
        Me.LBL_Installed.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Installed.ForeColor = System.Drawing.Color.White
        Me.LBL_Installed.Name = "LBL_Installed"
        '
        'LBL_MainDescription
        '
        Me.LBL_MainDescription.AccessibleDescription = Nothing
        Me.LBL_MainDescription.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_MainDescription, "LBL_MainDescription")
        Me.LBL_MainDescription.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MainDescription.ForeColor = System.Drawing.Color.White
        Me.LBL_MainDescription.Name = "LBL_MainDescription"
        '
        'UIImage
        '
        Me.UIImage.AccessibleDescription = Nothing
        Me.UIImage.AccessibleName = Nothing
        resources.ApplyResources(Me.UIImage, "UIImage")
        Me.UIImage.BackColor = System.Drawing.Color.Transparent
        Me.UIImage.BackgroundImage = My.Resources.Resource.ToolbarImage
        Me.UIImage.Controls.Add(Me.Panel_BannerWizArea)
        Me.UIImage.Controls.Add(Me.Panel_PrintWizArea)
        Me.UIImage.Controls.Add(Me.Panel_PrinterComboArea)
        Me.UIImage.Font = Nothing
        Me.UIImage.Name = "UIImage"
        '
        'Panel_BannerWizArea
        '
        Me.Panel_BannerWizArea.AccessibleDescription = Nothing
        Me.Panel_BannerWizArea.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_BannerWizArea, "Panel_BannerWizArea")
        Me.Panel_BannerWizArea.BackColor = System.Drawing.Color.Transparent
        Me.Panel_BannerWizArea.BackgroundImage = Nothing
        Me.Panel_BannerWizArea.Font = Nothing
        Me.Panel_BannerWizArea.Name = "Panel_BannerWizArea"
        '
        'Panel_PrintWizArea
        '
        Me.Panel_PrintWizArea.AccessibleDescription = Nothing
        Me.Panel_PrintWizArea.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_PrintWizArea, "Panel_PrintWizArea")
        Me.Panel_PrintWizArea.BackColor = System.Drawing.Color.Transparent
        Me.Panel_PrintWizArea.BackgroundImage = Nothing
        Me.Panel_PrintWizArea.Font = Nothing
        Me.Panel_PrintWizArea.Name = "Panel_PrintWizArea"
        '
        'Panel_PrinterComboArea
        '
        Me.Panel_PrinterComboArea.AccessibleDescription = Nothing
        Me.Panel_PrinterComboArea.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_PrinterComboArea, "Panel_PrinterComboArea")
        Me.Panel_PrinterComboArea.BackColor = System.Drawing.Color.Transparent
        Me.Panel_PrinterComboArea.BackgroundImage = Nothing
        Me.Panel_PrinterComboArea.Font = Nothing
        Me.Panel_PrinterComboArea.Name = "Panel_PrinterComboArea"
        '
        'LBL_PrintWizDesc
        '
        Me.LBL_PrintWizDesc.AccessibleDescription = Nothing
        Me.LBL_PrintWizDesc.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_PrintWizDesc, "LBL_PrintWizDesc")
        Me.LBL_PrintWizDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PrintWizDesc.Name = "LBL_PrintWizDesc"
        '
        'LBL_BannerWizDesc
        '
        Me.LBL_BannerWizDesc.AccessibleDescription = Nothing
        Me.LBL_BannerWizDesc.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_BannerWizDesc, "LBL_BannerWizDesc")
        Me.LBL_BannerWizDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_BannerWizDesc.Name = "LBL_BannerWizDesc"
        '
        'LBL_PrinterComboDesc
        '
        Me.LBL_PrinterComboDesc.AccessibleDescription = Nothing
        Me.LBL_PrinterComboDesc.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_PrinterComboDesc, "LBL_PrinterComboDesc")
        Me.LBL_PrinterComboDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PrinterComboDesc.Name = "LBL_PrinterComboDesc"
        '
        'LBL_PrintWizDesc2007
        '
        Me.LBL_PrintWizDesc2007.AccessibleDescription = Nothing
        Me.LBL_PrintWizDesc2007.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_PrintWizDesc2007, "LBL_PrintWizDesc2007")
        Me.LBL_PrintWizDesc2007.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PrintWizDesc2007.Name = "LBL_PrintWizDesc2007"
        '
        'UIImage2007
        '
        Me.UIImage2007.AccessibleDescription = Nothing
        Me.UIImage2007.AccessibleName = Nothing
        resources.ApplyResources(Me.UIImage2007, "UIImage2007")
        Me.UIImage2007.BackColor = System.Drawing.Color.Transparent
        Me.UIImage2007.BackgroundImage = My.Resources.Resource.RibbonImg
        Me.UIImage2007.Controls.Add(Me.Panel_BannerWizArea2007)
        Me.UIImage2007.Controls.Add(Me.Panel_PrintWizArea2007)
        Me.UIImage2007.Controls.Add(Me.Panel_PrinterComboArea2007)
        Me.UIImage2007.Controls.Add(Me.LBL_PrinterComboDesc2007)
        Me.UIImage2007.Font = Nothing
        Me.UIImage2007.Name = "UIImage2007"
        '
        'Panel_BannerWizArea2007
        '
        Me.Panel_BannerWizArea2007.AccessibleDescription = Nothing
        Me.Panel_BannerWizArea2007.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_BannerWizArea2007, "Panel_BannerWizArea2007")
        Me.Panel_BannerWizArea2007.BackgroundImage = Nothing
        Me.Panel_BannerWizArea2007.Font = Nothing
        Me.Panel_BannerWizArea2007.Name = "Panel_BannerWizArea2007"
        '
        'Panel_PrintWizArea2007
        '
        Me.Panel_PrintWizArea2007.AccessibleDescription = Nothing
        Me.Panel_PrintWizArea2007.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_PrintWizArea2007, "Panel_PrintWizArea2007")
        Me.Panel_PrintWizArea2007.BackgroundImage = Nothing
        Me.Panel_PrintWizArea2007.Font = Nothing
        Me.Panel_PrintWizArea2007.Name = "Panel_PrintWizArea2007"
        '
        'Panel_PrinterComboArea2007
        '
        Me.Panel_PrinterComboArea2007.AccessibleDescription = Nothing
        Me.Panel_PrinterComboArea2007.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_PrinterComboArea2007, "Panel_PrinterComboArea2007")
        Me.Panel_PrinterComboArea2007.BackgroundImage = Nothing
        Me.Panel_PrinterComboArea2007.Font = Nothing
        Me.Panel_PrinterComboArea2007.Name = "Panel_PrinterComboArea2007"
        '
        'LBL_PrinterComboDesc2007
        '
        Me.LBL_PrinterComboDesc2007.AccessibleDescription = Nothing
        Me.LBL_PrinterComboDesc2007.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_PrinterComboDesc2007, "LBL_PrinterComboDesc2007")
        Me.LBL_PrinterComboDesc2007.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PrinterComboDesc2007.Name = "LBL_PrinterComboDesc2007"
        '
        'LBL_BannerWizDesc2007
        '
        Me.LBL_BannerWizDesc2007.AccessibleDescription = Nothing
        Me.LBL_BannerWizDesc2007.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_BannerWizDesc2007, "LBL_BannerWizDesc2007")
        Me.LBL_BannerWizDesc2007.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_BannerWizDesc2007.Name = "LBL_BannerWizDesc2007"
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = Nothing
        Me.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = Nothing
        Me.Panel1.Controls.Add(Me.CB_NeverShow)
        Me.Panel1.Font = Nothing
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.AccessibleDescription = Nothing
        Me.Panel2.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = Nothing
        Me.Panel2.Controls.Add(Me.BTN_Close)
        Me.Panel2.Font = Nothing
        Me.Panel2.Name = "Panel2"
        '
        'BootSplash
        '
        Me.AcceptButton = Me.BTN_Close
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = My.Resources.Resource.splash2
        Me.CancelButton = Me.BTN_Close
        Me.Controls.Add(Me.LBL_BannerWizDesc)
        Me.Controls.Add(Me.LBL_PrinterComboDesc)
        Me.Controls.Add(Me.LBL_PrintWizDesc)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UIImage)
        Me.Controls.Add(Me.LBL_PrintWizDesc2007)
        Me.Controls.Add(Me.LBL_BannerWizDesc2007)
        Me.Controls.Add(Me.LBL_MainDescription)
        Me.Controls.Add(Me.LBL_Installed)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.UIImage2007)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BootSplash"
        Me.ShowInTaskbar = False
        Me.UIImage.ResumeLayout(False)
        Me.UIImage2007.ResumeLayout(False)
        Me.UIImage2007.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents CB_NeverShow As System.Windows.Forms.CheckBox
    Friend WithEvents BTN_Close As System.Windows.Forms.Button
    Friend WithEvents LBL_Installed As System.Windows.Forms.Label
    Friend WithEvents LBL_MainDescription As System.Windows.Forms.Label
    Friend WithEvents LBL_PrintWizDesc As System.Windows.Forms.Label
    Friend WithEvents LBL_BannerWizDesc As System.Windows.Forms.Label
    Friend WithEvents LBL_PrinterComboDesc As System.Windows.Forms.Label
    Friend WithEvents LBL_PrintWizDesc2007 As System.Windows.Forms.Label
    Friend WithEvents UIImage2007 As System.Windows.Forms.Panel
    Friend WithEvents LBL_PrinterComboDesc2007 As System.Windows.Forms.Label
    Friend WithEvents LBL_BannerWizDesc2007 As System.Windows.Forms.Label
    Friend WithEvents UIImage As System.Windows.Forms.Panel
    Friend WithEvents Panel_PrinterComboArea As System.Windows.Forms.Panel
    Friend WithEvents Panel_PrinterComboArea2007 As System.Windows.Forms.Panel
    Friend WithEvents Panel_PrintWizArea2007 As System.Windows.Forms.Panel
    Friend WithEvents Panel_BannerWizArea2007 As System.Windows.Forms.Panel
    Friend WithEvents Panel_PrintWizArea As System.Windows.Forms.Panel
    Friend WithEvents Panel_BannerWizArea As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
