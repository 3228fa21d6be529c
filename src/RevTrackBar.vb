Imports System.Windows.Forms

''' <summary>
''' A TrackBar whose Up and PageUp keys add SmallChange or LargeChange to Value, and whose Down and
''' PageDown keys subtract them, clamped to Minimum..Maximum, then raise Scroll.
''' </summary>
Public Class RevTrackBar
    Inherits TrackBar
    '又、スクロールバーさんの方向キーによる変更の感覚が、
    '通常のそれと逆のため、アサインを変更する。
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                ' Min keeps Value in range: Value 9, SmallChange 5 and Maximum 10 give 10.
                Me.Value = Math.Min(Me.Value + Me.SmallChange, Me.Maximum)
            Case Keys.Down
                Me.Value = Math.Max(Me.Value - Me.SmallChange, Me.Minimum)
            Case Keys.PageUp
                Me.Value = Math.Min(Me.Value + Me.LargeChange, Me.Maximum)
            Case Keys.PageDown
                Me.Value = Math.Max(Me.Value - Me.LargeChange, Me.Minimum)
            ' These keys leave Value unchanged and raise no Scroll.
            Case Keys.Home, Keys.End, Keys.Left, Keys.Right
                Exit Sub
            Case Else
                Exit Sub
        End Select
        ' Raising Scroll lets Scroll handlers see a key change.
        Me.OnScroll(New EventArgs)
        e.Handled = True
    End Sub
End Class
