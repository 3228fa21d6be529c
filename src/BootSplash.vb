''' <summary>
''' Bootsplash displayed on startup, when the showsplash registry key was found
''' </summary>
''' <remarks></remarks>
Partial Friend NotInheritable Class BootSplash

    Private m_commonObj As CommonBase

    ''' <summary>
    ''' Assigning a control to one of these WithEvents fields attaches the hover and paint handlers
    ''' below to it, so only the layout chosen in Load reacts to the mouse.
    ''' </summary>
    Private WithEvents m_RCBPrinterComboArea As System.Windows.Forms.Panel
    Private WithEvents m_RCBPrintWizArea As System.Windows.Forms.Panel
    Private WithEvents m_RCBBannerWizArea As System.Windows.Forms.Panel
    Private WithEvents m_LBLPrinterComboDesc As System.Windows.Forms.Label
    Private WithEvents m_LBLPrintWizDesc As System.Windows.Forms.Label
    Private WithEvents m_LBLBannerWizDesc As System.Windows.Forms.Label

    ''' <summary>
    ''' Initializes the class and the minimum components.
    ''' Special handling is required to correctly load and initialize COM add-ins neatly.
    ''' </summary>
    ''' <example>
    ''' <code>      
    ''' 'Initialize the bootsplash 
    ''' Dim BootSplashDialog As BootSplash 
    '''   
    ''' BootSplashDialog = New BootSplash(m_commonObj)
    ''' 
    ''' 'Check to see if the add-in should display the splash again, and handle accordingly
    ''' BootSplashDialog.ShowDialog()
    ''' </code>
    ''' </example>
    ''' <remarks>
    ''' Adds the comobject to this class (used to gather the office version)
    ''' </remarks>
    Public Sub New(ByRef commonObj As CommonBase)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Open the window, but keep it invisible
        Me.Visible = False

        ' Load reads AppVersion from this object, so it must be set before the dialog is shown.
        m_commonObj = commonObj


    End Sub

    ''' <summary>
    ''' Shows the Splash unless the registry setting "ShowBootSplash" was set to false.
    ''' </summary>
    ''' <returns>System.Windows.Forms.DialogResult</returns>
    ''' <remarks></remarks>
    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        ' When the splash is switched off, the form is never shown and Load never runs. The caller
        ' still gets OK, the same as a normal close.
        If Options.ShowBootSplash Then
            Return MyBase.ShowDialog()
        Else
            Return System.Windows.Forms.DialogResult.OK
        End If
    End Function

    ''' <summary>
    ''' Shows the Splash unless the registry setting "ShowBootSplash" was set to false.
    ''' </summary>
    ''' <returns>System.Windows.Forms.DialogResult</returns>
    ''' <remarks></remarks>
    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        ' Same rule as the parameterless overload, with an owner window.
        If Options.ShowBootSplash Then
            Return MyBase.ShowDialog(owner)
        Else
            Return System.Windows.Forms.DialogResult.OK
        End If
    End Function

    ''' <summary>
    ''' Formats the version string and selects the areas and descriptions that match the Office version.
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">Event data</param>
    ''' <remarks>Initializes the version text, title text, never display text. 
    ''' </remarks>
    Private Sub BootSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Put version# in label.
        Version.Text = String.Format(Version.Text, My.Application.Info.Version.Major, System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator, My.Application.Info.Version.Minor)

        Me.Text = My.Resources.Resource.TitleBar_Title
        CB_NeverShow.Text = My.Resources.Resource.RCSTR_MsgDlgNeverShow

        'Version is "Office_Major.Office_Minor.??"
        If System.Convert.ToDouble(m_commonObj.AppVersion) < 12.0 Then

            'Overwrite variables
            m_RCBPrinterComboArea = Panel_PrinterComboArea
            m_RCBPrintWizArea = Panel_PrintWizArea
            m_RCBBannerWizArea = Panel_BannerWizArea
            m_LBLPrinterComboDesc = LBL_PrinterComboDesc
            m_LBLPrintWizDesc = LBL_PrintWizDesc
            m_LBLBannerWizDesc = LBL_BannerWizDesc

            ' Both layouts exist on the form. Only one set of image and descriptions stays
            ' visible, matching the panels wired to the handlers.
            LBL_PrinterComboDesc2007.Visible = False
            LBL_PrintWizDesc2007.Visible = False
            LBL_BannerWizDesc2007.Visible = False
            UIImage2007.Visible = False

            LBL_PrinterComboDesc.Visible = True
            LBL_PrintWizDesc.Visible = True
            LBL_BannerWizDesc.Visible = True
            UIImage.Visible = True
        Else
            'Hide to avoid paint flicker
            Me.SuspendLayout()

            'Overwrite variables
            m_RCBPrinterComboArea = Panel_PrinterComboArea2007
            ' Versions 12.0 and above use the ribbon image and its areas.
            m_RCBPrintWizArea = Panel_PrintWizArea2007
            m_RCBBannerWizArea = Panel_BannerWizArea2007

            'Redisplay
            Me.ResumeLayout(False)

            'Overwrite variables
            m_LBLPrinterComboDesc = LBL_PrinterComboDesc2007
            ' The descriptions are assigned after ResumeLayout, so their events are wired to the
            ' ribbon labels the same way as the areas.
            m_LBLPrintWizDesc = LBL_PrintWizDesc2007
            m_LBLBannerWizDesc = LBL_BannerWizDesc2007

            LBL_PrinterComboDesc.Visible = False
            LBL_PrintWizDesc.Visible = False
            LBL_BannerWizDesc.Visible = False
            UIImage.Visible = False

            LBL_PrinterComboDesc2007.Visible = True
            LBL_PrintWizDesc2007.Visible = True
            LBL_BannerWizDesc2007.Visible = True
            UIImage2007.Visible = True

        End If

        ' The border starts hidden. Tag must hold a number, because the paint handler converts it
        ' to Single.
        m_RCBPrinterComboArea.Tag = 0.0
        m_LBLPrinterComboDesc.Text = My.Resources.Resource.RCSTR_TB_PrintersTip

        m_RCBPrintWizArea.Tag = 0.0
        m_LBLPrintWizDesc.Text = My.Resources.Resource.RCSTR_TB_PrintButtonTip

        m_RCBBannerWizArea.Tag = 0.0
        m_LBLBannerWizDesc.Text = My.Resources.Resource.RCSTR_TB_BunnerPrintButtonTip_BS

        'No silver bullet for flicker-free initial UI creation.
        'So show only once initialized
        Me.Visible = True


    End Sub

    ''' <summary>
    ''' The close button was clicked: Close the window and save the "don't display again checkbox value" in the registry
    ''' </summary>
    ''' <param name="sender">The close button</param>
    ''' <param name="e">Close the form and set the registry keys (boolean)</param>
    ''' <remarks></remarks>
    Private Sub BTN_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Close.Click

        ' The choice is saved only through the close button. Escape also reaches here because the
        ' button is the form's CancelButton, but closing from the title bar saves nothing.
        Options.ShowBootSplash = Not (CB_NeverShow.Checked)

        'Close the window
        Me.Close()

    End Sub

    ''' <summary>
    ''' Highlights the border and background of the area when the mouse enters it
    ''' </summary>
    ''' <param name="sender">The area being entered</param>
    ''' <param name="e"> Sets the description background color and border thickness </param>
    ''' <remarks></remarks>
    Private Sub PrinterComboArea_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_LBLPrinterComboDesc.MouseEnter, m_RCBPrinterComboArea.MouseEnter

        ' Full alpha (255) makes the description opaque while hovered. Leaving restores alpha 128,
        ' the designer's resting colour.
        m_LBLPrinterComboDesc.BackColor = Color.FromArgb(255, 255, 255, 192)
        ' Entering either the panel or its description label shows the border, and Invalidate
        ' forces a repaint with the new thickness.
        m_RCBPrinterComboArea.Tag = CType(2.0, Single)
        m_RCBPrinterComboArea.Invalidate()

    End Sub

    ''' <summary>
    ''' Removes the highlighting of the border and background of the area when the mouse leaves it
    ''' </summary>
    ''' <param name="sender">The area being left</param>
    ''' <param name="e">Sets the description background color and border thickness</param>
    ''' <remarks></remarks>
    Private Sub PrinterComboArea_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_LBLPrinterComboDesc.MouseLeave, m_RCBPrinterComboArea.MouseLeave

        m_LBLPrinterComboDesc.BackColor = Color.FromArgb(128, 255, 255, 192)
        m_RCBPrinterComboArea.Tag = CType(0.0, Single)

        m_RCBPrinterComboArea.Invalidate()

    End Sub


    ''' <summary>
    ''' Highlights the border and background of the area when the mouse enters it
    ''' </summary>
    ''' <param name="sender">The area being entered</param>
    ''' <param name="e">Sets the description background color and border thickness</param>
    ''' <remarks></remarks>
    Private Sub PrintWizArea_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_LBLPrintWizDesc.MouseEnter, m_RCBPrintWizArea.MouseEnter

        m_LBLPrintWizDesc.BackColor = Color.FromArgb(255, 255, 255, 192)
        m_RCBPrintWizArea.Tag = CType(2.0, Single)

        m_RCBPrintWizArea.Invalidate()

    End Sub

    ''' <summary>
    ''' Removes the highlighting of the border and background of the area when the mouse leaves it
    ''' </summary>
    ''' <param name="sender">The area being left</param>
    ''' <param name="e">Sets the description background color and border thickness</param>
    ''' <remarks></remarks>
    Private Sub PrintWizArea_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_LBLPrintWizDesc.MouseLeave, m_RCBPrintWizArea.MouseLeave
        m_LBLPrintWizDesc.BackColor = Color.FromArgb(128, 255, 255, 192)
        m_RCBPrintWizArea.Tag = CType(0.0, Single)
        m_RCBPrintWizArea.Invalidate()
    End Sub

    ''' <summary>
    ''' Highlights the border and background of the area when the mouse enters it
    ''' </summary>
    ''' <param name="sender">The area being entered</param>
    ''' <param name="e">Sets the description background color and border thickness</param>
    ''' <remarks></remarks>
    Private Sub BannerWizArea_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_LBLBannerWizDesc.MouseEnter, m_RCBBannerWizArea.MouseEnter
        m_LBLBannerWizDesc.BackColor = Color.FromArgb(255, 255, 255, 192)
        m_RCBBannerWizArea.Tag = CType(2.0, Single)
        m_RCBBannerWizArea.Invalidate()
    End Sub

    ''' <summary>
    ''' Removes the highlighting of the border and background of the area when the mouse leaves it
    ''' </summary>
    ''' <param name="sender">The area being left</param>
    ''' <param name="e">Sets the description background color and border thickness</param>
    ''' <remarks></remarks>
    Private Sub BannerWizArea_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_LBLBannerWizDesc.MouseLeave, m_RCBBannerWizArea.MouseLeave
        m_LBLBannerWizDesc.BackColor = Color.FromArgb(128, 255, 255, 192)
        m_RCBBannerWizArea.Tag = CType(0.0, Single)
        m_RCBBannerWizArea.Invalidate()
    End Sub


    ''' <summary>
    ''' Draws the borders for all desciption areas
    ''' </summary>
    ''' <param name="sender">The area to be drawn</param>
    ''' <param name="e">Determines border thickness, color and rectangle size.</param>
    ''' <remarks></remarks>
    Public Sub BorderAreas_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)  _
        Handles m_RCBPrinterComboArea.Paint, m_RCBPrintWizArea.Paint, m_RCBBannerWizArea.Paint

        Dim area As Control = CType(sender, Control)

        ' Tag carries the border thickness as a number: 0 at rest, 2 while the mouse is over the
        ' area.
        Dim thickness As Single = CType(area.Tag, Single)

        Dim borderRect As Rectangle = area.ClientRectangle

        Dim pen As Pen = New Pen(Color.Red, thickness)

        Const NO_BORDER As Single = 0.0

        ' A thickness of zero means the area is not highlighted, so nothing is drawn and the
        ' repaint after Invalidate clears the old border.
        If (NO_BORDER <> thickness) Then
            ' The pen is centred on the rectangle's edge, so the rectangle shrinks by half the
            ' thickness to keep the whole border inside the panel. With thickness 2 on a 100x40
            ' panel the rectangle becomes 98x38 at (1,1).
            borderRect.Inflate(-CType(thickness / 2, Integer), _
                              -CType(thickness / 2, Integer))
            e.Graphics.DrawRectangle(pen, borderRect)
        End If
        pen.Dispose()

    End Sub

End Class
