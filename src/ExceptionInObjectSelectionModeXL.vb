''' <summary>
''' Warning-level exception carrying the ERR_SelectPrintRage resource text, with no inner exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionInObjectSelectionModeXL
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_SelectPrintRage, Nothing)
    End Sub
End Class
