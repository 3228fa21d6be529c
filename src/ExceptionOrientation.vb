''' <summary>
''' Warning-level exception carrying the ERR_OrientationChange resource text and no inner exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionOrientation
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_OrientationChange, Nothing)
    End Sub
End Class
