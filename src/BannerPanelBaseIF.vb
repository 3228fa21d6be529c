Option Explicit On

''' <summary>
''' With no access modifier, this namespace-level interface is Friend and visible only inside
''' this assembly.
''' </summary>
Interface BannerPanelBaseIF

#Region "Properties"

    ''' <summary>
    ''' Visible専用デリゲート
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overloads Property Visible() As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    ''' 状態更新＆設定反映メソッド
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CommitSetting() As Boolean

    ''' <summary>
    ''' 1つ前に戻る処理でコールされるメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Sub GoPrev()

#End Region

End Interface

#Region "Enums"

''' <summary>
''' バナーボタンの状態
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum BINDING_STATUS
    ''' <summary>
    ''' ENABLE is 0, so an unassigned BINDING_STATUS field reads as ENABLE.
    ''' </summary>
    ENABLE
    CANNOT_WIDTH
    CANNOT_HEIGHT
    DISABLE
End Enum

''' <summary>
''' 綴じ方向
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Enum BIND_DIRECTION
    ''' <summary>
    ''' LEFT is 0 and is the value of an unset BIND_DIRECTION.
    ''' </summary>
    LEFT
    RIGHT
    TOP
    BOTTOM
End Enum

#End Region
