' Builds an id-keyed dictionary of ribbon control objects and answers the Office ribbon callbacks
' (label, tip, image, enabled, visible, drop-down items, actions) by looking the callback's
' control id up in it. The constructor creates each control, sets its text, image and handler, and
' registers it. Registering sets the control's Parent, so later property changes call back through
' this controller to IRibbonUI.InvalidateControl, and Office then re-reads the getters. Office
' reports clicks and drop-down picks through OnAction, which invokes the delegate stored on the
' button or drop-down. That delegate runs a private handler that works through ConnectMain and
' CommonBase.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' Serves the Office ribbon callbacks for the plug-in tab. Each callback looks a control up by
''' its id, so every name constant below must match an id in the RibbonCustomUI entry of
''' My/Resources/Resource.resx.
''' </summary>
<ComVisible(False)> _
Friend Class iPFRbnController

#Region "コントロール名定数"

    '========================================================================================
    ' 下記項目はすべて My/Resources/Resource.resx の RibbonCustomUI で定義した値と同じもの。
    ' RibbonCustomUI で定義した値を変更した場合は、ここも同様に変更する必要がある。
    '========================================================================================
    '-- リボンタブ
    Public Const RBNTAB_PRINTPLUGIN As String = "PrintPlugInTab"
    '-- リボングループ
    Public Const RBNGRP_PRINTPLUGIN As String = "PrintPlugInGroup"
    '-- メニュー
    Public Const RBNMENU_IPFMENU As String = "btn_help"
    '                                            --以下メニュー内項目--
    Public Const RBNBTN_ENVSET As String = "help_envset" '-- 環境設定ボタン
    Public Const RBNBTN_VERSION As String = "help_version" '-- バージョン情報ボタン
    Public Const RBNBTN_HELP As String = "help_help" '-- ヘルプボタン
    '-- プリンタコンボ
    Public Const RBNCMB_PRINTERS As String = "ComboPrinters"
    '-- ウィザードボタン
    Public Const RBNBTN_PRINTWIZ As String = "btn_printWiz" '印刷ウィザード起動ボタン
    Public Const RBNBTN_BANNERWIZ As String = "btn_bannerWiz" 'バナー印刷ウィザード起動ボタン
    '-- 印刷メニュー
    Public Const RBNMENU_PRINTWIZ As String = "menu_printWizExcel"
    '       印刷範囲指定      --以下メニュー内項目--
    Public Const RBNBTN_PRINTWHOLESHEET As String = "btn_wholeSheet" 'シート全体印刷ボタン
    Public Const RBNBTN_PRINTSELECTEDCELLS As String = "btn_selectedCells" ' シート一部印刷ボタン
#End Region

    '========================================================================================
    ' UI上に存在するコントロール(ボタン・コンボボックス等)のクラスインスタンス群
    '========================================================================================
    Private m_connectInst As ConnectMain
    Private m_commonInst As CommonBase

    '-- リボンタブオブジェクト
    Private m_plugInTab As RibbonTab
    '-- リボングループオブジェクト
    Private m_plugInGroup As RibbonGroup
    '-- メニューオブジェクト
    Private m_iPFMenu As RibbonMenu
    '                     --以下メニュー内項目--
    Private m_menuEnvSetBtn As RibbonButton '-- 環境設定ボタン
    Private m_menuVersionBtn As RibbonButton '-- バージョン情報ボタン
    Private m_menuHelpBtn As RibbonButton '-- ヘルプボタン
    '-- プリンタコンボボックス
    Private m_printerCombo As RibbonDropDown
    '-- 印刷ウィザード起動ボタン
    Private m_printWizBtn As RibbonButton
    '-- バナー印刷ウィザード起動ボタン
    Private m_bannerWizBtn As RibbonButton

    ''' <summary>
    ''' Every registered control's InvalidateCtrl reaches Office through this object by way of the
    ''' OfficeRibbonUI property.
    ''' </summary>
    Private m_OfficeRibbonUI As IRibbonUI
    Private m_controls As RibbonControls

    '========================================================================================
    ' リボンタブ描画処理
    '========================================================================================
    Public Sub New(ByVal connectInst As ConnectMain, _
                         ByVal commonInst As CommonBase, ByVal officeRibbonUI As IRibbonUI)

        m_connectInst = connectInst
        m_commonInst = commonInst
        m_OfficeRibbonUI = officeRibbonUI
        ' The dictionary must exist before the first Add. It is given Me so that each control
        ' added to it gets this controller as its Parent.
        Me.Controls = New RibbonControls(Me)

        '-- PrintPlugInTab
        m_plugInTab = New RibbonTab(RBNTAB_PRINTPLUGIN)
        ' Parent is still Nothing before Add, so this setter's InvalidateCtrl returns at once.
        ' Office picks up values set here when it first calls the getters.
        m_plugInTab.Label = My.Resources.Resource.TitleBar_Title
        Me.Controls.Add(m_plugInTab)

        '-- PrintPlugInGroup
        m_plugInGroup = New RibbonGroup(RBNGRP_PRINTPLUGIN)
        m_plugInGroup.Label = My.Resources.Resource.TitleBar_Title
        Me.Controls.Add(m_plugInGroup)

        '-- Menu(ヘルプボタン)
        m_iPFMenu = New RibbonMenu(RBNMENU_IPFMENU)
        m_iPFMenu.Label = My.Resources.Resource.RCSTR_TB_IPFMenu
        Me.Controls.Add(m_iPFMenu)

        '                         --以下メニュー内項目--
        '-- 環境設定ボタン
        m_menuEnvSetBtn = New RibbonButton(RBNBTN_ENVSET)
        m_menuEnvSetBtn.Label = My.Resources.Resource.RCSTR_HM_EnvSet
        m_menuEnvSetBtn.Clicked = AddressOf menuEnvironmentalSettingBtnClicked
        Me.Controls.Add(m_menuEnvSetBtn)

        '-- バージョン情報ボタン
        m_menuVersionBtn = New RibbonButton(RBNBTN_VERSION)
        m_menuVersionBtn.Label = My.Resources.Resource.RCSTR_HM_Version
        m_menuVersionBtn.Clicked = AddressOf menuVersionBtnClicked
        Me.Controls.Add(m_menuVersionBtn)

        '-- ヘルプボタン
        m_menuHelpBtn = New RibbonButton(RBNBTN_HELP)
        m_menuHelpBtn.Label = My.Resources.Resource.RCSTR_HM_Help
        m_menuHelpBtn.Clicked = AddressOf menuHelpBtnClicked
        Me.Controls.Add(m_menuHelpBtn)

        '-- 使用プリンタコンボボックス
        m_printerCombo = New RibbonDropDown(RBNCMB_PRINTERS)
        ' ItemCount and ItemLabel read whatever collection is stored here each time Office asks.
        ' The same list is indexed again in printerComboSelectionChanged.
        m_printerCombo.ItemCollection = m_connectInst.GaroPrinterList
        m_printerCombo.SelectionChanged = AddressOf printerComboSelectionChanged
        Me.Controls.Add(m_printerCombo)

        '-- 印刷ウィザード起動ボタン
        m_printWizBtn = New RibbonButton(RBNBTN_PRINTWIZ)
        m_printWizBtn.Label = My.Resources.Resource.RCSTR_RBN_BtnName_PrintWiz & ChrW(13)
        m_printWizBtn.SuperTip = My.Resources.Resource.RCSTR_TB_PrintButtonTip
        m_printWizBtn.Clicked = AddressOf printWizBtnClicked
        ' SetImage calls MakeTransparent on the bitmap it is given, so it needs a non-Nothing
        ' image, and the magenta pixels of that bitmap object become transparent.
        m_printWizBtn.SetImage(My.Resources.Resource.Tb_Btn_Print_big_e)
        Me.Controls.Add(m_printWizBtn)

        '-- バナー印刷ウィザード起動ボタン
        m_bannerWizBtn = New RibbonButton(RBNBTN_BANNERWIZ)
        m_bannerWizBtn.Label = My.Resources.Resource.RCSTR_TB_BtnName_BannerWiz & ChrW(13)
        m_bannerWizBtn.SuperTip = My.Resources.Resource.RCSTR_TB_BunnerPrintButtonTip
        m_bannerWizBtn.Clicked = AddressOf bannerWizBtnClicked
        m_bannerWizBtn.SetImage(My.Resources.Resource.tb_btn_wizard_big_e)
        ' For the Excel application type, GetVisible answers False for this id, so the banner
        ' wizard button is not shown.
        If m_commonInst.AppliType = APPLI_TYPE.APPLI_EXCEL Then
            m_bannerWizBtn.Visible = False
        End If
        Me.Controls.Add(m_bannerWizBtn)

    End Sub

    '========================================================================================
    ' PrintPlugInタブを開いた時の処理
    '========================================================================================
    Public Sub OpenPlugInRibbon()

        ' The Finally block restores the idle cursor even when the check below throws, and the
        ' busy cursor covers the enumeration and cleanup.
        Try
            m_commonInst.SetCursorBusy()

            ' On a failed check the three main controls are disabled, and each of them triggers
            ' InvalidateControl. The exception then leaves this method with no Catch here, so
            ' printer listing and cleanup are skipped and the caller must handle it.
            If Not m_commonInst.CheckPlugInExecute Then
                ' 内部プログラムのレジストリや、DLLが消されている場合を考慮
                DoCtrlDisable()

                Throw New ExceptionDmyPrinterNotFound
            End If

            '-- プリンタ列挙(初回実行時のみ処理実行)
            m_connectInst.ListingPrinter_Boot()

            '-- 未使用のバナーウィザードユーザ定義ページ定義を全て解放
            m_commonInst.CleanupUDPs()

        Finally
            m_commonInst.SetCursorIdle()
        End Try
    End Sub

#Region "イベント処理"
    Private Sub menuEnvironmentalSettingBtnClicked()
        ' This is called on the ConnectMain type rather than on m_connectInst, with a new
        ' DlgParent each time.
        ConnectMain.ShowEnvironmentalSetting(New DlgParent)
    End Sub

    Private Sub menuVersionBtnClicked()
        ConnectMain.ShowVersionInfo(New DlgParent)
    End Sub

    Private Sub menuHelpBtnClicked()
        m_connectInst.ShowHelp()
    End Sub

    ''' <summary>
    ''' Runs from RibbonDropDown.OnAction after the drop-down has already stored newIndex as its own
    ''' selected index.
    ''' </summary>
    Private Sub printerComboSelectionChanged(ByVal newIndex As Integer)
        Try
            ' The index is stored first and the item is then read back through it. For example,
            ' with the list (printer A, printer B, search item), index 2 matches the search label
            ' and re-enumerates, while index 0 makes printer A the target printer.
            m_connectInst.GaroPrinterSelectedIndex = newIndex

            '-- "プリンタを探す..."が選択された場合はプリンタを再列挙
            '-- それ以外のケースでプリンタ変更
            Dim selectedItem As String = m_connectInst.GaroPrinterList(m_connectInst.GaroPrinterSelectedIndex)
            If selectedItem = My.Resources.Resource.RCSTR_TB_CmbItem_SearchPrinter Then
                m_commonInst.SetCursorBusy()
                Try
                    m_connectInst.ListingPrinter()
                Finally
                    m_commonInst.SetCursorIdle()
                End Try
            Else
                m_commonInst.TargetPrinter = selectedItem
            End If

        Catch ex As ExceptionBase
            ex.ShowErrMsgBox()
        Catch ex As Exception
            Dim exNew As ExceptionCriticalError = New ExceptionCriticalError(ex)
            exNew.ShowErrMsgBox()
        End Try


    End Sub

    Private Sub printWizBtnClicked()
        ' A new DlgParent is stored on the shared CommonBase before the wizard starts, so it is in
        ' place when the wizard runs.
        m_commonInst.DlgParent = New DlgParent
        m_connectInst.StartPrintWizard()
    End Sub

    Private Sub bannerWizBtnClicked()
        m_commonInst.DlgParent = New DlgParent
        m_connectInst.StartBannerWizard()
    End Sub

#End Region
    Public ReadOnly Property OfficeRibbonUI() As IRibbonUI
        Get
            Return Me.m_OfficeRibbonUI
        End Get
    End Property

    Private Property Controls() As RibbonControls
        Get
            Return Me.m_controls
        End Get
        Set(ByVal value As RibbonControls)
            Me.m_controls = value
        End Set
    End Property

#Region "Office Ribbon用コールバック"
    ''' <summary>
    ''' Answers Nothing for an unregistered id, a control with no image, or a failed conversion.
    ''' Otherwise the stored bitmap, already made transparent on magenta, is converted to an
    ''' IPictureDisp for Office.
    ''' </summary>
    Public Function GetImage(ByVal ctrlName As String) As IPictureDisp
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return Nothing

        Dim bmp As Bitmap = ctrlInst.BMPImage
        If bmp Is Nothing Then Return Nothing

        Dim image As IPictureDisp = CType(PictureCreator.IPictureDisp(bmp), IPictureDisp)
        If image Is Nothing Then Return Nothing

        Return image
    End Function

    ''' <summary>
    ''' An unregistered id gets an empty string.
    ''' </summary>
    Public Function GetLabel(ByVal ctrlName As String) As String
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return ""

        Return ctrlInst.Label
    End Function

    Public Function GetSuperTip(ByVal ctrlName As String) As String
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return ""

        Return ctrlInst.SuperTip
    End Function

    ''' <summary>
    ''' An id that is not in the dictionary is reported as disabled.
    ''' </summary>
    Public Function GetEnabled(ByVal ctrlName As String) As Boolean
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return False

        Return ctrlInst.Enabled
    End Function

    Public Sub SetEnabled(ByVal ctrlName As String, ByVal enabled As Boolean)
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return

        ctrlInst.Enabled = enabled
    End Sub

    ''' <summary>
    ''' An id that is not in the dictionary is reported as hidden.
    ''' </summary>
    Public Function GetVisible(ByVal ctrlName As String) As Boolean
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return False

        Return ctrlInst.Visible
    End Function

    Public Sub SetVisible(ByVal ctrlName As String, ByVal visible As Boolean)
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return

        ctrlInst.Visible = visible
    End Sub

    ''' <summary>
    ''' Only RibbonDropDown overrides ItemCount. Other control types give the base value 0, as does
    ''' an unknown id.
    ''' </summary>
    Public Function GetItemCount(ByVal ctrlName As String) As Integer
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return 0

        Return ctrlInst.ItemCount
    End Function

    ''' <summary>
    ''' For a drop-down, an index at or past the item count gives an empty string. Other control
    ''' types always give an empty string.
    ''' </summary>
    Public Function GetItemLabel(ByVal ctrlName As String, ByVal itemIndex As Integer) As String
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing Then
            Return ""
        Else
            Return ctrlInst.ItemLabel(itemIndex)
        End If
    End Function

    ''' <summary>
    ''' Non-drop-down controls and unknown ids give 0, the base SelectedIndex.
    ''' </summary>
    Public Function GetItemSelectedIdx(ByVal ctrlName As String) As Integer
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return 0

        Return ctrlInst.SelectedIndex
    End Function

    ''' <summary>
    ''' On a drop-down, the setter also invalidates the control so that Office re-reads the
    ''' selection. On other control types the base setter ignores the value.
    ''' </summary>
    Public Sub SetItemSelectedIdx(ByVal ctrlName As String, ByVal SelectedIdx As Integer)
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return

        ctrlInst.SelectedIndex = SelectedIdx
    End Sub

    ''' <summary>
    ''' Button clicks arrive through this overload. The base OnAction does nothing, so an id whose
    ''' control has no override, or a button with no Clicked delegate, is ignored.
    ''' </summary>
    Public Sub OnAction(ByVal ctrlName As String)
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return

        ctrlInst.OnAction()
    End Sub

    ''' <summary>
    ''' Drop-down selections arrive here with the chosen item index. RibbonDropDown stores the index
    ''' and then raises SelectionChanged.
    ''' </summary>
    Public Sub OnAction(ByVal ctrlName As String, ByVal newIndex As Integer)
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return

        ctrlInst.OnAction(newIndex)
    End Sub

    ''' <summary>
    ''' Makes Office re-query every control on the ribbon, unlike InvalidateCtrl, which re-queries a
    ''' single id.
    ''' </summary>
    Public Sub Invalidate()
        Me.OfficeRibbonUI.Invalidate()
    End Sub

    Public Sub InvalidateCtrl(ByVal ctrlName As String)
        Dim ctrlInst As RibbonControl = Me.Controls.Item(ctrlName)
        If ctrlInst Is Nothing = True Then Return

        ctrlInst.InvalidateCtrl()
    End Sub
#End Region

    '========================================================================================
    ' 内部プログラムのレジストリや、DLLが消されている場合を考慮し
    ' コントロールを無効化する
    '========================================================================================
    Public Sub DoCtrlDisable()

        ' Each Enabled setter sends InvalidateControl for its id, so Office greys the control out
        ' without a full Invalidate. The tab, group and help menu items keep their state.
        m_printerCombo.Enabled = False
        m_printWizBtn.Enabled = False
        m_bannerWizBtn.Enabled = False

    End Sub
End Class

#Region "Ribbonごとの型定義"
<ComVisible(False)> _
Friend Class RibbonTab
    Inherits RibbonControl

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
End Class

<ComVisible(False)> _
Friend Class RibbonButton
    Inherits RibbonControl

    ''' <summary>
    ''' A public delegate field. While it is Nothing, a click on the button does nothing.
    ''' </summary>
    Public Clicked As ClickedEventHandler

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Sub OnAction()
        If Clicked IsNot Nothing Then
            Clicked.Invoke()
        End If
    End Sub

    Public Delegate Sub ClickedEventHandler()
End Class

<ComVisible(False)> _
Friend Class RibbonDropDown
    Inherits RibbonControl

    ''' <summary>
    ''' Holds the item list. It stays Nothing until ItemCollection is set, in which case ItemCount
    ''' gives 0.
    ''' </summary>
    Private m_itemCollection As System.Collections.Specialized.StringCollection
    ''' <summary>
    ''' Starts at 0, so the first item is reported as selected until something changes it.
    ''' </summary>
    Private m_selectedIdx As Integer

    Public SelectionChanged As SelectionChangedEventHandler

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    Public Property ItemCollection() As System.Collections.Specialized.StringCollection
        Get
            Return Me.m_itemCollection
        End Get
        Set(ByVal value As System.Collections.Specialized.StringCollection)
            Me.m_itemCollection = value
        End Set
    End Property

    Public Overrides ReadOnly Property ItemCount() As Integer
        Get
            If Me.ItemCollection Is Nothing Then Return 0

            Return Me.ItemCollection.Count
        End Get
    End Property

    Public Overrides Function ItemLabel(ByVal itemIndex As Integer) As String
        ' When ItemCollection is Nothing, ItemCount is 0, so every index of 0 or more gives an
        ' empty string. With 3 items, index 3 gives an empty string and index 2 gives the third
        ' item.
        If Me.ItemCount <= itemIndex Then Return ""

        Return (Me.ItemCollection.Item(itemIndex))
    End Function

    Public Overrides Property SelectedIndex() As Integer
        Get
            Return Me.m_selectedIdx
        End Get
        Set(ByVal value As Integer)
            ' Setting the index in code invalidates the control so that Office re-reads the
            ' selection through GetItemSelectedIdx.
            Me.m_selectedIdx = value
            Me.InvalidateCtrl()
        End Set
    End Property
    Public Overrides Sub OnAction(ByVal newIndex As Integer)
        ' The field is written directly, not through SelectedIndex, so no InvalidateControl is
        ' sent for a selection that Office itself reported.
        Me.m_selectedIdx = newIndex
        If SelectionChanged IsNot Nothing Then
            SelectionChanged.Invoke(newIndex)
        End If
    End Sub

    Public Delegate Sub SelectionChangedEventHandler(ByVal newIndex As Integer)
End Class

<ComVisible(False)> _
Friend Class RibbonGroup
    Inherits RibbonControl

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
End Class

<ComVisible(False)> _
Friend Class RibbonMenu
    Inherits RibbonControl

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
End Class

<ComVisible(False)> _
Friend MustInherit Class RibbonControl
    ''' <summary>
    ''' Set by RibbonControls.Add. While it is Nothing, InvalidateCtrl does nothing, so property
    ''' changes made before registration are not sent to Office.
    ''' </summary>
    Private m_parent As iPFRbnController

    Private m_name As String
    Private m_enabled As Boolean
    Private m_visible As Boolean
    Private m_label As String
    Private m_superTip As String
    Private m_bmpImage As Bitmap

    ''' <summary>
    ''' New controls start enabled and visible, with an empty label and tip and no image.
    ''' </summary>
    Public Sub New(ByVal name As String)
        Me.m_name = name
        Me.m_enabled = True
        Me.m_visible = True
        Me.m_label = ""
        Me.m_superTip = ""
    End Sub

    '===========================================================
    '
    ' プロパティ
    '
    '===========================================================
    Public Property Parent() As iPFRbnController
        Get
            Return Me.m_parent
        End Get
        Set(ByVal value As iPFRbnController)
            Me.m_parent = value
        End Set
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return Me.m_name
        End Get
    End Property

    Public Property Enabled() As Boolean
        Get
            Return Me.m_enabled
        End Get
        Set(ByVal value As Boolean)
            Me.m_enabled = value
            Me.InvalidateCtrl()
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return Me.m_visible
        End Get
        Set(ByVal value As Boolean)
            Me.m_visible = value
            Me.InvalidateCtrl()
        End Set
    End Property

    Public Property Label() As String
        Get
            Return Me.m_label
        End Get
        Set(ByVal value As String)
            Me.m_label = value
            Me.InvalidateCtrl()
        End Set
    End Property

    Public Property SuperTip() As String
        Get
            Return Me.m_superTip
        End Get
        Set(ByVal value As String)
            Me.m_superTip = value
            Me.InvalidateCtrl()
        End Set
    End Property

    Public Property BMPImage() As Bitmap
        Get
            Return Me.m_bmpImage
        End Get
        Private Set(ByVal value As Bitmap)
            ' Changes the caller's bitmap in place, so every magenta pixel becomes transparent
            ' before the bitmap is stored.
            value.MakeTransparent(Color.Magenta)
            Me.m_bmpImage = value
        End Set
    End Property

    Public Sub SetImage(ByVal image As Bitmap)
        Me.BMPImage = image
    End Sub

    ''' <summary>
    ''' The base implementation always reads 0 and ignores writes. Only RibbonDropDown keeps a
    ''' selection.
    ''' </summary>
    Public Overridable Property SelectedIndex() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' The base implementation reports no items. Only RibbonDropDown overrides it.
    ''' </summary>
    Public Overridable ReadOnly Property ItemCount() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overridable Function ItemLabel(ByVal itemIndex As Integer) As String
        Return ""
    End Function


    '===========================================================
    '
    ' その他
    '
    '===========================================================

    Public Sub InvalidateCtrl()
        ' Controls not yet added to RibbonControls have no parent, so the notification is skipped.
        If Me.Parent Is Nothing = True Then Return

        ' Office calls the getters for this id again. The name must match the id in the
        ' RibbonCustomUI entry of My/Resources/Resource.resx.
        Me.Parent.OfficeRibbonUI.InvalidateControl(Me.Name)
    End Sub
    ''' <summary>
    ''' The base implementation does nothing. Only RibbonButton overrides it to invoke Clicked.
    ''' </summary>
    Public Overridable Sub OnAction()

    End Sub
    ''' <summary>
    ''' The base implementation does nothing. Only RibbonDropDown overrides it to record the index
    ''' and raise SelectionChanged.
    ''' </summary>
    Public Overridable Sub OnAction(ByVal index As Integer)

    End Sub
End Class

''' <summary>
''' A dictionary keyed by control id that also links each added control back to the controller
''' through its Parent.
''' </summary>
<ComVisible(False)> _
Friend Class RibbonControls
    Inherits Dictionary(Of String, RibbonControl)

    ''' <summary>
    ''' The controller that each added control receives as its Parent.
    ''' </summary>
    Private m_parent As iPFRbnController

    Public Sub New(ByVal parent As iPFRbnController)
        Me.m_parent = parent
    End Sub

    ''' <summary>
    ''' The key is the control's own Name, so the id used for lookup matches the id that
    ''' InvalidateCtrl sends to Office.
    ''' </summary>
    Public Overloads Sub Add(ByVal ctrlInstance As RibbonControl)
        Me.Add(ctrlInstance.Name, ctrlInstance)
    End Sub

    Public Overloads Sub Add(ByVal name As String, ByVal ctrlInstance As RibbonControl)
        ' Dictionary.Add throws on a duplicate key before Parent is set, so a second control with
        ' the same id is neither stored nor linked.
        MyBase.Add(name, ctrlInstance)
        ctrlInstance.Parent = Me.m_parent
    End Sub

    ''' <summary>
    ''' A name that is not registered gives Nothing, which the ribbon callbacks answer with their
    ''' neutral values.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal name As String) As RibbonControl
        Get
            Dim ctrlInstance As RibbonControl = Nothing
            Me.TryGetValue(name, ctrlInstance)
            Return ctrlInstance
        End Get
    End Property
End Class
#End Region
