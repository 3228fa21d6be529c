Partial Class ImageComboBoxItem
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Panel_Image As System.Windows.Forms.Panel
    Friend WithEvents Label_Text As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageComboBoxItem))
        Me.Panel_Image = New System.Windows.Forms.Panel
        Me.Label_Text = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Panel_Image
        '
        Me.Panel_Image.AccessibleDescription = Nothing
        Me.Panel_Image.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_Image, "Panel_Image")
        Me.Panel_Image.BackColor = System.Drawing.SystemColors.Window
        Me.Panel_Image.BackgroundImage = Nothing
        Me.Panel_Image.Font = Nothing
        Me.Panel_Image.Name = "Panel_Image"
        '
        'Label_Text
        '
        Me.Label_Text.AccessibleDescription = Nothing
        Me.Label_Text.AccessibleName = Nothing
        resources.ApplyResources(Me.Label_Text, "Label_Text")
        Me.Label_Text.BackColor = System.Drawing.SystemColors.Window
        Me.Label_Text.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_Text.Name = "Label_Text"
        '
        'ImageComboBoxItem
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.Label_Text)
        Me.Controls.Add(Me.Panel_Image)
        Me.Name = "ImageComboBoxItem"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
