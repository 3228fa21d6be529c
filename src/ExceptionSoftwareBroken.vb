''' <summary>
''' Error-level exception with ERR_SoftwareBroken text; unlike ExceptionCriticalError, showing it
''' writes no log.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionSoftwareBroken
    Inherits ExceptionBase
    Public Sub New(Optional ByVal innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_ERROR, My.Resources.Resource.ERR_SoftwareBroken, innerException)
    End Sub
End Class
