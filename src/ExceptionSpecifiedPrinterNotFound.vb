''' <summary>
''' Error-level exception with a fixed resource message and no inner exception.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionSpecifiedPrinterNotFound
    Inherits ExceptionBase

    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_ERROR, My.Resources.Resource.ERR_PrinterNotFound)
    End Sub

End Class
