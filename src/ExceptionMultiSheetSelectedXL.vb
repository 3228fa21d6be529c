''' <summary>
''' Warning-level exception carrying the ERR_ExcelMultiSheetSelected resource text, with no inner
''' exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionMultiSheetSelectedXL
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_ExcelMultiSheetSelected, Nothing)
    End Sub
End Class
