''' <summary>
''' Error-level exception that uses the retry variant of the unknown-data message and can wrap the
''' exception that caused it.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionDataAnalysisFailXL_Retry
    Inherits ExceptionBase

    Public Sub New(Optional innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_ERROR, My.Resources.Resource.ERR_UnKnownData_Retry, innerException)
    End Sub

End Class
