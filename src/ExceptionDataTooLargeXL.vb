''' <summary>
''' Warning-level exception, not error-level, with a fixed resource message that can wrap the
''' causing exception.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionDataTooLargeXL
    Inherits ExceptionBase

    Public Sub New(Optional innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_CanNotCreatePaperSize, innerException)
    End Sub

End Class
