' Warning-level exception for unevenly spaced text columns, using its resource message and an
' optional inner exception.
Imports System.Runtime.InteropServices

<ComVisible(False)> Friend Class ExceptionNotEvenlySpacedTextColumnsWD
    Inherits ExceptionBase
    Public Sub New(Optional ByVal innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_WD_NotEvenlySpacedTextColumns, innerException)
    End Sub
End Class
