' Sets up a replacement button in place of an original, then later paints what the replacement's
' stock drawing leaves out. The constructor copies the original's state once and hides the
' original. It binds the replacement's Visible to the parent and its Enabled to the original, then
' adds it to the parent. Later changes to the original's text, size or images are not followed.
' Paint uses the stored corner cut and the original's border width.
Imports System.Drawing
Imports System.Windows.Forms

Friend Class RoundCornerButtonHelper
    '////////////////////////////////////////////////////////
    'メンバ変数の定義
    '////////////////////////////////////////////////////////
    Private m_borderThickness As Integer
    ''' <summary>
    ''' m_replacement is the button that is shown. m_baseButton is the hidden original; its
    ''' ForeColor colours the painted text and its Click receives forwarded clicks.
    ''' </summary>
    Private m_replacement As ButtonBase
    Private m_round As Integer
    Private m_baseButton As ButtonBase
    Public Property CornerRound() As Integer
        Get
            Return m_round
        End Get
        Set(ByVal value As Integer)
            m_round = value
        End Set
    End Property
    Public ReadOnly Property BaseButton() As ButtonBase
        Get
            Return m_baseButton
        End Get
    End Property
    '////////////////////////////////////////////////////////
    'コンストラクタの定義
    '////////////////////////////////////////////////////////
    Sub New(ByVal replacement As ButtonBase, ByVal parent As Control, ByVal baseButton As ButtonBase)
        '以下baseButtonに合わせて処理
        replacement.DataBindings.Add(New Binding("Visible", parent, "Visible"))
        baseButton.Visible = False
        ' Through this binding, the replacement follows the original's Enabled.
        replacement.DataBindings.Add(New Binding("Enabled", baseButton, "Enabled"))

        replacement.Size = baseButton.Size
        replacement.Location = baseButton.Location
        replacement.Text = baseButton.Text
        ' A transparent ForeColor keeps the stock text from showing; Paint draws the text itself
        ' in the original's ForeColor.
        replacement.ForeColor = Color.Transparent
        replacement.TabIndex = baseButton.TabIndex
        replacement.TabStop = baseButton.TabStop
        replacement.FlatStyle = baseButton.FlatStyle
        replacement.FlatAppearance.BorderColor = baseButton.FlatAppearance.BorderColor
        ' The original's border width is kept for Paint and the stock border is turned off, so
        ' only the polygon border appears.
        m_borderThickness = baseButton.FlatAppearance.BorderSize
        replacement.FlatAppearance.BorderSize = 0
        replacement.FlatAppearance.MouseOverBackColor = baseButton.FlatAppearance.MouseOverBackColor
        replacement.FlatAppearance.MouseDownBackColor = baseButton.FlatAppearance.MouseDownBackColor
        replacement.Image = baseButton.Image
        replacement.ImageAlign = baseButton.ImageAlign
        replacement.ImageList = baseButton.ImageList
        replacement.ImageIndex = baseButton.ImageIndex

        '変数に格納
        m_replacement = replacement
        m_baseButton = baseButton

        'やっとボタンの配置
        parent.Controls.Add(m_replacement)
    End Sub

    ''' <summary>
    ''' Draws what the replacement's stock painting leaves out: the copied text in the original's
    ''' colour, the cut-corner border in the original's border colour and width, and the focus outline.
    ''' </summary>
    Public Sub Paint(ByVal pevent As PaintEventArgs, ByVal drawFocus As Boolean)
        Dim g As Graphics = pevent.Graphics
        Dim r As Integer = m_round
        ' Backslash is integer division. Border 3 on 80x24 gives the rect (1,1,76,20), with Right
        ' 77 and Bottom 21. With r = 2 the vertices run (3,1) (75,1) (77,3) (77,19) (75,21) (3,21)
        ' (1,19) (1,3).
        Dim rect As New Rectangle(m_borderThickness \ 2, m_borderThickness \ 2, _
                                  m_replacement.Width - m_borderThickness - 1, m_replacement.Height - m_borderThickness - 1)
        Dim points As Point() = {New Point(rect.Left + r, rect.Top), New Point(rect.Right - r, rect.Top), _
                                 New Point(rect.Right, rect.Top + r), New Point(rect.Right, rect.Bottom - r), _
                                 New Point(rect.Right - r, rect.Bottom), New Point(rect.Left + r, rect.Bottom), _
                                 New Point(rect.Left, rect.Bottom - r), New Point(rect.Left, rect.Top + r)}

        TextRenderer.DrawText(g, m_replacement.Text, m_replacement.Font, rect, m_baseButton.ForeColor, _
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        ' A zero border width draws no border, though the focus outline can still appear.
        If 0 < m_borderThickness Then
            Using borderPen As New Pen(m_replacement.FlatAppearance.BorderColor, m_borderThickness)
                g.DrawPolygon(borderPen, points)
            End Using
        End If
        If drawFocus Then
            Using focusPen As New Pen(Color.Black, 1)
                focusPen.DashPattern = New Single() {1, 2}
                g.DrawPolygon(focusPen, points)
            End Using
        End If
    End Sub

End Class
