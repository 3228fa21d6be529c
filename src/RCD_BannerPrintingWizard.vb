Option Explicit On

''' <summary>
''' Banner wizard. The first page asks for the kind of long sheet, a banner or a hanging scroll;
''' the setting page then edits that sheet on the roll. Finishing applies the sheet and closes
''' with OK. Cancel closes without applying, and No tells the caller that the printer has gone,
''' so that it lists the printers again.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend Class RCD_BannerPrintingWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The kind of long sheet.
    ''' </summary>
    Public Enum SettingMode
        ''' <summary>
        ''' The sheet runs along the roll and is read sideways: the page is landscape, and the
        ''' preview draws the sheet lying on its side.
        ''' </summary>
        Banner
        ''' <summary>
        ''' The sheet hangs from the roll: the page is portrait.
        ''' </summary>
        HangingScroll
    End Enum

    Private m_common As CommonBase
    Private m_settingPanel As BannerSettingPreviewPanel

    ''' <summary>
    ''' The host application is reached through commonObj, so application is not kept.
    ''' </summary>
    Public Sub New(ByVal commonObj As CommonBase, ByVal application As Object)
        InitializeComponent()
        m_common = commonObj

        Me.Text = My.Resources.Resource.RCSTR_BW_TitleBar_Title
        RCBTN_Back.Text = My.Resources.Resource.RCSTR_BackBtnText
        RCBTN_Banner.Text = My.Resources.Resource.RCSTR_BW_TitleBanner
        LABEL_BannerDescription.Text = My.Resources.Resource.RCSTR_BW_BannerDescription
        RCBTN_Scroll.Text = My.Resources.Resource.RCSTR_BW_TitleScroll
        LABEL_ScrollDescription.Text = My.Resources.Resource.RCSTR_BW_ScrollDescription
        LABEL_InfoMsg.Text = My.Resources.Resource.RCSTR_BW_InfoMsg
        PNL_Cutline.BackgroundImage = My.Resources.Resource.cutline

        ' The setting page takes its size from BasePanel, so it is made after InitializeComponent.
        m_settingPanel = New BannerSettingPreviewPanel(Me, m_common)
        BasePanel.Controls.Add(m_settingPanel)
        GoSelection()
    End Sub

    ''' <summary>
    ''' Shows the selection page; nothing can be finished from it.
    ''' </summary>
    Public Sub GoSelection()
        m_settingPanel.Visible = False
        SelectionPanel.Visible = True
        LABEL_Title.Text = My.Resources.Resource.RCSTR_BW_TitleMenu
        LABEL_Info.Text = My.Resources.Resource.RCSTR_BW_MenuInfo
        LABEL_InfoMsg.Visible = False
        RCBTN_Back.Enabled = False
        RCBTN_OK.Enabled = False
    End Sub

    Private Sub GoSetting(ByVal mode As SettingMode)
        SelectionPanel.Visible = False
        m_settingPanel.SettingMode = mode
        If mode = SettingMode.Banner Then
            LABEL_Title.Text = My.Resources.Resource.RCSTR_BW_TitleBanner
            LABEL_Info.Text = My.Resources.Resource.RCSTR_BW_Info_L
        Else
            LABEL_Title.Text = My.Resources.Resource.RCSTR_BW_TitleScroll
            LABEL_Info.Text = My.Resources.Resource.RCSTR_BW_Info_P
        End If
        LABEL_InfoMsg.Visible = True
        RCBTN_Back.Enabled = True
        RCBTN_OK.Enabled = True
        m_settingPanel.Visible = True
    End Sub

    Private Sub RCBTN_Banner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Banner.Click
        GoSetting(SettingMode.Banner)
    End Sub

    Private Sub RCBTN_Scroll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Scroll.Click
        GoSetting(SettingMode.HangingScroll)
    End Sub

    Private Sub RCBTN_Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Back.Click
        CType(m_settingPanel, BannerPanelBaseIF).GoPrev()
    End Sub

    ''' <summary>
    ''' A refused sheet keeps the wizard open; an error closes it with Cancel, or with No when the
    ''' printer is no longer installed.
    ''' </summary>
    Private Sub RCBTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_OK.Click
        Try
            If Not CommonBase.CheckPrinterExist(m_common.TargetPrinter) Then
                Throw New ExceptionSpecifiedPrinterNotFound
            End If
            If Not CType(m_settingPanel, BannerPanelBaseIF).CommitSetting() Then
                Return
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As ExceptionSpecifiedPrinterNotFound
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.No

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Dim exNew As New ExceptionCriticalError(ex)
            exNew.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Try
    End Sub

End Class
