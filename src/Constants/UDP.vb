' Holds string names for paper sizes: a source and a destination name each for Excel and
' PowerPoint, only a destination name for Word, and one dummy name shared by all.
Namespace Constants
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class UDP
    Public Const DstPaperSizeName4Word As String = "iPFPlugInDstPaper4Word"
    Public Const SrcPaperSizeName4Excel As String = "iPFPlugInSrcPaper4Excel"
    Public Const DstPaperSizeName4Excel As String = "iPFPlugInDstPaper4Excel"
    Public Const SrcPaperSizeName4PowerPoint As String = "iPFPlugInSrcPaper4PPT"
    Public Const DstPaperSizeName4PowerPoint As String = "iPFPlugInDstPaper4PPT"
    Public Const DmyPaperSizeName4All As String = "iPFPlugInDmyPaper4All"
    '////////////////////////////////////////////////////////////////
    '変数定義（コンストラクタ）
    '////////////////////////////////////////////////////////////////
    Private Sub New()
    End Sub

End Class
End Namespace
