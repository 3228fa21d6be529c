' Declares the COM-visible callback surface of the ribbon component. One call hands over the
' ribbon object. Getter callbacks supply each control's label, super tip, visibility, enabled
' state, image and drop-down items, and two action callbacks report button presses and combo
' selections. Every control argument is marshalled as IDispatch, so implementations receive a
' late-bound object rather than a typed interface.
Option Explicit On

''' <summary>
''' The fixed Guid is the interface's COM identity; changing it, or inserting or reordering members
''' below, breaks any client bound to the existing layout.
''' </summary>
<System.Runtime.InteropServices.Guid("6897D799-9CD2-4385-A0E7-97CF97B5801E")> _
    Public Interface IRbn
        ''' <summary>
        ''' Receives the ribbon object as IDispatch; an implementation that needs to refresh
        ''' controls later must keep this reference.
        ''' </summary>
        Sub OnRibbonLoaded( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal ribbon As Object)
        ''' <summary>
        ''' Button Get Label
        ''' </summary>
        ''' <param name="control"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function OnRbn_GetLabel( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As String
        ''' <summary>
        ''' Button Get SuperTip
        ''' </summary>
        ''' <param name="control"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function OnRbn_GetSuperTip( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As String
        ''' <summary>
        ''' Button Get Visible
        ''' </summary>
        ''' <param name="control"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function OnRbn_GetVisible( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As Boolean
        ''' <summary>
        ''' Button Get Enabled
        ''' </summary>
        ''' <param name="control"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function OnRbn_GetEnabled( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As Boolean
        Sub OnRbn_ActionBtn( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object)
        ''' <summary>
        ''' The return value is also marshalled as IDispatch, so the image must be handed back as a
        ''' COM dispatch object such as an IPictureDisp, not as a managed Bitmap.
        ''' </summary>
        Function OnRbn_GetImage( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> Object
        ''' <summary>
        ''' The count, item label and selected-index callbacks describe the same item list, so the
        ''' count bounds the index values passed to OnRbn_GetItemLabel and those returned by
        ''' OnRbn_GetSelectedIdx.
        ''' </summary>
        Function OnRbn_GetItemCount( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As Int32
        Function OnRbn_GetItemLabel( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object, ByVal index As Int32) As String
        Function OnRbn_GetSelectedIdx( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object) As Int32
        ''' <param name="control"></param>
        ''' <param name="selectedId"></param>
        ''' <param name="selectedIndex"></param>
        ''' <remarks></remarks>
        Sub OnRbn_ActionCombo( _
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
            ByVal control As Object, ByVal selectedId As String, ByVal selectedIndex As Int32)
    End Interface
