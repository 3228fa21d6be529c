' A ComboBox listing ImageComboBoxItem entries. Each Add on the Items list raises ItemAdded, which
' copies the entry into the base item list and grows the row height. Each row is painted by the
' item's own Render.
Imports System.Windows.Forms

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ImageComboBox
    Inherits System.Windows.Forms.ComboBox

    Public Sub New()
        Me.Items = New ImageComboBoxItems()
    End Sub

    Private WithEvents m_items As ImageComboBoxItems

    Public Overloads Property Items() As ImageComboBoxItems
        Get
            Return Me.m_items
        End Get
        Set(ByVal value As ImageComboBoxItems)
            ' Replacing the list clears the base entries, then replays every item already in the
            ' new list through OnItemAdded.
            MyBase.Items.Clear()
            Me.m_items = value
            Dim addedItem As ImageComboBoxItem
            For Each addedItem In m_items
                OnItemAdded(addedItem)
            Next

        End Set
    End Property

    Private Sub OnItemAdded(ByVal addedItem As ImageComboBoxItem) Handles m_items.ItemAdded
        MyBase.Items.Add(addedItem)
        ' Row height only grows: items of 16, 24 and 20 pixels leave ItemHeight at 24.
        If Me.ItemHeight < addedItem.Height Then
            Me.ItemHeight = addedItem.Height
        End If
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)

        ' Draw the background of the item.
        e.DrawBackground()
        e.DrawFocusRectangle()

        If -1 = e.Index Then Exit Sub

        If Me.Enabled Then
            Me.BackColor = SystemColors.Window
        Else
            Me.BackColor = SystemColors.ButtonFace
        End If

        Me.Items(e.Index).Render(e, Me.Enabled)

    End Sub
End Class
