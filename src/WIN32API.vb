Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>
''' The Windows API calls of the add-in (window search, dialog owner, preview window, clipboard).
''' </summary>
<ComVisible(False)> _
Friend Class WIN32API

    Public Enum ROOTKEY As UInteger
        HKLM = &H80000002UI
    End Enum

    Public Enum GWL As Integer
        STYLE = -16
    End Enum

    Public Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    Public Declare Function EnumWindows Lib "user32.dll" (ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Public Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr
    Public Declare Function GetParent Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
    Public Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Public Declare Function IsWindowVisible Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Public Declare Unicode Function SendMessageTimeoutW Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As UInteger) As IntPtr
    Public Declare Function OpenClipboard Lib "user32.dll" (ByVal hWndNewOwner As IntPtr) As Boolean
    Public Declare Function EmptyClipboard Lib "user32.dll" () As Boolean
    Public Declare Function CloseClipboard Lib "user32.dll" () As Boolean
    Public Declare Function GetCurrentProcessId Lib "kernel32.dll" () As Integer
    Public Declare Function IsWow64Process Lib "kernel32.dll" (ByVal hProcess As IntPtr, ByRef wow64Process As Boolean) As Boolean

    Private Declare Function GetWindowLong32 Lib "user32.dll" Alias "GetWindowLongW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Private Declare Function GetWindowLong64 Lib "user32.dll" Alias "GetWindowLongPtrW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr

    ''' <summary>
    ''' GetWindowLongPtr exists only in 64-bit user32; a 32-bit process reads GetWindowLong.
    ''' </summary>
    Public Shared Function GetWindowLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As GWL) As IntPtr
        If IntPtr.Size = 8 Then Return GetWindowLong64(hWnd, nIndex)
        Return New IntPtr(GetWindowLong32(hWnd, nIndex))
    End Function

End Class

''' <summary>
''' Registry reads in the view that fits the process: a WOW64 process reads the 64-bit view.
''' </summary>
<ComVisible(False)> _
Friend Class Win32Registry

    ''' <summary>
    ''' Returns the value, or Nothing when the key or the value does not exist.
    ''' </summary>
    Public Shared Function GetValue(ByVal root As WIN32API.ROOTKEY, ByVal subKey As String, ByVal valueName As String, ByVal wow64 As Boolean) As Object
        Dim view As RegistryView = If(wow64, RegistryView.Registry64, RegistryView.Default)
        Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, view)
            Using key As RegistryKey = baseKey.OpenSubKey(subKey)
                If key Is Nothing Then Return Nothing
                Return key.GetValue(valueName)
            End Using
        End Using
    End Function

End Class

''' <summary>
''' Whether this process, or another one, runs as a 32-bit process on 64-bit Windows.
''' </summary>
<ComVisible(False)> _
Friend Class OSEnv

    Public Shared Function IsWow64Cur() As Boolean
        Return Environment.Is64BitOperatingSystem AndAlso Not Environment.Is64BitProcess
    End Function

    Public Shared Function IsWow64Proc(ByVal hProcess As IntPtr) As Boolean
        Dim wow64 As Boolean = False
        WIN32API.IsWow64Process(hProcess, wow64)
        Return wow64
    End Function

End Class
