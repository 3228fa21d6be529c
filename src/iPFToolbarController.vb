' Builds and drives a command bar in the Office host. It creates or reuses a named toolbar, adds a
' popup info menu, a printer drop-down and wizard buttons, and routes their click and change
' events to ConnectMain. The constructor reads the saved bar layout through CommonBase.
' InitialSetup creates the bar and applies that layout, and OpenPlugInToolbar later calls
' BootSetup to add the controls and fill the printer list. Controls are found again by their Tag
' values, which lets UpdateInstance rebind the event fields. RegPos writes the layout back, and
' Dispose deletes the held controls and then the bar.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.Specialized
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color

Friend Class iPFToolbarController
	Implements IDisposable

#Region "Public Members"

	''' <summary>
	''' These IDs are written to each control's Tag and matched by FindCmdBarControl, so each must
	''' be unique within its controls collection. Changing a value stops CreateControl and
	''' UpdateInstance from finding controls already on the bar.
	''' </summary>
	Public Const ID_IPFBOOTBUTTON As String = "GARO_OT_BOOT_BUTTON"

	''' <summary>
	''' INFOMENU tags the popup on the bar itself. The three INFOMENU_ tags are searched inside the
	''' popup's own Controls, not the bar's.
	''' </summary>
	Public Const INFOMENU As String = "GARO_OT_INFO_MENU"
	Public Const INFOMENU_ENVSET As String = "GARO_OT_INFO_MENU_ENVSET"
	Public Const INFOMENU_VERSION As String  = "GARO_OT_INFO_MENU_VERSION"
	Public Const INFOMENU_HELP As String = "GARO_OT_INFO_MENU_HELP"

	Public Const ID_PRINTERCOMBOBOX As String = "GARO_OT_PRINTER_COMBOBOX"

	Public Const ID_PRINTWIZBUTTON As String = "GARO_OT_PRINTWIZ_BUTTON"
	Public Const ID_BANNERWIZBUTTON As String = "GARO_OT_BANNEWIZ_BUTTON"

	Public Const ID_PRINTWIZMENU As String = "GARO_OT_PRINTWIZMENU"
	Public Const ID_PRINTWIZMENU_WHOLE As String = "GARO_OT_PRINTWIZMENU_WHOLE"
	Public Const ID_PRINTWIZMENU_SELECTED As String = "GARO_OT_PRINTWIZMENU_SELECTED"


#End Region ' Public Members

#Region "Private Members"

	Private m_connectObj As ConnectMain
	Private m_commonObj As CommonBase
	Private m_toolBarName As String
	''' <summary>
	''' Set True when InitialSetup or BootSetup finishes and False when either throws. RegPos reads
	''' it to decide which visibility to store.
	''' </summary>
	Private m_toolBarConstructedCorrectly As Boolean

	''' <summary>
	''' Because these fields are WithEvents, assigning a new COM object to one moves its Handles
	''' handler to that object. UpdateInstance depends on this when it reassigns them.
	''' </summary>
	Private WithEvents m_commandBar As Office.CommandBar

	Private WithEvents m_menuIPFMenu As Office.CommandBarPopup
	Private WithEvents m_btnMenuEnvironmentalSetting As Office.CommandBarButton
	Private WithEvents m_btnMenuVersion As Office.CommandBarButton
	Private WithEvents m_btnMenuHelp As Office.CommandBarButton
	Private WithEvents m_cmbPrinters As Office.CommandBarComboBox
	Private WithEvents m_btnPrintWiz As Office.CommandBarButton
	Private WithEvents m_btnBannerWiz As Office.CommandBarButton
	''' <summary>
	''' This field is not WithEvents. It only holds the control found by InitialSetup so that
	''' Dispose can delete it.
	''' </summary>
	Private m_btnOpenPlugIn As Office.CommandBarButton

	''' <summary>
	''' Holds the layout loaded at construction. Only tbPos and tbVisible are read in this class.
	''' </summary>
	Private m_toolBarPos As TBarPos

	<ComVisible(False)> _
	Private Class TBarPos

		Public Sub New(ByVal commonObj As CommonBase)
            m_commonObj = commonObj
        End Sub

		Public Sub Init()
            ' The public fields are passed by reference, so GetBarPos fills them directly.
            m_commonObj.GetBarPos(tbPos, tbTop, tbLeft, tbRowIdx, tbVisible)
        End Sub

		Public tbPos As Office.MsoBarPosition
		Public tbTop As Integer
		Public tbLeft As Integer
		Public tbRowIdx As Integer
		Public tbVisible As Boolean

		Dim m_commonObj As CommonBase

	End Class

#End Region ' Private Members

#Region "Constructor/Destructor"

	''' <summary>
	''' The layout is loaded here so InitialSetup can pass the saved position to CreateCommandBar.
	''' The resource title is also the name used to find the bar again.
	''' </summary>
	Public Sub New(ByVal connectObj As ConnectMain, ByVal commonObj As CommonBase)
        m_connectObj = connectObj
        m_commonObj = commonObj
        m_toolBarName = My.Resources.Resource.TitleBar_Title

        m_toolBarPos = New TBarPos(m_commonObj)
        m_toolBarPos.Init()
    End Sub

#End Region ' Constructor/Destructor

#Region "Public Methods"

	''' <summary>
	''' Creates the bar, or reuses one with the same name, and applies the stored protection and
	''' visibility. Must run before UpdateSettingToRegistered, RegPos or BootSetup, because all
	''' three use m_commandBar.
	''' </summary>
	Public Sub InitialSetup()
        Try
            Dim cmdBars As Office.CommandBars = m_commonObj.CommandBars
            m_commandBar = CreateCommandBar(cmdBars, m_toolBarName, m_toolBarPos.tbPos)
			With m_commandBar
				' Protection is lifted first so the bar's controls can be changed.
				' UpdateSettingToRegistered sets it again a few lines later.
				.Protection = Office.MsoBarProtection.msoBarNoProtection

				' When the bar holds exactly one control, that control is hidden, disabled and
				' cast to a button so that Dispose can delete it later.
				If (1 = .Controls.Count) Then
                    .Controls(1).Visible = False
                    .Controls(1).Enabled = False
                    m_btnOpenPlugIn = CType(.Controls(1), Office.CommandBarButton)
                End If
			End With

			UpdateSettingToRegistered()

            m_toolBarConstructedCorrectly = True
		Catch exb As ExceptionBase
            m_toolBarConstructedCorrectly = False
            Throw exb
        Catch ex As Exception
            m_toolBarConstructedCorrectly = False
            Throw New ExceptionCriticalError(ex)
        End Try
    End Sub

	''' <summary>
	''' Adds the popup menu and its three items, the printer combo and the wizard buttons, then
	''' paints the button faces. The bar is hidden during this work and shown again only after every
	''' step succeeds.
	''' </summary>
	Private Sub BootSetup()
        Try
            m_commandBar.Visible = False

            Dim ctrls As Office.CommandBarControls = m_commandBar.Controls

            m_menuIPFMenu = CreateMenu(ctrls, iPFToolbarController.INFOMENU)
            m_menuIPFMenu.Caption = My.Resources.Resource.RCSTR_TB_IPFMenu
            Dim btns As Office.CommandBarControls = m_menuIPFMenu.Controls
            m_btnMenuVersion = CreateButton(btns, iPFToolbarController.INFOMENU_VERSION)
            m_btnMenuVersion.Caption = My.Resources.Resource.RCSTR_HM_Version
            m_btnMenuHelp = CreateButton(btns, iPFToolbarController.INFOMENU_HELP)
            m_btnMenuHelp.Caption = My.Resources.Resource.RCSTR_HM_Help
			m_btnMenuEnvironmentalSetting = CreateButton(btns, iPFToolbarController.INFOMENU_ENVSET)
			m_btnMenuEnvironmentalSetting.Caption = My.Resources.Resource.RCSTR_HM_EnvSet
			' Only the collection wrapper is released. The item references stay in their
			' WithEvents fields, so their Click handlers remain attached.
			If Marshal.IsComObject(btns) Then Marshal.ReleaseComObject(btns)

            m_cmbPrinters = CreateComboBox(ctrls, iPFToolbarController.ID_PRINTERCOMBOBOX)
            m_cmbPrinters.Width = 180
            ' BeginGroup places a separator before the combo, and again before the print wizard
            ' button.
            m_cmbPrinters.BeginGroup = True

            m_btnPrintWiz = CreateButton(ctrls, iPFToolbarController.ID_PRINTWIZBUTTON)
            m_btnPrintWiz.Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            m_btnPrintWiz.Caption = My.Resources.Resource.RCSTR_TB_BtnName_PrintWiz
            m_btnPrintWiz.TooltipText = My.Resources.Resource.RCSTR_TB_PrintButtonTip
            m_btnPrintWiz.BeginGroup = True

            ' The banner button is created only when AppliType is not APPLI_EXCEL. Otherwise
            ' m_btnBannerWiz stays Nothing, which the Nothing checks in UpdateInstance, Dispose,
            ' Button_FaceDrawFor2000 and ToolBarBannerWiz_Enabled allow for.
            If (APPLI_TYPE.APPLI_EXCEL <> m_commonObj.AppliType) Then
                m_btnBannerWiz = CreateButton(ctrls, iPFToolbarController.ID_BANNERWIZBUTTON)
                m_btnBannerWiz.Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                m_btnBannerWiz.Caption = My.Resources.Resource.RCSTR_TB_BtnName_BannerWiz
                m_btnBannerWiz.TooltipText = My.Resources.Resource.RCSTR_TB_BunnerPrintButtonTip
            End If

            If Marshal.IsComObject(ctrls) Then Marshal.ReleaseComObject(ctrls)

            ' Faces are pasted only after the buttons exist, because Button_FaceDrawFor2000 skips
            ' any button field that is still Nothing.
            Button_FaceDrawFor2000()

            m_commandBar.Visible = True

            m_toolBarConstructedCorrectly = True
        Catch ex As Exception
            ' Clearing the flag makes RegPos store the bar as visible.
            m_toolBarConstructedCorrectly = False
            Throw ex
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Looks the bar up again by name and refetches each control by Tag, so the WithEvents fields
    ''' point at live objects. It only replaces fields that were already set, so a banner button
    ''' never created stays Nothing. When the bar or a control cannot be found, the old reference is
    ''' kept.
    ''' </summary>
    Public Sub UpdateInstance()
        If (Nothing Is m_commandBar) Then
            Exit Sub
        End If

        Dim cmdBar As Office.CommandBar
        Dim ctrls As Office.CommandBarControls
        Dim bars As Office.CommandBars = m_commonObj.CommandBars

        cmdBar = FindCommandBar(bars, m_toolBarName)
        If (Nothing Is cmdBar) Then
            If Marshal.IsComObject(bars) Then Marshal.ReleaseComObject(bars)
            Exit Sub
        End If
        ' The bars collection is released on both paths. The CommandBar taken from it is kept.
        If Marshal.IsComObject(bars) Then Marshal.ReleaseComObject(bars)

        m_commandBar = cmdBar
        ctrls = m_commandBar.Controls

        If (Not (Nothing Is m_cmbPrinters)) Then
            Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrls, iPFToolbarController.ID_PRINTERCOMBOBOX)
            If (Not (Nothing Is cmdBarCtrl)) Then
                m_cmbPrinters = CType(cmdBarCtrl, Office.CommandBarComboBox)
            End If
        End If

        If (Not (Nothing Is m_btnPrintWiz)) Then
            Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrls, iPFToolbarController.ID_PRINTWIZBUTTON)
            If (Not (Nothing Is cmdBarCtrl)) Then
                m_btnPrintWiz = CType(cmdBarCtrl, Office.CommandBarButton)
            End If
        End If

        If (Not (Nothing Is m_btnBannerWiz)) Then
            Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrls, iPFToolbarController.ID_BANNERWIZBUTTON)
            If (Not (Nothing Is cmdBarCtrl)) Then
                m_btnBannerWiz = CType(cmdBarCtrl, Office.CommandBarButton)
            End If
        End If


        If (Not (Nothing Is m_menuIPFMenu)) Then
            Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrls, iPFToolbarController.INFOMENU)
            If (Not (Nothing Is cmdBarCtrl)) Then
                m_menuIPFMenu = CType(cmdBarCtrl, Office.CommandBarPopup)
            End If
        End If

        ' With no popup this is Nothing. FindCmdBarControl then returns Nothing, so the three menu
        ' item fields keep their previous objects.
        Dim ctrlsPopup As Office.CommandBarControls = If(Nothing Is m_menuIPFMenu, Nothing, m_menuIPFMenu.Controls)
		If (Not (Nothing Is m_btnMenuEnvironmentalSetting)) Then
			Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrlsPopup, iPFToolbarController.INFOMENU_ENVSET)
			If (Not (Nothing Is cmdBarCtrl)) Then
				m_btnMenuEnvironmentalSetting = CType(cmdBarCtrl, Office.CommandBarButton)
			End If
		End If

		If (Not (Nothing Is m_btnMenuVersion)) Then
            Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrlsPopup, iPFToolbarController.INFOMENU_VERSION)
            If (Not (Nothing Is cmdBarCtrl)) Then
                m_btnMenuVersion = CType(cmdBarCtrl, Office.CommandBarButton)
            End If
        End If

        If (Not (Nothing Is m_btnMenuHelp)) Then
            Dim cmdBarCtrl As Office.CommandBarControl = FindCmdBarControl(ctrlsPopup, iPFToolbarController.INFOMENU_HELP)
            If (Not (Nothing Is cmdBarCtrl)) Then
                m_btnMenuHelp = CType(cmdBarCtrl, Office.CommandBarButton)
            End If
        End If

        If (Not (Nothing Is ctrlsPopup)) AndAlso Marshal.IsComObject(ctrlsPopup) Then Marshal.ReleaseComObject(ctrlsPopup)
        If Marshal.IsComObject(ctrls) Then Marshal.ReleaseComObject(ctrls)
    End Sub

    ''' <summary>
    ''' Stores the bar's current layout. If construction failed, visibility is stored as True so the
    ''' bar is shown next time; with no bar at all there is nothing to store.
    ''' </summary>
    Public Sub RegPos()
        If (Nothing Is m_commandBar) Then Exit Sub
        Dim visible As Boolean
        If (m_toolBarConstructedCorrectly) Then
            visible = m_commandBar.Visible
        Else
            visible = True
        End If
        m_commonObj.SetBarPos(m_commandBar.Position, m_commandBar.Top, m_commandBar.Left, m_commandBar.Width, m_commandBar.Height, m_commandBar.RowIndex, visible)
    End Sub

	''' <summary>
	''' Combines three protection flags with Or, so the bar cannot be customized, resized or docked
	''' vertically. It then restores the saved visibility. This requires m_commandBar to be set, so
	''' it only works after InitialSetup has created the bar.
	''' </summary>
	Public Sub UpdateSettingToRegistered()
		m_commandBar.Protection = (Office.MsoBarProtection.msoBarNoCustomize Or _
			Office.MsoBarProtection.msoBarNoResize Or _
			Office.MsoBarProtection.msoBarNoVerticalDock)

		m_commandBar.Visible = m_toolBarPos.tbVisible
    End Sub

    ''' <summary>
    ''' PasteFace takes the button image from the clipboard, so the clipboard is overwritten for a
    ''' moment and then restored. Only one existing format is saved, picked in the order audio, file
    ''' drop list, image, then text. If none of those was present, the clipboard is emptied at the
    ''' end instead.
    ''' </summary>
    Public Sub Button_FaceDrawFor2000()
        Try
            ' set clipboard backup
            Dim hasAudio As Boolean = My.Computer.Clipboard.ContainsAudio
            Dim hasFileDropList As Boolean = My.Computer.Clipboard.ContainsFileDropList
            Dim hasImage As Boolean = My.Computer.Clipboard.ContainsImage
            Dim hasText As Boolean = My.Computer.Clipboard.ContainsText

            Dim savedAudio As System.IO.Stream = Nothing
            Dim savedFileDropList As StringCollection = Nothing
            Dim savedImage As Image = Nothing
            Dim savedText As String = Nothing

            ' Because this is an ElseIf chain, a clipboard holding both text and an image keeps
            ' only the image when it is restored.
            If (hasAudio) Then
                savedAudio = My.Computer.Clipboard.GetAudioStream
            ElseIf (hasFileDropList) Then
                savedFileDropList = My.Computer.Clipboard.GetFileDropList
            ElseIf (hasImage) Then
                savedImage = My.Computer.Clipboard.GetImage()
            ElseIf (hasText) Then
                savedText = My.Computer.Clipboard.GetText()
            End If

            ' One 16x16 canvas is reused for both faces. Clearing it to ButtonFace before each
            ' draw stops the print icon from showing through the banner icon.
            Dim bmp As New Bitmap(16, 16) 'Icon size!!!!
            Dim iconGraphics As Graphics = Graphics.FromImage(bmp)
            If Not IsNothing(m_btnPrintWiz) Then
                Dim bmpPrint As New Bitmap(My.Resources.Resource.Tb_Btn_Print_e)
                ' Magenta pixels in the resource become transparent, so the ButtonFace fill shows
                ' in those spots.
                bmpPrint.MakeTransparent(System.Drawing.Color.Magenta)
                iconGraphics.Clear(FromKnownColor(KnownColor.ButtonFace))
                iconGraphics.DrawImage(bmpPrint, 0, 0)
                My.Computer.Clipboard.SetImage(bmp)
                m_btnPrintWiz.PasteFace()
                bmpPrint.Dispose()
            End If
            If Not IsNothing(m_btnBannerWiz) Then
                Dim bmpWizard As New Bitmap(My.Resources.Resource.tb_btn_wizard_e)
                bmpWizard.MakeTransparent(System.Drawing.Color.Magenta)
                iconGraphics.Clear(FromKnownColor(KnownColor.ButtonFace))
                iconGraphics.DrawImage(bmpWizard, 0, 0)
                My.Computer.Clipboard.SetImage(bmp)
                m_btnBannerWiz.PasteFace()
                bmpWizard.Dispose()
            End If
            iconGraphics.Dispose()
            bmp.Dispose()

            ' The restore uses the same priority order as the save. Each branch also checks that
            ' data was actually read.
            If ((hasAudio) And (Not IsNothing(savedAudio))) Then
                My.Computer.Clipboard.SetAudio(savedAudio)
            ElseIf ((hasFileDropList) And (Not IsNothing(savedFileDropList))) Then
                My.Computer.Clipboard.SetFileDropList(savedFileDropList)
            ElseIf ((hasImage) And (Not IsNothing(savedImage))) Then
                My.Computer.Clipboard.SetImage(savedImage)
            ElseIf ((hasText) And (Not IsNothing(savedText))) Then
                My.Computer.Clipboard.SetText(savedText)
            Else
                ' This branch is reached when none of the four formats was saved, so the icon
                ' bitmap placed above does not stay on the clipboard.
                If (WIN32API.OpenClipboard(Nothing)) Then
                    WIN32API.EmptyClipboard()
                    WIN32API.CloseClipboard()
                End If
            End If

        Catch ex As Exception
            ' Errors are traced and swallowed, so a failure while painting faces does not abort
            ' BootSetup.
            CommonBase.TraceOut("iPFToolbarController.Button_FaceDrawFor2000() - EXCEPTION")
            CommonBase.TraceOut("    " & ex.GetType.ToString)
            CommonBase.TraceOut("    " & ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Deletes child controls before their containers: the top-level buttons and combo first, then
    ''' the menu items before their popup, then the captured control, and the bar last. Each field
    ''' is set to Nothing, so a second call finds nothing left to delete.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' top down
            If (Not (Nothing Is m_btnBannerWiz)) Then
                m_btnBannerWiz.Delete()
                m_btnBannerWiz = Nothing
            End If
            If (Not (Nothing Is m_btnPrintWiz)) Then
                m_btnPrintWiz.Delete()
                m_btnPrintWiz = Nothing
            End If
            If (Not (Nothing Is m_cmbPrinters)) Then
                m_cmbPrinters.Delete()
                m_cmbPrinters = Nothing
            End If
            If (Not (Nothing Is m_btnMenuHelp)) Then
                m_btnMenuHelp.Delete()
                m_btnMenuHelp = Nothing
            End If
            If (Not (Nothing Is m_btnMenuVersion)) Then
                m_btnMenuVersion.Delete()
                m_btnMenuVersion = Nothing
            End If
            If (Not (Nothing Is m_btnMenuEnvironmentalSetting)) Then
                m_btnMenuEnvironmentalSetting.Delete()
                m_btnMenuEnvironmentalSetting = Nothing
            End If
            If (Not (Nothing Is m_menuIPFMenu)) Then
                m_menuIPFMenu.Delete()
                m_menuIPFMenu = Nothing
            End If
            If (Not (Nothing Is m_btnOpenPlugIn)) Then
                m_btnOpenPlugIn.Delete()
                m_btnOpenPlugIn = Nothing
            End If
            If (Not (Nothing Is m_commandBar)) Then
                m_commandBar.Delete()
                m_commandBar = Nothing
            End If
        Catch ex As Exception
        Finally
        
        End Try
    End Sub

    Public ReadOnly Property ToolBarPrintersCombo_Exist() As Boolean
        Get
            ' True once BootSetup has created the combo or UpdateInstance has rebound it.
            If (Nothing Is m_cmbPrinters) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Safe to use before BootSetup: the getter reports False and the setter does nothing while
    ''' there is no combo.
    ''' </summary>
    Public Property ToolBarPrintersCombo_Enabled() As Boolean
        Get
            If (Nothing Is m_cmbPrinters) Then
                Return False
            End If

            Return m_cmbPrinters.Enabled
        End Get

        Set(ByVal newValue As Boolean)
            If (Nothing Is m_cmbPrinters) Then
                Return
            End If

            m_cmbPrinters.Enabled = newValue
        End Set
    End Property

    ''' <summary>
    ''' Unlike the Enabled property, this getter and the two methods below need the combo to exist,
    ''' so BootSetup must have run first.
    ''' </summary>
    Public ReadOnly Property ToolBarPrintersCombo_Text() As String
        Get
            Return m_cmbPrinters.Text
        End Get
    End Property

    Public Sub ToolBarPrintersCombo_Clear()
        m_cmbPrinters.Clear()
    End Sub

    ''' <summary>
    ''' Replaces all items, then selects one. CommandBarComboBox.ListIndex is 1-based, so
    ''' selectedIndex 0 becomes ListIndex 1 and selectedIndex 2 becomes 3. A selectedIndex of -1
    ''' also selects the first item, ListIndex 1.
    ''' </summary>
    Public Sub ToolbarPrinterCombo_SetItems(ByVal printerNames As StringCollection, ByVal selectedIndex As Integer)
        ToolBarPrintersCombo_Clear()
        Dim printer As String
        For Each printer In printerNames
            m_cmbPrinters.AddItem(printer)
        Next
        If (-1 = selectedIndex) Then
            m_cmbPrinters.ListIndex = 1
        Else
            m_cmbPrinters.ListIndex = selectedIndex + 1
        End If
    End Sub

    ''' <summary>
    ''' This property has no Nothing check, unlike the combo and banner properties. DoCtrlDisable
    ''' calls it, so the print wizard button must already exist.
    ''' </summary>
    Public Property ToolBarPrintWiz_Enabled() As Boolean
        Get
            Return m_btnPrintWiz.Enabled
        End Get

        Set(ByVal newValue As Boolean)
            m_btnPrintWiz.Enabled = newValue
        End Set
    End Property

    ''' <summary>
    ''' Guarded against Nothing because the banner button is not created when AppliType is
    ''' APPLI_EXCEL.
    ''' </summary>
    Public Property ToolBarBannerWiz_Enabled() As Boolean
        Get
            If (Nothing Is m_btnBannerWiz) Then
                Return False
            End If

            Return m_btnBannerWiz.Enabled
        End Get

        Set(ByVal newValue As Boolean)
            If (Nothing Is m_btnBannerWiz) Then
                Return
            End If

            m_btnBannerWiz.Enabled = newValue
        End Set
    End Property

#End Region ' Public Methods

#Region "Event Handlers"

    ''' <summary>
    ''' Shows the busy cursor, and Finally resets it even on the early exit. When the bar may be
    ''' built, it runs BootSetup and then checks that the plug-in can execute. A failed check throws
    ''' ExceptionDmyPrinterNotFound, which the handler below catches. Only that exception and
    ''' ExceptionSoftwareBroken disable the controls before being rethrown; other exceptions pass
    ''' straight through.
    ''' </summary>
    Public Sub OpenPlugInToolbar()
        Try
            m_commonObj.SetCursorBusy()

            If (False = m_commonObj.IsCommandBarConstructable) Then
                Exit Sub
            End If

            ' construct necessary parts
            BootSetup()

            If (False = m_commonObj.CheckPlugInExecute) Then
                Throw New ExceptionDmyPrinterNotFound
            End If

            ' got the installed printer list
            m_connectObj.ListingPrinter_Boot()

            ' cleanup for UDP
            m_commonObj.CleanupUDPs()
        Catch exs As ExceptionSoftwareBroken
            ' ctrl disabling
            DoCtrlDisable()
            Throw exs
        Catch exb As ExceptionDmyPrinterNotFound
            ' ctrl disabling
            DoCtrlDisable()
            Throw exb
        Finally
            m_commonObj.SetCursorIdle()
        End Try
    End Sub

    Private Sub OnIPFMenuEnvironmentalSettingClicked(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_btnMenuEnvironmentalSetting.Click
		' A new DlgParent is created for each click and passed to the shared dialog method.
		ConnectMain.ShowEnvironmentalSetting(New DlgParent)
	End Sub

	Private Sub OnIPFMenuVersionClicked(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_btnMenuVersion.Click
		ConnectMain.ShowVersionInfo(New DlgParent)
	End Sub

	Private Sub OnIPFMenuHelpClicked(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_btnMenuHelp.Click
		m_connectObj.ShowHelp()
	End Sub

	''' <summary>
	''' Selecting the item whose text matches the search-printer resource string rebuilds the
	''' printer list. Any other selection is ignored here, and the chosen name is read later through
	''' ToolBarPrintersCombo_Text.
	''' </summary>
	Private Sub OnPrinterSelectionChanged(ByVal Ctrl As Office.CommandBarComboBox) Handles m_cmbPrinters.Change
        If (Ctrl.Text = My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter) Then
            m_commonObj.SetCursorBusy()
            Try
                m_connectObj.ListingPrinter()
            Finally
                m_commonObj.SetCursorIdle()
            End Try
        End If
    End Sub

    Private Sub OnPrintWizBtnClicked(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_btnPrintWiz.Click
        ' DlgParent is assigned before the wizard starts, so the wizard runs with a fresh parent
        ' stored on CommonBase.
        m_commonObj.DlgParent = New DlgParent
        m_connectObj.StartPrintWizard()
    End Sub

    Private Sub OnBannerWizBtnClicked(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_btnBannerWiz.Click
        m_commonObj.DlgParent = New DlgParent
        m_connectObj.StartBannerWizard()
    End Sub

#End Region ' Event Handlers

#Region "Private Methods"

#Region "Control Access"

	''' <summary>
	''' Scans the collection in order by Name and returns the first match. It returns Nothing for a
	''' Nothing collection or when no bar matches.
	''' </summary>
	Private Shared Function FindCommandBar(ByVal cmdBars As Office.CommandBars, _
                                     ByVal cmdBarName As String) As Office.CommandBar
        If (Nothing Is cmdBars) Then
            Return Nothing
        End If

        For Each cmdBar As Office.CommandBar In cmdBars
            If (cmdBar.Name = cmdBarName) Then
                Return cmdBar
            End If
        Next

        ' not found
        Return Nothing
    End Function

    ''' <summary>
    ''' Reuses an existing bar of the same name, so repeated calls never add a duplicate. Otherwise
    ''' it adds a new bar at the given position, with the last argument, Temporary, set to True. A
    ''' Nothing collection raises ExceptionCriticalError.
    ''' </summary>
    Private Function CreateCommandBar(ByVal cmdBars As Office.CommandBars, _
                             ByVal cmdBarName As String, _
                             Optional ByVal pos As Office.MsoBarPosition = Office.MsoBarPosition.msoBarTop) As Office.CommandBar
        If (Nothing Is cmdBars) Then
            Throw New ExceptionCriticalError(Nothing)
        End If

        Dim cmdBar As Office.CommandBar = FindCommandBar(cmdBars, cmdBarName)
        If (Not (Nothing Is cmdBar)) Then
            Return cmdBar
        End If

        Return cmdBars.Add(cmdBarName, pos, Nothing, True)
    End Function

    ''' <summary>
    ''' Matches on Tag rather than Caption, so captions loaded from resources can change without
    ''' breaking lookup. The first match wins.
    ''' </summary>
    Private Shared Function FindCmdBarControl(ByVal cmdBarCtrls As Office.CommandBarControls, _
                                        ByVal ctrlName As String) As Office.CommandBarControl
        If (Nothing Is cmdBarCtrls) Then
            Return Nothing
        End If

        For Each cmdBarCtrl As Office.CommandBarControl In cmdBarCtrls
            If (cmdBarCtrl.Tag = ctrlName) Then
                Return cmdBarCtrl
            End If
        Next

        ' not found
        Return Nothing
    End Function

    Private Function CreateMenu(ByVal cmdBarCtrls As Office.CommandBarControls, _
                       ByVal ctrlName As String) As Office.CommandBarPopup
        Dim menu As Office.CommandBarControl = CreateControl(cmdBarCtrls, ctrlName, Office.MsoControlType.msoControlPopup)
        If (Nothing Is menu) Then
            Return Nothing
        End If
        Return CType(menu, Office.CommandBarPopup)
    End Function

    ''' <summary>
    ''' Both new and reused buttons are reset to caption-only style and given the OnAction string.
    ''' Callers such as BootSetup set Style afterwards to show an icon.
    ''' </summary>
    Private Function CreateButton(ByVal cmdBarCtrls As Office.CommandBarControls, _
                         ByVal ctrlName As String) As Office.CommandBarButton
        Dim btnCtrl As Office.CommandBarControl = CreateControl(cmdBarCtrls, ctrlName, Office.MsoControlType.msoControlButton)
        If (Nothing Is btnCtrl) Then
            Return Nothing
        End If
        Dim btn As Office.CommandBarButton = CType(btnCtrl, Office.CommandBarButton)
        btn.Style = Office.MsoButtonStyle.msoButtonCaption
        btn.OnAction = "!<CNWBADIN.Connect>"

        Return btn
    End Function

    Private Function CreateComboBox(ByVal cmdBarCtrls As Office.CommandBarControls, _
                           ByVal ctrlName As String) As Office.CommandBarComboBox
        Dim cbCtrl As Office.CommandBarControl = CreateControl(cmdBarCtrls, ctrlName, Office.MsoControlType.msoControlDropdown)
        If (Nothing Is cbCtrl) Then
            Return Nothing
        End If
        Dim cb As Office.CommandBarComboBox = CType(cbCtrl, Office.CommandBarComboBox)
        cb.Style = Office.MsoComboStyle.msoComboNormal

        Return cb
    End Function

    ''' <summary>
    ''' Find-or-add by Tag. An existing control is returned unchanged, while a new one is tagged and
    ''' made visible. Any COM exception raised here is wrapped in ExceptionCriticalError.
    ''' </summary>
    Private Function CreateControl(ByVal cmdBarCtrls As Office.CommandBarControls, _
                          ByVal ctrlName As String, _
                          ByVal ctrlType As Office.MsoControlType) As Office.CommandBarControl
        If (Nothing Is cmdBarCtrls) Then
            Return Nothing
        End If

        Dim ctrl As Office.CommandBarControl

        Try
            ctrl = FindCmdBarControl(cmdBarCtrls, ctrlName)
            If (Not (Nothing Is ctrl)) Then
                Return ctrl
            End If

            ctrl = cmdBarCtrls.Add(ctrlType)
            If (Nothing Is ctrl) Then
                Return Nothing
            End If
            ctrl.Tag = ctrlName
            ctrl.Visible = True

            Return ctrl
        Catch ex As Exception
            Throw New ExceptionCriticalError(ex)
        End Try
    End Function

	''' <summary>
	''' The combo and banner setters tolerate missing controls, but the print wizard setter does
	''' not.
	''' </summary>
	Public Sub DoCtrlDisable()
        ToolBarPrintersCombo_Enabled = False
        ToolBarPrintWiz_Enabled = False
        ToolBarBannerWiz_Enabled = False
    End Sub

#End Region ' Control Access

#End Region ' Private Methods

End Class
