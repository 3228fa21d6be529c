Partial Class PlugInOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlugInOptions))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.CHKB_CENTERING = New System.Windows.Forms.CheckBox()
        Me.ES_BottmLine = New System.Windows.Forms.Label()
        Me.CB_PPT_HIRESOMODE = New System.Windows.Forms.CheckBox()
        Me.CB_IsShowWaitingDlg = New System.Windows.Forms.CheckBox()
        Me.CB_XL_UseRapidAnalysisMethod = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AccessibleDescription = Nothing
        Me.TableLayoutPanel1.AccessibleName = Nothing
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackgroundImage = Nothing
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Font = Nothing
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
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
        'CHKB_CENTERING
        '
        Me.CHKB_CENTERING.AccessibleDescription = Nothing
        Me.CHKB_CENTERING.AccessibleName = Nothing
        resources.ApplyResources(Me.CHKB_CENTERING, "CHKB_CENTERING")
        Me.CHKB_CENTERING.BackgroundImage = Nothing
        Me.CHKB_CENTERING.Font = Nothing
        Me.CHKB_CENTERING.Name = "CHKB_CENTERING"
        Me.CHKB_CENTERING.UseVisualStyleBackColor = True
        '
        'ES_BottmLine
        '
        Me.ES_BottmLine.AccessibleDescription = Nothing
        Me.ES_BottmLine.AccessibleName = Nothing
        resources.ApplyResources(Me.ES_BottmLine, "ES_BottmLine")
        Me.ES_BottmLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ES_BottmLine.Font = Nothing
        Me.ES_BottmLine.MinimumSize = New System.Drawing.Size(300, 2)
        Me.ES_BottmLine.Name = "ES_BottmLine"
        '
        'CB_PPT_HIRESOMODE
        '
        Me.CB_PPT_HIRESOMODE.AccessibleDescription = Nothing
        Me.CB_PPT_HIRESOMODE.AccessibleName = Nothing
        resources.ApplyResources(Me.CB_PPT_HIRESOMODE, "CB_PPT_HIRESOMODE")
        Me.CB_PPT_HIRESOMODE.BackgroundImage = Nothing
        Me.CB_PPT_HIRESOMODE.Font = Nothing
        Me.CB_PPT_HIRESOMODE.Name = "CB_PPT_HIRESOMODE"
        Me.CB_PPT_HIRESOMODE.UseVisualStyleBackColor = True
        '
        'CB_IsShowWaitingDlg
        '
        Me.CB_IsShowWaitingDlg.AccessibleDescription = Nothing
        Me.CB_IsShowWaitingDlg.AccessibleName = Nothing
        resources.ApplyResources(Me.CB_IsShowWaitingDlg, "CB_IsShowWaitingDlg")
        Me.CB_IsShowWaitingDlg.BackgroundImage = Nothing
        Me.CB_IsShowWaitingDlg.Font = Nothing
        Me.CB_IsShowWaitingDlg.Name = "CB_IsShowWaitingDlg"
        Me.CB_IsShowWaitingDlg.UseVisualStyleBackColor = True
        '
        'CB_XL_UseRapidAnalysisMethod
        '
        Me.CB_XL_UseRapidAnalysisMethod.AccessibleDescription = Nothing
        Me.CB_XL_UseRapidAnalysisMethod.AccessibleName = Nothing
        resources.ApplyResources(Me.CB_XL_UseRapidAnalysisMethod, "CB_XL_UseRapidAnalysisMethod")
        Me.CB_XL_UseRapidAnalysisMethod.BackgroundImage = Nothing
        Me.CB_XL_UseRapidAnalysisMethod.Font = Nothing
        Me.CB_XL_UseRapidAnalysisMethod.Name = "CB_XL_UseRapidAnalysisMethod"
        Me.CB_XL_UseRapidAnalysisMethod.UseVisualStyleBackColor = True
        '
        'PlugInOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.CB_IsShowWaitingDlg)
        Me.Controls.Add(Me.CB_XL_UseRapidAnalysisMethod)
        Me.Controls.Add(Me.CB_PPT_HIRESOMODE)
        Me.Controls.Add(Me.ES_BottmLine)
        Me.Controls.Add(Me.CHKB_CENTERING)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PlugInOptions"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents CHKB_CENTERING As CheckBox
    Friend WithEvents ES_BottmLine As Label
    Friend WithEvents CB_PPT_HIRESOMODE As CheckBox
    Friend WithEvents CB_IsShowWaitingDlg As CheckBox
    Friend WithEvents CB_XL_UseRapidAnalysisMethod As CheckBox
End Class
