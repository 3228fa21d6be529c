' A Button that replaces an existing button on a parent. RoundCornerButtonHelper hides the
' original, copies its layout and look, and keeps Enabled and Visible bound. This class keeps
' ImageIndex in step with mouse and keyboard state and forwards clicks to the original. The helper
' finishes the painting, drawing the text, the cut-corner border and the focus outline over the
' stock face.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

Friend Class RoundCornerButton
    Inherits System.Windows.Forms.Button


    '////////////////////////////////////////////////////////
    'コンストラクタの定義
    '////////////////////////////////////////////////////////
    Public Sub New(ByVal parent As Control, ByVal baseButton As Button, Optional ByVal drawFocusRect As Boolean = True, Optional ByVal _cornerRound As Integer = 2)
        ' m_helper must exist before CornerRound is set, since the property stores its value
        ' there.
        m_helper = New RoundCornerButtonHelper(Me, parent, baseButton)
        Me.m_drawFocusRect = drawFocusRect
        Me.CornerRound = _cornerRound
    End Sub
    '////////////////////////////////////////////////////////
    'メンバ変数の定義
    '////////////////////////////////////////////////////////
    Private m_helper As RoundCornerButtonHelper
    Private m_drawFocusRect As Boolean


    '////////////////////////////////////////////////////////
    'プロパティ等の定義
    '////////////////////////////////////////////////////////

    Public Property CornerRound() As Integer
        Get
            Return m_helper.CornerRound
        End Get
        Set(ByVal value As Integer)
            m_helper.CornerRound = value
        End Set
    End Property

    'ボタンのEnabled=Trueに設定される時のイベント
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)

        ' Enabled is bound to the original button, so enabling or disabling the original switches
        ' the image here.
        If Me.Enabled Then
            ' Image list slots follow ILINDEX: normal, over, pressed, disabled.
            Me.ImageIndex = ILINDEX.ENABLED
        Else
            Me.ImageIndex = ILINDEX.DISABLED
        End If

        MyBase.OnEnabledChanged(e)
    End Sub

    'マウスオーバー時のイベント
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        Me.ImageIndex = ILINDEX.MOUSEOVER
        MyBase.OnMouseEnter(e)
    End Sub

    'マウス抜け時のイベント
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        Me.ImageIndex = ILINDEX.ENABLED
        MyBase.OnMouseLeave(e)
    End Sub

    'マウスダウン時のイベント
    Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
        ' Only the left button shows the pressed image; other buttons still reach the base
        ' handler.
        If mevent.Button = Windows.Forms.MouseButtons.Left Then Me.ImageIndex = ILINDEX.BUTTONDOWN
        MyBase.OnMouseDown(mevent)
    End Sub

    'キーダウン時のイベント
    Protected Overrides Sub OnKeyDown(ByVal kevent As KeyEventArgs)
        ' Space shows the pressed image; a click then restores the normal one in OnClick.
        If kevent.KeyCode = Keys.Space Then Me.ImageIndex = ILINDEX.BUTTONDOWN
        MyBase.OnKeyDown(kevent)
    End Sub

    'マウス移動時のイベント
    Protected Overrides Sub OnMouseMove(ByVal mevent As MouseEventArgs)
        If Me.Capture Then
            ' Here, inside means 0 <= X <= Width and 0 <= Y <= Height, so an X equal to Width
            ' still shows the pressed image.
            If 0 > mevent.X Or 0 > mevent.Y Or Me.Width < mevent.X Or Me.Height < mevent.Y Then
                Me.ImageIndex = ILINDEX.MOUSEOVER
            Else
                Me.ImageIndex = ILINDEX.BUTTONDOWN
            End If
        End If
        MyBase.OnMouseMove(mevent)
    End Sub

    'ボタンがクリックされた時のイベント
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Raises the original button's Click, so its handlers run. MyBase.OnClick is not called,
        ' so this button's own Click event is not raised.
        Me.InvokeOnClick(m_helper.BaseButton, e)
        Me.ImageIndex = ILINDEX.ENABLED
    End Sub

#Region "Overriding Method"
    Private ReadOnly Property ShowFocusCuesBase() As Boolean
        Get
            ' Exposes the framework's focus-cue value, which the ShowFocusCues override below
            ' hides by returning False.
            Return MyBase.ShowFocusCues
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
    'ボタンの描画処理（コントロール自身を描画する）
    '////////////////////////////////////////////////////////
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)

        ' Focus is drawn only if the constructor allowed it, the framework would show cues, and
        ' the button has focus.
        m_helper.Paint(pevent, (m_drawFocusRect And ShowFocusCuesBase) And Me.Focused)
    End Sub
#End Region
End Class
