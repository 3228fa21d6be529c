Option Explicit On

''' <summary>
''' Edits the long sheet of the banner wizard: its width, one of the printer's roll widths, and
''' its length. PaperSizeMm10 gives the sheet in tenths of a mm (width across the roll, length
''' along it); CurrentPaperSize gives the same sheet in display units, tenths of a mm or
''' hundredths of an inch, and CurrentPaperSizeChanged lets a binding follow it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class BannerSettingControl
    Inherits System.Windows.Forms.UserControl

    Public Event CurrentPaperSizeChanged As EventHandler

    Friend WithEvents RCCB_PageWidth As ComboBox
    Friend WithEvents RCNUD_PageLength As NumericUpDown

    Private m_common As CommonBase

    ''' <summary>
    ''' The width starts at the printer's current roll width, and the length at the last one
    ''' applied, or at three times the width when none has been applied.
    ''' </summary>
    Public Sub New(ByVal commonObj As CommonBase)
        m_common = commonObj
        Me.Dock = DockStyle.Fill

        RCCB_PageWidth = New ComboBox With {.Name = "RCCB_PageWidth", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(8, 28), .Width = 200}
        RCNUD_PageLength = New NumericUpDown With {.Name = "RCNUD_PageLength", .Location = New Point(8, 84), .Width = 120}
        Me.Controls.Add(New Label With {.Text = My.Resources.Resource.RCSTR_PS_ITEM_RollWidth, .Location = New Point(8, 8), .AutoSize = True})
        Me.Controls.Add(RCCB_PageWidth)
        Me.Controls.Add(New Label With {.Text = "Length", .Location = New Point(8, 64), .AutoSize = True})
        Me.Controls.Add(RCNUD_PageLength)
        Me.Controls.Add(New Label With {.Text = commonObj.RegionalUnit, .Location = New Point(134, 87), .AutoSize = True})

        ' One display unit is 1 mm or 1 inch, shown to the same precision as the preview.
        RCNUD_PageLength.DecimalPlaces = IIf(commonObj.UseInchUnit, 2, 1)
        RCNUD_PageLength.Minimum = 1
        RCNUD_PageLength.Maximum = 100000

        For Each item As RollWidthItem In commonObj.SDKSetting.PS_RollWidthItemList(False)
            RCCB_PageWidth.Items.Add(item)
            If item.uiRollWidth = commonObj.SDKSetting.PS_RollWidthMm10 Then
                RCCB_PageWidth.SelectedItem = item
            End If
        Next

        Dim lengthMm10 As Integer = commonObj.UISettings.BannerPaperLength
        If lengthMm10 <= 0 Then lengthMm10 = 3 * PaperSizeMm10.Width
        RCNUD_PageLength.Value = Math.Round(commonObj.Mm2Regional(CDec(lengthMm10) / 10), RCNUD_PageLength.DecimalPlaces)
    End Sub

    Public Property SettingMode() As RCD_BannerPrintingWizard.SettingMode

    Public ReadOnly Property PaperSizeMm10() As Size
        Get
            Dim item As RollWidthItem = CType(RCCB_PageWidth.SelectedItem, RollWidthItem)
            Return New Size(CInt(item.uiRollWidth), CInt(m_common.Regional2Mm(RCNUD_PageLength.Value) * 10))
        End Get
    End Property

    ''' <summary>
    ''' For example, a 914.4 mm roll and a length of 2000 mm give 9144 x 20000 in mm, and
    ''' 3600 x 7874 in inches (36.00 x 78.74).
    ''' </summary>
    Public ReadOnly Property CurrentPaperSize() As Size
        Get
            Dim scale As Integer = m_common.RegionalTruncPos
            Return New Size(CInt(m_common.Mm2Regional(PaperSizeMm10.Width / 10) * scale), CInt(RCNUD_PageLength.Value * scale))
        End Get
    End Property

    Private Sub Sheet_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles RCCB_PageWidth.SelectedIndexChanged, RCNUD_PageLength.ValueChanged
        RaiseEvent CurrentPaperSizeChanged(Me, EventArgs.Empty)
    End Sub

End Class
