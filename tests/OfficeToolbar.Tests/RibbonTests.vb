Imports Microsoft.Win32

''' <summary>The ribbon start in the host, the printer list and choice, and the shutdown.</summary>
Public Class RibbonTests

    <Fact>
    Public Sub RibbonListsTheSupportedPrintersWithTheSearchEntryLastInEachProgram()
        ' Each program gets its own host session, and each is closed before the next starts.
        For Each program As String In {"excel", "word", "powerpoint"}
            Dim session As HostSession = StartHost(program, 16)
            Try
                Assert.True(session.Visible("PrintPlugInGroup"))
                Dim labels As List(Of String) = session.ItemLabels("ComboPrinters")
                ' Sorting on "is the search entry" puts False first, so the other labels come
                ' first alphabetically and the set is checked whatever the ribbon order.
                Assert.Equal(New String() {"RollPrinter24", "RollPrinter44", SearchEntry}, labels.OrderBy(Function(l) l = SearchEntry).ThenBy(Function(l) l).ToArray())
                ' The ribbon's own order must also end with the search entry.
                Assert.Equal(SearchEntry, labels.Last())
                ' The banner wizard button is shown in Word and PowerPoint but not in Excel.
                Assert.Equal(program <> "excel", session.Visible("btn_bannerWiz"))
            Finally
                session.Close()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub ChoosingAPrinterMakesItTheTargetAndTheSearchEntryListsThePrintersAgain()
        Dim session As HostSession = StartHost("excel", 16)
        Try
            Dim labels As List(Of String) = session.ItemLabels("ComboPrinters")
            session.SelectItem("ComboPrinters", 1)
            Assert.Equal(labels(1), CommonBase.Instance.TargetPrinter)

            ' The last item is the search entry; choosing it builds the list again instead of
            ' making it the target.
            session.SelectItem("ComboPrinters", labels.Count - 1)
            Assert.Equal(labels, session.ItemLabels("ComboPrinters"))
            ' After the search the first printer is selected again and becomes the target.
            Assert.Equal(0, session.SelectedIndex("ComboPrinters"))
            Assert.Equal(labels(0), CommonBase.Instance.TargetPrinter)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WithNoSupportedPrinterTheMessageShowsAndTheControlsAreDisabled()
        MakeEveryDriverUnsupported()
        Dim session As HostSession = Nothing
        Try
            Using drv As New ModalDriver()
                ' The answer is set up before the host starts, since the message comes up during
                ' the start.
                drv.OnMessage("OK")
                session = StartHost("word", 16)
                Assert.Equal(New String() {Global.OfficeToolbar.My.Resources.Resource.ERR_iPFPrinterNotFound}, drv.Messages.ToArray())
            End Using
            Assert.False(session.Enabled("ComboPrinters"))
            Assert.False(session.Enabled("btn_printWiz"))
            Assert.False(session.Enabled("btn_bannerWiz"))
            Assert.True(session.Visible("PrintPlugInGroup"))
            Assert.True(session.Enabled("help_version"))
        Finally
            ' False lets the delete pass quietly when the key is already gone.
            Registry.LocalMachine.DeleteSubKeyTree(DriverKey, False)
            ' The session stays Nothing when the start threw.
            If session IsNot Nothing Then session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingStoresTheChosenPrinterFreesThePapersAndTheNextStartSelectsIt()
        Dim session As HostSession = StartHost("word", 16)
        Dim chosen As String = session.ItemLabels("ComboPrinters")(1)
        session.SelectItem("ComboPrinters", 1)
        ' The temporary papers a print claims.
        CommonBase.Instance.SDKSetting.StartPrintSetting(chosen)
        ' The papers are claimed so the close has something to free.
        CommonBase.Instance.UserPaparSpaceAllocate()
        session.Close()

        ' After the close the shared instance is gone.
        Assert.Null(CommonBase.Instance)
        Using papers As RegistryKey = Registry.CurrentUser.OpenSubKey(PlugInKey & "\TempUserSize")
            ' Either no paper key is left or it holds no papers.
            Assert.True(papers Is Nothing OrElse papers.SubKeyCount = 0)
        End Using
        session = RestartHost("word", 16)
        Try
            ' The restart lists only the stored printer and the search entry, with the stored
            ' printer selected.
            Assert.Equal(New String() {chosen, SearchEntry}, session.ItemLabels("ComboPrinters").ToArray())
            Assert.Equal(0, session.SelectedIndex("ComboPrinters"))
            Assert.Equal(chosen, CommonBase.Instance.TargetPrinter)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AStoredPrinterThatIsGoneGivesTheFullList()
        ResetStore()
        Registry.CurrentUser.CreateSubKey(PlugInKey).SetValue("LastSelectionWD", "Printer that is gone")
        Dim session As HostSession = RestartHost("word", 16)
        Try
            Dim labels As List(Of String) = session.ItemLabels("ComboPrinters")
            ' Two printers and the search entry: the unknown stored name is dropped.
            Assert.Equal(3, labels.Count)
            Assert.DoesNotContain("Printer that is gone", labels)
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheSearchEntryIsNeverStoredAsTheLastPrinter()
        Dim session As HostSession = StartHost("word", 16)
        Dim stored As String = session.ItemLabels("ComboPrinters")(0)
        session.Close()
        session = RestartHost("word", 16)
        ' With the two-item list after the restart, index 1 is the search entry, which the close
        ' must not store.
        AddInOf(session).GaroPrinterSelectedIndex = 1
        session.Close()
        Assert.Equal(stored, Registry.CurrentUser.OpenSubKey(PlugInKey).GetValue("LastSelectionWD"))
    End Sub

    ''' <summary>A control of the ribbon that the add-in has not registered: its Excel print menu.</summary>
    Private Class UnregisteredControl
        Implements IRibbonControl

        Public ReadOnly Property Id() As String Implements IRibbonControl.Id
            Get
                ' The id of a menu the add-in does not register, so each callback goes down its
                ' unknown-control path.
                Return iPFRbnController.RBNMENU_PRINTWIZ
            End Get
        End Property

        Public ReadOnly Property Context() As Object Implements IRibbonControl.Context
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Tag() As String Implements IRibbonControl.Tag
            Get
                Return ""
            End Get
        End Property
    End Class

    <Fact>
    Public Sub ACallbackForAControlTheAddInDoesNotHoldGetsANeutralAnswer()
        Dim session As HostSession = StartHost("excel", 16)
        Try
            Dim addIn As ConnectMain = AddInOf(session)
            Dim control As New UnregisteredControl()
            ' An unknown control gets an empty label, disabled and no items.
            Assert.Equal("", addIn.OnRbn_GetLabel(control))
            Assert.False(addIn.OnRbn_GetEnabled(control))
            Assert.Equal(0, addIn.OnRbn_GetItemCount(control))
        Finally
            session.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheLanguageIsTheDriversElseTheSystems()
        ' The UI culture is kept and put back in Finally, since the test changes it for the
        ' thread.
        Dim ui As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Try
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE")
            Registry.LocalMachine.CreateSubKey(DriverKey).SetValue("LocaleInfo", "0000")
            ' With this driver value the thread's UI culture decides, giving de.
            Assert.Equal("de", LangNameAtStart())
            Registry.LocalMachine.CreateSubKey(DriverKey).SetValue("LocaleInfo", "040c")
            ' With a driver locale set, the driver's language is used instead of the system's.
            Assert.Equal("fr", LangNameAtStart())
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(DriverKey, False)
            Threading.Thread.CurrentThread.CurrentUICulture = ui
        End Try
    End Sub

    Private Shared Function LangNameAtStart() As String
        Dim session As HostSession = StartHost("word", 16)
        Try
            ' Read before Close, which clears the shared instance.
            Return CommonBase.Instance.LangName
        Finally
            session.Close()
        End Try
    End Function

End Class
