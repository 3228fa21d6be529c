''' <summary>
''' Error-level exception with ERR_Critical text; exactly this type makes ShowErrMsgBox write a
''' temporary log.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionCriticalError
    Inherits ExceptionBase
    Public Sub New(Optional ByVal innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_ERROR, My.Resources.Resource.ERR_Critical, innerException)
    End Sub
End Class
