''' <summary>
''' Warning-level exception whose message gives a minimum size that is passed in tenths of a
''' millimetre.
''' </summary>
<Runtime.InteropServices.ComVisible(False)> _
Friend Class ExceptionInPaperTooSmall
    Inherits ExceptionBase

    Public Sub New(minMm10 As Integer)
        ' For 1275, {0} gets 127 (millimetres, truncated) and {1} gets Mm2Inch(127.5), because /
        ' divides in floating point.
        MyBase.New(ERR_LEVEL.LV_WARNING, _
                   String.Format(My.Resources.Resource.ERR_CanNotPrintMinSize, _
                                 CInt(Math.Truncate(minMm10 / 10)), _
                                  CommonBase.Mm2Inch(minMm10 / 10)))
    End Sub

End Class
