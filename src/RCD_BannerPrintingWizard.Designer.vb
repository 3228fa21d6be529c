<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RCD_BannerPrintingWizard
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RCD_BannerPrintingWizard))
        Me.LABEL_Title = New System.Windows.Forms.Label
        Me.LABEL_Info = New System.Windows.Forms.Label
        Me.BasePanel = New System.Windows.Forms.Panel
        Me.SelectionPanel = New System.Windows.Forms.Panel
        Me.RCBTN_Banner = New System.Windows.Forms.Button
        Me.LABEL_BannerDescription = New System.Windows.Forms.Label
        Me.PNL_Cutline = New System.Windows.Forms.Panel
        Me.RCBTN_Scroll = New System.Windows.Forms.Button
        Me.LABEL_ScrollDescription = New System.Windows.Forms.Label
        Me.BottomBorder = New System.Windows.Forms.Label
        Me.LABEL_InfoMsg = New System.Windows.Forms.Label
        Me.RCBTN_Back = New System.Windows.Forms.Button
        Me.RCBTN_OK = New System.Windows.Forms.Button
        Me.RCBTN_Cancel = New System.Windows.Forms.Button
        Me.BasePanel.SuspendLayout()
        Me.SelectionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LABEL_Title
        '
        resources.ApplyResources(Me.LABEL_Title, "LABEL_Title")
        Me.LABEL_Title.Name = "LABEL_Title"
        '
        'LABEL_Info
        '
        resources.ApplyResources(Me.LABEL_Info, "LABEL_Info")
        Me.LABEL_Info.Name = "LABEL_Info"
        '
        'BasePanel
        '
        resources.ApplyResources(Me.BasePanel, "BasePanel")
        Me.BasePanel.Controls.Add(Me.SelectionPanel)
        Me.BasePanel.Name = "BasePanel"
        '
        'SelectionPanel
        '
        Me.SelectionPanel.Controls.Add(Me.RCBTN_Banner)
        Me.SelectionPanel.Controls.Add(Me.LABEL_BannerDescription)
        Me.SelectionPanel.Controls.Add(Me.PNL_Cutline)
        Me.SelectionPanel.Controls.Add(Me.RCBTN_Scroll)
        Me.SelectionPanel.Controls.Add(Me.LABEL_ScrollDescription)
        Me.SelectionPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectionPanel.Name = "SelectionPanel"
        '
        'RCBTN_Banner
        '
        resources.ApplyResources(Me.RCBTN_Banner, "RCBTN_Banner")
        Me.RCBTN_Banner.Name = "RCBTN_Banner"
        Me.RCBTN_Banner.TabIndex = 0
        '
        'LABEL_BannerDescription
        '
        resources.ApplyResources(Me.LABEL_BannerDescription, "LABEL_BannerDescription")
        Me.LABEL_BannerDescription.Name = "LABEL_BannerDescription"
        '
        'PNL_Cutline
        '
        resources.ApplyResources(Me.PNL_Cutline, "PNL_Cutline")
        Me.PNL_Cutline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Tile
        Me.PNL_Cutline.Name = "PNL_Cutline"
        '
        'RCBTN_Scroll
        '
        resources.ApplyResources(Me.RCBTN_Scroll, "RCBTN_Scroll")
        Me.RCBTN_Scroll.Name = "RCBTN_Scroll"
        Me.RCBTN_Scroll.TabIndex = 1
        '
        'LABEL_ScrollDescription
        '
        resources.ApplyResources(Me.LABEL_ScrollDescription, "LABEL_ScrollDescription")
        Me.LABEL_ScrollDescription.Name = "LABEL_ScrollDescription"
        '
        'BottomBorder
        '
        resources.ApplyResources(Me.BottomBorder, "BottomBorder")
        Me.BottomBorder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BottomBorder.Name = "BottomBorder"
        '
        'LABEL_InfoMsg
        '
        resources.ApplyResources(Me.LABEL_InfoMsg, "LABEL_InfoMsg")
        Me.LABEL_InfoMsg.Name = "LABEL_InfoMsg"
        '
        'RCBTN_Back
        '
        resources.ApplyResources(Me.RCBTN_Back, "RCBTN_Back")
        Me.RCBTN_Back.Name = "RCBTN_Back"
        Me.RCBTN_Back.TabIndex = 2
        '
        'RCBTN_OK
        '
        resources.ApplyResources(Me.RCBTN_OK, "RCBTN_OK")
        Me.RCBTN_OK.Name = "RCBTN_OK"
        Me.RCBTN_OK.TabIndex = 3
        '
        'RCBTN_Cancel
        '
        resources.ApplyResources(Me.RCBTN_Cancel, "RCBTN_Cancel")
        Me.RCBTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RCBTN_Cancel.Name = "RCBTN_Cancel"
        Me.RCBTN_Cancel.TabIndex = 4
        '
        'RCD_BannerPrintingWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.RCBTN_Cancel
        Me.Controls.Add(Me.LABEL_Title)
        Me.Controls.Add(Me.LABEL_Info)
        Me.Controls.Add(Me.BasePanel)
        Me.Controls.Add(Me.BottomBorder)
        Me.Controls.Add(Me.LABEL_InfoMsg)
        Me.Controls.Add(Me.RCBTN_Back)
        Me.Controls.Add(Me.RCBTN_OK)
        Me.Controls.Add(Me.RCBTN_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RCD_BannerPrintingWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SelectionPanel.ResumeLayout(False)
        Me.BasePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LABEL_Title As System.Windows.Forms.Label
    Friend WithEvents LABEL_Info As System.Windows.Forms.Label
    Friend WithEvents BasePanel As System.Windows.Forms.Panel
    Friend WithEvents SelectionPanel As System.Windows.Forms.Panel
    Friend WithEvents RCBTN_Banner As System.Windows.Forms.Button
    Friend WithEvents LABEL_BannerDescription As System.Windows.Forms.Label
    Friend WithEvents PNL_Cutline As System.Windows.Forms.Panel
    Friend WithEvents RCBTN_Scroll As System.Windows.Forms.Button
    Friend WithEvents LABEL_ScrollDescription As System.Windows.Forms.Label
    Friend WithEvents BottomBorder As System.Windows.Forms.Label
    Friend WithEvents LABEL_InfoMsg As System.Windows.Forms.Label
    Friend WithEvents RCBTN_Back As System.Windows.Forms.Button
    Friend WithEvents RCBTN_OK As System.Windows.Forms.Button
    Friend WithEvents RCBTN_Cancel As System.Windows.Forms.Button
End Class
