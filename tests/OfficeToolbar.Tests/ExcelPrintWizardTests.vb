Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The print wizard in Excel, from the ribbon button to the printed sheet, and the rules it rests
''' on.
''' </summary>
Public Class ExcelPrintWizardTests

    ''' <summary>
    ''' Starts Excel 16 with the add-in on the test sheet, or on a sheet of numbers of the given
    ''' size, and chooses the printer in the ribbon.
    ''' </summary>
    Private Shared Function StartExcel(ByVal printer As String, Optional ByVal rows As Integer = 0, Optional ByVal columns As Integer = 0) As HostSession
        Dim session As HostSession
        If rows = 0 Then
            session = StartHost("excel", 16)
        Else
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "officetoolbar-test-" & Guid.NewGuid().ToString("N") & ".csv")
            IO.File.WriteAllLines(path, Enumerable.Range(1, rows).Select(Function(r) String.Join(",", Enumerable.Repeat(r, columns))))
            ResetStore()
            session = New HostSession("excel", 16, path)
            session.Start()
        End If
        session.SelectItem("ComboPrinters", session.ItemLabels("ComboPrinters").IndexOf(printer))
        Return session
    End Function

    Private Shared Function Sheet(ByVal session As HostSession) As Excel.Worksheet
        Return CType(CType(session.Application, Excel.Application).ActiveSheet, Excel.Worksheet)
    End Function

    ''' <summary>The wizard's page of type T.</summary>
    Private Shared Function Page(Of T As Control)(ByVal w As RCD_PrintingWizard) As T
        Return w.Controls.OfType(Of T)().Single()
    End Function

    ''' <summary>Presses a menu button of the Excel menu page once the wizard has enabled it.</summary>
    Private Shared Sub Choose(ByVal w As RCD_PrintingWizard, ByVal wholeSheet As Boolean)
        Dim menu As UC_PrintMenuForExcel = Page(Of UC_PrintMenuForExcel)(w)
        Dim hidden As Button = If(wholeSheet, menu.RCBTN_AllPrint, menu.RCBTN_SelectPrint)
        ' The designer's button is hidden; the round-cornered one in its place takes the click.
        menu.Controls.OfType(Of RoundCornerButton)().Single(Function(b) b.Location = hidden.Location).PerformClick()
    End Sub

    ''' <summary>The value of key=value in a print log line.</summary>
    Private Shared Function Field(ByVal line As String, ByVal key As String) As String
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(line, "(^|[\s])" & key & "=(""[^""]*""|\S+)")
        Return m.Groups(2).Value.Trim(""""c)
    End Function

    Private Shared Function PageSetupText(ByVal s As Excel.Worksheet) As String
        Dim p As Excel.PageSetup = s.PageSetup
        Return String.Join(";", p.PaperSize, p.Orientation, p.LeftMargin, p.RightMargin, p.TopMargin, p.BottomMargin,
                           p.Zoom, p.FitToPagesWide, p.FitToPagesTall, p.PrintArea, p.CenterHorizontally, p.CenterVertically)
    End Function

    ''' <summary>Presses the ribbon's print wizard button while drv answers; returns the print log lines.</summary>
    Private Shared Function RunPrintWizard(ByVal session As HostSession, ByVal drv As ModalDriver) As List(Of String)
        Return PrintLogOf(
            Sub()
                Using drv
                    session.Click("btn_printWiz")
                    Assert.True(drv.Done)
                End Using
            End Sub)
    End Function

    Private Shared Function Printed(ByVal log As List(Of String)) As String
        Return log.Single(Function(l) l.StartsWith("Excel"))
    End Function

    ''' <summary>The sheet's paper in a print log line, in tenths of a millimetre.</summary>
    Private Shared Function PaperOf(ByVal printed As String) As Size
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(printed, "paper=\d+ ([\d.]+)x([\d.]+)mm")
        Return New Size(CInt(CDbl(m.Groups(1).Value) * 10), CInt(CDbl(m.Groups(2).Value) * 10))
    End Function

#Region "Jobs"

    <Fact>
    Public Sub WholeSheetPrintsOnTheChosenPrinterWithTheWizardsSettingsAndLeavesThePageSetup()
        Dim session As HostSession = StartExcel("RollPrinter24")
        Try
            Dim before As String = PageSetupText(Sheet(session))
            Dim log As List(Of String) = PrintLogOf(
                Sub()
                    Using drv As New ModalDriver()
                        drv.OnForm(Of RCD_PrintingWizard)(
                            Sub(w)
                                Choose(w, True)
                                Page(Of UC_LayoutSettings)(w).RCCMB_RollWidth.Text = "431.8mm (17in)"
                                w.RCBTN_Next.PerformClick()
                                Dim ps As UC_PrintSettings = Page(Of UC_PrintSettings)(w)
                                ps.RCCMB_MediaType.Text = "Tracing Paper"
                                ps.RCUD_Copies.Value = 3
                                w.RCBTN_Print.PerformClick()
                            End Sub)
                        session.Click("btn_printWiz")
                        Assert.True(drv.Done)
                    End Using
                End Sub)
            Dim printed As String = log.Single(Function(l) l.StartsWith("Excel"))
            Dim sdk As String = log.Last(Function(l) l.StartsWith("SDK"))
            Assert.Equal("RollPrinter24", Field(printed, "printer"))
            Assert.Equal("3", Field(printed, "copies"))
            Assert.Equal("RollPrinter24", Field(sdk, "printer"))
            Assert.Equal("4318", Field(sdk, "roll"))
            Assert.Equal("Tracing Paper", Field(sdk, "media"))
            Assert.Equal("3", Field(sdk, "copies"))
            Assert.StartsWith("4318x", Field(sdk, "output"))
            Assert.Equal(before, PageSetupText(Sheet(session)))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SelectedCellsPrintAtTheirMeasuredSizeScaledByTheImageSize()
        Options.UseXLRapidAnalysis = False
        Dim session As HostSession = StartExcel("RollPrinter44")
        Try
            Sheet(session).Range("B2:K50").Select()
            Dim log As List(Of String) = PrintLogOf(
                Sub()
                    Using drv As New ModalDriver()
                        drv.OnForm(Of RCD_PrintingWizard)(
                            Sub(w)
                                Choose(w, False)
                                Page(Of UC_LayoutSettings)(w).RCCMB_RollWidth.Text = "594.0mm (A1)"
                                Page(Of UC_LayoutSettings)(w).RCUD_ImageSize.Value = 60
                                w.RCBTN_Next.PerformClick()
                                w.RCBTN_Print.PerformClick()
                            End Sub).OnMessage("Yes")
                        session.Click("btn_printWiz")
                        Assert.True(drv.Done)
                        ' The selection fits the smallest paper's width: the wizard asks first.
                        Assert.Equal(Global.OfficeToolbar.My.Resources.Resource.ERR_ExcelSmallData, drv.Messages.Single())
                    End Using
                End Sub)
            Dim printed As String = log.Single(Function(l) l.StartsWith("Excel"))
            Dim sdk As String = log.Last(Function(l) l.StartsWith("SDK"))
            Assert.EndsWith("!$B$2:$K$50", Field(printed, "range"))
            ' The sheet's paper is the measured selection; fitted to the 594 mm roll less the driver's
            ' margins (100 x 60) and scaled to 60 %, the output follows both.
            Dim mm As String() = printed.Split(CChar(vbTab)).Single(Function(f) f.StartsWith("paper=")).Split(" "c)(1).TrimEnd("m"c).Split("x"c)
            Dim pw As Double = CDbl(mm(0)) * 10, ph As Double = CDbl(mm(1)) * 10
            Dim output As String() = Text.RegularExpressions.Regex.Match(sdk, " (\d+)x(\d+) ").Groups.Cast(Of Text.RegularExpressions.Group)().Skip(1).Select(Function(g) g.Value).ToArray()
            Assert.Equal((5940 - 100) * 60 \ 100 + 100, CInt(output(0)))
            Dim expectedHeight As Double = (ph - 60) * (5940 - 100) / (pw - 100) * 0.6 + 60
            Assert.InRange(CInt(output(1)), CInt(expectedHeight * 0.99), CInt(expectedHeight * 1.01))
        Finally
            session.Close()
            Options.UseXLRapidAnalysis = True
        End Try
    End Sub

    <Fact>
    Public Sub PreviewPrintsWithThePreviewSettingAndReopensTheWizardWithTheSameSettings()
        Dim session As HostSession = StartExcel("RollPrinter24")
        Try
            Dim reopenedRoll As String = Nothing
            Dim log As List(Of String) = PrintLogOf(
                Sub()
                    Using drv As New ModalDriver()
                        drv.OnForm(Of RCD_PrintingWizard)(
                            Sub(w)
                                Choose(w, True)
                                Page(Of UC_LayoutSettings)(w).RCCMB_RollWidth.Text = "431.8mm (17in)"
                                w.RCBTN_Next.PerformClick()
                                Page(Of UC_PrintSettings)(w).RCBTN_PreviewButton.PerformClick()
                            End Sub).OnForm(Of RCD_PrintingWizard)(
                            Sub(w)
                                reopenedRoll = Page(Of UC_LayoutSettings)(w).RCCMB_RollWidth.Text
                                w.RCBTN_Cancel.PerformClick()
                            End Sub)
                        session.Click("btn_printWiz")
                        Assert.True(drv.Done)
                    End Using
                End Sub)
            Assert.Single(log, Function(l) l.StartsWith("Excel"))
            Dim sdk As String = log.Single(Function(l) l.StartsWith("SDK") AndAlso l.Contains(" preview=True"))
            Assert.Equal("4318", Field(sdk, "roll"))
            Assert.Equal("431.8mm (17in)", reopenedRoll)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BindingRefusesASideThePaperCannotGrowAndThePrintCarriesTheChosenBinding()
        ' Rapid analysis turns binding off; the classic measuring offers it.
        Options.UseXLRapidAnalysis = False
        ' 40 columns pass the widest paper: the width is at its maximum, so the sides cannot bind.
        Dim session As HostSession = StartExcel("RollPrinter24", 200, 40)
        Try
            Dim backToTop, stillBinding, previewTop As Boolean
            Dim drv As ModalDriver = New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                Sub(w)
                    Choose(w, True)
                    w.RCBTN_BINDING.PerformClick()
                    previewTop = w.RCPV_Bind_T.Visible
                    w.RCBTN_Next.PerformClick()
                    w.RCBTN_Print.PerformClick()
                End Sub).OnForm(Of RCD_PRINTBINDING)(
                Sub(d)
                    d.CHKBOX_BINDING.Checked = True
                    d.CMBBOX_BIND_LENGTH.SelectedIndex = 1
                    d.m_imgCombo.SelectedIndex = 0
                    backToTop = (d.m_imgCombo.SelectedIndex = 2)
                    stillBinding = d.CHKBOX_BINDING.Checked AndAlso d.GRP_BindingSetting.Enabled
                    d.OK_Button.PerformClick()
                End Sub).OnMessage("OK")
            Dim log As List(Of String) = RunPrintWizard(session, drv)
            Assert.Equal(Global.OfficeToolbar.My.Resources.Resource.ERR_CannontChangeBinding, drv.Messages.Single())
            Assert.True(backToTop, "the refused left side goes back to the top")
            Assert.True(stillBinding, "binding stays on after the refusal")
            Assert.True(previewTop, "the preview shows the binding at the top")
            ' Fitted 1:1 to the 609.6 mm roll, the wide binding (25 mm) lengthens the paper.
            Dim measured As SDKPrintSettings = CommonBase.Instance.SDKSetting
            Assert.Equal(New Size(measured.PS_InPaperWidth, measured.PS_InPaperHeight + 250), PaperOf(Printed(log)))
            session.Close()

            ' A sheet with a header, bound at the left: its header margin is left as it was.
            session = StartExcel("RollPrinter24")
            Dim headerMargin As Double = Sheet(session).PageSetup.HeaderMargin
            Sheet(session).PageSetup.CenterHeader = "Title"
            log = RunPrintWizard(session, New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                Sub(w)
                    Choose(w, True)
                    w.RCBTN_BINDING.PerformClick()
                    w.RCBTN_Next.PerformClick()
                    w.RCBTN_Print.PerformClick()
                End Sub).OnForm(Of RCD_PRINTBINDING)(
                Sub(d)
                    d.CHKBOX_BINDING.Checked = True
                    d.m_imgCombo.SelectedIndex = 0
                    d.OK_Button.PerformClick()
                End Sub).OnMessage("Yes"))
            Printed(log)
            Assert.Equal(headerMargin, Sheet(session).PageSetup.HeaderMargin)
        Finally
            session.Close()
            Options.UseXLRapidAnalysis = True
        End Try
    End Sub

    <Fact>
    Public Sub CancelOnAnyPagePrintsNothingAndLeavesTheSheetAndTheDriverAsTheyWere()
        Dim session As HostSession = StartExcel("RollPrinter44")
        Try
            Dim xl As Excel.Application = CType(session.Application, Excel.Application)
            Dim before As String = PageSetupText(Sheet(session)) & xl.ActivePrinter
            Dim sdkLines As New List(Of String)
            For pageNo As Integer = 1 To 3
                Dim lastPage As Integer = pageNo
                Dim log As List(Of String) = RunPrintWizard(session, New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                    Sub(w)
                        If lastPage >= 2 Then
                            Choose(w, True)
                            Page(Of UC_LayoutSettings)(w).RCCMB_RollWidth.Text = "254.0mm (10in)"
                        End If
                        If lastPage = 3 Then
                            w.RCBTN_Next.PerformClick()
                            Page(Of UC_PrintSettings)(w).RCUD_Copies.Value = 5
                        End If
                        w.RCBTN_Cancel.PerformClick()
                    End Sub))
                Assert.DoesNotContain(log, Function(l) l.StartsWith("Excel"))
                Assert.Equal(before, PageSetupText(Sheet(session)) & xl.ActivePrinter)
                sdkLines.AddRange(log)
            Next
            ' Each wizard commits the driver's settings as it finds them: always the printer's own.
            Assert.All(sdkLines, Sub(l) Assert.Equal(sdkLines(0), l))
            Assert.Equal("11176", Field(sdkLines(0), "roll"))
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>Runs act while a CUPS queue of that name is installed, as stubs/printers.sh makes them.</summary>
    Private Shared Sub WithQueue(ByVal name As String, ByVal act As Action)
        Process.Start("lpadmin", "-p " & name & " -E -v file:///dev/null").WaitForExit()
        Try
            act()
        Finally
            Process.Start("lpadmin", "-x " & name).WaitForExit()
        End Try
    End Sub

    ''' <summary>Presses the print wizard button; returns the one message shown, answered. Nothing may print.</summary>
    Private Shared Function Refusal(ByVal session As HostSession, Optional ByVal answer As String = "OK") As String
        Dim drv As ModalDriver = New ModalDriver().OnMessage(answer)
        Assert.DoesNotContain(RunPrintWizard(session, drv), Function(l) l.StartsWith("Excel"))
        Return drv.Messages.Single()
    End Function

    <Fact>
    Public Sub RefusalsShowTheirMessageAndPrintNothing()
        Dim session As HostSession = StartExcel("RollPrinter44")
        Try
            Dim first As Excel.Worksheet = Sheet(session)
            Dim added As Excel.Worksheet = CType(session.Application, Excel.Application).ActiveWorkbook.Worksheets.Add()
            first.Select()
            added.Select(False)
            Assert.Equal(Global.OfficeToolbar.My.Resources.Resource.ERR_ExcelMultiSheetSelected, Refusal(session))
        Finally
            session.Close()
        End Try

        ' The sheet of a file that cannot be written is protected: asked first, No prints nothing.
        Dim path As String = NewDocument("excel")
        IO.File.SetAttributes(path, IO.FileAttributes.ReadOnly)
        session = New HostSession("excel", 16, path)
        session.Start()
        Try
            Assert.Equal(Global.OfficeToolbar.My.Resources.Resource.ERR_AppSettingChangeExcel2007, Refusal(session, "No"))
        Finally
            session.Close()
        End Try

        ' A printer deleted after the add-in listed it: the list is made again, without it.
        WithQueue("RollPrinter44Spare", Sub() session = StartExcel("RollPrinter44Spare"))
        Try
            Assert.Equal(Global.OfficeToolbar.My.Resources.Resource.ERR_PrinterNotFound, Refusal(session))
            Assert.DoesNotContain("RollPrinter44Spare", session.ItemLabels("ComboPrinters"))
        Finally
            session.Close()
        End Try

        ' The printer deleted while the wizard is open, and no supported printer left to list: the
        ' sheet is as it was and nothing prints.
        WithQueue("RollPrinter44Spare",
            Sub()
                session = StartExcel("RollPrinter44Spare")
                Try
                    Dim before As String = PageSetupText(Sheet(session))
                    Dim drv As ModalDriver = New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                        Sub(w)
                            Choose(w, True)
                            w.RCBTN_Next.PerformClick()
                            Process.Start("lpadmin", "-x RollPrinter44Spare").WaitForExit()
                            MakeEveryDriverUnsupported()
                            w.RCBTN_Print.PerformClick()
                        End Sub).OnMessage("OK").OnMessage("OK")
                    Assert.DoesNotContain(RunPrintWizard(session, drv), Function(l) l.StartsWith("Excel"))
                    Assert.Equal(New String() {Global.OfficeToolbar.My.Resources.Resource.ERR_PrinterNotFound, Global.OfficeToolbar.My.Resources.Resource.ERR_iPFPrinterNotFound}, drv.Messages.ToArray())
                    Assert.Equal(before, PageSetupText(Sheet(session)))
                Finally
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(DriverKey, False)
                    session.Close()
                End Try
            End Sub)

        ' The data file's model of this queue has its roll unit switched off.
        WithQueue("RollPrinter36",
            Sub()
                session = StartExcel("RollPrinter36")
                Try
                    Assert.Equal(Global.OfficeToolbar.My.Resources.Resource.ERR_RollPaperDisabled, Refusal(session))
                Finally
                    session.Close()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub MeasuringPastItsTimeAsksAndNoEndsTheWizardWithoutPrinting()
        Dim session As HostSession = StartExcel("RollPrinter44")
        Try
            Dim xl As Excel.Application = CType(session.Application, Excel.Application)
            ' Held up once while it sets the sheet's paper, the measuring passes its 25 s.
            Dim lookup As Func(Of Integer, SizeF) = Excel.Application.PaperSizeLookup
            Dim held As Boolean = False
            Excel.Application.PaperSizeLookup =
                Function(id)
                    If Not held AndAlso xl.ActiveWindow.View = Excel.XlWindowView.xlPageBreakPreview Then
                        held = True
                        Threading.Thread.Sleep(25500)
                    End If
                    Return lookup(id)
                End Function
            Dim log As List(Of String) = RunPrintWizard(session, New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                Sub(w) Choose(w, True)).OnForm(Of PaperCalcTimeOver)(
                Sub(d)
                    d.CB_NeverShow.Checked = True
                    d.No_Button.PerformClick()
                End Sub))
            Assert.DoesNotContain(log, Function(l) l.StartsWith("Excel"))
            ' Never shown again: the measuring goes on as after Yes.
            Assert.False(Options.ShowPaperCalcTimeOver)
            Assert.Equal(DialogResult.Yes, New PaperCalcTimeOver(CommonBase.Instance).ShowDialog())
        Finally
            session.Close()
            Options.ShowPaperCalcTimeOver = True
        End Try
    End Sub

#End Region

#Region "Rules"

    ''' <summary>Opens the wizard on the whole sheet, lets look see its layout page, then cancels.</summary>
    Private Shared Sub OnLayoutPage(ByVal session As HostSession, ByVal look As Action(Of RCD_PrintingWizard))
        RunPrintWizard(session, New ModalDriver().OnForm(Of RCD_PrintingWizard)(
            Sub(w)
                Choose(w, True)
                look(w)
                w.RCBTN_Cancel.PerformClick()
            End Sub))
    End Sub

    <Fact>
    Public Sub TheMeasuredPaperHoldsTheSheetOnOnePageWithItsMarginsTurnedAndZoomedAsNeeded()
        Options.UseXLRapidAnalysis = False
        Try
            ' rows, columns, top and bottom margin (pt), landscape expected
            For Each sheetCase As Integer() In {New Integer() {60, 12, 54, 0}, New Integer() {60, 12, 144, 0}, New Integer() {20, 60, 54, 1}, New Integer() {200, 40, 54, 0}, New Integer() {10, 12, 54, 1}}
                Dim session As HostSession = StartExcel("RollPrinter24", sheetCase(0), sheetCase(1))
                Try
                    Dim p As Excel.PageSetup = Sheet(session).PageSetup
                    p.TopMargin = sheetCase(2)
                    p.BottomMargin = sheetCase(2)
                    OnLayoutPage(session,
                        Sub(w)
                            Dim sdk As SDKPrintSettings = CommonBase.Instance.SDKSetting
                            Dim landscape As Boolean = (p.Orientation = Excel.XlPageOrientation.xlLandscape)
                            Assert.Equal(sheetCase(3) = 1, landscape)
                            ' Across and down the page, in tenths of a millimetre; cells are 48 x 15 pt.
                            Dim across As Integer = If(landscape, sdk.PS_InPaperHeight, sdk.PS_InPaperWidth)
                            Dim down As Integer = If(landscape, sdk.PS_InPaperWidth, sdk.PS_InPaperHeight)
                            Dim zoom As Double = CInt(p.Zoom) / 100.0
                            Dim toMm10 As Double = 254 / 72.0
                            Assert.InRange(sheetCase(1) * 48 * zoom * toMm10, 0, across - (p.LeftMargin + p.RightMargin) * toMm10)
                            Assert.InRange(sheetCase(0) * 15 * zoom * toMm10, 0, down - (p.TopMargin + p.BottomMargin) * toMm10)
                            ' Past the widest paper (609.6 mm) the sheet is zoomed out onto it.
                            Assert.Equal(across = 6096, zoom < 1)
                            If sheetCase(0) = 10 Then
                                ' Small data, four pages across at 400 %: four printable widths of the
                                ' smallest paper (254 mm) and the sheet's margins.
                                Dim marginAcross As Double = (p.LeftMargin + p.RightMargin) * toMm10
                                Assert.InRange(across - marginAcross, 4 * (2540 - marginAcross) - 2, 4 * (2540 - marginAcross) + 2)
                            End If
                        End Sub)
                Finally
                    session.Close()
                End Try
            Next
        Finally
            Options.UseXLRapidAnalysis = True
        End Try
    End Sub

    <Fact>
    Public Sub RapidAnalysisPrintsOnAPaperShapedLikeTheLongestOneTurnedToTheChosenRotation()
        ' 60 columns by 20 rows lie landscape; rotated by 0 degrees they print portrait.
        Dim session As HostSession = StartExcel("RollPrinter44", 20, 60)
        Try
            Dim before As String = PageSetupText(Sheet(session))
            Dim log As List(Of String) = RunPrintWizard(session, New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                Sub(w)
                    Choose(w, True)
                    w.RCRB_Rotate0.Checked = True
                    w.RCBTN_Next.PerformClick()
                    w.RCBTN_Print.PerformClick()
                End Sub))
            Assert.Equal("portrait", Field(Printed(log), "orientation"))
            ' The printable part has the longest paper's shape (179940 / 11076).
            Dim paper As Size = PaperOf(Printed(log))
            Assert.InRange((paper.Height - 60) / (paper.Width - 100), 16.2, 16.3)
            Assert.Equal(before, PageSetupText(Sheet(session)))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BindingStatusTellsWhichSidesTheBinderWidthCanStillBeAddedTo()
        Dim session As HostSession = StartExcel("RollPrinter24")
        Try
            Dim common As CommonBase = CommonBase.Instance
            Dim sdk As SDKPrintSettings = common.SDKSetting
            sdk.DrvUDPMaxSize = New Size(6096, 180000)
            sdk.DrvMarginSize = New Size(100, 60)
            ' width, height, roll, landscape: the widest binder (35 mm) is scaled down by the
            ' enlargement to the roll and must fit under the largest paper.
            Dim status = Function(w As Integer, h As Integer, roll As UInteger, landscape As Boolean)
                             sdk.PS_InPaperWidth = w
                             sdk.PS_InPaperHeight = h
                             sdk.PS_RollWidthMm10 = roll
                             Sheet(session).PageSetup.Orientation = If(landscape, Excel.XlPageOrientation.xlLandscape, Excel.XlPageOrientation.xlPortrait)
                             Return common.CheckBindingStatus()
                         End Function
            Assert.Equal(BINDING_STATUS.ENABLE, status(2540, 3000, 6096, False))
            Assert.Equal(BINDING_STATUS.ENABLE, status(5700, 3000, 6096, False))
            Assert.Equal(BINDING_STATUS.CANNOT_WIDTH, status(5700, 3000, 2540, False))
            Assert.Equal(BINDING_STATUS.CANNOT_WIDTH, status(6096, 3000, 6096, False))
            Assert.Equal(BINDING_STATUS.CANNOT_HEIGHT, status(2540, 179900, 6096, False))
            Assert.Equal(BINDING_STATUS.DISABLE, status(6096, 180000, 6096, False))
            Assert.Equal(BINDING_STATUS.CANNOT_HEIGHT, status(6096, 3000, 6096, True))
            Assert.Equal(BINDING_STATUS.CANNOT_WIDTH, status(2540, 179900, 6096, True))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MediaListsHoldRollMediaOnlyAndBorderlessOnesWithoutMargins()
        Dim sdk As New SDKPrintSettings(Nothing)
        sdk.StartPrintSetting("RollPrinter44")
        ' Media for sheets only (Poster Board) are left out.
        Assert.Equal({"Plain Paper", "Coated Paper", "Heavyweight Coated Paper", "Satin Photo Paper", "Backlit Film"},
                     sdk.PS_MediaTypeItemList(False).Select(Function(i) i.strMediaName))
        Assert.Equal({"Coated Paper", "Heavyweight Coated Paper", "Satin Photo Paper"}, sdk.PS_MediaTypeItemList(True).Select(Function(i) i.strMediaName))
        Assert.Throws(Of ExceptionSpecifiedPrinterNotFound)(Sub() sdk.StartPrintSetting("OfficeLaser"))
    End Sub

    <Fact>
    Public Sub APrinterWhoseDriverAsksForThisVeryAddInVersionIsSupported()
        Dim session As HostSession = StartExcel("RollPrinter24")
        Dim key As String = DriverKey & "\Roll Printer 24 Driver\iPF PrintPlug-In"
        Try
            Dim version As Version = GetType(CommonBase).Assembly.GetName().Version
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key).SetValue("SupportVersion", version.Major * 100 + version.Minor, Microsoft.Win32.RegistryValueKind.DWord)
            Assert.True(CommonBase.Instance.IsSupportedPrinter("RollPrinter24"))
        Finally
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(DriverKey, False)
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheImageSizeCannotMakeTheOutputShorterThanTheSmallestPaper()
        Dim session As HostSession = StartExcel("RollPrinter44")
        Try
            OnLayoutPage(session,
                Sub(w)
                    Dim ls As UC_LayoutSettings = Page(Of UC_LayoutSettings)(w)
                    ' The smallest paper is 254 mm: at the lowest rate the output is no narrower, its
                    ' margins (10 mm) kept: (2540 - 100) / (roll - 100), rounded.
                    Dim minimum = Function(roll As String)
                                      ls.RCCMB_RollWidth.Text = roll
                                      Return String.Join(";", ls.RCUD_ImageSize.Minimum, ls.RCTB_ImageSize.Minimum, ls.RCUD_ImageSize.Value, ls.RCPL_MinusSize.Enabled)
                                  End Function
                    Assert.Equal("23;23;100;True", minimum("1117.6mm (44in)"))
                    Assert.Equal("58;58;100;True", minimum("431.8mm (17in)"))
                    Assert.Equal("100;100;100;False", minimum("254.0mm (10in)"))
                End Sub)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub APrintLongerThanTheLongestPaperAsksFirstAndNoKeepsTheWizardOpen()
        Options.UseXLRapidAnalysis = False
        ' 2,000 rows (10.6 m) fitted to a 44 in roll come to 48 m, past the longest paper (18 m).
        Dim session As HostSession = StartExcel("RollPrinter44", 2000, 1)
        Try
            Dim stillOpen As Boolean
            Dim drv As ModalDriver = New ModalDriver().OnForm(Of RCD_PrintingWizard)(
                Sub(w)
                    Choose(w, True)
                    w.RCBTN_Next.PerformClick()
                    w.RCBTN_Print.PerformClick()
                    stillOpen = w.RCBTN_Print.Visible AndAlso Not w.IsDisposed
                    w.RCBTN_Cancel.PerformClick()
                End Sub).OnMessage("No")
            Assert.DoesNotContain(RunPrintWizard(session, drv), Function(l) l.StartsWith("Excel"))
            Assert.Equal(String.Format(Global.OfficeToolbar.My.Resources.Resource.ERR_TooLongRollLen, 18000, 708.66), drv.Messages.Single())
            Assert.True(stillOpen)
        Finally
            session.Close()
            Options.UseXLRapidAnalysis = True
        End Try
    End Sub

#End Region

End Class
