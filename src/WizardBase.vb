Option Explicit On

Partial Friend Class WizardBase

#Region "Variables"

    ''' <summary>
    ''' FromWin32 reads these literals as Win32 COLORREF values, low byte red and high byte blue,
    ''' not as RGB hex.
    ''' </summary>
    Protected m_PhaseClr_SelBack As System.Drawing.Color = ColorTranslator.FromWin32(&H68DDFF)

    Protected m_PhaseClr_SelRect As System.Drawing.Color = ColorTranslator.FromWin32(&H1095BB)
    Protected m_PhaseClr_NrmRect As System.Drawing.Color = ColorTranslator.FromWin32(&H9AB8BE)

#End Region


End Class
