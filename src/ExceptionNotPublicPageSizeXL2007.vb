''' <summary>
''' Warning-level exception carrying the RCSTR_NotPublicPageSize2007 resource text, with no inner
''' exception.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionNotPublicPageSizeXL2007
    Inherits ExceptionBase
    Public Sub New()
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.RCSTR_NotPublicPageSize2007, Nothing)
    End Sub
End Class
