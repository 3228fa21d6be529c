''' <summary>
''' Warning-level exception with a fixed resource message that can wrap the exception that caused
''' it.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionRollPaperDisabled
    Inherits ExceptionBase

    Public Sub New(Optional innerException As Exception = Nothing)
        MyBase.New(ERR_LEVEL.LV_WARNING, My.Resources.Resource.ERR_RollPaperDisabled, innerException)
    End Sub

End Class
