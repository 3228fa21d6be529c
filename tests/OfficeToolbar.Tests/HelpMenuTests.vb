Imports R = OfficeToolbar.My.Resources.Resource

''' <summary>The options, version information, help and boot splash jobs.</summary>
Public Class HelpMenuTests

    <Fact>
    Public Sub OptionsOkStoresTheChangesCancelStoresNothingAndTheNextStartReadsThemBack()
        ' Rapid analysis starts off, so the True read after OK can only come from the tick made in
        ' the dialog.
        Options.UseXLRapidAnalysis = False
        Try
            Using drv As New ModalDriver()
                ' Ticking rapid analysis shows its notice: done from the dialog's own loop, so the
                ' driver is free to answer it.
                drv.OnForm(Of PlugInOptions)(Sub(d) d.BeginInvoke(New Action(Sub()
                                                                                 ' One box is cleared and the other ticked, so
                                                                                 ' storing is checked in both directions once OK has
                                                                                 ' closed the dialog.
                                                                                 d.CHKB_CENTERING.Checked = False
                                                                                 d.CB_XL_UseRapidAnalysisMethod.Checked = True
                                                                                 ' The notice OK raises is answered by the OnMessage
                                                                                 ' step chained below, since the driver takes its
                                                                                 ' steps in the order they were added.
                                                                                 d.OK_Button.PerformClick()
                                                                             End Sub))).OnMessage("OK")
                ' Blocks until the session closes; meanwhile the driver's timer, on this same
                ' thread, answers the dialog and the notice.
                ClickInNewSession("help_envset")
                Assert.Equal(New String() {R.RCSTR_INFO_NoHeaderFoolter}, drv.Messages.ToArray())
            End Using
            ' Dispose has run by here, so any failed step has already thrown.
            Assert.False(Options.DataCentering)
            Assert.True(Options.UseXLRapidAnalysis)
            Assert.True(Options.PPTIsHighResoMode)
            Assert.False(Options.IsShowWaitingDlg)

            ' Holds the two boxes as the second session's dialog first shows them, that is, what
            ' the first session stored.
            Dim shown As Boolean() = Nothing
            Using drv As New ModalDriver()
                drv.OnForm(Of PlugInOptions)(Sub(d)
                                                 shown = {d.CHKB_CENTERING.Checked, d.CB_XL_UseRapidAnalysisMethod.Checked}
                                                 d.CHKB_CENTERING.Checked = True
                                                 ' Centering is ticked and then cancelled, so the
                                                 ' option must stay False.
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
                ClickInNewSession("help_envset")
            End Using
            Assert.Equal(New Boolean() {False, True}, shown)
            Assert.False(Options.DataCentering)
        Finally
            ' Back to the defaults.
            Options.DataCentering = True
            Options.UseXLRapidAnalysis = True
        End Try
    End Sub

    <Fact>
    Public Sub VersionInformationShowsTheAddInsVersion()
        ' The version of the assembly that holds ConnectMain is what the dialog is expected to
        ' show.
        Dim v As Version = GetType(ConnectMain).Assembly.GetName().Version
        Dim text As String = Nothing
        Using drv As New ModalDriver()
            drv.OnForm(Of RCD_VersionInfo)(Sub(d)
                                               text = d.LBL_VersionInfo.Text
                                               d.OK_Button.PerformClick()
                                           End Sub)
            ClickInNewSession("help_version")
        End Using
        Dim sep As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        ' The expected text puts the culture's decimal separator between major and minor and pads
        ' the build to three digits: version 2.5.7 under a comma culture gives "Version 2,5
        ' Build007".
        Assert.StartsWith(String.Format("Version {0}{1}{2} Build{3:000}", v.Major, sep, v.Minor, v.Build), text)
    End Sub

    <Fact>
    Public Sub HelpOpensTheProgramsPageInTheLanguageFolderBesideTheAddIn()
        Dim folder As String = IO.Path.GetDirectoryName(GetType(ConnectMain).Assembly.Location)
        ' Each pair is a host name and the letter that ends its page's file name.
        For Each page As String() In {({"excel", "E"}), ({"word", "H"}), ({"powerpoint", "P"})}
            Dim session As HostSession = StartHost(page(0), 16)
            Try
                Dim line As String = HelpOpened(Sub() session.Click("help_help"))
                ' For word the line reads Help, then file= the folder with
                ' /en/OfficeToolbar_H.htm, then found, joined by tabs.
                Assert.Equal("Help" & vbTab & "file=" & folder & "/en/OfficeToolbar_" & page(1) & ".htm" & vbTab & "found", line)
            Finally
                session.Close()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub BootSplashShowsOnceAtEachStartUntilItsNeverShowBoxIsTicked()
        ResetStore()
        Options.ShowBootSplash = True
        Try
            ' Shown after the ribbon is up, then after the toolbar is up, where the box is ticked.
            For Each version As Integer In {16, 11}
                ' Only the second start ticks the box, so the first leaves the splash on and the
                ' second turns it off.
                Dim tick As Boolean = (version = 11)
                Assert.Equal(1, SplashesAtStart(version, Sub(s)
                                                             s.CB_NeverShow.Checked = tick
                                                             s.BTN_Close.PerformClick()
                                                         End Sub))
            Next
            Assert.False(Options.ShowBootSplash)
            Assert.Equal(0, SplashesAtStart(16, Sub(s) s.BTN_Close.PerformClick()))
        Finally
            Options.ShowBootSplash = False
        End Try
    End Sub

    ''' <summary>How many times Word's start with this version showed the splash; each is answered with act.</summary>
    Private Shared Function SplashesAtStart(ByVal version As Integer, ByVal act As Action(Of BootSplash)) As Integer
        Dim shown As Integer = 0
        Using drv As New ModalDriver()
            ' Two steps are queued so a second splash at one start would be counted rather than
            ' left open.
            For i As Integer = 1 To 2
                drv.OnForm(Of BootSplash)(Sub(s)
                                              shown += 1
                                              act(s)
                                          End Sub)
            Next
            ' The host is restarted and closed inside the Using, while the timer is still running
            ' to answer the splash.
            RestartHost("word", version).Close()
        End Using
        Return shown
    End Function

    ''' <summary>Starts Excel with the ribbon, presses the button and closes.</summary>
    Private Shared Sub ClickInNewSession(ByVal id As String)
        Dim session As HostSession = StartHost("excel", 16)
        Try
            session.Click(id)
        Finally
            session.Close()
        End Try
    End Sub

End Class
