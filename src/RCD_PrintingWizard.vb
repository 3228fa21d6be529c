' Runs a phased print dialog: the user picks a mode on a menu, adjusts layout (large, full bleed,
' N-up or preset), then reaches the print settings step to print or preview.
' ChangeControlsViewState moves between these phases. It stores the layout phase in m_WizardState,
' highlights the phase labels, creates or disposes each phase's user control and sets which
' buttons show. ChangePreviewImage redraws the preview and computes the output size, and sets the
' min/max size flags that PrintOrPreview later turns into confirmation prompts. All settings live
' in m_comObj and PrtWizSetting. A preview copies print values into PrtWizSetting and closes with
' Retry, so a wizard built with that setting can replay it.
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend Class RCD_PrintingWizard
    Inherits OfficeToolbar.WizardBase

#Region "Constants"

    ''' <summary>
    ''' Pixel gap between the preview paper edge and the roll-fit image, and between the image and
    ''' the cut line when full bleed is off.
    ''' </summary>
    Private Const MARGINSIZE As Integer = 5
    ''' <summary>
    ''' Pixel thickness of the binding strip that ChangePreviewImageBinding draws along one edge of
    ''' the preview paper.
    ''' </summary>
    Private Const PREVBINDINGSIZE As Integer = 6

#End Region

#Region "Fields"

    ''' <summary>
    ''' Shared with the menu and settings controls, which all receive it in their constructors; it
    ''' carries the SDK settings, the UI settings and both wait dialogs.
    ''' </summary>
    Public m_comObj As CommonBase

    ''' <summary>
    ''' Holds the last layout phase, never PW_STATE_PRINT, because ChangeControlsViewState skips
    ''' storing it. Prev from the print step therefore returns here, and the Next handler uses it to
    ''' pick the layout-specific work.
    ''' </summary>
    Private m_WizardState As PW_STATE

    ''' <summary>
    ''' Created once in New and only hidden afterwards. The other three controls are created on
    ''' demand and disposed when their phase is left, so none of them keeps values across a trip
    ''' back to the menu.
    ''' </summary>
    Private m_menuControls As PrintMenuBase
    Private m_psControls As UC_PrintSettings
    Private m_lsControls As UC_LayoutSettings
    Private m_prfControls As UC_ProfileSettings

    ''' <summary>
    ''' Caption of the chosen menu item, set by ChangingLayoutPhase and shown as the current phase
    ''' name in every layout state.
    ''' </summary>
    Private m_LayoutPhaseText As String

    ''' <summary>
    ''' Output size in tenths of a mm from the last ChangePreviewImage. Width comes from the
    ''' roll-fit paper size and height from the scaled output length. IsRequiredNUPWarning compares
    ''' the two to get the output orientation.
    ''' </summary>
    Private m_outSizeMm10 As Size

    ''' <summary>
    ''' Set by ChangePreviewImage and read only by PrintOrPreview, which asks the user before
    ''' printing when either one is True.
    ''' </summary>
    Private m_isShowMinSizeWarning As Boolean
    Private m_isShowMaxSizeWarning As Boolean

    ''' <summary>
    ''' Backing field for PrtWizSetting, assigned only in New.
    ''' </summary>
    Private m_prtWizSetting As PrintWizSetting

#End Region

#Region "Methods"

    ''' <summary>
    ''' Without a setting the wizard starts on its menu; with the setting of the wizard before it (after
    ''' a preview) it becomes that setting's target, and Shown replays it.
    ''' </summary>
    Public Sub New(ByVal comObj As CommonBase, ByVal prtWizSetting As PrintWizSetting)
        ' Set before InitializeComponent, whose layout already raises the preview's Resize.
        m_comObj = comObj
        InitializeComponent()

        ' Registers this dialog as the current wizard; the Disposed handler sets it back to
        ' Nothing.
        m_comObj.WizardDlgCur = Me

        If prtWizSetting Is Nothing Then
            ' A fresh setting has no TargetPrtWiz, so IsRecoverMode is False and Shown opens on
            ' the menu.
            prtWizSetting = New PrintWizSetting()
        Else
            prtWizSetting.TargetPrtWiz = Me
        End If
        Me.PrtWizSetting = prtWizSetting

        ' The menu control type depends on the host application. ForcePrtMenuBtnClick casts it
        ' back by the same test, so the two checks must stay in step.
        If m_comObj.AppliType = APPLI_TYPE.APPLI_EXCEL Then
            m_menuControls = New UC_PrintMenuForExcel(Me, m_comObj)
        Else
            m_menuControls = New UC_PrintMenu(Me, m_comObj)
        End If
        Me.Controls.Add(m_menuControls)
    End Sub

    ''' <summary>
    ''' True from construction with a previous setting until Shown has replayed it and cleared
    ''' TargetPrtWiz. ChangingLayoutPhase and CurRegSetID use it to tell a replay from a choice made
    ''' by the user.
    ''' </summary>
    Public ReadOnly Property IsRecoverMode() As Boolean
        Get
            If PrtWizSetting.TargetPrtWiz IsNot Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unhooks the rotation handler that SetStateToRotCtrl adds, so later rotation changes do not
    ''' reach a disposed form; removing a handler that was never added does nothing.
    ''' </summary>
    Private Sub RCD_PrintingWizard_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        RemoveHandler m_comObj.UISettings.RotationSettingChanged, AddressOf LayoutRotationChanged

        m_comObj.WizardDlgCur = Nothing

    End Sub

    ''' <summary>
    ''' Starts in the menu phase with the menu icons off; Shown turns them on once the wizard is
    ''' visible.
    ''' </summary>
    Private Sub RCD_PrintingWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            m_menuControls.SetMenuIcon(False)

            m_WizardState = PW_STATE.PW_STATE_MENU
            RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_PrintMenuPhaseInfo

            ' These bindings make each step number label copy its phase label's colours.
            ' ChangeControlsViewState therefore only needs to colour the three phase labels.
            LABEL_ProgressNo1.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", Me.RCST_PrintMenuPhase, "ForeColor", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            LABEL_ProgressNo1.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", Me.RCST_PrintMenuPhase, "BackColor", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            LABEL_ProgressNo2.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", Me.RCST_LayoutSettingPhase, "ForeColor", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            LABEL_ProgressNo2.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", Me.RCST_LayoutSettingPhase, "BackColor", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            LABEL_ProgressNo3.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", Me.RCST_PrintPagePhase, "ForeColor", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            LABEL_ProgressNo3.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", Me.RCST_PrintPagePhase, "BackColor", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

            ' Outside Excel the binding button and its separator are hidden. The early Return
            ' skips the sheet-type check below, which only applies to Excel.
            If (m_comObj.AppliType <> APPLI_TYPE.APPLI_EXCEL) Then
                Me.RCBTN_BINDING.Enabled = False
                Me.RCBTN_BINDING.Visible = False
                Me.RCST_MiddleLine.Visible = False
                Return
            End If

            ' Binding is only allowed on normal sheets, so it is switched off for others.
            ' RCBTN_BINDING_Click refuses the dialog under the same test.
            If m_comObj.ExcelSheetType <> EXCEL_SHEET_TYPE.EXCEL_SHEET_NORMAL Then
                m_comObj.UISettings.IsBinding = False
            End If


        Catch ex As ExceptionBase
            ' A failure while loading sets Cancel as the result, which closes the dialog when it
            ' is shown modally.
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Dim objExError As New ExceptionCriticalError(ex)
            objExError.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    Private Sub RCD_PrintingWizard_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' Closes the shared wait dialog first, so it is not left over the wizard once the
            ' wizard appears.
            m_comObj.WaitDlg.CloseDialog()

            ' In recover mode the stored settings are replayed instead of entering the menu.
            ' Clearing TargetPrtWiz afterwards makes IsRecoverMode False for the rest of this
            ' wizard's life.
            If IsRecoverMode Then
                PrtWizSetting.RestoreSettings()
                PrtWizSetting.TargetPrtWiz = Nothing

            Else
                Me.Activate()
                m_menuControls.OnEnterMenu()
            End If
            m_menuControls.SetMenuIcon(True)

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return

        Catch ex As Exception
            Dim objExError As New ExceptionCriticalError(ex)
            objExError.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Runs a chain of checks. Failed environment checks throw typed exceptions that
    ''' RCBTN_Print_Click maps to a DialogResult; a declined warning or bad input returns and leaves
    ''' the wizard open. After the checks it calls PreparePrintOut and ends with Retry for a preview
    ''' or Yes for a print. It needs the print settings control, so it only works in the print
    ''' phase.
    ''' </summary>
    Public Sub PrintOrPreview(Optional ByVal isPreview As Boolean = False)

        ' Checked before the input boxes. The exception carries the smaller of the driver's
        ' minimum width and height.
        If Not m_comObj.IsXLRapidAnalysis() And m_comObj.IsLastCalcInPaperSizeBelowMin() Then
            Throw New ExceptionInPaperTooSmall(Math.Min(m_comObj.SDKSetting.DrvUDPMinSize.Width, m_comObj.SDKSetting.DrvUDPMinSize.Height))
        End If

        ' Invalid numeric input stops here with no exception, so the wizard simply stays on the
        ' print settings step.
        If Not m_psControls.CheckNumericUpDownsOnPrintSetting() Then
            Return

        ElseIf Not m_comObj.CheckPlugInExecute() Then
            Throw New ExceptionDmyPrinterNotFound

        ElseIf Not CommonBase.CheckPrinterExist(m_comObj.TargetPrinter) Then
            Throw New ExceptionSpecifiedPrinterNotFound

        ElseIf Not m_comObj.IsRollPaperEnabled(Nothing) Then
            Throw New ExceptionRollPaperDisabled(Nothing)

        ElseIf Not m_comObj.IsXLRapidAnalysis() And IsShowMinSizeWarning AndAlso MsgBoxResult.No = MsgBox(My.Resources.Resource.ERR_ShortHeight, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, My.Resources.Resource.RCSTR_Warning) Then
            Return
        End If

        ' The over-size flag also comes from ChangePreviewImage. The message shows the driver's
        ' maximum length in both mm and inches.
        If IsShowMaxSizeWarning Then
            Dim maxLengthMm As Integer
            Dim maxLengthInch As Double

            Dim msgTooLongRollLen As String

            ' Example: DrvUDPMaxSize.Height 180000 gives maxLengthMm 18000 and maxLengthInch 708.66.
            ' The inch value is truncated to two decimals, not rounded.
            maxLengthMm = CInt(Math.Truncate(m_comObj.SDKSetting.DrvUDPMaxSize.Height / 10))
            maxLengthInch = Math.Truncate(m_comObj.SDKSetting.DrvUDPMaxSize.Height / 2.54) / 100

            msgTooLongRollLen = String.Format(My.Resources.Resource.ERR_TooLongRollLen, maxLengthMm, maxLengthInch)

            If MsgBoxResult.No = MsgBox(msgTooLongRollLen, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, My.Resources.Resource.RCSTR_Warning) Then
                Return
            End If
        End If

        ' One more prompt for a small Excel data range; No returns with the wizard unchanged.
        If m_comObj.IsExcelSmallData AndAlso MsgBoxResult.No = MsgBox(My.Resources.Resource.ERR_ExcelSmallData, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, My.Resources.Resource.RCSTR_Warning) Then
            Return
        End If

        ' For a preview, the print range, copies, page range, draft and saturation values are
        ' saved into PrtWizSetting so the next wizard can restore them.
        If isPreview Then
            PrtWizSetting.PrintRange = m_comObj.PrintOutRange
            PrtWizSetting.Copies = m_comObj.SDKSetting.PS_Copies
            PrtWizSetting.FromPage = m_comObj.FromPage
            PrtWizSetting.ToPage = m_comObj.ToPage

            PrtWizSetting.DraftPrint = m_comObj.UISettings.IsDraftPrint
            PrtWizSetting.IsSaturation = m_comObj.UISettings.IsSaturation
        End If

        ' Normal path: the settings and the whole form are disabled, then DoEvents pumps messages
        ' so the disabled look is painted before the long preparation.
        If Not m_comObj.IsXLRapidAnalysis() Then

            m_psControls.Enabled = False
            Me.Enabled = False
            m_comObj.DoEvents()

            ' The roll fit size is set and the transaction settings are copied into the print
            ' settings before PreparePrintOut reads them.
            m_comObj.SetRollFitSize()
            m_comObj.UISettings.SetPrintSettingFromTransaction()

            ' On failure a real print rolls back the UI settings, but a preview keeps them. Either
            ' way the wizard closes with Cancel.
            If Not PreparePrintOut(isPreview) Then
                If Not isPreview Then
                    m_comObj.UISettings.RollBack()
                End If
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Return
            End If

        Else
            ' Rapid-analysis path: the print area is measured under a wait dialog whose message
            ' depends on whether this is a preview.
            Dim isUserCanceled As Boolean = Nothing

            m_psControls.Enabled = False
            Me.Enabled = False

            If isPreview Then
                m_comObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Preview, m_comObj.DlgParent)
                m_comObj.WaitDlg.KeepValue = True
            Else
                m_comObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Finalize, m_comObj.DlgParent)
            End If

            ' A False result has two meanings. If isUserCanceled is set the user stopped it and
            ' the result is Cancel; otherwise the data is too large and an exception is thrown.
            If Not m_comObj.GetPrintAreaSize2_2nd(isUserCanceled) Then
                ' The wait dialog must be closed and the controls re-enabled before returning or
                ' throwing. In this branch the wizard stays open unless the user canceled.
                m_comObj.WaitDlg.CloseDialog()
                m_comObj.WaitDlg.KeepValue = False

                m_psControls.Enabled = True
                Me.Enabled = True

                If isUserCanceled Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Return
                Else
                    Throw New ExceptionDataTooLargeXL(Nothing)
                End If
            End If

            ' Same step as the normal path, done only after the print area size is known.
            m_comObj.UISettings.SetPrintSettingFromTransaction()

            ' Failure here closes the wait dialog first, then follows the same rollback and Cancel
            ' rule as the normal path.
            If Not PreparePrintOut(isPreview) Then
                m_comObj.WaitDlg.CloseDialog()
                m_comObj.WaitDlg.KeepValue = False
                If Not isPreview Then
                    m_comObj.UISettings.RollBack()
                End If
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Return
            End If

            m_comObj.WaitDlg.CloseDialog()
        End If

        ' Retry tells the caller a preview was asked for; a wizard built from PrtWizSetting can
        ' then return to this state.
        If isPreview Then
            Me.DialogResult = Windows.Forms.DialogResult.Retry
            Me.Close()

        Else
            ' Preset mode commits with True and also restores the print settings, while the other
            ' modes commit with False; RCBTN_Close_Click uses the same rule.
            If PrtWizSetting.PrtWizMode = PrintWizSetting.PRTWIZ_MODE.MODE_PRESET Then
                m_comObj.UISettings.Commit(True)
                m_comObj.RestorePrintSettings(True)
            Else
                m_comObj.UISettings.Commit(False)
            End If
            ' Yes marks a finished print; setting DialogResult closes the dialog when it is shown
            ' modally.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If

    End Sub

    ''' <summary>
    ''' Maps each failure to a result. ExceptionAlreadyError and ExceptionInPaperTooSmall give None,
    ''' which keeps the wizard open. A missing printer gives No, a missing plug-in printer gives
    ''' Abort, and anything else gives Cancel. VB uses the first matching Catch, so the specific
    ''' types must stay above ExceptionBase if they derive from it.
    ''' </summary>
    Private Sub RCBTN_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Print.Click
        Try
            PrintOrPreview(False)

        Catch ex As ExceptionAlreadyError
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.None

        Catch ex As ExceptionInPaperTooSmall
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.None

        Catch ex As ExceptionSpecifiedPrinterNotFound
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.No

        Catch ex As ExceptionDmyPrinterNotFound
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Abort

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Dim objExError As New ExceptionCriticalError(ex)
            objExError.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' Disables every button and the settings control and pumps messages, then passes the selected
    ''' media name and the preview flag to the SDK settings. It then runs the roll print preparation
    ''' with the current full-bleed setting. The controls are left disabled on return; only
    ''' ExceptionAlreadyError turns them back on here.
    ''' </summary>
    Public Function PreparePrintOut(Optional ByVal isPreview As Boolean = False) As Boolean

        Dim isSucceeded As Boolean = False

        Me.RCBTN_Prev.Enabled = False
        Me.RCBTN_Print.Enabled = False
        Me.RCBTN_Close.Enabled = False
        Me.RCBTN_Cancel.Enabled = False
        Me.RCBTN_AddPreset.Enabled = False
        m_psControls.Enabled = False
        m_comObj.DoEvents()

        Dim currentMedia As MediaTypeItem

        ' Needs a MediaTypeItem selected in the print settings control, so it can only be called
        ' in the print phase.
        currentMedia = CType(m_psControls.RCCMB_MediaType.SelectedItem, MediaTypeItem)

        m_comObj.SDKSetting.PS_MediaTypeName = currentMedia.strMediaName

        m_comObj.SDKSetting.PS_Preview = isPreview

        Try
            isSucceeded = m_comObj.PreparePrintOut(PRINTMETHOD.ROLL_PRINT, m_comObj.SDKSetting.PS_FullBleed)

        Catch ex As ExceptionAlreadyError
            Me.RCBTN_Prev.Enabled = True
            Me.RCBTN_Print.Enabled = True
            Me.RCBTN_Close.Enabled = True
            Me.RCBTN_Cancel.Enabled = True
            Me.RCBTN_AddPreset.Enabled = (m_WizardState <> PW_STATE.PW_STATE_PRESET)
            m_psControls.Enabled = True
            Me.Enabled = True
            m_comObj.WaitDlg.CloseDialog()
            Throw New ExceptionAlreadyError
        End Try

        Return isSucceeded
    End Function

    ''' <summary>
    ''' Shows the finalize wait dialog, then rolls back the UI settings before closing with Cancel,
    ''' so nothing changed in the wizard is kept.
    ''' </summary>
    Private Sub RCBTN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Cancel.Click

        m_comObj.FinWaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Finalize, m_comObj.DlgParent)

        m_comObj.UISettings.RollBack()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Works in three passes over the new state: phase captions, phase label colours, and creating
    ''' or disposing the phase controls. After that come the visibility and enabled rules shared by
    ''' all phases.
    ''' </summary>
    Public Sub ChangeControlsViewState(ByVal changingState As PW_STATE)

        ' PW_STATE_PRINT is never stored, so m_WizardState keeps the layout mode that the print
        ' step and Prev rely on.
        If changingState <> PW_STATE.PW_STATE_PRINT Then
            m_WizardState = changingState
        End If

        Select Case changingState
            Case PW_STATE.PW_STATE_MENU
                Me.RCST_PrintWizardCurrentPhase.Text = Me.RCST_PrintMenuPhase.Text
                Me.RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_PrintMenuPhaseInfo

            Case PW_STATE.PW_STATE_PRINT
                Me.RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_PrintPagePhaseInfo
                Me.RCST_PrintWizardCurrentPhase.Text = Me.RCST_PrintPagePhase.Text

            Case PW_STATE.PW_STATE_LARGE
                Me.RCST_PrintWizardCurrentPhase.Text = m_LayoutPhaseText
                Me.RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_LargePrintPhaseInfo

            Case PW_STATE.PW_STATE_FULLBLEED
                Me.RCST_PrintWizardCurrentPhase.Text = m_LayoutPhaseText
                Me.RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_FullBleedPrintPhaseInfo

            Case PW_STATE.PW_STATE_LAYOUT
                Me.RCST_PrintWizardCurrentPhase.Text = m_LayoutPhaseText
                Me.RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_LayoutPrintPhaseInfo

            Case PW_STATE.PW_STATE_PRESET
                Me.RCST_PrintWizardCurrentPhase.Text = m_LayoutPhaseText
                Me.RCST_PrintWizardPhaseInfo.Text = My.Resources.Resource.RCSTR_PW_PresetPrintPhaseInfo

            ' Any other state only updates the current phase caption and leaves the hint text
            ' unchanged.
            Case Else
                Me.RCST_PrintWizardCurrentPhase.Text = Me.m_LayoutPhaseText
        End Select

        ' The current phase gets the selected background, earlier phases are greyed, and later
        ' ones stay white; the number labels follow through the bindings set in Load.
        Select Case changingState
            Case PW_STATE.PW_STATE_MENU
                Me.RCST_PrintMenuPhase.ForeColor = System.Drawing.SystemColors.ControlText
                Me.RCST_PrintMenuPhase.BackColor = m_PhaseClr_SelBack
                Me.RCST_LayoutSettingPhase.ForeColor = System.Drawing.SystemColors.ControlText

                Me.RCST_LayoutSettingPhase.BackColor = Color.White
                Me.RCST_PrintPagePhase.ForeColor = System.Drawing.SystemColors.ControlText
                Me.RCST_PrintPagePhase.BackColor = Color.White

            Case PW_STATE.PW_STATE_PRINT
                Me.RCST_PrintMenuPhase.ForeColor = Color.LightGray
                Me.RCST_PrintMenuPhase.BackColor = Color.AntiqueWhite
                Me.RCST_LayoutSettingPhase.ForeColor = Color.LightGray

                Me.RCST_LayoutSettingPhase.BackColor = Color.AntiqueWhite
                Me.RCST_PrintPagePhase.ForeColor = System.Drawing.SystemColors.ControlText
                Me.RCST_PrintPagePhase.BackColor = m_PhaseClr_SelBack

            Case Else
                Me.RCST_PrintMenuPhase.ForeColor = Color.LightGray
                Me.RCST_PrintMenuPhase.BackColor = Color.AntiqueWhite
                Me.RCST_LayoutSettingPhase.ForeColor = System.Drawing.SystemColors.ControlText

                Me.RCST_LayoutSettingPhase.BackColor = m_PhaseClr_SelBack

                Me.RCST_PrintPagePhase.ForeColor = System.Drawing.SystemColors.ControlText
                Me.RCST_PrintPagePhase.BackColor = Color.White
        End Select

        Select Case changingState
            ' Back to the menu, the layout and profile controls are disposed, so the next layout
            ' choice creates them again for the newly chosen state.
            Case PW_STATE.PW_STATE_MENU

                If m_lsControls IsNot Nothing Then
                    Me.Controls.Remove(m_lsControls)
                    m_lsControls.Dispose()
                    m_lsControls = Nothing
                End If

                If m_prfControls IsNot Nothing Then
                    Me.Controls.Remove(m_prfControls)
                    m_prfControls.Dispose()
                    m_prfControls = Nothing
                End If

            Case PW_STATE.PW_STATE_PRINT
                ' Created with m_WizardState, which still holds the layout mode because the print
                ' state is not stored.
                If m_psControls Is Nothing Then
                    m_psControls = New UC_PrintSettings(Me, m_comObj, m_WizardState)
                    Me.Controls.Add(m_psControls)
                End If

                m_psControls.Visible = True
                Me.ActiveControl = m_psControls

                ' The layout control is only hidden, so Prev can show it again with its values
                ' intact.
                If m_lsControls IsNot Nothing Then
                    m_lsControls.Visible = False
                End If

                If m_prfControls IsNot Nothing Then
                    Me.Controls.Remove(m_prfControls)
                    m_prfControls.Dispose()
                    m_prfControls = Nothing
                End If

            Case Else
                ' Every non-menu, non-print state goes here. An existing layout control is
                ' reconfigured through ShowHideControls instead of being rebuilt, and it stays
                ' hidden in the preset state, where the profile control takes its place.
                If m_lsControls Is Nothing Then
                    m_lsControls = New UC_LayoutSettings(Me, m_comObj, changingState)
                    m_lsControls.Visible = (changingState <> PW_STATE.PW_STATE_PRESET)
                    Me.Controls.Add(m_lsControls)
                Else
                    m_lsControls.ShowHideControls(CInt(changingState))
                    m_lsControls.Visible = (changingState <> PW_STATE.PW_STATE_PRESET)
                End If

                ' Leaving the print step disposes its control. Values entered there are not kept
                ' when the user goes back a step.
                If m_psControls IsNot Nothing Then
                    Me.Controls.Remove(m_psControls)
                    m_psControls.Dispose()
                    m_psControls = Nothing
                End If

                If changingState = PW_STATE.PW_STATE_PRESET Then
                    If m_prfControls Is Nothing Then
                        m_prfControls = New UC_ProfileSettings(Me, m_comObj)
                        Me.Controls.Add(m_prfControls)
                    Else
                        m_prfControls.Visible = True
                    End If
                End If
        End Select

        ' The orientation panel only appears for large and full-bleed layouts, the two modes that
        ' call SetStateToRotCtrl.
        Me.RCP_OrientationLayout.Visible = ((changingState = PW_STATE.PW_STATE_LARGE) Or (changingState = PW_STATE.PW_STATE_FULLBLEED))
        m_menuControls.Visible = (changingState = PW_STATE.PW_STATE_MENU)
        Me.RCP_Preview.Visible = (changingState <> PW_STATE.PW_STATE_MENU)

        ' The add-preset panel's visibility is only managed outside Excel; in Excel it keeps
        ' whatever state it had.
        If (m_comObj.AppliType <> APPLI_TYPE.APPLI_EXCEL) Then
            Me.RCP_AddPreset.Visible = (changingState = PW_STATE.PW_STATE_PRINT)
        End If

        ' Outside the preset state, all preview children are shown except the four binding strips,
        ' which only ChangePreviewImageBinding shows. In the preset state, the preview children
        ' and Next's enabled state are left unchanged.
        If changingState <> PW_STATE.PW_STATE_PRESET Then
            For Each prevControl As Control In Me.RCP_Preview.Controls
                Select Case prevControl.Name
                    Case "RCPV_Bind_T"
                    Case "RCPV_Bind_B"
                    Case "RCPV_Bind_L"
                    Case "RCPV_Bind_R"
                    Case Else
                        prevControl.Visible = True
                End Select
            Next

            Me.RCBTN_Next.Enabled = True
        End If

        ' Next only shows in layout phases; the print step ends with Print or Close instead.
        Me.RCBTN_Next.Visible = (changingState <> PW_STATE.PW_STATE_MENU) And (changingState <> PW_STATE.PW_STATE_PRINT)

        ' On the print step Prev is always enabled. In Excel layout and menu phases it is disabled
        ' for direct print or a set print area, which keeps the user from going back to the menu;
        ' the cursor is also reset to idle.
        If changingState = PW_STATE.PW_STATE_PRINT Then
            Me.RCBTN_Prev.Enabled = True
        ElseIf m_comObj.AppliType = APPLI_TYPE.APPLI_EXCEL Then
            With CType(m_comObj, CommonExcel)
                If .IsExcelDirectPrint() Or .bUsePrintArea Then
                    Me.RCBTN_Prev.Enabled = False
                Else
                    Me.RCBTN_Prev.Enabled = True
                End If
                .SetCursorIdle()
            End With
        End If

        Me.RCBTN_Prev.Visible = (changingState <> PW_STATE.PW_STATE_MENU)

        Me.RCBTN_Print.Visible = (changingState = PW_STATE.PW_STATE_PRINT)
        Me.RCBTN_Close.Visible = False

        ' Moves focus to the next tab-stop control so that Cancel does not hold the focus.
        If RCBTN_Cancel.Focused Then
            Me.SelectNextControl(Me.RCBTN_Cancel, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Clears the rotation bindings and the rotation handler before SetStateToRotCtrl adds them
    ''' again, so repeated calls never stack bindings or subscriptions. For preset and N-up they
    ''' stay cleared.
    ''' </summary>
    Public Sub ChangingLayoutPhase(ByVal state As PW_STATE, ByVal menuText As String)

        Me.RCRB_Rotate0.DataBindings.Clear()
        Me.RCRB_Rotate90.DataBindings.Clear()
        Me.RCRB_Rotate180.DataBindings.Clear()
        Me.RCRB_Rotate270.DataBindings.Clear()

        RemoveHandler m_comObj.UISettings.RotationSettingChanged, AddressOf LayoutRotationChanged
        ' Tells m_comObj which layout phase is starting and whether this is a replay, before the
        ' rotation controls read its settings.
        m_comObj.OnPrintWizLayoutPhase(state, IsRecoverMode)

        ' The mode stored here decides the commit rule in PrintOrPreview and RCBTN_Close_Click; a
        ' state not listed leaves PrtWizMode unchanged.
        Select Case state
            Case PW_STATE.PW_STATE_LARGE
                SetStateToRotCtrl(False)
                PrtWizSetting.PrtWizMode = PrintWizSetting.PRTWIZ_MODE.MODE_LARGE

            Case PW_STATE.PW_STATE_FULLBLEED
                SetStateToRotCtrl(True)
                PrtWizSetting.PrtWizMode = PrintWizSetting.PRTWIZ_MODE.MODE_FULLBLEED

            Case PW_STATE.PW_STATE_PRESET
                PrtWizSetting.PrtWizMode = PrintWizSetting.PRTWIZ_MODE.MODE_PRESET

            Case PW_STATE.PW_STATE_LAYOUT
                PrtWizSetting.PrtWizMode = PrintWizSetting.PRTWIZ_MODE.MODE_NUP
        End Select

        ' Must be set before ChangeControlsViewState, which shows it as the current phase caption.
        m_LayoutPhaseText = menuText

        Me.ChangeControlsViewState(state)

    End Sub

    ''' <summary>
    ''' Chooses one image list from the wide-span flag and full bleed and shares it across all four
    ''' rotation buttons. It then binds each button's Checked state to the matching rotation flag
    ''' and hooks the change handler. Callers are expected to have cleared earlier bindings first,
    ''' as ChangingLayoutPhase does.
    ''' </summary>
    Public Sub SetStateToRotCtrl(Optional ByVal isFullBleed As Boolean = False)

        If m_comObj.UISettings.IsWideSpan Then
            If isFullBleed Then
                Me.RCRB_Rotate0.ImageList = Me.IL_NMLayout_L
            Else
                Me.RCRB_Rotate0.ImageList = Me.IL_Layout_L
            End If
        Else
            If isFullBleed Then
                Me.RCRB_Rotate0.ImageList = Me.IL_NMLayout_P
            Else
                Me.RCRB_Rotate0.ImageList = Me.IL_Layout_P
            End If
        End If

        Me.RCRB_Rotate270.ImageList = Me.RCRB_Rotate0.ImageList
        Me.RCRB_Rotate180.ImageList = Me.RCRB_Rotate0.ImageList
        Me.RCRB_Rotate90.ImageList = Me.RCRB_Rotate0.ImageList

        ' Pairs are 0 with IsRotUP, 270 with IsRotRIGHT, 180 with IsRotDOWN and 90 with IsRotLEFT,
        ' the same mapping the CheckedChanged handlers write.
        Me.RCRB_Rotate0.DataBindings.Add(New System.Windows.Forms.Binding("Checked", m_comObj.UISettings, "IsRotUP", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.RCRB_Rotate270.DataBindings.Add(New System.Windows.Forms.Binding("Checked", m_comObj.UISettings, "IsRotRIGHT", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.RCRB_Rotate180.DataBindings.Add(New System.Windows.Forms.Binding("Checked", m_comObj.UISettings, "IsRotDOWN", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.RCRB_Rotate90.DataBindings.Add(New System.Windows.Forms.Binding("Checked", m_comObj.UISettings, "IsRotLEFT", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        AddHandler m_comObj.UISettings.RotationSettingChanged, AddressOf LayoutRotationChanged

        ' With input paper at least as wide as tall, only two rotations are allowed. In portrait,
        ' 90 and 270 are disabled, so RIGHT becomes DOWN and LEFT becomes UP. In landscape, 0 and
        ' 180 are disabled, so UP becomes RIGHT and DOWN becomes LEFT.
        If m_comObj.SDKSetting.PS_InPaperWidth >= m_comObj.SDKSetting.PS_InPaperHeight Then
            If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                Me.RCRB_Rotate90.Enabled = False
                Me.RCRB_Rotate270.Enabled = False

                If m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._RIGHT Then
                    m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._DOWN

                ElseIf m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._LEFT Then
                    m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP
                End If
            Else
                Me.RCRB_Rotate0.Enabled = False
                Me.RCRB_Rotate180.Enabled = False

                If m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP Then
                    m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._RIGHT

                ElseIf m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._DOWN Then
                    m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._LEFT
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the preview image by mode, checked in order: N-up first, then full bleed, otherwise
    ''' roll fit at the given scale. The binding strips are placed last because they are measured
    ''' from the cut line the image step sets. It then computes the output size labels and both
    ''' warning flags.
    ''' </summary>
    Public Sub ChangePreviewImage(ByVal scale As Integer)

        If m_comObj.UISettings.IsNUP Then
            ChangePreviewImageForNup()
        ElseIf m_comObj.SDKSetting.PS_FullBleed Then
            ChangePreviewImageForFullBleed()
        Else
            ChangePreviewImageForRollFit(scale)
        End If

        ChangePreviewImageBinding()

        Dim isOverSize As Boolean = Nothing
        ' CalcRollFitSize returns sizes in tenths of a mm and sets isOverSize, which later feeds
        ' the max-size warning.
        Dim paperSize As Size = m_comObj.CalcRollFitSize(m_comObj.SDKSetting.PS_FullBleed, isOverSize)
        Dim dataFormat As String = m_comObj.RegionalUnitFmt & " " & m_comObj.RegionalUnit
        Dim topBottomMargin As Integer = m_comObj.SDKSetting.DrvMarginSize.Height
        Dim sideMargin As Integer = m_comObj.SDKSetting.DrvMarginSize.Width
        Dim outputSize As Double

        ' Reset on every call, so the flag reflects only the current scale and layout.
        IsShowMinSizeWarning = False

        ' With roll-over the length runs along the paper width, so the side margin is used.
        ' Example: width 4000, sideMargin 30 and scale 50 give (3970*50 + 3000) / 1000 = 201.5 mm.
        ' Only the printable part is scaled; the margin stays full size.
        If m_comObj.UISettings.IsRollOver Then
            outputSize = ((paperSize.Width - sideMargin) * scale + sideMargin * 100) / (10 * 100)


            ' DrvUDPMinSize is in tenths of a mm, so /10 compares it in mm. A result below the
            ' driver minimum is raised to it, and the flag makes PrintOrPreview ask before
            ' printing.
            If m_comObj.SDKSetting.DrvUDPMinSize.Height / 10 > outputSize Then
                outputSize = m_comObj.SDKSetting.DrvUDPMinSize.Height / 10
                IsShowMinSizeWarning = True
            End If

            ' With roll-over the shown output width is the paper height. The height is stored back
            ' in tenths of a mm, for example 201.5 mm becomes 2015.
            m_outSizeMm10.Width = paperSize.Height
            m_outSizeMm10.Height = CInt(outputSize * 10)

            RCST_OutputWidth.Text = String.Format(dataFormat, m_comObj.Mm2Regional(paperSize.Height / 10))

            ' In rapid-analysis mode the length is not known yet, so the height label shows the
            ' Auto text instead of a number.
            If m_comObj.IsXLRapidAnalysis() Then
                RCST_OutputHeight.Text = My.Resources.Resource.RCSTR_Auto
            Else
                RCST_OutputHeight.Text = String.Format(dataFormat, m_comObj.Mm2Regional(outputSize))
            End If
        Else
            ' Same formula along the height, using the top/bottom margin. Example: height 6000,
            ' topBottomMargin 50, scale 100 gives (5950*100 + 5000) / 1000 = 600.0 mm.
            outputSize = ((paperSize.Height - topBottomMargin) * scale + topBottomMargin * 100) / (10 * 100)

            If m_comObj.SDKSetting.DrvUDPMinSize.Height / 10 > outputSize Then
                outputSize = m_comObj.SDKSetting.DrvUDPMinSize.Height / 10
                IsShowMinSizeWarning = True
            End If

            m_outSizeMm10.Width = paperSize.Width
            m_outSizeMm10.Height = CInt(outputSize * 10)

            RCST_OutputWidth.Text = String.Format(dataFormat, m_comObj.Mm2Regional(paperSize.Width / 10))

            If m_comObj.IsXLRapidAnalysis() Then
                RCST_OutputHeight.Text = My.Resources.Resource.RCSTR_Auto
            Else
                RCST_OutputHeight.Text = String.Format(dataFormat, m_comObj.Mm2Regional(outputSize))
            End If
        End If

        ' The over-size flag comes from CalcRollFitSize and is only acted on in
        ' PrintOrPreview.
        IsShowMaxSizeWarning = isOverSize
    End Sub

    ''' <summary>
    ''' Shows the roll-fit preview. One of four rotated images is drawn in a box that scales with
    ''' the given percent, centred horizontally under the paper's top margin. The image size (small,
    ''' medium, full) is picked from the same percent.
    ''' </summary>
    Private Sub ChangePreviewImageForRollFit(ByVal scale As Integer)

        Dim isPortrait As Boolean = (m_comObj.Orientation = ORIENTATION.PORTRAIT)
        Dim isLandscape As Boolean = (m_comObj.Orientation = ORIENTATION.LANDSCAPE)
        Dim isWideRoll As Boolean = (m_comObj.SDKSetting.PS_InPaperWidth > m_comObj.SDKSetting.PS_InPaperHeight)

        Dim imageSizeIndex As Integer
        ' Bounds (3, 2) give 4 rotations x 3 sizes. Row order 0, 270, 180, 90 must match
        ' rotationIndex: UP 0, LEFT 1, DOWN 2, RIGHT 3.
        Dim prevImgs(,) As Image = New Image(3, 2) {}

        prevImgs(0, 0) = My.Resources.Resource.Prt_Pv_R_0_s
        prevImgs(0, 1) = My.Resources.Resource.Prt_Pv_R_0_m
        prevImgs(0, 2) = My.Resources.Resource.Prt_Pv_R_0
        prevImgs(1, 0) = My.Resources.Resource.Prt_Pv_R_270_s
        prevImgs(1, 1) = My.Resources.Resource.Prt_Pv_R_270_m
        prevImgs(1, 2) = My.Resources.Resource.Prt_Pv_R_270
        prevImgs(2, 0) = My.Resources.Resource.Prt_Pv_R_180_s
        prevImgs(2, 1) = My.Resources.Resource.Prt_Pv_R_180_m
        prevImgs(2, 2) = My.Resources.Resource.Prt_Pv_R_180
        prevImgs(3, 0) = My.Resources.Resource.Prt_Pv_R_90_s
        prevImgs(3, 1) = My.Resources.Resource.Prt_Pv_R_90_m
        prevImgs(3, 2) = My.Resources.Resource.Prt_Pv_R_90

        Dim rotationIndex As Integer
        Dim scaledSize As Size
        Dim centerOffsetX As Integer

        ' Any rotation other than the four below leaves rotationIndex at 0 and the full height.
        scaledSize.Height = Me.RCPV_Paper.Height - MARGINSIZE * 2 - 1

        If m_comObj.UISettings.RotationSetting = _
                PlugInUISettings.UISettingDataSet.ROTATION._UP Then
            rotationIndex = 0
            ' Xor shortens the box to 2/3 when the rotation and the roll shape disagree. For
            ' example, UP with landscape on a narrow roll gives True Xor False, so the box is
            ' shortened.
            If isLandscape Xor isWideRoll Then
                scaledSize.Height = scaledSize.Height * 2 / 3
            End If

        End If
        If m_comObj.UISettings.RotationSetting = _
                PlugInUISettings.UISettingDataSet.ROTATION._LEFT Then
            rotationIndex = 1

            If isPortrait Xor isWideRoll Then
                scaledSize.Height = scaledSize.Height * 2 / 3
            End If

        End If
        If m_comObj.UISettings.RotationSetting = _
                PlugInUISettings.UISettingDataSet.ROTATION._DOWN Then
            rotationIndex = 2

            If isLandscape Xor isWideRoll Then
                scaledSize.Height = scaledSize.Height * 2 / 3
            End If

        End If
        If m_comObj.UISettings.RotationSetting = _
                PlugInUISettings.UISettingDataSet.ROTATION._RIGHT Then
            rotationIndex = 3

            If isPortrait Xor isWideRoll Then
                scaledSize.Height = scaledSize.Height * 2 / 3
            End If

        End If

        ' The width box leaves MARGINSIZE on each side plus 2 pixels.
        scaledSize.Width = Me.RCPV_Paper.Width - MARGINSIZE * 2 - 2

        ' Only the part above the image's MinimumSize is scaled, so scale 0 gives the minimum size
        ' and 100 gives the full box. Example: box width 200, minimum 40, scale 50 gives
        ' 160*50/100 + 40 = 120.
        scaledSize.Width = scaledSize.Width - RCPV_Image.MinimumSize.Width
        scaledSize.Height = scaledSize.Height - RCPV_Image.MinimumSize.Height
        scaledSize.Width = scaledSize.Width * scale / 100
        scaledSize.Height = scaledSize.Height * scale / 100
        scaledSize.Width = scaledSize.Width + RCPV_Image.MinimumSize.Width
        scaledSize.Height = scaledSize.Height + RCPV_Image.MinimumSize.Height

        ' Centres horizontally on the paper; with paper width 220 and image 120 the offset is 50.
        centerOffsetX = (Me.RCPV_Paper.Width - scaledSize.Width) / 2

        RCPV_Image.SetBounds(Me.RCPV_Paper.Left + centerOffsetX, _
                                Me.RCPV_Paper.Top + MARGINSIZE + 1, _
                                scaledSize.Width, scaledSize.Height)

        RCPV_Image.BackColor = ColorTranslator.FromWin32(16685465)

        ' Picks the image size: scale 0 to 29 gives small, 30 to 59 medium, and 60 or more full
        ' size, since the index is capped at 2.
        imageSizeIndex = Math.Min(scale \ 30, 2)

        RCPV_Image.BackgroundImage = prevImgs(rotationIndex, imageSizeIndex)
        RCPV_Image.BackgroundImageLayout = ImageLayout.Center

        ' The cut line sits MARGINSIZE pixels below the scaled image, matching the non-full-bleed
        ' case in RCPV_Image_Resize.
        RCPV_CutLine.Top = RCPV_Image.Location.Y + RCPV_Image.Height + MARGINSIZE
    End Sub

    ''' <summary>
    ''' Fills the paper with a stretched N-up sample inside a frame that scales with DPI. The
    ''' picture is chosen from the page count, page order and orientation.
    ''' </summary>
    Private Sub ChangePreviewImageForNup()

        Dim frameSize As Integer = 8
        Dim objGraphics As Graphics = Graphics.FromHwnd(Me.Handle)
        If Not objGraphics Is Nothing Then
            ' frameSize is 8 pixels at 96 DPI, scaled by the horizontal DPI and never below 1; at
            ' 144 DPI it becomes 12.
            frameSize = Math.Max(CInt(Math.Floor(frameSize * objGraphics.DpiX / 96)), 1)
            objGraphics.Dispose()
        End If

        RCPV_Image.Left = Me.RCPV_Paper.Left + frameSize + 1
        RCPV_Image.Top = Me.RCPV_Paper.Top + frameSize + 1
        RCPV_Image.Width = Me.RCPV_Paper.Width - frameSize * 2 - 2
        RCPV_Image.Height = Me.RCPV_Paper.Height - frameSize * 2 - 1

        RCPV_Image.BackColor = Color.White
        RCPV_Image.BackgroundImageLayout = ImageLayout.Stretch

        ' Only counts of 2, 4, 6, 8, 9 and 16 have pictures; any other count keeps the previous
        ' background image.
        Select Case m_comObj.UISettings.NUP
            Case 2
                If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                    RCPV_Image.BackgroundImage = My.Resources.Resource.pv_2up_p
                Else
                    RCPV_Image.BackgroundImage = My.Resources.Resource.pv_2up_l
                End If

            Case 4
                ' Every count above 2 picks its picture by order: one set for the
                ' LeftToRight_UpToDown order and the other set for any other order.
                If m_comObj.UISettings.NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown Then
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_4up_p_lt_r
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_4up_l_lt_r
                    End If
                Else
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_4up_p_lt_b
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_4up_l_lt_b
                    End If
                End If

            Case 6
                If m_comObj.UISettings.NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown Then
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_6up_p_lt_r
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_6up_l_lt_r
                    End If
                Else
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_6up_p_lt_b
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_6up_l_lt_b
                    End If
                End If

            Case 8
                If m_comObj.UISettings.NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown Then
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_8up_p_lt_r
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_8up_l_lt_r
                    End If
                Else
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_8up_p_lt_b
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_8up_l_lt_b
                    End If
                End If

            Case 9
                If m_comObj.UISettings.NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown Then
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_9up_p_lt_r
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_9up_l_lt_r
                    End If
                Else
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_9up_p_lt_b
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_9up_l_lt_b
                    End If
                End If

            Case 16
                If m_comObj.UISettings.NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_LeftToRight_UpToDown Then
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_16up_p_lt_r
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_16up_l_lt_r
                    End If
                Else
                    If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_16up_p_lt_b
                    Else
                        RCPV_Image.BackgroundImage = My.Resources.Resource.pv_16up_l_lt_b
                    End If
                End If

        End Select

        ' The cut line sits frameSize below the image. This assignment runs after the resize
        ' handler, which used MARGINSIZE instead, so it must stay last.
        RCPV_CutLine.Top = RCPV_Image.Location.Y + RCPV_Image.Height + frameSize

    End Sub

    ''' <summary>
    ''' Full bleed has no margin: the image fills the paper width minus a 1-pixel border on each
    ''' side. Its height is the full paper or 2/3 of it, by the same Xor rule as roll fit. The image
    ''' is always the full-size one, because there is no scale.
    ''' </summary>
    Private Sub ChangePreviewImageForFullBleed()

        Dim isPortrait As Boolean = (m_comObj.Orientation = ORIENTATION.PORTRAIT)
        Dim isLandscape As Boolean = (m_comObj.Orientation = ORIENTATION.LANDSCAPE)
        Dim isWideRoll As Boolean = (m_comObj.SDKSetting.PS_InPaperWidth > _
                                                m_comObj.SDKSetting.PS_InPaperHeight)
        RCPV_Image.Left = Me.RCPV_Paper.Left + 1
        RCPV_Image.Top = Me.RCPV_Paper.Top + 1
        RCPV_Image.Width = Me.RCPV_Paper.Width - 2

        RCPV_Image.BackColor = ColorTranslator.FromWin32(16685465)
        RCPV_Image.BackgroundImageLayout = ImageLayout.Center

        ' A rotation outside these four leaves the previous height and image in place.
        Select Case m_comObj.UISettings.RotationSetting
            Case PlugInUISettings.UISettingDataSet.ROTATION._UP
                If isLandscape Xor isWideRoll Then
                    RCPV_Image.Height = ((Me.RCPV_Paper.Height - 1) * 2 / 3)
                Else
                    RCPV_Image.Height = Me.RCPV_Paper.Height - 1
                End If
                RCPV_Image.BackgroundImage = My.Resources.Resource.Prt_Pv_R_0

            Case PlugInUISettings.UISettingDataSet.ROTATION._LEFT
                If isPortrait Xor isWideRoll Then
                    RCPV_Image.Height = ((Me.RCPV_Paper.Height - 1) * 2 / 3)
                Else
                    RCPV_Image.Height = Me.RCPV_Paper.Height - 1
                End If
                RCPV_Image.BackgroundImage = My.Resources.Resource.Prt_Pv_R_270

            Case PlugInUISettings.UISettingDataSet.ROTATION._DOWN
                If isLandscape Xor isWideRoll Then
                    RCPV_Image.Height = ((Me.RCPV_Paper.Height - 1) * 2 / 3)
                Else
                    RCPV_Image.Height = Me.RCPV_Paper.Height - 1
                End If
                RCPV_Image.BackgroundImage = My.Resources.Resource.Prt_Pv_R_180

            Case PlugInUISettings.UISettingDataSet.ROTATION._RIGHT
                If isPortrait Xor isWideRoll Then
                    RCPV_Image.Height = ((Me.RCPV_Paper.Height - 1) * 2 / 3)
                Else
                    RCPV_Image.Height = Me.RCPV_Paper.Height - 1
                End If
                RCPV_Image.BackgroundImage = My.Resources.Resource.Prt_Pv_R_90
        End Select

        ' The cut line touches the image with no gap, matching the full-bleed case in
        ' RCPV_Image_Resize.
        RCPV_CutLine.Top = RCPV_Image.Location.Y + RCPV_Image.Height
    End Sub

    ''' <summary>
    ''' Any failure shows a message and sets Cancel as the result.
    ''' </summary>
    Private Sub RCBTN_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Next.Click
        Try
            RCBTN_Next_Click_Proc(False)

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try

    End Sub

    ''' <summary>
    ''' Advances without the N-up prompt, then shows Close instead of Print. Prev therefore treats
    ''' this as the print step, and finishing commits the settings without printing.
    ''' </summary>
    Public Sub ForceNextBtnClick()
        RCBTN_Next_Click_Proc(True)
        RCBTN_Close.Visible = True
        RCBTN_Print.Visible = False
    End Sub

    ''' <summary>
    ''' Moves from a layout phase to the print step. Large mode first checks the size input and
    ''' stores the output paper size; N-up may show a warning. It returns early only when the size
    ''' input is invalid.
    ''' </summary>
    Private Sub RCBTN_Next_Click_Proc(Optional ByVal suppressWarning As Boolean = False)

        Dim outSize As Size
        Dim topBottomMargin As Integer
        Dim sideMargin As Integer
        Dim resizeRate As Integer

        If m_WizardState = PW_STATE.PW_STATE_LARGE Then
            If Not CommonBase.CheckNumericUpDown(m_lsControls.RCUD_ImageSize) Then
                Return
            End If

            ' At 100 percent the output paper size is set to 0 on both axes instead of being
            ' computed.
            If m_lsControls.RCTB_ImageSize.Value = 100 Then
                m_comObj.SDKSetting.PS_OutPaperWidth = 0
                m_comObj.SDKSetting.PS_OutPaperHeight = 0
            Else
                ' Example: size 6000 by 8000, margins 30 side and 50 top/bottom, rate 50 gives
                ' width (5970*50 + 3000)/100 = 3015 and height (7950*50 + 5000)/100 = 4025. Only
                ' the part inside the margins is scaled.
                outSize = m_comObj.CalcRollFitSize(False, False)
                ' If either dimension is zero, the output paper size keeps its previous values.
                If Not (outSize.Width = 0 Or outSize.Height = 0) Then
                    resizeRate = m_lsControls.RCTB_ImageSize.Value

                    topBottomMargin = m_comObj.SDKSetting.DrvMarginSize.Height
                    sideMargin = m_comObj.SDKSetting.DrvMarginSize.Width
                    m_comObj.SDKSetting.PS_OutPaperWidth = _
                            CInt(((outSize.Width - sideMargin) * resizeRate + sideMargin * 100) / 100)
                    m_comObj.SDKSetting.PS_OutPaperHeight = _
                            CInt(((outSize.Height - topBottomMargin) * resizeRate + topBottomMargin * 100) / 100)
                End If
            End If

            ' The rate is saved so a replay in a later wizard can restore the slider.
            Me.PrtWizSetting.ImageSizeRate = m_lsControls.RCTB_ImageSize.Value

        ElseIf (m_WizardState = PW_STATE.PW_STATE_LAYOUT) Then
            ' Only an information box; the wizard still moves to the print step after it.
            If Not suppressWarning AndAlso IsRequiredNUPWarning() Then
                MsgBox(My.Resources.Resource.ERR_TooLongForNUP, MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information)
            End If
        End If

        ChangeControlsViewState(PW_STATE.PW_STATE_PRINT)
    End Sub

    ''' <summary>
    ''' True in any of three cases. The first is a source paper more than twice as long as wide with
    ''' 2, 6 or 8 pages per sheet, for example 100 by 250, since 200 is less than 250. The second is
    ''' when m_comObj reports a multi-page layout in range. The third is when the paper and output
    ''' orientations differ.
    ''' </summary>
    Private Function IsRequiredNUPWarning() As Boolean

        Dim shortLen As Integer = Math.Min(m_comObj.SrcPaperSize(ORIENTATION.PORTRAIT).Width, _
                                                            m_comObj.SrcPaperSize(ORIENTATION.PORTRAIT).Height)
        Dim longLen As Integer = Math.Max(m_comObj.SrcPaperSize(ORIENTATION.PORTRAIT).Width, _
                                                            m_comObj.SrcPaperSize(ORIENTATION.PORTRAIT).Height)
        If shortLen * 2 < longLen Then
            Select Case m_comObj.UISettings.NUP
                Case 2, 6, 8
                    Return True

            End Select
        End If

        If m_comObj.IsMultiPageLayoutInRange Then
            Return True
        End If

        Dim paperOrient As ORIENTATION
        Dim outOrient As ORIENTATION

        ' In portrait, paper is portrait when input width is at most height, and output is
        ' portrait when m_outSizeMm10 width is at most height. In landscape both tests flip. Any
        ' mismatch returns True.
        If m_comObj.Orientation = ORIENTATION.PORTRAIT Then
            paperOrient = CInt(IIf(m_comObj.SDKSetting.PS_InPaperWidth <= _
                                    m_comObj.SDKSetting.PS_InPaperHeight, _
                                    ORIENTATION.PORTRAIT, ORIENTATION.LANDSCAPE))
            outOrient = CInt(IIf(m_outSizeMm10.Width <= m_outSizeMm10.Height, _
                                    ORIENTATION.PORTRAIT, ORIENTATION.LANDSCAPE))

        Else
            paperOrient = CInt(IIf(m_comObj.SDKSetting.PS_InPaperWidth > _
                                    m_comObj.SDKSetting.PS_InPaperHeight, _
                                    ORIENTATION.PORTRAIT, ORIENTATION.LANDSCAPE))
            outOrient = CInt(IIf(m_outSizeMm10.Width <= _
                                    m_outSizeMm10.Height, _
                                    ORIENTATION.LANDSCAPE, ORIENTATION.PORTRAIT))
        End If

        If paperOrient <> outOrient Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' A visible Print or Close button means the print step. Prev then returns to the stored layout
    ''' state; from a layout phase it goes to the menu instead.
    ''' </summary>
    Private Sub RCBTN_Prev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Prev.Click
        Try
            If Me.RCBTN_Print.Visible Or Me.RCBTN_Close.Visible Then
                ChangeControlsViewState(m_WizardState)
            Else
                ' Leaving preset mode for the menu restores the print settings first, and
                ' OnEnterMenu runs before the menu is shown.
                If m_WizardState = PW_STATE.PW_STATE_PRESET Then
                    m_comObj.RestorePrintSettings(True)
                End If
                m_menuControls.OnEnterMenu()
                ChangeControlsViewState(PW_STATE.PW_STATE_MENU)
            End If

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' The finalize wait dialog is shown before the try block. Settings are committed by the same
    ''' preset rule as PrintOrPreview, then ResetSettings runs and the dialog closes with OK.
    ''' </summary>
    Private Sub RCBTN_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_Close.Click

        m_comObj.FinWaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Finalize, m_comObj.DlgParent)
        Try
            If PrtWizSetting.PrtWizMode = PrintWizSetting.PRTWIZ_MODE.MODE_PRESET Then
                m_comObj.UISettings.Commit(True)
                m_comObj.RestorePrintSettings(True)
            Else
                m_comObj.UISettings.Commit(False)
            End If

            m_comObj.ResetSettings()

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the button being unchecked, so only the newly checked button
    ''' writes the rotation.
    ''' </summary>
    Private Sub RCRB_Rotate0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCRB_Rotate0.CheckedChanged
        If (Me.RCRB_Rotate0.Checked) Then
            m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP
        End If
    End Sub

    ''' <summary>
    ''' 270 maps to RIGHT and 90 to LEFT, matching the bindings set in SetStateToRotCtrl.
    ''' </summary>
    Private Sub RCRB_Rotate270_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCRB_Rotate270.CheckedChanged
        If (Me.RCRB_Rotate270.Checked) Then
            m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._RIGHT
        End If
    End Sub

    Private Sub RCRB_Rotate180_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCRB_Rotate180.CheckedChanged
        If (Me.RCRB_Rotate180.Checked) Then
            m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._DOWN
        End If
    End Sub

    Private Sub RCRB_Rotate90_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCRB_Rotate90.CheckedChanged
        If (Me.RCRB_Rotate90.Checked) Then
            m_comObj.UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._LEFT
        End If
    End Sub

    ''' <summary>
    ''' Runs on each rotation change. It sets the smallest image size percent that still reaches the
    ''' driver's minimum length, then redraws the preview at the slider value in large mode or at
    ''' 100 otherwise.
    ''' </summary>
    Private Sub LayoutRotationChanged()
        Try
            If m_lsControls IsNot Nothing Then
                Dim outSize As Size
                Dim topBottomMargin As Integer
                Dim sideMargin As Integer
                Dim minOutputLength As Integer
                outSize = m_comObj.CalcRollFitSize(m_comObj.SDKSetting.PS_FullBleed, False)
                minOutputLength = m_comObj.SDKSetting.DrvUDPMinSize.Height

                topBottomMargin = m_comObj.SDKSetting.DrvMarginSize.Height
                sideMargin = m_comObj.SDKSetting.DrvMarginSize.Width

                ' Takes the percent each axis needs, adds 0.5, keeps the larger, rounds with CInt
                ' and caps at 100. Example: minimum 1000, side 30, width 4000 gives 970*100/3970 +
                ' 0.5 = 24.93. Height 8000 with top/bottom 50 gives 12.45, so the minimum is 25.
                m_lsControls.RCUD_ImageSize.Minimum = Math.Min(CInt(Math.Max(((minOutputLength - sideMargin) * 100) / (outSize.Width - sideMargin) + 0.5, ((minOutputLength - topBottomMargin) * 100) / (outSize.Height - topBottomMargin) + 0.5)), 100)
                m_lsControls.RCTB_ImageSize.Minimum = Convert.ToInt32(m_lsControls.RCUD_ImageSize.Minimum)
                ' The minus button is disabled when the slider cannot move because its minimum
                ' equals its maximum.
                m_lsControls.RCPL_MinusSize.Enabled = (m_lsControls.RCTB_ImageSize.Minimum <> m_lsControls.RCTB_ImageSize.Maximum)
                m_lsControls.RCST_ImageSizeUnit.Text = String.Format(My.Resources.Resource.RCSTR_ImageSizeUnit, m_lsControls.RCTB_ImageSize.Minimum)
            End If
            If m_WizardState = PW_STATE.PW_STATE_LARGE Then
                Me.ChangePreviewImage(m_lsControls.RCTB_ImageSize.Value)
            Else
                Me.ChangePreviewImage(100)
            End If

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' One handler paints all three phase labels; a paint failure shows a message and sets Cancel.
    ''' </summary>
    Private Sub Phase_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles RCST_PrintMenuPhase.Paint, RCST_LayoutSettingPhase.Paint, RCST_PrintPagePhase.Paint
        Try
            Phase_Paint_Base(sender, e)

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the width label centred on the image horizontally and the height label centred
    ''' vertically, and moves the cut line. Full bleed puts the line right under the image;
    ''' otherwise it sits MARGINSIZE below.
    ''' </summary>
    Private Sub RCPV_Image_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCPV_Image.Resize
        Try
            Dim resizedPoint As Point

            resizedPoint.X = Me.RCPV_Image.Location.X + (Me.RCPV_Image.Width - Me.RCST_OutputWidth.Width) / 2
            resizedPoint.Y = Me.RCST_OutputWidth.Location.Y
            Me.RCST_OutputWidth.Location = resizedPoint

            resizedPoint.X = Me.RCST_OutputHeight.Location.X
            resizedPoint.Y = Me.RCPV_Image.Location.Y + (RCPV_Image.Height - Me.RCST_OutputHeight.Height) / 2
            Me.RCST_OutputHeight.Location = resizedPoint

            If Me.m_comObj.SDKSetting.PS_FullBleed Then
                RCPV_CutLine.Top = RCPV_Image.Location.Y + RCPV_Image.Height
            Else
                RCPV_CutLine.Top = RCPV_Image.Location.Y + RCPV_Image.Height + MARGINSIZE
            End If

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' Re-centres the width label whenever a text change resizes it.
    ''' </summary>
    Private Sub RCST_OutputWidth_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCST_OutputWidth.Resize
        Try
            Dim resizedPoint As Point

            resizedPoint.X = Me.RCPV_Image.Location.X + (Me.RCPV_Image.Width - Me.RCST_OutputWidth.Width) / 2
            resizedPoint.Y = Me.RCST_OutputWidth.Location.Y
            Me.RCST_OutputWidth.Location = resizedPoint

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' Re-centres the height label vertically on the image whenever its size changes.
    ''' </summary>
    Private Sub RCST_OutputHeight_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCST_OutputHeight.Resize
        Try
            Dim resizedPoint As Point
            resizedPoint.X = Me.RCST_OutputHeight.Location.X
            resizedPoint.Y = Me.RCPV_Image.Location.Y + (RCPV_Image.Height - Me.RCST_OutputHeight.Height) / 2
            Me.RCST_OutputHeight.Location = resizedPoint

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    ''' <summary>
    ''' Draws a 1-pixel dashed line, 5 pixels on and 2 off, along the top edge of the cut-line
    ''' control.
    ''' </summary>
    Private Sub RCPV_CutLine_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles RCPV_CutLine.Paint
        Try
            Dim cutLinePen As Pen = New Pen(Drawing.Color.SlateBlue, 1)

            cutLinePen.DashPattern = New Single() {5, 2}
            e.Graphics.DrawLine(cutLinePen, 0, 0, Me.RCPV_CutLine.Width, 0)
            cutLinePen.Dispose()

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Try
    End Sub

    Private Property IsShowMinSizeWarning() As Boolean
        Get
            Return m_isShowMinSizeWarning
        End Get
        Set(ByVal value As Boolean)
            m_isShowMinSizeWarning = value
        End Set
    End Property

    Private Property IsShowMaxSizeWarning() As Boolean
        Get
            Return m_isShowMaxSizeWarning
        End Get
        Set(ByVal value As Boolean)
            m_isShowMaxSizeWarning = value
        End Set
    End Property

    ''' <summary>
    ''' Only New assigns it; other code changes the setting's contents, not the reference.
    ''' </summary>
    Public Property PrtWizSetting() As PrintWizSetting
        Get
            Return m_prtWizSetting
        End Get
        Private Set(ByVal value As PrintWizSetting)
            m_prtWizSetting = value
        End Set
    End Property

    ''' <summary>
    ''' The casts match the control type New created for the same host application, so an Excel host
    ''' always gets UC_PrintMenuForExcel.
    ''' </summary>
    Public Sub ForcePrtMenuBtnClick(ByVal mode As PrintWizSetting.PRTWIZ_MODE)

        If m_comObj.AppliType = APPLI_TYPE.APPLI_EXCEL Then
            DirectCast(m_menuControls, UC_PrintMenuForExcel).ForceMenuBtnClick(mode)
        Else
            DirectCast(m_menuControls, UC_PrintMenu).ForceMenuBtnClick(mode)
        End If

    End Sub

    ''' <summary>
    ''' Refuses for non-normal sheets, the same rule Load uses to clear binding. After the modal
    ''' binding dialog closes, the strips are redrawn. Any error closes the wizard with Cancel.
    ''' </summary>
    Private Sub RCBTN_BINDING_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_BINDING.Click
        Try
            Dim dlg As RCD_PRINTBINDING = Nothing

            If m_comObj.ExcelSheetType <> EXCEL_SHEET_TYPE.EXCEL_SHEET_NORMAL Then
                MsgBox(My.Resources.Resource.ERR_CanNotSetBinding, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
                Return
            End If

            dlg = New RCD_PRINTBINDING(m_comObj)
            dlg.ShowDialog()
            dlg.Dispose()
            Me.ChangePreviewImageBinding()

        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Hides all four strips, then shows the one for the preview's bind direction; nothing shows
    ''' when binding is off. The side and bottom strips are measured to RCPV_CutLine.Top, so this
    ''' must run after the preview image has placed the cut line.
    ''' </summary>
    Public Sub ChangePreviewImageBinding()

        Me.RCPV_Bind_L.Visible = False
        Me.RCPV_Bind_R.Visible = False
        Me.RCPV_Bind_T.Visible = False
        Me.RCPV_Bind_B.Visible = False

        If True = Me.m_comObj.UISettings.IsBinding Then

            Select Case Me.m_comObj.UISettings.BindDirectionOfSettingPreview
                Case BIND_DIRECTION.LEFT
                    Me.RCPV_Bind_L.Visible = True
                    Me.RCPV_Bind_L.Top = Me.RCPV_Paper.Location.Y + 1
                    Me.RCPV_Bind_L.Left = Me.RCPV_Paper.Location.X + 1
                    Me.RCPV_Bind_L.Width = PREVBINDINGSIZE
                    Me.RCPV_Bind_L.Height = Me.RCPV_CutLine.Top - Me.RCPV_Bind_L.Top

                Case BIND_DIRECTION.RIGHT
                    Me.RCPV_Bind_R.Visible = True
                    Me.RCPV_Bind_R.Top = Me.RCPV_Paper.Location.Y + 1
                    Me.RCPV_Bind_R.Left = Me.RCPV_Paper.Location.X + Me.RCPV_Paper.Width - PREVBINDINGSIZE - 1
                    Me.RCPV_Bind_R.Width = PREVBINDINGSIZE
                    Me.RCPV_Bind_R.Height = Me.RCPV_CutLine.Top - Me.RCPV_Bind_R.Top

                Case BIND_DIRECTION.TOP
                    Me.RCPV_Bind_T.Visible = True
                    Me.RCPV_Bind_T.Top = Me.RCPV_Paper.Location.Y + 1
                    Me.RCPV_Bind_T.Left = Me.RCPV_Paper.Location.X + 1
                    Me.RCPV_Bind_T.Width = Me.RCPV_Paper.Size.Width - 2
                    Me.RCPV_Bind_T.Height = PREVBINDINGSIZE

                Case BIND_DIRECTION.BOTTOM
                    Me.RCPV_Bind_B.Visible = True
                    Me.RCPV_Bind_B.Top = Me.RCPV_CutLine.Top - PREVBINDINGSIZE
                    Me.RCPV_Bind_B.Left = Me.RCPV_Paper.Location.X + 1
                    Me.RCPV_Bind_B.Width = Me.RCPV_Paper.Size.Width - 2
                    Me.RCPV_Bind_B.Height = PREVBINDINGSIZE
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Runs the same printer checks as PrintOrPreview but reports them directly. A missing plug-in
    ''' printer closes with Abort and a missing target printer with No. A disabled roll paper
    ''' throws, which the catches below answer by closing with Cancel.
    ''' </summary>
    Private Sub RCBTN_AddPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_AddPreset.Click
        Try
            If Not m_psControls.CheckNumericUpDownsOnPrintSetting() Then
                Return
            ElseIf Not m_comObj.CheckPlugInExecute() Then
                MsgBox(My.Resources.Resource.ERR_PlugInAddPrinterNotFound, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Close()
                Return
            ElseIf Not CommonBase.CheckPrinterExist(m_comObj.TargetPrinter) Then
                MsgBox(My.Resources.Resource.ERR_PrinterNotFound, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
                Me.DialogResult = Windows.Forms.DialogResult.No
                Me.Close()
                Return
            End If
            If Not m_comObj.IsRollPaperEnabled(Nothing) Then
                Throw New ExceptionRollPaperDisabled(Nothing)
            End If

            Dim dlg As RCD_AddRegistSetting = Nothing

            dlg = New RCD_AddRegistSetting(m_comObj)
            dlg.ShowDialog()
            dlg.Dispose()

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Dim ObjExError As ExceptionCriticalError = New ExceptionCriticalError(ex)
            ObjExError.ShowErrMsgBox()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' During a replay the ID comes from PrtWizSetting, otherwise from the UI settings. The setter
    ''' writes both, so they agree afterwards.
    ''' </summary>
    Public Property CurRegSetID() As String
        Get
            If Not IsRecoverMode Then
                Return m_comObj.UISettings.RegSetID
            Else
                Return PrtWizSetting.RegSetID
            End If
        End Get
        Set(ByVal Value As String)
            m_comObj.UISettings.RegSetID = Value
            PrtWizSetting.RegSetID = Value
        End Set
    End Property

#End Region

End Class
