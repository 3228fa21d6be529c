' Hosts the print-settings page of the printing wizard. The constructor stores the wizard, the
' shared CommonBase object and the wizard state. Load binds check boxes to UISettings, fills the
' media list, sets the copies and page limits, adapts the range panel to the host application, and
' then either restores earlier wizard settings or applies defaults. Each change handler writes its
' value into CommonBase or its SDKSetting and calls showPrintButton. A handler that fails shows a
' critical message, sets the wizard's DialogResult to Cancel and closes the wizard.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices


''' <summary>
''' 個人印刷設定ダイアログクラス
''' </summary>
''' <remarks></remarks>
Friend Class UC_PrintSettings

#Region "Field"
#Region "private"
    ''' <summary>
    ''' 印刷ウィザードダイアログへのリファレンス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mainDlg As RCD_PrintingWizard

    ''' <summary>
    ''' 共通クラスへのリファレンス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_comObj As CommonBase

    ''' <summary>
    ''' Holds the Integer state from the constructor as PW_STATE. Load reads it only to decide
    ''' whether the wizard's add-preset button is enabled.
    ''' </summary>
    Private m_pwState As PW_STATE

    ''' <summary>
    ''' The list order AllPages, CurrentPage, PageRange is the base order that CollectRBTabOrder
    ''' rotates.
    ''' </summary>
    Private m_radioBtnList As List(Of System.Windows.Forms.RadioButton) '印刷レンジのRadioButtonのリスト
#End Region
#End Region

#Region "Normal"
#Region "Constructor"
    Public Sub New(ByRef mainDlg As RCD_PrintingWizard, ByRef comObj As CommonBase, state As Integer)
        ' コントロールの初期化
        m_mainDlg = mainDlg
        m_comObj = comObj
        m_pwState = state
        InitializeComponent()
        ' The list is built after InitializeComponent because the radio buttons exist only after
        ' that call. Built earlier, it would hold Nothing entries.
        m_radioBtnList = New List(Of System.Windows.Forms.RadioButton)
        m_radioBtnList.Add(RCRB_AllPages)
        m_radioBtnList.Add(RCRB_CurrentPage)
        m_radioBtnList.Add(RCRB_PageRange)
    End Sub
#End Region
#Region "UserControl Events"
    ''' <summary>
    ''' 画面初期化処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UC_PrintSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Without the shared object no binding or limit is set up, and the controls keep their
        ' designer state.
        If m_comObj Is Nothing Then
            Return
        End If
        Try
            ' 「ドラフト印刷」のBindingSource
            RCCB_DraftPrint.DataBindings.Add(New Binding("Checked",
                                                         m_comObj.UISettings,
                                                         "IsDraftPrint",
                                                         False, DataSourceUpdateMode.OnPropertyChanged))


            ' OnPropertyChanged writes the Checked value back to UISettings as soon as it toggles.
            ' Code that sets Checked later, as recovery does, therefore also updates UISettings.
            RCCB_Saturation.DataBindings.Add(New Binding("Checked",
                                                         m_comObj.UISettings,
                                                         "IsSaturation",
                                                         False, DataSourceUpdateMode.OnPropertyChanged))

            ' 「背景をスキップ」のBindingSource
            RCCB_SkipBlankArea.DataBindings.Add(New Binding("Checked",
                                                            m_comObj.UISettings,
                                                            "IsSkipBlankArea",
                                                            False, DataSourceUpdateMode.OnPropertyChanged))
            ' UISettings decides when skip-blank can be used; the check box only follows its flag.
            RCCB_SkipBlankArea.DataBindings.Add(New Binding("Enabled",
                                                            m_comObj.UISettings,
                                                            "IsSkipBlankAreaEnabled",
                                                            False, DataSourceUpdateMode.OnPropertyChanged))

            ' 「プリセットとして保存」は印刷設定メニューをクリックして印刷ウィザードを呼び出した時のみ使える
            m_mainDlg.RCBTN_AddPreset.Enabled = Not (m_pwState = PW_STATE.PW_STATE_PRESET)

            ' 印刷するページ範囲が選択可能かをセットアップ
            Select Case m_comObj.AppliType
                ' Excel hides the whole page-range panel. Word and PowerPoint relabel the three
                ' range buttons and hide the conserve-paper panel. Any other application type
                ' keeps the designer texts and panels.
                Case APPLI_TYPE.APPLI_EXCEL
                    RCPanel_PageRange.Visible = False
                Case APPLI_TYPE.APPLI_WORD
                    RCRB_AllPages.Text = My.Resources.Resource.RCSTR_PrintRangeAll
                    RCRB_CurrentPage.Text = My.Resources.Resource.RCSTR_PrintRangeCurrent
                    RCRB_PageRange.Text = My.Resources.Resource.RCSTR_PrintRangeSpecified
                    RCPanel_ConservePaper.Visible = False
                Case APPLI_TYPE.APPLI_POWERPOINT
                    RCRB_AllPages.Text = My.Resources.Resource.RCSTR_PrintRangeAllPPT
                    RCRB_CurrentPage.Text = My.Resources.Resource.RCSTR_PrintRangeCurrentPPT
                    RCRB_PageRange.Text = My.Resources.Resource.RCSTR_PrintRangeSpecifiedPPT
                    RCPanel_ConservePaper.Visible = False
            End Select

            ' 「給紙方法」のBindingSource
            Dim targetMediaTypeName As String = m_comObj.SDKSetting.PS_MediaTypeName
            ' The media name is read before DataSource is assigned. Binding the list can select an
            ' item and raise SelectedIndexChanged, which overwrites PS_MediaTypeName with the
            ' combo text. The list offered depends on PS_FullBleed.
            RCCMB_MediaType.DataSource = m_comObj.SDKSetting.PS_MediaTypeItemList(m_comObj.SDKSetting.PS_FullBleed)
            ' A missing list sets the wizard result to Cancel and returns early, so none of the
            ' later limits, labels or defaults are set.
            If RCCMB_MediaType.DataSource Is Nothing Then
                MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.TitleBar_Title)
                m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Return
            End If

            ' 「給紙方法」欄への設定
            If Not targetMediaTypeName Is Nothing Then
                ' A Nothing name leaves whatever item the data binding selected.
                RCCMB_MediaType.Text = targetMediaTypeName
            End If

            ' 「部数」欄の最大値/最小値の設定
            Const COPIES_MIN_VALUE As Short = 1
            ' The limits are set before any Value. A value outside Minimum..Maximum throws
            ' ArgumentOutOfRangeException, which the Catch below turns into Cancel and Close.
            ' Setting Minimum to 1 already pulls the control up to 1, so a stored 1 needs no
            ' assignment.
            Const COPIES_MAX_VALUE As Short = 999
            ' PS_Copies is a Short and RCUD_Copies_ValueChanged writes it back with
            ' Convert.ToInt16. The 1..999 range always fits.
            Dim targetCopies As Short = m_comObj.SDKSetting.PS_Copies
            RCUD_Copies.Minimum = COPIES_MIN_VALUE
            RCUD_Copies.Maximum = COPIES_MAX_VALUE

            ' 「部数」欄の設定
            If Not (targetCopies = COPIES_MIN_VALUE) Then

                ' デフォルト値が最小値でないならば、
                ' 必要なSDKメソッドを呼び出した上で値取得
                RCUD_Copies.Value = targetCopies
            End If

            ' プリンタ名の設定
            RCST_PrinterNameLabel.Text = m_comObj.TargetPrinter

            ' Both page controls get the document page count as their maximum, while their minimum
            ' stays as designed.
            Dim pagesCount As Integer = m_comObj.AppPagesCount
            RCUD_FromPage.Maximum = pagesCount
            RCUD_ToPage.Maximum = pagesCount

            ' Each limit label's designer text carries {0} and {1} placeholders, filled once here
            ' with the control's minimum and maximum. For copies the label shows 1 and 999.
            RCST_CopiesLabel.Text = String.Format(RCST_CopiesLabel.Text, RCUD_Copies.Minimum, RCUD_Copies.Maximum)
            RCST_FromPageLimitLabel.Text = String.Format(RCST_FromPageLimitLabel.Text, RCUD_FromPage.Minimum, RCUD_FromPage.Maximum)
            ' This binding makes each limit label follow its page label's Enabled state.
            ' RCRB_PageRange_CheckedChanged also sets both directly.
            RCST_FromPageLimitLabel.DataBindings.Add("Enabled", Me.RCST_FromPageLabel, "Enabled", False, DataSourceUpdateMode.OnPropertyChanged)
            RCST_ToPageLimitLabel.Text = String.Format(RCST_ToPageLimitLabel.Text, RCUD_ToPage.Minimum, RCUD_ToPage.Maximum)
            RCST_ToPageLimitLabel.DataBindings.Add("Enabled", Me.RCST_ToPageLabel, "Enabled", False, DataSourceUpdateMode.OnPropertyChanged)

            ' Restoring checks a range button first and then sets the values. Each assignment
            ' raises its ValueChanged or CheckedChanged handler, so CommonBase and UISettings
            ' receive the restored values too. A range outside the three cases leaves no button
            ' checked.
            If m_mainDlg.IsRecoverMode Then '印刷設定の復元

                ' プレビューボタンを選択状態
                Me.ActiveControl = RCBTN_PreviewButton

                '印刷設定を復元
                Select Case (m_mainDlg.PrtWizSetting.PrintRange)
                    Case RANGE.ALL
                        RCRB_AllPages.Checked = True
                    Case RANGE.CURRENT
                        RCRB_CurrentPage.Checked = True
                    Case RANGE.FROMTO
                        RCRB_PageRange.Checked = True
                    Case Else
                End Select

                RCUD_FromPage.Value = m_mainDlg.PrtWizSetting.FromPage
                RCUD_ToPage.Value = m_mainDlg.PrtWizSetting.ToPage
                RCUD_Copies.Value = m_mainDlg.PrtWizSetting.Copies
                ' Through the Checked binding this also stores the restored draft flag in
                ' UISettings.IsDraftPrint; the next line does the same for IsSaturation.
                RCCB_DraftPrint.Checked = m_mainDlg.PrtWizSetting.DraftPrint
                RCCB_Saturation.Checked = m_mainDlg.PrtWizSetting.IsSaturation
            Else ' 印刷設定の初期化

                ' Checking AllPages raises its CheckedChanged, which sets PrintOutRange to ALL and
                ' gives AllPages TabIndex 0.
                RCCMB_MediaType.Focus()
                RCRB_AllPages.Checked = True
            End If

        Catch ex As Exception
            ' Any failure while loading ends the whole wizard with Cancel.
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The new name is stored first, and then draft support is queried with SDKSetting's
    ''' PS_MediaType. When draft is unsupported, unchecking it also clears UISettings.IsDraftPrint
    ''' through the binding.
    ''' </summary>
    Private Sub RCCMB_MediaType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RCCMB_MediaType.SelectedIndexChanged
        Try
            ' 「給紙方法」
            m_comObj.SDKSetting.PS_MediaTypeName = Me.RCCMB_MediaType.Text
            ' 「ドラフト印刷」
            With m_comObj.SDKSetting
                ' This is only the Enabled state set by code; the draft box has no Enabled
                ' binding.
                Me.RCCB_DraftPrint.Enabled = .SDKObj.IsDraftPrintSupported(.PS_MediaType)
                If Not Me.RCCB_DraftPrint.Enabled Then
                    Me.RCCB_DraftPrint.Checked = False
                End If
            End With
            showPrintButton()
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    Private Sub RCUD_Copies_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCUD_Copies.ValueChanged
        Try
            ' The Decimal value is converted to Short for the SDK setting.
            m_comObj.SDKSetting.PS_Copies = Convert.ToInt16(RCUD_Copies.Value)
            showPrintButton()
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck. Each range handler writes its own RANGE
    ''' whatever its Checked state, so PrintOutRange is right only because the newly checked
    ''' button's handler runs last.
    ''' </summary>
    Private Sub RCRB_PageRange_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCRB_PageRange.CheckedChanged
        Try
            'チェックボックスの状態に応じて、コントロールの活性状態を設定
            Dim pageRangeChecked As Boolean = RCRB_PageRange.Checked
            ' Page inputs and their labels are usable only while the page range is selected. The
            ' limit labels also follow the page labels through their bindings.
            Me.RCUD_FromPage.Enabled = pageRangeChecked
            Me.RCUD_ToPage.Enabled = pageRangeChecked
            Me.RCST_FromPageLabel.Enabled = pageRangeChecked
            Me.RCST_ToPageLabel.Enabled = pageRangeChecked
            Me.RCST_FromPageLimitLabel.Enabled = pageRangeChecked
            Me.RCST_ToPageLimitLabel.Enabled = pageRangeChecked

            showPrintButton()

            ' Both page numbers are copied each time, so CommonBase holds the current pair even if
            ' neither value changed. Nothing here requires FromPage to be at most ToPage.
            m_comObj.PrintOutRange = RANGE.FROMTO
            m_comObj.FromPage = Convert.ToInt32(RCUD_FromPage.Value)
            m_comObj.ToPage = Convert.ToInt32(RCUD_ToPage.Value)
            If RCRB_PageRange.Checked = True Then
                CollectRBTabOrder(RCRB_PageRange)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each Catch picks the wizard outcome. Already-error and paper-too-small set None and keep the
    ''' wizard open. Printer not found closes with No, and a missing dummy printer closes with
    ''' Abort. Other ExceptionBase errors close with Cancel. Any other exception is wrapped in
    ''' ExceptionCriticalError before the same Cancel and Close. VB uses the first Catch whose type
    ''' matches, so the specific types must stay before ExceptionBase.
    ''' </summary>
    Private Sub RCBTN_PreviewButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RCBTN_PreviewButton.Click
        'このイベントが発生するたびに印刷設定が保存される
        Try
            m_mainDlg.PrintOrPreview(True)
        Catch ex As ExceptionAlreadyError
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.None
        Catch ex As ExceptionInPaperTooSmall
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.None
        Catch ex As ExceptionSpecifiedPrinterNotFound
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.No
            m_mainDlg.Close()
        Catch ex As ExceptionDmyPrinterNotFound
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Abort
            m_mainDlg.Close()
        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        Catch ex As Exception
            Dim criticalError As ExceptionCriticalError = New ExceptionCriticalError(ex)
            criticalError.ShowErrMsgBox()
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other range handlers: the range is written on check and on uncheck, and
    ''' tab order is rotated only on check.
    ''' </summary>
    Private Sub RCRB_AllPages_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCRB_AllPages.CheckedChanged
        Try
            showPrintButton()

            m_comObj.PrintOutRange = RANGE.ALL
            If RCRB_AllPages.Checked = True Then
                CollectRBTabOrder(RCRB_AllPages)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    Private Sub RCRB_CurrentPage_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCRB_CurrentPage.CheckedChanged
        Try
            showPrintButton()
            m_comObj.PrintOutRange = RANGE.CURRENT

            If RCRB_CurrentPage.Checked = True Then
                CollectRBTabOrder(RCRB_CurrentPage)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Tab順設定
    ''' </summary>
    ''' <param name="curChecked"></param>
    ''' <remarks></remarks>
    Private Sub CollectRBTabOrder(ByVal curChecked As System.Windows.Forms.RadioButton)
        ' Rotates tab order so the checked button gets TabIndex 0 and the rest follow in list
        ' order, wrapping around. Example with CurrentPage checked: the first loop skips AllPages,
        ' then gives CurrentPage 0 and PageRange 1. The second loop gives AllPages 2 and stops at
        ' CurrentPage.
        If m_radioBtnList Is Nothing Then
            Return
        End If
        Dim beforeChecked As Boolean = True
        Dim tabIndex As Integer = 0
        For Each radioBtn As System.Windows.Forms.RadioButton In m_radioBtnList
            ' Entries are skipped until the checked button is reached. From it on, every remaining
            ' entry is numbered.
            If beforeChecked And (Not Object.ReferenceEquals(radioBtn, curChecked)) Then
                Continue For
            End If
            beforeChecked = False
            radioBtn.TabIndex = tabIndex
            tabIndex += 1
        Next
        ' This wraps to the front of the list and numbers entries until the checked button. If
        ' curChecked is not in the list, the first loop numbers nothing and this loop gives 0, 1
        ' and 2 in list order.
        For Each radioBtn As System.Windows.Forms.RadioButton In m_radioBtnList
            If Object.ReferenceEquals(radioBtn, curChecked) Then
                Exit For
            End If
            radioBtn.TabIndex = tabIndex
            tabIndex += 1
        Next
    End Sub

    Private Sub RCUD_FromPage_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCUD_FromPage.ValueChanged
        Try
            showPrintButton()
            ' Only FromPage is stored; ToPage is handled by its own handler.
            m_comObj.FromPage = Convert.ToInt32(RCUD_FromPage.Value)
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    Private Sub RCUD_ToPage_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCUD_ToPage.ValueChanged
        Try
            showPrintButton()
            m_comObj.ToPage = Convert.ToInt32(RCUD_ToPage.Value)
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 部数/印刷の開始・終了ページのチェック
    ''' </summary>
    ''' <returns>範囲外の値があればFalse</returns>
    ''' <remarks></remarks>
    Public Function CheckNumericUpDownsOnPrintSetting() As Boolean
        ' The page values are validated only while enabled, that is only with the page range
        ' selected; copies are always validated. Checking stops at the first failure, in the order
        ' FromPage, ToPage, Copies.
        If RCUD_FromPage.Enabled Then ' FromPageの処理
            If Not CommonBase.CheckNumericUpDown(RCUD_FromPage) Then
                Return False
            End If
        End If

        If RCUD_ToPage.Enabled Then ' ToPageの処理
            If Not CommonBase.CheckNumericUpDown(RCUD_ToPage) Then
                Return False
            End If
        End If

        If Not CommonBase.CheckNumericUpDown(RCUD_Copies) Then
            Return False
        End If
        Return True
    End Function

    Private Sub RCCB_SkipBlankArea_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCCB_SkipBlankArea.CheckedChanged
        Try
            ' The checked state itself reaches UISettings.IsSkipBlankArea through the binding set
            ' up in Load. This handler only swaps the buttons.
            showPrintButton()
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    Private Sub RCCB_DraftPrint_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCCB_DraftPrint.CheckedChanged
        Try
            ' The draft flag reaches UISettings through its binding. This handler also runs when
            ' the media handler unchecks draft.
            showPrintButton()
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

    Private Sub RCCB_Saturation_CheckedChanged(sender As Object, e As EventArgs) Handles RCCB_Saturation.CheckedChanged
        Try
            ' Saturation also travels by binding. Only the Close and Print button swap happens
            ' here.
            showPrintButton()
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            m_mainDlg.DialogResult = System.Windows.Forms.DialogResult.Cancel
            m_mainDlg.Close()
        End Try
    End Sub

#End Region

#End Region

#Region "Private"
    ''' <summary>
    ''' プリントボタンを表示し、クローズボタンを非表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub showPrintButton()
        ' Any change on this page replaces Close with Print on the wizard. Nothing in this control
        ' switches them back.
        m_mainDlg.RCBTN_Close.Visible = False
        m_mainDlg.RCBTN_Print.Visible = True
    End Sub


#End Region
End Class
