' Gives derived wizard forms their phase colours and a paint routine that outlines a phase
' control. The selected frame colour is used when the control's back colour equals the selected
' back colour.
Option Explicit On

Partial Friend Class WizardBase

#Region "Variables"

    ''' <summary>
    ''' FromWin32 reads these values in 0x00BBGGRR order, so the low byte is red.
    ''' </summary>
    Protected m_PhaseClr_SelBack As System.Drawing.Color = ColorTranslator.FromWin32(&H68DDFF)

    Protected m_PhaseClr_SelRect As System.Drawing.Color = ColorTranslator.FromWin32(&H1095BB)
    Protected m_PhaseClr_NrmRect As System.Drawing.Color = ColorTranslator.FromWin32(&H9AB8BE)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Frames a phase label: the current phase, whose back colour is m_PhaseClr_SelBack, in
    ''' m_PhaseClr_SelRect, the others in m_PhaseClr_NrmRect.
    ''' </summary>
    Protected Sub Phase_Paint_Base(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim phase As Control = CType(sender, Control)
        Dim frameClr As Color = m_PhaseClr_NrmRect
        ' ToArgb compares colour values only, whereas Color equality would also compare names.
        If phase.BackColor.ToArgb() = m_PhaseClr_SelBack.ToArgb() Then
            frameClr = m_PhaseClr_SelRect
        End If
        Using framePen As New Pen(frameClr)
            e.Graphics.DrawRectangle(framePen, 0, 0, phase.Width - 1, phase.Height - 1)
        End Using
    End Sub

End Class
