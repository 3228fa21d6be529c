#Region "Enums"

''' <summary>
''' PrintWizard用、印刷方式
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum PRINTMETHOD As Short
    ''' <summary>
    ''' カット印刷
    ''' </summary>
    ''' <remarks></remarks>
    CUT_PRINT
    ''' <summary>
    ''' ロール印刷
    ''' </summary>
    ''' <remarks></remarks>
    ROLL_PRINT
End Enum

''' <summary>
''' PrintWizard用、画面の状態
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum PW_STATE
    ''' <summary>
    ''' Numbering starts at 1, so 0, the value of an unset PW_STATE, matches no state. The
    ''' values run from 1 (MENU) to 6 (PRINT).
    ''' </summary>
    PW_STATE_MENU = 1
    PW_STATE_LARGE
    PW_STATE_FULLBLEED
    PW_STATE_LAYOUT
    PW_STATE_PRESET
    PW_STATE_PRINT
End Enum

''' <summary>
''' 用紙の向き
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum ORIENTATION
    ''' <summary>
    ''' PORTRAIT is 0, so an unset ORIENTATION reads as portrait.
    ''' </summary>
    PORTRAIT
    LANDSCAPE
End Enum

''' <summary>
''' 詳細設定項目 RegistSetting、項目名一覧
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum RSITEM
    ''' <summary>
    ''' Values are 0 to 16 in declaration order. Inserting or reordering items changes the value
    ''' of every later item.
    ''' </summary>
    name
    fileName
    driver
    addDate
    uiRollWidth
    bFullBleed
    bRotate90
    bRotate180
    uiMediaType
    iInPaperWidth
    iInPaperHeight
    iOutPaperWidth
    iOutPaperHeight
    lmNup
    noNupOrder
    bDraftPrint
    bSaturation
End Enum

''' <summary>
''' 印刷する対象の範囲
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum RANGE
    ''' <summary>
    ''' 全てのページ
    ''' </summary>
    ''' <remarks></remarks>
    ALL
    ''' <summary>
    ''' 現在のページ
    ''' </summary>
    ''' <remarks></remarks>
    CURRENT
    ''' <summary>
    ''' ページ指定 → 詳細設定で『印刷したいページを指定する』場合
    ''' </summary>
    ''' <remarks></remarks>
    FROMTO
End Enum

#End Region

#Region "Structures"

''' <summary>
''' PrintWizard用、印刷時設定値共通基本
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Structure RegistSettings
    ''' <summary>
    ''' A new RegistSettings holds Nothing here. The list has to be created before items are
    ''' added.
    ''' </summary>
    Dim rsList As Generic.List(Of RegistSetting)
End Structure

''' <summary>
''' PrintWizard用、印刷範囲、印刷用
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Structure PrintRange
    ''' <summary>
    ''' 印刷範囲、今は３種類しかない
    ''' </summary>
    ''' <remarks></remarks>
    Dim range As RANGE
    ''' <summary>
    ''' PageStart
    ''' </summary>
    ''' <remarks></remarks>
    Dim iFrom As Int32
    ''' <summary>
    ''' PageEnd
    ''' </summary>
    ''' <remarks></remarks>
    Dim iTo As Int32

End Structure

#End Region
