Option Explicit On

#Region "Enums"
''' <summary>
''' IRCControl用、ボタン、グループ等の状態
''' </summary>
''' <remarks></remarks>
Friend Enum ILINDEX
    ''' <summary>
    ''' Values follow declaration order from 0, so ENABLED is 0 and DISABLED is 3. Inserting or
    ''' reordering members shifts every later value.
    ''' </summary>
    ENABLED
    MOUSEOVER
    BUTTONDOWN
    DISABLED
End Enum

''' <summary>
''' ホストアプリケーションの種別
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum APPLI_TYPE
    ''' <summary>
    ''' APPLI_WORD is 0, which is also the value of an unassigned APPLI_TYPE field.
    ''' </summary>
    APPLI_WORD
    APPLI_EXCEL
    APPLI_POWERPOINT
End Enum

''' <summary>
''' Excelシートの種別
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum EXCEL_SHEET_TYPE
    ''' <summary>
    ''' Declaration order fixes the values 0 to 6, so new members belong at the end.
    ''' </summary>
    EXCEL_SHEET_NORMAL
    EXCEL_SHEET_CHART
    EXCEL_SHEET_MANUALBREAKS
    EXCEL_SHEET_BLANK
    EXCEL_SHEET_PROTECTION
    EXCEL_SHEET_SANDBOX
    EXCEL_SHEET_UNKNOWN
End Enum

#End Region

#Region "Interface"

''' <summary>
''' 角丸コントロール用
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Interface IRCControl
    Property CornerRound() As Integer
    Property BorderColor() As System.Drawing.Color
    Property BorderThickness() As Integer
    Property Region() As System.Drawing.Region
    ReadOnly Property ControlRect() As System.Drawing.Rectangle
    ReadOnly Property RequiredDrawFocus() As Boolean
End Interface

#End Region
