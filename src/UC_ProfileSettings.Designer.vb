<Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_ProfileSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_ProfileSettings))
        Me.RCST_PrintPagePanelLine1 = New System.Windows.Forms.Label
        Me.RCST_PresetList = New System.Windows.Forms.Label
        Me.RCST_PresetValue = New System.Windows.Forms.Label
        Me.RCLB_PresetList = New System.Windows.Forms.ListBox
        Me.RCLV_PresetValue = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'RCST_PrintPagePanelLine1
        '
        Me.RCST_PrintPagePanelLine1.AccessibleDescription = Nothing
        Me.RCST_PrintPagePanelLine1.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrintPagePanelLine1, "RCST_PrintPagePanelLine1")
        Me.RCST_PrintPagePanelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_PrintPagePanelLine1.Font = Nothing
        Me.RCST_PrintPagePanelLine1.Name = "RCST_PrintPagePanelLine1"
        '
        'RCST_PresetList
        '
        Me.RCST_PresetList.AccessibleDescription = Nothing
        Me.RCST_PresetList.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PresetList, "RCST_PresetList")
        Me.RCST_PresetList.Name = "RCST_PresetList"
        '
        'RCST_PresetValue
        '
        Me.RCST_PresetValue.AccessibleDescription = Nothing
        Me.RCST_PresetValue.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PresetValue, "RCST_PresetValue")
        Me.RCST_PresetValue.Name = "RCST_PresetValue"
        '
        'RCLB_PresetList
        '
        Me.RCLB_PresetList.AccessibleDescription = Nothing
        Me.RCLB_PresetList.AccessibleName = Nothing
        resources.ApplyResources(Me.RCLB_PresetList, "RCLB_PresetList")
        Me.RCLB_PresetList.BackgroundImage = Nothing
        Me.RCLB_PresetList.FormattingEnabled = True
        Me.RCLB_PresetList.Name = "RCLB_PresetList"
        '
        'RCLV_PresetValue
        '
        Me.RCLV_PresetValue.AccessibleDescription = Nothing
        Me.RCLV_PresetValue.AccessibleName = Nothing
        resources.ApplyResources(Me.RCLV_PresetValue, "RCLV_PresetValue")
        Me.RCLV_PresetValue.BackgroundImage = Nothing
        Me.RCLV_PresetValue.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.RCLV_PresetValue.FullRowSelect = True
        Me.RCLV_PresetValue.Name = "RCLV_PresetValue"
        Me.RCLV_PresetValue.UseCompatibleStateImageBehavior = False
        Me.RCLV_PresetValue.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'UC_ProfileSettings
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.RCLV_PresetValue)
        Me.Controls.Add(Me.RCLB_PresetList)
        Me.Controls.Add(Me.RCST_PresetValue)
        Me.Controls.Add(Me.RCST_PresetList)
        Me.Controls.Add(Me.RCST_PrintPagePanelLine1)
        Me.Font = Nothing
        Me.Name = "UC_ProfileSettings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RCST_PrintPagePanelLine1 As System.Windows.Forms.Label
    Friend WithEvents RCST_PresetList As System.Windows.Forms.Label
    Friend WithEvents RCST_PresetValue As System.Windows.Forms.Label
    Friend WithEvents RCLB_PresetList As System.Windows.Forms.ListBox
    Friend WithEvents RCLV_PresetValue As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
