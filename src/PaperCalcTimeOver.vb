''' <summary>
''' Asks the user a yes/no question whose text comes from the ERR_ExcelBigData resource. ShowDialog
''' skips the form and returns Yes when Options.ShowPaperCalcTimeOver is off. Otherwise Load fills
''' in the texts, and either button sets the result and calls saveAndClose. saveAndClose stores the
''' inverse of the "never show" check box in that option, so once the box is checked, later calls
''' return Yes without showing anything.
''' </summary>
Friend Class PaperCalcTimeOver
    Inherits System.Windows.Forms.Form

    Dim m_commonObj As CommonBase
    Private WithEvents m_cancelBtn As System.Windows.Forms.Button

    Sub New(ByVal commonObj As CommonBase)
        InitializeComponent()
        m_commonObj = commonObj
    End Sub

    Public Overloads Function ShowDialog() As DialogResult
        If Options.ShowPaperCalcTimeOver Then
            Return MyBase.ShowDialog
        Else
            Return DialogResult.Yes
        End If

    End Function


    Private Sub PaperCalcTimeOver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.Resource.RCSTR_Information
        Me.Label_InfoIcon.Image = System.Drawing.SystemIcons.Information.ToBitmap
        Me.CB_NeverShow.Text = My.Resources.Resource.RCSTR_MsgDlgNeverShow
        Me.LBL_Message.Text = My.Resources.Resource.ERR_ExcelBigData
        Me.Yes_Button.Text = My.Resources.Resource.RCSTR_TB_BtnName_Yes
        Me.No_Button.Text = My.Resources.Resource.RCSTR_TB_BtnName_No

        ' This invisible button becomes CancelButton, so Esc closes the form with Cancel. That
        ' path bypasses saveAndClose and leaves the check box unsaved. The negative location puts
        ' it outside the client area, and TabStop False keeps it out of the tab order.
        m_cancelBtn = New System.Windows.Forms.Button()
        Me.Controls.Add(m_cancelBtn)
        Me.CancelButton = m_cancelBtn
        m_cancelBtn.Location = New Point((-1 * m_cancelBtn.Width), (-1 * m_cancelBtn.Height))
        m_cancelBtn.TabStop = False

    End Sub

    Private Sub PaperCalcTimeOver_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Me.Activate()
    End Sub

    Private Sub Yes_Button_Click _
                (ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles Yes_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Call Me.saveAndClose()

    End Sub

    Private Sub No_Button_Click _
                (ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles No_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Call Me.saveAndClose()

    End Sub

    Private Sub saveAndClose()

        Options.ShowPaperCalcTimeOver = Not CB_NeverShow.Checked

        Me.Close()

    End Sub
End Class
