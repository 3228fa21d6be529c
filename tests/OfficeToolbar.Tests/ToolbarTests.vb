Imports Microsoft.Win32
Imports R = OfficeToolbar.My.Resources.Resource
Imports TB = OfficeToolbar.iPFToolbarController

''' <summary>The toolbar start (host versions 9 to 11): the add-in's CommandBar and its entries.</summary>
Public Class ToolbarTests

    ''' <summary>
    ''' Runs the same check once per program, resetting the store each time so no earlier pass's
    ''' printer or bar position carries over. The session is built by hand instead of through
    ''' StartHost so that Excel's active printer can be set before Start.
    ''' </summary>
    <Fact>
    Public Sub ToolbarShowsItsControlsAndThePrintersWithTheActiveOneChosenInEachProgram()
        For Each program As String In {"excel", "word", "powerpoint"}
            ResetStore()
            Dim session As New HostSession(program, 11, NewDocument(program))
            ' Excel's active printer can be set plainly; the others keep the first installed one,
            ' which the add-in does not support.
            If program = "excel" Then session.Application.ActivePrinter = "RollPrinter24"
            session.Start()
            Try
                Dim bar As Global.Office.CommandBar = session.AddInCommandBars().Single()
                Assert.True(bar.Visible)
                ' The expected order is the menu popup, then an empty-caption control (the printer
                ' combo, which is found by its tag below), then the print wizard. The banner
                ' wizard button is expected only outside Excel.
                Dim captions As New List(Of String) From {R.RCSTR_TB_IPFMenu, "", R.RCSTR_TB_BtnName_PrintWiz}
                If program <> "excel" Then captions.Add(R.RCSTR_TB_BtnName_BannerWiz)
                Assert.Equal(captions, bar.Controls.Select(Function(c) c.Caption).ToList())
                ' Controls is indexed from 1, so index 1 is the popup captioned first above.
                Dim menu As Global.Office.CommandBarPopup = CType(bar.Controls(1), Global.Office.CommandBarPopup)
                Assert.Equal(New String() {R.RCSTR_HM_Version, R.RCSTR_HM_Help, R.RCSTR_HM_EnvSet}, menu.Controls.Select(Function(c) c.Caption).ToArray())

                Dim items As String() = ItemsOf(PrinterCombo(session))
                ' Sorting puts the search entry last and the printers in name order, so this
                ' checks which items appear regardless of their order. The next assertion checks
                ' that the search entry really is last in the unsorted list.
                Assert.Equal(New String() {"RollPrinter24", "RollPrinter44", SearchEntry}, items.OrderBy(Function(l) l = SearchEntry).ThenBy(Function(l) l).ToArray())
                Assert.Equal(SearchEntry, items.Last())
                ' In Excel the shown printer follows the active one set before Start; in the other
                ' programs it is the first listed item.
                Assert.Equal(If(program = "excel", "RollPrinter24", items(0)), PrinterCombo(session).Text)
            Finally
                session.Close()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub ChoosingTheSearchEntryListsThePrintersAgain()
        ResetStore()
        ' With a stored Word selection, the restart lists only that printer plus the search entry,
        ' as the first assertion checks.
        Registry.CurrentUser.CreateSubKey(PlugInKey).SetValue("LastSelectionWD", "RollPrinter24")
        Dim session As HostSession = RestartHost("word", 11)
        Try
            Dim combo As Global.Office.CommandBarComboBox = PrinterCombo(session)
            Assert.Equal(New String() {"RollPrinter24", SearchEntry}, ItemsOf(combo))
            ' ListIndex is 1-based, so 2 picks the search entry, and Execute acts on it as a
            ' user's choice would. Afterwards the list holds three entries, with the search entry
            ' last.
            combo.ListIndex = 2
            combo.Execute()
            Assert.Equal(3, combo.ListCount)
            Assert.Equal(SearchEntry, combo.List(3))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EachButtonAndMenuEntryReachesItsJob()
        Dim session As HostSession = StartHost("word", 11)
        Try
            ' Each Opens call closes its dialog through the answer, so the next control can be
            ' used in the same session.
            Assert.True(Opens(Of RCD_PrintingWizard)(session, TB.ID_PRINTWIZBUTTON, Sub(w) w.Close()))
            Assert.True(Opens(Of RCD_BannerPrintingWizard)(session, TB.ID_BANNERWIZBUTTON, Sub(w) w.Close()))
            Assert.True(Opens(Of RCD_VersionInfo)(session, TB.INFOMENU_VERSION, Sub(d) d.OK_Button.PerformClick()))
            Assert.True(Opens(Of PlugInOptions)(session, TB.INFOMENU_ENVSET, Sub(d) d.Cancel_Button.PerformClick()))
            ' Help goes to an outside viewer, not a form, so success is read from its print log
            ' line, which ends with the file given and "found".
            Assert.EndsWith("/OfficeToolbar_H.htm" & vbTab & "found", HelpOpened(Sub() ControlOf(session, TB.INFOMENU_HELP).Execute()))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingStoresTheBarPositionAndThePrinterForTheNextStart()
        Dim session As HostSession = StartHost("excel", 11)
        ' The user docks the bar at the bottom and chooses the second printer.
        session.AddInCommandBars().Single().Position = Global.Office.MsoBarPosition.msoBarBottom
        Dim combo As Global.Office.CommandBarComboBox = PrinterCombo(session)
        ' On a fresh store, index 2 is the second listed printer. Its text is kept before Close so
        ' the restarted list can be compared with it.
        combo.ListIndex = 2
        combo.Execute()
        Dim chosen As String = combo.Text
        session.Close()

        ' RestartHost, unlike StartHost, keeps the store, so the position and printer written on
        ' Close are read back here.
        session = RestartHost("excel", 11)
        Try
            Assert.Equal(Global.Office.MsoBarPosition.msoBarBottom, session.AddInCommandBars().Single().Position)
            Assert.Equal(New String() {chosen, SearchEntry}, ItemsOf(PrinterCombo(session)))
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>Whether using the control with the tag opened a T, which answer then closed.</summary>
    Private Shared Function Opens(Of T As Form)(ByVal session As HostSession, ByVal tag As String, ByVal answer As Action(Of T)) As Boolean
        ' The answer is registered before Execute so it is in place when the form appears. Done
        ' then tells whether a T was seen.
        Using drv As New ModalDriver()
            drv.OnForm(answer)
            ControlOf(session, tag).Execute()
            Return drv.Done
        End Using
    End Function

    ''' <summary>The add-in's control with the tag, on its bar or in its menu.</summary>
    Private Shared Function ControlOf(ByVal session As HostSession, ByVal tag As String) As Global.Office.CommandBarControl
        Dim bar As Global.Office.CommandBar = session.AddInCommandBars().Single()
        ' Controls are collected only one level into popups. Single fails the test if the tag is
        ' missing or appears twice.
        Dim inMenus As IEnumerable(Of Global.Office.CommandBarControl) = bar.Controls.OfType(Of Global.Office.CommandBarPopup)().SelectMany(Function(p) p.Controls)
        Return bar.Controls.Concat(inMenus).Single(Function(c) c.Tag = tag)
    End Function

    Private Shared Function PrinterCombo(ByVal session As HostSession) As Global.Office.CommandBarComboBox
        Return CType(ControlOf(session, TB.ID_PRINTERCOMBOBOX), Global.Office.CommandBarComboBox)
    End Function

    Private Shared Function ItemsOf(ByVal combo As Global.Office.CommandBarComboBox) As String()
        ' List is 1-based, so the range 1 to ListCount yields every entry in order, and an empty
        ' combo gives an empty array.
        Return Enumerable.Range(1, combo.ListCount).Select(Function(i) combo.List(i)).ToArray()
    End Function

End Class
