' Shows the print wizard's first-step menu of up to four print modes and turns a choice into a
' layout phase change on the owning wizard dialog. User clicks and ForceMenuBtnClick both funnel
' into Menu_Button_Click_proc. That method identifies the pressed button and calls
' ChangingLayoutPhase with the matching PW_STATE and caption. Forced calls skip the full-bleed
' confirmation dialog. Hover handlers swap a help label's text per button and restore the generic
' menu text on leave. m_mainDlg and m_comObj are inherited from PrintMenuBase.
Option Strict On
Option Explicit On

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class UC_PrintMenu
    Inherits PrintMenuBase

    ''' <summary>
    ''' Round-corner wrappers around the four designer buttons. Their MouseEnter and MouseLeave
    ''' events drive the same help-label handlers as the buttons' own Handles clauses.
    ''' </summary>
    Private m_largePrintBtn As RoundCornerButton
    Private m_fullBleedPrintBtn As RoundCornerButton
    Private m_layoutPrintBtn As RoundCornerButton
    Private m_presetPrintBtn As RoundCornerButton

    Public Sub New(ByRef mainDlg As RCD_PrintingWizard, ByRef comObj As CommonBase)
        ' The base constructor runs first, so m_comObj is available for the application check
        ' below.
        MyBase.New(mainDlg, comObj)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        'デフォルトUIがppt用 エクセルの時書き換え
        RCST_LargePrint.Text = My.Resources.Resource.RCST_LargePrint_Text
        ' Excel shows only large and preset printing: the full-bleed and layout buttons and their
        ' captions are hidden, though their wrappers and handlers are still created below.
        If (m_comObj.AppliType = APPLI_TYPE.APPLI_EXCEL) Then
            RCBTN_FullBleed.Visible = False
            RCST_FullBleed.Visible = False

            RCBTN_LayoutPrint.Visible = False
            RCST_LayoutPrint.Visible = False
        End If

        '角丸ボタン処理
        m_largePrintBtn = New RoundCornerButton(Me, RCBTN_LargePrint, True, 2)
        m_fullBleedPrintBtn = New RoundCornerButton(Me, RCBTN_FullBleed, True, 2)
        m_layoutPrintBtn = New RoundCornerButton(Me, RCBTN_LayoutPrint, True, 2)
        m_presetPrintBtn = New RoundCornerButton(Me, RCBTN_PresetPrint, True, 2)

        ' Handlers are attached here on the wrappers and also through Handles on the buttons, so
        ' either source can update the label; each handler sets fixed text, so firing twice gives
        ' the same result.
        AddHandler m_largePrintBtn.MouseEnter, AddressOf RCBTN_LargePrint_MouseEnter
        AddHandler m_fullBleedPrintBtn.MouseEnter, AddressOf RCBTN_FullBleed_MouseEnter
        AddHandler m_layoutPrintBtn.MouseEnter, AddressOf RCBTN_LayoutPrint_MouseEnter
        AddHandler m_presetPrintBtn.MouseEnter, AddressOf RCBTN_PresetPrint_MouseEnter

        AddHandler m_largePrintBtn.MouseLeave, AddressOf RCBTN_MouseLeave
        AddHandler m_fullBleedPrintBtn.MouseLeave, AddressOf RCBTN_MouseLeave
        AddHandler m_layoutPrintBtn.MouseLeave, AddressOf RCBTN_MouseLeave
        AddHandler m_presetPrintBtn.MouseLeave, AddressOf RCBTN_MouseLeave

        ' Generic help text shown before any button is hovered.
        Me.RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_COM_MenuInfo
    End Sub

    ''' <summary>
    ''' Replays a mode from code; e.g. MODE_NUP selects RCBTN_LayoutPrint and leads to
    ''' PW_STATE_LAYOUT, while a value outside the enum returns with no effect.
    ''' </summary>
    Public Sub ForceMenuBtnClick(ByVal mode As PrintWizSetting.PRTWIZ_MODE)
        Dim button As Object = Nothing

        Select Case mode
            Case PrintWizSetting.PRTWIZ_MODE.MODE_LARGE
                button = RCBTN_LargePrint
            Case PrintWizSetting.PRTWIZ_MODE.MODE_FULLBLEED
                button = RCBTN_FullBleed
            Case PrintWizSetting.PRTWIZ_MODE.MODE_NUP
                button = RCBTN_LayoutPrint
            Case PrintWizSetting.PRTWIZ_MODE.MODE_PRESET
                button = RCBTN_PresetPrint
            Case Else
                Return
        End Select

        ' Passing True skips the no-margin dialog, so a replayed full-bleed choice is not
        ' interrupted.
        Me.Menu_Button_Click_proc(button, True)
    End Sub

    Private Sub Menu_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RCBTN_FullBleed.Click, RCBTN_LargePrint.Click, RCBTN_LayoutPrint.Click, RCBTN_PresetPrint.Click
        ' User clicks always go through the full-bleed confirmation.
        Menu_Button_Click_proc(sender, False)
    End Sub

    Private Sub Menu_Button_Click_proc(ByVal sender As Object, ByVal suppressConfirm As Boolean)
        ' The sender is compared with each designer button in turn; a sender that matches none of
        ' them does nothing.
        If sender.Equals(RCBTN_LargePrint) Then
            ' Large print takes its caption from the resource string, while the other modes pass
            ' their label's current text.
            m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_LARGE, My.Resources.Resource.RCST_LargePrint_Text)

        ElseIf sender.Equals(RCBTN_FullBleed) Then
            If (False = suppressConfirm) Then
                Dim noMarginInfo As NoMarginInfo = New NoMarginInfo(m_comObj)
                Dim infoResult As DialogResult = noMarginInfo.ShowDialog()
                ' The result is read before Dispose, so the choice remains usable after the dialog
                ' is released.
                noMarginInfo.Dispose()
                ' Retry, Ignore and any unlisted result fall through to the phase change; Cancel
                ' leaves the menu showing, and Abort closes the whole wizard dialog.
                Select Case infoResult
                    Case DialogResult.Retry
                        'OK処理
                    Case DialogResult.Ignore
                        '再表示なしはないため何もなし
                    Case DialogResult.Cancel
                        'キャンセルの時はここで処理脱出
                        Return
                    Case DialogResult.Abort
                        m_mainDlg.Close()
                        Return
                End Select
            End If

            m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_FULLBLEED, RCST_FullBleed.Text)

        ElseIf sender.Equals(RCBTN_LayoutPrint) Then
            m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_LAYOUT, RCST_LayoutPrint.Text)

        ElseIf sender.Equals(RCBTN_PresetPrint) Then
            ' In recover mode the registered-settings reload and the empty check are skipped, and
            ' the preset phase opens directly.
            If False = m_mainDlg.IsRecoverMode Then
                m_comObj.LoadRegistSetting()
                ' With zero registered sets the user is warned and stays on the menu, because the
                ' preset phase would have nothing to offer.
                If 0 = m_comObj.GetRegSetCount() Then
                    MsgBox(My.Resources.Resource.ERR_NoRegisteredSettings, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
                    Return
                End If
            End If

            m_mainDlg.ChangingLayoutPhase(PW_STATE.PW_STATE_PRESET, RCST_PresetPrint.Text)
        End If
    End Sub

    Private Sub RCBTN_LargePrint_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_LargePrint.MouseEnter
        Me.RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_PW_LargePrintInfo
    End Sub

    Private Sub RCBTN_FullBleed_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_FullBleed.MouseEnter
        Me.RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_PW_FullBleedInfo
    End Sub

    Private Sub RCBTN_LayoutPrint_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_LayoutPrint.MouseEnter
        Me.RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_PW_LayoutPrintInfo
    End Sub

    Private Sub RCBTN_PresetPrint_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_PresetPrint.MouseEnter
        Me.RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_PW_PresetPrintInfo
    End Sub

    Private Sub UC_PrintMenu_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Runs on every visibility change, hiding as well as showing, and moves focus to the
        ' large-print button, which is visible for every application type.
        Me.m_largePrintBtn.Focus()
    End Sub

    Private Sub RCBTN_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCBTN_PresetPrint.MouseLeave, RCBTN_LayoutPrint.MouseLeave, RCBTN_FullBleed.MouseLeave, RCBTN_LargePrint.MouseLeave
        ' Leaving any button restores the generic text, so the label describes only the button
        ' currently under the pointer.
        Me.RCST_PrintMenuButtonInfoLabel.Text = My.Resources.Resource.RCSTR_COM_MenuInfo
    End Sub

End Class
