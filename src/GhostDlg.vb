''' <summary>
''' An invisible form that CommonBase.SetFocusToApp shows and closes at once, so that the focus
''' returns to the host's window after a dialog of the add-in.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class GhostDlg : Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        Size = New Size(1, 1)
        Opacity = 0
    End Sub

End Class
