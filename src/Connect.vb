' Hosts an Office add-in that lists supported printers and starts print or banner wizards, using a
' command-bar toolbar when the host version is below 12 and a ribbon from 12 up. OnConnection has
' to run first: it picks the UI language from the printer driver's registry locale or from the UI
' culture, then creates the CommonBase object that nearly every later method reads. This class
' owns the printer list and its selected index. The listing methods fill them from installed
' printers, append the search-printer resource entry, and hand them to the toolbar combo or the
' ribbon controller. OnBeginShutdown saves the chosen printer to the registry before disposing
' everything. DlgParent finds a visible top-level window of this process to own dialogs, and
' PictureCreator turns images into IPictureDisp objects.
Imports System.Windows.Forms
Imports Office
Imports System.Runtime.InteropServices
Imports System.Collections.Specialized
Imports System.Runtime.InteropServices.Expando

''' <summary>
''' Class that implements the Excel addin and handles all commands fired by 
''' the Toolbar and written out caption from resource.
''' </summary>
<Guid("6729937d-02f5-4e67-adbe-65cae9bbee01"), _
ProgId("iPFAddin.Connect")> _
Partial Public Class ConnectMain : Implements IExt, IRbn

    'Structure definition for Toolbar position.
    Private Structure TBarPos
        Public tbPos As Office.MsoBarPosition
        Public tbTop As Integer
        Public tbLeft As Integer
        Public tbRowIdx As Integer
        Public tbVisible As Boolean
    End Structure

#Region "Constants &  Variables"

    'Common Object for Plug-in. 
    Private m_commonObj As CommonBase

    'Application Object (Excel/Word/PowerPoint).
    Private m_applicationObject As Object

    'Excel Application Version Number (2003/2007/2010).
    Private m_appVersion As Decimal

    ' Initialization variable
    Private m_garoPrinterList As StringCollection
    ''' <summary>
    ''' Index into m_garoPrinterList of the selected entry. A registry hit sets it to 0, a full
    ''' listing sets it to the active printer's index, and on the toolbar path IndexOf can leave -1
    ''' when the printer is not listed.
    ''' </summary>
    Private m_garoPrinterListSelected As Integer

    ''' <summary>
    ''' Created in OnRibbonLoaded and cleared at shutdown. Below version 12 the toolbar controller
    ''' held on m_commonObj takes its place.
    ''' </summary>
    Private m_ribbonCtrl As iPFRbnController

#End Region


#Region "Initialization"

    ''' <summary>
    ''' Called by Application when addin is connected.
    ''' </summary>
    ''' <param name="Application">Application object.</param>
    ''' <remarks></remarks>
    Public Sub OnConnection(ByVal application As Object) Implements IExt.OnConnection
        ' Fixed to True, so each failure is shown to the user and then rethrown to the host. If
        ' creation failed, m_commonObj stays Nothing.
        Const RethrowExp As Boolean = True
        Dim langName As String
        Dim useInch As Boolean

        Try
            ' Language/Unit Initialize
            langName = MultiLanguageInit(useInch)
            ' MultiLanguageInit has already set the thread UI culture and returned useInch by
            ' reference, so the common object gets the same language and unit choice.
            m_commonObj = CommonBase.CreateCommon(application, langName, useInch)
            m_applicationObject = application
            ' Starts empty and is filled only by the listing methods of this class.
            m_garoPrinterList = New StringCollection()
            m_appVersion = m_commonObj.AppVersion
        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
            If RethrowExp Then
                Throw ex
            End If
        Catch ex As Exception
            ' The wrapper exists only to show a critical-error message. The original exception,
            ' not the wrapper, is the one rethrown.
            Dim exNew As ExceptionCriticalError = New ExceptionCriticalError(ex)
            exNew.ShowErrMsgBox()
            If RethrowExp Then
                Throw ex
            End If
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Called by Application when Toolbar is created.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnCreateToolbar() Implements IExt.OnCreateToolbar
        'NOTE; OnCreateToolbar handler called at a time of Windows Display no longer uses.

        Try
            ' Creation errors are shown and rethrown, so the host sees the toolbar fail. Errors
            ' from the later step that shows hidden toolbars are only reported.
            Try
                ' Toolbar Create.
                m_commonObj.ToolBarController = New iPFToolbarController(Me, m_commonObj)
                ' InitialSetup runs on the controller already stored on m_commonObj, which is
                ' where the other methods here, such as ListingPrinter_Reg and OnBeginShutdown,
                ' read it from.
                m_commonObj.ToolBarController.InitialSetup()
            Catch exBase As ExceptionBase
                exBase.ShowErrMsgBox()
                Throw exBase
            Catch ex As Exception
                Dim exnew As ExceptionCriticalError = New ExceptionCriticalError(ex)
                exnew.ShowErrMsgBox()
                Throw ex
            End Try

            Try
                'If there are toolbars that are hidden, show them.
                m_commonObj.ToolBarController.OpenPlugInToolbar()

                CommonBase.SetFocusToApp()
            Catch exBase As ExceptionBase
                exBase.ShowErrMsgBox()
            Catch ex As Exception
                Dim exnew As ExceptionCriticalError = New ExceptionCriticalError(ex)
                exnew.ShowErrMsgBox()
            End Try

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Called by Application when Plug-in is going unloaded.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnBeginShutdown() Implements IExt.OnBeginShutdown
        Try
            ' Stays empty unless one of the sources below supplies a name, and an empty name is
            ' still written to the registry at the end.
            Dim lastSelectedPrinter As String = ""

            ' A repeated shutdown after a completed cleanup finds m_commonObj already Nothing.
            ' Exiting here still runs the Finally, which clears m_applicationObject again.
            If m_commonObj Is Nothing Then
                ' if wait dialog appear status, previous ending processing (that kind of professing with OK) 
                ' is already done,so exit,professing that kind of event doesn't arise.if don't event arise, 
                ' the event arise if previous  ending processing is canceled. In this case, from now do 
                ' ending processing from proceeding's beginning. 
                Exit Sub
            End If

            ' Paper sizes are deleted only when IsOfficeProcessAlive returns False.
            If False = CommonBase.IsOfficeProcessAlive() Then
                m_commonObj.DeletePaperSizes()
            End If

            ' Below version 12 the name comes from the toolbar combo. It is the combo's text when
            ' the combo exists and is enabled, nothing when it exists but is disabled, and the
            ' saved registry value when there is no combo.
            If m_appVersion < 12 Then
                'Dispose the Toolbar.
                If Not m_commonObj.ToolBarController Is Nothing Then
                    If m_commonObj.ToolBarController.ToolBarPrintersCombo_Exist Then
                        If m_commonObj.ToolBarController.ToolBarPrintersCombo_Enabled Then
                            lastSelectedPrinter = m_commonObj.ToolBarController.ToolBarPrintersCombo_Text
                        End If
                    Else
                        lastSelectedPrinter = m_commonObj.GetRegLastSelection()
                    End If
                    ' The position is registered before Dispose, and the reference is cleared so
                    ' nothing later reaches a disposed controller.
                    m_commonObj.ToolBarController.RegPos()
                    m_commonObj.ToolBarController.Dispose()
                    m_commonObj.ToolBarController = Nothing
                End If
            Else
                ' 2007+
                If Not m_ribbonCtrl Is Nothing Then
                    ' With the plug-in group visible, the name is read from this class's list, and
                    ' the count check keeps an index past the end from being read. A hidden group
                    ' falls back to the registry value.
                    If (m_ribbonCtrl.GetVisible(iPFRbnController.RBNGRP_PRINTPLUGIN)) Then
                        If Not GaroPrinterList Is Nothing Then
                            If (GaroPrinterSelectedIndex < GaroPrinterList.Count) Then
                                lastSelectedPrinter = GaroPrinterList(GaroPrinterSelectedIndex)
                            End If
                        End If
                    Else
                        lastSelectedPrinter = m_commonObj.GetRegLastSelection()
                    End If

                    ' Do not dispose m_ribbon object.
                    m_ribbonCtrl = Nothing
                End If
            End If

            ' The search entry is not a printer, so choosing it keeps the saved name. Example:
            ' list {"P1", search entry} with index 1 re-reads the registry value and writes it
            ' back unchanged.
            If lastSelectedPrinter = My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter Then
                lastSelectedPrinter = m_commonObj.GetRegLastSelection()
            End If
            m_commonObj.SetRegLastSelection(lastSelectedPrinter)

        Finally
            '--- CLEANUP ---                     
            m_applicationObject = Nothing

            ' Disposing here in the Finally releases the common object even when reading or saving
            ' the selection throws. With no Catch, that exception still reaches the host.
            If Not m_commonObj Is Nothing Then
                'Dispose the Common Object.
                m_commonObj.Dispose()
                m_commonObj = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Set/Get Printer list items, and Printer selected index.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GaroPrinterList() As StringCollection
        Get
            ' Returns the field's own collection, so callers see the same list the listing methods
            ' rebuild.
            Return m_garoPrinterList
        End Get
    End Property

    Public Property GaroPrinterSelectedIndex() As Integer
        Get
            Return m_garoPrinterListSelected
        End Get

        Set(ByVal value As Integer)
            ' No range check is made here; OnBeginShutdown compares the index against the list
            ' count itself.
            m_garoPrinterListSelected = value
        End Set
    End Property


#Region "Multilanguage initialize"

    ''' <summary>
    ''' Initialize Language support of this class.
    ''' </summary>
    ''' <param name="useInch"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function MultiLanguageInit( _
                    ByRef useInch As Boolean) As String

        Dim langCode As String
        ' The driver locale takes priority. Any failure reading or mapping it, including an
        ' unknown locale, falls back to the UI culture.
        Try
            langCode = InitLocaleFromDriver()
        Catch ex As Exception
            '---failed, use current UI culture
            langCode = InitLocaleFromSystem()
        End Try

        ' Affects only the current thread. The True argument honours user overrides for the
        ' culture, and resource strings then load in the chosen language.
        Threading.Thread.CurrentThread.CurrentUICulture = _
                New Globalization.CultureInfo(langCode, True)
        ' The unit comes from the current region, independently of the language. A non-metric
        ' region gives useInch = True whatever language was picked.
        useInch = Not Globalization.RegionInfo.CurrentRegion.IsMetric
        Return langCode
    End Function

    ''' <summary>
    ''' Initialize Excel language from printer driver settings.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function InitLocaleFromDriver() As String

        Dim localeInfo As String = Nothing
        Dim langCode As String
        ' Reads the driver locale value from HKLM, passing the WOW64 state of the current process.
        localeInfo = CStr(Win32Registry.GetValue(WIN32API.ROOTKEY.HKLM, Constants.Reg.DRV_LOCALE_SUBKEYNAME, Constants.Reg.DRV_LOCALE_VALNAME, OSEnv.IsWow64Cur()))
        ' In Visual Basic a string equals Nothing when it is missing or empty, so both cases throw
        ' and send MultiLanguageInit to the fallback.
        If localeInfo = Nothing Then
            Throw New Exception
        End If

        ' The registry value is upper-cased before matching. Each listed driver locale maps to one
        ' language code, and any other value throws.
        Select Case localeInfo.ToUpper()
            Case Constants.DRVLOCALE.JA
                langCode = Constants.LANG.JA
            Case Constants.DRVLOCALE.EN
                langCode = Constants.LANG.EN
            Case Constants.DRVLOCALE.FR
                langCode = Constants.LANG.FR
            Case Constants.DRVLOCALE.IT
                langCode = Constants.LANG.IT
            Case Constants.DRVLOCALE.DE
                langCode = Constants.LANG.DE
            Case Constants.DRVLOCALE.ES
                langCode = Constants.LANG.ES
            Case Constants.DRVLOCALE.ZH_CN
                langCode = Constants.LANG.ZH_CN
            Case Constants.DRVLOCALE.KO
                langCode = Constants.LANG.KO
            Case Constants.DRVLOCALE.RU
                langCode = Constants.LANG.RU
            Case Constants.DRVLOCALE.PT_BR
                langCode = Constants.LANG.PT_BR
            Case Else
                Throw New Exception
        End Select
        Return langCode
    End Function

    ''' <summary>
    ''' Initialize Excel language from current system locale.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function InitLocaleFromSystem() As String
        ' English is the result for any UI language not matched below.
        Dim langCode As String = Constants.LANG.EN
        Dim uiLangCode As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

        ' Matches the UI culture's two-letter language name. The ZH and PT codes are widened to
        ' ZH_CN and PT_BR, and the other listed codes are returned as they are.
        Select Case uiLangCode
            Case Constants.LANG.JA, Constants.LANG.EN, Constants.LANG.FR, Constants.LANG.IT, Constants.LANG.DE, Constants.LANG.ES, Constants.LANG.KO, Constants.LANG.RU
                '---Supported this language, use it.
                langCode = uiLangCode
            Case Constants.LANG.ZH
                langCode = Constants.LANG.ZH_CN
            Case Constants.LANG.PT
                langCode = Constants.LANG.PT_BR
            Case Else
                '---Don't support this language, use English.
        End Select
        Return langCode
    End Function

#End Region

#Region "Listing Printer"
    Public Function ListingPrinter_Boot() As Boolean
        Try
            ' Start-up shortcut: a saved printer that is still installed and supported becomes a
            ' one-printer list. Otherwise, or if that attempt returns False, every installed
            ' printer is enumerated.
            Dim lastSelectedPrinter As String = m_commonObj.GetRegLastSelection()
            If Not String.IsNullOrEmpty(lastSelectedPrinter) Then
                If ListingPrinter_Reg(lastSelectedPrinter) Then
                    Return True
                End If
            End If
            Return (ListingPrinter())
        Finally
        End Try
    End Function

    Private Function ListingPrinter_Reg(ByVal friendlyName As String) As Boolean
        ' Builds the two-entry list {printer, search entry} and selects index 0 without
        ' enumerating installed printers. A missing or unsupported printer returns False before
        ' the list is touched, and any later exception is logged with its type and message and
        ' returns False.
        Try
            If Not CommonBase.CheckPrinterExist(friendlyName) Then
                Return False
            End If
            If Not m_commonObj.IsSupportedPrinter(friendlyName) Then
                Return False
            End If
            m_garoPrinterList.Clear()
            m_garoPrinterList.Add(friendlyName)
            m_garoPrinterList.Add(My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter)
            m_garoPrinterListSelected = 0

            ' The toolbar combo receives the items directly. The ribbon combo is only invalidated,
            ' which makes the ribbon query its callbacks again.
            If m_appVersion < 12 Then
                m_commonObj.ToolBarController.ToolbarPrinterCombo_SetItems(m_garoPrinterList, m_garoPrinterListSelected)
            Else
                m_ribbonCtrl.InvalidateCtrl(iPFRbnController.RBNCMB_PRINTERS)
            End If

            ' TargetPrinter is set only after the list and the control have been updated.
            m_commonObj.TargetPrinter = friendlyName

        Catch ex As Exception

            CommonBase.TraceOut("Connect.ListingPrinter_Reg - Exception")
            CommonBase.TraceOut("    " & ex.[GetType]().ToString())
            CommonBase.TraceOut("    " & ex.Message)
            Return False
        End Try

        Return True

    End Function
    Public Function ListingPrinter() As Boolean
        ' Each variant either returns True or throws, for example ExceptionNoPrinterFound when no
        ' supported printer exists.
        Try

            'NOTE: On Excel2003, My call would call to the Excel obj via PIA and that might hurt RCE.!
            If (m_appVersion < 12) Then
                Return PrinterSelect_SetItems_Legacy()
            Else
                Return PrinterSelect_SetItems_2007Later()
            End If
        Finally
        End Try
    End Function

    Public Function PrinterSelect_SetItems_Legacy() As Boolean
        'NOTE; ToolbarPrinters_Change
        m_commonObj.ToolBarController.ToolBarPrintersCombo_Clear()

        ' The combo is cleared and disabled before enumeration and re-enabled only once at least
        ' one supported printer has been found.
        m_commonObj.ToolBarController.ToolBarPrintersCombo_Enabled = False

        'Refresh the printer list.
        enumGaroPrinters(m_garoPrinterList)

        'List has created. Then supported check.
        SupportedPrinterListCreationComplete2000()

        Return True
    End Function

    Public Function PrinterSelect_SetItems_2007Later() As Boolean
        'NOTE; ToolbarPrinters_Change
        'NOTE; no need to Clear printer combo on ver2007
        'Refresh the printer list.
        enumGaroPrinters(m_garoPrinterList)

        'List has created. Then supported check.
        SupportedPrinterListCreationComplete2007()

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds m_garoPrinterList from the installed printers, skipping names that
    ''' IsPluginAddPrinterName accepts and keeping those IsSupportedPrinter accepts. Both callers
    ''' pass m_garoPrinterList, so printerList is that same collection. Returns the active printer's
    ''' index in the rebuilt list, or -1 when it is absent.
    ''' </summary>
    Private Function enumGaroPrinters(ByRef printerList As StringCollection) As Integer
        m_garoPrinterList.Clear()
        For Each printerName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            If Not CommonBase.IsPluginAddPrinterName(printerName) Then
                AddIfSupportedPrinter(printerName)
            End If
        Next
        Return printerList.IndexOf(m_commonObj.ActivePrinter)
    End Function

    Private Sub AddIfSupportedPrinter(ByVal friendlyName As String)
        If m_commonObj.IsSupportedPrinter(friendlyName) = True Then
            'Add to result list.
            m_garoPrinterList.Add(friendlyName)
        End If
    End Sub

    ''' <summary>
    ''' Select List for Exc2000
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SupportedPrinterListCreationComplete2000()
        ' An empty list disables the toolbar controls and throws ExceptionNoPrinterFound to the
        ' caller of ListingPrinter. Otherwise the search entry is appended last and the wizard
        ' buttons are enabled.
        Try
            Dim toolbarCtrl As iPFToolbarController = m_commonObj.ToolBarController

            If 0 = m_garoPrinterList.Count Then
                'Disable the toolbar, and throw ExceptionNoPrinterFound.
                toolbarCtrl.DoCtrlDisable()
                Throw New ExceptionNoPrinterFound()
            Else
                m_garoPrinterList.Add(My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter)
                ' IndexOf gives -1 when the active printer is not in the list, and that value goes
                ' to the combo unchanged.
                m_garoPrinterListSelected = m_garoPrinterList.IndexOf(m_commonObj.ActivePrinter)
                toolbarCtrl.ToolBarPrintersCombo_Enabled = True
                toolbarCtrl.ToolBarPrintWiz_Enabled = True
                toolbarCtrl.ToolBarBannerWiz_Enabled = True

                'Set the printer list to the ToolbarCombo.
                toolbarCtrl.ToolbarPrinterCombo_SetItems(m_garoPrinterList, m_garoPrinterListSelected)

                ' TargetPrinter is read back from the combo's displayed text, so it matches what
                ' the combo shows after SetItems.
                m_commonObj.TargetPrinter = toolbarCtrl.ToolBarPrintersCombo_Text
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Select List for Exc2007
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SupportedPrinterListCreationComplete2007()
        ' Same contract as the toolbar variant: with no supported printer the ribbon controls are
        ' disabled and ExceptionNoPrinterFound is thrown.
        If 0 = m_garoPrinterList.Count Then
            'Disable the RBN, and throw ExceptionNoPrinterFound.
            m_ribbonCtrl.DoCtrlDisable()
            Throw New ExceptionNoPrinterFound()
        Else
            m_garoPrinterList.Add(My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter)

            m_garoPrinterListSelected = m_garoPrinterList.IndexOf(m_commonObj.ActivePrinter)

            ' An absent active printer falls back to the first entry. Example: list {"A", "B",
            ' search entry} with active printer "C" gives index 0 and TargetPrinter "A".
            If -1 = m_garoPrinterListSelected Then
                m_garoPrinterListSelected = 0
            End If

            ' With -1 replaced by 0, the index points into the list, and the ribbon controller
            ' receives that same index.
            m_commonObj.TargetPrinter = m_garoPrinterList(m_garoPrinterListSelected)
            m_ribbonCtrl.SetItemSelectedIdx(iPFRbnController.RBNCMB_PRINTERS, m_garoPrinterListSelected)
        End If
    End Sub

#End Region

#End Region

#Region "IRbn implementation"

    Public Sub OnRibbonLoaded(ByVal ribbon As Object) Implements IRbn.OnRibbonLoaded

        Try
            ' The controller needs m_commonObj, so OnConnection must already have run. The ribbon
            ' argument is cast to IRibbonUI for it.
            m_ribbonCtrl = New iPFRbnController(Me, m_commonObj, CType(ribbon, IRibbonUI))
            m_ribbonCtrl.OpenPlugInRibbon()

            CommonBase.SetFocusToApp()

        Catch ex As ExceptionBase
            ' A plug-in error after the controller exists disables its controls and is only shown.
            ' An error before it exists is rethrown to the host.
            If Not m_ribbonCtrl Is Nothing Then
                m_ribbonCtrl.DoCtrlDisable()
            End If

            ex.ShowErrMsgBox()

            If m_ribbonCtrl Is Nothing Then
                Throw ex                ' called from RibbonLoad()
            Else
                ' Nothing to do if Ribbon is already initialized.
            End If
        Catch ex As Exception
            ' Unexpected errors are shown as critical. In this branch the ribbon controls are not
            ' disabled.
            Dim newEx As ExceptionCriticalError = New ExceptionCriticalError(ex)
            newEx.ShowErrMsgBox()

            If m_ribbonCtrl Is Nothing Then
                Throw ex                ' called from RibbonLoad()
            Else
                ' Nothing to do if Ribbon is already initialized.
            End If
        Finally
            ' The wait dialog that OnConnection opened for the ribbon is closed on every path.
            m_commonObj.WaitDlg.CloseDialog()

            ' Only when a controller exists are the plug-in group made visible, the ribbon
            ' refreshed and the boot splash shown modally.
            If Not m_ribbonCtrl Is Nothing Then
                m_ribbonCtrl.SetVisible(iPFRbnController.RBNGRP_PRINTPLUGIN, True)
                m_ribbonCtrl.Invalidate()
                Call New BootSplash(m_commonObj).ShowDialog()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Each ribbon callback casts the control to IRibbonControl and forwards its Id to
    ''' m_ribbonCtrl, which OnRibbonLoaded must have created.
    ''' </summary>
    Public Function OnRbn_GetVisible(ByVal control As Object) As Boolean Implements IRbn.OnRbn_GetVisible
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetVisible(officeControl.Id)
    End Function

    Public Function OnRbn_GetEnabled(ByVal control As Object) As Boolean Implements IRbn.OnRbn_GetEnabled
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetEnabled(officeControl.Id)
    End Function

    Public Function OnRbn_GetLabel(ByVal control As Object) As String Implements IRbn.OnRbn_GetLabel
        ' Any failure here, including a controller that does not exist yet, yields an empty label
        ' instead of an error.
        Try
            Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

            Return m_ribbonCtrl.GetLabel(officeControl.Id)

        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function OnRbn_GetSuperTip(ByVal control As Object) As String Implements IRbn.OnRbn_GetSuperTip
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetSuperTip(officeControl.Id)
    End Function

    Public Function OnRbn_GetImage(ByVal control As Object) As Object Implements IRbn.OnRbn_GetImage
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetImage(officeControl.Id)
    End Function

    Public Function OnRbn_GetItemCount(ByVal control As Object) As Integer Implements IRbn.OnRbn_GetItemCount
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetItemCount(officeControl.Id)
    End Function

    ''' <summary>
    ''' index is the item's position in the combo and is passed through unchanged.
    ''' </summary>
    Public Function OnRbn_GetItemLabel(ByVal control As Object, ByVal index As Integer) As String Implements IRbn.OnRbn_GetItemLabel
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetItemLabel(officeControl.Id, index)
    End Function

    Public Function OnRbn_GetSelectedIdx(ByVal control As Object) As Integer Implements IRbn.OnRbn_GetSelectedIdx
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        Return m_ribbonCtrl.GetItemSelectedIdx(officeControl.Id)
    End Function

    Public Sub OnRbn_ActionBtn(ByVal control As Object) Implements IRbn.OnRbn_ActionBtn
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        m_ribbonCtrl.OnAction(officeControl.Id)

    End Sub

    Public Sub OnRbn_ActionCombo(ByVal control As Object, ByVal selectedItemID As String, ByVal selectedItemIndex As Integer) Implements IRbn.OnRbn_ActionCombo
        Dim officeControl As IRibbonControl = CType(control, IRibbonControl)

        ' The controller acts on the selected index alone.
        m_ribbonCtrl.OnAction(officeControl.Id, selectedItemIndex)

    End Sub

#End Region

#Region "Open Print Wizard "

    Public Sub StartPrintWizard()
        Dim appScreenUpdate As Boolean

        ' Screen updating is captured first and restored in the outer Finally, whatever path the
        ' wizard takes.
        appScreenUpdate = m_commonObj.AppScreenUpdating

        Try
            m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_PrintWiz, m_commonObj.DlgParent)
            m_commonObj.WaitDlg.KeepValue = True

            ' False means the start sequence failed or was cancelled. The session is still ended
            ' as a cancel before leaving.
            If False = PrintSettingStart() Then
                'Printing process was interrupted because the printer was deleted.
                m_commonObj.PrintSettingEnd(True)        ' PrintSettingEnd() call always success in this code path..
                m_commonObj.WaitDlg.CloseDialog()
                m_commonObj.WaitDlg.KeepValue = False
                Exit Sub
            Else
                '==private============================================================
                m_commonObj.LockActiveDocument()

                ' A failed wizard or relisting ends as a cancel: the document is unlocked and the
                ' settings are restored before its error is shown.
                Dim dlgResult As DialogResult = DialogResult.Cancel
                Try
                    dlgResult = ShowPrintWizardDlg()
                Finally
                    m_commonObj.UnlockActiveDocument()

                    ' Any result other than Cancel counts as not cancelled. For example, Yes after
                    ' printing passes False.
                    m_commonObj.PrintSettingEnd(dlgResult = DialogResult.Cancel)
                End Try

                '====================================================================
            End If
        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()

        Catch ex As Exception
            Dim exNew As ExceptionCriticalError = New ExceptionCriticalError(ex)
            exNew.ShowErrMsgBox()

        Finally
            m_commonObj.AppScreenUpdating = appScreenUpdate
            ' FinWaitDlg is a separate dialog from WaitDlg and is closed on every path, followed
            ' by returning focus to the host.
            m_commonObj.FinWaitDlg.CloseDialog()

            CommonBase.SetFocusToApp()
        End Try

    End Sub

    Private Function ShowPrintWizardDlg(Optional ByVal printWizSetting As PrintWizSetting = Nothing) As DialogResult
        Dim dlgResult As DialogResult = DialogResult.Cancel
        Dim rcdPrintWiz As RCD_PrintingWizard = Nothing

        Try
            ' Repeats while the wizard returns Retry. The first pass creates the wizard. Each
            ' Retry pass prints, resets the settings and builds a fresh wizard seeded with the
            ' previous one's PrtWizSetting, so the user's choices carry over.
            Do
                If rcdPrintWiz Is Nothing Then
                    '-------------------------------------------
                    rcdPrintWiz = New RCD_PrintingWizard(m_commonObj, printWizSetting)
                Else
                    '-------------------------------------------
                    m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Preview, m_commonObj.DlgParent)

                    ' DoEvents lets pending messages run after the print before the settings are
                    ' reset.
                    m_commonObj.RunPrint()
                    m_commonObj.DoEvents()

                    ' If the settings cannot be reset, the wait dialog is closed and a critical
                    ' error is thrown. The Finally still disposes the current wizard.
                    If False = m_commonObj.ResetSettings() Then
                        m_commonObj.WaitDlg.CloseDialog()

                        Throw New ExceptionCriticalError(Nothing)
                    End If

                    ' The new wizard is built before the old one is disposed because it reads the
                    ' old one's PrtWizSetting.
                    Dim newPrintWiz As RCD_PrintingWizard = New RCD_PrintingWizard(m_commonObj, rcdPrintWiz.PrtWizSetting)
                    rcdPrintWiz.Dispose()
                    ' rcdPrintWiz now holds the only live wizard, and the Finally disposes it.
                    rcdPrintWiz = newPrintWiz
                    newPrintWiz = Nothing
                End If

                m_commonObj.WaitDlg.CloseDialog()

                dlgResult = rcdPrintWiz.ShowDialog(m_commonObj.DlgParent)
            Loop While dlgResult = DialogResult.Retry

            ' No relists printers, Yes prints once more and resets, and Abort disables the toolbar
            ' or ribbon. Other results, such as Cancel, need no action here.
            Select Case dlgResult
                '------------
                Case DialogResult.No
                    ' to Select Printer. call ListingPrinter by Dlg PrinterSetting
                    ListingPrinter()

                    '------------
                Case DialogResult.Yes
                    ' to Start Print.
                    '  call without ListingPrinter from Dlg PrinterSetting
                    m_commonObj.RunPrint()
                    If False = m_commonObj.ResetSettings() Then
                        'Can not duplicate Active document. 
                        Throw New ExceptionCriticalError(Nothing)
                    End If

                    '------------
                Case DialogResult.Abort
                    ' Wide Column Advisor.
                    'Disable the plug-in's toolbar.
                    If m_appVersion < 12 Then
                        m_commonObj.ToolBarController.DoCtrlDisable()
                    Else
                        m_ribbonCtrl.DoCtrlDisable()
                    End If

            End Select

            Return dlgResult

        Finally
            ' The last wizard is disposed even when a reset or a later step throws.
            If Not rcdPrintWiz Is Nothing Then
                rcdPrintWiz.Dispose()
            End If
        End Try
    End Function

#End Region

#Region "Open Banner Wizard "
    Public Sub StartBannerWizard()
        Try
            ' The wait dialog stays open through the start checks and the banner wizard's
            ' construction.
            m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_BannerWiz, m_commonObj.DlgParent)

            If False = PrintSettingStart() Then
                'Printing process was interrupted because the printer was deleted.
                m_commonObj.WaitDlg.CloseDialog()
                Exit Sub
            End If

            '==private================================================================================
            Dim bannerPrintWiz As RCD_BannerPrintingWizard = Nothing
            Dim dlgResult As DialogResult = DialogResult.Cancel

            ' The banner wizard also receives the application object and is disposed right after
            ' its dialog returns.
            bannerPrintWiz = New RCD_BannerPrintingWizard(m_commonObj, m_applicationObject)
            m_commonObj.WaitDlg.CloseDialog()
            dlgResult = bannerPrintWiz.ShowDialog(m_commonObj.DlgParent)
            bannerPrintWiz.Dispose()
            bannerPrintWiz = Nothing


            Try
                If dlgResult = DialogResult.No Then
                    'Printing process was interrupted because the printer was deleted.
                    '  to Select Printer. call ListingPrinter by Dlg PrinterSetting
                    ListingPrinter()

                End If

            Finally
                ' Runs for every result, including No after relisting, and when relisting fails.
                m_commonObj.PrintSettingEnd(dlgResult = DialogResult.Cancel)


                CommonBase.SetFocusToApp()
            End Try
            '==========================================================================================

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
        Catch ex As Exception
            Dim exNew As ExceptionCriticalError = New ExceptionCriticalError(ex)
            exNew.ShowErrMsgBox()
        End Try

    End Sub
#End Region

#Region "Print Wizard / Banner Wizard Start Sequence"

    Private Function PrintSettingStart() As Boolean
        ' Checks run in this order before either wizard. Sandbox mode throws, a disabled first
        ' item of the host's first menu returns False, a target printer without roll paper enabled
        ' throws, and a cancelled common start returns False.
        Try
            If True = m_commonObj.CheckSandBox() Then
                Throw New ExceptionSandBox
            End If

            '--------------------------------------------------------------------------

            Dim oCommandBars As Office.CommandBars = m_commonObj.CommandBars
            Dim oCmdBar As Office.CommandBar = oCommandBars.Item(m_commonObj.MenuBarName)
            ' Office command bar collections are 1-based, so Item(1) is the first menu and the
            ' first item within it.
            Dim firstMenuPopup As Office.CommandBarPopup = CType(oCmdBar.Controls.Item(1), Office.CommandBarPopup)
            Dim firstMenuItem As Office.CommandBarControl = firstMenuPopup.Controls.Item(1)

            If False = firstMenuItem.Enabled Then
                Return False
            End If

            If (m_appVersion < 12) Then
                '--- (Legacy) Bug #7617 ---
                m_commonObj.TargetPrinter = m_commonObj.ToolBarController.ToolBarPrintersCombo_Text

                ' On the toolbar path the combo text decides. TargetPrinter and the selected index
                ' are re-read from it, and the index is -1 when the text is not in the list.
                m_garoPrinterListSelected = m_garoPrinterList.IndexOf(m_commonObj.TargetPrinter)
            End If

            If Not (m_commonObj.IsRollPaperEnabled(m_commonObj.TargetPrinter)) Then
                Throw New ExceptionRollPaperDisabled(Nothing)
            End If

            If Not m_commonObj.PrintSettingStart() Then
                'Wide Column Guide has canceled.
                Return False
            End If

            Return True

        Catch ex As ExceptionSpecifiedPrinterNotFound
            ' A printer that no longer exists is reported and the list rebuilt before returning
            ' False. A failure during relisting propagates to the wizard starter.
            ex.ShowErrMsgBox()
            'Printing process was interrupted because the printer was deleted.
            '  to Select Printer. call ListingPrinter by Dlg PrinterSetting
            ListingPrinter()

            Return False

        Catch ex As ExceptionBase
            ' Other plug-in errors are shown and end as False. Exceptions not caught here reach
            ' the caller's handlers.
            ex.ShowErrMsgBox()
            Return False

        Finally
        End Try
    End Function

#End Region


#Region "Help function"
    Public Shared Sub ShowVersionInfo(ByVal parentWnd As IWin32Window)
        Dim verinfoDlg As RCD_VersionInfo = Nothing

        ' Shared, so it needs no connected instance. The dialog is shown modally, disposed, and
        ' focus goes back to the host.
        verinfoDlg = New RCD_VersionInfo
        verinfoDlg.ShowDialog(parentWnd)
        verinfoDlg.Dispose()

        CommonBase.SetFocusToApp()
    End Sub

    Public Shared Sub ShowEnvironmentalSetting(ByVal parentWnd As IWin32Window)
        Dim envDlg As PlugInOptions = Nothing

        ' Same pattern as ShowVersionInfo: modal, disposed, then focus returned to the host.
        envDlg = New PlugInOptions
        envDlg.ShowDialog(parentWnd)
        envDlg.Dispose()

        CommonBase.SetFocusToApp()
    End Sub

    Public Sub ShowHelp()
        ' Builds application folder, then language folder, then file name. For example, language L
        ' and file H give "<app folder>\L\H".
        Dim helpFilePath As String = My.Application.Info.DirectoryPath & "\" & m_commonObj.LangName & "\" & m_commonObj.HelpFileName

        ' Passing Nothing as the parent opens the help window without an owner control.
        System.Windows.Forms.Help.ShowHelp(Nothing, helpFilePath)
    End Sub

#End Region

End Class

''' <summary>
''' Parent for Module dialogs
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class DlgParent : Inherits NativeWindow : Implements IDisposable

    ''' <summary>
    ''' Shared by the constructor and the EnumWindows callback: this process's ID and the window
    ''' found so far.
    ''' </summary>
    Private Structure SearchParam
        Public myProcID As Integer
        Public parentWnd As IntPtr
    End Structure

    Private m_searchParm As SearchParam

    Public Sub New()
        MyBase.New()

        ' Starts from a null handle. Any exception during the search is swallowed, so construction
        ' itself does not fail.
        m_searchParm.parentWnd = Nothing

        Try
            Dim enumProc As WIN32API.EnumWindowsProc = New WIN32API.EnumWindowsProc(AddressOf SearchParentProc)

            m_searchParm.myProcID = WIN32API.GetCurrentProcessId()

            '-- serch the foreground window --
            m_searchParm.parentWnd = WIN32API.GetForegroundWindow()
            ' The foreground window is tried first and used when it passes IsMyParentWnd.
            ' Otherwise every top-level window is enumerated.
            If True = IsMyParentWnd(m_searchParm.parentWnd) Then
                AssignHandle(m_searchParm.parentWnd)
            Else
                '-- serch from all windows (but not efficient..) --
                m_searchParm.parentWnd = Nothing

                ' EnumWindows calls SearchParentProc, which stores the first match and stops. With
                ' no match the field stays a null handle, and that is what gets assigned.
                WIN32API.EnumWindows(enumProc, Nothing)
                AssignHandle(m_searchParm.parentWnd)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Function SearchParentProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        Try
            ' Returning False stops EnumWindows at the first window that qualifies. Errors in the
            ' check are ignored and the enumeration continues.
            If True = IsMyParentWnd(hWnd) Then
                '-- found ---
                m_searchParm.parentWnd = hWnd
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try

    End Function
    Private Function IsMyParentWnd(ByVal hWnd As IntPtr) As Boolean
        ' hwndDesktop is a zero handle, so the checks below reject a null hWnd and accept only
        ' windows for which GetParent returns a zero handle.
        Dim hwndDesktop As IntPtr = Nothing
        Dim procId As Integer = Nothing
        Dim lStyle As IntPtr

        If (hwndDesktop = hWnd) Then
            Return False
        End If

        ' Windows of other processes are rejected, so dialogs are only owned by this process's
        ' windows.
        WIN32API.GetWindowThreadProcessId(hWnd, procId)
        If (procId <> m_searchParm.myProcID) Then
            Return False
        End If

        If (hwndDesktop <> WIN32API.GetParent(hWnd)) Then
            Return False
        End If

        ' Both style bits are required. A style of &H10CF0000 has both and passes, while
        ' &H10000000 alone fails the system-menu test.
        lStyle = WIN32API.GetWindowLongPtr(hWnd, WIN32API.GWL.STYLE)
        ' WS_VISIBLE
        If (0 = (lStyle.ToInt64 And &H10000000L)) Then
            Return False
        End If
        ' WS_SYSMENU
        If (0 = (lStyle.ToInt64 And &H80000L)) Then
            Return False
        End If

        Return True
    End Function


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Detaches this NativeWindow from the handle taken by AssignHandle without destroying the
        ' window.
        ReleaseHandle()
    End Sub
End Class

''' <summary>
''' A class for creating the image to be used for AxHost classes.
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class PictureCreator : Inherits System.Windows.Forms.AxHost

    ''' <summary>
    ''' This constructor generate an error always.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        ' Private, so no code outside this class can construct it. Deriving from AxHost is what
        ' lets the shared IPictureDisp call AxHost's protected shared GetIPictureDispFromPicture.
        MyBase.New(Nothing)
    End Sub

    ''' <summary>
    ''' Return the IPictureDisp for AxHost.
    ''' </summary>
    ''' <param name="image">The image setting in AxHost class.</param>
    ''' <returns>Class of IPictureDisp</returns>
    ''' <remarks></remarks>
    Public Shared Function IPictureDisp(ByVal image As System.Drawing.Image) As stdole.IPictureDisp
        '==private========================================================
        Return CType(GetIPictureDispFromPicture(image), stdole.IPictureDisp)
        '==private========================================================

    End Function
End Class
