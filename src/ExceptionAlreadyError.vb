''' <summary>
''' Warning-level exception carrying the ERR_Already resource text and no inner exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionAlreadyError
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_Already, Nothing)
    End Sub
End Class
