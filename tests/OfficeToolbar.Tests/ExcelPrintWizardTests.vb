Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Issue: the print wizard in Excel, from the ribbon button to the printed sheet; and the rules of
''' the driver stand-in that the wizard rests on.
''' </summary>
Public Class ExcelPrintWizardTests

    ''' <summary>Starts Excel 16 with the add-in and chooses the printer in the ribbon.</summary>
    Private Shared Function StartExcel(ByVal printer As String) As HostSession
        Dim session As HostSession = StartHost("excel", 16)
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
        Dim btn As Button = menu.Controls.OfType(Of RoundCornerButton)().Single(Function(b) b.Location = hidden.Location)
        btn.PerformClick()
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
    Public Sub CancelPrintsNothingAndLeavesTheSheetAndTheDriverAsTheyWere()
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
                                w.RCBTN_Cancel.PerformClick()
                            End Sub)
                        session.Click("btn_printWiz")
                        Assert.True(drv.Done)
                    End Using
                End Sub)
            Assert.DoesNotContain(log, Function(l) l.StartsWith("Excel"))
            Assert.DoesNotContain(log, Function(l) l.StartsWith("SDK") AndAlso l.Contains(" roll=4318 "))
            Assert.Equal(before, PageSetupText(Sheet(session)))
        Finally
            session.Close()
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
    Public Sub BindingChosenInItsDialogShowsOnThePreviewAndIsKeptForThePrint()
        ' Rapid analysis turns binding off; the classic measuring offers it.
        Options.UseXLRapidAnalysis = False
        Dim session As HostSession = StartExcel("RollPrinter24")
        Try
            Dim stripShown As Boolean
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_PrintingWizard)(
                    Sub(w)
                        Choose(w, True)
                        w.RCBTN_BINDING.PerformClick()
                        stripShown = w.RCPV_Bind_R.Visible AndAlso Not w.RCPV_Bind_L.Visible
                        w.RCBTN_Next.PerformClick()
                        w.RCBTN_Print.PerformClick()
                    End Sub).OnForm(Of RCD_PRINTBINDING)(
                    Sub(d)
                        d.CHKBOX_BINDING.Checked = True
                        d.m_imgCombo.SelectedIndex = 1
                        d.CMBBOX_BIND_LENGTH.SelectedIndex = 1
                        d.OK_Button.PerformClick()
                    End Sub)
                session.Click("btn_printWiz")
                Assert.True(drv.Done)
            End Using
            Dim ui As PlugInUISettings = CommonBase.Instance.UISettings
            Assert.True(stripShown)
            Assert.True(ui.IsBinding)
            Assert.Equal(BIND_DIRECTION.RIGHT, ui.BindDirection)
            Assert.Equal(PlugInUISettings.UISettingDataSet.BINDERWIDTH.WIDE, ui.BinderWidthSetting)
        Finally
            session.Close()
            Options.UseXLRapidAnalysis = True
        End Try
    End Sub

End Class
