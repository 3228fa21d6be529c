''' <summary>
''' Warning-level exception carrying the ERR_AppSettingChangePPT resource text, with no inner
''' exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionAppRestrictionPPT
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_AppSettingChangePPT, Nothing)
    End Sub
End Class
