''' <summary>
''' Warning-level exception carrying the ERR_SandBox resource text and no inner exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionSandBox
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_SandBox, Nothing)
    End Sub
End Class
