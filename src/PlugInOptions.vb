''' <summary>
''' Dialog that loads four settings from Options into check boxes and writes them back only when OK
''' is pressed, while Cancel closes without changing Options. Turning on the rapid-analysis box
''' shows an information message.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class PlugInOptions

    Public Sub New()

        ' この呼び出しは 1 つの呼び出しであり、Windows フォーム デザイナで必要とされます。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Me.CHKB_CENTERING.Checked = Options.DataCentering
        Me.CB_PPT_HIRESOMODE.Checked = Options.PPTIsHighResoMode
        Me.CB_IsShowWaitingDlg.Checked = Options.IsShowWaitingDlg
        Me.CB_XL_UseRapidAnalysisMethod.Checked = Options.UseXLRapidAnalysis

        ' The handler is attached after the Checked values are loaded, so a saved true value does
        ' not raise the message when the dialog opens.
        AddHandler Me.CB_XL_UseRapidAnalysisMethod.CheckedChanged, AddressOf CB_XL_UseRapidAnalysisMethod_CheckedChanged

    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Try
            Options.DataCentering = Me.CHKB_CENTERING.Checked
            Options.PPTIsHighResoMode = Me.CB_PPT_HIRESOMODE.Checked
            Options.IsShowWaitingDlg = Me.CB_IsShowWaitingDlg.Checked
            Options.UseXLRapidAnalysis = Me.CB_XL_UseRapidAnalysisMethod.Checked
        Catch ex As Exception
            Call New ExceptionCriticalError(ex).ShowErrMsgBox()
        Finally
            ' This runs even when saving failed, so the dialog still closes with OK after the
            ' error box is shown.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End Try
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CB_XL_UseRapidAnalysisMethod_CheckedChanged(sender As Object, e As System.EventArgs)
        ' Only checking the box shows the notice, and unchecking it shows nothing.
        If Me.CB_XL_UseRapidAnalysisMethod.Checked Then
            MsgBox(My.Resources.Resource.RCSTR_INFO_NoHeaderFoolter, MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information)
        End If
    End Sub

End Class
