Imports Word = Microsoft.Office.Interop.Word
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports ROTATION = OfficeToolbar.PlugInUISettings.UISettingDataSet.ROTATION

''' <summary>
''' The print wizard in Word and PowerPoint: large, borderless and layout print, page range and
''' copies, refusals, and the rules they rest on.
''' </summary>
Public Class PrintWizardWordPowerPointTests

#Region "Helpers"

    ''' <summary>A document of three pages (Word: sections) or three slides (PowerPoint).</summary>
    Private Shared Function StartWith3Pages(ByVal program As String, Optional ByVal readOnlyFile As Boolean = False) As HostSession
        ResetStore()
        ' The GUID in "N" form gives every run its own file name, so repeated or parallel sessions
        ' do not open each other's document.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "officetoolbar-test-" & Guid.NewGuid().ToString("N") & ".txt")
        If program = "word" Then
            ' The two form-feed characters split the text into the three pages the summary names,
            ' which is why a full print logs range=1-3.
            IO.File.WriteAllText(path, "Page one" & ChrW(12) & "Page two" & ChrW(12) & "Page three")
        Else
            ' Blank lines (two line feeds) separate the three slide texts that PowerPoint is
            ' given.
            IO.File.WriteAllText(path, "Slide one" & vbLf & vbLf & "Slide two" & vbLf & vbLf & "Slide three" & vbLf)
        End If
        ' The attribute is set before the host opens the file, so the session starts on a file it
        ' cannot write; the refusal test depends on this.
        If readOnlyFile Then IO.File.SetAttributes(path, IO.FileAttributes.ReadOnly)
        ' The session is only built here; Start opens the host on the prepared file, and the
        ' caller must Close it.
        Dim session As New HostSession(program, 16, path)
        session.Start()
        Return session
    End Function

    Private Shared Sub ChoosePrinter(ByVal session As HostSession, ByVal printer As String)
        ' The printer is found by its label's position in the ribbon list, and the assert stops
        ' the test when SelectItem reports that the choice did not take.
        Assert.True(session.SelectItem("ComboPrinters", session.ItemLabels("ComboPrinters").IndexOf(printer)))
    End Sub

    ''' <summary>The button the menu shows for one of its designer buttons (the designer's own is hidden).</summary>
    Private Shared Function MenuButton(ByVal w As RCD_PrintingWizard, ByVal pick As Func(Of UC_PrintMenu, Button)) As Button
        Dim menu As UC_PrintMenu = w.Controls.OfType(Of UC_PrintMenu)().First()
        ' The designer's button is hidden and a RoundCornerButton stands at the same Location, so
        ' the match is by position; First throws when no shown button sits there.
        Return menu.Controls.OfType(Of RoundCornerButton)().First(Function(b) b.Location = pick(menu).Location)
    End Function

    ''' <summary>Clicks after the driver's step, so that a notice the click opens gets the next step.</summary>
    Private Shared Sub ClickLater(ByVal w As RCD_PrintingWizard, ByVal pick As Func(Of UC_PrintMenu, Button))
        ' BeginInvoke queues the click on the wizard's message loop and returns at once, so the
        ' driver's step ends first and a modal notice the click opens is met by the driver's next
        ' OnForm handler.
        w.BeginInvoke(New Action(Sub() MenuButton(w, pick).PerformClick()))
    End Sub

    Private Shared Function LayoutPage(ByVal w As RCD_PrintingWizard) As UC_LayoutSettings
        ' FirstOrDefault gives Nothing while the layout page is not on the wizard, which the
        ' borderless test uses to see that the wizard stayed on its menu.
        Return w.Controls.OfType(Of UC_LayoutSettings)().FirstOrDefault()
    End Function

    Private Shared Function PrintPage(ByVal w As RCD_PrintingWizard) As UC_PrintSettings
        ' First throws when the print settings page is not there yet, so callers click Next before
        ' using it.
        Return w.Controls.OfType(Of UC_PrintSettings)().First()
    End Function

    Private Shared Sub Choose(ByVal combo As ComboBox, ByVal text As String)
        ' FindStringExact returns -1 when no item matches, which clears the selection; the assert
        ' then fails showing the wanted text instead of printing with the wrong item.
        combo.SelectedIndex = combo.FindStringExact(text)
        Assert.Equal(text, combo.Text)
    End Sub

    ''' <summary>Runs the wizard from the ribbon with one step on it; returns the print log lines.</summary>
    Private Shared Function PrintWith(ByVal session As HostSession, ByVal act As Action(Of RCD_PrintingWizard)) As List(Of String)
        ' The driver is set up before the ribbon click because the wizard runs inside that click,
        ' and the action is its only way in.
        Using drv As New ModalDriver()
            drv.OnForm(Of RCD_PrintingWizard)(act)
            Dim lines As List(Of String) = PrintLogOf(Sub() session.Click("btn_printWiz"))
            ' Checked after the click returns, so a wizard that closed before the step ran fails
            ' the test.
            Assert.True(drv.Done)
            Return lines
        End Using
    End Function

#End Region

#Region "Jobs"

    <Fact>
    Public Sub WordLargePrintEnlargesTheA4PageOnTheChosenRollAndLeavesTheDocumentAsItWas()
        Dim session As HostSession = StartWith3Pages("word")
        Try
            ChoosePrinter(session, "RollPrinter24")
            Dim app As Word.Application = CType(session.Application, Word.Application)
            Dim doc As Word.Document = app.ActiveDocument
            ' The first section gets a tray other than the default, so the end of the test can
            ' show that this section's tray is kept and section 2 keeps the default.
            doc.Sections.First.PageSetup.FirstPageTray = CType(1, Word.WdPaperTray)
            ' Kept to show that printing through the wizard puts Word's active printer back.
            Dim printerBefore As String = app.ActivePrinter

            Dim lines As List(Of String) = PrintWith(session, Sub(w)
                                                                  MenuButton(w, Function(m) m.RCBTN_LargePrint).PerformClick()
                                                                  Choose(LayoutPage(w).RCCMB_RollWidth, "420.0mm (A2)")
                                                                  w.RCRB_Rotate180.Checked = True
                                                                  ' The 80 here is the 80 % in the size comment below.
                                                                  LayoutPage(w).RCUD_ImageSize.Value = 80
                                                                  ' Next moves from the layout page to the print
                                                                  ' settings page, and only then does PrintPage find a
                                                                  ' page.
                                                                  w.RCBTN_Next.PerformClick()
                                                                  Choose(PrintPage(w).RCCMB_MediaType, "Tracing Paper")
                                                                  w.RCBTN_Print.PerformClick()
                                                              End Sub)

            ' A4 (2100 x 2970) fitted to 4200 with margins 100 x 60 is 4200 x 6025; 80 % of the
            ' printable part plus the margins is 3380 x 4832.
            Assert.Equal(2, lines.Count)
            ' The first log line is the driver's job, matched word for word against the sizes
            ' worked out in the comment above.
            Assert.Contains("printer=""RollPrinter24"" driver=""Roll Printer 24 Driver"" roll=4200 media=""Tracing Paper"" fit=scale-to-paper output=""iPFPlugInDstPaper4Word"" 3380x4832", lines(0))
            Assert.Contains("rotate90=False rotate180=True copies=1", lines(0))
            ' The second line is the host's own print call: the chosen printer, the document's A4
            ' paper in millimetres, one copy and all three pages.
            Assert.Matches("^Word\t.*\tprinter=RollPrinter24\tpaper=7 210\.0x297\.0mm\torientation=portrait\tcopies=1\trange=1-3$", lines(1))
            ' The paper size, both trays and the active printer are read after printing to show
            ' the document is as it was.
            Assert.Equal(Word.WdPaperSize.wdPaperA4, doc.PageSetup.PaperSize)
            Assert.Equal(CType(1, Word.WdPaperTray), doc.Sections.First.PageSetup.FirstPageTray)
            Assert.Equal(Word.WdPaperTray.wdPrinterDefaultBin, doc.Sections(2).PageSetup.FirstPageTray)
            Assert.Equal(printerBefore, app.ActivePrinter)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PowerPointBorderlessPrintShowsTheNoticeFirstAndFitsTheSlideWithoutMargins()
        ' The notice shows only while this option is on; the option is shared, and the next
        ' borderless test puts it back on in its Finally.
        Options.ShowNMInfo = True
        Dim session As HostSession = StartWith3Pages("powerpoint")
        Try
            ChoosePrinter(session, "RollPrinter44")
            ' The presentation's print options are kept so their values can be read after the job.
            Dim options As PowerPoint.PrintOptions = CType(session.Application, PowerPoint.Application).ActivePresentation.PrintOptions
            Dim stayed As Boolean = False
            Dim lines As List(Of String)
            Using drv As New ModalDriver()
                ' The handlers run in order: the click opens the notice, Back returns to the
                ' wizard, a second click opens it again, and Retry goes on to the layout page;
                ' each click is delayed so the notice meets the next handler.
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w) ClickLater(w, Function(m) m.RCBTN_FullBleed)) _
                   .OnForm(Of NoMarginInfo)(Sub(n) n.Back_Button.PerformClick()) _
                   .OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      ' After Back the wizard must show its menu with no
                                                      ' layout page added.
                                                      stayed = LayoutPage(w) Is Nothing AndAlso w.Controls.OfType(Of UC_PrintMenu)().First().Visible
                                                      ClickLater(w, Function(m) m.RCBTN_FullBleed)
                                                  End Sub) _
                   .OnForm(Of NoMarginInfo)(Sub(n) n.Retry_Button.PerformClick()) _
                   .OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      ' Only borderless widths: 728 mm (B1) is left out.
                                                      Assert.Equal("841.0mm (A0)", LayoutPage(w).RCCMB_RollWidth.Items(4).ToString())
                                                      ' No media type is chosen, so the job line shows the
                                                      ' one the wizard already had.
                                                      Choose(LayoutPage(w).RCCMB_RollWidth, "914.4mm (36in)")
                                                      w.RCBTN_Next.PerformClick()
                                                      w.RCBTN_Print.PerformClick()
                                                  End Sub)
                lines = PrintLogOf(Sub() session.Click("btn_printWiz"))
                Assert.True(drv.Done)
            End Using

            ' Read outside the driver so a failed check is reported once the wizard has closed.
            Assert.True(stayed)
            ' The 10 x 7.5 in slide (1905 x 2540 across) is raised to the driver's minimum width
            ' 2030 (2030 x 2706) and fitted without margins, rolled over, to 914.4 mm.
            Assert.Equal(2, lines.Count)
            ' The slide is turned to 2706 x 2030 and fitted to 9144 wide: 2030 × 9144 / 2706 is
            ' 6859.7, and the fraction is dropped to give 6859.
            Assert.Contains("roll=9144 media=""Coated Paper"" fit=roll-fit-borderless source=""iPFPlugInSrcPaper4PPT"" output=6859x9144", lines(0))
            Assert.Matches("^PowerPoint\t.*\tprinter=RollPrinter44\tpaper=slide 254\.0x190\.5mm\torientation=landscape\tcopies=1\trange=1-3$", lines(1))
            ' The presentation's print options are checked after the job.
            Assert.Equal(Global.Office.MsoTriState.msoFalse, options.FitToPage)
            Assert.Equal(Global.Office.MsoTriState.msoTrue, options.PrintInBackground)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LayoutPrintGivesTheDriverTheCountAndOrderOfTheChosenLayout()
        ' The list's first items: 2-up, then 4-up in its two orders.
        Dim expected As String() = {"LAYOUT_2 order=_NUPORDER_None",
            "LAYOUT_4 order=_NUPORDER_UpToDown_LeftToRight", "LAYOUT_4 order=_NUPORDER_LeftToRight_UpToDown"}
        ' One Word session serves all three parts of the test, so the page height change made last
        ' affects only that part.
        Dim session As HostSession = StartWith3Pages("word")
        Try
            Dim messages As New List(Of String)
            ' Prints the layout at index, answering a warning at Next; returns the driver's line.
            Dim printLayout = Function(index As Integer)
                                  Using drv As New ModalDriver()
                                      drv.OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                                            MenuButton(w, Function(m) m.RCBTN_LayoutPrint).PerformClick()
                                                                            ' Selecting the item is what picks the layout; the
                                                                            ' index follows the order of the expected list.
                                                                            LayoutPage(w).RCLV_Layout.Items(index).Selected = True
                                                                            w.RCBTN_Next.PerformClick()
                                                                            w.RCBTN_Print.PerformClick()
                                                                        End Sub).OnMessage("OK")
                                      Dim lines As List(Of String) = PrintLogOf(Sub() session.Click("btn_printWiz"))
                                      ' The messages are copied out before the driver is disposed,
                                      ' so the loop and the last check can read them.
                                      messages = drv.Messages
                                      Assert.Equal(2, lines.Count)
                                      Return lines(0)
                                  End Using
                              End Function
            For i As Integer = 0 To expected.Length - 1
                Assert.Contains(" layout=" & expected(i) & " rotate90=False rotate180=False ", printLayout(i))
                ' A normal page gives no warning for any of the three layouts.
                Assert.Empty(messages)
            Next

            ' A long document made active while the wizard is open: the job's document is the one
            ' measured (no warning) and printed.
            Dim app As Word.Application = CType(session.Application, Word.Application)
            Dim jobDoc As Word.Document = app.ActiveDocument
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      ' Opening the other document inside the wizard step
                                                      ' makes it Word's active document while the job is
                                                      ' under way.
                                                      Dim other As Word.Document = app.Documents.Open(NewDocument("word"))
                                                      ' Three times as high as wide is more than twice,
                                                      ' the shape that makes 2-up warn, so a warning here
                                                      ' would mean the wrong document was measured.
                                                      other.PageSetup.PageHeight = other.PageSetup.PageWidth * 3
                                                      MenuButton(w, Function(m) m.RCBTN_LayoutPrint).PerformClick()
                                                      LayoutPage(w).RCLV_Layout.Items(0).Selected = True
                                                      w.RCBTN_Next.PerformClick()
                                                      w.RCBTN_Print.PerformClick()
                                                  End Sub).OnMessage("OK")
                Dim lines As List(Of String) = PrintLogOf(Sub() session.Click("btn_printWiz"))
                Assert.Empty(drv.Messages)
                Assert.Equal(2, lines.Count)
                ' The host's line names the document it printed between tabs, so the exact job
                ' document is matched.
                Assert.Contains(vbTab & "document=" & jobDoc.Name & vbTab, lines(1))
            End Using
            ' Reactivated so that ActiveDocument in the next part is the job's document again.
            jobDoc.Activate()

            ' A page more than twice as long as it is wide: 2-up warns at Next, then prints.
            Dim page As Word.PageSetup = CType(session.Application, Word.Application).ActiveDocument.Sections.First.PageSetup
            ' Only the first section's page is made long, which is enough to make 2-up warn.
            page.PageHeight = page.PageWidth * 3
            Assert.Contains(" layout=" & expected(0) & " ", printLayout(0))
            ' Exactly one message, the resource text for a page too long for the layout, and
            ' printing still goes on.
            Assert.Equal(New String() {Global.OfficeToolbar.My.Resources.Resource.ERR_TooLongForNUP}, messages.ToArray())
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PageRangeAndCopiesReachPrintOutInWordAndPowerPoint()
        For Each program As String In {"word", "powerpoint"}
            Dim session As HostSession = StartWith3Pages(program)
            Try
                ' Range 0 leaves all pages, 1 checks the current page and 2 prints pages 2 to 3;
                ' each case is paired with the ending of the host's log line.
                For Each c In {(Range:=0, Copies:=2, Logged:="copies=2" & vbTab & "range=1-3"),
                               (Range:=1, Copies:=1, Logged:="copies=1" & vbTab & "range=1"),
                               (Range:=2, Copies:=3, Logged:="copies=3" & vbTab & "range=2-3")}
                    Dim lines As List(Of String) = PrintWith(session, Sub(w)
                                                                          MenuButton(w, Function(m) m.RCBTN_LargePrint).PerformClick()
                                                                          w.RCBTN_Next.PerformClick()
                                                                          Dim ps As UC_PrintSettings = PrintPage(w)
                                                                          ' The copy count is set for every case, so each line
                                                                          ' shows it both in the driver's job and in the
                                                                          ' host's print call.
                                                                          ps.RCUD_Copies.Value = c.Copies
                                                                          ' The current page at this point is the first, so
                                                                          ' the host logs range=1.
                                                                          If c.Range = 1 Then ps.RCRB_CurrentPage.Checked = True
                                                                          If c.Range = 2 Then
                                                                              ps.RCRB_PageRange.Checked = True
                                                                              ps.RCUD_ToPage.Value = 3
                                                                              ps.RCUD_FromPage.Value = 2
                                                                          End If
                                                                          w.RCBTN_Print.PerformClick()
                                                                      End Sub)
                    Assert.Equal(2, lines.Count)
                    ' The driver's line carries the copy count between spaces.
                    Assert.Contains(" copies=" & c.Copies & " ", lines(0))
                    ' The host's line must end with the copies and the range, in that order, tab
                    ' separated.
                    Assert.EndsWith(c.Logged, lines(1))
                Next
            Finally
                session.Close()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub ProtectedWordDocumentAndUnwritablePowerPointPrintOptionsAreRefusedWithoutPrinting()
        ' Each program has its own refusal text.
        For Each c In {(Program:="word", Message:=Global.OfficeToolbar.My.Resources.Resource.ERR_AppSettingChange),
                       (Program:="powerpoint", Message:=Global.OfficeToolbar.My.Resources.Resource.ERR_AppSettingChangePPT)}
            ' The file is read-only before the host opens it, which makes the print settings
            ' unwritable.
            Dim session As HostSession = StartWith3Pages(c.Program, readOnlyFile:=True)
            Try
                Using drv As New ModalDriver()
                    ' No wizard handler is set up: the refusal comes before any wizard form, and
                    ' OK closes it.
                    drv.OnMessage("OK")
                    Dim lines As List(Of String) = PrintLogOf(Sub() session.Click("btn_printWiz"))
                    ' Exactly one message, the one for this program, and no line from the driver
                    ' or the host.
                    Assert.Equal(New String() {c.Message}, drv.Messages.ToArray())
                    Assert.Empty(lines)
                End Using
            Finally
                session.Close()
            End Try
        Next
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub PapersHeldByAnotherRunOfTheAddInAreReportedAndTheWizardStaysUsable()
        Dim session As HostSession = StartWith3Pages("powerpoint")
        Try
            ChoosePrinter(session, "RollPrinter24")
            ' Another process still holds the driver's temporary papers.
            Dim held As String = PlugInKey & "\TempUserSize\Roll Printer 24 Driver"
            ' An id other than this process's marks the papers as held by another run of the
            ' add-in.
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(held).SetValue("ProcessId", Process.GetCurrentProcess().Id + 1, Microsoft.Win32.RegistryValueKind.DWord)
            Dim usable As Boolean = False
            Dim messages As String() = Nothing
            Dim lines As List(Of String) = PrintWith(session, Sub(w)
                                                                  MenuButton(w, Function(m) m.RCBTN_LargePrint).PerformClick()
                                                                  w.RCBTN_Next.PerformClick()
                                                                  ' A second driver inside the step answers the
                                                                  ' message that the Print click opens while the
                                                                  ' wizard is up.
                                                                  Using drv As New ModalDriver()
                                                                      drv.OnMessage("OK")
                                                                      w.RCBTN_Print.PerformClick()
                                                                      messages = drv.Messages.ToArray()
                                                                  End Using
                                                                  ' The wizard must still be shown, enabled and able
                                                                  ' to print or add a preset after the refusal.
                                                                  usable = w.Enabled AndAlso w.Visible AndAlso w.RCBTN_Print.Enabled AndAlso w.RCBTN_AddPreset.Enabled
                                                                  ' Cancel closes the wizard when it is not usable, so
                                                                  ' the outer click returns and the asserts report the
                                                                  ' failure.
                                                                  If Not usable Then w.DialogResult = DialogResult.Cancel : Return
                                                                  ' With the key gone the papers are free, and the
                                                                  ' second Print goes through.
                                                                  Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(held)
                                                                  w.RCBTN_Print.PerformClick()
                                                              End Sub)
            Assert.Equal(New String() {Global.OfficeToolbar.My.Resources.Resource.ERR_Already}, messages)
            Assert.True(usable, "the wizard is open and can be used again")
            ' The two lines come from the second Print only; the refused one logged nothing.
            Assert.Equal(2, lines.Count)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BorderlessNoticeClosesTheWizardOnCancelAndKeepsItsNeverShowChoice()
        Options.ShowNMInfo = True
        ' No document is needed, since the wizard is closed before anything prints.
        Dim session As HostSession = StartHost("powerpoint", 16)
        Try
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w) ClickLater(w, Function(m) m.RCBTN_FullBleed)) _
                   .OnForm(Of NoMarginInfo)(Sub(n)
                                                n.CB_NeverShow.Checked = True
                                                ' Abort with never-show checked closes the wizard,
                                                ' and no print is logged.
                                                n.Abort_Button.PerformClick()
                                            End Sub)
                Assert.Empty(PrintLogOf(Sub() session.Click("btn_printWiz")))
                Assert.True(drv.Done)
            End Using
            ' The never-show choice is kept in the shared options after the notice closes.
            Assert.False(Options.ShowNMInfo)

            Dim borderless As Boolean = False
            Using drv As New ModalDriver()
                ' No notice handler follows the click: with the option now off, the delayed click
                ' goes straight to the layout page, which the next wizard handler sees.
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w) ClickLater(w, Function(m) m.RCBTN_FullBleed)) _
                   .OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      ' Borderless mode must be both on screen (a layout
                                                      ' page) and in the driver settings.
                                                      borderless = LayoutPage(w) IsNot Nothing AndAlso CommonBase.Instance.SDKSetting.PS_FullBleed
                                                      w.RCBTN_Cancel.PerformClick()
                                                  End Sub)
                session.Click("btn_printWiz")
            End Using
            Assert.True(borderless)
        Finally
            ' Put back for later tests, whichever way this one ended.
            Options.ShowNMInfo = True
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PowerPointSlideSizeIsFittedIntoTheDriversUserPaperRange()
        Dim session As HostSession = StartHost("powerpoint", 16)
        Try
            Dim ppt As CommonPowerPoint = CType(CommonBase.Instance, CommonPowerPoint)
            ' The driver's user paper range for this printer is loaded before any conversion,
            ' since each size below is kept inside it.
            ppt.SDKSetting.StartPrintSetting("RollPrinter44")
            Dim slide As PowerPoint.PageSetup = CType(session.Application, PowerPoint.Application).ActivePresentation.PageSetup
            ' Minimum 2030 x 2540, maximum width 11176, margins 100 x 60, all with the margins.
            ' A 5 x 3.75 in slide, 952 x 1270 across: the page is raised to 1930 wide.
            slide.SlideWidth = 360 : slide.SlideHeight = 270
            ' False keeps the margins: 1930 printable wide gives 1930 × 1270 / 952 = 2574, plus
            ' the 60 margin is 2634.
            Assert.Equal(New Size(2030, 2634), ppt.PPTSlideSizeToDrvInPaperSize(False))
            ' Borderless, without margins: raised to 2030 wide.
            Assert.Equal(New Size(2030, 2708), ppt.PPTSlideSizeToDrvInPaperSize(True))
            ' A 4 x 3.47 in slide, 881 x 1016 across, is short of the minimum height more than of
            ' the width: both sides grow by 2480 / 1016, and the page keeps its shape.
            slide.SlideWidth = 288 : slide.SlideHeight = 250
            ' 2480 / 1016 times 881 is 2150, and the 100 margin makes 2250; the height is the
            ' minimum 2540.
            Assert.Equal(New Size(2250, 2540), ppt.PPTSlideSizeToDrvInPaperSize(False))
            ' A slide 12347 x 14111 across: the page is lowered to 11076 wide.
            slide.SlideWidth = 4000 : slide.SlideHeight = 3500
            ' 11076 × 14111 / 12347 is about 12658, and the 60 margin makes 12718; the width is
            ' the 11176 maximum.
            Assert.Equal(New Size(11176, 12718), ppt.PPTSlideSizeToDrvInPaperSize(False))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RotationMapsToTheDriversFlagsAndBackInPortraitAndLandscape()
        Dim session As HostSession = StartHost("word", 16)
        Try
            Dim common As CommonBase = CommonBase.Instance
            Dim doc As Word.Document = CType(session.Application, Word.Application).ActiveDocument
            ' (rotate90, rotate180) for up, right, down, left; a landscape page on portrait paper
            ' turns each one a step.
            Dim flags As New Dictionary(Of Word.WdOrientation, Boolean(,)) From {
                {Word.WdOrientation.wdOrientPortrait, {{False, False}, {True, True}, {False, True}, {True, False}}},
                {Word.WdOrientation.wdOrientLandscape, {{True, False}, {False, False}, {True, True}, {False, True}}}}
            ' A portrait input paper of 2100 x 2970 is set, since the flags depend on the page's
            ' orientation against the paper's.
            common.SDKSetting.PS_InPaperWidth = 2100
            common.SDKSetting.PS_InPaperHeight = 2970
            For Each kv In flags
                doc.PageSetup.Orientation = kv.Key
                ' Each rotation indexes the flag table, which needs _UP, _RIGHT, _DOWN and _LEFT
                ' to have values 0 to 3 in that order.
                For Each r As ROTATION In {ROTATION._UP, ROTATION._RIGHT, ROTATION._DOWN, ROTATION._LEFT}
                    common.UISettings.RotationSetting = r
                    ' The UI rotation is turned into the driver's two flags.
                    common.UISettings.SetPrintSettingFromTransaction()
                    Assert.Equal(kv.Value(r, 0), common.SDKSetting.PS_Rotate90)
                    Assert.Equal(kv.Value(r, 1), common.SDKSetting.PS_Rotate180)
                    ' Cleared to _NA first, so the next assert shows the mapping back restores the
                    ' rotation rather than leaving the old value.
                    common.UISettings.RotationSetting = ROTATION._NA
                    common.UISettings.SetUISettingFrom(common.SDKSetting)
                    Assert.Equal(r, common.UISettings.RotationSetting)
                Next
            Next
        Finally
            session.Close()
        End Try
    End Sub

#End Region

End Class
