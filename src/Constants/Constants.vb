Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices



Namespace Constants

    ''' <summary>
    ''' Holds constants only; the private constructor keeps the class from being created.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)> _
    Friend Class App
        'UnManageCode用の定数
        Public Const ONCE_WAITTIME As ULong = 100 '[ms] 

        ''' <summary>
        ''' 3 * 60 * 1000 = 180000 ms, which is 3 minutes, or 1800 steps of ONCE_WAITTIME.
        ''' </summary>
        Public Const MAX_WAITTIME As ULong = 180000
        '[ms]                        3*60*1000

        Public Const MSG_RESPONSE_INTERVAL As ULong = 2000
        '[ms]                                 2*1000

        'UnManageCode用の定数 End


        Public Const PREVIEW_PRODUCTNAME As String = "Selnevel imagePROGRAF Preview"
        Public Const PREVIEW_PROCESSNAME As String = "CNWVPREV"
        Private Sub New()
        End Sub
    End Class

    '2017/07/27 SmallOfficePlugin begin
    <System.Runtime.InteropServices.ComVisible(False)> _
    Friend Class Reg
        ''' <summary>
        ''' The *_PATH constants spell out this hive name themselves rather than using ROOT, so
        ''' changing ROOT does not change them.
        ''' </summary>
        Public Const ROOT As String = _
                "HKEY_CURRENT_USER"

        ''' <summary>
        ''' The *_SUBPATH names are paths under the hive. The *_PATH names put the hive name in
        ''' front of them to make full key names.
        ''' </summary>
        Public Const IPFPLUGIN_SUBPATH As String = _
                "Software\Selnevel\iPF PrintPlug-In"
        '2018/4/23 MOD L-R(819) start
        Public Const TEMPUSERSIZE_SUBPATH As String = "TempUserSize"
        '2018/4/23 MOD L-R(819) end

        Public Const TEMPUSERSIZE_PATH As String = _
       "Software\Selnevel\iPF PrintPlug-In\TempUserSize"
        Public Const IPFPLUGIN_PATH As String = _
        "HKEY_CURRENT_USER" + "\" + IPFPLUGIN_SUBPATH
        ''' <summary>
        ''' This path repeats the plug-in path as text, so changing IPFPLUGIN_SUBPATH does not move
        ''' this key.
        ''' </summary>
        Public Const TBPOS_SUBPATH As String = _
                      "Software\Selnevel\iPF PrintPlug-In\TbPosition"
        Public Const TBPOS_PATH As String = _
                         "HKEY_CURRENT_USER" + "\" + TBPOS_SUBPATH
        Public Const REGSET_SUBPATH As String = _
                         "Software\Selnevel\iPF PrintPlug-In\Profile"
        Public Const REGSET_PATH As String = _
                      "HKEY_CURRENT_USER" + "\" + REGSET_SUBPATH
        ''' <summary>
        ''' The names from here on are value names inside a key, not key paths.
        ''' </summary>
        Public Const TBPOS_VALUE As String = _
                            "TbPosition"
        Public Const SPLASH_VALUE As String = _
                        "ShowBootSplash"
        Public Const NMINFO_VALUE As String = _
                          "ShowNMInfo"
        Public Const BANNERINFO_VALUE As String = _
                         "ShowBannerInfo"
        Public Const PAPERCALCTIMEOVER_VALUE As String = _
                      "ShowPaperCalcTimeOver"           '2019/11/21 Add
        Public Const CENTERINGPRINT_VALUE As String = _
                             "CenteringPrint"
        '2019/02/04,2017/07/27 SmallOfficePlugin end


        Public Const DRV_LOCALE_SUBKEYNAME As String = "SOFTWARE\Selnevel\GARO1"
        Public Const DRV_LOCALE_VALNAME As String = "LocaleInfo"

        ''' <summary>
        ''' String.Format fills in {0}. The result is a subkey under DRV_LOCALE_SUBKEYNAME.
        ''' </summary>
        Public Const DRV_SUPVER_SUBKEYNAME_FMT As String = "SOFTWARE\Selnevel\GARO1\{0}\iPF PrintPlug-In"
        Public Const DRV_SUPVER_VALNAME As String = "SupportVersion"

        ''' <summary>
        ''' No hive is given here, so the caller has to pick the hive when it opens this key.
        ''' </summary>
        Public Const DRV_SPOOLERPORT_PATH As String = "Software\Microsoft\Windows NT\CurrentVersion\Devices"

        '2020/04/06 ADD S (iPFStandard)
        Public Const REGINIT_ROLLWIDTH As String = "InitRollWidth"
        Public Const REGINIT_MEDIATYPE As String = "InitMediaType"
        '2020/04/06 ADD E (iPFStandard)

        '2023 Add Start
        Public Const HIRESOMODE_VALUENAME As String = "HiResoMode"
        Public Const USE_XL_RAPIDANALYSIS_VALUENAME As String = "UseXLRapidAnalysis"
        '2023 Add End

        'ログ表示用 
        Public Const ISSHOWWAITINGDLG_VALUENAME As String = "IsShowWaitingDlg"
        Public Const LASTSELECT_VALUE As String = "LastSelection"
        Public Const PROFILE_VALUE As String = "Profile"

        Private Sub New()
        End Sub

    End Class

End Namespace
