' Adapts the shared print-wizard base class to a running PowerPoint instance. It reads and writes
' slide size, orientation and print options on the active presentation, and converts slide points
' into the size units the driver uses. During a print-setting session, PrintSettingStart snapshots
' the print options into a SettingBackupPPT and PrintSettingEnd restores them. The layout phases
' first push the slide-derived input paper size into SDKSetting, which SetAppliPre and initRotate
' later read. RunPrint applies the printer and range, then prints through PrintOut.
Imports System.Runtime.InteropServices
Imports System.Drawing

<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Friend Class CommonPowerPoint
    Inherits CommonBase
    Public Const PROCNAME As String = "POWERPNT"
#Region "定数宣言"
#End Region
#Region "変数宣言"
    ''' <summary>
    ''' Declared WithEvents and set from the untyped constructor argument. Every property below
    ''' reaches the active presentation through it.
    ''' </summary>
    Private WithEvents m_appliObj As PowerPoint.Application
    ''' <summary>
    ''' Holds the print-option snapshot between PrintSettingStart and PrintSettingEnd. It is Nothing
    ''' outside that window, so restoring happens at most once per session.
    ''' </summary>
    Private m_settingBackup As SettingBackupPPT
#End Region
#Region "コンストラクタ/デストラクタ"

    'デフォルトコンストラクタは作らない

    ''' <summary>
    ''' アプリケーションオブジェクト指定コンストラクタ
    ''' </summary>
    ''' <param name="application">アプリケーションオブジェクト</param>
    ''' <param name="useInch">True:インチ単位系 False:ミリ単位系（未使用）</param>
    ''' <remarks></remarks>
    Sub New(ByVal application As Object, ByVal useInch As Boolean)
        MyBase.New(useInch)
        ' The cast fails at once if the caller passes anything other than a
        ' PowerPoint.Application.
        m_appliObj = CType(application, PowerPoint.Application)
    End Sub

#End Region
#Region "プロパティ"
    Public Overrides ReadOnly Property HelpFileName() As String
        Get
            Return String.Format(My.Resources.Resource.HelpFileName, "P")
        End Get
    End Property

    Public Overrides ReadOnly Property AppliType() As APPLI_TYPE
        Get
            Return APPLI_TYPE.APPLI_POWERPOINT
        End Get
    End Property

    Public Overrides ReadOnly Property AppVersion() As Decimal
        Get
            ' A value of zero in m_appVersion means the version has not been read yet, so the COM
            ' Version string is parsed only on first use.
            If (m_appVersion = 0) Then
                m_appVersion = VersionStrToDec(m_appliObj.Version)
            End If
            Return m_appVersion
        End Get
    End Property

    Protected Overrides ReadOnly Property REGGI_POS() As String
        Get
            ' Fix drops the fractional part, so a parsed version of 16.0 gives "Powerpoint16".
            Return "Powerpoint" & Fix(AppVersion)
        End Get
    End Property

    Protected Overrides ReadOnly Property REGGI_REGSET() As String
        Get
            Return "RegSetForPowerpoint"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandBars() As Office.CommandBars
        Get
            Return m_appliObj.CommandBars
        End Get
    End Property

    Public Overrides ReadOnly Property IsCommandBarConstructable() As Boolean
        Get
            ' Command bars are treated as buildable when no presentation is open, or when the
            ' active presentation exposes no CommandBars.
            If m_appliObj.Presentations.Count = 0 Then
                Return True
            End If
            If m_appliObj.ActivePresentation.CommandBars Is Nothing Then
                Return True
            End If

            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property MenuBarName() As String
        Get
            Return "Menu Bar"
        End Get
    End Property

    Public Overrides Property ActivePrinter() As String
        Get
            ' Keeps only the text before the first " on", so a value such as "MyPrinter on Ne01:"
            ' returns "MyPrinter".
            Return Split(m_appliObj.ActivePrinter, " on")(0)
        End Get
        Set(ByVal strValue As String)
            ' The getter reads the application-level printer, but the setter writes through the
            ' active presentation's PrintOptions, so setting it needs an open presentation.
            With m_appliObj.ActivePresentation.PrintOptions
                .ActivePrinter = strValue
            End With
        End Set
    End Property

    ''' <summary>
    ''' This and the next three properties pass straight through to the active presentation's
    ''' PrintOptions. SettingBackupPPT saves and restores them, and RunPrint sets them.
    ''' </summary>
    Public Property PPTFitToPage() As Office.MsoTriState
        Get
            With m_appliObj.ActivePresentation.PrintOptions
                Return .FitToPage
            End With
        End Get
        Set(ByVal value As Office.MsoTriState)
            With m_appliObj.ActivePresentation.PrintOptions
                .FitToPage() = value
            End With
        End Set
    End Property

    Public Property PPTPrintInBackground() As Office.MsoTriState
        Get
            With m_appliObj.ActivePresentation.PrintOptions
                Return .PrintInBackground
            End With
        End Get
        Set(ByVal value As Office.MsoTriState)
            With m_appliObj.ActivePresentation.PrintOptions
                .PrintInBackground() = value
            End With
        End Set
    End Property

    Public Property PPTPrintRangeType() As PowerPoint.PpPrintRangeType
        Get
            With m_appliObj.ActivePresentation.PrintOptions
                Return .RangeType
            End With
        End Get
        Set(ByVal value As PowerPoint.PpPrintRangeType)
            With m_appliObj.ActivePresentation.PrintOptions
                .RangeType = value
            End With
        End Set
    End Property

    Public Property PPTPrintColorType() As PowerPoint.PpPrintColorType
        Get
            With m_appliObj.ActivePresentation.PrintOptions
                Return .PrintColorType
            End With
        End Get
        Set(ByVal value As PowerPoint.PpPrintColorType)
            With m_appliObj.ActivePresentation.PrintOptions
                .PrintColorType = value
            End With
        End Set
    End Property

    Public Overrides ReadOnly Property AppPaperMinSize() As System.Drawing.Size
        Get
            ' Version 9 gets its own limits; every other version shares the larger pair.
            If CDbl(AppVersion) = 9 Then
                Return New Size(240, 240)
            Else
                Return New Size(245, 245)
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property AppPaperMaxSize() As System.Drawing.Size
        Get
            If CDbl(AppVersion) = 9 Then
                Return New Size(13440, 13440)
            Else
                Return New Size(14222, 14222)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property AppPaperFirstMaxSize() As System.Drawing.Size
        Get
            Return New Size(5500, 5500)
        End Get
    End Property

    Public Overrides ReadOnly Property AppActiveFileName() As String
        Get
            Return m_appliObj.ActivePresentation.Name
        End Get
    End Property

    ''' <summary>
    ''' Returns a source size that keeps the proportions of the driver destination minus its
    ''' margins, but no larger than the application's maximum paper size. dstSize is read but never
    ''' reassigned, despite ByRef.
    ''' </summary>
    Public Overrides Function CreateNewSrcPaperSize(ByRef dstSize As System.Drawing.Size) As System.Drawing.Size
        Dim srcSize As System.Drawing.Size = AppPaperMaxSize

        If (Options.PPTIsHighResoMode = False) Then
            ' PPT2003以降、ハイレゾモード時以外はDrvの最大サイズを一律縮小する
            Dim firstMaxSize As Size = AppPaperFirstMaxSize
            Dim inputMinSize As Size = CurDrvAppInputPaperMinSize

            ' Outside high-resolution mode, the maximum source size shrinks by destHWRatio /
            ' maxHWRatio. destHWRatio is the current height/width ratio clamped between 5500 /
            ' driver minimum width and maxHWRatio, so the factor never exceeds 1. Example:
            ' minHWRatio 1.5, current 2, maxHWRatio 4 gives ratio 0.5, so 14222 becomes 7111.
            Dim minHWRatio As Double = CDbl(firstMaxSize.Height) / CDbl(inputMinSize.Width)
            Dim maxHWRatio As Double = Convert.ToDouble(GetSrcPaperMaxAspectRatio)
            Dim currentHWRatio As Double = CDbl(dstSize.Height) / CDbl(dstSize.Width)
            Dim destHWRatio As Double = Math.Min(Math.Max(minHWRatio, currentHWRatio), maxHWRatio)
            Dim ratio As Double = destHWRatio / maxHWRatio
            srcSize.Width = Math.Truncate(srcSize.Width * ratio)
            srcSize.Height = Math.Truncate(srcSize.Height * ratio)
        End If

        ' The margin is removed before scaling, so the result describes the printable area only.
        Dim curDestSize As Size = New Size(dstSize.Width - SDKSetting.DrvMarginSize.Width, dstSize.Height - SDKSetting.DrvMarginSize.Height)

        Dim fHScalingFactor As Double = srcSize.Width / curDestSize.Width
        Dim fVScalingFactor As Double = srcSize.Height / curDestSize.Height
        ' The smaller factor lets both dimensions fit within srcSize. Example: srcSize 7111x7111
        ' and curDestSize 10000x14000 give factors 0.711 and 0.508, so the result is 5079x7111.
        Dim fScalingFactor As Double = Math.Min(fHScalingFactor, fVScalingFactor)

        '拡大しない
        If (1 <= fScalingFactor) Then
            ' A factor of 1 or more means the destination already fits, so it is returned unscaled
            ' rather than enlarged.
            Return curDestSize
        End If

        Dim afterWidth As Double = curDestSize.Width * fScalingFactor
        Dim afterHeight As Double = curDestSize.Height * fScalingFactor

        Return New Size(Math.Truncate(afterWidth), Math.Truncate(afterHeight))
    End Function

    ''' <summary>
    ''' The getter ignores _orientation and always returns the slide's own width and height. The
    ''' setter expects Value in portrait order and swaps it when the slide is currently landscape.
    ''' </summary>
    Public Overrides Property SrcPaperSize(Optional ByVal _orientation As ORIENTATION = ORIENTATION.PORTRAIT) As System.Drawing.Size
        Get
            With m_appliObj.ActivePresentation
                Dim slideHeightPoint As Single
                Dim slideWidthPoint As Single
                Dim slideWidthWithCurrentUnit As Double
                Dim slideHeightWithCurrentUnit As Double

                slideWidthPoint = .PageSetup.SlideWidth
                slideHeightPoint = .PageSetup.SlideHeight

                ' ポイントからUnitへ
                If (AppVersion <= 9) And Not UseInchUnit Then
                    slideWidthWithCurrentUnit = Math.Truncate(slideWidthPoint * 10 / 3)
                    slideHeightWithCurrentUnit = Math.Truncate(slideHeightPoint * 10 / 3)
                Else
                    slideWidthWithCurrentUnit = Math.Truncate(slideWidthPoint * 254 / 72)
                    slideHeightWithCurrentUnit = Math.Truncate(slideHeightPoint * 254 / 72)
                End If
                Return New Size(slideWidthWithCurrentUnit, slideHeightWithCurrentUnit)
            End With
        End Get

        Set(ByVal Value As System.Drawing.Size)
            With m_appliObj.ActivePresentation
                Dim slideHeightWithCurrentUnit As Double
                Dim slideWidthWithCurrentUnit As Double
                Dim slideWidthPoint As Double
                Dim slideHeightPoint As Double

                If (Me.Orientation = ORIENTATION.PORTRAIT) Then
                    slideHeightWithCurrentUnit = Value.Height
                    slideWidthWithCurrentUnit = Value.Width
                Else
                    slideHeightWithCurrentUnit = Value.Width
                    slideWidthWithCurrentUnit = Value.Height
                End If
                ' Unitからポイントへ 
                If (AppVersion <= 9) And Not UseInchUnit Then
                    slideHeightPoint = slideHeightWithCurrentUnit * 0.3
                    slideWidthPoint = slideWidthWithCurrentUnit * 0.3
                Else
                    slideHeightPoint = slideHeightWithCurrentUnit * 72 / 254
                    slideWidthPoint = slideWidthWithCurrentUnit * 72 / 254
                End If
                .PageSetup.SlideWidth = slideWidthPoint
                .PageSetup.SlideHeight = slideHeightPoint
            End With
        End Set
    End Property

    ''' <summary>
    ''' Turns the slide size into the driver input paper size, clamped to the driver's
    ''' user-defined-paper range, with margins added back at the end. When isNoMargin is True,
    ''' marginSize keeps its default of zero.
    ''' </summary>
    Public Overloads ReadOnly Property PPTSlideSizeToDrvInPaperSize(Optional ByVal isNoMargin As Boolean = False) As System.Drawing.Size
        Get
            Dim marginSize As System.Drawing.Size
            If Not isNoMargin Then
                marginSize = SDKSetting.DrvMarginSize
            End If
            Dim drvPageSize As System.Drawing.Size = SrcPaperSize(ORIENTATION.PORTRAIT)
            If (Orientation() <> ORIENTATION.PORTRAIT) Then
                'Landscape中は、用紙の大小値をいれかえてから、ジョブとして計算する
                drvPageSize = New Size(drvPageSize.Height, drvPageSize.Width)
            End If
            ' Only the first matching case below is applied: width below the minimum, then height
            ' below the minimum, then width above the maximum.
            Dim drvJobSize As New System.Drawing.Size(drvPageSize.Width + marginSize.Width, drvPageSize.Height + marginSize.Height)
            'ドライバー/SDKのUDP範囲に収める
            Dim widthMinRatio As Double = CDbl(SDKSetting.DrvUDPMinSize.Width - marginSize.Width) / CDbl(drvPageSize.Width)
            Dim widthMaxRatio As Double = CDbl(SDKSetting.DrvUDPMaxSize.Width - marginSize.Width) / CDbl(drvPageSize.Width)
            Dim heightMinRatio As Double = CDbl(SDKSetting.DrvUDPMinSize.Height - marginSize.Height) / CDbl(drvPageSize.Height)
            Dim ratio As Double = 1
            Dim drvDestPageSize As New System.Drawing.Size

            If (drvJobSize.Width < SDKSetting.DrvUDPMinSize.Width) Then
                ' The larger minimum ratio scales both sides together until both reach the
                ' minimum. Example: with zero margins, a 500x2000 page and a 1000x1000 minimum
                ' give ratios 2 and 0.5, so the page becomes 1000x4000.
                ratio = Math.Max(widthMinRatio, heightMinRatio)
                drvDestPageSize.Width = Math.Max(SDKSetting.DrvUDPMinSize.Width - marginSize.Width, Math.Truncate(drvPageSize.Width * ratio))
                drvDestPageSize.Height = Math.Truncate(drvPageSize.Height * ratio)
            ElseIf (drvJobSize.Height < SDKSetting.DrvUDPMinSize.Height) Then
                ratio = Math.Max(widthMinRatio, heightMinRatio)
                drvDestPageSize.Width = Math.Truncate(drvPageSize.Width * ratio)
                ' Height is set exactly to the minimum, while width follows the same larger ratio.
                drvDestPageSize.Height = SDKSetting.DrvUDPMinSize.Height - marginSize.Height
            ElseIf (drvJobSize.Width > SDKSetting.DrvUDPMaxSize.Width) Then
                ' Scaling by the width-maximum ratio brings the width down to exactly the maximum
                ' and shrinks the height in proportion.
                ratio = widthMaxRatio
                drvDestPageSize.Width = SDKSetting.DrvUDPMaxSize.Width - marginSize.Width
                drvDestPageSize.Height = Math.Truncate(drvPageSize.Height * ratio)
            Else
                drvDestPageSize.Width = drvPageSize.Width
                drvDestPageSize.Height = drvPageSize.Height
            End If
            Return New Size() With {
                .Width = drvDestPageSize.Width + marginSize.Width,
                .Height = drvDestPageSize.Height + marginSize.Height
            }
        End Get
    End Property

    Public Overrides ReadOnly Property SrcPaperSizeName() As String

        Get
            Return Constants.UDP.SrcPaperSizeName4PowerPoint
        End Get
    End Property

    Public Overrides ReadOnly Property DstPaperSizeName() As String

        Get
            Return Constants.UDP.DstPaperSizeName4PowerPoint
        End Get
    End Property

    Public Overrides ReadOnly Property DmyPaperSizeName() As String

        Get
            Return Constants.UDP.DmyPaperSizeName4All
        End Get
    End Property

    Public Overrides Property Orientation() As ORIENTATION

        Get
            ' A square slide always reports LANDSCAPE, whatever SlideOrientation holds.
            If (m_appliObj.ActivePresentation.PageSetup.SlideWidth = m_appliObj.ActivePresentation.PageSetup.SlideHeight) Then
                Return ORIENTATION.LANDSCAPE

            Else
                If (m_appliObj.ActivePresentation.PageSetup.SlideOrientation = Office.MsoOrientation.msoOrientationVertical) Then
                    Return ORIENTATION.PORTRAIT

                Else
                    Return ORIENTATION.LANDSCAPE

                End If
            End If
        End Get

        Set(ByVal Value As ORIENTATION)
            If (m_appliObj.ActivePresentation.PageSetup.SlideWidth = m_appliObj.ActivePresentation.PageSetup.SlideHeight) Then
                '正方形用紙の場合,サードバンダーで向きは変更できない
                m_appliObj.ActivePresentation.PageSetup.SlideOrientation = Office.MsoOrientation.msoOrientationVertical
            Else
                If (Value = ORIENTATION.PORTRAIT) Then
                    m_appliObj.ActivePresentation.PageSetup.SlideOrientation = Office.MsoOrientation.msoOrientationVertical

                Else
                    m_appliObj.ActivePresentation.PageSetup.SlideOrientation = Office.MsoOrientation.msoOrientationHorizontal

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' ページをアプリケーション全体に収める設定をする
    ''' </summary>
    ''' <remarks>Scaling縮小率は100％以下に設定される</remarks>
    Public Overrides Sub FitScaleToWholePage()
        ' Zooms the active window's view to fit; it needs an open document window.
        m_appliObj.ActiveWindow.View.ZoomToFit = True
    End Sub

#End Region
#Region "メソッド"

    Protected Overrides Sub SetAppliPre()
        ' Paper space is allocated before the source paper size is added, with DoEvents after each
        ' step to let the host process pending messages.
        Me.UserPaparSpaceAllocate()

        DoEvents()

        ' The size comes from PS_InPaperWidth and PS_InPaperHeight, as last written by
        ' PPTSetupInPaperSize.
        Me.AddPaperSize(Me.SrcPaperSizeName, New Size(SDKSetting.PS_InPaperWidth, SDKSetting.PS_InPaperHeight))

        DoEvents()
    End Sub

    Public Overrides Sub RunPrint()
        'アクティブプリンタを選択する
        Me.ActivePrinter = Me.TargetPrinter

        'ファイルに印刷のチェックを無効にする
        Me.PPTPrintInBackground = Office.MsoTriState.msoFalse

        '用紙に合わせて印刷のチェックを有効にする
        Me.PPTFitToPage = Office.MsoTriState.msoTrue
        ' Each case sets the range type before calling PrintOut and passes PS_Copies as the copy
        ' count. Only FROMTO passes FromPage and ToPage. Any other range value prints nothing.
        Select Case Me.PrintOutRange
            Case RANGE.ALL
                '印刷範囲をすべてにする
                Me.PPTPrintRangeType = PowerPoint.PpPrintRangeType.ppPrintAll
                m_appliObj.ActivePresentation.PrintOut(, , , SDKSetting.PS_Copies)
            Case RANGE.CURRENT
                '印刷範囲を現在のスライドにする
                Me.PPTPrintRangeType = PowerPoint.PpPrintRangeType.ppPrintCurrent
                m_appliObj.ActivePresentation.PrintOut(, , , SDKSetting.PS_Copies)
            Case RANGE.FROMTO
                '印刷範囲をユーザー指定にする
                Me.PPTPrintRangeType = PowerPoint.PpPrintRangeType.ppPrintSlideRange
                m_appliObj.ActivePresentation.PrintOut(Me.FromPage, Me.ToPage, , SDKSetting.PS_Copies)
        End Select

        ' The base RunPrint runs only when preview is enabled.
        If (SDKSetting.PS_Preview = False) Then Return

        MyBase.RunPrint()
    End Sub

    Public Overrides Function PrintSettingStart() As Boolean

        'スライドのない時はダイアログを出さない
        If (m_appliObj.Presentations.Count = 0) Then Return False
        ' An open presentation with no slides is handled like no presentation at all: it returns
        ' False before any backup is made.
        If (m_appliObj.ActivePresentation.Slides.Count = 0) Then Return False

        Try
            Dim currentFitToPage As Office.MsoTriState
            ' FitToPage is read and written back unchanged to test whether print options can be
            ' changed. Any failure is traced and turned into ExceptionAppRestrictionPPT before the
            ' backup is taken.
            currentFitToPage = m_appliObj.ActivePresentation.PrintOptions.FitToPage
            m_appliObj.ActivePresentation.PrintOptions.FitToPage = currentFitToPage
        Catch ex As Exception
            TraceOut("CommonPowerPoint.PrintSettingStart - Exception")
            TraceOut("    " & ex.GetType().ToString())
            TraceOut("    " & ex.Message)
            Throw New ExceptionAppRestrictionPPT()
        End Try

        ' The snapshot is taken before the base session starts, so later changes made by RunPrint
        ' can be undone in PrintSettingEnd.
        m_settingBackup = New SettingBackupPPT(Me)
        m_settingBackup.ExecBackUp()

        Return MyBase.PrintSettingStart()
    End Function

    Public Overrides Sub PrintSettingEnd(ByVal bCancel As Boolean)

        ' Restores only when a snapshot exists, then clears it so a repeated call does nothing.
        ' The base method runs in either case.
        If m_settingBackup IsNot Nothing Then
            m_settingBackup.ExecRestore()
            m_settingBackup = Nothing
        End If

        MyBase.PrintSettingEnd(bCancel)
    End Sub

    ''' <summary>
    ''' Both cursor overrides have empty bodies, so the base behaviour is replaced by doing nothing.
    ''' </summary>
    Public Overrides Sub SetCursorBusy()
    End Sub

    Public Overrides Sub SetCursorIdle()
    End Sub

    ''' <summary>
    ''' Uses margins (False) and may pre-set rotation. The full-bleed phase below differs only by
    ''' passing True, which drops the margins.
    ''' </summary>
    Protected Overrides Sub OnPrintWizLayoutPhaseLarge(isRecoverMode As Boolean)
        'サイズ比較を行うために、最新のドライバに、可変引数を渡す。
        PPTSetupInPaperSize(False)
        '90度回転等の、設定　クセ付け
        initRotate(isRecoverMode)
        MyBase.OnPrintWizLayoutPhaseLarge(isRecoverMode)
    End Sub

    Protected Overrides Sub OnPrintWizLayoutPhaseFullBleed(isRecoverMode As Boolean)
        'サイズ比較を行うために、最新のドライバに、可変引数を渡す。
        PPTSetupInPaperSize(True)
        '90度回転等の、設定　クセ付け
        initRotate(isRecoverMode)
        MyBase.OnPrintWizLayoutPhaseFullBleed(isRecoverMode)
    End Sub

    ''' <summary>
    ''' N-up and preset layouts update the input paper size but never call initRotate.
    ''' </summary>
    Protected Overrides Sub OnPrintWizLayoutPhaseNUP(isRecoverMode As Boolean)
        PPTSetupInPaperSize(False)
        'NUPは、回転しない
        MyBase.OnPrintWizLayoutPhaseNUP(isRecoverMode)
    End Sub

    Protected Overrides Sub OnPrintWizLayoutPhasePreset(isRecoverMode As Boolean)
        PPTSetupInPaperSize(False)
        MyBase.OnPrintWizLayoutPhasePreset(isRecoverMode)
    End Sub

    ''' <summary>
    ''' Stores the clamped slide size as the driver input paper size. isFullBleed is passed as
    ''' isNoMargin, so full-bleed sizes carry no margin.
    ''' </summary>
    Public Overrides Sub PPTSetupInPaperSize(isFullBleed As Boolean)
        'サイズ比較を行うために、最新のドライバに、可変引数を渡す。
        Dim sizePPT = PPTSlideSizeToDrvInPaperSize(isFullBleed)
        SDKSetting.PS_InPaperWidth = sizePPT.Width
        SDKSetting.PS_InPaperHeight = sizePPT.Height
    End Sub

    ''' <summary>
    ''' Sets a default rotation only outside recover mode, and only when the user has not already
    ''' chosen one.
    ''' </summary>
    Private Sub initRotate(Optional isRecoverMode As Boolean = False)
        If isRecoverMode Then
            Return
        End If
        '既にセットされているならば、その設定を変更しない
        If UISettings.Transaction.RotationSetting <> PlugInUISettings.UISettingDataSet.ROTATION._NA Then
            Return
        End If
        ' 横でイメージサイズが写るならば、回転させておく
        If (Orientation() = ORIENTATION.LANDSCAPE) AndAlso (SDKSetting.PS_InPaperWidth * 3 >= SDKSetting.PS_InPaperHeight) Then
            UISettings.Transaction.RotationSetting = PlugInUISettings.UISettingDataSet.ROTATION._UP
        End If
    End Sub
    Protected Overrides ReadOnly Property RegPrinterLastSelValueName As String
        Get
            Return "LastSelectionPPT"
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the base count when there is no active presentation or it has no slides;
    ''' otherwise returns the slide count.
    ''' </summary>
    Public Overrides ReadOnly Property AppPagesCount() As Integer
        Get
            Dim pptDocument = m_appliObj.ActivePresentation
            If pptDocument Is Nothing Then
                Return MyBase.AppPagesCount
            End If
            If pptDocument.Slides.Count = 0 Then
                Return MyBase.AppPagesCount
            End If
            Return pptDocument.Slides.Count
        End Get
    End Property

#End Region

#Region "サンドボックスプロシージャ呼び出し判定"
    ''' <summary>
    ''' サンドボックスプロシージャ呼び出しの際 true の値を返す
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function CheckSandBoxProc() As Boolean
        Dim activePresentation As PowerPoint.Presentation
        Try
            ' Reading ActivePresentation succeeds in a normal window, so the result is False
            ' without checking further.
            activePresentation = m_appliObj.ActivePresentation
            Return False
        Catch ex As Exception
            ' Reached only when ActivePresentation throws. The late-bound ProtectedViewWindows
            ' count decides whether the failure comes from protected view (True) or from something
            ' else (False).
            If CInt(CObj(m_appliObj).ProtectedViewWindows.Count) > 0 Then
                Return True
            Else
                Return False
            End If
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Snapshot of the printer and four print options, read and written through the owning
    ''' CommonPowerPoint properties.
    ''' </summary>
    Public Class SettingBackupPPT
        Private m_commonPPTObj As CommonPowerPoint

        Private m_activePrinter As String
        '印刷プロパティ
        Private m_fitToPage As Office.MsoTriState
        Private m_printInBackground As Office.MsoTriState
        Private m_printRangeType As PowerPoint.PpPrintRangeType
        Private m_printColorType As PowerPoint.PpPrintColorType

        Public Sub New(ByVal commonPPTObj As CommonPowerPoint)
            m_commonPPTObj = commonPPTObj
        End Sub

        '保存処理
        Public Sub ExecBackUp()
            ' Every value is read from the active presentation, so ExecBackUp needs one to be
            ' open.
            m_activePrinter = m_commonPPTObj.ActivePrinter

            m_fitToPage = m_commonPPTObj.PPTFitToPage
            m_printInBackground = m_commonPPTObj.PPTPrintInBackground
            m_printRangeType = m_commonPPTObj.PPTPrintRangeType
            m_printColorType = m_commonPPTObj.PPTPrintColorType
        End Sub

        '復元処理
        Public Sub ExecRestore()
            ' The printer is restored in its own Try, so a failure there shows a recovery message
            ' but does not stop the print options from being restored.
            Try
                m_commonPPTObj.ActivePrinter = m_activePrinter
            Catch ex As Exception
                Dim exRecovery As New ExceptionPrinterRecovery(ex)
                exRecovery.ShowErrMsgBox()
            End Try
            Try
                ' The four options share one Try. If one assignment fails, the later ones are
                ' skipped and the failure is only traced, not rethrown.
                m_commonPPTObj.PPTFitToPage() = m_fitToPage
                m_commonPPTObj.PPTPrintInBackground() = m_printInBackground
                m_commonPPTObj.PPTPrintRangeType() = m_printRangeType
                m_commonPPTObj.PPTPrintColorType() = m_printColorType

            Catch ex As Exception
                TraceOut("CommonPowerPoint.SettingBackupPPT.ExecRestore - Exception")
                TraceOut("    " & ex.GetType().ToString())
                TraceOut("    " & ex.Message)
            Finally
            End Try
        End Sub
    End Class

End Class
