#Region "[IRibbonControl] インターフェイス"
'IRibbonControlの宣言        　　　　 ↓これがないとエラー
<System.Runtime.InteropServices.ComImportAttribute(), _
System.Runtime.InteropServices.GuidAttribute("000C0395-0000-0000-C000-000000000046"), _
System.Runtime.InteropServices.TypeLibTypeAttribute(4096S)> _
Public Interface IRibbonControl

    '================================================================================
    ' プロパティ
    '================================================================================
    '
    ' コントロールの識別子
    '
    ReadOnly Property Id() As String

    '
    ' XML内のコントロールの参照
    '
    ReadOnly Property Context() As Object

    '
    ' コントロールの参照をXMLタグとして返す
    '
    ReadOnly Property Tag() As String

End Interface

#End Region

#Region "[IRibbonExtensibility] インターフェイス"
'IRibbonExtensibilityの宣言
<System.Runtime.InteropServices.ComImportAttribute(), _
System.Runtime.InteropServices.GuidAttribute("000C0396-0000-0000-C000-000000000046"), _
System.Runtime.InteropServices.TypeLibTypeAttribute(4096S)> _
Public Interface IRibbonExtensibility

    '================================================================================
    ' メソッド
    '================================================================================
    Function GetCustomUI(ByVal RibbonID As String) As String

End Interface

#End Region

#Region "[IRibbonUI] インターフェイス"
'IRibbonUIの宣言
<System.Runtime.InteropServices.ComImportAttribute(), _
System.Runtime.InteropServices.GuidAttribute("000C03A7-0000-0000-C000-000000000046"), _
System.Runtime.InteropServices.TypeLibTypeAttribute(4096S)> _
Public Interface IRibbonUI
    '================================================================================
    ' メソッド
    '================================================================================
    '
    ' RibbonUIを無効化するメソッド
    Sub Invalidate()

    '
    ' 指定されたコントロールを無効化するメソッド
    Sub InvalidateControl(ByVal ControlID As String)
End Interface

#End Region

#Region "[IPictureDisp] インターフェイス"
'IPictureDispの宣言
<System.Runtime.InteropServices.ComImportAttribute(), _
System.Runtime.InteropServices.GuidAttribute("7BF80981-BF32-101A-8BBB-00AA00300CAB"), _
System.Runtime.InteropServices.TypeLibTypeAttribute(4096S)> _
Public Interface IPictureDisp

    '================================================================================
    ' プロパティ
    '================================================================================
    ReadOnly Property Handle() As Integer

    ''' <summary>
    ''' Unlike Handle, the palette handle is read-write. As with every member of these ComImport
    ''' interfaces, declaration order fixes the COM slot each member binds to, so members must not
    ''' be reordered, inserted or removed.
    ''' </summary>
    Property hPal() As Integer

    ''' <summary>
    ''' Brackets are required because Type is a Visual Basic keyword; the property reports the
    ''' picture's kind as a 16-bit value.
    ''' </summary>
    ReadOnly Property [Type]() As Short

    ''' <summary>
    ''' Width and Height are the picture's extents as the OLE picture object reports them, in
    ''' HIMETRIC units rather than pixels, so any on-screen sizing must convert them first.
    ''' </summary>
    ReadOnly Property Width() As Integer

    ''' <summary>
    ''' Like Handle and hPal, the extents are declared as 32-bit Integer to match the slot layout of
    ''' the COM interface.
    ''' </summary>
    ReadOnly Property Height() As Integer

    '================================================================================
    ' メソッド
    '================================================================================
    Sub Render(ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, _
               ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal cxSrc As Integer, ByVal cySrc As Integer, _
               ByVal prcWBounds As IntPtr)

End Interface

#End Region
