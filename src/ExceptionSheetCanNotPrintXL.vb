''' <summary>
''' Warning-level exception carrying the ERR_CanNotPrintSheet resource text, with no inner
''' exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionSheetCanNotPrintXL
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_CanNotPrintSheet, Nothing)
    End Sub
End Class
