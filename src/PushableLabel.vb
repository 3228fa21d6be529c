' The mouse overrides alone drive the label's look. Each one sets BackColor from one of three
' colour slots and ImageIndex from ILINDEX. A pressed label keeps the pressed look until release,
' then shows the over or normal look depending on where the release happened. While the mouse is
' captured, dragging out and back in switches between the over and pressed looks.
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Label that changes colour and image index with the mouse: ILINDEX ENABLED normal, MOUSEOVER
''' over, BUTTONDOWN pressed.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class PushableLabel
    Inherits Label

    '各ボタン状態色変更用変数
    Private m_colors(3) As Color

    ''' <summary>
    ''' Slot 0 holds the normal colour, slot 1 the over colour and slot 2 the pressed colour; the
    ''' three properties below read these slots back.
    ''' </summary>
    Public Sub New()
        '各ボタン状態色変更色定義
        '未選択時は背景色
        m_colors(0) = SystemColors.Control
        'MouseOver時は淡い黄色
        m_colors(1) = Color.LemonChiffon
        'MouseClick時は金色
        m_colors(2) = Color.Gold
        'MouseOutは背景色
        m_colors(3) = SystemColors.Control
    End Sub

    'MouseDown色設定プロパティ
    Public Property MouseDownColor() As Color
        Get
            Return m_colors(2)
        End Get

        Set(ByVal value As Color)
            m_colors(2) = value
        End Set
    End Property
    'MouseOver色設定プロパティ
    Public Property MouseOverColor() As Color
        Get
            Return m_colors(1)
        End Get

        Set(ByVal value As Color)
            m_colors(1) = value
        End Set
    End Property

    'Normal色設定プロパティ
    Public Property NormalColor() As Color
        Get
            Return m_colors(0)
        End Get

        Set(ByVal value As Color)
            m_colors(0) = value
        End Set
    End Property


    'マウスダウン処理
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        '各ボタン状態色変更色定義
        'MouseDown
        Me.BackColor = MouseDownColor
        Me.ImageIndex = ILINDEX.BUTTONDOWN
    End Sub

    'マウスオーバー処理
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        'MouseOver
        Me.BackColor = MouseOverColor
        Me.ImageIndex = ILINDEX.MOUSEOVER
    End Sub

    'マウス外処理
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        Me.BackColor = NormalColor
        Me.ImageIndex = ILINDEX.ENABLED
    End Sub

    'マウスアップ処理
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Inside means 0 <= X < Width and 0 <= Y < Height; with Width 80, X = 80 is already
        ' outside and gives the normal look.
        If 0 > e.X Or 0 > e.Y Or Me.Width <= e.X Or Me.Height <= e.Y Then
            '領域外に外れたら NormalColor
            Me.BackColor = NormalColor
            Me.ImageIndex = ILINDEX.ENABLED
        Else
            '領域内であれば MouseOverColor
            Me.BackColor = MouseOverColor
            Me.ImageIndex = ILINDEX.MOUSEOVER
        End If
    End Sub

    'マウスムーブ処理
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Movement changes the look only while Capture is set; plain hovering is left to
        ' OnMouseEnter and OnMouseLeave.
        If Me.Capture Then
            If 0 > e.X Or 0 > e.Y Or Me.Width <= e.X Or Me.Height <= e.Y Then
                Me.BackColor = MouseOverColor
                Me.ImageIndex = ILINDEX.MOUSEOVER
            Else
                Me.BackColor = MouseDownColor
                Me.ImageIndex = ILINDEX.BUTTONDOWN
            End If
        End If

    End Sub

End Class
