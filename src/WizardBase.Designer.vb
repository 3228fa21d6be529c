Partial Class WizardBase
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WizardBase))
        Me.BottomBorder = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BottomBorder
        '
        Me.BottomBorder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.BottomBorder, "BottomBorder")
        Me.BottomBorder.MinimumSize = New System.Drawing.Size(300, 2)
        Me.BottomBorder.Name = "BottomBorder"
        '
        'WizardBase
        '
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.BottomBorder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "WizardBase"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BottomBorder As System.Windows.Forms.Label
End Class
