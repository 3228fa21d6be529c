' A list of ImageComboBoxItem whose Add raises ItemAdded. Insert, AddRange and calls made through
' a List reference raise no event.
Imports System.Collections
Imports System.Windows.Forms

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ImageComboBoxItems
    Inherits System.Collections.Generic.List(Of ImageComboBoxItem)

    Public Sub New()
    End Sub

    Public Event ItemAdded(ByVal addedItem As ImageComboBoxItem)

    Public Overloads Sub Add(ByVal newItem As ImageComboBoxItem)
        MyBase.Add(newItem)
        RaiseEvent ItemAdded(newItem)
    End Sub

End Class
