Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Extensibility
Imports Office
Imports OToolbar = Office.CommandBar
Imports OToolbarPopups = Office.CommandBarPopup


''' <summary>
''' The ProgId and Guid identify this class to COM and Office, so changing either detaches the
''' add-in from its existing registration.
''' </summary>
<ProgId("iPFAddin.Connect"), Guid("6729937d-02f5-4e67-adbe-65cae9bbee01")> _
Public Class Connect

    Implements  _
            Extensibility.IDTExtensibility2, IRibbonExtensibility

    Private m_commonObj As CommonBase
    Private m_applicationObject As Object
    Private m_startUpCompleted As Boolean
    Private m_appVersion As Decimal
    Private m_garoPrinterList As StringCollection
    Private m_garoPrinterListSelected As Integer

    Private m_ribbonCtrl As iPFRbnController

    Public Sub New()
    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        Dim appLocale As String
        Dim defaultInchUnit As Boolean
        Try
            ' On Windows versions with a major number below 5 nothing is initialized, so every
            ' later callback sees no common object and returns early.
            If System.Environment.OSVersion.Version.Major < 5 Then Return
            If custom.Length > 0 Then
                ' When the host passes custom data, connection continues only if the element
                ' at index 1 is 1; any other value stops here before the common object exists.
                Dim iCustomCount As Integer = CType(custom.GetValue(1), Integer)
                '呼び出し元がTaskpaneからの場合、処理終了(flag=1の時にTaskpaneから呼出し）
                If iCustomCount <> 1 Then
                    Return
                End If
            End If
            'ローカライズ設定	
            appLocale = MultiLanguageInit(defaultInchUnit)

            m_commonObj = CommonBase.CreateCommon(application, appLocale, defaultInchUnit)
            ' Without a common object the add-in stays inert: OnStartupComplete,
            ' OnBeginShutdown and GetCustomUI all return early.
            If m_commonObj Is Nothing Then Return

            m_applicationObject = application
            m_startUpCompleted = False

            m_appVersion = m_commonObj.AppVersion
            ' Hosts older than version 9 are rejected by dropping the common object, which
            ' leaves the add-in inert as above.
            If 9 > m_appVersion Then
                m_commonObj = Nothing
                Return
            End If

            ' Version 12 and later use the ribbon; older hosts use the toolbar. The wait
            ' dialog opened here is closed by OnStartupComplete for the toolbar and by
            ' OnRibbonLoaded for the ribbon.
            If 12 > m_appVersion Then
                m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Toolbar, m_commonObj.DlgParent)
            Else
                m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Ribbon, m_commonObj.DlgParent)
            End If
            m_garoPrinterList = New StringCollection

            '起動時以外に読み込まれた場合の処理
            If ext_ConnectMode.ext_cm_Startup <> connectMode Then
                OnStartupComplete(custom)
            End If

        Catch expBase As ExceptionBase
            expBase.ShowErrMsgBox()
            ' The error is shown first and then rethrown so the host sees the connection fail.
            Throw expBase

        Catch exp As Exception
            Dim expBase As New ExceptionCriticalError
            expBase.ShowErrMsgBox()
            ' A critical-error message is shown, but the original exception is the one
            ' rethrown.
            Throw exp

        Finally

        End Try
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        Try
            If m_commonObj Is Nothing Then Return

            ' A second call only closes the wait dialog, so the toolbar is never built twice.
            If m_startUpCompleted Then
                m_commonObj.WaitDlg.CloseDialog()
                Return
            End If
            m_startUpCompleted = True

            ' Ribbon hosts stop here; the wait dialog stays open until OnRibbonLoaded closes
            ' it.
            If 12 <= m_appVersion Then
                Return
            End If

            m_commonObj.ToolBarController = New iPFToolbarController(Me, m_commonObj)
            If m_commonObj.ToolBarController.InitialSetup() = False Then
                m_commonObj.WaitDlg.CloseDialog()
                CommonBase.SetFocusToApp()
                Return
            End If

            m_commonObj.ToolBarController.OpenPlugInToolbar()

            m_commonObj.WaitDlg.CloseDialog() '2016.12.1
            CommonBase.SetFocusToApp() '2016.12.1

        Catch expBase As ExceptionBase
            expBase.ShowErrMsgBox()

        Catch exp As Exception
            Dim expBase As New ExceptionCriticalError
            expBase.ShowErrMsgBox()
        Finally

        End Try
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Private Structure TBarPos
        'ツールバー位置情報
        Public tbPos As Office.MsoBarPosition
        Public tbTop As Integer
        Public tbLeft As Integer
        Public tbRowIdx As Integer
        Public tbVisible As Boolean
    End Structure

    ''' <summary>
    ''' アドインアンロード前処理
    ''' </summary>
    ''' <param name="custom"></param>
    ''' <remarks></remarks>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
        Dim printerName As String = ""

        If m_commonObj Is Nothing Then Return

        If CommonBase.IsOfficeProcessAlive() = False Then
            m_commonObj.DeletePaperSizes()
        End If

        ' The name to remember comes from the toolbar combo only when it exists and is
        ' enabled; an existing but disabled combo leaves the name empty, and the empty name is
        ' stored.
        If 12 > m_appVersion Then
            If m_commonObj.ToolBarController IsNot Nothing Then
                If m_commonObj.ToolBarController.ToolBarPrintersCombo_Exist = True Then
                    If m_commonObj.ToolBarController.ToolBarPrintersCombo_Enabled = True Then
                        printerName = m_commonObj.ToolBarController.ToolBarPrintersCombo_Text
                    End If
                Else
                    printerName = m_commonObj.GetRegLastSelection
                End If
                ' The position is saved while the toolbar still exists, so this has to run
                ' before Dispose.
                m_commonObj.ToolBarController.RegPos()
                m_commonObj.ToolBarController.Dispose()
                m_commonObj.ToolBarController = Nothing
            End If
        Else
            If m_ribbonCtrl IsNot Nothing Then
                If m_ribbonCtrl.GetVisible("PrintPlugInGroup") Then
                    If GaroPrinterList Is Nothing Then

                    ElseIf GaroPrinterSelectedIndex < GaroPrinterList.Count Then
                        printerName = GaroPrinterList(GaroPrinterSelectedIndex)
                    End If
                Else
                    printerName = m_commonObj.GetRegLastSelection
                End If
                m_ribbonCtrl = Nothing
            End If
        End If

        ' The search item is a list entry, not a printer, so when it is selected the
        ' previously stored name is kept instead of its label.
        If printerName = My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter Then
            printerName = m_commonObj.GetRegLastSelection
        End If
        m_commonObj.SetRegLastSelection(printerName)
    End Sub

    ''' <summary>
    ''' アドインのアンロード
    ''' </summary>
    ''' <param name="RemoveMode"></param>
    ''' <param name="custom"></param>
    ''' <remarks></remarks>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) _
                                                                 Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' Every step runs even if an earlier one fails; with no common object, Dispose fails
        ' and the field is still cleared.
        On Error Resume Next

        ' The host calls OnBeginShutdown itself only on host shutdown; for any other unload it
        ' is called here so the last printer is still saved.
        If Extensibility.ext_DisconnectMode.ext_dm_HostShutdown <> RemoveMode Then
            OnBeginShutdown(custom)
        End If
        m_applicationObject = Nothing

        m_commonObj.Dispose()
        m_commonObj = Nothing

    End Sub

    Public ReadOnly Property GaroPrinterList As StringCollection
        Get
            Return m_garoPrinterList
        End Get
    End Property

    Public Property GaroPrinterSelectedIndex As Integer
        Get
            Return m_garoPrinterListSelected
        End Get
        Set(value As Integer)
            m_garoPrinterListSelected = value
        End Set
    End Property

    ''' <summary>
    ''' 多言語化環境初期化
    ''' </summary>
    ''' <param name="UseInch"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function MultiLanguageInit(ByRef UseInch As Boolean) As String
        Dim appLocale As String
        Try
            'ドライバーへのインストール情報に登録されているロケール設定取得
            appLocale = Connect.InitLocaleFromDriver

        Catch ex As Exception
            'PCのロケール設定取得
            appLocale = Connect.InitLocaleFromSystem

        End Try
        ' The UI culture decides which resource language the dialogs, ribbon and messages use.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(appLocale, True)

        ' Units follow the current region, not the chosen language, so a Japanese driver
        ' locale on a non-metric region still uses inches.
        UseInch = Not RegionInfo.CurrentRegion.IsMetric
        Return appLocale
    End Function

    ''' <summary>
    ''' ドライバーへのインストール情報からのロケール設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function InitLocaleFromDriver() As String
        Dim localeID As String
        Dim appLocale As String

        localeID = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Selnevel\GARO1", "LocaleInfo", Nothing)
        ' In Visual Basic an empty string equals Nothing, so a missing value and an empty
        ' value both fall back to the system locale.
        If localeID = Nothing Then
            Throw New Exception
        Else

            ' The value is compared in upper case, so "040c" matches "040C".
            Dim upperLocaleID As String = localeID.ToUpper()
            Select Case upperLocaleID
                Case "0411" ' "ja"
                    appLocale = "ja"

                Case "0409" ' "en"
                    appLocale = "en"

                Case "040C" ' "fr"
                    appLocale = "fr"

                Case "0410" ' "it"
                    appLocale = "it"

                Case "0407" ' "de"
                    appLocale = "de"

                Case "040A" ' "es"
                    appLocale = "es"

                Case "0804" ' "zh-CN"
                    appLocale = "zh-CN"

                Case "0412" ' "ko"
                    appLocale = "ko"

                Case "0419" ' "ru"
                    appLocale = "ru"

                Case Else ' not support
                    ' An unlisted code throws so that MultiLanguageInit falls back to the
                    ' system language.
                    Throw New Exception
            End Select
        End If

        Return appLocale
    End Function

    ''' <summary>
    ''' システムのロケール設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function InitLocaleFromSystem() As String
        Dim appLocale As String = "en"
        Dim systemLocale As String

        ' Any language not listed stays "en"; Chinese of any region maps to "zh-CN".
        systemLocale = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
        Select Case systemLocale
            Case "ja", "en", "fr", "it", "de", "es", "ko", "ru"
                appLocale = systemLocale

            Case "zh"
                appLocale = "zh-CN"

        End Select

        Return appLocale
    End Function

    ''' <summary>
    ''' 印刷設定ダイアログ起動時のプリンタリスト作成
    ''' </summary>
    ''' <returns>利用可能プリンタ有 : TRUE or 無 : FALSE</returns>
    ''' <remarks></remarks>
    Public Function ListingPrinter_Boot() As Boolean
        Try
            ' The last stored printer is tried first; a full enumeration runs when none is
            ' stored, it is not installed, it is unsupported, or listing it fails.
            Dim lastPrinter As String = m_commonObj.GetRegLastSelection
            If Not String.IsNullOrEmpty(lastPrinter) Then
                If ListingPrinter_Reg(lastPrinter) = True Then
                    Return True
                End If
            End If

            Return ListingPrinter()

        Finally

        End Try
    End Function

    ''' <summary>
    ''' 前回印刷プリンタの使用可否
    ''' </summary>
    ''' <param name="friendlyName">プリンタ名</param>
    ''' <returns>利用可能プリンタ有 : TRUE or 無 : FALSE</returns>
    ''' <remarks></remarks>
    Private Function ListingPrinter_Reg(ByVal friendlyName As String) As Boolean
        Try
            If CommonBase.CheckPrinterExist(friendlyName) = False Then Return False
            If m_commonObj.IsSupportedPrinter(friendlyName) = False Then Return False
            ' The list then holds exactly two entries: the printer at index 0 and the search
            ' item at index 1, which keeps the search item last as in a full listing.
            m_garoPrinterList.Clear()
            m_garoPrinterList.Add(friendlyName)
            m_garoPrinterList.Add(My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter)
            m_garoPrinterListSelected = 0

            If m_appVersion < 12 Then   'Officeのバージョン確認
                m_commonObj.ToolBarController.ToolbarPrinterCombo_SetItems(m_garoPrinterList, m_garoPrinterListSelected)
            Else
                m_ribbonCtrl.InvalidateCtrl("ComboPrinters")
            End If
            m_commonObj.TargetPrinter = friendlyName
            Return True
        Catch ex As Exception
            CommonBase.TraceOut("Connect.ListingPringer_Reg - Exception")
            CommonBase.TraceOut("    " & ex.GetType.ToString())
            CommonBase.TraceOut("    " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' プリンタの設定とリストから抜けた時にプリンタリストを作る
    ''' </summary>
    ''' <returns>利用可能プリンタ有 : TRUE or 無 : FALSE</returns>
    ''' <remarks></remarks>
    Public Function ListingPrinter() As Boolean
        Try
            If m_appVersion < 12 Then   'Officeのバージョン確認
                Return PrinterSelect_SetItems_Regacy()
            Else
                Return PrinterSelect_SetItems_2007Later()
            End If
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Media Select SetItems in Office 2003 or before
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PrinterSelect_SetItems_Regacy() As Boolean
        m_commonObj.ToolBarController.ToolBarPrintersCombo_Clear()
        m_commonObj.ToolBarController.ToolBarPrintersCombo_Enabled = False
        enumGaroPrinters(m_garoPrinterList)
        SupportedPrinterListCreationComplete2000()
        Return True
    End Function

    ''' <summary>
    ''' Media Select SetItems in Office 2007 or later.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PrinterSelect_SetItems_2007Later() As Boolean
        enumGaroPrinters(m_garoPrinterList)
        SupportedPrinterListCreationComplete2007()
        Return True
    End Function

    Private Function enumGaroPrinters(ByRef printerList As StringCollection) As Integer
        ' This clears and fills m_garoPrinterList itself, whatever list is passed in.
        m_garoPrinterList.Clear()
        For Each PrinterName As String In Drawing.Printing.PrinterSettings.InstalledPrinters()
            If CommonBase.IsPluginAddPrinterName(PrinterName) Then
                Continue For
            End If

            ' This call appends the name to m_garoPrinterList when the printer is supported.
            IsSupportedPrinter(PrinterName)
        Next

        Return printerList.IndexOf(m_commonObj.ActivePrinter)
    End Function

    '対応プリンタかどうかをチェックしプリンタリストに追加する
    Private Sub IsSupportedPrinter(ByVal friendlyName As String)
        If (m_commonObj.IsSupportedPrinter(friendlyName)) Then
            m_garoPrinterList.Add(friendlyName)
        End If
    End Sub

    ''' <summary>
    ''' ツールバーなどコントロールの初期値設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SupportedPrinterListCreationComplete2000()
        Try
            Dim ctrlMng As iPFToolbarController = m_commonObj.ToolBarController
            ' With no supported printer the controls are disabled and the exception leaves the
            ' list empty, without the search item.
            If 0 = m_garoPrinterList.Count Then
                ctrlMng.DoCtrlDisable()
                Throw New ExceptionNoPrinterFound
            Else
                ' The search item goes last, after the real printers, so indexes 0 to Count -
                ' 2 are printers.
                m_garoPrinterList.Add(My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter) '2007仕様の最後に「他のプリンター」
                ' IndexOf gives -1 when the active printer is not listed, and here -1 is
                ' passed on unchanged, unlike in the ribbon path.
                m_garoPrinterListSelected = m_garoPrinterList.IndexOf(m_commonObj.ActivePrinter)

                'コントロール設定
                ctrlMng.ToolBarPrintersCombo_Enabled = True
                ctrlMng.ToolBarPrintWiz_Enabled = True
                ctrlMng.ToolBarBannerWiz_Enabled = True

                ctrlMng.ToolbarPrinterCombo_SetItems(m_garoPrinterList, m_garoPrinterListSelected)
                ' On the toolbar the target printer is read back from the combo text, not from
                ' the list.
                m_commonObj.TargetPrinter = ctrlMng.ToolBarPrintersCombo_Text
            End If

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' ツールバーなどコントロールの初期値設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SupportedPrinterListCreationComplete2007()

        If 0 = m_garoPrinterList.Count Then
            m_ribbonCtrl.DoCtrlDisable()
            Throw New ExceptionNoPrinterFound
        Else
            m_garoPrinterList.Add(My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter) '2007仕様の最後に「他のプリンター」
            m_garoPrinterListSelected = m_garoPrinterList.IndexOf(m_commonObj.ActivePrinter)
            ' If the active printer is not in the list, the first supported printer is
            ' selected, for example index 0 of ["A", "B", search item].
            If -1 = m_garoPrinterListSelected Then
                m_garoPrinterListSelected = 0
            End If

            'コントロール設定
            m_commonObj.TargetPrinter = m_garoPrinterList.Item(m_garoPrinterListSelected)
            m_ribbonCtrl.SetItemSelectedIdx("ComboPrinters", m_garoPrinterListSelected)
        End If
    End Sub

#Region "リボン"
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Try
            ' When connection stopped early, no ribbon markup is supplied.
            If m_commonObj Is Nothing Then Return ""
            Return My.Resources.Resource.RibbonCustomUI
        Finally
        End Try
    End Function

    Public Sub OnRibbonLoaded(ByVal ribbon As IRibbonUI)
        Try
            ' The ribbon callbacks below use m_ribbonCtrl without a check, so they rely on
            ' this having run first.
            m_ribbonCtrl = New iPFRbnController(Me, m_commonObj, ribbon)
            m_ribbonCtrl.OpenPlugInRibbon()
            m_commonObj.WaitDlg.CloseDialog() '2016.11.30
            CommonBase.SetFocusToApp() '2016.11.30
        Catch expBase As ExceptionBase
            If m_ribbonCtrl IsNot Nothing Then
                m_ribbonCtrl.DoCtrlDisable()
            End If
            expBase.ShowErrMsgBox()

        Catch exp As Exception
            Dim expBase As New ExceptionCriticalError
            expBase.ShowErrMsgBox()
        End Try

    End Sub

    Public Function OnRbn_GetVisible(ByVal control As IRibbonControl) As Boolean
        Return m_ribbonCtrl.GetVisible(control.Id)
    End Function

    Public Function OnRbn_GetEnabled(ByVal control As IRibbonControl) As Boolean
        Return m_ribbonCtrl.GetEnabled(control.Id)
    End Function

    Public Function OnRbn_GetLabel(ByVal control As IRibbonControl) As String
        Return m_ribbonCtrl.GetLabel(control.Id)
    End Function

    Public Function OnRbn_GetSuperTip(ByVal control As IRibbonControl) As String
        Return m_ribbonCtrl.GetSuperTip(control.Id)
    End Function

    Public Function OnRbn_GetImage(ByVal control As IRibbonControl) As IPictureDisp
        Return m_ribbonCtrl.GetImage(control.Id)
    End Function

    Public Function OnRbn_ItemCount(ByVal control As IRibbonControl) As Integer
        Return m_ribbonCtrl.GetItemCount(control.Id)
    End Function

    Public Function OnRbn_ItemLabel(ByVal control As IRibbonControl, ByVal index As Integer) As String
        Return m_ribbonCtrl.GetItemLabel(control.Id, index)
    End Function

    Public Function OnRbn_GetSelectedIdx(ByVal control As IRibbonControl) As Integer
        Return m_ribbonCtrl.GetItemSelectedIdx(control.Id)
    End Function

    Public Sub OnRbn_ActionBtn(ByVal control As IRibbonControl)
        m_ribbonCtrl.OnAction(control.Id)
    End Sub

    Public Sub OnRbn_ActionCombo(ByVal control As IRibbonControl, ByVal selectedItemID As String, ByVal selectedItemIndex As Integer)
        ' Only the index is passed on; the item ID is not used.
        m_ribbonCtrl.OnAction(control.Id, selectedItemIndex)
    End Sub
#End Region

#Region "印刷設定ウィザード"
    ''' <summary>
    ''' Printing Wizard Start
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartPrintWizard()
        ' The screen-updating state is captured before the wizard runs and restored in Finally
        ' on every path.
        Dim tbUpdat As Boolean = m_commonObj.AppScreenUpdating
        Try
            Dim Bar As OToolbar = m_commonObj.CommandBars.Item(m_commonObj.MenuBarName)
            ' Both wizards start only if the first item of the first popup on the menu bar is
            ' enabled.
            Dim btn As OToolbarPopups = CType(Bar.Controls(1), OToolbarPopups)
            Dim ctrl As Office.CommandBarControl = btn.Controls(1)

            If Not ctrl.Enabled Then
                Return
            End If

            m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_PrintWiz, m_commonObj.DlgParent)

            If Not PrintSettingStart() Then
                ' A failed start is ended as a cancel, the same as a cancelled dialog.
                m_commonObj.PrintSettingEnd(True)
                m_commonObj.WaitDlg.CloseDialog()
                Return
            End If

            m_commonObj.LockActiveDocument()
            Dim result As DialogResult = ShowPrintWizardDlg()
            m_commonObj.UnlockActiveDocument()
            ' True is passed only when the wizard was cancelled.
            m_commonObj.PrintSettingEnd(result = DialogResult.Cancel)

        Catch obj As ExceptionBase
            obj.ShowErrMsgBox()

        Catch exp As Exception
            Dim expBase As New ExceptionCriticalError
            expBase.ShowErrMsgBox()
        Finally
            m_commonObj.AppScreenUpdating = tbUpdat
            ' This is FinWaitDlg, not WaitDlg; it is closed on every exit path.
            m_commonObj.FinWaitDlg.CloseDialog()
            CommonBase.SetFocusToApp()
        End Try
    End Sub

    ''' <summary>
    ''' 印刷設定ダイアログ表示
    ''' </summary>
    ''' <param name="printWizSetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowPrintWizardDlg(Optional ByVal printWizSetting As PrintWizSetting = Nothing) As DialogResult
        Dim retCode As DialogResult = DialogResult.Cancel
        Dim ptWz As RCD_PrintingWizard = Nothing
        Try
            ' Each Retry prints with the current settings, resets them, and then reopens the
            ' wizard.
            Do
                If ptWz Is Nothing Then
                    ptWz = New RCD_PrintingWizard(m_commonObj, printWizSetting)
                    m_commonObj.WaitDlg.CloseDialog()
                Else
                    ' プレビュー表示
                    m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Preview, m_commonObj.DlgParent)
                    m_commonObj.RunPrint()
                    Application.DoEvents()
                    If Not m_commonObj.ResetSettings() Then
                        m_commonObj.WaitDlg.CloseDialog()
                        Throw New ExceptionCriticalError
                    End If
                    ' The new wizard is built from the old one's settings before the old one
                    ' is disposed, so choices carry over between previews.
                    Dim tmpWiz As New RCD_PrintingWizard(m_commonObj, ptWz.PrtWizSetting)
                    ptWz.Dispose()
                    ptWz = tmpWiz
                    tmpWiz = Nothing
                    m_commonObj.WaitDlg.CloseDialog()
                End If
                retCode = ptWz.ShowDialog(m_commonObj.DlgParent)
            Loop While retCode = DialogResult.Retry

            ' No rebuilds the printer list, Yes prints and resets the settings, Abort disables
            ' the controls, and any other result changes nothing.
            Select Case retCode
                Case DialogResult.No
                    ListingPrinter()
                Case DialogResult.Yes
                    m_commonObj.RunPrint()
                    If Not m_commonObj.ResetSettings() Then
                        Throw New ExceptionCriticalError
                    End If
                Case DialogResult.Abort
                    If 12 > m_appVersion Then
                        m_commonObj.ToolBarController.DoCtrlDisable() '戻り値（abort）に応じた対応
                    Else
                        m_ribbonCtrl.DoCtrlDisable()
                    End If
                Case Else
            End Select

            Return retCode
        Finally
            ' Only the last wizard is still alive here; earlier ones were disposed inside the
            ' loop.
            If ptWz IsNot Nothing Then
                ptWz.Dispose()
            End If
        End Try
    End Function
#End Region

#Region "バナーウィザード"
    ''' <summary>
    ''' Banner Wizard Start
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartBannerWizard()
        Try
            Dim Bar As OToolbar = m_commonObj.CommandBars.Item(m_commonObj.MenuBarName)
            Dim btn As OToolbarPopups = CType(Bar.Controls(1), OToolbarPopups)
            Dim ctrl As Office.CommandBarControl = btn.Controls(1)

            If Not ctrl.Enabled Then
                Return
            End If

            m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_BannerWiz, m_commonObj.DlgParent)

            Dim bnWiz As RCD_BannerPrintingWizard = Nothing
            Dim retCode As DialogResult = DialogResult.Cancel

            If Not PrintSettingStart() Then
                m_commonObj.WaitDlg.CloseDialog()
                Return
            End If

            bnWiz = New RCD_BannerPrintingWizard(m_commonObj, m_applicationObject)
            m_commonObj.WaitDlg.CloseDialog()
            retCode = bnWiz.ShowDialog(m_commonObj.DlgParent)
            ' An exception from ShowDialog skips this Dispose and goes straight to the
            ' handlers below.
            bnWiz.Dispose()
            bnWiz = Nothing

            If retCode = DialogResult.No Then
                ListingPrinter()
            End If

            m_commonObj.PrintSettingEnd(retCode = DialogResult.Cancel)
            CommonBase.SetFocusToApp()

        Catch obj As ExceptionBase
            obj.ShowErrMsgBox()

        Catch exp As Exception
            Dim expBase As New ExceptionCriticalError
            expBase.ShowErrMsgBox()
        End Try
    End Sub
#End Region

#Region "印刷設定に必要なパラメーターを集める"

    ''' <summary>
    ''' 印刷設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintSettingStart() As Boolean

        Try
            ' On the toolbar the target printer and its index are taken from the combo; on the
            ' ribbon TargetPrinter keeps the value set when the list was built or the
            ' selection changed.
            If m_appVersion < 12 Then   'Officeのバージョン確認
                m_commonObj.TargetPrinter = m_commonObj.ToolBarController.ToolBarPrintersCombo_Text
                m_garoPrinterListSelected = m_garoPrinterList.IndexOf(m_commonObj.TargetPrinter)
            End If

            If m_commonObj.PrintSettingStart Then Return True
            Return False

        Catch ex As ExceptionSpecifiedPrinterNotFound
            ex.ShowErrMsgBox()
            ListingPrinter()
            Return False
        Finally

        End Try
    End Function

#End Region


#Region "バージョン情報"
    ''' <summary>
    ''' バージョン情報呼びだし
    ''' </summary>
    ''' <param name="parentWnd"></param>
    ''' <remarks></remarks>
    Public Shared Sub ShowVersionInfo(ByVal parentWnd As IWin32Window)
        Dim verInfo As RCD_VersionInfo = Nothing
        verInfo = New RCD_VersionInfo
        verInfo.ShowDialog(parentWnd)
        verInfo.Dispose()

        CommonBase.SetFocusToApp()
    End Sub
#End Region


#Region "環境設定"
    ''' <summary>
    ''' Shwo Environment Settings Diag.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ShowEnvironmentalSetting(ByVal parentWnd As IWin32Window)
        Dim Env As PlugInOptions = Nothing
        Env = New PlugInOptions
        Env.ShowDialog(parentWnd)
        Env.Dispose()

        CommonBase.SetFocusToApp()
    End Sub
#End Region


#Region " Show Help "
    Public Sub ShowHelp()
        Dim fp As String
        ' The help file is looked up in a folder named after the language, beside the add-in's
        ' own folder.
        fp = My.Application.Info.DirectoryPath & "\" & m_commonObj.LangName & "\" & m_commonObj.HelpFileName
        Help.ShowHelp(Nothing, fp)
    End Sub
#End Region

End Class
