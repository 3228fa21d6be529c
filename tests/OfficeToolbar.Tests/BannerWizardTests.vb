''' <summary>
''' The banner wizard in Word and PowerPoint (RCD_BannerPrintingWizard, BannerSettingControl,
''' BannerSettingPreviewPanel.CommitSetting), started from the ribbon or the toolbar button.
''' The sheet is 609.6 mm wide, a roll width both test printers have.
''' </summary>
Public Class BannerWizardTests

    Private Const RollMm10 As Integer = 6096

    ''' <summary>Presses the banner button as the user does: the ribbon's, or the toolbar's.</summary>
    Private Shared Sub PressBanner(ByVal session As HostSession)
        If session.UsesRibbon Then
            Assert.True(session.Click("btn_bannerWiz"))
            Return
        End If
        For Each bar As Global.Office.CommandBar In session.AddInCommandBars()
            For Each ctrl As Global.Office.CommandBarControl In bar.Controls
                If ctrl.Tag = iPFToolbarController.ID_BANNERWIZBUTTON Then ctrl.Execute() : Return
            Next
        Next
        Throw New InvalidOperationException("No banner button on the toolbar.")
    End Sub

    Private Shared Function PageOf(ByVal w As RCD_BannerPrintingWizard) As BannerSettingPreviewPanel
        Return w.BasePanel.Controls.OfType(Of BannerSettingPreviewPanel)().Single()
    End Function

    Private Shared Function WidthBox(ByVal w As RCD_BannerPrintingWizard) As ComboBox
        Return CType(w.Controls.Find("RCCB_PageWidth", True).Single(), ComboBox)
    End Function

    ''' <summary>Chooses the roll width and the length (mm) in the wizard's controls.</summary>
    Private Shared Sub SetSheet(ByVal w As RCD_BannerPrintingWizard, ByVal widthMm10 As Integer, ByVal lengthMm As Decimal)
        Dim box As ComboBox = WidthBox(w)
        box.SelectedItem = box.Items.Cast(Of RollWidthItem)().Single(Function(i) i.uiRollWidth = widthMm10)
        CType(w.Controls.Find("RCNUD_PageLength", True).Single(), NumericUpDown).Value = lengthMm
    End Sub

    ''' <summary>Page or slide size in mm and whether it lies sideways.</summary>
    Private Shared Function PageMm(ByVal session As HostSession) As Tuple(Of Double, Double, Boolean)
        If session.Program = "word" Then
            Dim ps As Object = session.Application.ActiveDocument.PageSetup
            Return Tuple.Create(Math.Round(CDbl(ps.PageWidth) * 25.4 / 72, 1), Math.Round(CDbl(ps.PageHeight) * 25.4 / 72, 1),
                                CInt(ps.Orientation) = CInt(Microsoft.Office.Interop.Word.WdOrientation.wdOrientLandscape))
        End If
        Dim slide As Object = session.Application.ActivePresentation.PageSetup
        Return Tuple.Create(Math.Round(CDbl(slide.SlideWidth) * 25.4 / 72, 1), Math.Round(CDbl(slide.SlideHeight) * 25.4 / 72, 1),
                            CInt(slide.SlideOrientation) = CInt(Global.Office.MsoOrientation.msoOrientationHorizontal))
    End Function

    ''' <summary>The driver's size (tenths of a mm) of a paper the add-in added.</summary>
    Private Shared Function DriverPaper(ByVal name As String) As Size
        Dim sdk As LPSDKControllerLib.IController = CommonBase.Instance.SDKSetting.SDKObj
        Dim id As UInteger
        Dim info As New LPSDKControllerLib.PAPERSIZEINFO_COM
        Assert.True(sdk.GetPaperSizeID(name, id))
        Assert.True(sdk.GetPaperSizeInfoFromID(id, info))
        Return New Size(CInt(info.width), CInt(info.height))
    End Function

    ''' <summary>A banner in Word; the preview follows; OK lays Word's page sideways.</summary>
    <Fact>
    Public Sub BannerInWordSetsTheLongSheetSideways()
        Dim session As HostSession = StartHost("word", 16)
        Try
            Dim labels As New List(Of String)
            Dim sideways, placed As Boolean
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_BannerPrintingWizard)(Sub(w)
                                                            w.RCBTN_Banner.PerformClick()
                                                            Dim page As BannerSettingPreviewPanel = PageOf(w)
                                                            SetSheet(w, RollMm10, 3000D)
                                                            labels.Add(page.LABEL_HeightInfo.Text)
                                                            SetSheet(w, RollMm10, 5000D)
                                                            labels.Add(page.LABEL_WidthInfo.Text)
                                                            sideways = page.PV_Paper.Width > page.PV_Paper.Height
                                                            ' The window system's own answers to the moves come in first.
                                                            Application.DoEvents()
                                                            placed = (page.PV_Paper.Location = page.PV_Paper_Location)
                                                            w.RCBTN_OK.PerformClick()
                                                        End Sub)
                PressBanner(session)
                Assert.True(drv.Done)
            End Using
            Assert.Equal({"609.6 mm", "5000.0 mm"}, labels.ToArray())
            Assert.True(sideways)
            Assert.True(placed, "the sheet moves to its place for the new length")
            ' The driver gets the sheet; Word's page is the sheet scaled into 558.7 mm with the
            ' driver's margins kept, lying sideways.
            Assert.Equal(New Size(RollMm10, 50000), DriverPaper("iPFPlugInDstPaper4Word"))
            Assert.Equal(Tuple.Create(555.3, 76.0, True), PageMm(session))
            Assert.Equal(CUInt(RollMm10), CommonBase.Instance.SDKSetting.PS_RollWidthMm10)
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>A hanging scroll in PowerPoint from the toolbar; the slide stands upright.</summary>
    <Fact>
    Public Sub HangingScrollInPowerPointSetsTheSlideUpright()
        Dim session As HostSession = StartHost("powerpoint", 11)
        Try
            Dim upright As Boolean
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_BannerPrintingWizard)(Sub(w)
                                                            w.RCBTN_Scroll.PerformClick()
                                                            SetSheet(w, RollMm10, 3000D)
                                                            upright = PageOf(w).PV_Paper.Height > PageOf(w).PV_Paper.Width
                                                            w.RCBTN_OK.PerformClick()
                                                        End Sub)
                PressBanner(session)
                Assert.True(drv.Done)
            End Using
            Assert.True(upright)
            Assert.Equal(New Size(RollMm10, 30000), DriverPaper("iPFPlugInDstPaper4PPT"))
            ' The printable part of the sheet, scaled to PowerPoint's largest slide (1422.2 mm).
            Assert.Equal(Tuple.Create(284.8, 1422.2, False), PageMm(session))
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>Back to the selection, then cancel: the slide and the roll stay as they were.</summary>
    <Fact>
    Public Sub BackReturnsToTheChoiceAndCancelLeavesTheDocument()
        Dim session As HostSession = StartHost("powerpoint", 16)
        Try
            Dim before As Tuple(Of Double, Double, Boolean) = PageMm(session)
            Dim rollBefore As UInteger
            Dim choiceShown As Boolean
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_BannerPrintingWizard)(Sub(w)
                                                            rollBefore = CommonBase.Instance.SDKSetting.PS_RollWidthMm10
                                                            w.RCBTN_Banner.PerformClick()
                                                            SetSheet(w, RollMm10, 4000D)
                                                            w.RCBTN_Back.PerformClick()
                                                            choiceShown = w.SelectionPanel.Visible AndAlso Not PageOf(w).Visible AndAlso Not w.RCBTN_OK.Enabled
                                                            w.RCBTN_Scroll.PerformClick()
                                                            w.RCBTN_Cancel.PerformClick()
                                                        End Sub)
                PressBanner(session)
                Assert.True(drv.Done)
            End Using
            Assert.True(choiceShown)
            Assert.Equal(before, PageMm(session))
            Assert.Equal(rollBefore, CommonBase.Instance.SDKSetting.PS_RollWidthMm10)
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A length outside the driver's user-defined paper range (254 to 18000 mm) is refused
    ''' with its message and the wizard stays open with nothing applied; the limits themselves are taken.
    ''' </summary>
    <Fact>
    Public Sub LengthOutsideTheDriverRangeIsRefusedWithItsMessage()
        Dim session As HostSession = StartHost("word", 11)
        Try
            Dim before As Tuple(Of Double, Double, Boolean) = PageMm(session)
            Dim pages As New List(Of Tuple(Of Double, Double, Boolean))
            ' OK is clicked after the driver's turn, so that the message box it shows gets answered.
            Dim finish As Action(Of RCD_BannerPrintingWizard, Decimal) =
                Sub(w, lengthMm)
                    pages.Add(PageMm(session))
                    SetSheet(w, RollMm10, lengthMm)
                    w.BeginInvoke(New MethodInvoker(AddressOf w.RCBTN_OK.PerformClick))
                End Sub
            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_BannerPrintingWizard)(Sub(w)
                                                            w.RCBTN_Banner.PerformClick()
                                                            finish(w, 253.9D)
                                                        End Sub) _
                   .OnMessage("OK") _
                   .OnForm(Of RCD_BannerPrintingWizard)(Sub(w) finish(w, 18000.1D)) _
                   .OnMessage("OK") _
                   .OnForm(Of RCD_BannerPrintingWizard)(Sub(w) finish(w, 18000D))
                PressBanner(session)
                Assert.True(drv.Done)
                Assert.Equal(2, drv.Messages.Count)
                Assert.Contains("minimum length of 254 mm", drv.Messages(0))
                Assert.Contains("maximum length of 18000 mm", drv.Messages(1))
                Assert.DoesNotContain("?", drv.Messages(1))
            End Using
            Assert.Equal({before, before, before}, pages.ToArray())
            Assert.Equal(New Size(RollMm10, 180000), DriverPaper("iPFPlugInDstPaper4Word"))

            Using drv As New ModalDriver()
                drv.OnForm(Of RCD_BannerPrintingWizard)(Sub(w)
                                                            w.RCBTN_Banner.PerformClick()
                                                            finish(w, 254D)
                                                        End Sub)
                PressBanner(session)
                Assert.True(drv.Done)
                Assert.Empty(drv.Messages)
            End Using
            Assert.Equal(New Size(RollMm10, 2540), DriverPaper("iPFPlugInDstPaper4Word"))
        Finally
            session.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The other mode in each program: Word's page stands upright for a hanging scroll, and
    ''' PowerPoint's slide lies sideways for a banner.
    ''' </summary>
    <Fact>
    Public Sub EachModeGivesThePageItsWayRound()
        For Each c As Tuple(Of String, Boolean, Tuple(Of Double, Double, Boolean)) In {
                Tuple.Create("word", False, Tuple.Create(120.3, 556.9, False)),
                Tuple.Create("powerpoint", True, Tuple.Create(1422.2, 170.7, True))}
            Dim session As HostSession = StartHost(c.Item1, 16)
            Try
                Dim lengthMm As Decimal = If(c.Item2, 5000D, 3000D)
                Using drv As New ModalDriver()
                    drv.OnForm(Of RCD_BannerPrintingWizard)(Sub(w)
                                                                If c.Item2 Then w.RCBTN_Banner.PerformClick() Else w.RCBTN_Scroll.PerformClick()
                                                                SetSheet(w, RollMm10, lengthMm)
                                                                w.RCBTN_OK.PerformClick()
                                                            End Sub)
                    PressBanner(session)
                    Assert.True(drv.Done)
                End Using
                Assert.Equal(c.Item3, PageMm(session))
            Finally
                session.Close()
            End Try
        Next
    End Sub

End Class
