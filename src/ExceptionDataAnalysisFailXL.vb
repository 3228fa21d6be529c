''' <summary>
''' Error-level exception with a fixed resource message that can wrap the exception that caused it.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionDataAnalysisFailXL
    Inherits ExceptionBase

    Public Sub New(Optional innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_ERROR, My.Resources.Resource.ERR_UnKnownData, innerException)
    End Sub

End Class
