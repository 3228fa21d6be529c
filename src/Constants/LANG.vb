' Groups language codes, and matching four-character hexadecimal strings, as constants. Both
' holder classes have only a private constructor, so neither can be instantiated.
Namespace Constants
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class LANG
    '警告言語
    Public Const JA As String = "ja"
    Public Const EN As String = "en"
    Public Const FR As String = "fr"
    Public Const IT As String = "it"
    Public Const DE As String = "de"
    Public Const ES As String = "es"
    Public Const ZH As String = "zh"
    ''' <summary>
    ''' Chinese and Portuguese each have both a bare code and a region-qualified one, e.g. ZH is
    ''' "zh" while ZH_CN is "zh-CN".
    ''' </summary>
    Public Const ZH_CN As String = "zh-CN"
    Public Const KO As String = "ko"
    Public Const RU As String = "ru"
    Public Const PT As String = "pt"
    Public Const PT_BR As String = "pt-BR"

    '////////////////////////////////////////////////////////////////
    '変数定義（コンストラクタ）
    '////////////////////////////////////////////////////////////////
    Private Sub New()
    End Sub
End Class

''' <summary>
''' Members reuse LANG's names, but only the region-qualified ZH_CN and PT_BR appear here; the bare
''' ZH and PT have no counterpart.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class DRVLOCALE
    Public Const JA As String = "0411"
    Public Const EN As String = "0409"
    Public Const FR As String = "040C"
    Public Const IT As String = "0410"
    Public Const DE As String = "0407"
    Public Const ES As String = "040A"
    Public Const ZH_CN As String = "0804"
    Public Const KO As String = "0412"
    Public Const RU As String = "0419"
    Public Const PT_BR As String = "0416"

    '////////////////////////////////////////////////////////////////
    '変数定義（コンストラクタ）
    '////////////////////////////////////////////////////////////////
    Private Sub New()
    End Sub
End Class
End Namespace
