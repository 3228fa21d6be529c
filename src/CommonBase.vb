' Wraps one Office host application and its print-driver settings as an abstract base.
' CreateCommon picks the CommonWord, CommonPowerPoint or CommonExcel subclass from the host's Name
' and keeps it as the single shared Instance. The live SDKPrintSettings in SDKSetting is shadowed
' by two copies: m_PrintSettingsSrc, taken in PrintSettingStart and copied back when
' PrintSettingEnd is cancelled, and m_PrintSettingsBK, taken by BackupPrintSettings and copied
' back by RestorePrintSettings. Named presets, per-printer roll width and media type, toolbar
' position and the last printer choice persist in the per-user registry. Printing runs through
' PreparePrintOut's overridable hooks, then RunPrint.
Imports LPSDKControllerLib
Imports System.Drawing


<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Friend MustInherit Class CommonBase
    Implements IDisposable

    '/////////////////////////////////////////////////////////////////////////////
    '
    '  INSTANCE ###
    '  

    Protected m_PrintSettingsBK As SDKPrintSettings
    ''' <summary>
    ''' Snapshot taken in PrintSettingStart and restored by PrintSettingEnd(True); ChkRegRollWidth
    ''' and ChkRegMediaType also write into it, so a cancel keeps the values they fetched from the
    ''' SDK.
    ''' </summary>
    Protected m_PrintSettingsSrc As SDKPrintSettings

    ''' <summary>
    ''' Holds rsList, the in-memory preset list that LoadRegistSetting fills, the Add/Delete/Set
    ''' methods edit, and SaveRegistSetting writes back.
    ''' </summary>
    Public m_RegistSettings As RegistSettings
    ''' <summary>
    ''' Cap on stored presets: AddRegistSetting refuses a new one at this count, IsRegSetMax reports
    ''' it, and LoadRegistSetting reads at most this many registry values (indexes 0 to 19).
    ''' </summary>
    Public Const REGSET_MAX As Integer = 20
    ''' <summary>
    ''' Friendly name compared by IsPluginAddPrinterName.
    ''' </summary>
    Private Const PLUGINADD_PRNDRV_NAME As String = "Selnevel imagePROGRAF PrintPlugIn"

    ''' <summary>
    ''' The one shared instance: set by CreateCommon, returned by Instance, and cleared to Nothing
    ''' by Dispose.
    ''' </summary>
    Private Shared m_instance As CommonBase
    ''' <summary>
    ''' Chooses the subclass by the exact string in theApp.Name, read late-bound, then sets LangName
    ''' on the new instance.
    ''' </summary>
    Public Shared Function CreateCommon(ByVal theApp As Object,
                                        ByVal langName As String,
                                        ByVal useInch As Boolean) As CommonBase

        Try
            Dim appName As String = theApp.Name
            Select Case appName
                Case "Microsoft Word"
                    m_instance = New CommonWord(theApp, useInch)
                Case "Microsoft PowerPoint"
                    m_instance = New CommonPowerPoint(theApp, useInch)
                Case "Microsoft Excel"
                    m_instance = New CommonExcel(theApp, useInch)
            End Select
            ' Reached with no instance when the name matches none of the three cases and no
            ' earlier instance exists.
            If (m_instance Is Nothing) Then
                Throw New ExceptionCriticalError
            End If
            m_instance.LangName = langName
            Return m_instance

        Catch ex As ExceptionBase
            Throw ex

        Catch ex As System.IO.FileNotFoundException
            Throw New ExceptionSoftwareBroken(ex)

        Catch ex As Exception
            Throw New ExceptionCriticalError(ex)

        End Try

    End Function
    ''' <summary>
    ''' Nothing until CreateCommon has succeeded and again after Dispose.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As CommonBase
        Get
            Return (m_instance)
        End Get
    End Property

    Public Property UISettings() As PlugInUISettings
        Get
            Return m_UISettings
        End Get
        Private Set(ByVal value As PlugInUISettings)
            m_UISettings = value
        End Set
    End Property
    Private m_UISettings As PlugInUISettings

    ''' <summary>
    ''' Builds the dialog parent before both wait dialogs, which are created with it as owner. Only
    ''' the Excel host gets a real finishing wait dialog; the others get PleaseWaitDlgNop. The three
    ''' SDKPrintSettings objects are created before UISettings because PlugInUISettings is built
    ''' from SDKSetting.
    ''' </summary>
    Protected Sub New(ByVal useInch As Boolean)
        Me.DlgParent = New DlgParent
        Me.m_waitDlg = New PleaseWaitDlg(Me.DlgParent)
        If (Me.AppliType = APPLI_TYPE.APPLI_EXCEL) Then
            Me.m_finWaitDlg = New PleaseWaitDlg(Me.DlgParent)
        Else
            Me.m_finWaitDlg = New PleaseWaitDlgNop(Me.DlgParent)
        End If
        Try
            ' The backup and snapshot objects are created with a False second argument, unlike
            ' SDKSetting, and are used only as copy targets via CopyTo.
            Me.m_PrintSettingsBK = New SDKPrintSettings(Me, False)
            Me.m_PrintSettingsSrc = New SDKPrintSettings(Me, False)
            Me.SDKSetting = New SDKPrintSettings(Me)
        Catch ex As ExceptionBase
            Throw ex

        Catch ex As Exception
            Throw New ExceptionCriticalError(ex)

        End Try
        ' UISettings is bound to SDKSetting here, so SDKSetting must not be replaced afterwards
        ' except in Dispose.
        UISettings = New PlugInUISettings(SDKSetting)

        Me.m_appVersion = 0
        ' Capacity REGSET_MAX, which matches the preset cap, so the list never needs to grow.
        Me.m_RegistSettings.rsList = New List(Of RegistSetting)(REGSET_MAX)

        UseInchUnit = useInch

    End Sub

    Public Property LangName() As String


    ''' <summary>
    ''' CreateSubKey first so the key exists before SetValue writes the friendly name under the
    ''' subclass's value name.
    ''' </summary>
    Public Sub SetRegLastSelection(ByVal friendlyName As String)
        My.Computer.Registry.CurrentUser.CreateSubKey(REGSTR_PATH)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" + REGSTR_PATH, RegPrinterLastSelValueName, friendlyName, Microsoft.Win32.RegistryValueKind.String)
    End Sub

    Public Property ToolBarController() As iPFToolbarController

    Protected m_appVersion As Decimal
    ''' <summary>
    ''' Turns a version string into major plus minor as a decimal, ignoring any parts after the
    ''' second. "14.0" gives 14 + 0.0 = 14 and "12.5.1" gives 12 + 0.5 = 12.5. The minor part is
    ''' read as a fraction, so "14.1" and "14.10" both give 14.1. A string with no '.' or ','
    ''' returns 0.
    ''' </summary>
    Protected Shared Function VersionStrToDec(ByVal verStr As String) As Decimal
        Dim delimiter As Char() = New Char(1) {}
        delimiter(0) = Char.Parse(".")
        delimiter(1) = Char.Parse(",")

        Dim ret As Decimal = 0
        Dim verStrSplitted As String() = verStr.Split(delimiter)
        If (verStrSplitted.Length >= 2) Then
            ret = Decimal.Parse(verStrSplitted(0))
            ' The current culture's decimal separator is used because Decimal.Parse here also uses
            ' the current culture; a literal "." would fail to parse where the separator is ",".
            ret += Decimal.Parse("0" + Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator + verStrSplitted(1))
        End If
        Return ret
    End Function

    Public Property WizardDlgCur() As Windows.Forms.Form

    ''' <summary>
    ''' Setting a new parent disposes the previous one first, so each DlgParent is owned by this
    ''' object. Dispose uses this path by assigning Nothing.
    ''' </summary>
    Public Property DlgParent() As DlgParent
        Get
            Return Me.m_dlgParent
        End Get

        Set(ByVal Value As DlgParent)
            If (Me.m_dlgParent IsNot Nothing) Then
                Me.m_dlgParent.Dispose()
            End If
            Me.m_dlgParent = Value
        End Set

    End Property
    Public ReadOnly Property WaitDlg() As PleaseWaitDlg
        Get
            Return (Me.m_waitDlg)
        End Get
    End Property

    Public ReadOnly Property FinWaitDlg() As PleaseWaitDlg
        Get
            Return (Me.m_finWaitDlg)
        End Get
    End Property

    Protected Const REGSTR_PATH As String = "Software\Selnevel\iPF PrintPlug-In"
    ''' <summary>
    ''' Registry.GetValue returns the "" default when the value is absent and Nothing when the key
    ''' itself is missing; both cases come back as "".
    ''' </summary>
    Public Function GetRegLastSelection() As String
        Dim lastSelection As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + REGSTR_PATH, _
                                                                    RegPrinterLastSelValueName, _
                                                                    "")
        If (lastSelection Is Nothing) Then
            Return ""
        Else
            Return CStr(lastSelection)
        End If
    End Function

    ''' <summary>
    ''' PrintOutRange, FromPage and ToPage read and write the fields of m_Range in place.
    ''' </summary>
    Public Property PrintOutRange() As RANGE
        Get
            Return Me.m_Range.range
        End Get
        Set(ByVal value As RANGE)
            Me.m_Range.range = value
        End Set
    End Property
    Public Property FromPage() As Integer
        Get
            Return Me.m_Range.iFrom
        End Get
        Set(ByVal value As Integer)
            Me.m_Range.iFrom = value
        End Set
    End Property
    Public Property ToPage() As Integer
        Get
            Return Me.m_Range.iTo
        End Get
        Set(ByVal value As Integer)
            Me.m_Range.iTo = value
        End Set
    End Property

    Protected m_Range As PrintRange
    ''' <summary>
    ''' When the printer name changes, the stored roll width and media type for the new printer are
    ''' loaded into SDKSetting and the UI settings are reset. VB string comparison treats Nothing as
    ''' "", so an initial assignment of "" does not trigger this.
    ''' </summary>
    Public Property TargetPrinter() As String
        Get
            Return m_strTargetPrinter
        End Get
        Set(ByVal Value As String)
            If (Me.m_strTargetPrinter <> Value) Then
                SetRollWidthFromReg(Value)
                SetMediaTypeFromReg(Value)
                Me.UISettings.Reset()
            End If
            ' Assigned after the registry reads, which take the new name as a parameter rather
            ' than reading this field.
            m_strTargetPrinter = Value
        End Set
    End Property
    Private m_strTargetPrinter As String

    Public Property SDKSetting() As SDKPrintSettings
        Get
            Return m_PrintSettings
        End Get
        Private Set(ByVal Value As SDKPrintSettings)
            m_PrintSettings = Value
        End Set
    End Property
    Private m_PrintSettings As SDKPrintSettings

    Public Overridable ReadOnly Property IsCommandBarConstructable() As Boolean
        Get
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' A square-ish minimum built from the driver's minimum user paper size. The width is the
    ''' larger of the two driver dimensions and the height is that plus 100, so a 254 x 100 minimum
    ''' gives 254 x 354. The cached field is overwritten on every read.
    ''' </summary>
    Public ReadOnly Property ExcelMinSize() As Size
        Get
            If (SDKSetting.DrvUDPMinSize.Width < SDKSetting.DrvUDPMinSize.Height) Then
                m_ExcelMinSize.Width = SDKSetting.DrvUDPMinSize.Height
            Else
                m_ExcelMinSize.Width = SDKSetting.DrvUDPMinSize.Width
            End If
            m_ExcelMinSize.Height = m_ExcelMinSize.Width + 100

            Return (m_ExcelMinSize)
        End Get
    End Property

    ''' <summary>
    ''' Per-side maximum of the driver minimum and the application minimum, i.e. the smallest size
    ''' both accept.
    ''' </summary>
    Protected Overridable ReadOnly Property CurDrvAppInputPaperMinSize() As Size
        Get
            Dim width, height As Integer
            width = IIf((SDKSetting.DrvUDPMinSize.Width > AppPaperMinSize.Width), SDKSetting.DrvUDPMinSize.Width, AppPaperMinSize.Width)
            height = IIf((SDKSetting.DrvUDPMinSize.Height > AppPaperMinSize.Height), SDKSetting.DrvUDPMinSize.Height, AppPaperMinSize.Height)
            Return New Size(width, height)
        End Get
    End Property

    ''' <summary>
    ''' Per-side minimum of the driver maximum and the application maximum, i.e. the largest size
    ''' both accept.
    ''' </summary>
    Protected Overridable ReadOnly Property CurDrvAppInputPaperMaxSize() As Size
        Get
            Dim width, height As Integer
            width = IIf((SDKSetting.DrvUDPMaxSize.Width < AppPaperMaxSize.Width), SDKSetting.DrvUDPMaxSize.Width, AppPaperMaxSize.Width)
            height = IIf((SDKSetting.DrvUDPMaxSize.Height < AppPaperMaxSize.Height), SDKSetting.DrvUDPMaxSize.Height, AppPaperMaxSize.Height)
            Return New Size(width, height)
        End Get
    End Property

    ''' <summary>
    ''' Tallest allowed height over narrowest allowed width; a 18000 maximum height with a 1000
    ''' minimum width gives 18.
    ''' </summary>
    Public Overridable ReadOnly Property GetSrcPaperMaxAspectRatio() As Decimal
        Get
            Return (CurDrvAppInputPaperMaxSize.Height / CurDrvAppInputPaperMinSize.Width)
        End Get
    End Property

    ''' <summary>
    ''' Scales dstSize down, keeping the driver margin fixed, so that it fits the application
    ''' maximum. Each side's ratio is (appMax - margin) / (dst - margin), truncated to three
    ''' decimals. With appMax 5000 x 5000, margin 100 x 100 and dst 10000 x 8000, the ratios are
    ''' 0.494 and 0.620, and 0.494 is used. The new size is (9900 * 0.494, 7900 * 0.494), rounded to
    ''' 4891 x 3903, plus the margin: 4991 x 4003. A ratio of 1 or more returns dstSize unchanged.
    ''' </summary>
    Public Overridable Function CreateNewSrcPaperSize(ByRef dstSize As Size) As Size
        Dim dRateOfW As Double = Math.Truncate((AppPaperMaxSize.Width - SDKSetting.DrvMarginSize.Width) * 1000 / (dstSize.Width - SDKSetting.DrvMarginSize.Width)) / 1000
        Dim dRateOfH As Double = Math.Truncate((AppPaperMaxSize.Height - SDKSetting.DrvMarginSize.Height) * 1000 / (dstSize.Height - SDKSetting.DrvMarginSize.Height)) / 1000
        Dim dRate As Double = Math.Min(dRateOfW, dRateOfH)
        If (1 <= dRate) Then Return (dstSize)

        Dim newSize As Size = New Size _
                                ((dstSize.Width - SDKSetting.DrvMarginSize.Width) * dRate, _
                                (dstSize.Height - SDKSetting.DrvMarginSize.Height) * dRate)
        newSize.Width += SDKSetting.DrvMarginSize.Width
        newSize.Height += SDKSetting.DrvMarginSize.Height

        Return (newSize)
    End Function

    Public Sub AddPaperSize _
                            (ByVal name As String, _
                             ByRef paperSize As Size)

        ' A failed registration with the driver throws instead of returning a status.
        If (Not (SDKSetting.AddPaperSize(name, paperSize))) Then
            Throw New ExceptionCriticalError
        End If

        DoEvents()

    End Sub
    ''' <summary>
    ''' A 0 x 0 size means "do not register". The destination, source and dummy forms are registered
    ''' in that order. The dummy form always uses srcPaperSize, even when only the destination was
    ''' given. The source paper ID is refreshed only after DoEvents and only when a source size was
    ''' registered; a failed refresh throws.
    ''' </summary>
    Public Sub AddPaperSizes _
                            (ByRef srcPaperSize As Size, _
                             ByRef dstPaperSize As Size)

        Dim zeroSize As Size = Nothing    ' 0x0

        If (zeroSize <> dstPaperSize) Then
            AddPaperSize(DstPaperSizeName, dstPaperSize)
        End If

        If (zeroSize <> srcPaperSize) Then
            AddPaperSize(SrcPaperSizeName, srcPaperSize)
        End If

        If ((zeroSize <> dstPaperSize) Or (zeroSize <> srcPaperSize)) Then
            AddPaperSize(DmyPaperSizeName, srcPaperSize)
        End If

        DoEvents()

        If ((zeroSize <> srcPaperSize) AndAlso _
            Not (SDKSetting.UpdateSrcPaperSizeID)) Then
            Throw New ExceptionCriticalError
        End If

    End Sub

    ''' <summary>
    ''' Resets the SDK settings before releasing user paper space.
    ''' </summary>
    Public Overridable Sub DeletePaperSizes()
        ResetSettings()
        UserPaparSpaceFree()
    End Sub

    ''' <summary>
    ''' Stores position, top, left, row index and visible as one comma-separated value; width and
    ''' height are accepted but not written. GetBarPos reads the fields back in the same order.
    ''' </summary>
    Public Sub SetBarPos _
        (ByVal pos As Office.MsoBarPosition, _
            ByVal top As Integer, _
            ByVal left As Integer, _
            ByVal width As Integer, _
            ByVal height As Integer, _
            ByVal rowIndex As Integer, _
            ByVal visible As Boolean)
        ' The position enum is written as its integer so GetBarPos can convert it back with CInt.
        Dim value As String = String.Format("{0},{1},{2},{3},{4}", CInt(pos), top, left, rowIndex, visible)
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Selnevel\iPF PrintPlug-In\TbPosition")

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\TbPosition", REGGI_POS, value)
    End Sub

    Public Overridable Function IsMultiPageLayoutInRange() As Boolean
        Return (False)
    End Function

    Public Overridable Sub FitScaleToWholePage()
    End Sub

    ''' <summary>
    ''' With no stored value the bar defaults to floating, visible, left 0 and row -1, and top keeps
    ''' whatever the caller passed in. A stored value must have the five fields SetBarPos writes, or
    ''' the parse throws.
    ''' </summary>
    Public Sub GetBarPos _
        (ByRef pos As Office.MsoBarPosition, _
            ByRef top As Integer, _
            ByRef left As Integer, _
            ByRef rowIndex As Integer, _
            ByRef visible As Boolean)
        Dim regVal As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\TbPosition", REGGI_POS, Nothing)
        If (regVal Is Nothing) Then
            pos = Office.MsoBarPosition.msoBarFloating
            visible = True
            left = 0
            rowIndex = -1
        Else
            Dim strs() As String = Split(regVal.ToString(), ",")
            pos = CInt(strs(0))
            top = Integer.Parse(strs(1))
            left = Integer.Parse(strs(2))
            rowIndex = Integer.Parse(strs(3))
            visible = Boolean.Parse(strs(4))
        End If
    End Sub


    Private Const REGGI_KEY As String = "HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Profile"
    ''' <summary>
    ''' Rewrites every preset value: all existing values whose names contain REGGI_REGSET are
    ''' removed, then one value per list entry is written as REGGI_REGSET plus its index. Entries
    ''' are renumbered from 0, so a deletion from the middle of the list leaves no gap for
    ''' LoadRegistSetting to stop at.
    ''' </summary>
    Public Sub SaveRegistSetting()
        ' The path after the first backslash is the part relative to HKEY_CURRENT_USER:
        ' "Software\Selnevel\iPF PrintPlug-In\Profile".
        Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(REGGI_KEY.Substring(REGGI_KEY.IndexOf("\"c) + 1))
        If (regKey Is Nothing) Then
            TraceOut("CommonBase.SaveRegistSetting() - sub key (Software\Selnevel\iPF PrintPlug-In\Profile) creation failed.")
            Return
        End If

        ' delete all REGSET_XX
        For Each strValueName As String In regKey.GetValueNames()
            If (strValueName.Contains(REGGI_REGSET)) Then
                regKey.DeleteValue(strValueName)
            End If
        Next

        For idx As Integer = 0 To m_RegistSettings.rsList.Count - 1
            ' 34 slots holding 17 pairs of an RSITEM number followed by its value, joined with
            ' backslashes. LoadRegistSetting reads the pairs by their RSITEM number, so the order
            ' of the pairs does not matter to it.
            Dim strs(33) As String
            strs(0) = CInt(RSITEM.name).ToString()
            strs(1) = m_RegistSettings.rsList.Item(idx).name
            strs(2) = CInt(RSITEM.fileName).ToString()
            strs(3) = m_RegistSettings.rsList.Item(idx).fileName
            strs(4) = CInt(RSITEM.driver).ToString()
            strs(5) = m_RegistSettings.rsList.Item(idx).driver
            strs(6) = CInt(RSITEM.addDate).ToString()
            ' The date is stored through ToBinary so that FromBinary restores the same DateTime
            ' value, including its kind.
            strs(7) = m_RegistSettings.rsList.Item(idx).addDate.ToBinary().ToString()
            strs(8) = CInt(RSITEM.uiRollWidth).ToString()
            strs(9) = m_RegistSettings.rsList.Item(idx).prnSets.PS_RollWidthMm10.ToString()
            strs(10) = CInt(RSITEM.bFullBleed).ToString()
            ' CInt(True) is -1 in VB, so booleans are stored as -1 or 0; CBool(-1) reads back as
            ' True.
            strs(11) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_FullBleed).ToString()
            strs(12) = CInt(RSITEM.bRotate90).ToString()
            strs(13) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_Rotate90).ToString()
            strs(14) = CInt(RSITEM.bRotate180).ToString()
            strs(15) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_Rotate180).ToString()
            strs(16) = CInt(RSITEM.uiMediaType).ToString()
            strs(17) = m_RegistSettings.rsList.Item(idx).prnSets.PS_MediaType.ToString()
            strs(18) = CInt(RSITEM.iInPaperWidth).ToString()
            strs(19) = m_RegistSettings.rsList.Item(idx).prnSets.PS_InPaperWidth.ToString()
            strs(20) = CInt(RSITEM.iInPaperHeight).ToString()
            strs(21) = m_RegistSettings.rsList.Item(idx).prnSets.PS_InPaperHeight.ToString()
            strs(22) = CInt(RSITEM.iOutPaperWidth).ToString()
            strs(23) = m_RegistSettings.rsList.Item(idx).prnSets.PS_OutPaperWidth.ToString()
            strs(24) = CInt(RSITEM.iOutPaperHeight).ToString()
            strs(25) = m_RegistSettings.rsList.Item(idx).prnSets.PS_OutPaperHeight.ToString()
            strs(26) = CInt(RSITEM.lmNup).ToString()
            strs(27) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_Nup).ToString()
            strs(28) = CInt(RSITEM.noNupOrder).ToString()
            strs(29) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_NupOrder).ToString()
            strs(30) = CInt(RSITEM.bDraftPrint).ToString()
            strs(31) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_DraftPrint).ToString()
            strs(32) = CInt(RSITEM.bSaturation).ToString()
            strs(33) = CInt(m_RegistSettings.rsList.Item(idx).prnSets.PS_Saturation).ToString()
            My.Computer.Registry.SetValue(REGGI_KEY, REGGI_REGSET + CStr(idx), String.Join("\", strs))
        Next
    End Sub

    ''' <summary>
    ''' Loads only into an empty list, so calling it twice does not duplicate presets;
    ''' PrintSettingStart clears the list. Indexes are read from 0 upward and reading stops at the
    ''' first missing one.
    ''' </summary>
    Public Sub LoadRegistSetting()
        Dim idx As Integer
        If (m_RegistSettings.rsList.Count <> 0) Then
            Return
        End If
        Dim strs() As String

        For idx = 0 To REGSET_MAX - 1
            Dim regSet As New RegistSetting()
            regSet.prnSets = New SDKPrintSettings(Me, False)
            Dim regVal As Object = My.Computer.Registry.GetValue(REGGI_KEY, REGGI_REGSET + CStr(idx), Nothing)
            If (regVal Is Nothing) Then Exit For

            strs = Split(regVal.ToString(), "\")
            ' The loop variable is advanced inside the body as well, so each pass consumes one
            ' number/value pair. A pair whose number matches no case is skipped.
            For strIdx = 0 To strs.Length - 1
                Dim item As RSITEM = CType(Integer.Parse(strs(strIdx)), RSITEM)
                strIdx += 1
                Select Case item
                    Case RSITEM.name
                        regSet.name = strs(strIdx)
                    Case RSITEM.fileName
                        regSet.fileName = strs(strIdx)
                    Case RSITEM.driver
                        regSet.driver = strs(strIdx)
                    Case RSITEM.addDate
                        regSet.addDate = DateTime.FromBinary(Long.Parse(strs(strIdx)))
                    Case RSITEM.uiRollWidth
                        regSet.prnSets.PS_RollWidthMm10 = UInteger.Parse(strs(strIdx))
                    Case RSITEM.bFullBleed
                        regSet.prnSets.PS_FullBleed = CBool(Integer.Parse(strs(strIdx)))
                    Case RSITEM.bRotate90
                        regSet.prnSets.PS_Rotate90 = CBool(Integer.Parse(strs(strIdx)))
                    Case RSITEM.bRotate180
                        regSet.prnSets.PS_Rotate180 = CBool(Integer.Parse(strs(strIdx)))
                    Case RSITEM.uiMediaType
                        regSet.prnSets.PS_MediaType = UInteger.Parse(strs(strIdx))
                    Case RSITEM.iInPaperWidth
                        regSet.prnSets.PS_InPaperWidth = Integer.Parse(strs(strIdx))
                    Case RSITEM.iInPaperHeight
                        regSet.prnSets.PS_InPaperHeight = Integer.Parse(strs(strIdx))
                    Case RSITEM.iOutPaperWidth
                        regSet.prnSets.PS_OutPaperWidth = Integer.Parse(strs(strIdx))
                    Case RSITEM.iOutPaperHeight
                        regSet.prnSets.PS_OutPaperHeight = Integer.Parse(strs(strIdx))
                    Case RSITEM.lmNup
                        regSet.prnSets.PS_Nup = CType(Integer.Parse(strs(strIdx)), LAYOUTMODE)
                    Case RSITEM.noNupOrder
                        regSet.prnSets.PS_NupOrder = CType(Integer.Parse(strs(strIdx)), NUPORDER)
                    Case RSITEM.bDraftPrint
                        regSet.prnSets.PS_DraftPrint = CBool(Integer.Parse(strs(strIdx)))
                    Case RSITEM.bSaturation
                        regSet.prnSets.PS_Saturation = CBool(Integer.Parse(strs(strIdx)))
                End Select
            Next
            m_RegistSettings.rsList.Add(regSet)
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index past the end; a negative index is not checked and reaches the
    ''' list indexer.
    ''' </summary>
    Public Function GetRegistSetting(ByVal idx As Integer) As RegistSetting
        If (Me.m_RegistSettings.rsList.Count <= idx) Then Return Nothing

        Return m_RegistSettings.rsList(idx)
    End Function

    ''' <summary>
    ''' Applies a stored preset to the live settings and returns it. The preset object in the list
    ''' is itself modified. First the overridable PPTSetupInPaperSize hook runs, which does nothing
    ''' here. If the preset's input size differs from the current one, its output size is zeroed.
    ''' Its input size is then replaced by the current document's, and Rotate90 is cleared for input
    ''' that is not taller than wide. For example, a 2100 x 2970 preset applied to a 2970 x 2100
    ''' document gets output 0 x 0, input 2970 x 2100 and Rotate90 False.
    ''' </summary>
    Public Function SetRegistSetting(ByVal idx As Integer) As RegistSetting
        If (Me.m_RegistSettings.rsList.Count <= idx) Then Return Nothing

        Dim presetSettings As SDKPrintSettings = m_RegistSettings.rsList(idx).prnSets
        PPTSetupInPaperSize(presetSettings.PS_FullBleed)
        If ((presetSettings.PS_InPaperWidth <> SDKSetting.PS_InPaperWidth) Or _
            (presetSettings.PS_InPaperHeight <> SDKSetting.PS_InPaperHeight)) Then
            presetSettings.PS_OutPaperWidth = 0
            presetSettings.PS_OutPaperHeight = 0
        End If
        presetSettings.PS_InPaperHeight = SDKSetting.PS_InPaperHeight
        presetSettings.PS_InPaperWidth = SDKSetting.PS_InPaperWidth

        If (presetSettings.PS_InPaperWidth >= presetSettings.PS_InPaperHeight) Then
            presetSettings.PS_Rotate90 = False
        End If

        ' Copied into SDKSetting before the UI is refreshed from SDKSetting, so the dialogs show
        ' the adjusted preset.
        presetSettings.CopyTo(SDKSetting)

        UISettings.SetUISettingFrom(SDKSetting)

        Return m_RegistSettings.rsList(idx)
    End Function

    ''' <summary>
    ''' Returns Nothing when REGSET_MAX presets already exist. Pending UI edits are committed to
    ''' SDKSetting first, so the snapshot includes them. Names are not checked for duplicates, and
    ''' nothing is written to the registry until SaveRegistSetting runs.
    ''' </summary>
    Public Function AddRegistSetting(ByVal name As String) As RegistSetting
        If (Me.m_RegistSettings.rsList.Count = REGSET_MAX) Then Return Nothing

        UISettings.SetPrintSettingFromTransaction()

        Dim regSet As New RegistSetting()
        regSet.prnSets = New SDKPrintSettings(Me, False)
        SDKSetting.CopyTo(regSet.prnSets)

        regSet.addDate = My.Computer.Clock.LocalTime
        regSet.name = name
        regSet.fileName = AppActiveFileName
        ' Records the driver name for the current TargetPrinter rather than its friendly name.
        regSet.driver = SDKSetting.FriendlyNameToDriverName(TargetPrinter)

        m_RegistSettings.rsList.Add(regSet)

        Return regSet
    End Function

    ''' <summary>
    ''' Removes the first preset with this exact name. It returns False only for an empty list and
    ''' True otherwise, whether or not a match was found.
    ''' </summary>
    Public Function DeleteRegistSetting(ByVal name As String) As Boolean
        If (Me.m_RegistSettings.rsList.Count = 0) Then Return False

        For Each regSet In m_RegistSettings.rsList
            If (regSet.name = name) Then
                ' Exit For follows the Remove at once, so the enumerator is never advanced over
                ' the changed list.
                Me.m_RegistSettings.rsList.Remove(regSet)
                Exit For
            End If
        Next

        Return True
    End Function
    Public Function GetRegSetCount() As Integer
        Return m_RegistSettings.rsList.Count
    End Function
    Public Function IsRegSetMax() As Boolean
        ' Uses >= so a list at the cap also counts as full.
        Return m_RegistSettings.rsList.Count >= REGSET_MAX
    End Function


    Public Sub UserPaparSpaceAllocate()
        SDKSetting.UserPaparSpaceAllocate()
    End Sub
    Public Sub UserPaparSpaceFree()
        SDKSetting.UserPaparSpaceFree()
    End Sub

    ''' <summary>
    ''' Runs the subclass hooks around driver setup. SetAppli is called on both paths, so whatever
    ''' SetAppliPre changed in the application is undone even when SetDriver fails. A failure shows
    ''' the critical-error box here and returns False instead of throwing.
    ''' </summary>
    Public Function PreparePrintOut _
                        (ByVal printMethod As PRINTMETHOD, _
                         ByVal isNoEdge As Boolean) As Boolean

        SetAppliPre()
        If (Not (SetDriver(printMethod, isNoEdge))) Then
            SetAppli()
            Dim criticalErr As New ExceptionCriticalError
            criticalErr.ShowErrMsgBox()
            Return (False)
        End If
        SetAppli()
        DoEvents()

        Return (True)

    End Function
    Protected Overridable Sub SetAppliPre()
    End Sub
    ''' <summary>
    ''' The base ignores printMethod and passes only the no-edge flag to the SDK.
    ''' </summary>
    Protected Overridable Function SetDriver _
                                      (ByVal printMethod As PRINTMETHOD, _
                                       ByVal isNoEdge As Boolean) As Boolean

        Return (SDKSetting.SetDriverBase(isNoEdge))
    End Function
    Protected Overridable Sub SetAppli()
    End Sub

    ''' <summary>
    ''' Window-enumeration callback: returning False stops the enumeration. When it reaches a
    ''' visible window whose owning process reports the product name the code compares against, it
    ''' sends message 14 with a timeout of MAX_WAITTIME and stops. Any failure while inspecting the
    ''' process, such as access denied to MainModule, keeps the enumeration going.
    ''' </summary>
    Private Function SearchPreviewWindowProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim pid As Integer
        Try
            WIN32API.GetWindowThreadProcessId(hWnd, pid)
            Dim prs As Process = Process.GetProcessById(pid)
            If (Not (prs Is Nothing)) Then
                If (prs.MainModule.FileVersionInfo.ProductName = "Selnevel imagePROGRAF Preview") Then
                    If (WIN32API.IsWindowVisible(hWnd)) Then
                        Dim ignoredResult As UInteger = 0
                        WIN32API.SendMessageTimeoutW(hWnd, 14, 0, 0, 0, Constants.App.MAX_WAITTIME, ignoredResult)
                        Return (False)
                    End If
                End If
            End If
            Return (True)
        Catch ex As Exception
            Return (True)
        End Try
    End Function

    ' abstract function of the print execution after PRN/UDP creation
    Public Overridable Sub RunPrint()
        ' The process list is taken once here and looked up again only while it is empty, so a
        ' preview started later is picked up.
        Dim plist As Process() = Process.GetProcessesByName(Constants.App.PREVIEW_PROCESSNAME)
        Dim timeLimit As New TimeCounter()
        Dim waitInterval As New TimeCounter()

        timeLimit.StartTimeCount(Constants.App.MAX_WAITTIME)
        waitInterval.StartTimeCount(Constants.App.MSG_RESPONSE_INTERVAL)
        Dim isPreviewPriority As Boolean = False
        SDKSetting.SDKObj.IsPriorityPcomPrev(isPreviewPriority)

        ' The loop runs only while the SDK reports no priority for the preview, and
        ' isPreviewPriority is not changed inside it. Exit While is the only way out: a preview
        ' process has exited or become input-idle, or three minutes have passed.
        While (True = Not (isPreviewPriority))
            If (plist.Length = 0) Then plist = Process.GetProcessesByName(Constants.App.PREVIEW_PROCESSNAME)
            ' WaitForInputIdle blocks for up to 100 ms per process on each pass. Win32 and
            ' invalid-operation exceptions are swallowed, so one process that cannot be queried
            ' does not end the wait.
            For Each prs In plist
                Try
                    If ((prs.HasExited = True) OrElse (prs.WaitForInputIdle(100) = True)) Then
                        Exit While
                    End If
                Catch ex1 As System.ComponentModel.Win32Exception
                    TraceOut($"CommonBase.RunPrint() - HasExited Win32Exception")
                Catch ex2 As InvalidOperationException
                End Try
            Next
            If (timeLimit.IsTimeOver()) Then Exit While
            ' Pumps the message queue every MSG_RESPONSE_INTERVAL so the UI stays responsive
            ' during the wait, then restarts that interval timer.
            If (waitInterval.IsTimeOver()) Then
                DoEvents()
                waitInterval.StartTimeCount(Constants.App.MSG_RESPONSE_INTERVAL)
            End If
            Threading.Thread.Sleep(Constants.App.ONCE_WAITTIME)
        End While
        ' KeepValue is set after the message, once the wait is over.
        WaitDlg.Message = My.Resources.Resource.RCSTR_Wait_PrintWiz
        WaitDlg.KeepValue = True
    End Sub

    Public Overridable Function ResetSettings() As Boolean
        Return (SDKSetting.ResetSettings())
    End Function

    ''' <summary>
    ''' Looks for another running Word, Excel or PowerPoint process, matched by the PROCNAME
    ''' constants of the subclasses and excluding this process. Only processes with the same WOW64
    ''' status as this one count. On any exception it returns True, the answer that stops
    ''' CleanupUDPs from freeing anything.
    ''' </summary>
    Public Shared Function IsOfficeProcessAlive() As Boolean
        Try
            Dim prs As Process = Process.GetCurrentProcess()
            Dim allPrss As Process() = Process.GetProcesses()
            Dim isMine As Boolean = OSEnv.IsWow64Cur()
            For Each tgt As Process In allPrss
                If (prs.Id = tgt.Id) Then
                    Continue For
                End If
                If ((tgt.ProcessName = CommonWord.PROCNAME) Or _
                    (tgt.ProcessName = CommonExcel.PROCNAME) Or _
                     (tgt.ProcessName = CommonPowerPoint.PROCNAME)) Then
                    If (isMine <> OSEnv.IsWow64Proc(tgt.Handle)) Then
                        Continue For
                    End If
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            TraceOut("CommonBase.IsOfficeProcessAlive() - EXCEPTION")
            TraceOut("    " + ex.GetType().ToString())
            TraceOut("    " + ex.Message)
        End Try
        Return True
    End Function

    ' Cleanup UDPs that may have remained (due to software crash, etc...)
    Public Sub CleanupUDPs()
        ' User paper space is freed only when no other matching host process is running, so sizes
        ' another instance may still use are left alone.
        If (IsOfficeProcessAlive()) Then Return

        SDKSetting.UserPaparSpaceFree()
    End Sub

    ''' <summary>
    ''' Raw registry value from the last SetRollWidthFromReg, or Nothing if absent; ChkRegRollWidth
    ''' tests it and overwrites it.
    ''' </summary>
    Private m_regRollWidth As Object
    ''' <summary>
    ''' Reads the per-printer initial roll width and, if present, applies it to SDKSetting; an
    ''' absent value leaves the current width. Returns False in every case.
    ''' </summary>
    Public Overridable Function SetRollWidthFromReg(ByVal target As String) As Boolean
        '  HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\
        '    Selnevel iPF6350\
        '      InitRollWidth

        m_regRollWidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\" + target, _
                                                       Constants.Reg.REGINIT_ROLLWIDTH, Nothing)
        If (Not (m_regRollWidth Is Nothing)) Then
            SDKSetting.PS_RollWidthMm10 = CType(m_regRollWidth, UInteger)
        End If
        Return (False)
    End Function
    ''' <summary>
    ''' Writes the current roll width as a DWORD under the TargetPrinter key. Returns False in every
    ''' case.
    ''' </summary>
    Public Overridable Function SetRollWidthToReg() As Boolean
        '  HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\
        '    Selnevel iPF6350\
        '      InitRollWidth

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\" + TargetPrinter, _
                                      Constants.Reg.REGINIT_ROLLWIDTH, _
                                      SDKSetting.PS_RollWidthMm10, _
                                      Microsoft.Win32.RegistryValueKind.DWord)
        Return (False)
    End Function
    ''' <summary>
    ''' Falls back to the SDK's roll width when no registry value was read, or when the current
    ''' width is not in the roll-width list for PS_RollWidthItemList(False). The fetched width is
    ''' then written to the cache and to the m_PrintSettingsSrc snapshot.
    ''' </summary>
    Private Function ChkRegRollWidth() As Boolean
        Dim noItem As Boolean = True
        If (m_regRollWidth Is Nothing) Then
            noItem = True
        Else
            For Each item In SDKSetting.PS_RollWidthItemList(False)
                If (item.uiRollWidth = SDKSetting.PS_RollWidthMm10) Then
                    noItem = False
                    Exit For
                End If
            Next
        End If

        If (noItem) Then
            SDKSetting.SDKObj.GetRollWidth(SDKSetting.PS_RollWidthMm10)
            m_regRollWidth = SDKSetting.PS_RollWidthMm10
            m_PrintSettingsSrc.PS_RollWidthMm10 = SDKSetting.PS_RollWidthMm10
        End If
    End Function

    ''' <summary>
    ''' Raw registry value from the last SetMediaTypeFromReg, or Nothing if absent; ChkRegMediaType
    ''' tests it and overwrites it.
    ''' </summary>
    Private m_regMediaType As Object
    ''' <summary>
    ''' Same pattern as SetRollWidthFromReg, for the media type ID. Returns False in every case.
    ''' </summary>
    Public Overridable Function SetMediaTypeFromReg(ByVal target As String) As Boolean
        '  HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\
        '    Selnevel iPF6350\
        '      InitMediaType

        m_regMediaType = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\" + target, _
                                                       Constants.Reg.REGINIT_MEDIATYPE, Nothing)
        If (Not (m_regMediaType Is Nothing)) Then
            SDKSetting.PS_MediaType = CType(m_regMediaType, UInteger)
        End If
        Return (False)
    End Function
    Public Overridable Function SetMediaTypeToReg() As Boolean
        '  HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\
        '    Selnevel iPF6350\
        '      InitMediaType

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Selnevel\iPF PrintPlug-In\Printers\" + TargetPrinter, _
                                      Constants.Reg.REGINIT_MEDIATYPE, _
                                      SDKSetting.PS_MediaType, _
                                      Microsoft.Win32.RegistryValueKind.DWord)
        Return (False)
    End Function
    ''' <summary>
    ''' Unlike the roll-width check, only a missing registry value triggers the fallback; the stored
    ''' ID is not checked against a list. If the SDK cannot report the current media type, the
    ''' method returns before changing anything.
    ''' </summary>
    Private Function ChkRegMediaType() As Boolean
        Dim noItem As Boolean = True
        If (m_regMediaType Is Nothing) Then
            noItem = True
        Else
            noItem = False
        End If

        If (noItem) Then
            Dim mediaInfo As MEDIATYPEEXINFO_COM
            mediaInfo.strName = ""
            If (Not SDKSetting.SDKObj.GetMediaTypeDetailInfoCur(mediaInfo)) Then
                Return (False)
            End If
            SDKSetting.PS_MediaType = mediaInfo.dwMediaID
            m_regMediaType = SDKSetting.PS_MediaType
            m_PrintSettingsSrc.PS_MediaType = SDKSetting.PS_MediaType
        End If
    End Function


    ''' <summary>
    ''' Clearing the preset list lets a later LoadRegistSetting reload from the registry. Full bleed
    ''' is switched off before the snapshot, so a cancel also restores it as off. StartPrintSetting
    ''' runs before the two checks because they query the SDK for the target printer.
    ''' </summary>
    Public Overridable Function PrintSettingStart() As Boolean
        m_RegistSettings.rsList.Clear()
        SDKSetting.PS_FullBleed = False
        SDKSetting.CopyTo(Me.m_PrintSettingsSrc)
        SDKSetting.StartPrintSetting(TargetPrinter)
        ChkRegRollWidth()
        ChkRegMediaType()
        Return True
    End Function

    ''' <summary>
    ''' Only a cancel changes anything; on OK the edited SDKSetting stays as it is.
    ''' </summary>
    Public Overridable Sub PrintSettingEnd(ByVal bCancel As Boolean)
        If (bCancel) Then
            Me.m_PrintSettingsSrc.CopyTo(SDKSetting)
        End If
    End Sub

    ''' <summary>
    ''' The SDK rewrites both sides of fitSize. The result is kept for
    ''' IsLastCalcInPaperSizeBelowMin. A failed calculation throws.
    ''' </summary>
    Public Function CalcRollFitSize _
                                (ByVal bNoMargin As Boolean, _
                                 Optional ByRef isTooLong As Boolean = False) As Size

        ' Starts from the current input paper size; the SDK also reads the roll width, the
        ' no-margin flag and UISettings.IsRollOver.
        Dim fitSize As Size = New Size()
        Dim isTooLn As Boolean = False

        fitSize.Width = SDKSetting.PS_InPaperWidth
        fitSize.Height = SDKSetting.PS_InPaperHeight

        ' Output Paper Size Adjust for Manual Settings
        If (Not (SDKSetting.SDKObj.CalcRollFitSize _
            (fitSize.Width, fitSize.Height, _
                SDKSetting.PS_RollWidthMm10, bNoMargin, UISettings.IsRollOver, isTooLn))) Then
            Throw (New ExceptionCriticalError)
        End If
        m_lastCalcInPaperSize = fitSize
        isTooLong = isTooLn
        Return (fitSize)
    End Function

    ''' <summary>
    ''' Parses the control's Text rather than its Value, because typed text that is not a number is
    ''' not reflected in Value. On failure it warns, moves focus to the control, selects all its
    ''' text and returns False.
    ''' </summary>
    Public Shared Function CheckNumericUpDown _
                           (ByVal ctrlToCheck As Windows.Forms.NumericUpDown) _
                           As Boolean

        Dim retVal As Boolean = True

        Try
            Decimal.Parse(ctrlToCheck.Text)
        Catch ex As Exception
            MsgBox(My.Resources.Resource.ERR_InvalidValue, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
            ctrlToCheck.Select()
            ctrlToCheck.Select(0, ctrlToCheck.Text.Length)
            retVal = False
        End Try

        Return (retVal)

    End Function

    ''' <summary>
    ''' Exact, case-sensitive match against the installed printer names.
    ''' </summary>
    Public Shared Function CheckPrinterExist(ByVal friendlyName As String) As Boolean
        For Each prnName As System.String In Printing.PrinterSettings.InstalledPrinters
            If prnName = friendlyName Then
                Return True
            End If
        Next
        Return False
    End Function

    Protected MustOverride ReadOnly Property RegPrinterLastSelValueName() As String

    ' アプリケーションの種類
    Public MustOverride ReadOnly Property AppliType() As APPLI_TYPE

    ' コマンドバーを取得
    Public MustOverride ReadOnly Property CommandBars() As Office.CommandBars

    ' 使用プリンタ取得
    Public MustOverride Property ActivePrinter() As String

    Public MustOverride ReadOnly Property MenuBarName() As String

    Public MustOverride ReadOnly Property AppPaperMinSize() As Drawing.Size

    Public MustOverride ReadOnly Property AppPaperMaxSize() As Drawing.Size

    Public MustOverride ReadOnly Property AppActiveFileName() As String

    Public MustOverride Property SrcPaperSize _
                                       (Optional ByVal _orientation As ORIENTATION = ORIENTATION.PORTRAIT) _
                                       As Drawing.Size


    Public MustOverride ReadOnly Property SrcPaperSizeName() As String

    Public MustOverride ReadOnly Property DstPaperSizeName() As String

    Public MustOverride ReadOnly Property DmyPaperSizeName() As String

    Public MustOverride Property Orientation() As ORIENTATION


    ''' <summary>
    ''' Drives Mm2Regional, Regional2Mm, RegionalUnit, RegionalUnitFmt and RegionalTruncPos; set
    ''' from the useInch argument in the constructor.
    ''' </summary>
    Public Property UseInchUnit() As Boolean
        Get
            Return m_useInchUnit
        End Get
        Set(ByVal value As Boolean)
            m_useInchUnit = value
        End Set
    End Property
    Private m_useInchUnit As Boolean

    ''' <summary>
    ''' The Decimal overload computes in Double and converts back, so results carry Double
    ''' precision: 25.4 mm gives 1 inch.
    ''' </summary>
    Public Shared Function Mm2Inch(ByVal mmValue As Decimal) As Decimal

        Return (Mm2Inch(CDbl(mmValue)))

    End Function
    Public Shared Function Mm2Inch(ByVal mmValue As Double) As Double

        Return (mmValue / 25.4)

    End Function
    Private Shared Function Inch2Mm(ByVal inchValue As Decimal) As Decimal

        Return (Inch2Mm(CDbl(inchValue)))

    End Function
    Private Shared Function Inch2Mm(ByVal inchValue As Double) As Double

        Return (inchValue * 25.4)

    End Function

    ''' <summary>
    ''' IIf evaluates both branches, so the inch conversion is always computed even in millimetre
    ''' mode; only the selected result is returned.
    ''' </summary>
    Public Function Mm2Regional(ByVal mmValue As Decimal) As Decimal

        Return (IIf(UseInchUnit, _
                    Mm2Inch(mmValue), _
                    mmValue))

    End Function
    Public Function Mm2Regional(ByVal mmValue As Double) As Double

        Return (IIf(UseInchUnit, _
                    Mm2Inch(mmValue), _
                    mmValue))

    End Function
    ''' <summary>
    ''' Inverse of Mm2Regional: in inch mode 2 becomes 50.8 mm, in millimetre mode the value passes
    ''' through.
    ''' </summary>
    Public Function Regional2Mm(ByVal regionalValue As Decimal) As Decimal

        Return (IIf(UseInchUnit, _
                    Inch2Mm(regionalValue), _
                    regionalValue))

    End Function

    Public ReadOnly Property RegionalUnit() As String

        Get
            Return (IIf(UseInchUnit, _
                        My.Resources.Resource.RCSTR_Unit_inch, _
                         My.Resources.Resource.RCSTR_Unit_mm))
        End Get

    End Property
    Public ReadOnly Property RegionalUnitFmt() As String

        Get
            Return (IIf(UseInchUnit, _
                            My.Resources.Resource.RCSTR_UnitFmt_inch, _
                            My.Resources.Resource.RCSTR_UnitFmt_mm))
        End Get
    End Property

    ' inch:100%, mm:10%
    Public ReadOnly Property RegionalTruncPos() As Integer

        Get
            Return (IIf(UseInchUnit, _
                            100, _
                            10))
        End Get

    End Property

    ' register the print settings before opening the wizard
    Public Sub BackupPrintSettings _
                        (ByVal isRecoverMode As Boolean)

        If Not isRecoverMode Then
            SDKSetting.CopyTo(Me.m_PrintSettingsBK)
            UISettings.Push()
        End If

    End Sub

    ' recover the print settings after the wizard is closed
    ' or retrieve the setting for "preset" print srvice
    Public Sub RestorePrintSettings _
                        (Optional ByVal isPresetPrintMode As Boolean = False)

        Me.m_PrintSettingsBK.CopyTo(SDKSetting)
        UISettings.Pop(isPresetPrintMode)

    End Sub

    Public Overridable Sub LockActiveDocument()
        Return
    End Sub
    Public Overridable Sub UnlockActiveDocument()
        Return
    End Sub

    ''' <summary>
    ''' True only for an exact match with PLUGINADD_PRNDRV_NAME.
    ''' </summary>
    Public Shared Function IsPluginAddPrinterName(ByRef FriendlyName As String) As Boolean
        If FriendlyName = PLUGINADD_PRNDRV_NAME Then
            Return True
        End If
        Return False
    End Function
    Public Overridable Function CheckPlugInExecute() As Boolean
        Return (True)
    End Function

    ''' <summary>
    ''' A Nothing name skips the existence check and goes straight to the SDK. An installed-printer
    ''' miss throws ExceptionSpecifiedPrinterNotFound, and a missing SDK file becomes
    ''' ExceptionSoftwareBroken.
    ''' </summary>
    Public Function IsRollPaperEnabled(ByVal friendlyName As String) As Boolean
        '  Check if printer exist
        Try
            If friendlyName IsNot Nothing AndAlso Not CommonBase.CheckPrinterExist(friendlyName) Then
                Throw New ExceptionSpecifiedPrinterNotFound
            End If
            If Not SDKSetting.SDKObj.IsRollPaperEnabled(friendlyName) Then Return False
        Catch ex As System.IO.FileNotFoundException
            Throw New ExceptionSoftwareBroken
        End Try
        Return (True)
    End Function

    ''' <summary>
    ''' Three gates in order: the SDK must accept the printer, a driver name must be found for it,
    ''' and the application version must not be below the driver's SupportVersion in HKLM, read in
    ''' the view matching this process's WOW64 state.
    ''' </summary>
    Public Function IsSupportedPrinter(ByVal friendlyName As String) As Boolean
        Try
            If Not SDKSetting.SDKObj.IsSupportedPrinter(friendlyName) Then Return False
        Catch ex As System.IO.FileNotFoundException
            Throw New ExceptionSoftwareBroken
        End Try
        Dim driverName = SDKSetting.FriendlyNameToDriverName(friendlyName)
        If "" = driverName Then
            Return (False)  ' Not a imagePROGRAF printer
        End If
        '  HKEY_LOCAL_MACHINE Registry
        '      \\SOFTWARE
        '          \\Selnevel
        '              \\GARO1
        '                  \\driverName
        '                      \\iPF PrintPlug-In\SupportVersion
        Dim regPath As String = $"SOFTWARE\Selnevel\GARO1\{driverName}\iPF PrintPlug-In"
        Dim SupportVersion As UInt64 = Win32Registry.GetValue(WIN32API.ROOTKEY.HKLM, _
                                                              regPath, _
                                                              "SupportVersion", _
                                                              OSEnv.IsWow64Cur())
        If (0 = SupportVersion) Then
            ' does not have the regestory. support all version.
            Return (True)
        End If

        ' Version encoded as major * 100 + minor, so 2.5 gives 205 and 3.20 gives 320. With
        ' SupportVersion 210, version 2.5 is rejected and 3.20 is accepted.
        Dim ipf_appVer As UInt64 = (My.Application.Info.Version.Major) * 100 + _
                                   (My.Application.Info.Version.Minor)
        If (ipf_appVer < SupportVersion) Then
            Return (False)  ' not supported printer
        End If

        Return (True)

    End Function

    Public Overridable ReadOnly Property IsExcelSmallData() As Boolean
        Get
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Runs CommonPre, the phase for the given mode, then CommonPost. An unknown mode runs only the
    ''' common steps. Any exception, including one from an empty roll-width list in the full-bleed
    ''' phase, is turned into a False return.
    ''' </summary>
    Public Function OnPrintWizLayoutPhase _
                        (ByVal mode As PW_STATE, _
                         ByVal isRecoverMode As Boolean) As Boolean

        Try
            OnPrintWizLayoutPhaseCommonPre(isRecoverMode)
            Select Case mode
                Case PW_STATE.PW_STATE_LARGE
                    OnPrintWizLayoutPhaseLarge(isRecoverMode)
                Case PW_STATE.PW_STATE_FULLBLEED
                    OnPrintWizLayoutPhaseFullBleed(isRecoverMode)
                Case PW_STATE.PW_STATE_LAYOUT
                    OnPrintWizLayoutPhaseNUP(isRecoverMode)
                Case PW_STATE.PW_STATE_PRESET
                    OnPrintWizLayoutPhasePreset(isRecoverMode)
            End Select
            OnPrintWizLayoutPhaseCommonPost(isRecoverMode)
            Return (True)

        Catch ex As ExceptionBase
            Return (False)

        Catch ex As Exception
            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Every phase starts with N-up and full bleed off; the NUP and full-bleed phases switch on
    ''' their own flag again.
    ''' </summary>
    Protected Overridable Sub OnPrintWizLayoutPhaseCommonPre(ByVal isRecoverMode As Boolean)
        UISettings.IsNUP = False
        SDKSetting.PS_FullBleed = False
    End Sub

    ''' <summary>
    ''' An unset rotation defaults to up for portrait and right for landscape; an existing choice is
    ''' kept.
    ''' </summary>
    Protected Overridable Sub OnPrintWizLayoutPhaseLarge(ByVal isRecoverMode As Boolean)
        If (UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._NA) Then
            If (Orientation = ORIENTATION.PORTRAIT) Then
                UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP
            Else
                UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._RIGHT
            End If
        End If
    End Sub

    ''' <summary>
    ''' Full bleed needs a roll width from the full-bleed list; if the current width is not in that
    ''' list, the first entry is used. The rotation default then matches the large-format phase.
    ''' </summary>
    Protected Overridable Sub OnPrintWizLayoutPhaseFullBleed(ByVal isRecoverMode As Boolean)
        Dim isFound As Boolean = False
        SDKSetting.PS_FullBleed = True
        For Each item As RollWidthItem In SDKSetting.PS_RollWidthItemList(True)
            If (SDKSetting.PS_RollWidthMm10 = item.uiRollWidth) Then
                isFound = True
                Exit For
            End If
        Next
        If (Not isFound) Then
            SDKSetting.PS_RollWidthMm10 = SDKSetting.PS_RollWidthItemList(True)(0).uiRollWidth
        End If
        If (UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._NA) Then
            If (Orientation = ORIENTATION.PORTRAIT) Then
                UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP
            Else
                UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._RIGHT
            End If
        End If
    End Sub

    Protected Overridable Sub OnPrintWizLayoutPhaseNUP(ByVal isRecoverMode As Boolean)
        UISettings.IsNUP = True
    End Sub

    ''' <summary>
    ''' The preset phase takes the backup here, and it follows BackupPrintSettings' recover-mode
    ''' rule.
    ''' </summary>
    Protected Overridable Sub OnPrintWizLayoutPhasePreset(ByVal isRecoverMode As Boolean)
        BackupPrintSettings(isRecoverMode)
    End Sub

    Protected Overridable Sub OnPrintWizLayoutPhaseCommonPost(ByVal isRecoverMode As Boolean)
    End Sub

    Public Overridable Function AdjustPaperID(ByRef srcPaperID As UInteger) As UInteger
        Return (0)
    End Function

    Public Overridable Property AppScreenUpdating() As Boolean

        Get
            Return (True)
        End Get

        Set(ByVal value As Boolean)
            ' NOP
        End Set

    End Property

    Public Overridable ReadOnly Property AppPagesCount() As Integer
        Get
            Return (2000)
        End Get
    End Property

    Public Overridable Sub PPTSetupInPaperSize(ByVal isFullBleed As Boolean)
    End Sub

    ''' <summary>
    ''' Set only by CalcRollFitSize; it is 0 x 0 until the first calculation.
    ''' </summary>
    Private m_lastCalcInPaperSize As Size

    ''' <summary>
    ''' Compares both sides of the last fit result with the smaller side of the driver's minimum.
    ''' With a 254 x 100 minimum the limit is 100, so 2000 x 90 gives True. Before any
    ''' CalcRollFitSize the size is 0 x 0, which gives True whenever that limit is above 0.
    ''' </summary>
    Public Function IsLastCalcInPaperSizeBelowMin() As Boolean
        Dim paperSizeMin As Integer = 0
        If (SDKSetting.DrvUDPMinSize.Width < SDKSetting.DrvUDPMinSize.Height) Then
            paperSizeMin = SDKSetting.DrvUDPMinSize.Width
        Else
            paperSizeMin = SDKSetting.DrvUDPMinSize.Height
        End If
        If ((m_lastCalcInPaperSize.Width < paperSizeMin) _
          Or (m_lastCalcInPaperSize.Height < paperSizeMin)) Then
            Return (True)
        End If
        Return (False)
    End Function

    Public Overridable Sub SetRollFitSize()
    End Sub

    Public Overridable ReadOnly Property ExcelSheetType() As _
                                        EXCEL_SHEET_TYPE
        Get
            Return EXCEL_SHEET_TYPE.EXCEL_SHEET_NORMAL
        End Get
    End Property

    Public Overridable Function CheckBindingStatus() As BINDING_STATUS
        Return (BINDING_STATUS.ENABLE)
    End Function

    ''' <summary>
    ''' Reused and overwritten by each read of ExcelMinSize.
    ''' </summary>
    Private m_ExcelMinSize As Size

    Public Shared Sub SetFocusToApp()

        '  This implementation is used in both of Calc_Excel and ResizeJob_PPT functions

        Dim wndGhost As New GhostDlg
        wndGhost.Show()
        wndGhost.Close()

    End Sub

    Public Overridable Function IsExcelDirectPrint() As Boolean
        Return (False)
    End Function

    Public Overridable Function GetPrintAreaSize2_2nd _
                                    (ByRef isUserCanceled As Boolean) As Boolean
        Return (False)
    End Function

    Public Overridable Function IsXLRapidAnalysis() As Boolean
        Return (False)
    End Function

    ''' <summary>
    ''' Hosts with AppVersion below 14 return False without calling the subclass check.
    ''' </summary>
    Public Function CheckSandBox() As Boolean
        If (AppVersion < 14) Then
            Return (False)
        End If
        Return (CheckSandBoxProc())
    End Function

    Public MustOverride Sub SetCursorBusy()
    Public MustOverride Sub SetCursorIdle()

    Protected MustOverride Function CheckSandBoxProc() As Boolean

    '/////////////////////////////////////////////////////////////////////////
    '
    '   WIZARD DIALOG / PLEASE WAIT DIALOG
    '       

    Private m_waitDlg As PleaseWaitDlg
    Private m_finWaitDlg As PleaseWaitDlg

    Private m_dlgParent As DlgParent

    '/////////////////////////////////////////////////////////////////////////
    '
    '   PLUG-IN SETTINGS
    '       


    ' 使用するアプリケーションバージョン
    Public MustOverride ReadOnly Property AppVersion() As Decimal

    Public MustOverride ReadOnly Property HelpFileName() As String

    ''' <summary>
    ''' Overridable so subclasses can change how messages are pumped; AddPaperSize, AddPaperSizes,
    ''' PreparePrintOut and RunPrint all call it.
    ''' </summary>
    Public Overridable Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Protected MustOverride ReadOnly Property REGGI_POS() As String
    Protected MustOverride ReadOnly Property REGGI_REGSET() As String


    ''' <summary>
    ''' Millisecond timer based on TickCount. StartTimeCount must be called first, or the base is 0.
    ''' The subtraction in ElapsedTime is Integer arithmetic on TickCount.
    ''' </summary>
    Public Class TimeCounter
        Private m_baseTime As Integer
        Private m_limitTime As Integer
        Private m_alreadyCheckedTimeout As Boolean

        Public Sub StartTimeCount(ByVal limitTime As Integer)
            Me.m_baseTime = My.Computer.Clock.TickCount
            Me.m_limitTime = limitTime
        End Sub
        Public ReadOnly Property ElapsedTime() As Integer
            Get
                Return My.Computer.Clock.TickCount - Me.m_baseTime
            End Get
        End Property
        ''' <summary>
        ''' True once ElapsedTime reaches the limit: with a limit of 500, 499 gives False and 500
        ''' gives True. The first True also latches IsAlreadyCheckedTimeout, which StartTimeCount
        ''' does not clear.
        ''' </summary>
        Public ReadOnly Property IsTimeOver() As Boolean
            Get
                If (Me.ElapsedTime < Me.m_limitTime) Then
                    Return (False)
                Else
                    Me.m_alreadyCheckedTimeout = True
                    Return True
                End If
            End Get
        End Property
        Public ReadOnly Property IsAlreadyCheckedTimeout() As Boolean
            Get
                Return Me.m_alreadyCheckedTimeout
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The Conditional attribute drops calls to these overloads unless DEBUG is defined; their
    ''' bodies are empty either way.
    ''' </summary>
    <Conditional("DEBUG")>
    Public Shared Sub DebugOut(ByVal msg As String)
    End Sub
    <Conditional("DEBUG")>
    Public Shared Sub DebugOut(ByVal fmt As String, ByVal prm0 As Object)
    End Sub
    <Conditional("DEBUG")>
    Public Shared Sub DebugOut(ByVal fmt As String, ByVal prm0 As Object, ByVal prm1 As Object)
    End Sub
    <Conditional("DEBUG")>
    Public Shared Sub DebugOut(ByVal fmt As String, ByVal prm0 As Object, ByVal prm1 As Object, ByVal prm2 As Object)
    End Sub
    <Conditional("DEBUG")>
    Public Shared Sub DebugOut(ByVal fmt As String, ByVal ParamArray prms As Object())
    End Sub

    ''' <summary>
    ''' Prefixes the managed thread ID, so "msg" on thread 7 is written as "[7] msg". Trace.Write
    ''' adds no line break, and calls are dropped unless TRACE is defined.
    ''' </summary>
    <Conditional("TRACE")>
    Public Shared Sub TraceOut(ByVal msg As String)
        Trace.Write($"[{Threading.Thread.CurrentThread.ManagedThreadId}] {msg}")
    End Sub
    <Conditional("TRACE")>
    Public Shared Sub TraceOut(ByVal fmt As String, ByVal prm0 As Object)
        TraceOut(String.Format(fmt, prm0))
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' The wait dialogs are disposed before their parent, which is disposed by assigning Nothing
    ''' through the DlgParent setter. Then the three settings objects are disposed and the shared
    ''' instance is cleared, so Instance returns Nothing afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        WaitDlg.Dispose()
        FinWaitDlg.Dispose()
        DlgParent = Nothing
        m_PrintSettingsBK.Dispose()
        m_PrintSettingsSrc.Dispose()
        SDKSetting.Dispose()
        SDKSetting = Nothing
        m_instance = Nothing
    End Sub
#End Region

End Class
