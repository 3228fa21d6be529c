' Exposes per-user on/off settings as shared Boolean properties, each stored as a registry value
' under a fixed key in HKEY_CURRENT_USER\Software. Every getter goes through GetRegBoolValue and
' every setter through SetRegBoolValue, so the properties differ only in the value name they pass.
' Nothing is cached: each read queries the registry, and each write takes effect at once for later
' reads. A setting that has never been written reads as True.
Option Explicit On

'----------------------------------------------------------------------
'   オプション（設定値）クラス
'----------------------------------------------------------------------
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class Options
    ''' <summary>
    ''' The private constructor blocks instances, so the settings are reached only through the
    ''' shared properties.
    ''' </summary>
    Private Sub New()
    End Sub

    '----------------------------------------------------------------------
    '   プロパティ
    '----------------------------------------------------------------------
    ' 初期化画面を表示するか   
    Public Shared Property ShowBootSplash() As Boolean
        Get
            ' The registry value name "ShowBootSplash" is stored data; keep it as it is.
            Return GetRegBoolValue(Constants.Reg.SPLASH_VALUE)
        End Get
        Set(ByVal value As Boolean)
            ' Writing False stores DWORD 0, so a later read returns CBool(0) = False rather than
            ' the default True.
            SetRegBoolValue(Constants.Reg.SPLASH_VALUE, value)
        End Set
    End Property

    ' 確認ダイアログに、大型ロール紙への移動に伴うマージン異常のNMタグ、
    ' 情報を表示するかどうか
    Public Shared Property ShowNMInfo() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.NMINFO_VALUE)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.NMINFO_VALUE, value)
        End Set
    End Property

    ' 「利用規約」「プライバシー保護基本方針」に関する情報を表示するか   
    Public Shared Property ShowBannerInfo() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.BANNERINFO_VALUE)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.BANNERINFO_VALUE, value)
        End Set
    End Property

    ' 期限切れの警告メッセージを表示するか   
    Public Shared Property ShowPaperCalcTimeOver() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.PAPERCALCTIMEOVER_VALUE)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.PAPERCALCTIMEOVER_VALUE, value)
        End Set
    End Property

    ' 印刷中央割り付けを行うかどうか   
    Public Shared Property DataCentering() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.CENTERINGPRINT_VALUE)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.CENTERINGPRINT_VALUE, value)
        End Set
    End Property

    ' PowerPointアドインのソフトウェア画質（PwoePointの高画質設定)を行うかどうか
    Public Shared Property PPTIsHighResoMode() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.HIRESOMODE_VALUENAME)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.HIRESOMODE_VALUENAME, value)
        End Set
    End Property

    ' GPタブ実行中の待機画面を表示するかどうか
    Public Shared Property IsShowWaitingDlg() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.ISSHOWWAITINGDLG_VALUENAME)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.ISSHOWWAITINGDLG_VALUENAME, value)
        End Set
    End Property

    ' Excel用 ラスタ化を行うかどうか
    Public Shared Property UseXLRapidAnalysis() As Boolean
        Get
            Return GetRegBoolValue(Constants.Reg.USE_XL_RAPIDANALYSIS_VALUENAME)
        End Get
        Set(ByVal value As Boolean)
            SetRegBoolValue(Constants.Reg.USE_XL_RAPIDANALYSIS_VALUENAME, value)
        End Set
    End Property

    '----------------------------------------------------------------------
    '   レジストリ操作関数
    '----------------------------------------------------------------------
    ' bool型の指定名称の値を取得
    Private Shared Function GetRegBoolValue(ByVal valueName As String) As Boolean
        ' Holds whatever the registry returns, which may be Nothing, the True default, or the
        ' stored DWORD as an Integer.
        Dim storedValue As Object

        ' The third argument makes GetValue return True when the key exists but the value name
        ' does not.
        storedValue = My.Computer.Registry.GetValue( _
                        "HKEY_CURRENT_USER\Software\Canon\iPF PrintPlug-In", _
                        valueName, True)

        ' 指定値が無い場合、True を返す   
        If storedValue Is Nothing Then
            ' GetValue returns Nothing when the key itself is missing, so this branch gives the
            ' same True default as a missing value name.
            Return True
        End If

        ' A stored DWORD converts as 0 to False and any nonzero number to True. A string value
        ' converts only if it is numeric or reads "True" or "False"; any other text throws
        ' InvalidCastException.
        Return CBool(storedValue)
    End Function
    ' bool型の指定名称の値にセット
    Private Shared Sub SetRegBoolValue(ByVal valueName As String, ByVal value As Boolean)
        ' The value is stored as 0 or 1 with RegistryValueKind.DWord, so the getter reads it back
        ' as an Integer for CBool.
        Dim Dword As Integer = 0

        If value = True Then Dword = 1

        ' Softwareツリー直下にキーが無い場合に作成する
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Canon\iPF PrintPlug-In")

        ' 指定キーに指定名の値をセット    
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Canon\iPF PrintPlug-In", _
                                      valueName, _
                                       Dword, Microsoft.Win32.RegistryValueKind.DWord)
    End Sub

End Class
