' A RadioButton drawn as a flat toggle button with cut corners. It exposes its corner cut, border
' colour, thickness, region and bounds through IRCControl. RCControlPainter uses these to reshape
' the button on each resize and to draw the border and focus outline after the stock flat paint.
' The border colour lives in FlatAppearance.BorderColor while FlatAppearance.BorderSize is 0, so
' the stock border is not drawn and the painted polygon is the only one.
Imports System.Drawing
Imports System.Windows.Forms
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class RCFlatRadioButton
    Inherits RadioButton
    Implements IRCControl

    '丸みを帯びた頂点数。0で四角形
    Private m_cornerRound As Integer
    '枠線の幅を定義
    Private m_borderThickness As Integer

    'コンストラクタの定義
    Public Sub New()
        ' These values must be set before the first resize, because the region is rebuilt only in
        ' OnSizeChanged.
        Me.CornerRound = 2
        Me.BorderThickness = 1
        Me.Appearance = Appearance.Button
        Me.FlatStyle = FlatStyle.Flat
        Me.FlatAppearance.BorderColor = Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.FlatAppearance.BorderSize = 0
        Me.FlatAppearance.CheckedBackColor = Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
        Me.FlatAppearance.MouseOverBackColor = Color.FromArgb(CType(255, Byte), CType(224, Byte), CType(192, Byte))
    End Sub

    Public Property CornerRound() As Integer Implements IRCControl.CornerRound
        Get
            Return m_cornerRound
        End Get
        Set(ByVal value As Integer)
            ' Setting this later neither rebuilds the region nor repaints; the new cut takes
            ' effect on the next size change.
            m_cornerRound = value
        End Set
    End Property

    Public Property BorderColor() As Color Implements IRCControl.BorderColor
        Get
            Return Me.FlatAppearance.BorderColor
        End Get
        Set(ByVal value As Color)
            Me.FlatAppearance.BorderColor = value
        End Set
    End Property

    Public Property BorderThickness() As Integer Implements IRCControl.BorderThickness
        Get
            Return m_borderThickness
        End Get
        Set(ByVal value As Integer)
            m_borderThickness = value
        End Set
    End Property

    'Region を参照できる様にする
    Public Shadows Property Region() As Region Implements IRCControl.Region
        Get
            Return MyBase.Region
        End Get
        Set(ByVal value As Region)
            MyBase.Region = value
        End Set
    End Property


    '////////////////////////////////////////////////////////
    '描画領域のサイズを定義するプロパティ
    '////////////////////////////////////////////////////////
    Public ReadOnly Property ControlRect() As Rectangle Implements IRCControl.ControlRect
        Get
            Return New Rectangle(0, 0, Width, Height)
        End Get
    End Property

    '////////////////////////////////////////////////////////
    'Focus四角形を描画するか否か
    '////////////////////////////////////////////////////////
    Public Overloads ReadOnly Property RequiredDrawFocus() As Boolean Implements IRCControl.RequiredDrawFocus
        Get
            ' Reads MyBase.ShowFocusCues, which is the framework's value rather than the override
            ' below that returns False. The painter's dotted outline therefore appears when the
            ' button is focused and cues are on, while the stock focus rectangle stays off.
            Return MyBase.Focused And MyBase.ShowFocusCues
        End Get
    End Property

    '////////////////////////////////////////////////////////
    'デフォルトではフォーカス四角を書くので、
    'プロパティとして用意されているShowFocusCuesをオーバーライド
    '///////////////////////////////////////////////////////
    Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            Return False
        End Get
    End Property


    '////////////////////////////////////////////////////////
    'ボタンのサイズ変更時のイベント
    '////////////////////////////////////////////////////////
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        'ベースクラスの処理
        MyBase.OnSizeChanged(e)

        'ボタンの形状を面取りする処理
        RCControlPainter.SetRegion(Me, Me.Size)

    End Sub


#Region "Overridable Method"
    ''' <summary>
    ''' ボタンの描画処理（コントロール自身を描画する）
    ''' </summary>
    ''' <param name="pevent">描画オブジェクト</param>
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        ' The base paints first, so the border and focus outline are drawn over the stock button
        ' face.
        MyBase.OnPaint(pevent)
        RCControlPainter.OnPaint(Me, pevent)
    End Sub
#End Region
End Class
