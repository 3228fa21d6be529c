<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RCD_PRINTBINDING
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RCD_PRINTBINDING))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.CHKBOX_BINDING = New System.Windows.Forms.CheckBox
        Me.GRP_BindingSetting = New System.Windows.Forms.GroupBox
        Me.m_imgCombo = New OfficeToolbar.ImageComboBox
        Me.CMBBOX_BIND_LENGTH = New System.Windows.Forms.ComboBox
        Me.LB_BINDING = New System.Windows.Forms.Label
        Me.LB_DIRECTION = New System.Windows.Forms.Label
        Me.RCST_BottmLine = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GRP_BindingSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AccessibleDescription = Nothing
        Me.TableLayoutPanel1.AccessibleName = Nothing
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackgroundImage = Nothing
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Font = Nothing
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleDescription = Nothing
        Me.Cancel_Button.AccessibleName = Nothing
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.BackgroundImage = Nothing
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = Nothing
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OK_Button
        '
        Me.OK_Button.AccessibleDescription = Nothing
        Me.OK_Button.AccessibleName = Nothing
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.BackgroundImage = Nothing
        Me.OK_Button.Font = Nothing
        Me.OK_Button.Name = "OK_Button"
        '
        'CHKBOX_BINDING
        '
        Me.CHKBOX_BINDING.AccessibleDescription = Nothing
        Me.CHKBOX_BINDING.AccessibleName = Nothing
        resources.ApplyResources(Me.CHKBOX_BINDING, "CHKBOX_BINDING")
        Me.CHKBOX_BINDING.BackgroundImage = Nothing
        Me.CHKBOX_BINDING.Font = Nothing
        Me.CHKBOX_BINDING.Name = "CHKBOX_BINDING"
        Me.CHKBOX_BINDING.UseVisualStyleBackColor = True
        '
        'GRP_BindingSetting
        '
        Me.GRP_BindingSetting.AccessibleDescription = Nothing
        Me.GRP_BindingSetting.AccessibleName = Nothing
        resources.ApplyResources(Me.GRP_BindingSetting, "GRP_BindingSetting")
        Me.GRP_BindingSetting.BackgroundImage = Nothing
        Me.GRP_BindingSetting.Controls.Add(Me.m_imgCombo)
        Me.GRP_BindingSetting.Controls.Add(Me.CMBBOX_BIND_LENGTH)
        Me.GRP_BindingSetting.Controls.Add(Me.LB_BINDING)
        Me.GRP_BindingSetting.Controls.Add(Me.LB_DIRECTION)
        Me.GRP_BindingSetting.Font = Nothing
        Me.GRP_BindingSetting.Name = "GRP_BindingSetting"
        Me.GRP_BindingSetting.TabStop = False
        '
        'm_imgCombo
        '
        Me.m_imgCombo.AccessibleDescription = Nothing
        Me.m_imgCombo.AccessibleName = Nothing
        resources.ApplyResources(Me.m_imgCombo, "m_imgCombo")
        Me.m_imgCombo.BackgroundImage = Nothing
        Me.m_imgCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.m_imgCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.m_imgCombo.Font = Nothing
        Me.m_imgCombo.FormattingEnabled = True
        Me.m_imgCombo.Name = "m_imgCombo"
        '
        'CMBBOX_BIND_LENGTH
        '
        Me.CMBBOX_BIND_LENGTH.AccessibleDescription = Nothing
        Me.CMBBOX_BIND_LENGTH.AccessibleName = Nothing
        resources.ApplyResources(Me.CMBBOX_BIND_LENGTH, "CMBBOX_BIND_LENGTH")
        Me.CMBBOX_BIND_LENGTH.BackgroundImage = Nothing
        Me.CMBBOX_BIND_LENGTH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBBOX_BIND_LENGTH.Font = Nothing
        Me.CMBBOX_BIND_LENGTH.FormattingEnabled = True
        Me.CMBBOX_BIND_LENGTH.Items.AddRange(New Object() {resources.GetString("CMBBOX_BIND_LENGTH.Items"), resources.GetString("CMBBOX_BIND_LENGTH.Items1"), resources.GetString("CMBBOX_BIND_LENGTH.Items2")})
        Me.CMBBOX_BIND_LENGTH.Name = "CMBBOX_BIND_LENGTH"
        '
        'LB_BINDING
        '
        Me.LB_BINDING.AccessibleDescription = Nothing
        Me.LB_BINDING.AccessibleName = Nothing
        resources.ApplyResources(Me.LB_BINDING, "LB_BINDING")
        Me.LB_BINDING.Font = Nothing
        Me.LB_BINDING.Name = "LB_BINDING"
        '
        'LB_DIRECTION
        '
        Me.LB_DIRECTION.AccessibleDescription = Nothing
        Me.LB_DIRECTION.AccessibleName = Nothing
        resources.ApplyResources(Me.LB_DIRECTION, "LB_DIRECTION")
        Me.LB_DIRECTION.Font = Nothing
        Me.LB_DIRECTION.Name = "LB_DIRECTION"
        '
        'RCST_BottmLine
        '
        Me.RCST_BottmLine.AccessibleDescription = Nothing
        Me.RCST_BottmLine.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_BottmLine, "RCST_BottmLine")
        Me.RCST_BottmLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_BottmLine.Font = Nothing
        Me.RCST_BottmLine.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_BottmLine.Name = "RCST_BottmLine"
        '
        'RCD_PRINTBINDING
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.RCST_BottmLine)
        Me.Controls.Add(Me.CHKBOX_BINDING)
        Me.Controls.Add(Me.GRP_BindingSetting)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RCD_PRINTBINDING"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GRP_BindingSetting.ResumeLayout(False)
        Me.GRP_BindingSetting.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents CHKBOX_BINDING As System.Windows.Forms.CheckBox
    Friend WithEvents GRP_BindingSetting As System.Windows.Forms.GroupBox
    Friend WithEvents LB_DIRECTION As System.Windows.Forms.Label
    Friend WithEvents LB_BINDING As System.Windows.Forms.Label
    Friend WithEvents CMBBOX_BIND_LENGTH As System.Windows.Forms.ComboBox
    Friend WithEvents RCST_BottmLine As System.Windows.Forms.Label
    Friend WithEvents m_imgCombo As OfficeToolbar.ImageComboBox
End Class
