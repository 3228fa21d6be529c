' A combo-box entry that keeps a colour image and a gray image and stores its caption in
' Label_Text. It paints itself into a row using the layout positions of Panel_Image and Label_Text
' and the font of Label_Text. ImageComboBox passes its own Enabled state to Render.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

<System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend Class ImageComboBoxItem

    Public Sub New(ByVal _image As Image, ByVal _grayImage As Image, ByVal _text As String)
        InitializeComponent()
        Me.colorImage = _image
        Me.grayImage = _grayImage
        ' The Text setter writes into Label_Text, so InitializeComponent must already have run.
        Me.Text = _text
    End Sub

    Private m_colorImage As Image
    Private Property colorImage() As Image
        Get
            Return Me.m_colorImage
        End Get
        Set(ByVal Value As Image)
            Me.m_colorImage = Value
        End Set
    End Property
    Private m_grayImage As Image
    Private Property grayImage() As Image
        Get
            Return Me.m_grayImage
        End Get
        Set(ByVal Value As Image)
            Me.m_grayImage = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me.Label_Text.Text
        End Get
        Set(ByVal Value As String)
            Me.Label_Text.Text = Value
        End Set
    End Property

    Public Sub Render(ByVal e As DrawItemEventArgs, ByVal _enabled As Boolean)

        Dim g As Graphics = e.Graphics
        Dim imageBounds As System.Drawing.Rectangle = Me.Panel_Image.Bounds
        ' Control-relative positions are shifted by the row origin: a panel at (2,2) in a row
        ' starting at (0,40) is drawn at (2,42).
        imageBounds.Offset(e.Bounds.Location)
        Dim textPoint As System.Drawing.Point = Me.Label_Text.Location
        textPoint.Offset(e.Bounds.Location)

        If _enabled Then
            g.DrawImage(Me.colorImage, imageBounds)
            Using textBrush As New SolidBrush(e.ForeColor)
                g.DrawString(Me.Text, Me.Label_Text.Font, textBrush, textPoint)
            End Using
        Else
            g.DrawImage(Me.grayImage, imageBounds)
            ' Disabled rows use the gray image and the shared GrayText brush, which is not created
            ' here and so is not disposed.
            g.DrawString(Me.Text, Me.Label_Text.Font, SystemBrushes.GrayText, textPoint)
        End If

    End Sub
End Class
