' Shared drawing helpers for IRCControl controls with diagonally cut corners. SetRegion clips the
' control to an eight-point outline whose corners are cut by CornerRound pixels. OnPaint draws the
' border along the same outline, inset by half the border thickness, and adds a dotted focus
' outline when RequiredDrawFocus is true. RCFlatRadioButton calls SetRegion on every resize and
' calls OnPaint after its base painting.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Math

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class RCControlPainter

    '////////////////////////////////////////////////////////
    'コンストラクタの定義
    '////////////////////////////////////////////////////////
    Private Sub New()
    End Sub
#Region "ボタンの形状を面取りする処理"
    ''' <summary>
    ''' ボタンの形状を面取りする処理
    ''' </summary>
    ''' <param name="ctrlSize">ボタンサイズ</param>
    Public Shared Sub SetRegion(ByVal rcControl As IRCControl, ByVal ctrlSize As Size)
        Dim r As Integer = rcControl.CornerRound
        Dim rect As Rectangle
        rect = New Rectangle(0, 0, ctrlSize.Width, ctrlSize.Height)
        Dim p1, p2, p3, p4, p5, p6, p7, p8 As Point
        ' The lower cuts are one pixel longer than the upper ones. For 80x24 with r = 2 the
        ' vertices are (2,0) (78,0) (80,2) (80,21) (77,24) (3,24) (0,21) (0,2); r = 0 leaves a
        ' plain rectangle.
        p1 = New Point(rect.Left + r, rect.Top)
        p2 = New Point(rect.Right - r, rect.Top)
        p3 = New Point(rect.Right, rect.Top + r)
        p4 = New Point(rect.Right, rect.Bottom - r - 1)
        p5 = New Point(rect.Right - r - 1, rect.Bottom)
        p6 = New Point(rect.Left + r + 1, rect.Bottom)
        p7 = New Point(rect.Left, rect.Bottom - r - 1)
        p8 = New Point(rect.Left, rect.Top + r)
        Dim points As Point() = {p1, p2, p3, p4, p5, p6, p7, p8}
        Dim path As New GraphicsPath()
        path.AddPolygon(points)
        ' The new region is assigned before the old one is disposed, so the control never holds a
        ' disposed Region.
        Dim oldRegion As Region = rcControl.Region
        rcControl.Region = New Region(path)
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        path.Dispose()

    End Sub
#End Region
#Region "ボタンの描画処理（コントロール自身を描画する）"
    ''' <summary>
    ''' ボタンの描画処理（コントロール自身を描画する）
    ''' </summary>
    ''' <param name="pevent">描画オブジェクト</param>
    Public Shared Sub OnPaint(ByVal rcControl As IRCControl, ByVal pevent As PaintEventArgs)
        Dim g As Graphics = pevent.Graphics
        Dim rect As Rectangle = rcControl.ControlRect
        Dim borderColor As Color = rcControl.BorderColor
        Dim borderThickness As Integer = rcControl.BorderThickness
        Dim r As Integer = rcControl.CornerRound

        ' Thickness 3 on 80x24 gives the rect (1,1,77,21); thickness 1 gives (0,0,79,23).
        rect.X += CInt(Floor(borderThickness / 2))
        rect.Y += CInt(Floor(borderThickness / 2))
        rect.Width -= borderThickness
        rect.Height -= borderThickness
#Region "外枠描画用多角形の頂点指定"
        Dim p1, p2, p3, p4, p5, p6, p7, p8 As Point
        p1 = New Point(rect.Left + r, rect.Top)
        p2 = New Point(rect.Right - r, rect.Top)
        p3 = New Point(rect.Right, rect.Top + r)
        ' Unlike SetRegion, all eight cuts here are r pixels on both axes.
        p4 = New Point(rect.Right, rect.Bottom - r)
        p5 = New Point(rect.Right - r, rect.Bottom)
        p6 = New Point(rect.Left + r, rect.Bottom)
        p7 = New Point(rect.Left, rect.Bottom - r)
        p8 = New Point(rect.Left, rect.Top + r)
        Dim points As Point() = {p1, p2, p3, p4, p5, p6, p7, p8}
#End Region
        Dim pen As New Pen(borderColor, borderThickness)
        'Pen の半分幅が内部に入り込まない様に指定
        pen.Alignment = PenAlignment.Outset
        g.DrawPolygon(pen, points)
        pen.Dispose()

        If rcControl.RequiredDrawFocus Then
            Dim focusBorder As New Pen(Color.Black, 1)
            focusBorder.DashCap = DashCap.Round
            ' The dash pattern 1, 2 draws one unit on and two off, giving a dotted outline over
            ' the same vertices as the border.
            focusBorder.DashPattern = New Single() {1, 2}
            focusBorder.LineJoin = LineJoin.Round
            ' This resets smoothing on the shared Graphics, which also affects anything drawn
            ' after it in the same paint.
            pevent.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
            pevent.Graphics.DrawPolygon(focusBorder, points)
            focusBorder.Dispose()
        End If

    End Sub
#End Region
End Class
