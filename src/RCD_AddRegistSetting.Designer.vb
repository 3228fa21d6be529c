<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RCD_AddRegistSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RCD_AddRegistSetting))
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.TB_Name = New System.Windows.Forms.TextBox()
        Me.LBL_PresetList = New System.Windows.Forms.Label()
        Me.LB_PresetList = New System.Windows.Forms.ListBox()
        Me.Delete_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBL_Name
        '
        resources.ApplyResources(Me.LBL_Name, "LBL_Name")
        Me.LBL_Name.Name = "LBL_Name"
        '
        'TB_Name
        '
        resources.ApplyResources(Me.TB_Name, "TB_Name")
        Me.TB_Name.Name = "TB_Name"
        Me.TB_Name.TabIndex = 0
        '
        'LBL_PresetList
        '
        resources.ApplyResources(Me.LBL_PresetList, "LBL_PresetList")
        Me.LBL_PresetList.Name = "LBL_PresetList"
        '
        'LB_PresetList
        '
        resources.ApplyResources(Me.LB_PresetList, "LB_PresetList")
        Me.LB_PresetList.IntegralHeight = False
        Me.LB_PresetList.Name = "LB_PresetList"
        Me.LB_PresetList.TabIndex = 3
        '
        'Delete_Button
        '
        resources.ApplyResources(Me.Delete_Button, "Delete_Button")
        Me.Delete_Button.Name = "Delete_Button"
        Me.Delete_Button.TabIndex = 4
        Me.Delete_Button.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'RCD_AddRegistSetting
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.LBL_Name)
        Me.Controls.Add(Me.TB_Name)
        Me.Controls.Add(Me.LBL_PresetList)
        Me.Controls.Add(Me.LB_PresetList)
        Me.Controls.Add(Me.Delete_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RCD_AddRegistSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_Name As System.Windows.Forms.Label
    Friend WithEvents TB_Name As System.Windows.Forms.TextBox
    Friend WithEvents LBL_PresetList As System.Windows.Forms.Label
    Friend WithEvents LB_PresetList As System.Windows.Forms.ListBox
    Friend WithEvents Delete_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
