''' <summary>
''' Warning-level exception carrying the RCSTR_NotPublicPageSize resource text, with no inner
''' exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionNotPublicPageSizeXL
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.RCSTR_NotPublicPageSize, Nothing)
    End Sub
End Class
