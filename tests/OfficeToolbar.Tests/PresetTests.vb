Imports Microsoft.Win32
Imports Res = OfficeToolbar.My.Resources.Resource

''' <summary>Presets: saved from the print page and printed with from the menu's preset print.</summary>
Public Class PresetTests

    ''' <summary>
    ''' Registry key, under the current user, whose values the delete test counts as the stored
    ''' presets.
    ''' </summary>
    Private Const ProfileKey As String = PlugInKey & "\Profile"

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches all nested controls and takes the first match; no match throws on the index.
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The menu's button the user sees: the round-cornered stand-in for the hidden one named.</summary>
    Private Shared Function MenuButton(ByVal w As Form, ByVal name As String) As Button
        Dim hidden As Button = Find(Of Button)(w, name)
        Return hidden.Parent.Controls.OfType(Of RoundCornerButton)().First(Function(b) b.Location = hidden.Location)
    End Function

    Private Shared Sub ClickLater(ByVal w As Form, ByVal btn As Button)
        ' Posting the click lets the current driver step return first, so a dialog the click opens
        ' is answered by the next step rather than blocking this one.
        w.BeginInvoke(New Action(AddressOf btn.PerformClick))
    End Sub

    ''' <summary>On the printer, the wizard's large print, then its print page, saves the settings as name.</summary>
    Private Shared Function SavePreset(ByVal session As HostSession, ByVal printer As String, ByVal name As String, ByVal draft As Boolean) As Boolean
        Dim panelShown As Boolean
        ' Chooses the printer by the position of its label in the list.
        session.SelectItem("ComboPrinters", session.ItemLabels("ComboPrinters").IndexOf(printer))
        Using drv As New ModalDriver()
            drv.OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                  MenuButton(w, "RCBTN_LargePrint").PerformClick()
                                                  w.RCBTN_Next.PerformClick()
                                                  ' Read after Next, so it reports whether the
                                                  ' add-preset panel is on the print page.
                                                  panelShown = w.RCP_AddPreset.Visible
                                                  Find(Of CheckBox)(w, "RCCB_DraftPrint").Checked = draft
                                                  ' The queued steps then name the preset and, once
                                                  ' the register dialog closes, cancel the wizard it
                                                  ' returns to.
                                                  ClickLater(w, w.RCBTN_AddPreset)
                                              End Sub) _
               .OnForm(Register(name)) _
               .OnForm(Of RCD_PrintingWizard)(Sub(w) w.RCBTN_Cancel.PerformClick())
            ' The driver answers the wizard and its register dialog while this click waits.
            session.Click("btn_printWiz")
        End Using
        Return panelShown
    End Function

    <Fact>
    Public Sub PresetSavedInOneRunPrintsInTheNextOnlyForItsDriver()
        Dim first As HostSession = StartHost("word", 16)
        Try
            ' Two presets on two printers, the second with draft printing, so the next run can
            ' tell them apart.
            Assert.True(SavePreset(first, "RollPrinter24", "Plain24", False))
            Assert.True(SavePreset(first, "RollPrinter44", "Draft44", True))
        Finally
            first.Close()
        End Try

        ' A second session on the same document, started after the first closed.
        Dim session As New HostSession("word", 16, first.Document)
        Try
            session.Start()
            Dim names As List(Of String) = Nothing
            Dim details As List(Of String) = Nothing
            Dim nextForOther, nextForSame As Boolean
            Dim log As List(Of String)
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      MenuButton(w, "RCBTN_PresetPrint").PerformClick()
                                                      Dim list As ListBox = Find(Of ListBox)(w, "RCLB_PresetList")
                                                      names = list.Items.Cast(Of String)().ToList()
                                                      ' Next is read with each preset selected in turn;
                                                      ' only the one saved for the other driver should
                                                      ' leave it disabled.
                                                      list.SelectedIndex = names.IndexOf("Plain24")
                                                      nextForOther = w.RCBTN_Next.Enabled
                                                      list.SelectedIndex = names.IndexOf("Draft44")
                                                      nextForSame = w.RCBTN_Next.Enabled
                                                      ' Keeps the second column of each row of the
                                                      ' preset's value list; the asserts read the driver,
                                                      ' the file name and the draft setting from it.
                                                      details = Find(Of ListView)(w, "RCLV_PresetValue").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToList()
                                                      w.RCBTN_Next.PerformClick()
                                                      ' Print is posted so it runs after this step
                                                      ' returns, on the page Next has just shown.
                                                      ClickLater(w, w.RCBTN_Print)
                                                  End Sub)
                ' The log gathered while the wizard runs is checked for the settings the preset
                ' carried.
                log = PrintLogOf(Sub() session.Click("btn_printWiz"))
            End Using

            ' Listed in the order they were saved.
            Assert.Equal(New String() {"Plain24", "Draft44"}, names.ToArray())
            Assert.False(nextForOther)
            Assert.True(nextForSame)
            Assert.Equal("Roll Printer 44 Driver", details(0))
            Assert.Equal(IO.Path.GetFileName(first.Document), details(1))
            Assert.Equal(Res.RCSTR_DraftPrintOn, details(8))
            ' The commit must carry the preset's printer, roll and draft, and the host's own print
            ' must name the same printer.
            Assert.Contains(log, Function(l) l.Contains("CommitSettings") AndAlso l.Contains("printer=""RollPrinter44""") AndAlso l.Contains("roll=11176") AndAlso l.Contains("draft=True"))
            Assert.Contains(log, Function(l) l.StartsWith("Word") AndAlso l.Contains("printer=RollPrinter44"))
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>The dialog's step: name typed, Register pressed once the step is over.</summary>
    Private Shared Function Register(ByVal name As String) As Action(Of RCD_AddRegistSetting)
        ' Types the name and posts OK, so a refusal message or the return to the wizard is handled
        ' by the next chained step.
        Return Sub(d)
                   d.TB_Name.Text = name
                   ClickLater(d, d.OK_Button)
               End Sub
    End Function

    <Fact>
    Public Sub AddPresetRefusesBadNamesAndAFullListAndDeletesAfterConfirming()
        Dim session As HostSession = StartHost("word", 16)
        Try
            Dim left As List(Of String) = Nothing
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      MenuButton(w, "RCBTN_LargePrint").PerformClick()
                                                      w.RCBTN_Next.PerformClick()
                                                      ClickLater(w, w.RCBTN_AddPreset)
                                                  End Sub) _
                   .OnForm(Register(" ")).OnMessage("OK") _
                   .OnForm(Register("A\B")).OnMessage("OK") _
                   .OnForm(Register("First")) _
                   .OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      ' Adds presets P2 up to the maximum straight through
                                                      ' the wizard's object, so with First the list is
                                                      ' full: with a maximum of 3, P2 and P3 join First.
                                                      For i As Integer = 2 To CommonBase.REGSET_MAX
                                                          w.m_comObj.AddRegistSetting("P" & i)
                                                      Next
                                                      ' The two registrations queued next are refused,
                                                      ' First as a duplicate and P21 for a full list, in
                                                      ' the message order asserted below.
                                                      ClickLater(w, w.RCBTN_AddPreset)
                                                  End Sub) _
                   .OnForm(Register("First")).OnMessage("OK") _
                   .OnForm(Register("P21")).OnMessage("OK") _
                   .OnForm(Of RCD_AddRegistSetting)(Sub(d)
                                                        ' Deleting First asks for confirmation, answered
                                                        ' Yes; the dialog is then read again for the entries
                                                        ' left.
                                                        d.LB_PresetList.SelectedItem = "First"
                                                        ClickLater(d, d.Delete_Button)
                                                    End Sub).OnMessage("Yes") _
                   .OnForm(Of RCD_AddRegistSetting)(Sub(d)
                                                        left = d.LB_PresetList.Items.Cast(Of String)().ToList()
                                                        d.Cancel_Button.PerformClick()
                                                    End Sub) _
                   .OnForm(Of RCD_PrintingWizard)(Sub(w) w.RCBTN_Cancel.PerformClick())
                session.Click("btn_printWiz")
                ' Every queued step must have been taken, so no dialog was skipped.
                Assert.True(drv.Done)
                Assert.Equal(New String() {Res.ERR_NoName, Res.ERR_ProhibitedChar, Res.ERR_SameName, Res.ERR_DataFull, Res.RCSTR_PW_DeleteConfirm}, drv.Messages.ToArray())
            End Using

            ' One entry fewer than the maximum remains, in the list and as registry values alike,
            ' and no value starts with First's entry.
            Assert.Equal(CommonBase.REGSET_MAX - 1, left.Count)
            Assert.DoesNotContain("First", left)
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(ProfileKey)
            Assert.Equal(CommonBase.REGSET_MAX - 1, key.GetValueNames().Length)
            Assert.DoesNotContain(key.GetValueNames(), Function(v) CStr(key.GetValue(v)).StartsWith("0\First\"))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PresetPrintWithNoPresetStoredWarnsAndStaysOnTheMenu()
        Dim session As HostSession = StartHost("word", 16)
        Try
            Dim menuShown As Boolean
            Dim presetListCount As Integer
            Using drv As New ModalDriver()
                ' The preset button's click is posted, so its warning is answered by the following
                ' message step.
                drv.OnForm(Of RCD_PrintingWizard)(Sub(w) ClickLater(w, MenuButton(w, "RCBTN_PresetPrint"))) _
                   .OnMessage("OK") _
                   .OnForm(Of RCD_PrintingWizard)(Sub(w)
                                                      menuShown = MenuButton(w, "RCBTN_PresetPrint").Visible
                                                      ' Find returns an empty array when the preset list
                                                      ' was never built, so a count of zero shows the
                                                      ' wizard did not leave the menu.
                                                      presetListCount = w.Controls.Find("RCLB_PresetList", True).Length
                                                      w.RCBTN_Cancel.PerformClick()
                                                  End Sub)
                session.Click("btn_printWiz")
                Assert.Equal(New String() {Res.ERR_NoRegisteredSettings}, drv.Messages.ToArray())
            End Using
            Assert.True(menuShown)
            Assert.Equal(0, presetListCount)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StoredPresetReadsBackWithEverySetting()
        Dim session As HostSession = StartHost("powerpoint", 16)
        Try
            ' The shared instance is driven directly, without the wizard.
            Dim common As CommonBase = CommonBase.Instance
            Dim saved As New RegistSetting()
            saved.name = "Poster A1"
            saved.fileName = "slides.txt"
            saved.driver = "Roll Printer 24 Driver"
            ' Local kind is set because Fields compares the kind as well as the value.
            saved.addDate = New Date(2020, 2, 29, 13, 45, 10, DateTimeKind.Local)
            saved.prnSets = New SDKPrintSettings(common, False)
            With saved.prnSets
                .PS_RollWidthMm10 = 6096
                .PS_FullBleed = True
                .PS_Rotate90 = False
                .PS_Rotate180 = True
                .PS_MediaType = 3
                .PS_InPaperWidth = 2540
                .PS_InPaperHeight = 1905
                .PS_OutPaperWidth = 6000
                .PS_OutPaperHeight = 4500
                .PS_Nup = LPSDKControllerLib.LAYOUTMODE.LAYOUT_9
                .PS_NupOrder = LPSDKControllerLib.NUPORDER._NUPORDER_UpToDown_LeftToRight
                .PS_DraftPrint = False
                .PS_Saturation = True
            End With
            common.m_RegistSettings.rsList.Clear()
            common.m_RegistSettings.rsList.Add(saved)
            common.SaveRegistSetting()
            ' Clearing the in-memory list before loading makes the compared entry come from the
            ' stored copy alone.
            common.m_RegistSettings.rsList.Clear()
            common.LoadRegistSetting()

            Assert.Equal(1, common.GetRegSetCount())
            ' Compared element by element, so any setting lost or changed in the round trip fails
            ' the assert.
            Assert.Equal(Fields(saved), Fields(common.GetRegistSetting(0)))
        Finally
            session.Close()
        End Try
    End Sub

    Private Shared Function Fields(ByVal rs As RegistSetting) As Object()
        With rs.prnSets
            ' Flattens a preset into its name, file, driver, date and kind, and every print
            ' setting the test sets.
            Return New Object() {rs.name, rs.fileName, rs.driver, rs.addDate, rs.addDate.Kind, .PS_RollWidthMm10, .PS_FullBleed, .PS_Rotate90, .PS_Rotate180,
                                 .PS_MediaType, .PS_InPaperWidth, .PS_InPaperHeight, .PS_OutPaperWidth, .PS_OutPaperHeight, .PS_Nup, .PS_NupOrder,
                                 .PS_DraftPrint, .PS_Saturation}
        End With
    End Function

End Class
