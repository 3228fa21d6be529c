' Base user control for a printing-wizard menu page. It stores the owning wizard dialog and the
' shared common object for subclasses and offers two overridable hooks that do nothing by default.
' On load it shows the wait dialog unless the wizard is in recover mode, then clears the wait
' dialog's KeepValue.
Imports Excel = Microsoft.Office.Interop.Excel
Imports PPT = Microsoft.Office.Interop.PowerPoint
Imports WORD = Microsoft.Office.Interop.Word
Imports System.Windows.Forms

Friend Class PrintMenuBase
    Inherits System.Windows.Forms.UserControl

    Protected m_mainDlg As RCD_PrintingWizard
    Protected m_comObj As CommonBase

    ''' <summary>
    ''' The parameterless constructor is private, so subclasses must pass the dialog and the common
    ''' object.
    ''' </summary>
    Private Sub New()
    End Sub

    Protected Sub New(ByRef mainDlg As RCD_PrintingWizard, ByRef comObj As CommonBase)
        MyBase.New()
        m_mainDlg = mainDlg
        m_comObj = comObj
    End Sub

    Public Overridable Sub OnEnterMenu()
        'Do nothing. Override me if you need.

    End Sub

    Public Overridable Sub SetMenuIcon(ByVal bShow As Boolean)
        'Do nothing. Override me if you need.

    End Sub

    Private Sub PrintMenuBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If m_mainDlg.IsRecoverMode = False Then
                m_comObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_PrintWiz, m_comObj.DlgParent)
            End If

            m_comObj.WaitDlg.KeepValue = False
        Catch ex As Exception

        Finally

        End Try
    End Sub
End Class
