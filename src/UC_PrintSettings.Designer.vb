Imports System.Windows.Forms

<Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_PrintSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_PrintSettings))
        Me.RCST_Line4 = New System.Windows.Forms.Label()
        Me.RCST_RangeAndCopies = New System.Windows.Forms.Label()
        Me.RCST_CopiesTitle = New System.Windows.Forms.Label()
        Me.RCST_CopiesLabel = New System.Windows.Forms.Label()
        Me.RCUD_Copies = New System.Windows.Forms.NumericUpDown()
        Me.RCST_ToPageLabel = New System.Windows.Forms.Label()
        Me.RCUD_ToPage = New System.Windows.Forms.NumericUpDown()
        Me.RCST_FromPageLabel = New System.Windows.Forms.Label()
        Me.RCUD_FromPage = New System.Windows.Forms.NumericUpDown()
        Me.RCRB_PageRange = New System.Windows.Forms.RadioButton()
        Me.RCRB_AllPages = New System.Windows.Forms.RadioButton()
        Me.RCCMB_MediaType = New System.Windows.Forms.ComboBox()
        Me.RCST_MediaTypeTitle = New System.Windows.Forms.Label()
        Me.RCST_PrintPagePanelLine2 = New System.Windows.Forms.Label()
        Me.RCST_PrintPagePanelLine1 = New System.Windows.Forms.Label()
        Me.RCST_PrinterNameLabel = New System.Windows.Forms.Label()
        Me.RCST_PrinterNameTitle = New System.Windows.Forms.Label()
        Me.RCBTN_PreviewButton = New System.Windows.Forms.Button()
        Me.RCRB_CurrentPage = New System.Windows.Forms.RadioButton()
        Me.RCST_FromPageLimitLabel = New System.Windows.Forms.Label()
        Me.RCST_ToPageLimitLabel = New System.Windows.Forms.Label()
        Me.RCP_ButtonsOnPrintSettings = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RCPanel_PageRange = New System.Windows.Forms.Panel()
        Me.RCPanel_Othres = New System.Windows.Forms.Panel()
        Me.RCCB_Saturation = New System.Windows.Forms.CheckBox()
        Me.RCCB_DraftPrint = New System.Windows.Forms.CheckBox()
        Me.RCST_PrintPagePanelLine3 = New System.Windows.Forms.Label()
        Me.RCCB_SkipBlankArea = New System.Windows.Forms.CheckBox()
        Me.RCPanel_ConservePaper = New System.Windows.Forms.Panel()
        Me.RCPanel_Copies = New System.Windows.Forms.Panel()
        Me.RCPanel_PrinterAndMedium = New System.Windows.Forms.Panel()
        CType(Me.RCUD_Copies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCUD_ToPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RCUD_FromPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RCP_ButtonsOnPrintSettings.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.RCPanel_PageRange.SuspendLayout()
        Me.RCPanel_Othres.SuspendLayout()
        Me.RCPanel_ConservePaper.SuspendLayout()
        Me.RCPanel_Copies.SuspendLayout()
        Me.RCPanel_PrinterAndMedium.SuspendLayout()
        Me.SuspendLayout()
        '
        'RCST_Line4
        '
        Me.RCST_Line4.AccessibleDescription = Nothing
        Me.RCST_Line4.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_Line4, "RCST_Line4")
        Me.RCST_Line4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_Line4.Font = Nothing
        Me.RCST_Line4.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_Line4.Name = "RCST_Line4"
        '
        'RCST_RangeAndCopies
        '
        Me.RCST_RangeAndCopies.AccessibleDescription = Nothing
        Me.RCST_RangeAndCopies.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_RangeAndCopies, "RCST_RangeAndCopies")
        Me.RCST_RangeAndCopies.Name = "RCST_RangeAndCopies"
        '
        'RCST_CopiesTitle
        '
        Me.RCST_CopiesTitle.AccessibleDescription = Nothing
        Me.RCST_CopiesTitle.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_CopiesTitle, "RCST_CopiesTitle")
        Me.RCST_CopiesTitle.Name = "RCST_CopiesTitle"
        '
        'RCST_CopiesLabel
        '
        Me.RCST_CopiesLabel.AccessibleDescription = Nothing
        Me.RCST_CopiesLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_CopiesLabel, "RCST_CopiesLabel")
        Me.RCST_CopiesLabel.Name = "RCST_CopiesLabel"
        '
        'RCUD_Copies
        '
        Me.RCUD_Copies.AccessibleDescription = Nothing
        Me.RCUD_Copies.AccessibleName = Nothing
        resources.ApplyResources(Me.RCUD_Copies, "RCUD_Copies")
        Me.RCUD_Copies.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.RCUD_Copies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RCUD_Copies.Name = "RCUD_Copies"
        Me.RCUD_Copies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RCST_ToPageLabel
        '
        Me.RCST_ToPageLabel.AccessibleDescription = Nothing
        Me.RCST_ToPageLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_ToPageLabel, "RCST_ToPageLabel")
        Me.RCST_ToPageLabel.Name = "RCST_ToPageLabel"
        '
        'RCUD_ToPage
        '
        Me.RCUD_ToPage.AccessibleDescription = Nothing
        Me.RCUD_ToPage.AccessibleName = Nothing
        resources.ApplyResources(Me.RCUD_ToPage, "RCUD_ToPage")
        Me.RCUD_ToPage.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.RCUD_ToPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RCUD_ToPage.Name = "RCUD_ToPage"
        Me.RCUD_ToPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RCST_FromPageLabel
        '
        Me.RCST_FromPageLabel.AccessibleDescription = Nothing
        Me.RCST_FromPageLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_FromPageLabel, "RCST_FromPageLabel")
        Me.RCST_FromPageLabel.Name = "RCST_FromPageLabel"
        '
        'RCUD_FromPage
        '
        Me.RCUD_FromPage.AccessibleDescription = Nothing
        Me.RCUD_FromPage.AccessibleName = Nothing
        resources.ApplyResources(Me.RCUD_FromPage, "RCUD_FromPage")
        Me.RCUD_FromPage.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.RCUD_FromPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RCUD_FromPage.Name = "RCUD_FromPage"
        Me.RCUD_FromPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RCRB_PageRange
        '
        Me.RCRB_PageRange.AccessibleDescription = Nothing
        Me.RCRB_PageRange.AccessibleName = Nothing
        resources.ApplyResources(Me.RCRB_PageRange, "RCRB_PageRange")
        Me.RCRB_PageRange.BackgroundImage = Nothing
        Me.RCRB_PageRange.Name = "RCRB_PageRange"
        Me.RCRB_PageRange.UseVisualStyleBackColor = True
        '
        'RCRB_AllPages
        '
        Me.RCRB_AllPages.AccessibleDescription = Nothing
        Me.RCRB_AllPages.AccessibleName = Nothing
        resources.ApplyResources(Me.RCRB_AllPages, "RCRB_AllPages")
        Me.RCRB_AllPages.BackgroundImage = Nothing
        Me.RCRB_AllPages.Name = "RCRB_AllPages"
        Me.RCRB_AllPages.UseVisualStyleBackColor = True
        '
        'RCCMB_MediaType
        '
        Me.RCCMB_MediaType.AccessibleDescription = Nothing
        Me.RCCMB_MediaType.AccessibleName = Nothing
        resources.ApplyResources(Me.RCCMB_MediaType, "RCCMB_MediaType")
        Me.RCCMB_MediaType.BackgroundImage = Nothing
        Me.RCCMB_MediaType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RCCMB_MediaType.FormattingEnabled = True
        Me.RCCMB_MediaType.Name = "RCCMB_MediaType"
        '
        'RCST_MediaTypeTitle
        '
        Me.RCST_MediaTypeTitle.AccessibleDescription = Nothing
        Me.RCST_MediaTypeTitle.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_MediaTypeTitle, "RCST_MediaTypeTitle")
        Me.RCST_MediaTypeTitle.Name = "RCST_MediaTypeTitle"
        '
        'RCST_PrintPagePanelLine2
        '
        Me.RCST_PrintPagePanelLine2.AccessibleDescription = Nothing
        Me.RCST_PrintPagePanelLine2.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrintPagePanelLine2, "RCST_PrintPagePanelLine2")
        Me.RCST_PrintPagePanelLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_PrintPagePanelLine2.Font = Nothing
        Me.RCST_PrintPagePanelLine2.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_PrintPagePanelLine2.Name = "RCST_PrintPagePanelLine2"
        '
        'RCST_PrintPagePanelLine1
        '
        Me.RCST_PrintPagePanelLine1.AccessibleDescription = Nothing
        Me.RCST_PrintPagePanelLine1.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrintPagePanelLine1, "RCST_PrintPagePanelLine1")
        Me.RCST_PrintPagePanelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_PrintPagePanelLine1.Font = Nothing
        Me.RCST_PrintPagePanelLine1.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_PrintPagePanelLine1.Name = "RCST_PrintPagePanelLine1"
        '
        'RCST_PrinterNameLabel
        '
        Me.RCST_PrinterNameLabel.AccessibleDescription = Nothing
        Me.RCST_PrinterNameLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrinterNameLabel, "RCST_PrinterNameLabel")
        Me.RCST_PrinterNameLabel.MinimumSize = New System.Drawing.Size(30, 12)
        Me.RCST_PrinterNameLabel.Name = "RCST_PrinterNameLabel"
        '
        'RCST_PrinterNameTitle
        '
        Me.RCST_PrinterNameTitle.AccessibleDescription = Nothing
        Me.RCST_PrinterNameTitle.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrinterNameTitle, "RCST_PrinterNameTitle")
        Me.RCST_PrinterNameTitle.Name = "RCST_PrinterNameTitle"
        '
        'RCBTN_PreviewButton
        '
        Me.RCBTN_PreviewButton.AccessibleDescription = Nothing
        Me.RCBTN_PreviewButton.AccessibleName = Nothing
        resources.ApplyResources(Me.RCBTN_PreviewButton, "RCBTN_PreviewButton")
        Me.RCBTN_PreviewButton.BackgroundImage = Nothing
        Me.RCBTN_PreviewButton.Name = "RCBTN_PreviewButton"
        '
        'RCRB_CurrentPage
        '
        Me.RCRB_CurrentPage.AccessibleDescription = Nothing
        Me.RCRB_CurrentPage.AccessibleName = Nothing
        resources.ApplyResources(Me.RCRB_CurrentPage, "RCRB_CurrentPage")
        Me.RCRB_CurrentPage.BackgroundImage = Nothing
        Me.RCRB_CurrentPage.Name = "RCRB_CurrentPage"
        Me.RCRB_CurrentPage.UseVisualStyleBackColor = True
        '
        'RCST_FromPageLimitLabel
        '
        Me.RCST_FromPageLimitLabel.AccessibleDescription = Nothing
        Me.RCST_FromPageLimitLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_FromPageLimitLabel, "RCST_FromPageLimitLabel")
        Me.RCST_FromPageLimitLabel.Name = "RCST_FromPageLimitLabel"
        '
        'RCST_ToPageLimitLabel
        '
        Me.RCST_ToPageLimitLabel.AccessibleDescription = Nothing
        Me.RCST_ToPageLimitLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_ToPageLimitLabel, "RCST_ToPageLimitLabel")
        Me.RCST_ToPageLimitLabel.Name = "RCST_ToPageLimitLabel"
        '
        'RCP_ButtonsOnPrintSettings
        '
        Me.RCP_ButtonsOnPrintSettings.AccessibleDescription = Nothing
        Me.RCP_ButtonsOnPrintSettings.AccessibleName = Nothing
        resources.ApplyResources(Me.RCP_ButtonsOnPrintSettings, "RCP_ButtonsOnPrintSettings")
        Me.RCP_ButtonsOnPrintSettings.BackgroundImage = Nothing
        Me.RCP_ButtonsOnPrintSettings.Controls.Add(Me.RCBTN_PreviewButton)
        Me.RCP_ButtonsOnPrintSettings.Font = Nothing
        Me.RCP_ButtonsOnPrintSettings.Name = "RCP_ButtonsOnPrintSettings"
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = Nothing
        Me.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackgroundImage = Nothing
        Me.Panel1.Controls.Add(Me.RCST_RangeAndCopies)
        Me.Panel1.Controls.Add(Me.RCRB_PageRange)
        Me.Panel1.Controls.Add(Me.RCRB_AllPages)
        Me.Panel1.Controls.Add(Me.RCRB_CurrentPage)
        Me.Panel1.Font = Nothing
        Me.Panel1.Name = "Panel1"
        '
        'RCPanel_PageRange
        '
        Me.RCPanel_PageRange.AccessibleDescription = Nothing
        Me.RCPanel_PageRange.AccessibleName = Nothing
        resources.ApplyResources(Me.RCPanel_PageRange, "RCPanel_PageRange")
        Me.RCPanel_PageRange.BackgroundImage = Nothing
        Me.RCPanel_PageRange.Controls.Add(Me.RCST_ToPageLimitLabel)
        Me.RCPanel_PageRange.Controls.Add(Me.RCST_FromPageLimitLabel)
        Me.RCPanel_PageRange.Controls.Add(Me.RCST_ToPageLabel)
        Me.RCPanel_PageRange.Controls.Add(Me.RCUD_ToPage)
        Me.RCPanel_PageRange.Controls.Add(Me.RCST_FromPageLabel)
        Me.RCPanel_PageRange.Controls.Add(Me.RCUD_FromPage)
        Me.RCPanel_PageRange.Controls.Add(Me.Panel1)
        Me.RCPanel_PageRange.Font = Nothing
        Me.RCPanel_PageRange.Name = "RCPanel_PageRange"
        '
        'RCPanel_Othres
        '
        Me.RCPanel_Othres.AccessibleDescription = Nothing
        Me.RCPanel_Othres.AccessibleName = Nothing
        resources.ApplyResources(Me.RCPanel_Othres, "RCPanel_Othres")
        Me.RCPanel_Othres.BackgroundImage = Nothing
        Me.RCPanel_Othres.Controls.Add(Me.RCCB_Saturation)
        Me.RCPanel_Othres.Controls.Add(Me.RCCB_DraftPrint)
        Me.RCPanel_Othres.Controls.Add(Me.RCST_PrintPagePanelLine3)
        Me.RCPanel_Othres.Controls.Add(Me.RCP_ButtonsOnPrintSettings)
        Me.RCPanel_Othres.Controls.Add(Me.RCST_PrintPagePanelLine2)
        Me.RCPanel_Othres.Font = Nothing
        Me.RCPanel_Othres.Name = "RCPanel_Othres"
        '
        'RCCB_Saturation
        '
        Me.RCCB_Saturation.AccessibleDescription = Nothing
        Me.RCCB_Saturation.AccessibleName = Nothing
        resources.ApplyResources(Me.RCCB_Saturation, "RCCB_Saturation")
        Me.RCCB_Saturation.BackgroundImage = Nothing
        Me.RCCB_Saturation.Name = "RCCB_Saturation"
        Me.RCCB_Saturation.UseVisualStyleBackColor = True
        '
        'RCCB_DraftPrint
        '
        Me.RCCB_DraftPrint.AccessibleDescription = Nothing
        Me.RCCB_DraftPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.RCCB_DraftPrint, "RCCB_DraftPrint")
        Me.RCCB_DraftPrint.BackgroundImage = Nothing
        Me.RCCB_DraftPrint.Name = "RCCB_DraftPrint"
        Me.RCCB_DraftPrint.UseVisualStyleBackColor = True
        '
        'RCST_PrintPagePanelLine3
        '
        Me.RCST_PrintPagePanelLine3.AccessibleDescription = Nothing
        Me.RCST_PrintPagePanelLine3.AccessibleName = Nothing
        resources.ApplyResources(Me.RCST_PrintPagePanelLine3, "RCST_PrintPagePanelLine3")
        Me.RCST_PrintPagePanelLine3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RCST_PrintPagePanelLine3.Font = Nothing
        Me.RCST_PrintPagePanelLine3.MinimumSize = New System.Drawing.Size(300, 2)
        Me.RCST_PrintPagePanelLine3.Name = "RCST_PrintPagePanelLine3"
        '
        'RCCB_SkipBlankArea
        '
        Me.RCCB_SkipBlankArea.AccessibleDescription = Nothing
        Me.RCCB_SkipBlankArea.AccessibleName = Nothing
        resources.ApplyResources(Me.RCCB_SkipBlankArea, "RCCB_SkipBlankArea")
        Me.RCCB_SkipBlankArea.BackgroundImage = Nothing
        Me.RCCB_SkipBlankArea.Name = "RCCB_SkipBlankArea"
        Me.RCCB_SkipBlankArea.UseVisualStyleBackColor = True
        '
        'RCPanel_ConservePaper
        '
        Me.RCPanel_ConservePaper.AccessibleDescription = Nothing
        Me.RCPanel_ConservePaper.AccessibleName = Nothing
        resources.ApplyResources(Me.RCPanel_ConservePaper, "RCPanel_ConservePaper")
        Me.RCPanel_ConservePaper.BackgroundImage = Nothing
        Me.RCPanel_ConservePaper.Controls.Add(Me.RCCB_SkipBlankArea)
        Me.RCPanel_ConservePaper.Font = Nothing
        Me.RCPanel_ConservePaper.Name = "RCPanel_ConservePaper"
        '
        'RCPanel_Copies
        '
        Me.RCPanel_Copies.AccessibleDescription = Nothing
        Me.RCPanel_Copies.AccessibleName = Nothing
        resources.ApplyResources(Me.RCPanel_Copies, "RCPanel_Copies")
        Me.RCPanel_Copies.BackgroundImage = Nothing
        Me.RCPanel_Copies.Controls.Add(Me.RCST_CopiesTitle)
        Me.RCPanel_Copies.Controls.Add(Me.RCUD_Copies)
        Me.RCPanel_Copies.Controls.Add(Me.RCST_CopiesLabel)
        Me.RCPanel_Copies.Font = Nothing
        Me.RCPanel_Copies.Name = "RCPanel_Copies"
        '
        'RCPanel_PrinterAndMedium
        '
        Me.RCPanel_PrinterAndMedium.AccessibleDescription = Nothing
        Me.RCPanel_PrinterAndMedium.AccessibleName = Nothing
        resources.ApplyResources(Me.RCPanel_PrinterAndMedium, "RCPanel_PrinterAndMedium")
        Me.RCPanel_PrinterAndMedium.BackgroundImage = Nothing
        Me.RCPanel_PrinterAndMedium.Controls.Add(Me.RCST_Line4)
        Me.RCPanel_PrinterAndMedium.Controls.Add(Me.RCST_PrintPagePanelLine1)
        Me.RCPanel_PrinterAndMedium.Controls.Add(Me.RCCMB_MediaType)
        Me.RCPanel_PrinterAndMedium.Controls.Add(Me.RCST_MediaTypeTitle)
        Me.RCPanel_PrinterAndMedium.Controls.Add(Me.RCST_PrinterNameLabel)
        Me.RCPanel_PrinterAndMedium.Controls.Add(Me.RCST_PrinterNameTitle)
        Me.RCPanel_PrinterAndMedium.Font = Nothing
        Me.RCPanel_PrinterAndMedium.Name = "RCPanel_PrinterAndMedium"
        '
        'UC_PrintSettings
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.RCPanel_Othres)
        Me.Controls.Add(Me.RCPanel_ConservePaper)
        Me.Controls.Add(Me.RCPanel_Copies)
        Me.Controls.Add(Me.RCPanel_PageRange)
        Me.Controls.Add(Me.RCPanel_PrinterAndMedium)
        Me.Font = Nothing
        Me.Name = "UC_PrintSettings"
        CType(Me.RCUD_Copies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCUD_ToPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RCUD_FromPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RCP_ButtonsOnPrintSettings.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.RCPanel_PageRange.ResumeLayout(False)
        Me.RCPanel_PageRange.PerformLayout()
        Me.RCPanel_Othres.ResumeLayout(False)
        Me.RCPanel_Othres.PerformLayout()
        Me.RCPanel_ConservePaper.ResumeLayout(False)
        Me.RCPanel_Copies.ResumeLayout(False)
        Me.RCPanel_Copies.PerformLayout()
        Me.RCPanel_PrinterAndMedium.ResumeLayout(False)
        Me.RCPanel_PrinterAndMedium.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RCST_Line4 As System.Windows.Forms.Label
    Friend WithEvents RCST_RangeAndCopies As System.Windows.Forms.Label
    Friend WithEvents RCST_CopiesTitle As System.Windows.Forms.Label
    Friend WithEvents RCST_CopiesLabel As System.Windows.Forms.Label
    Friend WithEvents RCUD_Copies As System.Windows.Forms.NumericUpDown
    Friend WithEvents RCST_ToPageLabel As System.Windows.Forms.Label
    Friend WithEvents RCUD_ToPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents RCST_FromPageLabel As System.Windows.Forms.Label
    Friend WithEvents RCUD_FromPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents RCRB_PageRange As System.Windows.Forms.RadioButton
    Friend WithEvents RCRB_AllPages As System.Windows.Forms.RadioButton
    Friend WithEvents RCCMB_MediaType As System.Windows.Forms.ComboBox
    Friend WithEvents RCST_MediaTypeTitle As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintPagePanelLine2 As System.Windows.Forms.Label
    Friend WithEvents RCST_PrintPagePanelLine1 As System.Windows.Forms.Label
    Friend WithEvents RCST_PrinterNameLabel As System.Windows.Forms.Label
    Friend WithEvents RCST_PrinterNameTitle As System.Windows.Forms.Label
    Friend WithEvents RCBTN_PreviewButton As System.Windows.Forms.Button
    Friend WithEvents RCRB_CurrentPage As System.Windows.Forms.RadioButton
    Friend WithEvents RCST_FromPageLimitLabel As System.Windows.Forms.Label
    Friend WithEvents RCST_ToPageLimitLabel As System.Windows.Forms.Label
    Friend WithEvents RCP_ButtonsOnPrintSettings As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RCPanel_PageRange As System.Windows.Forms.Panel
    Friend WithEvents RCPanel_Othres As System.Windows.Forms.Panel
    Friend WithEvents RCCB_SkipBlankArea As System.Windows.Forms.CheckBox
    Friend WithEvents RCST_PrintPagePanelLine3 As System.Windows.Forms.Label
    Friend WithEvents RCPanel_ConservePaper As System.Windows.Forms.Panel
    Friend WithEvents RCPanel_Copies As System.Windows.Forms.Panel
    Friend WithEvents RCPanel_PrinterAndMedium As System.Windows.Forms.Panel
    Friend WithEvents RCCB_DraftPrint As System.Windows.Forms.CheckBox
    Friend WithEvents RCCB_Saturation As System.Windows.Forms.CheckBox

End Class
