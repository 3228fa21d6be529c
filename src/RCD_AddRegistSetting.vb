''' <summary>
''' Preset dialog opened by the print wizard's AddPreset button. The user names the current
''' settings and registers them as a preset, or deletes a registered preset. Every change is
''' written to the registry at once, so Close only leaves the dialog.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class RCD_AddRegistSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SaveRegistSetting joins a preset's fields with this character and LoadRegistSetting
    ''' splits on it, so a name holding it would not read back.
    ''' </summary>
    Private Const PROHIBITED_CHARS As String = "\"

    Private m_comObj As CommonBase

    Public Sub New(ByVal comObj As CommonBase)
        InitializeComponent()
        m_comObj = comObj

        m_comObj.LoadRegistSetting()
        FillPresetList()
    End Sub

    Private Sub FillPresetList()
        Me.LB_PresetList.Items.Clear()
        For idx As Integer = 0 To m_comObj.GetRegSetCount() - 1
            Me.LB_PresetList.Items.Add(m_comObj.GetRegistSetting(idx).name)
        Next
        Me.Delete_Button.Enabled = (Me.LB_PresetList.SelectedIndex >= 0)
    End Sub

    Private Function IsNameUsed(ByVal name As String) As Boolean
        ' Same comparison as DeleteRegistSetting, which finds a preset by its name.
        For idx As Integer = 0 To m_comObj.GetRegSetCount() - 1
            If m_comObj.GetRegistSetting(idx).name = name Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub RefuseName(ByVal message As String)
        MsgBox(message, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
        Me.TB_Name.Focus()
        Me.TB_Name.SelectAll()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Dim name As String = Me.TB_Name.Text.Trim()

        If name = "" Then
            RefuseName(My.Resources.Resource.ERR_NoName)
            Return
        End If
        If name.IndexOfAny(PROHIBITED_CHARS.ToCharArray()) >= 0 Then
            RefuseName(My.Resources.Resource.ERR_ProhibitedChar)
            Return
        End If
        If IsNameUsed(name) Then
            RefuseName(My.Resources.Resource.ERR_SameName)
            Return
        End If
        If m_comObj.IsRegSetMax() Then
            RefuseName(My.Resources.Resource.ERR_DataFull)
            Return
        End If

        m_comObj.AddRegistSetting(name)
        m_comObj.SaveRegistSetting()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Delete_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Delete_Button.Click
        If MsgBox(My.Resources.Resource.RCSTR_PW_DeleteConfirm, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, My.Resources.Resource.RCSTR_Warning) <> MsgBoxResult.Yes Then
            Return
        End If

        m_comObj.DeleteRegistSetting(CStr(Me.LB_PresetList.SelectedItem))
        m_comObj.SaveRegistSetting()
        FillPresetList()
    End Sub

    Private Sub LB_PresetList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LB_PresetList.SelectedIndexChanged
        Me.Delete_Button.Enabled = (Me.LB_PresetList.SelectedIndex >= 0)
    End Sub

End Class
