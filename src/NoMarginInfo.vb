''' <summary>
''' Notice shown by UC_PrintMenu before borderless print. Its buttons answer Retry (go on to the
''' borderless phase), Cancel (stay on the menu) or Abort (close the wizard). The never-show box
''' is kept in Options.ShowNMInfo.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class NoMarginInfo
    Inherits System.Windows.Forms.Form

    Private m_comObj As CommonBase

    Public Sub New(ByVal comObj As CommonBase)
        InitializeComponent()
        m_comObj = comObj

        Me.Text = My.Resources.Resource.RCSTR_Information
        Me.CB_NeverShow.Text = My.Resources.Resource.RCSTR_MsgDlgNeverShow
        Me.Back_Button.Text = My.Resources.Resource.RCSTR_BackBtnText
    End Sub

    ''' <summary>
    ''' Hides Form.ShowDialog for callers typed as NoMarginInfo. After the user has ticked the
    ''' never-show box the notice is not shown and Ignore is returned, which UC_PrintMenu treats
    ''' as going on.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        If Options.ShowNMInfo Then
            Return MyBase.ShowDialog()
        Else
            Return DialogResult.Ignore
        End If
    End Function

    ''' <summary>
    ''' Each button's DialogResult (set in the designer) closes the dialog; every button, Esc
    ''' included (it clicks Back), keeps the never-show choice.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Retry_Button.Click, Back_Button.Click, Abort_Button.Click
        Options.ShowNMInfo = Not Me.CB_NeverShow.Checked
    End Sub

End Class
