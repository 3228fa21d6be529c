''' <summary>
''' Warning-level exception carrying the ERR_AppSettingChange resource text and no inner exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionAppRestriction
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_AppSettingChange, Nothing)
    End Sub
End Class
