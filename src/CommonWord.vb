' Adapts the shared print-job base class to a running Word instance: it answers the base class's
' questions about version, printer, paper size and orientation, and prints through the active
' document's PrintOut. Its methods share state. m_ActivePrinter holds Word's printer name without
' the port suffix. The two tray lists hold one backup per section: SetAppli fills them, and
' ResetSettings restores from them and then clears them. m_curActiveDoc, set by LockActiveDocument
' and cleared by UnlockActiveDocument, makes the ActiveDocument property keep returning the same
' document even if Word's active document changes. Printer switches go through WordBasic
' FilePrintSetup with DoNotSetAsSysDefault, so the Windows default printer stays as it was.
Option Strict Off
Option Explicit On
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class CommonWord
    Inherits CommonBase

    Public Const PROCNAME As String = "WINWORD"
    ''' <summary>
    ''' Declared WithEvents so that WdEvt_DocumentChange receives Word's DocumentChange event.
    ''' </summary>
    Private WithEvents m_appliObj As Word.Application
    ''' <summary>
    ''' Entry i holds the tray of the i-th section in the document's section order. Nothing means no
    ''' backup is pending, so the next SetAppli takes a new one.
    ''' </summary>
    Private m_FirstPageTrayBackups As List(Of Word.WdPaperTray)
    Private m_OtherPagesTrayBackups As List(Of Word.WdPaperTray)

    ''' <summary>
    ''' Word reports its printer as "name on port"; only the part before " on" is kept here and
    ''' compared with TargetPrinter.
    ''' </summary>
    Private m_ActivePrinter As String

    '応用ソフトへの参照をとっておく
    Public Sub New(ByVal application As Object, ByVal useInch As Boolean)
        MyBase.New(useInch)
        m_appliObj = CType(application, Word.Application)
        ' Splits at the first " on" and keeps the first piece, so "Printer X on Ne01:" becomes
        ' "Printer X"; a string with no " on" is kept whole.
        m_ActivePrinter = Split(m_appliObj.ActivePrinter, " on")(0)
    End Sub

    ''' <summary>
    ''' ヘルプファイル名を返します.
    ''' </summary>
    Public Overrides ReadOnly Property HelpFileName() As String
        Get
            Return String.Format(My.Resources.Resource.HelpFileName, "H")
        End Get
    End Property
    ''' <summary>
    ''' アプリケーションの種類を返します.
    ''' </summary>
    Public Overrides ReadOnly Property AppliType() As APPLI_TYPE
        Get
            Return APPLI_TYPE.APPLI_WORD
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the toolbar whenever Word switches documents; any exception raised while doing so
    ''' is discarded.
    ''' </summary>
    Private Sub WdEvt_DocumentChange() Handles m_appliObj.DocumentChange
        Try
            If Not ToolBarController Is Nothing Then
                ToolBarController.UpdateInstance()
            End If
        Catch e As Exception
        End Try
    End Sub

    Public Overrides ReadOnly Property AppVersion() As Decimal
        Get
            ' Zero means the version has not been read yet, so Word's version string is parsed
            ' once and then served from m_appVersion.
            If m_appVersion = Decimal.Zero Then
                m_appVersion = CommonBase.VersionStrToDec(m_appliObj.Version)
            End If
            Return m_appVersion
        End Get
    End Property

    Protected Overrides ReadOnly Property REGGI_POS() As String
        Get
            ' The version is truncated to its whole part, so a version of 14.0 gives "Word14".
            Return "Word" & CStr(Decimal.Truncate(AppVersion))
        End Get
    End Property

    Protected Overrides ReadOnly Property REGGI_REGSET() As String
        Get
            Return "RegSetForWord"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandBars() As Office.CommandBars
        Get
            ' With no document open there is no active document to ask, so the application's own
            ' command bars are returned instead.
            If m_appliObj.Documents.Count = 0 Then
                Return m_appliObj.CommandBars
            End If
            Return m_appliObj.ActiveDocument.CommandBars
        End Get
    End Property

    Public Overrides ReadOnly Property MenuBarName() As String
        Get
            Return "Menu Bar"
        End Get
    End Property

    Public Overrides Property ActivePrinter() As String
        Get
            Return m_ActivePrinter
        End Get
        Set(ByVal Value As String)
            m_ActivePrinter = Value
            ' m_ActivePrinter is updated before the call, so if FilePrintSetup fails, the field
            ' already holds the new name.
            m_appliObj.WordBasic.FilePrintSetup(Printer:=Value, _
                    DoNotSetAsSysDefault:=1)
        End Set
    End Property

    ''印刷領域の寸法（単位:mm*10)
    Public Overrides ReadOnly Property AppPaperMinSize() As Size
        Get
            '最小値
            Const nWidthMin As Integer = 26
            Const nHeightMin As Integer = 26
            ' The values are in tenths of a millimetre, so this is 2.6 mm by 2.6 mm.
            Return New Size(nWidthMin, nHeightMin)
        End Get
    End Property

    Public Overrides ReadOnly Property AppPaperMaxSize() As Size
        Get
            '最大値
            Const nWidthMax As Integer = 5587
            Const nHeightMax As Integer = 5587
            ' In the same unit, the maximum is 558.7 mm on each side.
            Return New Size(nWidthMax, nHeightMax)
        End Get
    End Property
    ''アクティブなDoc名
    Public Overrides ReadOnly Property AppActiveFileName() As String
        Get
            ' Reads Word's active document directly rather than the locked one held in
            ' m_curActiveDoc.
            Return m_appliObj.ActiveDocument.Name
        End Get
    End Property
    '//2011/08/31 7.10.0000 Offset Size - Net対応 >>>
    ''原稿サイズを返す(mm*10) 
    Public Overrides Property SrcPaperSize(Optional ByVal _orientation As ORIENTATION = ORIENTATION.PORTRAIT) As Size
        Get
            ' The getter ignores _orientation and returns width and height exactly as Word reports
            ' them for the current orientation.
            Dim h, w As Single
            With ActiveDocument
                If .Sections.Count = 0 Then
                    ''文書単位（Default Section）
                    w = m_appliObj.PointsToMillimeters(.PageSetup.PageWidth)
                    h = m_appliObj.PointsToMillimeters(.PageSetup.PageHeight)
                Else
                    ''セクション単位
                    w = m_appliObj.PointsToMillimeters(.Sections.First.PageSetup.PageWidth)
                    h = m_appliObj.PointsToMillimeters(.Sections.First.PageSetup.PageHeight)
                End If
            End With
            ' Points are converted to millimetres, then to tenths of a millimetre with rounding,
            ' so an A4 width of about 595.3 pt gives 210.0 mm and then 2100.
            Return New Size(Convert.ToInt32(w * 10), Convert.ToInt32(h * 10))
        End Get

        Set(ByVal Value As Size)
            ''突き合わせは「プリンタ」単位で行なう
            With ActiveDocument
                ' The printer is switched first, so the page settings below are applied against
                ' the target printer.
                ActivePrinter = TargetPrinter       'バグ修正No.528 '2011/09/13
                ' Resets the paper to A4 before the margins are set; the custom width and height
                ' are applied last.
                .PageSetup.PaperSize = Word.WdPaperSize.wdPaperA4
                If ORIENTATION.PORTRAIT = _orientation Then '縦
                    ' Each margin is DrvMarginSize divided by 20, passed as millimetres. One side
                    ' of each pair gets 0.2 mm more: here the right and bottom, so a width of 100
                    ' gives left 5 mm and right 5.2 mm.
                    .PageSetup.LeftMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Width / 20)
                    .PageSetup.RightMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Width / 20 + 0.2)
                    .PageSetup.TopMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Height / 20)
                    .PageSetup.BottomMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Height / 20 + 0.2)

                ElseIf Convert.ToDouble(AppVersion) < 12 Then  '横 2007未満
                    .PageSetup.LeftMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Width / 20)
                    .PageSetup.RightMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Width / 20 + 0.2)
                    .PageSetup.TopMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Height / 20 + 0.2)
                    .PageSetup.BottomMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Height / 20)
                Else        '横　2007以降
                    ' In landscape on version 12 or later, it goes to the left and bottom margins
                    ' instead.
                    .PageSetup.LeftMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Width / 20 + 0.2)
                    .PageSetup.RightMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Width / 20)
                    .PageSetup.TopMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Height / 20)
                    .PageSetup.BottomMargin = m_appliObj.MillimetersToPoints(SDKSetting.DrvMarginSize.Height / 20 + 0.2)
                End If
                ' Value is in tenths of a millimetre, so a width of 2100 becomes 210 mm before
                ' conversion to points.
                .PageSetup.PageWidth = m_appliObj.MillimetersToPoints(Value.Width / 10)
                .PageSetup.PageHeight = m_appliObj.MillimetersToPoints(Value.Height / 10)
                .PageSetup.PaperSize = Word.WdPaperSize.wdPaperCustom        ''Custom

            End With
        End Set
    End Property

    Public Overrides Property Orientation() As ORIENTATION
        Get
            With ActiveDocument
                ' The getter reads only the first section and so needs at least one section. The
                ' setter writes the document-wide PageSetup.
                If .Sections.First.PageSetup.Orientation = Word.WdOrientation.wdOrientPortrait Then
                    Return ORIENTATION.PORTRAIT
                Else
                    Return ORIENTATION.LANDSCAPE
                End If
            End With
        End Get
        Set(ByVal Value As ORIENTATION)
            With ActiveDocument
                If ORIENTATION.PORTRAIT = Value Then
                    .PageSetup.Orientation = Word.WdOrientation.wdOrientPortrait
                Else
                    .PageSetup.Orientation = Word.WdOrientation.wdOrientLandscape
                End If
            End With
        End Set
    End Property

    Public Overrides ReadOnly Property SrcPaperSizeName() As String
        Get
            ' The source name and the dummy name return the same constant.
            Return Constants.UDP.DmyPaperSizeName4All
        End Get
    End Property

    Public Overrides ReadOnly Property DstPaperSizeName() As String
        Get
            Return Constants.UDP.DstPaperSizeName4Word
        End Get
    End Property

    Public Overrides ReadOnly Property DmyPaperSizeName() As String
        Get
            Return Constants.UDP.DmyPaperSizeName4All
        End Get
    End Property
    '//2011/08/31 7.10.0000 Offset Size - Net対応 <<<

    Public Overrides Function IsMultiPageLayoutInRange() As Boolean
        With ActiveDocument
            ' A document with one section, or none, counts as a single layout.
            If 1 >= .Sections.Count Then
                ''文書単位
                Return False
            Else
                Dim firstPageSize As Drawing.Size
                Dim firstOrientation As Word.WdOrientation
                With .Sections.First
                    ' Sizes are compared in tenths of a point after rounding, so 595.28 pt becomes
                    ' 5953 and differences under 0.05 pt are ignored.
                    firstPageSize = New Drawing.Size(Math.Round(.PageSetup.PageWidth * 10), Math.Round(.PageSetup.PageHeight * 10))
                    firstOrientation = .PageSetup.Orientation
                End With
                ' The loop also visits the first section, which always matches itself. It returns
                ' True at the first section whose size or orientation differs.
                For Each s As Word.Section In .Sections
                    With s.PageSetup
                        Dim sectionPageSize As Drawing.Size
                        Dim sectionOrientation As Word.WdOrientation

                        sectionPageSize = New Drawing.Size(Math.Round(.PageWidth * 10), Math.Round(.PageHeight * 10))
                        sectionOrientation = .Orientation

                        If firstPageSize <> sectionPageSize Then
                            Return True
                        End If
                        If firstOrientation <> sectionOrientation Then
                            Return True
                        End If
                    End With
                Next
            End If
        End With
        Return False
    End Function

    Public Overrides Sub FitScaleToWholePage()
        m_appliObj.ActiveWindow.View.Zoom.Percentage = 100
        ' The zoom percentage is set first; the whole-page fit is applied after it.
        m_appliObj.ActiveWindow.View.Zoom.PageFit = Word.WdPageFit.wdPageFitFullPage
    End Sub

    '''説定変更前の処理
    Protected Overrides Sub SetAppliPre()
        '出力用紙サイズの指定がある場合だけ
        If Not SDKSetting.PS_OutPaperWidth = 0 And Not SDKSetting.PS_OutPaperHeight = 0 Then
            ' Runs only when both output paper dimensions are nonzero.
            UserPaparSpaceAllocate()
        End If
        DoEvents()
    End Sub
    '''プリンタドライバ設定変更(用紙余白考慮)
    Protected Overrides Function SetDriver(ByVal printMethod As PRINTMETHOD, ByVal isNoEdge As Boolean) As Boolean
        ' printMethod is not used; only isNoEdge reaches the driver setting.
        Return SDKSetting.SetDriverWD(isNoEdge)
    End Function

    '''説定変更
    Protected Overrides Sub SetAppli()

        'バグ報告No.72 - 印刷ジョブでSafeNOT認識しない事象の対応 '2011/09/22 ADD Start
        With ActiveDocument       'バグ修正No.930 2011/11/18 upd

            '以前に定義された値がなければDefault
            If m_FirstPageTrayBackups Is Nothing Then
                ' The backup is taken only when none is pending, so repeated calls before
                ' ResetSettings keep the user's original trays rather than the already-defaulted
                ' ones.
                m_FirstPageTrayBackups = New List(Of Word.WdPaperTray)
                m_OtherPagesTrayBackups = New List(Of Word.WdPaperTray)
                For Each s As Word.Section In .Sections
                    m_FirstPageTrayBackups.Add(s.PageSetup.FirstPageTray)
                    ' Each tray is written only when it differs from the printer's default bin.
                    If s.PageSetup.FirstPageTray <> Word.WdPaperTray.wdPrinterDefaultBin Then
                        s.PageSetup.FirstPageTray = Word.WdPaperTray.wdPrinterDefaultBin
                    End If
                    m_OtherPagesTrayBackups.Add(s.PageSetup.OtherPagesTray)
                    If s.PageSetup.OtherPagesTray <> Word.WdPaperTray.wdPrinterDefaultBin Then
                        s.PageSetup.OtherPagesTray = Word.WdPaperTray.wdPrinterDefaultBin
                    End If
                Next
            End If
        End With
        'バグ報告No.72 - 印刷ジョブでSafeNOT認識しない事象の対応 '2011/09/22 ADD End

        DoEvents()
    End Sub

    Public Overrides Sub RunPrint()
        ' The current printer is captured before any switch so the Finally block can put it back.
        Dim oldprinter As String = ActivePrinter
        Dim printerChanged As Boolean = False
        ' Word's alert level is saved here and always restored at the end.
        Dim oldAlerts As Word.WdAlertLevel = m_appliObj.DisplayAlerts
        Try
            If SDKSetting.PS_Preview Then
                ' Word's alert dialogs are switched off in preview mode.
                m_appliObj.DisplayAlerts = False
            End If

            ' The printer is switched only when it differs; printerChanged records whether a
            ' restore is needed.
            If Not oldprinter = TargetPrinter Then
                ActivePrinter = TargetPrinter
                printerChanged = True
            End If
            '//Print実行
            Select Case PrintOutRange

                Case RANGE.CURRENT
                    ' Background:=False makes PrintOut return only after Word has finished handing
                    ' off the job, so the preview step and the printer restore come after it.
                    ActiveDocument.PrintOut(Background:=False, Range:=Word.WdPrintOutRange.wdPrintCurrentPage, Copies:=SDKSetting.PS_Copies)
                Case RANGE.FROMTO
                    ' Page bounds are passed as strings, so FromPage 2 and ToPage 5 become "2" and
                    ' "5".
                    ActiveDocument.PrintOut(Background:=False, Range:=Word.WdPrintOutRange.wdPrintFromTo, _
                                            From:=FromPage.ToString(), To:=ToPage.ToString(), Copies:=SDKSetting.PS_Copies)
                ' Any other range value prints the whole document.
                Case Else    ''Case RANGE.ALLDOCUMENT
                    ActiveDocument.PrintOut(Background:=False, Copies:=SDKSetting.PS_Copies)
            End Select

            If SDKSetting.PS_Preview Then
                ' The base class's print step runs only in preview mode.
                MyBase.RunPrint()
            End If
        Catch e As Exception
            ' Any failure is rethrown as ExceptionCriticalError; the Finally block still restores
            ' the printer and alerts.
            Throw New ExceptionCriticalError(e)
        Finally
            If printerChanged Then
                Try
                    ' Alerts are silenced during the restore. A failure is shown in a message box
                    ' rather than thrown, so it cannot replace an exception already in flight.
                    m_appliObj.DisplayAlerts = False
                    ActivePrinter = oldprinter
                Catch err As Exception
                    Dim exRecovery As New ExceptionPrinterRecovery(err)
                    exRecovery.ShowErrMsgBox()
                End Try
            End If
            ' This also undoes the alert silencing done just above for the restore.
            m_appliObj.DisplayAlerts = oldAlerts
        End Try
    End Sub
    'Bug No.573 表紙設定（既設定）に条件を追加（ユーザーが設定したのはそのまま〉 '2011/09/17-
    Public Overrides Function ResetSettings() As Boolean
        Try
            With ActiveDocument
                'Undo backup job.
                Dim trayIdx As Integer = 0
                ' Trays are restored by position, so the document must have the same sections, in
                ' the same order, as when SetAppli ran. Any exception, including a missing backup,
                ' is ignored, and sections handled before it stay restored.
                For Each s As Word.Section In .Sections
                    If s.PageSetup.FirstPageTray <> m_FirstPageTrayBackups(trayIdx) Then
                        s.PageSetup.FirstPageTray = m_FirstPageTrayBackups(trayIdx)
                    End If
                    If s.PageSetup.OtherPagesTray <> m_OtherPagesTrayBackups(trayIdx) Then
                        s.PageSetup.OtherPagesTray = m_OtherPagesTrayBackups(trayIdx)
                    End If
                    trayIdx += 1
                Next
            End With
        Catch e As Exception
        Finally
            ' Clearing the lists lets the next SetAppli take a fresh backup, also after a failed
            ' restore.
            m_FirstPageTrayBackups = Nothing
            m_OtherPagesTrayBackups = Nothing
        End Try
        ' The base class reset always runs, whatever happened to the trays, and its result is
        ' returned.
        Return MyBase.ResetSettings()
    End Function


    Public Overrides Function PrintSettingStart() As Boolean

        '0.印刷対象のアクティブアプリケーション情報を入手
        m_ActivePrinter = Split(m_appliObj.ActivePrinter, " on")(0)
        '1.0 ファイル（ドキュメント）がなければ終了
        If 0 = m_appliObj.Documents.Count Then
            ' With no document open, the job stops before the base class creates its window.
            Return False
        End If
        '1.1 ドキュメント保護機能
        ' Protected documents are rejected because the job changes page setup and trays.
        If Word.WdProtectionType.wdNoProtection <> m_appliObj.ActiveDocument.ProtectionType Then
            ' Protection is reported by throwing rather than by returning False.
            Throw New ExceptionAppRestriction
        End If

        '1.2 ウィンドウ作成
        If Not MyBase.PrintSettingStart() Then
            Return False
        End If

        Try
            ' For landscape, Word's width and height are swapped, so a reported size of 2970 by
            ' 2100 is stored as 2100 wide and 2970 high.
            If ORIENTATION.PORTRAIT = Orientation Then
                SDKSetting.PS_InPaperWidth = SrcPaperSize(ORIENTATION.PORTRAIT).Width
                SDKSetting.PS_InPaperHeight = SrcPaperSize(ORIENTATION.PORTRAIT).Height
            Else
                SDKSetting.PS_InPaperWidth = SrcPaperSize(ORIENTATION.PORTRAIT).Height
                SDKSetting.PS_InPaperHeight = SrcPaperSize(ORIENTATION.PORTRAIT).Width
            End If
        Catch e As Exception
            ' Any failure while reading the orientation or size is reported as
            ' ExceptionOrientation.
            Throw New ExceptionOrientation
        End Try
        Return True

    End Function

    Public Overrides Sub PrintSettingEnd(ByVal bCancel As Boolean)
        MyBase.PrintSettingEnd(bCancel)
    End Sub

    Private m_curActiveDoc As Word.Document
    ''' <summary>
    ''' Returns the locked document while a job holds one, otherwise Word's current active document.
    ''' </summary>
    Private ReadOnly Property ActiveDocument() As Word.Document
        Get
            If Not m_curActiveDoc Is Nothing Then
                Return m_curActiveDoc
            End If
            Return m_appliObj.ActiveDocument
        End Get
    End Property

    '印刷ジョブスタート・継続　開始時にアクティブに対して処理が必要なドキュメント(アプリケーション)をロック
    Public Overrides Sub LockActiveDocument()
        ' Pins the document that is active at this moment; later steps keep using it through
        ' ActiveDocument.
        m_curActiveDoc = m_appliObj.ActiveDocument
    End Sub
    '印刷ジョブ終了時にロック解除
    Public Overrides Sub UnlockActiveDocument()
        m_curActiveDoc = Nothing
    End Sub

    Public Overrides Sub SetCursorBusy()
        m_appliObj.System.Cursor = Word.WdCursorType.wdCursorWait
    End Sub

    Public Overrides Sub SetCursorIdle()
        m_appliObj.System.Cursor = Word.WdCursorType.wdCursorNormal
    End Sub

    Protected Overrides ReadOnly Property RegPrinterLastSelValueName() As String
        Get
            Return "LastSelectionWD"
        End Get
    End Property

    Protected Overrides Function CheckSandBoxProc() As Boolean
        Try
            'Sandboxの場合はActiveDocumentの取得がエラーになるので事前にチェック
            '将来のバージョンでこの分岐は不要になるかもしれないので
            'この部分のコードは独立して見える状態にしておくこと.
            Dim doc As Word.Document = m_appliObj.ActiveDocument

            Return False
        Catch e As Exception
            ' The late-bound call resolves ProtectedViewWindows at run time. The method returns
            ' True only when the probe failed and at least one Protected View window is open.
            If 0 < CInt(CObj(m_appliObj).ProtectedViewWindows.Count) Then
                Return True
            Else
                '他の理由でのエラー. -> そのまま実行
                Return False
            End If
        End Try
    End Function
End Class
