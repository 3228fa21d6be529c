' Excel menu page of the printing wizard, where two buttons let the user print the whole sheet or
' only the current selection. Both choices measure the print area, write its width and height into
' the SDK settings and move the wizard to the large-print layout phase. The choice is carried by
' PrintArea on the shared CommonExcel object: an empty string means the whole sheet, otherwise it
' holds the R1C1 address of the selection. When a preset print area or direct print is in use,
' OnEnterMenu skips the buttons and does the measuring itself. m_bPassedLoad tells OnEnterMenu
' whether a choice was made since Load.
Imports Excel = Microsoft.Office.Interop.Excel
Imports PPT = Microsoft.Office.Interop.PowerPoint
Imports WORD = Microsoft.Office.Interop.Word
Imports System.Windows.Forms

Partial Friend Class UC_PrintMenuForExcel
	Inherits PrintMenuBase

    ''' <summary>
    ''' Holds the same object as the base's m_comObj, typed as CommonExcel.
    ''' </summary>
    Private m_comExcel As CommonExcel

    ''' <summary>
    ''' Created over the designer buttons in the constructor; ShowRCST_GetPaperSizeInfomation hides
    ''' and shows them together with those buttons.
    ''' </summary>
    Private m_allPrintBtn As RoundCornerButton
    Private m_selectPrintBtn As RoundCornerButton

    ''' <summary>
    ''' Load sets this to True and a completed menu choice sets it to False; OnEnterMenu restores
    ''' the user's Excel settings only while it is False.
    ''' </summary>
    Private m_bPassedLoad As Boolean


    Public Sub New(ByRef mainDlg As RCD_PrintingWizard, ByRef comObj As CommonBase)
        MyBase.New(mainDlg, comObj)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        m_comExcel = comObj

        m_allPrintBtn = New RoundCornerButton(Me, RCBTN_AllPrint, True, 2)
        m_selectPrintBtn = New RoundCornerButton(Me, RCBTN_SelectPrint, True, 2)

        ' The wrappers feed the same hover handlers that the designer buttons use, so the info
        ' label changes either way.
        AddHandler m_allPrintBtn.MouseEnter, AddressOf RCBTN_AllPrint_MouseEnter
        AddHandler m_selectPrintBtn.MouseEnter, AddressOf RCBTN_SelectPrint_MouseEnter

        AddHandler m_allPrintBtn.MouseLeave, AddressOf RCBTN_MouseLeave
        AddHandler m_selectPrintBtn.MouseLeave, AddressOf RCBTN_MouseLeave


        ' The label starts with the general hint, which RCBTN_MouseLeave puts back.
        RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_COM_MenuInfo
    End Sub



    ''' <summary>
    ''' Lets the wizard select a mode without a click; full-bleed mode is rejected with a critical
    ''' error.
    ''' </summary>
    Public Sub ForceMenuBtnClick(ByVal mode As PrintWizSetting.PRTWIZ_MODE)
        If (mode = PrintWizSetting.PRTWIZ_MODE.MODE_FULLBLEED) Then
            Throw New ExceptionCriticalError(Nothing)
        End If

        OnEnterMenu()

        ' The Then branch is empty because OnEnterMenu switches the layout itself in this case.
        ' Otherwise the title follows PrintArea: an empty string gives the all-print caption and
        ' any other value gives the selection caption.
        If ((m_comExcel.bUsePrintArea Or m_comExcel.IsExcelDirectPrint) = True) Then
        Else
            Dim layoutTitleText As String

            If (m_comExcel.PrintArea = "") Then
                layoutTitleText = RCST_AllPrint.Text
            Else
                layoutTitleText = RCST_SelectPrint.Text
            End If

            m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_LARGE, layoutTitleText)
        End If

    End Sub

    ''' <summary>
    ''' Handles clicks on both buttons. A missing target printer sets the wizard's DialogResult to
    ''' No, other ExceptionBase errors set Cancel, and any other exception is wrapped in a critical
    ''' error and then sets Cancel.
    ''' </summary>
    Private Sub OnMenuButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_AllPrint.Click, RCBTN_SelectPrint.Click
        Try

            If CommonBase.CheckPrinterExist(m_comExcel.TargetPrinter) = False Then
                Throw New ExceptionSpecifiedPrinterNotFound
            End If

            If sender Is RCBTN_AllPrint Then
                MenuButton_PrintAll_proc(False)
            Else
                MenuButton_PrintSelected_proc(False)
            End If

        Catch ex As ExceptionSpecifiedPrinterNotFound
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.No
        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Dim criticalError As New ExceptionCriticalError(ex)
            criticalError.ShowErrMsgBox()
            m_mainDlg.DialogResult = DialogResult.Cancel
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub MenuButton_PrintAll_proc(ByVal suppressConfirm As Boolean)
        ' Clearing PrintArea marks the whole sheet as the target before it is measured.
        m_comExcel.PrintArea = ""
        MenuButton_Common_proc(RCST_AllPrint.Text)
    End Sub

    Private Sub MenuButton_PrintSelected_proc(ByVal suppressConfirm As Boolean)

        ' Only a Range with more than one cell is accepted. A single cell, or a selection that is
        ' not a range, shows a warning and returns with PrintArea unchanged. For example,
        ' selecting A1:C4 (12 cells) stores "R1C1:R4C3".
        If (TypeOf m_comExcel.Selection Is Excel.Range) Then
            Dim rng As Excel.Range = m_comExcel.Selection
            If (rng.Count <= 1) Then
                MsgBox(My.Resources.Resource.RCSTR_SelectOne, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
                Return
            Else
                m_comExcel.PrintArea = rng.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlR1C1)
            End If
        Else
            MsgBox(My.Resources.Resource.RCSTR_SelectOne, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
            Return
        End If

        MenuButton_Common_proc(RCST_SelectPrint.Text)

    End Sub

    ''' <summary>
    ''' Cancel is disabled and the buttons are swapped for the measuring notice while the size is
    ''' computed.
    ''' </summary>
    Private Sub MenuButton_Common_proc(ByVal layoutTitleText As String)
        Dim szPrintSize As Size
        m_mainDlg.RCBTN_Cancel.Enabled = False

        Me.ShowRCST_GetPaperSizeInfomation(True)

        ' The rapid-analysis case uses a different measuring call; both results feed the same SDK
        ' paper fields.
        If m_comExcel.IsXLRapidAnalysis Then
            szPrintSize = m_comExcel.GetPrintAreaSize2_1st()
        Else
            szPrintSize = m_comExcel.GetPrintAreaSize()
        End If

        ' Size is a structure, so comparing it with Nothing tests for 0x0. That result cancels the
        ' wizard and puts the buttons back.
        If szPrintSize = Nothing Then
            m_mainDlg.DialogResult = DialogResult.Cancel

            m_mainDlg.RCBTN_Cancel.Enabled = True
            Me.ShowRCST_GetPaperSizeInfomation(False)
            Exit Sub
        End If

        m_comExcel.SDKSetting.PS_InPaperWidth = szPrintSize.Width
        m_comExcel.SDKSetting.PS_InPaperHeight = szPrintSize.Height

        m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_LARGE, layoutTitleText)

        m_mainDlg.RCBTN_Cancel.Enabled = True

        ' Cleared so that a later OnEnterMenu restores the user's Excel settings.
        m_bPassedLoad = False

        ' When binding is unavailable, it is forced off in the UI settings, its button is disabled
        ' and the preview is updated to match.
        If m_comExcel.CheckBindingStatus = BINDING_STATUS.DISABLE Then
            m_comExcel.UISettings.BindingIsForceDisabled = True
            m_mainDlg.RCBTN_BINDING.Enabled = False
            m_mainDlg.ChangePreviewImageBinding()
        End If
    End Sub

    Private Sub RCBTN_AllPrint_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_AllPrint.MouseEnter
        RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_PW_AllPrintInfo
    End Sub

    Private Sub RCBTN_SelectPrint_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_SelectPrint.MouseEnter
        RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_PW_SelectPrintInfo
    End Sub

    ''' <summary>
    ''' Every show or hide moves focus to the all-print button.
    ''' </summary>
    Private Sub UC_PrintMenuForExcel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            m_allPrintBtn.Focus()
        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Dim criticalError As New ExceptionCriticalError(ex)
            criticalError.ShowErrMsgBox()
            m_mainDlg.DialogResult = DialogResult.Cancel
            Exit Sub
        End Try
    End Sub

    Private Sub RCBTN_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_AllPrint.MouseLeave, RCBTN_SelectPrint.MouseLeave
        RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_COM_MenuInfo
    End Sub

    ''' <summary>
    ''' Marks Load as passed and commits the SDK settings; a failed commit becomes a critical error
    ''' that cancels the wizard.
    ''' </summary>
    Private Sub UC_PrintMenuForExcel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            m_bPassedLoad = True
            If m_comExcel.SDKSetting.CommitSettings = False Then
                Throw New ExceptionCriticalError(Nothing)
            End If
        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            Dim criticalError As New ExceptionCriticalError(ex)
            criticalError.ShowErrMsgBox()
            m_mainDlg.DialogResult = DialogResult.Cancel
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' With a preset print area or direct print, outside recover mode the size is measured as in
    ''' MenuButton_Common_proc, while in recover mode the page is hidden and the stored SDK size is
    ''' kept; both cases then go to the large layout. Without those flags, recover mode only hides
    ''' the page. Otherwise the buttons are shown again, and the user's settings and screen updating
    ''' are restored if a choice was made since Load.
    ''' </summary>
    Public Overrides Sub OnEnterMenu()
        If ((m_comExcel.bUsePrintArea Or m_comExcel.IsExcelDirectPrint) = True) Then
            m_mainDlg.RCBTN_Cancel.Enabled = False

            If m_mainDlg.IsRecoverMode = False Then
                Me.ShowRCST_GetPaperSizeInfomation(True)

                Dim printSize As Size
                If m_comExcel.IsXLRapidAnalysis Then
                    printSize = m_comExcel.GetPrintAreaSize2_1st()
                Else
                    printSize = m_comExcel.GetPrintAreaSize()
                End If

                ' A 0x0 size cancels the wizard; unlike MenuButton_Common_proc, the buttons are
                ' not shown again here.
                If printSize = Nothing Then
                    m_mainDlg.RCBTN_Cancel.Enabled = True
                    m_mainDlg.DialogResult = DialogResult.Cancel
                    Exit Sub
                End If

                m_comExcel.SDKSetting.PS_InPaperWidth = printSize.Width
                m_comExcel.SDKSetting.PS_InPaperHeight = printSize.Height
            Else
                RCST_GetPaperSizeInfomation.Visible = False
                Me.Visible = False
                m_comExcel.DoEvents()
            End If
            m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_LARGE, My.Resources.Resource.RCST_LargePrint_Text)

            m_mainDlg.RCBTN_Cancel.Enabled = True

        Else
            If m_mainDlg.IsRecoverMode = True Then
                RCST_GetPaperSizeInfomation.Visible = False
                Me.Visible = False
                m_comExcel.DoEvents()
            Else
                ShowRCST_GetPaperSizeInfomation(False)
                If Not m_bPassedLoad Then
                    m_comExcel.RestoreUserSettings()
                    m_comExcel.AppScreenUpdating = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' True shows only the measuring notice, and False shows both choices and the hint label
    ''' instead. DoEvents is called afterwards so the change can appear before measuring starts.
    ''' </summary>
    Private Sub ShowRCST_GetPaperSizeInfomation(ByVal bShow As Boolean)
        m_allPrintBtn.Visible = Not bShow
        Me.RCST_AllPrint.Visible = Not bShow

        m_selectPrintBtn.Visible = Not bShow
        Me.RCST_SelectPrint.Visible = Not bShow

        Me.RCST_PrintMenuButtonInfoLabel.Visible = Not bShow

        Me.RCST_GetPaperSizeInfomation.Visible = bShow

        m_comExcel.DoEvents()
    End Sub


    ''' <summary>
    ''' Both designer buttons are always enabled or disabled together.
    ''' </summary>
    Public Overrides Sub SetMenuIcon(ByVal bShow As Boolean)
        If bShow Then
            Me.RCBTN_AllPrint.Enabled = True
            Me.RCBTN_SelectPrint.Enabled = True
        Else
            Me.RCBTN_AllPrint.Enabled = False
            Me.RCBTN_SelectPrint.Enabled = False
        End If
    End Sub

End Class
