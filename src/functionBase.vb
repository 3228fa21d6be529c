Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Copies a button's settings to a replacement, hides the original and places the replacement.
''' </summary>
Friend Class functionBase
    '////////////////////////////////////////////////////////
    'メンバ変数の定義
    '////////////////////////////////////////////////////////
    Private m_borderThickness As Integer
    Private m_instance As ButtonBase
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
    Sub New(ByVal instance As ButtonBase, ByVal parent As Control, ByVal baseButton As ButtonBase)
        '以下baseButtonに合わせて処理
        instance.DataBindings.Add(New Binding("Visible", parent, "Visible"))
        ' The replacement shows with the parent, while the original stays hidden.
        baseButton.Visible = False
        ' Enabled follows the original button through the binding.
        instance.DataBindings.Add(New Binding("Enabled", baseButton, "Enabled"))

        instance.Size = baseButton.Size
        instance.Location = baseButton.Location
        instance.Text = baseButton.Text
        ' A transparent text colour keeps the copied Text from showing in stock painting.
        instance.ForeColor = Color.Transparent
        instance.TabIndex = baseButton.TabIndex
        instance.TabStop = baseButton.TabStop
        instance.FlatStyle = baseButton.FlatStyle
        instance.FlatAppearance.BorderColor = baseButton.FlatAppearance.BorderColor
        ' The original border width is kept here, and the replacement's own flat border is turned
        ' off.
        m_borderThickness = baseButton.FlatAppearance.BorderSize
        instance.FlatAppearance.BorderSize = 0
        instance.FlatAppearance.MouseOverBackColor = baseButton.FlatAppearance.MouseOverBackColor
        instance.FlatAppearance.MouseDownBackColor = baseButton.FlatAppearance.MouseDownBackColor
        instance.Image = baseButton.Image
        instance.ImageAlign = baseButton.ImageAlign
        instance.ImageList = baseButton.ImageList
        instance.ImageIndex = baseButton.ImageIndex

        '変数に格納
        m_instance = instance
        m_baseButton = baseButton

        'やっとボタンの配置
        parent.Controls.Add(m_instance)
    End Sub


End Class
