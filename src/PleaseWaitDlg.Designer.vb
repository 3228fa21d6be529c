<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Class PleaseWaitDlg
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PleaseWaitDlg))
        Me.LBL_Message = New System.Windows.Forms.Label
        Me.TM_ImageChange = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label_InfoIcon = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PROGRESSBAR = New System.Windows.Forms.ProgressBar
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_Message
        '
        Me.LBL_Message.AccessibleDescription = Nothing
        Me.LBL_Message.AccessibleName = Nothing
        resources.ApplyResources(Me.LBL_Message, "LBL_Message")
        Me.LBL_Message.Name = "LBL_Message"
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = Nothing
        Me.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = Nothing
        Me.Panel1.Controls.Add(Me.Label_InfoIcon)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LBL_Message)
        Me.Panel1.Font = Nothing
        Me.Panel1.Name = "Panel1"
        '
        'Label_InfoIcon
        '
        Me.Label_InfoIcon.AccessibleDescription = Nothing
        Me.Label_InfoIcon.AccessibleName = Nothing
        resources.ApplyResources(Me.Label_InfoIcon, "Label_InfoIcon")
        Me.Label_InfoIcon.BackColor = System.Drawing.Color.Transparent
        Me.Label_InfoIcon.Font = Nothing
        Me.Label_InfoIcon.Name = "Label_InfoIcon"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'PROGRESSBAR
        '
        Me.PROGRESSBAR.AccessibleDescription = Nothing
        Me.PROGRESSBAR.AccessibleName = Nothing
        resources.ApplyResources(Me.PROGRESSBAR, "PROGRESSBAR")
        Me.PROGRESSBAR.BackColor = System.Drawing.SystemColors.Control
        Me.PROGRESSBAR.BackgroundImage = Nothing
        Me.PROGRESSBAR.Font = Nothing
        Me.PROGRESSBAR.Maximum = 200
        Me.PROGRESSBAR.Name = "PROGRESSBAR"
        Me.PROGRESSBAR.Step = 1
        '
        'PleaseWaitDlg
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Nothing
        Me.ControlBox = False
        Me.Controls.Add(Me.PROGRESSBAR)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PleaseWaitDlg"
        Me.ShowInTaskbar = False
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBL_Message As System.Windows.Forms.Label
    Friend WithEvents TM_ImageChange As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PROGRESSBAR As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_InfoIcon As System.Windows.Forms.Label
End Class
