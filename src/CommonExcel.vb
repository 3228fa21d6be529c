' Drives one Excel application instance for a print plug-in. It sorts the active sheet into a
' type, saves the sheet's page setup and the application state, and works out a custom paper size
' that holds the used range. It then switches to the target printer, prints, and puts everything
' back. PrintSettingStart sets m_ExcelSheetType through ChkExcelSheetType, fills the m_cur* and
' m_org* snapshot fields, and checks for manual page breaks. The GetPrintAreaSize routines,
' SetRollFitSize and RunPrint then read and change the page setup. PrintSettingEnd calls
' RestoreUserSettings, which writes the snapshots back. Chart, manual-break and protected sheets
' skip the custom-paper work and print on the sheet's own paper.
Imports System.Runtime.InteropServices

Partial Friend Class CommonExcel
	Inherits CommonBase

	' 公開定数
	''' <summary>
	''' プロシージャ名
	''' </summary>
	''' <remarks></remarks>
	Public Const PROCNAME As String = "EXCEL"

#Region "デバイスIDを取得する"
	''' <summary>EnumPrinters 関数に渡すフラグ（ローカルプリンタ）</summary>
	''' <remarks></remarks>
	Private Const PRINTER_ENUM_LOCAL As Integer = 2

	''' <summary>
	''' EnumPrinters 関数の結果として返される PRINTER_INFO_4 構造体
	''' </summary>
	''' <remarks></remarks>
	<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
	 Private Structure PRINTER_INFO_4
		''' <summary>
		''' Field order and the Unicode character set must match the records EnumPrintersW writes at
		''' level 4, because GetDummyPrinterName copies each record with PtrToStructure in
		''' declaration order.
		''' </summary>
		Public pPrinterName As String
		Public pServerName As String
		Public Attributes As UInteger
	End Structure

	''' <summary>EnumPrinters 関数</summary>
	''' <remarks></remarks>
	Private Declare Unicode Function EnumPrinters Lib "winspool.drv" Alias "EnumPrintersW" ( _
	   ByVal flags As Int32, _
	   ByVal pName As IntPtr, _
	   ByVal Level As Int32, _
	   ByVal pPrinterEnum As IntPtr, _
	   ByVal cbBuf As Int32, _
	   ByRef pcbNeeded As Int32, _
	   ByRef pcReturned As Int32 _
	) As Boolean

#End Region

	''' <summary>Excel の計算方法</summary>
	''' <remarks></remarks>
	Private Enum EXCEL_CALC
		''' <summary>
		''' These values are cast to and from Application.Calculation, so they must equal Excel's
		''' own calculation values; none of them is zero, which RestoreUserSettings relies on to
		''' tell a captured value from an uncaptured one.
		''' </summary>
		xlAutomatic = -4105			' [プロパティ]Calculationでの記載
		xlManual = -4135				' [プロパティ]Calculationでの記載
		xlSemiautomatic = 2		' [プロパティ]Calculationでの記載
	End Enum

	''' <summary>マウスカーソルの形状</summary>
	''' <remarks></remarks>
	Private Enum EXCEL_MOUSE_POINTER
		''' <summary>
		''' m_curCursor holds Application.Cursor as this type, and the saved value is written back
		''' unchanged when printing ends.
		''' </summary>
		xlDefault = -4143	'既定値。
		xlIBeam = 3					'I の形。
		xlNorthwestArrow = 1	'左上隅を指す矢印の形。
		xlWait = 2					'待機を意味する形。
	End Enum
	''' <summary>ウィンドウの表示モード</summary>
	''' <remarks></remarks>
	Private Enum EXCEL_WINVIEW
		''' <summary>
		''' RestoreUserSettings switches to the page break preview value and later writes the saved
		''' m_curView back in its Finally block.
		''' </summary>
		xlNormalView = 1							'標準
		xlPageBreakPreview = 2				'改ページプレビュー
	End Enum

	''' <summary>
	''' Passed to TimeCounter.StartTimeCount at the start of each paper-size calculation;
	''' CheckElapsedTime compares against that counter.
	''' </summary>
	Private Const CONTINUEMESSAGETIME As ULong = 25000UL

	' 変数宣言
#Region "アプリケーション クラスの参照配列"
	''' <summary>
	''' Set once in the constructor; every sheet, printer and page-setup access in the class goes
	''' through this one application object.
	''' </summary>
	Private m_appliObj As Excel.Application

#End Region

#Region "変数定義"

	''' <summary>
	''' The paper size read in PrintSettingStart from the sheet or chart; RestoreUserSettings writes
	''' it back, and the direct-print branch of each size calculation looks up its dimensions.
	''' </summary>
	Private m_orgPaperSize As Object
	''' <summary>
	''' Set only at the end of the normal-worksheet snapshot in PrintSettingStart, and cleared by
	''' PrintSettingEnd once a restore succeeds. Chart and protected sheets return before it is set,
	''' so for them RestoreUserSettings restores only the printer, print quality and calculation
	''' mode.
	''' </summary>
	Private m_backupData As Boolean
	''' <summary>
	''' True once ChgPrintQuality has overwritten a PrintQuality value; RestoreUserSettings writes
	''' m_orgPrintQuality back only in that case.
	''' </summary>
	Private m_IsChgPrintQuality As Boolean
	''' <summary>
	''' Set from the user's answer to the print-range question in PrintSettingStart.
	''' </summary>
	Private m_bUsePrintArea As Boolean

	' Print開始時点で印刷範囲を使用する指示になっていたか。
	' Print終了時に、アプリをもとの状態に戻す必要がある。
	Private m_bRestorePrintArea As Boolean

	' 印刷時に用紙の向きを変更した場合はTrue
	Private m_bChangeOrientation As Boolean
	''' <summary>
	''' Height worked out by GetPrintAreaSize2_CalcBasePaperSize_B before the aspect-ratio step;
	''' GetPrintAreaSize2_2nd uses it as the new width when it rotates the page.
	''' </summary>
	Private m_swapHeight As Integer

	'Excelのアプリケーション設定(Print開始時に取得)
	Private m_curLeftHeader As String
	''' <summary>
	''' Header and footer texts are written back by RestoreUserSettings only when IsXLRapidAnalysis
	''' is True; GetPrintAreaSize2_2nd clears all six on the sheet.
	''' </summary>
	Private m_curRightHeader As String
	Private m_curCenterHeader As String
	Private m_curLeftFooter As String
	Private m_curRightFooter As String
	Private m_curCenterFooter As String
	''' <summary>
	''' Print area text captured before ChkManualPageBreaks replaces it; it is written back there
	''' and in RestoreUserSettings while m_bRestorePrintArea is True.
	''' </summary>
	Private m_orgPArea As String

	''' <summary>
	''' These margins are raw PageSetup values in points, unlike the LeftMargin and similar
	''' properties, which return centimetres. RunPrint, RestoreUserSettings and SetRollFitSize write
	''' or compare them in points.
	''' </summary>
	Private m_curLM As Double
	Private m_curTM As Double
	Private m_curRM As Double
	Private m_curBM As Double
	Private m_curHM As Double
	Private m_curFM As Double
	''' <summary>
	''' Copies of SDKSetting.PS_InPaperWidth and PS_InPaperHeight taken before SetRollFitSize or
	''' GetPrintAreaSize2_2nd change them; RunPrint and the rotation undo use them to put the input
	''' size back.
	''' </summary>
	Private m_curPaperWidth As Integer
	Private m_curPaperHeight As Integer

	''' <summary>
	''' Held as Object because PageSetup.Zoom and the FitToPages values are Variants;
	''' RestoreUserSettings writes them back as they were read.
	''' </summary>
	Private m_curZoom, m_curTall As Object
	Private m_curWide As Object
	''' <summary>
	''' Written back through the Orientation property, which sends the value to the chart or to the
	''' sheet depending on m_ExcelSheetType.
	''' </summary>
	Private m_curOrientation As ORIENTATION
	''' <summary>
	''' The active cell, activated again after a saved Range selection is selected in
	''' RestoreUserSettings.
	''' </summary>
	Private m_curSel As Excel.Range
	Private m_curEnableEvents As Boolean
	''' <summary>
	''' Captured in PrintSettingStart before any branch forces manual calculation.
	''' </summary>
	Private m_curCalculation As EXCEL_CALC
	Private m_curView As EXCEL_WINVIEW
	Private m_curDisplayPageBreaks As Boolean
	''' <summary>
	''' Window zoom, restored in the Finally block of RestoreUserSettings.
	''' </summary>
	Private m_curDisplayZoom As Object
	Private m_curCenterHorizontally As Boolean
	Private m_curCenterVertically As Boolean
	''' <summary>
	''' Printer active before the plug-in switched printers; PrintSettingEnd sets it to Nothing so a
	''' later restore does not switch back again.
	''' </summary>
	Private m_curPrinter As String

	Private m_curCursor As EXCEL_MOUSE_POINTER
	Private m_curDisplayAlerts As Boolean
	''' <summary>
	''' AddSetBasePaper alternates between the source and destination paper names on each call; each
	''' size calculation resets this to True so its first paper uses the source name.
	''' </summary>
	Private m_bNextPaperIsSrc As Boolean
	''' <summary>
	''' Remembers a Yes to the very-small-scale question so GetPrintAreaSize_ChkScale asks only once
	''' per GetPrintAreaSize call; GetPrintAreaSize resets it.
	''' </summary>
	Private m_bSmallScaleAccepted As Boolean
	''' <summary>
	''' PrintQuality before ChgPrintQuality changed it; it may be a scalar or an array, hence
	''' Object.
	''' </summary>
	Private m_orgPrintQuality As Object
	''' <summary>
	''' GetPrintAreaSize_ChkScale asks for confirmation at zoom values at or below LIMIT_SCALE when
	''' the paper is already at its maximum, and gives up at or below MIN_SCALE; the drag-off
	''' routines also stop at MIN_SCALE.
	''' </summary>
	Private Const LIMIT_SCALE As Integer = 50
	Private Const MIN_SCALE As Integer = 10

	''' <summary>アクティブシートの種類</summary>
	''' <remarks></remarks>
	Public m_ExcelSheetType As EXCEL_SHEET_TYPE

#End Region

	''' <summary>
	''' The application argument is cast to Excel.Application, so the cast fails for any other
	''' object; useInch goes to the base class.
	''' </summary>
	Public Sub New(ByVal application As Object, ByVal useInch As Boolean)
		MyBase.New(useInch)
		m_appliObj = CType(application, Excel.Application)
	End Sub

#Region "印刷範囲の取得機能"

#Region "変数宣言"
	''' <summary>アクティブシートの選択状態を保持するための変数</summary>
	''' <remarks></remarks>
	Private m_Selection As Object
	''' <summary>
	''' Built once, on the first ActivePrinter assignment, from Excel's current ActivePrinter text:
	''' the printer name becomes {0} and its port becomes {1}.
	''' </summary>
	Private m_formatString As String
#End Region

#Region "アクティブシートの種類を調べる関数"
	''' <summary>
	''' Checks in a fixed order: no workbook gives blank, an active chart gives chart, and a
	''' worksheet goes on to the shape, page-count and protection checks. A sheet that is neither a
	''' worksheet nor protected gives unknown. Because the chart check runs first, an active chart
	''' wins even when ActiveSheet is also set.
	''' </summary>
	Private Function ChkExcelSheetType() As EXCEL_SHEET_TYPE
		Dim curChart As Excel.Chart
		Dim curSheet As Excel.Worksheet

		If CType(m_appliObj.ActiveWorkbook, Excel._Workbook) Is Nothing Then
			Return EXCEL_SHEET_TYPE.EXCEL_SHEET_BLANK
		End If
		' TryCast yields Nothing when the active sheet is a chart sheet or another non-worksheet
		' object, so the chart branch can be tested safely first.
		curSheet = TryCast(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
		curChart = CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveChart

		If Not (curChart Is Nothing) Then
			Return EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART
		ElseIf Not (curSheet Is Nothing) Then

			If curSheet.Type = Excel.XlSheetType.xlWorksheet Then

				Dim bShapeExists As Boolean = False
				Dim sp As Excel.Shape

				With curSheet
					' A non-comment shape marks the sheet as having content. A comment shape
					' counts only if comments print at the sheet end, or print in place and the
					' comment is visible; otherwise the loop goes on to the next shape.
					For Each sp In curSheet.Shapes
						If sp.Type = Office.MsoShapeType.msoComment Then
							If .PageSetup.PrintComments = Excel.XlPrintLocation.xlPrintSheetEnd Then
								' 設定: [シートの末尾]
								bShapeExists = True
								Exit For
							ElseIf .PageSetup.PrintComments = Excel.XlPrintLocation.xlPrintInPlace Then
								'  設定: [画面表示イメージ]
								If sp.Visible <> Office.MsoTriState.msoFalse Then
									'表示中のコメント
									bShapeExists = True
									Exit For
								End If
							End If
						Else
							' コメントではないオブジェクト
							bShapeExists = True
							Exit For
						End If

					Next
				End With
				If bShapeExists = False Then
					' With no printable shape, the page count from the Excel 4 macro decides
					' whether the sheet is blank; only a count of exactly zero gives the blank
					' type.
					Dim pageCount As Integer = CInt(m_appliObj.ExecuteExcel4Macro("get.document(50)"))
					If pageCount < 0 Then
						' "get.document(50)"では負の値が返る場合がある
						If AppVersion >= CType(12.0, Decimal) Then
							pageCount = CInt(CObj(curSheet.PageSetup).Pages.Count)
						Else
							'文字、罫線、書式などの設定がされた範囲の取得
							Dim usedAddress As String = curSheet.UsedRange.Address
							If usedAddress = "$A$1" Then
								'A1だけの設定があったブックの判定
								Dim a1Cell As Excel.Range = curSheet.Range(usedAddress)
								'データの有無（セル単位）
								pageCount = 0
								' A1 counts as one page if it has a value, an interior colour
								' index other than the compared constant, or any border whose line
								' style differs from that same constant.
								If Not a1Cell.Value Is Nothing Then
									pageCount = 1
								ElseIf CInt(a1Cell.Interior.ColorIndex) <> -4142 Then
									pageCount = 1
								Else
									'罫線データの確認
									Dim brd As Excel.Border
									For Each brd In a1Cell.Borders
										If CInt(brd.LineStyle) <> -4142 Then
											pageCount = 1
											Exit For
										End If
									Next
								End If
							End If
						End If
					End If
					If pageCount = 0 Then
						Return EXCEL_SHEET_TYPE.EXCEL_SHEET_BLANK
					End If
				End If

			End If
			' Protection is checked before the worksheet type, so a protected sheet reports
			' protection even though it is a worksheet; unprotected non-worksheet sheets fall
			' through to unknown.
			If curSheet.ProtectContents Then
				Return EXCEL_SHEET_TYPE.EXCEL_SHEET_PROTECTION
			ElseIf curSheet.Type = Excel.XlSheetType.xlWorksheet Then
				Return EXCEL_SHEET_TYPE.EXCEL_SHEET_NORMAL
			End If

		End If

		Return EXCEL_SHEET_TYPE.EXCEL_SHEET_UNKNOWN
	End Function
#End Region

#Region "Property"

	''' <summary>
	''' アクティブシートの選択状態を格納する
	''' </summary>
	''' <value>Object型</value>
	''' <returns>Object型</returns>
	''' <remarks>CommonExcel.PrintSettingStartにより取得し、CommonExcel.RestoreUserSettingsにて復元する</remarks>
	Public Property Selection() As Object
		Set(ByVal Value As Object)

			' Holds whatever ActiveWindow.Selection returned (a Range, DrawingObjects or another
			' object); RestoreUserSettings picks the restore call by its runtime type.
			m_Selection = Value
		End Set
		Get
			Return m_Selection
		End Get
	End Property

#Region "印刷範囲の設定"

	''' <summary>
	''' アクティブシートの垂直改ページ数を取得する
	''' </summary>
	''' <returns>
	''' 垂直改ページ数
	''' </returns>
	''' <remarks></remarks>
	Public Function VPageBreaksCount() As Integer
		Dim curSheet As Excel.Worksheet
		' The CType cast fails unless the active sheet is a worksheet. The count reflects the
		' current paper, zoom and printer, so the size routines set a paper and then read this.
		curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)

		Return curSheet.VPageBreaks.Count
	End Function

	''' <summary>
	''' アクティブシートの水平改ページ数を取得する
	''' </summary>
	''' <returns>
	''' 水平改ページ数
	''' </returns>
	''' <remarks></remarks>
	Public Function HPageBreaksCount() As Integer

		Dim curSheet As Excel.Worksheet
		curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)

		Return curSheet.HPageBreaks.Count
	End Function

	Public Function UsedRange() As Excel.Range
		Dim curSheet As Excel.Worksheet
		curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
		' Used with SpecialCells to find the last used cell, which several routines select before
		' measuring page breaks.
		Return curSheet.UsedRange
	End Function

	''' <summary>
	''' 選択されているシートの数を取得する
	''' </summary>
	''' <returns>Integer</returns>
	''' <remarks></remarks>
	Public Function SelectedSheetsCount() As Integer
		' PrintSettingStart throws ExceptionMultiSheetSelectedXL when this is above one.
		Return Me.m_appliObj.ActiveWindow.SelectedSheets.Count
	End Function

	''' <summary>
	''' Excelのページ設定の印刷範囲を使用するかどうか
	''' </summary>
	''' <returns>Boolean</returns>
	''' <remarks></remarks>
	Public Property bUsePrintArea() As Boolean
		Get
			Return Me.m_bUsePrintArea
		End Get
		Set(ByVal Value As Boolean)
			Me.m_bUsePrintArea = Value
		End Set
	End Property

	''' <summary>
	''' The getter returns the sheet's print area address; PrintSettingStart treats an empty string
	''' as no print area. The setter turns off alerts only for the assignment and then puts back the
	''' previous DisplayAlerts value.
	''' </summary>
	Public Property PrintArea() As String
		Get
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			PrintArea = curSheet.PageSetup.PrintArea
		End Get
		Set
			Dim curSheet As Excel.Worksheet
			Dim bDlgAlert As Boolean
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			bDlgAlert = Me.m_appliObj.DisplayAlerts
			Me.m_appliObj.DisplayAlerts = False
			curSheet.PageSetup.PrintArea = value
			Me.m_appliObj.DisplayAlerts = bDlgAlert
		End Set
	End Property

	''' <summary>
	''' Values may be custom paper IDs from the SDK cast to XlPaperSize, not only Excel's named
	''' sizes.
	''' </summary>
	Public Property PaperSize() As Excel.XlPaperSize
		Get
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			PaperSize = curSheet.PageSetup.PaperSize
		End Get
		Set
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			curSheet.PageSetup.PaperSize = Value
		End Set
	End Property

#Region "マージン"
	''' <summary>
	''' The getter divides the stored points by the points in one centimetre, so it returns
	''' centimetres; the setter takes centimetres. Callers multiply by 100 and round, so 1.78 cm
	''' becomes Int(178.5) = 178 in the paper-size arithmetic.
	''' </summary>
	Public Property LeftMargin() As Double
		Get
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			LeftMargin = curSheet.PageSetup.LeftMargin / m_appliObj.CentimetersToPoints(1)
		End Get
		Set
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			curSheet.PageSetup.LeftMargin = m_appliObj.CentimetersToPoints(value)
		End Set
	End Property

	Public Property TopMargin() As Double
		Get
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			TopMargin = curSheet.PageSetup.TopMargin / m_appliObj.CentimetersToPoints(1)
		End Get
		Set
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			curSheet.PageSetup.TopMargin = m_appliObj.CentimetersToPoints(value)
		End Set
	End Property


	Public Property RightMargin() As Double
		Get
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			RightMargin = curSheet.PageSetup.RightMargin / m_appliObj.CentimetersToPoints(1)
		End Get
		Set
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			curSheet.PageSetup.RightMargin = m_appliObj.CentimetersToPoints(value)
		End Set
	End Property

	Public Property BottomMargin() As Double
		Get
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			BottomMargin = curSheet.PageSetup.BottomMargin / m_appliObj.CentimetersToPoints(1)
		End Get
		Set
			Dim curSheet As Excel.Worksheet
			curSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			curSheet.PageSetup.BottomMargin = m_appliObj.CentimetersToPoints(value)
		End Set
	End Property

#End Region
#End Region
#End Region
#End Region
#Region "Property"
#Region "Property-override"

#Region "Get"
	Public Overrides ReadOnly Property HelpFileName() As String
		Get
			' The resource string is a format whose placeholder receives "E" for this application.
			Return String.Format(My.Resources.Resource.HelpFileName, "E")
		End Get
	End Property


	''' <summary>
	''' Excelを使用中である
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property AppliType() As APPLI_TYPE
		Get
			Return APPLI_TYPE.APPLI_EXCEL
		End Get
	End Property
	''' <summary>
	''' バージョンの取得
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property AppVersion() As Decimal
		Get
			' The version is read and parsed once and cached in m_appVersion; zero means not read
			' yet. A failure while reading or parsing is rethrown as ExceptionLocaleMisMatch.
			If m_appVersion = 0 Then
				Try
					m_appVersion = VersionStrToDec(CType(m_appliObj, Excel._Application).Version)

				Catch ex As Exception
					Throw New ExceptionLocaleMisMatch(ex)
				End Try
			End If
			Return m_appVersion
		End Get
	End Property
	''' <summary>
	'''  Common.REGGI_REGSETのベース
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides ReadOnly Property REGGI_POS() As String
		Get
			' Only the integer part of the version is used, so version 15.0 gives "Excel15".
			Return "Excel" & CStr(Decimal.Truncate(Me.AppVersion))
		End Get
	End Property
	''' <summary>
	''' Commom.RegKeyの取得
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides ReadOnly Property REGGI_REGSET() As String
		Get
			Return "RegSetForExcel"
		End Get
	End Property

	''' <summary>
	''' Application.CommandBarsオブジェクトの参照
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property CommandBars() As Office.CommandBars
		Get
			' Reads CommandBars through the _Application interface of the shared application
			' object.
			Return CType(Me.m_appliObj, Excel._Application).CommandBars
		End Get
	End Property

	''' <summary>
	''' Construct可能か不可能かを判定する
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property IsCommandBarConstructable() As Boolean
		Get
			' True when no workbook is open or the active workbook exposes no CommandBars;
			' otherwise False.
			If Me.m_appliObj.Workbooks.Count = 0 Then
				'すべてのブックが閉じられた場合
				Return True
			End If

			If CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).CommandBars Is Nothing Then
				Return True
			End If
			Return False

		End Get
	End Property

	''' <summary>
	''' CommandBarを削除、構築する場合に、操作対象となるメニューバー名
	''' </summary>
	''' <value></value>
	''' <returns>
	''' "Worksheet Menu Bar"固定を返す
	''' </returns>
	''' <remarks>
	''' </remarks>
	Public Overrides ReadOnly Property MenuBarName() As String
		Get
			' Fixed name; the value does not depend on the version or workbook.
			Return "Worksheet Menu Bar"
		End Get
	End Property

	''' <summary>
	''' 現在のアクティブプリンタ名を返す
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Property ActivePrinter() As String
		Get
			' アクティブプリンタ
			Dim targetPrinterName As String = Me.m_appliObj.ActivePrinter

			'キーの取得
			Dim subDeviceKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey( _
				"Software\Microsoft\Windows NT\CurrentVersion\Devices")
			' Excel's ActivePrinter text contains the printer name plus extra text such as the
			' port, so each name under the Devices key is tested with Contains. The longest
			' contained name wins, so "P" and "P Pro" both match "P Pro on X" and "P Pro" is
			' returned. No match gives "".
			Dim matchedPrinter As String = ""

			' レジストリからインストールされているプリンタ名一覧を取得
			'  値数分ループ
			For Each printerName As String In subDeviceKey.GetValueNames
				' The length test keeps the longest match, which stops a name that is a prefix of
				' another printer's name from being chosen.
				If targetPrinterName.Contains(printerName) AndAlso matchedPrinter.Length < printerName.Length Then
					matchedPrinter = printerName
				End If
			Next

			If String.IsNullOrEmpty(matchedPrinter) Then
				Return ""
			End If
			Return matchedPrinter
		End Get
		Set(ByVal value As String)
			'キーの取得
			Dim subDeviceKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey( _
				"Software\Microsoft\Windows NT\CurrentVersion\Devices")
			Dim deviceValue As String
			Dim portName As String

			' フォーマット文字列を準備する
			If String.IsNullOrEmpty(Me.m_formatString) Then
				' Builds the template from the current printer. Its registry value is split on
				' commas and the second part is taken as the port. For Excel text "A on P1:" and
				' registry value "x,P1:", the name and port are replaced to give "{0} on {1}".
				Dim curPrinter As String = ActivePrinter
				deviceValue = CStr(subDeviceKey.GetValue(curPrinter))

				' レジストリの値を，プリンタとポート名に分離
				Dim port As String = Split(deviceValue, ",")(1)

				' フォーマット文字列にする
				Me.m_formatString = m_appliObj.ActivePrinter
				Me.m_formatString = Me.m_formatString.Replace(curPrinter, "{0}")
				Me.m_formatString = Me.m_formatString.Replace(port, "{1}")
			End If

			' The new printer name must be a value name under the Devices key; its port is taken
			' the same way and both fill the template before the text is handed to Excel.
			deviceValue = CStr(subDeviceKey.GetValue(value))
			' レジストリの値を，プリンタとポート名に分離
			portName = Split(deviceValue, ",")(1)

			Dim newPrinter As String = String.Format(Me.m_formatString, value, portName)
			m_appliObj.ActivePrinter = newPrinter

		End Set
	End Property

	''' <summary>
	''' 用紙の最小サイズ
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property AppPaperMinSize() As System.Drawing.Size
		Get
			' Paper limits come from the driver settings in SDKSetting; the size routines clamp
			' every custom paper between AppPaperMinSize and AppPaperMaxSize.
			Return SDKSetting.DrvUDPMinSize
		End Get
	End Property
	''' <summary>
	''' 用紙の最大サイズ
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property AppPaperMaxSize() As System.Drawing.Size
		Get
			Return SDKSetting.DrvUDPMaxSize
		End Get
	End Property
	''' <summary>
	''' アクティブブック名を取得
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property AppActiveFileName() As String
		Get
			' Name of the active workbook through the _Workbook interface.
			Return CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).Name
		End Get
	End Property
	''' <summary>
	''' 用紙サイズの取得・変更
	''' </summary>
	''' <param name="_orientation"></param>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Property SrcPaperSize(Optional ByVal _orientation As ORIENTATION = ORIENTATION.PORTRAIT) As System.Drawing.Size
		Get
			' Returns the width and height the SDK reports for SDKSetting.SrcPaperSizeID; a failed
			' lookup throws ExceptionCriticalError.
			Dim paperSizeInfo_com As New LPSDKControllerLib.PAPERSIZEINFO_COM
			If Not SDKSetting.SDKObj.GetPaperSizeInfoFromID(SDKSetting.SrcPaperSizeID, paperSizeInfo_com) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If

			Return New System.Drawing.Size(CInt(paperSizeInfo_com.width), CInt(paperSizeInfo_com.height))
		End Get

		Set(ByVal Value As System.Drawing.Size)
			Dim tmpSheet As Excel.Worksheet
			Dim tmpPaperSizeID As UInteger

			' Recreates the source custom paper at the new size and adds two helper papers of the
			' same size. The source ID is read again after it is re-added rather than reused. Any
			' SDK call that returns False throws ExceptionCriticalError.
			If Not SDKSetting.SDKObj.DeleteCustomPaper(SrcPaperSizeName) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			If Not SDKSetting.SDKObj.AddCustomPaper(SrcPaperSizeName, Value.Width, Value.Height, False) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If

			If Not SDKSetting.SDKObj.AddCustomPaper("dmy1", Value.Width, Value.Height, False) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			If Not SDKSetting.SDKObj.AddCustomPaper("dmy2", Value.Width, Value.Height, False) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			If Not SDKSetting.SDKObj.GetPaperSizeID(SrcPaperSizeName, SDKSetting.SrcPaperSizeID) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			If Not SDKSetting.SDKObj.GetPaperSizeID("dmy1", tmpPaperSizeID) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If

			' Pending events are processed before the sheet's paper is switched between the helper
			' ID and the source ID.
			DoEvents()
			' Excel は用紙を ID で設定しているため、一度別の ID の用紙を設定してから
			' 目的の用紙を設定し、サイズの変更を反映させる
			tmpSheet = CType(Me.m_appliObj.ActiveSheet, Excel.Worksheet)
			' Setting a different ID first and then the source ID makes Excel take up the source
			' paper's new dimensions; the helper papers are deleted afterwards.
			tmpSheet.PageSetup.PaperSize = CType(tmpPaperSizeID, Excel.XlPaperSize)
			tmpSheet.PageSetup.PaperSize = CType(SDKSetting.SrcPaperSizeID, Excel.XlPaperSize)

			If Not SDKSetting.SDKObj.DeleteCustomPaper("dmy1") Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			If Not SDKSetting.SDKObj.DeleteCustomPaper("dmy2") Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If


		End Set
	End Property
	''' <summary>
	''' 用紙の向きの取得・変更
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Property Orientation() As ORIENTATION
		Get
			' Chartの場合は、Chartのページ設定から取得する
			Dim targetChart As Excel.Chart

			' The target depends on m_ExcelSheetType, which PrintSettingStart sets, so the
			' property should be used after that call; a missing active chart in chart mode throws
			' ExceptionCriticalError. Any orientation other than portrait is reported as
			' landscape.
			If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
				targetChart = CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveChart

				If targetChart Is Nothing Then
					Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
				End If

				If targetChart.PageSetup.Orientation = Excel.XlPageOrientation.xlPortrait Then
					Return ORIENTATION.PORTRAIT
				Else
					Return ORIENTATION.LANDSCAPE
				End If
			End If

			Dim curSheet As Excel.Worksheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)

			If curSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlPortrait Then
				Return ORIENTATION.PORTRAIT
			Else
				Return ORIENTATION.LANDSCAPE
			End If
		End Get
		Set(ByVal Value As ORIENTATION)
			' Writes to the chart's page setup in chart mode and to the active worksheet
			' otherwise, mirroring the getter.
			If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
				Dim targetChart As Excel.Chart = CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveChart
				If targetChart Is Nothing Then
					Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
				End If

				If Value = ORIENTATION.PORTRAIT Then
					targetChart.PageSetup.Orientation = Excel.XlPageOrientation.xlPortrait
				Else
					targetChart.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
				End If
			Else
				Dim curSheet As Excel.Worksheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)

				If Value = ORIENTATION.PORTRAIT Then
					curSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlPortrait
				Else
					curSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
				End If
			End If
		End Set
	End Property


	''' <summary>
	''' AddSetBasePaper alternates between this source name and DstPaperSizeName when it registers
	''' papers during size calculations.
	''' </summary>
	Public Overrides ReadOnly Property SrcPaperSizeName() As String
		Get
			Return "iPFPlugInSrcPaper4Excel"
		End Get
	End Property

	Public Overrides ReadOnly Property DmyPaperSizeName() As String
		Get
			Return "iPFPlugInDmyPaper4All"
		End Get
	End Property

	Public Overrides ReadOnly Property DstPaperSizeName() As String
		Get
			Return "iPFPlugInDstPaper4Excel"
		End Get
	End Property


#End Region

#End Region
#End Region
#Region "Method"

#Region "Method-override"

#Region "印刷範囲のセット"
	''' <summary>
	''' 印刷用の用紙をセットする
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub SetAppliPre()
		' Turns off screen updating for the whole step and restores the caller's setting in
		' Finally, even on the direct-print early exit.
		Dim bScreenUpdating As Boolean

		bScreenUpdating = m_appliObj.ScreenUpdating

		Try
			m_appliObj.ScreenUpdating = False


			If IsExcelDirectPrint() Then
				Exit Sub
			End If

			' 定義された用紙サイズ
			Dim tmpSize As New System.Drawing.Size(SDKSetting.PS_InPaperWidth, SDKSetting.PS_InPaperHeight)

			' When no output size is set, the input size is passed to AddPaperSizes for both of
			' its arguments.
			If SDKSetting.PS_OutPaperWidth = 0 Or SDKSetting.PS_OutPaperHeight = 0 Then
				'印刷後の情報が未設定の場合、ベース用紙として設定
				Call AddPaperSizes(tmpSize, tmpSize)
			End If
		Finally
			m_appliObj.ScreenUpdating = bScreenUpdating
		End Try
	End Sub

#End Region
#Region "印刷実行"
	''' <summary>
	''' srcQuality is ByRef, so when a PrintQuality property is passed, VB writes the assigned value
	''' back to that property after the call. The method returns False only for a two-element array
	''' whose elements both equal prnQuality, such as {600, 600} with 600. A scalar is always
	''' rewritten and gives True.
	''' </summary>
	Private Function ChgPrintQuality(ByRef srcQuality As Object, ByVal prnQuality As Double) As Boolean
		' ページ設定の [印刷品質] の値が配列で設定されている可能性への対応
		Dim ary As Array = TryCast(srcQuality, Array)	' [印刷品質] の値が配列かどうか
		If Not (ary Is Nothing) Then
			If 2 = ary.Length Then
				Dim horzQuality As Double = CDbl(ary.GetValue(1))
				Dim vertQuality As Double = CDbl(ary.GetValue(2))
				If horzQuality = vertQuality And horzQuality = prnQuality Then
					Return False	' [印刷品質] 既に正しい値が設定されている場合
				End If
			End If
		End If
		srcQuality = prnQuality	' Double or Array 両方に対応する為に Object で受ける
		Return True
	End Function

	''' <summary>
	''' Makes two EnumPrinters calls. The first, with no buffer, only learns the needed size, which
	''' must come with the expected last-error value and a nonzero size. The second fills an
	''' unmanaged buffer, which is freed in Finally. The method returns the first local printer
	''' whose name differs from TargetPrinter, or Nothing.
	''' </summary>
	Private Function GetDummyPrinterName() As String

		Dim sizeQueryBuffer As IntPtr	'構造体から入手した情報格納先ポインタ
		Dim pcbNeeded As Integer = 0	'pPrinterEnumのバッファへ書込みに必要なサイズ
		Dim pcReturned As Integer = 0	'返された構造体の数
		Dim bEnumOk As Boolean = False		'エラーか否かのフラグ
		Dim printerBuffer As IntPtr = IntPtr.Zero	'構造体格納先のポインタ
		Dim rtnDummyPrinter As String = Nothing

		' A Declare statement makes the runtime save the last Win32 error, so GetLastWin32Error
		' can read the size query's error afterwards.
		bEnumOk = EnumPrinters(PRINTER_ENUM_LOCAL, IntPtr.Zero, 4, sizeQueryBuffer, 0, pcbNeeded, pcReturned)

		' Not applies to the comparison result, because = binds tighter than Not in VB; the method
		' gives up when the error differs or no size is needed.
		If Not Marshal.GetLastWin32Error = &H7A Or pcbNeeded = 0 Then 'must equal 122 and needed buffer size must not be 0
			Return rtnDummyPrinter
		End If
		printerBuffer = Marshal.AllocHGlobal(pcbNeeded)
		Try

			bEnumOk = EnumPrinters(PRINTER_ENUM_LOCAL, IntPtr.Zero, 4, printerBuffer, pcbNeeded, pcbNeeded, pcReturned)
			Dim nextRecordAddress As Long
			' Fewer than two printers gives Nothing, because no printer other than the target
			' could be returned.
			If bEnumOk = False Or pcReturned <= 1 Then
				Return rtnDummyPrinter
			End If
			' Records are fixed-size structures laid end to end, so the address moves forward by
			' SizeOf for each one. PtrToStructure copies the strings into managed memory, so the
			' names stay valid after FreeHGlobal.
			nextRecordAddress = printerBuffer.ToInt64
			Dim printerEntry As PRINTER_INFO_4
			Dim printerInfo(pcReturned - 1) As PRINTER_INFO_4
			Dim i As Integer
			' 構造体の取得
			For i = 0 To pcReturned - 1
				printerInfo(i) = CType( _
					Marshal.PtrToStructure(New IntPtr(nextRecordAddress), GetType(PRINTER_INFO_4)), _
					PRINTER_INFO_4)
				nextRecordAddress += Marshal.SizeOf(GetType(PRINTER_INFO_4))
			Next
			' 発見次第ループを抜ける
			For Each printerEntry In printerInfo
				If printerEntry.pPrinterName <> TargetPrinter Then
					rtnDummyPrinter = printerEntry.pPrinterName
					Exit For
				End If
			Next
		Finally
			Marshal.FreeHGlobal(printerBuffer)
		End Try
		Return rtnDummyPrinter
	End Function

	''' <summary>
	''' 印刷実行
	''' </summary>
	''' <remarks></remarks>
	Public Overrides Sub RunPrint()
		' Has two paths. Chart, manual-break and protected sheets print directly on their own
		' paper; other sheets print on the source custom paper. Both paths switch printers through
		' a dummy printer and set PrintQuality to the driver's value before PrintOut.
		Dim srcPaperSizeID As UInteger
		Dim bScreenUpdating As Boolean = m_appliObj.ScreenUpdating

		' 印刷実行を含めた処理の ScreenUpdating = False 設定範囲を広くする
		Try
			m_appliObj.ScreenUpdating = False

			Dim targetChart As Excel.Chart
			Dim targetSheet As Excel.Worksheet
			Dim bChgPrintQuality As Boolean
			Dim driverPrintQuality As UInteger
			Dim dummyPrinterName As String = Nothing
			' Both objects are read, but only the one matching m_ExcelSheetType must exist; the
			' other may be Nothing.
			targetChart = CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveChart
			targetSheet = TryCast(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
			If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
				If targetChart Is Nothing Then
					Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
				End If
			Else
				If targetSheet Is Nothing Then
					Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
				End If
			End If

			' ----------------------------------
			' 共通前処理
			' ----------------------------------
			driverPrintQuality = 0
			bChgPrintQuality = False
			' The driver's print quality becomes the value that ChgPrintQuality writes into the
			' page setup on both paths.
			If Not SDKSetting.SDKObj.GetdmPrintQuality(driverPrintQuality) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If

			Dim printSheet As Excel.Worksheet

			' Excel直接印刷処理の場合
			If IsExcelDirectPrint() Then

				' For a chart on version 15 or later, the printer and quality are set before the
				' dummy switch, and PrintOut later receives TargetPrinter as its ActivePrinter
				' argument instead of a second printer switch.
				If AppVersion >= 15D And Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
					If ActivePrinter <> TargetPrinter Then
						ActivePrinter = TargetPrinter
					End If

					bChgPrintQuality = ChgPrintQuality(targetChart.PageSetup.PrintQuality, driverPrintQuality)

					If Not m_IsChgPrintQuality And bChgPrintQuality Then
						m_IsChgPrintQuality = True
					End If
				End If

				' ドライバの印刷品質設定を反映させるため、一度ダミープリンタに切り替える
				dummyPrinterName = GetDummyPrinterName()
				' Comparing a string with Nothing in VB treats Nothing as an empty string, so an
				' empty name also skips the dummy switch.
				If dummyPrinterName <> Nothing Then
					ActivePrinter = dummyPrinterName
				End If

				DoEvents()

				' Every other direct-print case switches to the target after the dummy printer and
				' only then sets PrintQuality on the chart or sheet.
				If AppVersion < 15D Or Me.m_ExcelSheetType <> EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
					ActivePrinter = TargetPrinter

					DoEvents()

					If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
						bChgPrintQuality = ChgPrintQuality(targetChart.PageSetup.PrintQuality, driverPrintQuality)
					Else
						bChgPrintQuality = ChgPrintQuality(targetSheet.PageSetup.PrintQuality, driverPrintQuality)
					End If

					If Not m_IsChgPrintQuality And bChgPrintQuality Then
						m_IsChgPrintQuality = True
					End If
				End If

				Try
					If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
						If AppVersion >= 15D Then
							' PrintOut arguments by position: the third is the copy count from
							' PS_Copies, the fifth the active printer, and the seventh, Collate,
							' is False.
							targetChart.PrintOut(, , SDKSetting.PS_Copies, , TargetPrinter, , False)
						Else
							targetChart.PrintOut(, , SDKSetting.PS_Copies, , , , False)
						End If
					Else
						targetSheet.PrintOut(, , SDKSetting.PS_Copies, , , , False)
					End If
					' Screen updating goes back to the caller's value before the optional preview,
					' so the base RunPrint runs with the user's setting.
					m_appliObj.ScreenUpdating = bScreenUpdating
					If SDKSetting.PS_Preview Then
						MyBase.RunPrint()
					End If
				Catch comEx As COMException When comEx.ErrorCode = -2146827284
					TraceOut("CommonExcel.PrintOut() - EXCEPTION")
					TraceOut("    " & comEx.Message)
				End Try

				DoEvents()

				Exit Sub
			End If
			' ===================================================================================
			' 通常の印刷
			' ===================================================================================
			DoEvents()
			' The source custom paper's ID is read again by name, since earlier steps may have
			' recreated that paper.
			If Not SDKSetting.SDKObj.GetPaperSizeID(SrcPaperSizeName, srcPaperSizeID) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			DoEvents()
			printSheet = CType(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
			dummyPrinterName = GetDummyPrinterName()
			If dummyPrinterName <> Nothing Then
				ActivePrinter = dummyPrinterName
			End If
			' The target printer is selected after the optional dummy switch and before the paper
			' ID is set, so the ID is applied while the target printer is active.
			ActivePrinter = TargetPrinter
			printSheet.PageSetup.PaperSize = CType(srcPaperSizeID, Excel.XlPaperSize)
			bChgPrintQuality = ChgPrintQuality(printSheet.PageSetup.PrintQuality, driverPrintQuality)
			If Not m_IsChgPrintQuality And bChgPrintQuality Then
				m_IsChgPrintQuality = True
			End If

			Try
				printSheet.PrintOut(, , SDKSetting.PS_Copies, , , , False)
				m_appliObj.ScreenUpdating = bScreenUpdating
				If SDKSetting.PS_Preview Then
					MyBase.RunPrint()
				End If
			Catch comEx As COMException When comEx.ErrorCode = -2146827284
				TraceOut("CommonExcel.PrintOut() - EXCEPTION")
				TraceOut("    " & comEx.Message)
			Finally
				'マージン等の値をもとに戻す（RestoreUserSettingsでは復元できないため）
				If IsXLRapidAnalysis() Then
					targetSheet.PageSetup.LeftMargin = m_curLM
					targetSheet.PageSetup.RightMargin = m_curRM
					targetSheet.PageSetup.TopMargin = m_curTM
					targetSheet.PageSetup.BottomMargin = m_curBM
					If m_bChangeOrientation Then
						' The orientation is toggled, not set, because only the fact that it was
						' flipped is stored.
						If Me.Orientation = ORIENTATION.PORTRAIT Then
							Me.Orientation = ORIENTATION.LANDSCAPE
						ElseIf Me.Orientation = ORIENTATION.LANDSCAPE Then
							Me.Orientation = ORIENTATION.PORTRAIT
						End If
						SDKSetting.PS_InPaperWidth = m_curPaperWidth
						SDKSetting.PS_InPaperHeight = m_curPaperHeight
						m_bChangeOrientation = False
					End If
				Else
					If (SDKSetting.PS_InPaperWidth <> m_curPaperWidth) Or (SDKSetting.PS_InPaperHeight <> m_curPaperHeight) Then
						targetSheet.PageSetup.LeftMargin = m_curLM
						targetSheet.PageSetup.RightMargin = m_curRM
						targetSheet.PageSetup.TopMargin = m_curTM
						targetSheet.PageSetup.BottomMargin = m_curBM
						If UseHeader Then
							' The header or footer margin is restored only for the side that
							' SetBinding may have moved, as recorded by UseHeader and UseFooter.
							targetSheet.PageSetup.HeaderMargin = m_curHM
						End If
						If UseFooter Then
							targetSheet.PageSetup.FooterMargin = m_curFM
						End If

						SDKSetting.PS_InPaperWidth = m_curPaperWidth
						SDKSetting.PS_InPaperHeight = m_curPaperHeight
					End If
				End If
			End Try
			DoEvents()
		Finally
			' The outer Finally restores screen updating on every exit, including the direct-print
			' Exit Sub and any thrown errors.
			m_appliObj.ScreenUpdating = bScreenUpdating
		End Try

	End Sub

	Public Overrides Function ResetSettings() As Boolean
		' Adds nothing to the base behaviour.
		Return MyBase.ResetSettings
	End Function
#End Region

#Region "プリンタセット メソッド"

	''' <summary>
	''' Excel直接印刷判定	メソッド
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Function IsExcelDirectPrint() As Boolean
		' These three sheet types print on the sheet's own paper, so the size routines return that
		' paper's dimensions and SetAppliPre adds no papers.
		If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Or Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_MANUALBREAKS Or _
		 Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_PROTECTION Then
			Return True
		Else
			Return False
		End If

	End Function
#End Region

#Region "印刷範囲の取得機能"

#Region "アクティブシートに改ページがあるか調べるメソッド"
	''' <summary>
	''' True when the active sheet's paper size is one of the printer driver's papers, the papers whose
	''' size GetPaperSizeInfoFromID gives to the print area calculations.
	''' </summary>
	Private Function ChkExcelPageSize() As Boolean
		Dim paperSizeInfo_com As New LPSDKControllerLib.PAPERSIZEINFO_COM
		' ActiveSheet is late-bound here, so the same call reads the paper ID of a chart sheet as
		' well as a worksheet.
		Return SDKSetting.SDKObj.GetPaperSizeInfoFromID(CUInt(m_appliObj.ActiveSheet.PageSetup.PaperSize), paperSizeInfo_com)
	End Function

	''' <summary>
	''' Narrows the print area to the single last used cell, then counts the vertical and horizontal
	''' page breaks that remain; with a one-cell area any break left is counted as a manual one, so
	''' one manual row break gives 1. Returns -1 when the print area cannot be set.
	''' </summary>
	Private Function ChkManualPageBreaks() As Integer
		Dim savSel As Excel.Range
		Dim lastCell As Excel.Range

		Dim result As Integer = 0
		Dim bDlgAlert As Boolean = Me.m_appliObj.DisplayAlerts		'警告メッセージの表示状態を記憶
		savSel = Me.m_appliObj.ActiveCell				'オリジナルのカーソル位置を記憶
		Dim bScreenUpdating As Boolean = Me.m_appliObj.ScreenUpdating

		' The last used cell is found before screen updating is turned off, and it is selected
		' before the print area changes.
		lastCell = UsedRange().SpecialCells(Excel.XlCellType.xlCellTypeLastCell)

		m_appliObj.ScreenUpdating = False
		lastCell.Select()
		Try
			Me.m_appliObj.DisplayAlerts = False
			Try
				Me.PrintArea = lastCell.Cells.Address

			Catch ex As Exception
				'オブジェクト選択中などで印刷範囲を設定できない
				m_bRestorePrintArea = False
				Return (-1)

			End Try

			result = Me.VPageBreaksCount + Me.HPageBreaksCount

		Finally
			' On every exit, this Finally puts back the original print area (unless cleared
			' above), the alert setting, the selection and screen updating.
			If m_bRestorePrintArea Then
				Me.PrintArea = Me.m_orgPArea
			End If
			Me.m_appliObj.DisplayAlerts = bDlgAlert
			savSel.Select()
			m_appliObj.ScreenUpdating = bScreenUpdating
		End Try

		Return result
	End Function
#End Region

#End Region

#Region "印刷前の予備チェック、及び印刷情報の取得・初期設定"
	''' <summary>
	''' 	アプリの設定の取得・初期設定を行う
	''' </summary>
	''' <returns>
	''' 処理を続行するならTrueを返す
	''' </returns>
	''' <remarks></remarks>
	Public Overrides Function PrintSettingStart() As Boolean
		' Returns False to stop quietly, either when the sheet is blank or when the user answers
		' No. It throws for sheets that cannot be printed, for several selected sheets, and for
		' paper sizes the driver cannot handle. True lets printing go on with m_ExcelSheetType and
		' the snapshots set.
		Dim bIsPublicPaperSize As Boolean
		Dim bContinuePrint As Boolean = True
		Dim manualBreakCount As Integer = 0
		bIsPublicPaperSize = True
		Dim driverPrintQuality As UInteger = 0

		Try

			'カーソルを砂時計にする
			m_curCursor = m_appliObj.Cursor
			m_appliObj.Cursor = Excel.XlMousePointer.xlWait

			' Set before ChkManualPageBreaks, which clears it when the print area cannot be
			' changed.
			m_bRestorePrintArea = True

			Me.m_ExcelSheetType = ChkExcelSheetType()

			If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_BLANK Then
				Return False
			End If

			Select Case Me.m_ExcelSheetType
				Case EXCEL_SHEET_TYPE.EXCEL_SHEET_UNKNOWN
					Throw New ExceptionSheetCanNotPrintXL
			End Select

			' The check runs after the sheet type is known, so a blank sheet returns False before
			' multi-selection is considered.
			If Me.SelectedSheetsCount > 1 Then
				Throw New ExceptionMultiSheetSelectedXL
			End If

			If MyBase.PrintSettingStart = False Then
				Return False
			End If

			' The result is used only on the chart, protected and manual-break paths, which print
			' on the sheet's own paper and so need a driver paper.
			bIsPublicPaperSize = ChkExcelPageSize()

			If Not SDKSetting.SDKObj.GetdmPrintQuality(driverPrintQuality) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If

			UISettings.BindingIsForceDisabled = False

			'計算方法の退避
			Me.m_curCalculation = CType(Me.m_appliObj.Calculation, EXCEL_CALC)
			Dim targetChart As Excel.Chart

			If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
				' Chart の場合
				If Not bIsPublicPaperSize Then
					If AppVersion >= CDec(12.0) Then
						Throw New ExceptionNotPublicPageSizeXL2007
					Else
						Throw New ExceptionNotPublicPageSizeXL
					End If
				End If

				' The wait dialog is closed and events are pumped so the confirmation box is not
				' hidden behind it.
				Me.WaitDlg.CloseDialog()
				DoEvents()

				If MsgBox(My.Resources.Resource.RCSTR_UseGraphData, _
				MsgBoxStyle.YesNo Or MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information) = MsgBoxResult.No Then
					Return False
				End If

				targetChart = CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveChart
				If targetChart Is Nothing Then
					Return False
				End If

				' The chart path saves only the printer, quality and paper, switches to the target
				' printer, and returns without setting m_backupData.
				Me.m_appliObj.Calculation = EXCEL_CALC.xlManual	' 数式が再計算されないようにする
				m_curPrinter = ActivePrinter

				m_orgPrintQuality = targetChart.PageSetup.PrintQuality
				m_orgPaperSize = targetChart.PageSetup.PaperSize

				If Me.ActivePrinter <> Me.TargetPrinter Then
					ActivePrinter = TargetPrinter
				End If

				m_IsChgPrintQuality = ChgPrintQuality(targetChart.PageSetup.PrintQuality, driverPrintQuality)
				Return True

			ElseIf Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_PROTECTION Then
				Dim sMessage As String

				If Not bIsPublicPaperSize Then
					If AppVersion >= CDec(12.0) Then
						Throw New ExceptionNotPublicPageSizeXL2007
					Else
						Throw New ExceptionNotPublicPageSizeXL
					End If
				End If

				If AppVersion >= CDec(12.0) Then
					sMessage = My.Resources.Resource.ERR_AppSettingChangeExcel2007
				Else
					sMessage = My.Resources.Resource.ERR_AppSettingChangeExcel
				End If

				Me.WaitDlg.CloseDialog()
				DoEvents()

				If MsgBox(sMessage, _
				MsgBoxStyle.YesNo Or MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information) = MsgBoxResult.No Then
					Return False
				End If

				Me.m_appliObj.Calculation = EXCEL_CALC.xlManual	' 数式が再計算されないようにする
				m_curPrinter = ActivePrinter

				Dim targetSheet As Excel.Worksheet = CType(CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
				m_orgPrintQuality = targetSheet.PageSetup.PrintQuality
				m_orgPaperSize = targetSheet.PageSetup.PaperSize

				If Me.ActivePrinter <> Me.TargetPrinter Then
					ActivePrinter = TargetPrinter
				End If

				m_IsChgPrintQuality = ChgPrintQuality(targetSheet.PageSetup.PrintQuality, driverPrintQuality)
				Return True

			End If


			' Everything below runs only for normal worksheets.
			UserPaparSpaceAllocate()

			' シートオブジェクトの参照
			Dim curSheet As Excel.Worksheet
			curSheet = CType(CType(Me.m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)

			' シートオブジェクト内の各要素を退避する
			'Application.EnableEvents（Boolean型）
			m_curEnableEvents = Me.m_appliObj.EnableEvents
			'Application.ActiveWindow.View（XlWindowView型）
			m_curView = CType(Me.m_appliObj.ActiveWindow.View, EXCEL_WINVIEW)
			'Worksheet.DisplayPageBreaks（Boolean型）
			m_curDisplayPageBreaks = curSheet.DisplayPageBreaks
			'Application.DisplayAlerts（Boolean型）
			m_curDisplayAlerts = Me.m_appliObj.DisplayAlerts
			'Application.ActiveWindow.Zoom（Variant型）
			m_curDisplayZoom = Me.m_appliObj.ActiveWindow.Zoom

			' 数式が再計算されないようにする
			Me.m_appliObj.Calculation = EXCEL_CALC.xlManual
			'Worksheet.PageSetup.CenterHorizontally（Boolean型）
			m_curCenterHorizontally = curSheet.PageSetup.CenterHorizontally
			'Worksheet.PageSetup.CenterVertically（Boolean型）
			m_curCenterVertically = curSheet.PageSetup.CenterVertically
			'Application.ActiveCell(Range型)
			m_curSel = Me.m_appliObj.ActiveCell
			'Application.ActiveWindow.Selection（複数選択に対応するため Object 型）
			Selection = Me.m_appliObj.ActiveWindow.Selection

			m_curPrinter = ActivePrinter

			' Worksheet.PageSetup.PaperSize（Variant型）
			m_orgPaperSize = curSheet.PageSetup.PaperSize
			' The sheet's current paper becomes the source paper ID that the later size and print
			' steps start from.
			SDKSetting.SrcPaperSizeID = CUInt(m_orgPaperSize)
			m_curOrientation = Me.Orientation

			m_orgPArea = PrintArea
			m_curLM = curSheet.PageSetup.LeftMargin
			m_curTM = curSheet.PageSetup.TopMargin
			m_curRM = curSheet.PageSetup.RightMargin
			m_curBM = curSheet.PageSetup.BottomMargin
			m_curHM = curSheet.PageSetup.HeaderMargin
			m_curFM = curSheet.PageSetup.FooterMargin
			m_curLeftHeader = curSheet.PageSetup.LeftHeader
			m_curRightHeader = curSheet.PageSetup.RightHeader
			m_curCenterHeader = curSheet.PageSetup.CenterHeader
			m_curLeftFooter = curSheet.PageSetup.LeftFooter
			m_curRightFooter = curSheet.PageSetup.RightFooter
			m_curCenterFooter = curSheet.PageSetup.CenterFooter

			'   Worksheet.PageSetup.Zoom（Variant型）
			m_curZoom = curSheet.PageSetup.Zoom
			'   Worksheet.PageSetup.FitToPagesWide（Variant型）
			m_curWide = curSheet.PageSetup.FitToPagesWide
			'   Worksheet.PageSetup.FitToPagesTall（Variant型）
			m_curTall = curSheet.PageSetup.FitToPagesTall

			' 印刷品質の退避
			m_orgPrintQuality = curSheet.PageSetup.PrintQuality

			' From version 14, unless the user default is roll paper, the driver settings are
			' committed first, and an already active target printer is bounced through a dummy
			' printer before being selected again. Both branches finish with the target printer
			' active.
			If AppVersion >= CDec(14.0) And Not SDKSetting.SDKObj.IsUserDefaultRollPaper() Then
				' 現在の設定をドライバへ反映
				If Not SDKSetting.CommitSettings() Then
					Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
				End If

				If ActivePrinter = TargetPrinter Then
					' ドライバの印刷品質が使用されるための対応
					Dim dummyPrinterName As String = GetDummyPrinterName()
					If dummyPrinterName <> Nothing Then
						ActivePrinter = dummyPrinterName
					End If
				End If
				ActivePrinter = TargetPrinter
			ElseIf ActivePrinter <> TargetPrinter Then
				ActivePrinter = TargetPrinter
			End If

			' Quality is set only after the target printer is active, so the driver value is
			' applied under the target printer.
			m_IsChgPrintQuality = ChgPrintQuality(curSheet.PageSetup.PrintQuality, driverPrintQuality)

			' Set before the manual-break probe, so a failure from here on still lets
			' PrintSettingEnd restore the snapshot.
			m_backupData = True

			manualBreakCount = ChkManualPageBreaks()

			' One or more breaks requires a driver paper and the user's consent; on Yes the sheet
			' type becomes manual breaks, which switches RunPrint and the size routines to the
			' direct path.
			If manualBreakCount >= 1 Then
				If Not bIsPublicPaperSize Then
					If AppVersion >= CDec(12.0) Then
						Throw New ExceptionNotPublicPageSizeXL2007
					Else
						Throw New ExceptionNotPublicPageSizeXL
					End If
				End If

				' 改ページが存在する場合
				Me.WaitDlg.CloseDialog()
				DoEvents()
				If MsgBox(My.Resources.Resource.RCSTR_UseManualPageBreaks, _
					MsgBoxStyle.YesNo Or MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information) = MsgBoxResult.No Then
					' ユーザーが印刷中止を選択した場合
					bContinuePrint = False
				Else
					' ユーザーが印刷継続を選択した場合
					Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_MANUALBREAKS
				End If
			ElseIf manualBreakCount = -1 Then
				'選択モードの場合、改ページが存在するかどうかの判定が出来ない
				Throw New ExceptionInObjectSelectionModeXL
			End If

			' With no breaks and an existing print area, the user's answer both sets bUsePrintArea
			' and decides the return: No gives False, Yes gives True.
			If manualBreakCount = 0 And bContinuePrint Then		' 改ページが存在しない場合のチェック
				If PrintArea <> "" Then
					'印刷範囲が設定されている状態
					Me.WaitDlg.CloseDialog()
					DoEvents()

					If MsgBoxResult.No = MsgBox(My.Resources.Resource.RCSTR_UsePrintRage, _
							MsgBoxStyle.YesNo Or MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information) Then
						Me.bUsePrintArea = False
						Return False
					Else
						Me.bUsePrintArea = True
						Return True
					End If
				Else
					'印刷範囲が設定されていない状態
					Me.bUsePrintArea = False
				End If
			End If
			Return bContinuePrint

		Finally
			' カーソルを元に戻す
			m_appliObj.Cursor = m_curCursor
		End Try

	End Function
#End Region

#Region "印刷後の後処理（復帰機能）"
	''' <summary>
	''' 	ユーザー設定を復帰させる
	''' </summary>
	''' <remarks></remarks>
	Public Overrides Sub PrintSettingEnd(ByVal bCancel As Boolean)
		' オリジナルの環境設定を復帰する
		If Me.RestoreUserSettings Then
			' Only a completed full restore clears the backup flag; chart and protected paths
			' leave it False throughout.
			m_backupData = False
		End If

		m_curPrinter = Nothing

		MyBase.PrintSettingEnd(bCancel)
	End Sub
#End Region

#Region "オリジナルのアプリ設定を復帰する（Excel）"
	''' <summary>
	''' オリジナルの環境設定を復帰する工程
	''' </summary>
	''' <returns>
	''' True:退避データを復元した
	''' False:退避データを復元していない
	''' </returns>
	''' <remarks></remarks>
	Public Function RestoreUserSettings() As Boolean
		' With backup data, the main block restores view, alerts, printer, quality, orientation,
		' selection, paper, print area, zoom and fit. With rapid analysis it also restores margins
		' and headers, then jumps past the second printer and quality block to the calculation
		' step. Without backup data, only that second block and the calculation step run.
		Dim bRestored As Boolean = False
		'**************************************************
		'* シート オブジェクトの参照
		'**************************************************
		Dim CurSheet As Excel.Worksheet = TryCast(Me.m_appliObj.ActiveSheet, Excel.Worksheet)

		If m_backupData Then
			Try
				m_appliObj.ScreenUpdating = False
				m_appliObj.EnableEvents = False

				' The window is switched to page break preview here, and the Finally block later
				' sets the saved view, so the saved view is applied last.
				If AppVersion >= CDec(12.0) Then
					ChangeActiveWindowView2007()
				Else
					' Excel 2003 以前の場合
					Dim curDlgAlert As Boolean
					curDlgAlert = Me.m_appliObj.DisplayAlerts
					Me.m_appliObj.DisplayAlerts = False
					Try
						Me.m_appliObj.ActiveWindow.View = EXCEL_WINVIEW.xlPageBreakPreview
					Finally
						Me.m_appliObj.DisplayAlerts = curDlgAlert
					End Try

				End If

				'Application.DisplayAlerts（Boolean型）
				Me.m_appliObj.DisplayAlerts = m_curDisplayAlerts

				' If the printer cannot be restored, the error is shown and the current printer is
				' stored as m_curPrinter, so the later printer restore uses that name.
				Try
					If Me.m_curPrinter <> Nothing Then
						ActivePrinter = m_curPrinter
					End If
				Catch ex As Exception
					Dim recoveryError As New ExceptionPrinterRecovery(ex)	'プリンタ復元処理における例外
					recoveryError.ShowErrMsgBox()
					m_curPrinter = ActivePrinter
				End Try

				If m_IsChgPrintQuality Then
					Try
						' A failure to restore print quality is ignored, so the remaining settings
						' are still restored.
						CurSheet.PageSetup.PrintQuality = m_orgPrintQuality
					Catch ex As Exception
					End Try
				End If

				Me.Orientation = m_curOrientation

				' 選択状態の復元
				' Range / DrawingObjects / その他
				If TypeOf Me.Selection Is Excel.Range Then
					CType(Me.Selection, Excel.Range).Select()
					m_curSel.Activate()

				ElseIf TypeOf Me.Selection Is Excel.DrawingObjects Then
					CType(Me.Selection, Excel.DrawingObjects).ShapeRange.Select()

				ElseIf Me.Selection IsNot Nothing Then
					' 上記以外の型
					Me.Selection.Select()
				End If

				Dim sheet4SetPs As Excel.Worksheet
				sheet4SetPs = CType(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
				Try
					' A paper ID the printer no longer accepts raises an error, which is ignored
					' so the rest of the restore continues.
					sheet4SetPs.PageSetup.PaperSize = CType(m_orgPaperSize, Excel.XlPaperSize)
				Catch ex As Exception
				End Try

				If m_bRestorePrintArea Then
					sheet4SetPs.PageSetup.PrintArea = m_orgPArea
				End If


				'   Worksheet.PageSetup.Zoom（Variant型）
				sheet4SetPs.PageSetup.Zoom = m_curZoom
				'   Worksheet.PageSetup.FitToPagesWide（Variant型）
				sheet4SetPs.PageSetup.FitToPagesWide = m_curWide
				'   Worksheet.PageSetup.FitToPagesTall（Variant型）
				sheet4SetPs.PageSetup.FitToPagesTall = m_curTall

				If IsXLRapidAnalysis() Then
					sheet4SetPs.PageSetup.LeftMargin = m_curLM
					sheet4SetPs.PageSetup.RightMargin = m_curRM
					sheet4SetPs.PageSetup.TopMargin = m_curTM
					sheet4SetPs.PageSetup.BottomMargin = m_curBM

					sheet4SetPs.PageSetup.LeftHeader = m_curLeftHeader
					sheet4SetPs.PageSetup.RightHeader = m_curRightHeader
					sheet4SetPs.PageSetup.CenterHeader = m_curCenterHeader
					sheet4SetPs.PageSetup.LeftFooter = m_curLeftFooter
					sheet4SetPs.PageSetup.RightFooter = m_curRightFooter
					sheet4SetPs.PageSetup.CenterFooter = m_curCenterFooter
				End If

				bRestored = True
				' Leaving the Try with GoTo still runs the Finally block, and it skips the second
				' printer and quality restore, which this block has already done.
				GoTo RestoreCalc

			Catch ex As Exception
				' 想定外の例外を外部に送り出す
				Throw ex
			Finally
				' Runs whether the restore finished or threw: it puts back the view, page-break
				' display, events, window zoom, centering and cursor.
				Me.m_appliObj.ActiveWindow.View = Me.m_curView

				'Worksheet.DisplayPageBreaks（Boolean型）
				CurSheet.DisplayPageBreaks = m_curDisplayPageBreaks
				'Application.EnableEvents（Boolean型）
				m_appliObj.EnableEvents = m_curEnableEvents

				'Application.ActiveWindow.Zoom（Variant型）
				Me.m_appliObj.ActiveWindow.Zoom = m_curDisplayZoom
				'Worksheet.PageSetup.CenterHorizontally（Boolean型）
				CurSheet.PageSetup.CenterHorizontally = m_curCenterHorizontally
				'Worksheet.PageSetup.CenterVertically（Boolean型）
				CurSheet.PageSetup.CenterVertically = m_curCenterVertically
				If m_curCursor <> m_appliObj.Cursor Then
					m_appliObj.Cursor = m_curCursor
				End If
			End Try
		End If

		' Reached only without backup data, which is the chart and protected path; it restores the
		' printer and the chart's or sheet's print quality and ignores quality errors.
		Try
			If Me.m_curPrinter <> Nothing Then
				ActivePrinter = m_curPrinter
			End If
		Catch ex As Exception
			Dim recoveryError As New ExceptionPrinterRecovery(ex)	'プリンタ復元処理における例外
			recoveryError.ShowErrMsgBox()
		End Try

		Try
			If m_IsChgPrintQuality Then
				If Me.m_ExcelSheetType = EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
					Dim targetChart As Excel.Chart = m_appliObj.ActiveChart
					targetChart.PageSetup.PrintQuality = m_orgPrintQuality
				Else
					' シートの場合
					CurSheet.PageSetup.PrintQuality = m_orgPrintQuality
				End If
			End If
		Catch ex As Exception
		End Try
RestoreCalc:

		Try
			' CType(Nothing, EXCEL_CALC) is zero, which no member has, so zero means the mode was
			' never captured and the calculation mode is left alone.
			If Not m_curCalculation = CType(Nothing, EXCEL_CALC) Then
				If Not Me.m_appliObj.Calculation = m_curCalculation Then
					Me.m_appliObj.Calculation = m_curCalculation
				End If
			End If
		Catch ex As Exception
		End Try

		Return bRestored
	End Function

	''' <summary>
	''' Excel's large-operation prompt setting is read and written late-bound through CObj and is
	''' turned off only while switching to page break preview. One failure is traced and retried
	''' after DoEvents; a second failure is traced and ignored; the original setting is put back in
	''' Finally.
	''' </summary>
	Private Sub ChangeActiveWindowView2007()
		Dim bLargeOperationAlert As Boolean = CBool(CObj(m_appliObj).EnableLargeOperationAlert)
		Try
			CObj(m_appliObj).EnableLargeOperationAlert = False
			m_appliObj.ActiveWindow.View = EXCEL_WINVIEW.xlPageBreakPreview
		Catch ex2 As Exception
			TraceOut("CommonExcel.ChangeActiveWindowView2007 - EXCEPTION(catch and retry)({0})", ex2.GetType.ToString)
			TraceOut("    " & ex2.Message)
			TraceOut("    " & ex2.StackTrace)

			' 例外が発生した場合はリトライする
			Try
				DoEvents()
				m_appliObj.ActiveWindow.View = EXCEL_WINVIEW.xlPageBreakPreview
			Catch ex3 As Exception
				TraceOut("CommonExcel.ChangeActiveWindowView2007 - EXCEPTION2(catch and ignore)({0})", ex3.GetType.ToString)
				TraceOut("    " & ex3.Message)
				TraceOut("    " & ex3.StackTrace)

			End Try
		Finally
			CObj(m_appliObj).EnableLargeOperationAlert = bLargeOperationAlert
		End Try
	End Sub

#End Region

#End Region

#Region "用紙サイズ 取得処理"

	''' <summary>
	''' Set by IsChangeMargin when the header or footer has text; SetBinding may clear the other
	''' flag, and RunPrint uses them to restore only the moved header or footer margin.
	''' </summary>
	Private m_bUseHeader As Boolean
	Private m_bUseFooter As Boolean

	''' <summary>
	''' Registers psize under the source or destination name, alternating on each call: source,
	''' destination, source, and so on. The sheet is then switched to that paper's ID. When the
	''' sheet already shows that ID, A4 is set first so Excel takes up the new dimensions.
	''' </summary>
	Private Function AddSetBasePaper(ByVal psize As System.Drawing.Size) As Boolean
		Dim result As Boolean
		Dim paperName As String
		If m_bNextPaperIsSrc Then
			paperName = SrcPaperSizeName
		Else
			paperName = DstPaperSizeName
		End If
		m_bNextPaperIsSrc = Not m_bNextPaperIsSrc
		AddPaperSize(paperName, psize)
		Dim paperID As UInteger
		If Not SDKSetting.SDKObj.GetPaperSizeID(paperName, paperID) Then
			Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
		End If
		' 同じIDの場合は一度別の用紙を設定して変更を反映させる
		If PaperSize = paperID Then
			PaperSize = Excel.XlPaperSize.xlPaperA4
		End If
		PaperSize = CType(paperID, Excel.XlPaperSize)
		Return result
	End Function

	''' <summary>
	''' Besides resetting the zoom to 100, this removes every manual page break on the active
	''' worksheet; it does nothing when the active sheet is not a worksheet.
	''' </summary>
	Private Sub ResetPageSetupZoom()
		Dim curSheet As Excel.Worksheet = TryCast(m_appliObj.ActiveSheet, Excel.Worksheet)
		If curSheet IsNot Nothing Then
			curSheet.PageSetup.Zoom = 100
			curSheet.ResetAllPageBreaks()
		End If
	End Sub

	''' <summary>
	''' When both directions overflow, the smaller scale becomes the zoom and the other scale the
	''' base. Only one paper dimension grows, by (zoom + 1) / baseScale. For example, scaleV 60 with
	''' no horizontal overflow turns a portrait height of 4000 into Ceiling(4000 * 61 / 100) = 2440.
	''' The result is clamped to the driver limits and the zoom is applied to the sheet.
	''' </summary>
	Private Function GetPrintAreaSize_ChgZoom(ByVal psize As System.Drawing.Size, ByVal bPrintV As Boolean, ByVal bPrintH As Boolean, ByVal scaleV As Integer, ByVal scaleH As Integer) As System.Drawing.Size
		Dim bChgV, bChgH As Boolean
		Dim zoom As Integer = 100
		Dim baseScale As Integer = 100
		bChgH = False
		bChgV = False
		If bPrintV And bPrintH Then
			If scaleV < scaleH Then
				bChgV = True
				zoom = scaleV
				baseScale = scaleH
			Else
				bChgH = True
				zoom = scaleH
				baseScale = scaleV
			End If
		ElseIf bPrintV Then
			bChgV = True
			zoom = scaleV
			baseScale = 100
		Else
			bChgH = True
			zoom = scaleH
			baseScale = 100
		End If

		If bChgH Then
			If Orientation = ORIENTATION.PORTRAIT Then
				psize.Width = CInt(Math.Ceiling(psize.Width * (zoom + 1) / baseScale))
			Else
				psize.Height = CInt(Math.Ceiling(psize.Height * (zoom + 1) / baseScale))
			End If
		End If
		If bChgV Then
			If Orientation = ORIENTATION.PORTRAIT Then
				psize.Height = CInt(Math.Ceiling(psize.Height * (zoom + 1) / baseScale))
			Else
				psize.Width = CInt(Math.Ceiling(psize.Width * (zoom + 1) / baseScale))
			End If
		End If

		psize.Width = Math.Max(psize.Width, SDKSetting.DrvUDPMinSize.Width)
		Dim curSheet As Excel.Worksheet
		psize.Height = Math.Max(psize.Height, SDKSetting.DrvUDPMinSize.Height)
		psize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
		psize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)

		curSheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
		curSheet.PageSetup.Zoom = zoom
		Return psize
	End Function

	''' <summary>
	''' Returns the empty Size as a failure marker, which callers compare with =. At or below
	''' MIN_SCALE it fails outright. A direction already at the maximum paper only asks about scales
	''' at or below LIMIT_SCALE. Otherwise a scale of 100 means the drag-off had no effect and is an
	''' error, and any other scale enlarges one dimension by 100 / (scale - 1).
	''' </summary>
	Private Function GetPrintAreaSize_ChkScale(ByVal psize As System.Drawing.Size, ByVal scale As Integer, ByVal bMax As Boolean, ByVal bVertical As Boolean) As System.Drawing.Size
		Dim emptySize As System.Drawing.Size
		If scale <= MIN_SCALE Then
			MsgBox(My.Resources.Resource.ERR_CanNotCreatePaperSize, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
			Return emptySize
		End If

		If bMax Then
			If scale <= LIMIT_SCALE Then
				If Not m_bSmallScaleAccepted Then
					If MsgBoxResult.Yes = MsgBox(My.Resources.Resource.ERR_VerySmallScale, MsgBoxStyle.YesNo Or MsgBoxStyle.Information, My.Resources.Resource.RCSTR_Information) Then
						m_bSmallScaleAccepted = True
					Else
						m_bSmallScaleAccepted = False
						Return emptySize
					End If
				End If
			End If
		Else
			If scale = 100 Then
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return emptySize
			End If
			If Orientation = ORIENTATION.PORTRAIT And bVertical Or Orientation = ORIENTATION.LANDSCAPE And Not bVertical Then
				' For example, a width of 3000 with scale 75 becomes Ceiling(3000 * 100 / 74) =
				' 4055; which dimension grows depends on orientation and bVertical.
				psize.Width = CInt(Math.Ceiling(psize.Width * 100 / (scale - 1)))
			Else
				psize.Height = CInt(Math.Ceiling(psize.Height * 100 / (scale - 1)))
			End If
		End If

		ResetPageSetupZoom()
		Return psize
	End Function

	''' <summary>
	''' Exchanges the two integers through their ByRef arguments; callers pass the Width and Height
	''' fields of a Size variable.
	''' </summary>
	Private Shared Sub SwapSize(ByRef psizeX As Integer, ByRef psizeY As Integer)
		Dim tmp As Integer = psizeX
		psizeX = psizeY
		psizeY = tmp
	End Sub

	''' <summary>
	''' Goes through the Orientation property, so it flips the chart's or the sheet's page setup
	''' according to m_ExcelSheetType.
	''' </summary>
	Private Sub SwapOrientation()
		If Orientation = ORIENTATION.PORTRAIT Then
			Orientation = ORIENTATION.LANDSCAPE
		Else
			Orientation = ORIENTATION.PORTRAIT
		End If
	End Sub

	''' <summary>
	''' When both directions are already at the maximum, it only clamps. Otherwise it checks the
	''' directions not at the maximum for overflow: width and height map to V and H in portrait and
	''' the other way round in landscape. With no overflow it clamps; with overflow it sets a
	''' clamped paper and drags off the breaks. The zoom Excel then shows becomes the scale for that
	''' direction, returned through the ByRef arguments.
	''' </summary>
	Private Function GetPrintAreaSize_ChkUserPaperMaxOver(ByVal psize As System.Drawing.Size, ByRef bPrintV As Boolean, ByRef bPrintH As Boolean, ByRef scaleV As Integer, ByRef scaleH As Integer, ByVal bMaxV As Boolean, ByVal bMaxH As Boolean) As System.Drawing.Size
		Dim bBreakPartial, bOverV, bOverH As Boolean
		Dim curSheet As Excel.Worksheet
		Dim zoomV As Integer = 100
		Dim zoomH As Integer = 100
		bBreakPartial = False
		curSheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
		bOverH = False
		bOverV = False

		' A direction already at maximum paper size is marked as needing a zoom, so
		' GetPrintAreaSize_ChgZoom is applied to it afterwards.
		If bMaxV Then
			bPrintV = True
		End If
		If bMaxH Then
			bPrintH = True
		End If

		Dim maxSize As System.Drawing.Size
		If bMaxV And bMaxH Then
			psize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
			psize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)
			Return psize
		End If

		If Orientation = ORIENTATION.PORTRAIT Then
			If Not bMaxV And psize.Width > SDKSetting.DrvUDPMaxSize.Width Then
				bOverV = True
			End If
			If Not bMaxH And psize.Height > SDKSetting.DrvUDPMaxSize.Height Then
				bOverH = True
			End If
		Else
			If Not bMaxH And psize.Width > SDKSetting.DrvUDPMaxSize.Width Then
				bOverH = True
			End If
			If Not bMaxV And psize.Height > SDKSetting.DrvUDPMaxSize.Height Then
				bOverV = True
			End If
		End If

		If bOverH Or bOverV Then
			maxSize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
			maxSize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)
			AddSetBasePaper(maxSize)
		Else
			psize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
			psize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)
			Return psize
		End If

		Dim emptySize As System.Drawing.Size
		If bOverV Then
			If Not GetPrintAreaSize_ChkDragOffToRight(VPageBreaksCount(), bBreakPartial) Then
				Return emptySize
			End If
			' The zoom is read after the drag-off, since that is the value Excel settled on for
			' the clamped paper.
			zoomV = CInt(curSheet.PageSetup.Zoom)
			bPrintV = True
			scaleV = zoomV
		End If
		If bOverH Then
			If Not GetPrintAreaSize_ChkDragOffToDown(HPageBreaksCount(), bBreakPartial) Then
				Return emptySize
			End If
			zoomH = CInt(curSheet.PageSetup.Zoom)
			bPrintH = True
			scaleH = zoomH
		End If

		psize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
		psize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)
		Return psize
	End Function

	''' <summary>
	''' Sets the paper and counts the breaks; no breaks in either direction means the data fits on
	''' one page. Otherwise the zoom and breaks are reset, and when the zoom was not 100 the breaks
	''' are counted again so the ByRef counts match the unzoomed layout.
	''' </summary>
	Private Function GetPrintAreaSize_ChkPageIn1x1(ByVal psize As System.Drawing.Size, ByRef vPageBreaksTmp As Integer, ByRef hPageBreaksTmp As Integer) As Boolean
		Dim zoom As Integer
		Dim curSheet As Excel.Worksheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
		zoom = CInt(curSheet.PageSetup.Zoom)
		AddSetBasePaper(psize)
		vPageBreaksTmp = VPageBreaksCount()
		hPageBreaksTmp = HPageBreaksCount()
		If vPageBreaksTmp <> 0 Or hPageBreaksTmp <> 0 Then
			ResetPageSetupZoom()
			If zoom <> 100 Then
				vPageBreaksTmp = VPageBreaksCount()
				hPageBreaksTmp = HPageBreaksCount()
			End If
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Keeps the paper portrait-shaped: a 5000 by 3000 size flips the page orientation and becomes
	''' 3000 by 5000.
	''' </summary>
	Private Sub GetPrintAreaSize_ChkHorizontallyLong(ByRef psize As System.Drawing.Size)
		If psize.Width > psize.Height Then
			SwapOrientation()
			SwapSize(psize.Width, psize.Height)
		End If
	End Sub

	''' <summary>
	''' Treats each original break count as a page count and sizes the paper as printable area times
	''' pages plus margins, capped at the driver maximum. It then shrinks until Excel shows a break
	''' again in each unfinished direction: no break means the paper is still larger than needed. A
	''' count of 0 or 1 finishes that direction at once.
	''' </summary>
	Private Function GetPrintAreaSize_CalcBasePaperSize_B(ByVal vPageBreaksOrg As Integer, ByVal hPageBreaksOrg As Integer, ByVal baseAPaperAreaX As Integer, ByVal baseAPaperAreaY As Integer, ByRef vPageBreaksTmp As Integer, ByRef hPageBreaksTmp As Integer, ByVal psize As System.Drawing.Size, ByVal timeCnt As CommonBase.TimeCounter) As System.Drawing.Size
		Dim calcSize As System.Drawing.Size
		Dim emptySize As System.Drawing.Size
		Dim bHDone, bVDone As Boolean
		Dim bottomM As Integer
		Dim bError As Boolean = False
		Dim hPages, leftM, rightM, topM, stepCount As Integer
		Dim vPages As Integer = vPageBreaksOrg
		hPages = hPageBreaksOrg
		bHDone = False
		bVDone = False
		stepCount = 0
		' Margins become hundredths of a centimetre, matching the area values the caller worked
		' out at the minimum paper size.
		leftM = CInt(Int(LeftMargin * 100 + 0.5))
		topM = CInt(Int(TopMargin * 100 + 0.5))
		rightM = CInt(Int(RightMargin * 100 + 0.5))
		bottomM = CInt(Int(BottomMargin * 100 + 0.5))

		If vPageBreaksOrg <= 1 Then
			bVDone = True
			vPageBreaksTmp = vPageBreaksOrg
		End If
		If hPageBreaksOrg <= 1 Then
			bHDone = True
			hPageBreaksTmp = hPageBreaksOrg
		End If

		calcSize.Width = baseAPaperAreaX * vPages + (leftM + rightM)
		calcSize.Height = baseAPaperAreaY * hPages + (topM + bottomM)

		' In landscape the width and height are swapped before the paper is set, so the height is
		' capped against the maximum width and the width against the maximum height.
		If Orientation = ORIENTATION.LANDSCAPE Then
			If calcSize.Height > SDKSetting.DrvUDPMaxSize.Width Then
				hPages = CInt(Math.Ceiling((SDKSetting.DrvUDPMaxSize.Width - (topM + bottomM)) / baseAPaperAreaY))
			End If
			If calcSize.Width > SDKSetting.DrvUDPMaxSize.Height Then
				vPages = CInt(Math.Ceiling((SDKSetting.DrvUDPMaxSize.Height - (leftM + rightM)) / baseAPaperAreaX))
			End If
		Else
			If calcSize.Width > SDKSetting.DrvUDPMaxSize.Width Then
				vPages = CInt(Math.Ceiling((SDKSetting.DrvUDPMaxSize.Width - (leftM + rightM)) / baseAPaperAreaX))
			End If
			If calcSize.Height > SDKSetting.DrvUDPMaxSize.Height Then
				hPages = CInt(Math.Ceiling((SDKSetting.DrvUDPMaxSize.Height - (topM + bottomM)) / baseAPaperAreaY))
			End If
		End If

		Do
			If Not bVDone Then
				psize.Width = baseAPaperAreaX * vPages + (leftM + rightM)
			End If
			If Not bHDone Then
				psize.Height = baseAPaperAreaY * hPages + (topM + bottomM)
			End If
			If Orientation = ORIENTATION.LANDSCAPE Then
				SwapSize(psize.Width, psize.Height)
			End If
			psize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
			psize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)
			AddSetBasePaper(psize)

			If Not bVDone Then
				vPageBreaksTmp = VPageBreaksCount()
				If vPageBreaksTmp = 0 Then
					' Pages drop by a tenth, rounded down, or by one when that is zero: 25 goes to
					' 23, then 21, and so on; below 10 it falls one at a time. Reaching 0 ends the
					' loop with the error message.
					stepCount = CInt(Math.Floor(vPages / 10))
					If stepCount = 0 Then
						vPages = vPages - 1
					Else
						vPages = vPages - stepCount
					End If
					If vPages <= 0 Then
						bError = True
						Exit Do
					End If
				Else
					bVDone = True
				End If
			End If

			If Not bHDone Then
				hPageBreaksTmp = HPageBreaksCount()
				If hPageBreaksTmp = 0 Then
					stepCount = CInt(Math.Floor(hPages / 10))
					If stepCount = 0 Then
						hPages = hPages - 1
					Else
						hPages = hPages - stepCount
					End If
					If hPages <= 0 Then
						bError = True
						Exit Do
					End If
				Else
					bHDone = True
				End If
			End If

			' The swap is undone only when another pass follows, so the size returned keeps the
			' landscape swap applied.
			If Not bHDone Or Not bVDone Then
				If Orientation = ORIENTATION.LANDSCAPE Then
					SwapSize(psize.Width, psize.Height)
				End If
				' A timeout is checked only between passes; a cancel returns the empty size with
				' the last tried paper still set on the sheet.
				If CheckElapsedTime(timeCnt) Then
					Return emptySize
				End If
			End If
		Loop While Not bVDone Or Not bHDone

		If bError Then
			MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
			Return emptySize
		End If
		Return psize
	End Function

	''' <summary>
	''' Shows PaperCalcTimeOver, owned by WizardDlgCur, once the counter reports time over and the
	''' timeout has not already been checked; only a Cancel result returns True, which tells callers
	''' to stop.
	''' </summary>
	Private Function CheckElapsedTime(ByVal timeCounter As CommonBase.TimeCounter) As Boolean
		If timeCounter.IsAlreadyCheckedTimeout Then
			Return False
		End If
		If Not timeCounter.IsTimeOver Then
			Return False
		End If
		Dim dlg As New PaperCalcTimeOver(Me)
		dlg.Owner = WizardDlgCur
		If dlg.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Only a partial-extent break is accepted: the first vertical break is dragged to the right up
	''' to vPageBreaksTmp times, and the zoom is checked after each drag because it may fall. A
	''' full-extent break, a zoom at or below MIN_SCALE, an exception, or breaks left afterwards
	''' each show a message and return False. bBreakPartial tells the caller whether the zoom
	''' changed.
	''' </summary>
	Private Function GetPrintAreaSize_ChkDragOffToRight(ByVal vPageBreaksTmp As Integer, ByRef bBreakPartial As Boolean) As Boolean
		If vPageBreaksTmp <> 0 Then
			Dim zoom As Integer
			Dim curSheet As Excel.Worksheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
			Dim vBreak As Excel.VPageBreak
			Try
				' When Excel reports no breaks although the caller counted some, the drag-off step
				' is skipped and counted as a success.
				If curSheet.VPageBreaks.Count <= 0 Then
					Return True
				End If
				vBreak = curSheet.VPageBreaks(1)
			Catch ex As Exception
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return False
			End Try

			If vBreak.Extent = Excel.XlPageBreakExtent.xlPageBreakPartial Then
				bBreakPartial = True
				Dim i As Integer
				Try
					For i = 1 To vPageBreaksTmp
						vBreak.DragOff(Excel.XlDirection.xlToRight, 1)
						If VPageBreaksCount() = 0 Then
							Exit For
						End If
						zoom = CInt(curSheet.PageSetup.Zoom)
						If zoom <= MIN_SCALE Then
							MsgBox(My.Resources.Resource.ERR_CanNotCreatePaperSize, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
							Return False
						End If
					Next
				Catch ex As Exception
					MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
					Return False
				End Try

				If VPageBreaksCount() <> 0 Then
					MsgBox(My.Resources.Resource.ERR_UnKnownData_Retry, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
					Return False
				End If
			Else
				bBreakPartial = False
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return False
			End If
		End If
		Return True
	End Function

	''' <summary>
	''' Mirror of the rightward version for horizontal breaks, dragging the first one downward; it
	''' has the same failure rules and messages.
	''' </summary>
	Private Function GetPrintAreaSize_ChkDragOffToDown(ByVal hPageBreaksTmp As Integer, ByRef bBreakPartial As Boolean) As Boolean
		If hPageBreaksTmp <> 0 Then
			Dim hBreak As Excel.HPageBreak
			Dim zoom As Integer
			Dim curSheet As Excel.Worksheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
			Try
				If curSheet.HPageBreaks.Count <= 0 Then
					Return True
				End If
				hBreak = curSheet.HPageBreaks(1)
			Catch ex As Exception
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return False
			End Try

			If hBreak.Extent = Excel.XlPageBreakExtent.xlPageBreakPartial Then
				bBreakPartial = True
				Dim i As Integer
				Try
					For i = 1 To hPageBreaksTmp
						hBreak.DragOff(Excel.XlDirection.xlDown, 1)
						If HPageBreaksCount() = 0 Then
							Exit For
						End If
						zoom = CInt(curSheet.PageSetup.Zoom)
						If zoom <= MIN_SCALE Then
							MsgBox(My.Resources.Resource.ERR_CanNotCreatePaperSize, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
							Return False
						End If
					Next
				Catch ex As Exception
					MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
					Return False
				End Try

				If HPageBreaksCount() <> 0 Then
					MsgBox(My.Resources.Resource.ERR_UnKnownData_Retry, MsgBoxStyle.Exclamation, My.Resources.Resource.RCSTR_Warning)
					Return False
				End If
			Else
				bBreakPartial = False
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return False
			End If
		End If
		Return True
	End Function

	''' <summary>
	''' Handles data that fits on one page at the minimum size. At zoom 400 the page counts show how
	''' far the data could grow. For example, 2 page columns and 3 page rows give minPages 2: the
	''' printable width is kept, the height is scaled by 3/2, and the zoom becomes 200. If the zoom
	''' ends at 100 or below, or breaks appear, it falls back to baseSize.
	''' </summary>
	Private Function GetPrintAreaSize_SmallData(ByVal curSheet As Excel.Worksheet, ByVal baseSize As System.Drawing.Size) As System.Drawing.Size
		Dim newSize As System.Drawing.Size = baseSize
		Try
			' The zoom is changed in normal view and page break preview is then shown again, so
			' the page breaks are laid out afresh for zoom 400.
			m_appliObj.ActiveWindow.View = Excel.XlWindowView.xlNormalView
			curSheet.PageSetup.Zoom = 400
			m_appliObj.ActiveWindow.View = Excel.XlWindowView.xlPageBreakPreview

			Dim areaSize As System.Drawing.Size
			Dim marginW, marginH As Integer
			Dim scaledSize As System.Drawing.Size
			Dim minPages As Integer
			Dim hPages As Integer = curSheet.VPageBreaks.Count + 1
			Dim vPages As Integer = curSheet.HPageBreaks.Count + 1
			If hPages = 1 And vPages = 1 Then
				Return baseSize
			End If

			minPages = Math.Min(hPages, vPages)
			' Margins are the larger of the sheet margins in hundredths of a centimetre and the
			' driver's own margin size.
			marginW = Math.Max(CInt((LeftMargin + RightMargin) * 100), SDKSetting.DrvMarginSize.Width)
			marginH = Math.Max(CInt((TopMargin + BottomMargin) * 100), SDKSetting.DrvMarginSize.Height)
			Dim zoom As Integer
			areaSize = New System.Drawing.Size(baseSize.Width - marginW, baseSize.Height - marginH)
			scaledSize = New System.Drawing.Size(CInt(areaSize.Width * hPages / minPages), CInt(areaSize.Height * vPages / minPages))
			newSize.Width = scaledSize.Width + marginW
			newSize.Height = scaledSize.Height + marginH

			zoom = CInt(400 / minPages)
			curSheet.PageSetup.Zoom = zoom

			' A result wider than tall is swapped and the page set to landscape before the paper
			' is registered.
			If newSize.Height < newSize.Width Then
				SwapSize(newSize.Width, newSize.Height)
				Orientation = ORIENTATION.LANDSCAPE
			End If

			AddSetBasePaper(newSize)

			If CInt(curSheet.PageSetup.Zoom) <= 100 Or curSheet.HPageBreaks.Count > 0 Or curSheet.VPageBreaks.Count > 0 Then
				ResetPageSetupZoom()
				Return baseSize
			End If
		Finally
		End Try
		Return newSize
	End Function

	''' <summary>
	''' Finds a paper size that fits the used range. It starts from the minimum paper, estimates
	''' pages from the break counts, and shrinks with CalcBasePaperSize_B. It then loops: drag off
	''' breaks to learn the scale, enlarge the paper, check the maximum and apply a zoom. The first
	''' pass makes the page tall and tests for one page; otherwise a second pass ends the loop. The
	''' empty size means failure or cancel.
	''' </summary>
	Public Function GetPrintAreaSize() As System.Drawing.Size
		Dim hPageBreaksTmp, vPageBreaksTmp As Integer
		Dim emptySize As System.Drawing.Size
		Dim bPrintH, bPrintV As Boolean
		Dim orgPrinter As String
		Dim bDlgAlert As Boolean
		Dim psize As System.Drawing.Size
		Dim curSheet As Excel.Worksheet
		Dim orgView As Excel.XlWindowView
		Dim paperSizeInfo_com As LPSDKControllerLib.PAPERSIZEINFO_COM
		Dim baseAPaperAreaX, baseAPaperAreaY As Integer
		Dim bFinish As Boolean
		Dim bottomM As Integer
		Dim bMaxH, bMaxV As Boolean
		Dim hPageBreaksOrg, loopCount As Integer
		Dim lastCell As Excel.Range
		Dim leftM, rightM, scaleH, scaleV As Integer
		Dim timeCnt As CommonBase.TimeCounter
		Dim topM, vPageBreaksOrg As Integer
		Dim bBreakPartialV, bBreakPartialH As Boolean

		' Direct-print sheets keep their own paper, so the SDK dimensions of the original paper ID
		' are returned and nothing on the sheet changes.
		If IsExcelDirectPrint() Then
			SDKSetting.SrcPaperSizeID = CUInt(m_orgPaperSize)
			paperSizeInfo_com = New LPSDKControllerLib.PAPERSIZEINFO_COM
			If Not SDKSetting.SDKObj.GetPaperSizeInfoFromID(SDKSetting.SrcPaperSizeID, paperSizeInfo_com) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			Return New System.Drawing.Size(CInt(paperSizeInfo_com.width), CInt(paperSizeInfo_com.height))
		End If

		bPrintV = False
		bPrintH = False
		curSheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
		orgView = m_appliObj.ActiveWindow.View
		orgPrinter = ActivePrinter
		m_bNextPaperIsSrc = True
		m_bSmallScaleAccepted = False
		bDlgAlert = m_appliObj.DisplayAlerts
		Try
			timeCnt = New CommonBase.TimeCounter()
			timeCnt.StartTimeCount(CONTINUEMESSAGETIME)
			m_appliObj.ScreenUpdating = False
			m_appliObj.EnableEvents = False
			Try
				m_appliObj.ActiveWindow.View = Excel.XlWindowView.xlPageBreakPreview
			Catch ex As Exception
				' A failure with Err.Number 1004 while entering page break preview ends the
				' calculation with the empty size; any other error is rethrown.
				If Err.Number = 1004 Then
					Return emptySize
				End If
				Throw ex
			End Try
			m_appliObj.DisplayAlerts = False

			lastCell = UsedRange().SpecialCells(Excel.XlCellType.xlCellTypeLastCell)
			lastCell.Select()

			If ActivePrinter <> TargetPrinter Then
				ActivePrinter = TargetPrinter
			End If

			' Measurement starts from the plug-in's minimum paper, so the break counts that follow
			' say how many minimum pages the data spans.
			psize = New System.Drawing.Size(ExcelMinSize.Width, ExcelMinSize.Height)
			AddSetBasePaper(psize)
			ResetPageSetupZoom()
			If CheckElapsedTime(timeCnt) Then
				Return emptySize
			End If

			vPageBreaksOrg = VPageBreaksCount()
			hPageBreaksOrg = HPageBreaksCount()
			' With no breaks at the minimum size, the data already fits on one page, and
			' GetPrintAreaSize_SmallData decides how far to enlarge it.
			If vPageBreaksOrg = 0 And hPageBreaksOrg = 0 Then
				psize = GetPrintAreaSize_SmallData(curSheet, psize)
				Return psize
			End If
			If CheckElapsedTime(timeCnt) Then
				Return emptySize
			End If

			leftM = CInt(Int(LeftMargin * 100 + 0.5))
			topM = CInt(Int(TopMargin * 100 + 0.5))
			rightM = CInt(Int(RightMargin * 100 + 0.5))
			bottomM = CInt(Int(BottomMargin * 100 + 0.5))

			If Orientation = ORIENTATION.LANDSCAPE Then
				SwapSize(psize.Width, psize.Height)
			End If
			baseAPaperAreaX = psize.Width - (leftM + rightM)
			baseAPaperAreaY = psize.Height - (topM + bottomM)
			' Margins that leave no printable area on the minimum paper make the page arithmetic
			' impossible, so the calculation stops with an error.
			If baseAPaperAreaX <= 0 Or baseAPaperAreaY <= 0 Then
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return emptySize
			End If

			' Compares the total page height with the total page width. For example, area 1800 by
			' 2600 with 1 horizontal and 3 vertical breaks gives 2600*2 = 5200 against 1800*4 =
			' 7200, so landscape is chosen.
			If baseAPaperAreaY * (hPageBreaksOrg + 1) >= baseAPaperAreaX * (vPageBreaksOrg + 1) Then
				Orientation = ORIENTATION.PORTRAIT
			Else
				Orientation = ORIENTATION.LANDSCAPE
			End If
			ResetPageSetupZoom()
			If CheckElapsedTime(timeCnt) Then
				Return emptySize
			End If

			psize = GetPrintAreaSize_CalcBasePaperSize_B(vPageBreaksOrg, hPageBreaksOrg, baseAPaperAreaX, baseAPaperAreaY, vPageBreaksTmp, hPageBreaksTmp, psize, timeCnt)
			If psize = emptySize Then
				Return emptySize
			End If

			loopCount = 0
			bFinish = False
			scaleV = 100
			scaleH = 100
			bMaxV = False
			bMaxH = False
			Do While Not bFinish
				If vPageBreaksTmp <> 0 Then
					bBreakPartialV = False
					' A direction whose paper dimension already equals the driver maximum is
					' marked as maxed, so GetPrintAreaSize_ChkScale and
					' GetPrintAreaSize_ChkUserPaperMaxOver treat it differently.
					If Orientation = ORIENTATION.PORTRAIT And psize.Width = SDKSetting.DrvUDPMaxSize.Width Then
						bMaxV = True
					ElseIf Orientation = ORIENTATION.LANDSCAPE And psize.Height = SDKSetting.DrvUDPMaxSize.Height Then
						bMaxV = True
					End If
					If Not GetPrintAreaSize_ChkDragOffToRight(vPageBreaksTmp, bBreakPartialV) Then
						Return emptySize
					End If
					If bBreakPartialV Then
						scaleV = CInt(curSheet.PageSetup.Zoom)
						psize = GetPrintAreaSize_ChkScale(psize, scaleV, bMaxV, True)
						If psize = emptySize Then
							Return emptySize
						End If
					End If
				End If

				If hPageBreaksTmp <> 0 Then
					bBreakPartialH = False
					If Orientation = ORIENTATION.PORTRAIT And psize.Height = SDKSetting.DrvUDPMaxSize.Height Then
						bMaxH = True
					ElseIf Orientation = ORIENTATION.LANDSCAPE And psize.Width = SDKSetting.DrvUDPMaxSize.Width Then
						bMaxH = True
					End If
					If Not GetPrintAreaSize_ChkDragOffToDown(hPageBreaksTmp, bBreakPartialH) Then
						Return emptySize
					End If
					If bBreakPartialH Then
						scaleH = CInt(curSheet.PageSetup.Zoom)
						psize = GetPrintAreaSize_ChkScale(psize, scaleH, bMaxH, False)
						If psize = emptySize Then
							Return emptySize
						End If
					End If
				End If

				psize = GetPrintAreaSize_ChkUserPaperMaxOver(psize, bPrintV, bPrintH, scaleV, scaleH, bMaxV, bMaxH)
				If psize = emptySize Then
					Return emptySize
				End If

				If bPrintH Or bPrintV Then
					psize = GetPrintAreaSize_ChgZoom(psize, bPrintV, bPrintH, scaleV, scaleH)
				End If

				' Only the first pass rotates the paper to tall and tests for a single page;
				' whatever the second pass produces is returned.
				If loopCount = 0 Then
					GetPrintAreaSize_ChkHorizontallyLong(psize)
					If GetPrintAreaSize_ChkPageIn1x1(psize, vPageBreaksTmp, hPageBreaksTmp) Then
						bFinish = True
					End If
				Else
					bFinish = True
				End If
				loopCount = loopCount + 1
			Loop
		Finally
			' Puts back the printer, view and alert setting saved above; events and screen
			' updating are set to True, page-break display is turned off and the default cursor is
			' shown, not the earlier values.
			If ActivePrinter <> orgPrinter Then
				ActivePrinter = orgPrinter
			End If
			m_appliObj.ActiveWindow.View = orgView
			curSheet.DisplayPageBreaks = False
			m_appliObj.EnableEvents = True
			m_appliObj.ScreenUpdating = True
			m_appliObj.Cursor = Excel.XlMousePointer.xlDefault
			m_appliObj.DisplayAlerts = bDlgAlert
		End Try
		Return psize
	End Function

	''' <summary>
	''' Same preparation as GetPrintAreaSize, but the paper is worked out in one step by
	''' GetPrintAreaSize2_CalcBasePaperSize_B with no drag-off loop. It also clears
	''' m_bChangeOrientation, so GetPrintAreaSize2_2nd starts with no rotation recorded.
	''' </summary>
	Public Function GetPrintAreaSize2_1st() As System.Drawing.Size
		Dim emptySize As System.Drawing.Size
		Dim orgPrinter As String
		Dim bDlgAlert As Boolean
		Dim psize As System.Drawing.Size
		Dim curSheet As Excel.Worksheet
		Dim orgView As Excel.XlWindowView
		Dim paperSizeInfo_com As LPSDKControllerLib.PAPERSIZEINFO_COM
		Dim baseAPaperAreaX, baseAPaperAreaY, bottomM, hPageBreaksOrg As Integer
		Dim lastCell As Excel.Range
		Dim leftM, rightM As Integer
		Dim timeCnt As CommonBase.TimeCounter
		Dim topM, vPageBreaksOrg As Integer

		If IsExcelDirectPrint() Then
			SDKSetting.SrcPaperSizeID = CUInt(m_orgPaperSize)
			paperSizeInfo_com = New LPSDKControllerLib.PAPERSIZEINFO_COM
			If Not SDKSetting.SDKObj.GetPaperSizeInfoFromID(SDKSetting.SrcPaperSizeID, paperSizeInfo_com) Then
				Throw New ExceptionCriticalError(Nothing)			'　クリティカルエラーにより処理を終了します。
			End If
			Return New System.Drawing.Size(CInt(paperSizeInfo_com.width), CInt(paperSizeInfo_com.height))
		End If

		curSheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
		orgView = m_appliObj.ActiveWindow.View
		orgPrinter = ActivePrinter
		m_bNextPaperIsSrc = True
		bDlgAlert = m_appliObj.DisplayAlerts
		Try
			timeCnt = New CommonBase.TimeCounter()
			timeCnt.StartTimeCount(CONTINUEMESSAGETIME)
			m_appliObj.ScreenUpdating = False
			m_appliObj.EnableEvents = False
			Try
				m_appliObj.ActiveWindow.View = Excel.XlWindowView.xlPageBreakPreview
			Catch ex As Exception
				If Err.Number = 1004 Then
					Return emptySize
				End If
				Throw ex
			End Try
			m_appliObj.DisplayAlerts = False

			lastCell = UsedRange().SpecialCells(Excel.XlCellType.xlCellTypeLastCell)
			lastCell.Select()

			If ActivePrinter <> TargetPrinter Then
				ActivePrinter = TargetPrinter
			End If

			psize = New System.Drawing.Size(ExcelMinSize.Width, ExcelMinSize.Height)
			AddSetBasePaper(psize)
			ResetPageSetupZoom()
			If CheckElapsedTime(timeCnt) Then
				Return emptySize
			End If

			vPageBreaksOrg = VPageBreaksCount()
			hPageBreaksOrg = HPageBreaksCount()
			If vPageBreaksOrg = 0 And hPageBreaksOrg = 0 Then
				psize = GetPrintAreaSize_SmallData(curSheet, psize)
				Return psize
			End If
			If CheckElapsedTime(timeCnt) Then
				Return emptySize
			End If

			leftM = CInt(Int(LeftMargin * 100 + 0.5))
			topM = CInt(Int(TopMargin * 100 + 0.5))
			rightM = CInt(Int(RightMargin * 100 + 0.5))
			bottomM = CInt(Int(BottomMargin * 100 + 0.5))

			If Orientation = ORIENTATION.LANDSCAPE Then
				SwapSize(psize.Width, psize.Height)
			End If
			baseAPaperAreaX = psize.Width - (leftM + rightM)
			baseAPaperAreaY = psize.Height - (topM + bottomM)
			If baseAPaperAreaX <= 0 Or baseAPaperAreaY <= 0 Then
				MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
				Return emptySize
			End If

			If baseAPaperAreaY * (hPageBreaksOrg + 1) >= baseAPaperAreaX * (vPageBreaksOrg + 1) Then
				Orientation = ORIENTATION.PORTRAIT
			Else
				Orientation = ORIENTATION.LANDSCAPE
			End If
			ResetPageSetupZoom()

			psize = GetPrintAreaSize2_CalcBasePaperSize_B(vPageBreaksOrg, hPageBreaksOrg, baseAPaperAreaX, baseAPaperAreaY, psize)
			If psize = emptySize Then
				Return emptySize
			End If
			m_bChangeOrientation = False
		Finally
			If ActivePrinter <> orgPrinter Then
				ActivePrinter = orgPrinter
			End If
			m_appliObj.ActiveWindow.View = orgView
			curSheet.DisplayPageBreaks = False
			m_appliObj.EnableEvents = True
			m_appliObj.ScreenUpdating = True
			m_appliObj.Cursor = Excel.XlMousePointer.xlDefault
			m_appliObj.DisplayAlerts = bDlgAlert
		End Try
		Return psize
	End Function

	''' <summary>
	''' Computes area times pages plus margins, swaps for landscape, halves each side and clamps. It
	''' stores the clamped height in m_swapHeight and then sets the height so that the printable
	''' part has the same proportion as the maximum paper. For example, width 6000, driver margins
	''' 400 by 400 and a maximum of 10000 by 20000 give Int(5600 * 19600 / 9600) = 11433.
	''' </summary>
	Private Function GetPrintAreaSize2_CalcBasePaperSize_B(ByVal vPageBreaksOrg As Integer, ByVal hPageBreaksOrg As Integer, ByVal baseAPaperAreaX As Integer, ByVal baseAPaperAreaY As Integer, ByVal psize As System.Drawing.Size) As System.Drawing.Size
		Dim bottomM As Integer
		Dim bError As Boolean = False
		Dim hPages, leftM, rightM, topM As Integer
		Dim vPages As Integer = vPageBreaksOrg
		hPages = hPageBreaksOrg
		leftM = CInt(Int(LeftMargin * 100 + 0.5))
		topM = CInt(Int(TopMargin * 100 + 0.5))
		rightM = CInt(Int(RightMargin * 100 + 0.5))
		bottomM = CInt(Int(BottomMargin * 100 + 0.5))

		psize.Width = baseAPaperAreaX * vPages + (leftM + rightM)
		psize.Height = baseAPaperAreaY * hPages + (topM + bottomM)

		If Orientation = ORIENTATION.LANDSCAPE Then
			SwapSize(psize.Width, psize.Height)
		End If

		psize.Width = CInt(Int(psize.Width * 0.5))
		psize.Width = Math.Min(psize.Width, SDKSetting.DrvUDPMaxSize.Width)
		psize.Width = Math.Max(psize.Width, SDKSetting.DrvUDPMinSize.Width)
		psize.Height = CInt(Int(psize.Height * 0.5))
		psize.Height = Math.Min(psize.Height, SDKSetting.DrvUDPMaxSize.Height)
		psize.Height = Math.Max(psize.Height, SDKSetting.DrvUDPMinSize.Height)
		m_swapHeight = psize.Height

		' 最大用紙と同じ縦横比にする
		psize.Height = CInt(Int(CLng(psize.Width - SDKSetting.DrvMarginSize.Width) * (SDKSetting.DrvUDPMaxSize.Height - SDKSetting.DrvMarginSize.Height) / (SDKSetting.DrvUDPMaxSize.Width - SDKSetting.DrvMarginSize.Width)))

		Dim emptySize As System.Drawing.Size
		If bError Then
			MsgBox(My.Resources.Resource.ERR_UnKnownData, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
			Return emptySize
		End If
		Return psize
	End Function

	''' <summary>
	''' Copies the input size first, so it can be put back. For non-direct sheets it sets
	''' driver-sized margins, clears headers and footers, centres the page, rotates to match the
	''' rotation setting and applies fit to 1 by 1 page. If breaks remain, it bounces the printer
	''' and tries once more; a second failure undoes the rotation and returns False.
	''' </summary>
	Public Overrides Function GetPrintAreaSize2_2nd(ByRef isUserCanceled As Boolean) As Boolean
		Dim newSize As System.Drawing.Size
		isUserCanceled = False
		m_curPaperWidth = SDKSetting.PS_InPaperWidth
		m_curPaperHeight = SDKSetting.PS_InPaperHeight

		If Not IsExcelDirectPrint() Then
			Dim orgPrinter As String
			Dim bDlgAlert As Boolean
			Dim curSheet As Excel.Worksheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
			orgPrinter = ActivePrinter
			Dim orgView As Excel.XlWindowView = m_appliObj.ActiveWindow.View
			bDlgAlert = m_appliObj.DisplayAlerts
			Try
				m_appliObj.ScreenUpdating = False
				m_appliObj.EnableEvents = False
				Dim hPageBreaksTmp As Integer
				Dim lastCell As Excel.Range
				Dim vPageBreaksTmp As Integer
				Try
					WaitDlg.CloseDialog()
					m_appliObj.ActiveWindow.View = Excel.XlWindowView.xlPageBreakPreview
				Catch ex As Exception
					' A failure with Err.Number 1004 while entering page break preview is reported
					' to the caller as a user cancel.
					If Err.Number = 1004 Then
						isUserCanceled = True
						Return False
					End If
					Throw ex
				End Try
				m_appliObj.DisplayAlerts = False
				' The wait dialog is closed while the view changes and shown again afterwards with
				' KeepValue set.
				WaitDlg.ShowDialog(Nothing, Me.DlgParent)
				WaitDlg.KeepValue = True

				If ActivePrinter <> TargetPrinter Then
					ActivePrinter = TargetPrinter
				End If

				' Each side gets half the driver margin divided by ten, plus 0.1, passed through
				' Mm2Inch and InchesToPoints; a driver margin of 100 gives 5.1 per side.
				curSheet.PageSetup.LeftMargin = m_appliObj.InchesToPoints(Mm2Inch(SDKSetting.DrvMarginSize.Width / 2 / 10 + 0.1))
				curSheet.PageSetup.RightMargin = m_appliObj.InchesToPoints(Mm2Inch(SDKSetting.DrvMarginSize.Width / 2 / 10 + 0.1))
				curSheet.PageSetup.TopMargin = m_appliObj.InchesToPoints(Mm2Inch(SDKSetting.DrvMarginSize.Height / 2 / 10 + 0.1))
				curSheet.PageSetup.BottomMargin = m_appliObj.InchesToPoints(Mm2Inch(SDKSetting.DrvMarginSize.Height / 2 / 10 + 0.1))
				curSheet.PageSetup.LeftHeader = ""
				curSheet.PageSetup.RightHeader = ""
				curSheet.PageSetup.CenterHeader = ""
				curSheet.PageSetup.LeftFooter = ""
				curSheet.PageSetup.RightFooter = ""
				curSheet.PageSetup.CenterFooter = ""
				curSheet.PageSetup.CenterHorizontally = True
				curSheet.PageSetup.CenterVertically = True

				' The page is rotated when the UI rotation setting does not match the current
				' orientation; m_bChangeOrientation records it so RunPrint and the failure path
				' can flip it back.
				If Orientation = ORIENTATION.PORTRAIT Then
					If UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._RIGHT Or UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._LEFT Then
						Orientation = ORIENTATION.LANDSCAPE
						m_bChangeOrientation = True
					End If
				ElseIf Orientation = ORIENTATION.LANDSCAPE Then
					If UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP Or UISettings.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._DOWN Then
						Orientation = ORIENTATION.PORTRAIT
						m_bChangeOrientation = True
					End If
				End If

				lastCell = UsedRange().SpecialCells(Excel.XlCellType.xlCellTypeLastCell)
				lastCell.Select()

				' After a rotation, the saved pre-ratio height becomes the width and the height is
				' recomputed with the maximum paper's proportion; the input paper size is updated
				' to match.
				If m_bChangeOrientation Then
					newSize.Width = m_swapHeight
					newSize.Width = Math.Min(newSize.Width, SDKSetting.DrvUDPMaxSize.Width)
					newSize.Width = Math.Max(newSize.Width, SDKSetting.DrvUDPMinSize.Width)
					newSize.Height = CInt(Int(CLng(newSize.Width - SDKSetting.DrvMarginSize.Width) * (SDKSetting.DrvUDPMaxSize.Height - SDKSetting.DrvMarginSize.Height) / (SDKSetting.DrvUDPMaxSize.Width - SDKSetting.DrvMarginSize.Width)))
					SDKSetting.PS_InPaperWidth = newSize.Width
					SDKSetting.PS_InPaperHeight = newSize.Height
				Else
					newSize.Width = SDKSetting.PS_InPaperWidth
					newSize.Height = SDKSetting.PS_InPaperHeight
				End If

				AddSetBasePaper(newSize)
				ResetPageSetupZoom()
				' Setting Zoom to False makes Excel use the FitToPages values, so the sheet is
				' scaled to one page wide and one tall.
				curSheet.PageSetup.Zoom = False
				curSheet.PageSetup.FitToPagesTall = 1
				curSheet.PageSetup.FitToPagesWide = 1
				curSheet.ResetAllPageBreaks()
				vPageBreaksTmp = VPageBreaksCount()
				hPageBreaksTmp = HPageBreaksCount()

				' If breaks remain, the printer is switched back to the original and then to the
				' target again before the same setup is retried.
				If vPageBreaksTmp <> 0 Or hPageBreaksTmp <> 0 Then
					' プリンタを切り替えて再試行する
					If ActivePrinter <> orgPrinter Then
						ActivePrinter = orgPrinter
					End If
					If ActivePrinter <> TargetPrinter Then
						ActivePrinter = TargetPrinter
					End If
					lastCell = UsedRange().SpecialCells(Excel.XlCellType.xlCellTypeLastCell)
					lastCell.Select()
					AddSetBasePaper(newSize)
					ResetPageSetupZoom()
					curSheet.PageSetup.Zoom = False
					curSheet.PageSetup.FitToPagesTall = 1
					curSheet.PageSetup.FitToPagesWide = 1
					curSheet.ResetAllPageBreaks()
					vPageBreaksTmp = VPageBreaksCount()
					hPageBreaksTmp = HPageBreaksCount()

					If vPageBreaksTmp <> 0 Or hPageBreaksTmp <> 0 Then
						' A second failure flips the orientation back and restores the input size
						' saved on entry before returning False.
						If m_bChangeOrientation Then
							If Orientation = ORIENTATION.PORTRAIT Then
								Orientation = ORIENTATION.LANDSCAPE
							ElseIf Orientation = ORIENTATION.LANDSCAPE Then
								Orientation = ORIENTATION.PORTRAIT
							End If
							SDKSetting.PS_InPaperWidth = m_curPaperWidth
							SDKSetting.PS_InPaperHeight = m_curPaperHeight
							m_bChangeOrientation = False
						End If
						Return False
					End If
				End If
			Finally
				If ActivePrinter <> orgPrinter Then
					ActivePrinter = orgPrinter
				End If
				m_appliObj.ActiveWindow.View = orgView
				curSheet.DisplayPageBreaks = False
				m_appliObj.EnableEvents = True
				m_appliObj.ScreenUpdating = True
				m_appliObj.Cursor = Excel.XlMousePointer.xlDefault
				m_appliObj.DisplayAlerts = bDlgAlert
			End Try
		End If
		Return True
	End Function

	Public Overrides Function IsXLRapidAnalysis() As Boolean
		' Follows the UseXLRapidAnalysis option, which decides whether RunPrint and
		' RestoreUserSettings restore margins and headers unconditionally.
		If Options.UseXLRapidAnalysis Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Returns True when there is more than one printer and a dummy printer other than the target
	''' exists, or when the single installed printer was added by the plug-in or is not supported.
	''' Every other case gives False, including no printers.
	''' </summary>
	Public Overrides Function CheckPlugInExecute() As Boolean
		Dim printerName As String
		Dim printerCount As Integer = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count
		If printerCount > 1 AndAlso GetDummyPrinterName() <> Nothing Then
			Return True
		End If
		If printerCount = 1 Then
			printerName = System.Drawing.Printing.PrinterSettings.InstalledPrinters(0)
			If IsPluginAddPrinterName(printerName) Then
				Return True
			End If
			If Not IsSupportedPrinter(printerName) Then
				Return True
			End If
		End If
		Return False
	End Function

	Public Overrides ReadOnly Property IsExcelSmallData() As Boolean
		Get
			' Either input dimension equal to the minimum paper counts as small data, and so does
			' a sheet zoom above 100 on the non-direct path.
			If SDKSetting.PS_InPaperWidth = ExcelMinSize.Width Then
				Return True
			End If
			If SDKSetting.PS_InPaperHeight = ExcelMinSize.Height Then
				Return True
			End If
			Dim curSheet As Excel.Worksheet
			If Not IsExcelDirectPrint() Then
				curSheet = CType(m_appliObj.ActiveSheet, Excel.Worksheet)
				If 100 < CInt(curSheet.PageSetup.Zoom) Then
					Return True
				End If
			End If
			Return False
		End Get
	End Property

	Public Overrides Sub SetCursorBusy()
		m_appliObj.Cursor = Excel.XlMousePointer.xlWait
	End Sub

	Public Overrides Sub SetCursorIdle()
		m_appliObj.Cursor = Excel.XlMousePointer.xlDefault
	End Sub

	Protected Overrides ReadOnly Property RegPrinterLastSelValueName() As String
		Get
			Return "LastSelectionEXL"
		End Get
	End Property

	Public Overrides Function AdjustPaperID(ByRef srcPaperID As UInteger) As UInteger
		' Returns the ID it was given, so IDs pass through unchanged for this application.
		Return srcPaperID
	End Function

	Public Overrides Property AppScreenUpdating() As Boolean
		Get
			Return m_appliObj.ScreenUpdating
		End Get
		Set(ByVal value As Boolean)
			' DoEvents reads and writes through this property to keep Excel's screen updating
			' unchanged across event processing.
			m_appliObj.ScreenUpdating = value
		End Set
	End Property

	''' <summary>
	''' Calls to this method are dropped unless the DEBUG symbol is defined, and the body is empty.
	''' </summary>
	<Conditional("DEBUG")> _
	Public Shared Sub OutputExcelSettings(ByVal msg As String)
	End Sub

	''' <summary>
	''' Fits the input paper to the roll width. The scale is (roll width minus driver margin) over
	''' (input width minus driver margin); for example, 9140, 200 and 4000 give 8940 / 3800 ≈ 2.35.
	''' At a scale of 1 or less, or when IsChangeMargin is False, only centering and binding are
	''' applied. Otherwise each margin's excess over the driver margin shrinks by the scale and the
	''' paper shrinks by the amount removed.
	''' </summary>
	Public Overrides Sub SetRollFitSize()
		Dim deltaBM, deltaLM, deltaRM, deltaTM As Double
		Dim bScreenUpdating As Boolean = m_appliObj.ScreenUpdating
		Try
			m_appliObj.ScreenUpdating = False
			Dim bChgMargin As Boolean
			Dim drvHM, drvWM, diffW, diffH, scale As Double
			Dim curSheet As Excel.Worksheet

			scale = (CLng(SDKSetting.PS_RollWidthMm10) - SDKSetting.DrvMarginSize.Width) / (SDKSetting.PS_InPaperWidth - SDKSetting.DrvMarginSize.Width)
			' Half the driver margin, taken as hundredths of a centimetre and turned into points,
			' which is the minimum margin kept on each side.
			drvWM = SDKSetting.DrvMarginSize.Width / 2 / 100 * m_appliObj.CentimetersToPoints(1)
			drvHM = SDKSetting.DrvMarginSize.Height / 2 / 100 * m_appliObj.CentimetersToPoints(1)
			bChgMargin = False
			m_curPaperWidth = SDKSetting.PS_InPaperWidth
			m_curPaperHeight = SDKSetting.PS_InPaperHeight

			If Options.DataCentering AndAlso m_ExcelSheetType <> EXCEL_SHEET_TYPE.EXCEL_SHEET_CHART Then
				curSheet = CType(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
				curSheet.PageSetup.CenterHorizontally = True
				DoEvents()
				curSheet.PageSetup.CenterVertically = True
				DoEvents()
			End If

			If scale <= 1 Or Not IsChangeMargin() Then
				ChangeExcelMargin(drvWM, drvHM, deltaLM, deltaRM, deltaTM, deltaBM, bChgMargin, scale)
				Return
			End If

			bChgMargin = True
			If m_curLM > drvWM Then
				' Only the part of a margin above the driver margin is scaled: 72 points against a
				' driver margin of 14.17 points with scale 2 gives (72 - 14.17) / 2 ≈ 28.9 points.
				deltaLM = (m_curLM - drvWM) / scale
			End If
			If m_curRM > drvWM Then
				deltaRM = (m_curRM - drvWM) / scale
			End If
			If m_curTM > drvHM Then
				deltaTM = (m_curTM - drvHM) / scale
			End If
			If m_curBM > drvHM Then
				deltaBM = (m_curBM - drvHM) / scale
			End If

			' The removed margin is converted back to hundredths of a centimetre and taken off the
			' paper; in landscape the horizontal amount comes off the height and the vertical
			' amount off the width.
			diffW = (m_curLM + m_curRM - drvWM * 2 - (deltaLM + deltaRM)) * 100 / m_appliObj.CentimetersToPoints(1)
			diffH = (m_curTM + m_curBM - drvHM * 2 - (deltaTM + deltaBM)) * 100 / m_appliObj.CentimetersToPoints(1)

			If Orientation = ORIENTATION.PORTRAIT Then
				SDKSetting.PS_InPaperWidth -= CInt(Math.Floor(diffW))
				SDKSetting.PS_InPaperHeight -= CInt(Math.Floor(diffH))
			Else
				SDKSetting.PS_InPaperWidth -= CInt(Math.Floor(diffH))
				SDKSetting.PS_InPaperHeight -= CInt(Math.Floor(diffW))
			End If

			FixRollFitPaperSizeMin(deltaLM, deltaRM, deltaTM, deltaBM)
			DoEvents()
			ChangeExcelMargin(drvWM, drvHM, deltaLM, deltaRM, deltaTM, deltaBM, bChgMargin, scale)
		Finally
			DoEvents()
			m_appliObj.ScreenUpdating = bScreenUpdating
		End Try
	End Sub

	''' <summary>
	''' Returns False for any sheet type other than normal, for header or footer text (which also
	''' sets UseHeader or UseFooter), and when the margins together in either direction are no
	''' larger than the driver margin. The flags are only ever set to True here.
	''' </summary>
	Private Function IsChangeMargin() As Boolean
		Dim curSheet As Excel.Worksheet
		Dim bRet As Boolean = True
		curSheet = TryCast(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
		If m_ExcelSheetType <> EXCEL_SHEET_TYPE.EXCEL_SHEET_NORMAL Then
			bRet = False
		End If
		If curSheet IsNot Nothing Then
			Dim headerFooterText As String
			With curSheet.PageSetup
				headerFooterText = .CenterHeader & .LeftHeader & .RightHeader
			End With
			If headerFooterText.Length <> 0 Then
				UseHeader = True
				bRet = False
			End If
			With curSheet.PageSetup
				headerFooterText = .CenterFooter & .LeftFooter & .RightFooter
			End With
			If headerFooterText.Length <> 0 Then
				UseFooter = True
				bRet = False
			End If
			If (m_curLM + m_curRM) / m_appliObj.CentimetersToPoints(1) * 100 <= SDKSetting.DrvMarginSize.Width Or (m_curTM + m_curBM) / m_appliObj.CentimetersToPoints(1) * 100 <= SDKSetting.DrvMarginSize.Height Then
				bRet = False
			End If
		End If
		Return bRet
	End Function

	''' <summary>
	''' Adds any binding first, which can grow the paper and the deltas. Margins are written only
	''' when the paper size differs from the snapshot. With scaled margins, every side becomes the
	''' driver margin plus its delta. Otherwise only the bound edge gains the binding width,
	''' starting from the driver margin when the user's margin was smaller.
	''' </summary>
	Private Sub ChangeExcelMargin(ByVal DrvWM As Double, ByVal DrvHM As Double, ByVal deltaLM As Double, ByVal deltaRM As Double, ByVal deltaTM As Double, ByVal deltaBM As Double, ByVal bChgMargin As Boolean, ByVal Scale As Double)
		Dim binding As Double
		If UISettings.IsBinding Then
			SetBinding(binding, deltaLM, deltaRM, deltaTM, deltaBM, Scale)
		End If

		If SDKSetting.PS_InPaperWidth <> m_curPaperWidth Or SDKSetting.PS_InPaperHeight <> m_curPaperHeight Then
			Dim curSheet As Excel.Worksheet = TryCast(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
			If curSheet Is Nothing Then
				Return
			End If
			DoEvents()
			If bChgMargin Then
				curSheet.PageSetup.LeftMargin = DrvWM + deltaLM
				curSheet.PageSetup.RightMargin = DrvWM + deltaRM
				DoEvents()
				curSheet.PageSetup.TopMargin = DrvHM + deltaTM
				curSheet.PageSetup.BottomMargin = DrvHM + deltaBM
			Else
				Select Case UISettings.BindDirection
					Case BIND_DIRECTION.TOP
						If m_curTM < DrvHM Then
							curSheet.PageSetup.TopMargin = DrvHM + binding
						Else
							curSheet.PageSetup.TopMargin += binding
						End If
					Case BIND_DIRECTION.BOTTOM
						If m_curBM < DrvHM Then
							curSheet.PageSetup.BottomMargin = DrvHM + binding
						Else
							curSheet.PageSetup.BottomMargin += binding
						End If
					Case BIND_DIRECTION.LEFT
						If m_curLM < DrvWM Then
							curSheet.PageSetup.LeftMargin = DrvWM + binding
						Else
							curSheet.PageSetup.LeftMargin += binding
						End If
					Case BIND_DIRECTION.RIGHT
						If m_curRM < DrvWM Then
							curSheet.PageSetup.RightMargin = DrvWM + binding
						Else
							curSheet.PageSetup.RightMargin += binding
						End If
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' Turns the binder width into points scaled by Scale and adds it to the bound edge's delta.
	''' The paper grows by Ceiling(binderWidth / Scale) along that edge's axis, swapped for
	''' landscape: for example, 350 at scale 2 adds 175. For top or bottom binding the header or
	''' footer margin moves too, and the other flag is cleared.
	''' </summary>
	Private Sub SetBinding(ByRef Binding As Double, ByRef deltaLM As Double, ByRef deltaRM As Double, ByRef deltaTM As Double, ByRef DeltaBM As Double, ByVal Scale As Double)
		Dim curSheet As Excel.Worksheet
		Dim binderWidth As Integer = UISettings.BinderWidthMm10
		curSheet = TryCast(CType(m_appliObj.ActiveWorkbook, Excel._Workbook).ActiveSheet, Excel.Worksheet)
		If curSheet Is Nothing Then
			Return
		End If

		Binding = binderWidth / 100 / Scale * m_appliObj.CentimetersToPoints(1)

		If Orientation = ORIENTATION.PORTRAIT Then
			Select Case UISettings.BindDirection
				Case BIND_DIRECTION.LEFT
					deltaLM += Binding
					SDKSetting.PS_InPaperWidth += CInt(Math.Ceiling(binderWidth / Scale))
				Case BIND_DIRECTION.RIGHT
					deltaRM += Binding
					SDKSetting.PS_InPaperWidth += CInt(Math.Ceiling(binderWidth / Scale))
				Case BIND_DIRECTION.TOP
					deltaTM += Binding
					SDKSetting.PS_InPaperHeight += CInt(Math.Ceiling(binderWidth / Scale))
					If UseHeader Then
						m_curHM = curSheet.PageSetup.HeaderMargin
						curSheet.PageSetup.HeaderMargin += Binding
						UseFooter = False
					End If
				Case BIND_DIRECTION.BOTTOM
					DeltaBM += Binding
					SDKSetting.PS_InPaperHeight += CInt(Math.Ceiling(binderWidth / Scale))
					If UseFooter Then
						m_curFM = curSheet.PageSetup.FooterMargin
						curSheet.PageSetup.FooterMargin += Binding
						UseHeader = False
					End If
			End Select
		Else
			Select Case UISettings.BindDirection
				Case BIND_DIRECTION.LEFT
					deltaLM += Binding
					SDKSetting.PS_InPaperHeight += CInt(Math.Ceiling(binderWidth / Scale))
				Case BIND_DIRECTION.RIGHT
					deltaRM += Binding
					SDKSetting.PS_InPaperHeight += CInt(Math.Ceiling(binderWidth / Scale))
				Case BIND_DIRECTION.TOP
					deltaTM += Binding
					SDKSetting.PS_InPaperWidth += CInt(Math.Ceiling(binderWidth / Scale))
					If UseHeader Then
						m_curHM = curSheet.PageSetup.HeaderMargin
						curSheet.PageSetup.HeaderMargin += Binding
						UseFooter = False
					End If
				Case BIND_DIRECTION.BOTTOM
					DeltaBM += Binding
					SDKSetting.PS_InPaperWidth += CInt(Math.Ceiling(binderWidth / Scale))
					If UseFooter Then
						m_curFM = curSheet.PageSetup.FooterMargin
						curSheet.PageSetup.FooterMargin += Binding
						UseHeader = False
					End If
			End Select
		End If
	End Sub

	''' <summary>
	''' A paper side below the minimum is raised to the minimum and the other side and all four
	''' deltas scale by the same ratio, with the other side capped at the maximum. For example,
	''' width 2000 against a minimum of 2500 scales everything by 1.25.
	''' </summary>
	Private Sub FixRollFitPaperSizeMin(ByRef deltaLM As Double, ByRef deltaRM As Double, ByRef deltaTM As Double, ByRef deltaBM As Double)
		Dim ratio As Double
		If SDKSetting.PS_InPaperWidth < ExcelMinSize.Width Then
			ratio = ExcelMinSize.Width / SDKSetting.PS_InPaperWidth
			SDKSetting.PS_InPaperWidth = ExcelMinSize.Width
			SDKSetting.PS_InPaperHeight = Math.Min(CInt(Math.Ceiling(SDKSetting.PS_InPaperHeight * ratio)), SDKSetting.DrvUDPMaxSize.Height)
			deltaLM = deltaLM * ratio
			deltaRM = deltaRM * ratio
			deltaTM = deltaTM * ratio
			deltaBM = deltaBM * ratio
		End If
		If SDKSetting.PS_InPaperHeight < ExcelMinSize.Height Then
			ratio = ExcelMinSize.Height / SDKSetting.PS_InPaperHeight
			SDKSetting.PS_InPaperHeight = ExcelMinSize.Height
			SDKSetting.PS_InPaperWidth = Math.Min(CInt(Math.Ceiling(SDKSetting.PS_InPaperWidth * ratio)), SDKSetting.DrvUDPMaxSize.Width)
			deltaLM = deltaLM * ratio
			deltaRM = deltaRM * ratio
			deltaTM = deltaTM * ratio
			deltaBM = deltaBM * ratio
		End If
	End Sub

	''' <summary>
	''' Uses the same scale as SetRollFitSize with a fixed binder allowance of 350, so binderSize is
	''' Ceiling(350 / scale). A direction cannot bind when its paper side is already at the maximum
	''' or would pass it; in landscape the height maps to the width status and the width to the
	''' height status. Both blocked gives DISABLE.
	''' </summary>
	Public Overrides Function CheckBindingStatus() As BINDING_STATUS
		Dim bCannotHeight As Boolean
		Dim bCannotWidth As Boolean = False
		bCannotHeight = False
		Dim binderSize As Integer
		Dim status As BINDING_STATUS = BINDING_STATUS.ENABLE
		Dim scale As Double
		scale = (CLng(SDKSetting.PS_RollWidthMm10) - SDKSetting.DrvMarginSize.Width) / (SDKSetting.PS_InPaperWidth - SDKSetting.DrvMarginSize.Width)
		binderSize = CInt(Math.Ceiling(350 / scale))

		If Orientation = ORIENTATION.PORTRAIT Then
			If SDKSetting.PS_InPaperWidth >= SDKSetting.DrvUDPMaxSize.Width Or SDKSetting.PS_InPaperWidth + binderSize > SDKSetting.DrvUDPMaxSize.Width Then
				bCannotWidth = True
			End If
			If SDKSetting.PS_InPaperHeight >= SDKSetting.DrvUDPMaxSize.Height Or SDKSetting.PS_InPaperHeight + binderSize > SDKSetting.DrvUDPMaxSize.Height Then
				bCannotHeight = True
			End If
		Else
			If SDKSetting.PS_InPaperHeight >= SDKSetting.DrvUDPMaxSize.Height Or SDKSetting.PS_InPaperHeight + binderSize > SDKSetting.DrvUDPMaxSize.Height Then
				bCannotWidth = True
			End If
			If SDKSetting.PS_InPaperWidth >= SDKSetting.DrvUDPMaxSize.Width Or SDKSetting.PS_InPaperWidth + binderSize > SDKSetting.DrvUDPMaxSize.Width Then
				bCannotHeight = True
			End If
		End If

		If bCannotWidth And bCannotHeight Then
			status = BINDING_STATUS.DISABLE
		ElseIf bCannotWidth Then
			status = BINDING_STATUS.CANNOT_WIDTH
		ElseIf bCannotHeight Then
			status = BINDING_STATUS.CANNOT_HEIGHT
		End If
		Return status
	End Function

	''' <summary>
	''' Set by IsChangeMargin and cleared by SetBinding for bottom binding; it decides whether
	''' RunPrint restores the header margin.
	''' </summary>
	Public Property UseHeader() As Boolean
		Get
			Return m_bUseHeader
		End Get
		Set(ByVal value As Boolean)
			m_bUseHeader = value
		End Set
	End Property

	Public Property UseFooter() As Boolean
		Get
			Return m_bUseFooter
		End Get
		Set(ByVal value As Boolean)
			m_bUseFooter = value
		End Set
	End Property

	Public Overrides ReadOnly Property ExcelSheetType() As EXCEL_SHEET_TYPE
		Get
			Return Me.m_ExcelSheetType
		End Get
	End Property

	''' <summary>
	''' 保護ビューで開かれているブックのみの状態であるかを判定する
	''' </summary>
	''' <returns>True : アクティブブックがなく、保護ビューのウィンドウが存在する場合</returns>
	''' <remarks></remarks>
	Protected Overrides Function CheckSandBoxProc() As Boolean
		If Not m_appliObj.ActiveWorkbook Is Nothing Then
			Return False
		End If
		' ProtectedViewWindows is read late-bound through CObj; any open protected-view window
		' while no workbook is active returns True.
		If 0 < CInt(CObj(Me.m_appliObj).ProtectedViewWindows.Count) Then
			Return True
		End If

		Return False
	End Function

#End Region

#Region "DoEvents"
	''' <summary>
	''' Screen updating is forced off while the base class processes events, and the Finally puts
	''' the previous value back even when event processing throws.
	''' </summary>
	Public Overrides Sub DoEvents()
		' DoEvents の間に ScreenUpdating が書き換えられた状態になるのを回避するため、
		' ScreenUpdating = False の状態で DoEvents を実施し、元の状態に戻す

		Dim bScreenUpdating As Boolean = Me.AppScreenUpdating
		Try
			Me.AppScreenUpdating = False
			MyBase.DoEvents()

		Finally
			Me.AppScreenUpdating = bScreenUpdating
		End Try
	End Sub
#End Region

#End Region

End Class
