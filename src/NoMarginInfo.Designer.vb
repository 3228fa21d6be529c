<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NoMarginInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NoMarginInfo))
        Me.PB_NoMarginInfo = New System.Windows.Forms.PictureBox()
        Me.LBL_Message = New System.Windows.Forms.Label()
        Me.CB_NeverShow = New System.Windows.Forms.CheckBox()
        Me.Retry_Button = New System.Windows.Forms.Button()
        Me.Back_Button = New System.Windows.Forms.Button()
        Me.Abort_Button = New System.Windows.Forms.Button()
        CType(Me.PB_NoMarginInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PB_NoMarginInfo
        '
        resources.ApplyResources(Me.PB_NoMarginInfo, "PB_NoMarginInfo")
        Me.PB_NoMarginInfo.BackColor = System.Drawing.Color.White
        Me.PB_NoMarginInfo.Image = Global.OfficeToolbar.My.Resources.Resource.NoMarginInfo
        Me.PB_NoMarginInfo.Name = "PB_NoMarginInfo"
        Me.PB_NoMarginInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_NoMarginInfo.TabStop = False
        '
        'LBL_Message
        '
        resources.ApplyResources(Me.LBL_Message, "LBL_Message")
        Me.LBL_Message.Name = "LBL_Message"
        '
        'CB_NeverShow
        '
        resources.ApplyResources(Me.CB_NeverShow, "CB_NeverShow")
        Me.CB_NeverShow.Name = "CB_NeverShow"
        Me.CB_NeverShow.TabIndex = 3
        Me.CB_NeverShow.UseVisualStyleBackColor = True
        '
        'Retry_Button
        '
        resources.ApplyResources(Me.Retry_Button, "Retry_Button")
        Me.Retry_Button.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Retry_Button.Name = "Retry_Button"
        Me.Retry_Button.TabIndex = 0
        Me.Retry_Button.UseVisualStyleBackColor = True
        '
        'Back_Button
        '
        resources.ApplyResources(Me.Back_Button, "Back_Button")
        Me.Back_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Back_Button.Name = "Back_Button"
        Me.Back_Button.TabIndex = 1
        Me.Back_Button.UseVisualStyleBackColor = True
        '
        'Abort_Button
        '
        resources.ApplyResources(Me.Abort_Button, "Abort_Button")
        Me.Abort_Button.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Abort_Button.Name = "Abort_Button"
        Me.Abort_Button.TabIndex = 2
        Me.Abort_Button.UseVisualStyleBackColor = True
        '
        'NoMarginInfo
        '
        Me.AcceptButton = Me.Retry_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.Back_Button
        Me.ControlBox = False
        Me.Controls.Add(Me.PB_NoMarginInfo)
        Me.Controls.Add(Me.LBL_Message)
        Me.Controls.Add(Me.CB_NeverShow)
        Me.Controls.Add(Me.Retry_Button)
        Me.Controls.Add(Me.Back_Button)
        Me.Controls.Add(Me.Abort_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NoMarginInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.PB_NoMarginInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_NoMarginInfo As System.Windows.Forms.PictureBox
    Friend WithEvents LBL_Message As System.Windows.Forms.Label
    Friend WithEvents CB_NeverShow As System.Windows.Forms.CheckBox
    Friend WithEvents Retry_Button As System.Windows.Forms.Button
    Friend WithEvents Back_Button As System.Windows.Forms.Button
    Friend WithEvents Abort_Button As System.Windows.Forms.Button
End Class
