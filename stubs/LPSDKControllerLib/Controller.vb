' Stands in for the printer driver's SDK controller (LPSDKControllerLib.Controller). It drives the
' installed printers whose queue names match a model in printers.xml (beside this assembly): it
' answers their roll widths, media, paper sizes and limits from that file, keeps custom papers,
' and holds the Set* calls as pending settings until CommitSettings makes them the printer's
' current settings and writes them as one line to the print log.
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Namespace LPSDKControllerLib

    Public Class Controller
        Implements IController

        Private Class Paper
            Public Id As UInteger
            Public Name As String
            Public Width As Integer
            Public Height As Integer
        End Class

        Private Shared s_data As XElement
        ' Custom papers per driver name, and committed settings per printer name, for the process.
        Private Shared ReadOnly s_customPapers As New Dictionary(Of String, List(Of Paper))
        Private Shared ReadOnly s_current As New Dictionary(Of String, Dictionary(Of String, Object))

        Private m_printer As String
        Private m_model As XElement
        Private ReadOnly m_pending As New Dictionary(Of String, Object)

        Public Sub New()
            If s_data Is Nothing Then
                Dim dir As String = Path.GetDirectoryName(GetType(Controller).Assembly.Location)
                s_data = XElement.Load(Path.Combine(dir, "printers.xml"))
            End If
        End Sub

#Region "Data look-ups"

        ' The model of an installed printer: the first whose queuePattern matches the name.
        Private Shared Function ModelOf(ByVal friendlyName As String) As XElement
            If friendlyName Is Nothing Then Return Nothing
            Dim installed As Boolean = False
            For Each name As String In PrinterSettings.InstalledPrinters
                If name = friendlyName Then installed = True
            Next
            If Not installed Then Return Nothing
            Return s_data.<model>.FirstOrDefault(Function(m) Regex.IsMatch(friendlyName, m.@queuePattern))
        End Function

        Private Shared Function Flag(ByVal e As XElement, ByVal name As String) As Boolean
            Return e IsNot Nothing AndAlso e.Attribute(name) IsNot Nothing AndAlso e.Attribute(name).Value = "true"
        End Function

        Private Function UserPaper(ByVal name As String) As Integer
            Return CInt(m_model.Element("userPaper").Attribute(name).Value)
        End Function

        Private Function Rolls(ByVal noMargin As Integer) As List(Of XElement)
            Return m_model.<roll>.Where(Function(r) noMargin = 0 OrElse Flag(r, "borderless")).ToList()
        End Function

        Private Function Media(ByVal id As UInteger) As XElement
            Return m_model.<media>.FirstOrDefault(Function(m) CUInt(m.@id) = id)
        End Function

        Private Shared Function MediaInfo(ByVal m As XElement) As MEDIATYPEEXINFO_COM
            Dim info As New MEDIATYPEEXINFO_COM
            info.dwMediaID = CUInt(m.@id)
            info.strName = m.@name
            If Flag(m, "roll") Then info.flagSupportedPaperSource = MEDIATYPEEX_SUPPORTED_PAPERSOURCE_FLAG.MEDIATYPEEX_SUPPORTEDPS_ROLL
            If Flag(m, "borderless") Then info.flagAttribute = MEDIATYPEEX_ATTRIBUTE_FLAG.MEDIATYPEEX_ATTRIBUTE_FULLBLEED
            Return info
        End Function

        ' The custom papers of the current printer's driver.
        Private Function CustomPapers() As List(Of Paper)
            Dim driver As String = If(m_model Is Nothing, "", m_model.@driver)
            If Not s_customPapers.ContainsKey(driver) Then s_customPapers(driver) = New List(Of Paper)
            Return s_customPapers(driver)
        End Function

        ' Custom papers first, then the standard papers of the data file.
        Private Function Papers() As IEnumerable(Of Paper)
            Return CustomPapers().Concat(s_data.<paper>.Select(Function(p) New Paper With {
                .Id = CUInt(p.@id), .Name = p.@name, .Width = CInt(p.@width), .Height = CInt(p.@height)}))
        End Function

        Private Function PaperByName(ByVal name As String) As Paper
            Return Papers().FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function PaperById(ByVal id As UInteger) As Paper
            Return Papers().FirstOrDefault(Function(p) p.Id = id)
        End Function

        ' A setting as the printer has it now: the last committed value, else the model's default.
        Private Function Current(ByVal key As String) As Object
            Dim settings As Dictionary(Of String, Object) = Nothing
            If s_current.TryGetValue(m_printer, settings) AndAlso settings.ContainsKey(key) Then Return settings(key)
            Select Case key
                Case "roll" : Return CUInt(m_model.@defaultRollWidth)
                Case "media" : Return CUInt(m_model.@defaultMedia)
                Case "copies" : Return 1S
                Case "layout" : Return LAYOUTMODE.LAYOUT_OFF
                Case "order" : Return NUPORDER._NUPORDER_None
                Case "fit", "output", "source", "input", "matching", "hostspool" : Return Nothing
            End Select
            Return False
        End Function

        ' The value a commit now would leave: the pending one, else the current one.
        Private Function Effective(ByVal key As String) As Object
            If m_pending.ContainsKey(key) Then Return m_pending(key)
            Return Current(key)
        End Function

        Private Function Pend(ByVal key As String, ByVal value As Object) As Boolean
            If m_model Is Nothing Then Return False
            m_pending(key) = value
            Return True
        End Function

        ' Fits a page to the roll: the side across the roll (the width, or the height when rolled
        ' over) becomes the roll width and the printable part of the other side scales with it;
        ' the margins keep their size. False when the page or the roll leaves nothing to print.
        Private Function FitToRoll(ByRef width As Integer, ByRef height As Integer, ByVal roll As Integer,
                                   ByVal noMargin As Boolean, ByVal rollOver As Boolean) As Boolean
            Dim marginW As Integer = If(noMargin, 0, UserPaper("marginWidth"))
            Dim marginH As Integer = If(noMargin, 0, UserPaper("marginHeight"))
            If width <= marginW OrElse height <= marginH Then Return False
            If rollOver Then
                If roll <= marginH Then Return False
                width = CInt(Math.Floor((width - marginW) * CDbl(roll - marginH) / (height - marginH))) + marginW
                height = roll
            Else
                If roll <= marginW Then Return False
                height = CInt(Math.Floor((height - marginH) * CDbl(roll - marginW) / (width - marginW))) + marginH
                width = roll
            End If
            Return True
        End Function

#End Region

#Region "Printers"

        Public Function SetControlTo(ByVal friendlyName As String) As Boolean Implements IController.SetControlTo
            Dim model As XElement = ModelOf(friendlyName)
            If model Is Nothing Then Return False
            m_printer = friendlyName
            m_model = model
            m_pending.Clear()
            Return True
        End Function

        Public Function IsSupportedPrinter(ByVal friendlyName As String) As Boolean Implements IController.IsSupportedPrinter
            Return ModelOf(friendlyName) IsNot Nothing
        End Function

        ' Nothing asks about the printer under control.
        Public Function IsRollPaperEnabled(ByVal friendlyName As String) As Boolean Implements IController.IsRollPaperEnabled
            Return Flag(If(friendlyName Is Nothing, m_model, ModelOf(friendlyName)), "rollPaper")
        End Function

        Public Function FriendlyNameToDriverName(ByVal friendlyName As String, ByRef driverName As String) As Boolean Implements IController.FriendlyNameToDriverName
            Dim model As XElement = ModelOf(friendlyName)
            If model Is Nothing Then Return False
            driverName = model.@driver
            Return True
        End Function

        Public Function DriverNameToFirstFindFriendlyName(ByVal driverName As String, ByRef friendlyName As String) As Boolean Implements IController.DriverNameToFirstFindFriendlyName
            For Each name As String In PrinterSettings.InstalledPrinters
                Dim model As XElement = ModelOf(name)
                If model IsNot Nothing AndAlso String.Equals(model.@driver, driverName, StringComparison.OrdinalIgnoreCase) Then
                    friendlyName = name
                    Return True
                End If
            Next
            Return False
        End Function

#End Region

#Region "Queries"

        Public Function GetRollWidthCount(ByRef count As UInteger, ByVal noMargin As Integer) As Boolean Implements IController.GetRollWidthCount
            If m_model Is Nothing Then Return False
            count = CUInt(Rolls(noMargin).Count)
            Return True
        End Function

        Public Function EnumRollWidth(ByVal widths As UInteger(), ByVal count As UInteger, ByVal noMargin As Integer) As Boolean Implements IController.EnumRollWidth
            If m_model Is Nothing OrElse widths Is Nothing Then Return False
            Dim list As List(Of XElement) = Rolls(noMargin)
            If count > list.Count OrElse count > widths.Length Then Return False
            For i As Integer = 0 To CInt(count) - 1
                widths(i) = CUInt(list(i).@width)
            Next
            Return True
        End Function

        Public Function EnumRollWidthName(ByVal names As String(), ByVal count As UInteger, ByVal noMargin As Integer) As Boolean Implements IController.EnumRollWidthName
            If m_model Is Nothing OrElse names Is Nothing Then Return False
            Dim list As List(Of XElement) = Rolls(noMargin)
            If count > list.Count OrElse count > names.Length Then Return False
            For i As Integer = 0 To CInt(count) - 1
                names(i) = list(i).@name
            Next
            Return True
        End Function

        Public Function GetRollWidth(ByRef widthMm10 As UInteger) As Boolean Implements IController.GetRollWidth
            If m_model Is Nothing Then Return False
            widthMm10 = CUInt(Current("roll"))
            Return True
        End Function

        Public Function GetMediaTypeExCount(ByRef count As UInteger) As Boolean Implements IController.GetMediaTypeExCount
            If m_model Is Nothing Then Return False
            count = CUInt(m_model.<media>.Count)
            Return True
        End Function

        Public Function GetMediaTypeDetailInfoIdx(ByVal index As UInteger, ByRef info As MEDIATYPEEXINFO_COM) As Boolean Implements IController.GetMediaTypeDetailInfoIdx
            If m_model Is Nothing OrElse index >= m_model.<media>.Count Then Return False
            info = MediaInfo(m_model.<media>(CInt(index)))
            Return True
        End Function

        Public Function GetMediaTypeDetailInfoCur(ByRef info As MEDIATYPEEXINFO_COM) As Boolean Implements IController.GetMediaTypeDetailInfoCur
            If m_model Is Nothing Then Return False
            Dim m As XElement = Media(CUInt(Current("media")))
            If m Is Nothing Then Return False
            info = MediaInfo(m)
            Return True
        End Function

        Public Function IsDraftPrintSupported(ByVal mediaID As UInteger) As Boolean Implements IController.IsDraftPrintSupported
            Return m_model IsNot Nothing AndAlso Flag(Media(mediaID), "draft")
        End Function

        Public Function GetUDPSizeLimit(ByRef minSize As SDKSIZE, ByRef maxSize As SDKSIZE, ByRef marginSize As SDKSIZE) As Boolean Implements IController.GetUDPSizeLimit
            If m_model Is Nothing Then Return False
            minSize = New SDKSIZE With {.width = CUInt(UserPaper("minWidth")), .height = CUInt(UserPaper("minHeight"))}
            maxSize = New SDKSIZE With {.width = CUInt(UserPaper("maxWidth")), .height = CUInt(UserPaper("maxHeight"))}
            marginSize = New SDKSIZE With {.width = CUInt(UserPaper("marginWidth")), .height = CUInt(UserPaper("marginHeight"))}
            Return True
        End Function

        ' Dots per inch of the current settings: the model's draft quality when draft is on.
        Public Function GetdmPrintQuality(ByRef quality As UInteger) As Boolean Implements IController.GetdmPrintQuality
            If m_model Is Nothing Then Return False
            quality = CUInt(If(CBool(Current("draft")), m_model.@draftQuality, m_model.@printQuality))
            Return True
        End Function

        ' Whether the print goes ahead without waiting for the driver's preview program: the
        ' model's previewPriority (a stand-in driver has no preview program to wait for).
        Public Function IsPriorityPcomPrev(ByRef isPriority As Boolean) As Boolean Implements IController.IsPriorityPcomPrev
            If m_model Is Nothing Then Return False
            isPriority = Flag(m_model, "previewPriority")
            Return True
        End Function

        Public Function IsUserDefaultRollPaper() As Boolean Implements IController.IsUserDefaultRollPaper
            Return Flag(m_model, "defaultRollPaper")
        End Function

        ' width and height: the page in, the fitted paper out. rollWidthMm10 0 takes the current
        ' roll. isTooLong tells that the fitted length passes the longest user-defined paper.
        Public Function CalcRollFitSize(ByRef width As Integer, ByRef height As Integer, ByVal rollWidthMm10 As UInteger,
                                        ByVal noMargin As Boolean, ByVal rollOver As Boolean, ByRef isTooLong As Boolean) As Boolean Implements IController.CalcRollFitSize
            If m_model Is Nothing Then Return False
            Dim roll As Integer = CInt(If(rollWidthMm10 = 0, Current("roll"), rollWidthMm10))
            If Not FitToRoll(width, height, roll, noMargin, rollOver) Then Return False
            isTooLong = If(rollOver, width, height) > UserPaper("maxHeight")
            Return True
        End Function

#End Region

#Region "Papers"

        Public Function GetPaperSizeID(ByVal paperName As String, ByRef paperID As UInteger) As Boolean Implements IController.GetPaperSizeID
            Dim p As Paper = PaperByName(paperName)
            If p Is Nothing Then Return False
            paperID = p.Id
            Return True
        End Function

        Public Function GetPaperSizeInfoFromID(ByVal paperID As UInteger, ByRef info As PAPERSIZEINFO_COM) As Boolean Implements IController.GetPaperSizeInfoFromID
            Dim p As Paper = PaperById(paperID)
            If p Is Nothing Then Return False
            info.width = CUInt(p.Width)
            info.height = CUInt(p.Height)
            Return True
        End Function

        ' Adds a custom paper to the driver of the printer under control, or gives an existing one
        ' the new size. Sizes are in tenths of a millimetre, or hundredths of an inch with isInch,
        ' and must lie within the user-defined paper limits in either orientation.
        Public Function AddCustomPaper(ByVal paperName As String, ByVal width As Integer, ByVal height As Integer, ByVal isInch As Boolean) As Boolean Implements IController.AddCustomPaper
            If m_model Is Nothing OrElse String.IsNullOrEmpty(paperName) Then Return False
            If isInch Then
                width = CInt(width * 254 / 100)
                height = CInt(height * 254 / 100)
            End If
            Dim shortSide As Integer = Math.Min(width, height)
            Dim longSide As Integer = Math.Max(width, height)
            If shortSide < UserPaper("minWidth") OrElse shortSide > UserPaper("maxWidth") OrElse
               longSide < UserPaper("minHeight") OrElse longSide > UserPaper("maxHeight") Then Return False

            Dim list As List(Of Paper) = CustomPapers()
            Dim p As Paper = list.FirstOrDefault(Function(c) String.Equals(c.Name, paperName, StringComparison.OrdinalIgnoreCase))
            If p Is Nothing Then
                Dim firstId As UInteger = CUInt(s_data.@customPaperFirstId)
                p = New Paper With {.Name = paperName, .Id = If(list.Count = 0, firstId, Math.Max(firstId, list.Max(Function(c) c.Id) + 1UI))}
                list.Add(p)
            End If
            p.Width = width
            p.Height = height
            Return True
        End Function

        ' A name that is not there is already deleted.
        Public Function DeleteCustomPaper(ByVal paperName As String) As Boolean Implements IController.DeleteCustomPaper
            If m_model Is Nothing Then Return False
            CustomPapers().RemoveAll(Function(c) String.Equals(c.Name, paperName, StringComparison.OrdinalIgnoreCase))
            Return True
        End Function

        ' Claims the named custom papers of the driver for this process, recorded under
        ' HKCU\regPath\<driver name>. A record left by another process gives UPSA_NG_RECONNECT.
        Public Function UserPaparSpaceAllocate(ByVal paperNames As String(), ByVal count As Integer, ByVal regPath As String) As UPSA_RESULT Implements IController.UserPaparSpaceAllocate
            If m_model Is Nothing OrElse paperNames Is Nothing OrElse paperNames.Length < count OrElse String.IsNullOrEmpty(regPath) Then
                Return UPSA_RESULT.UPSA_ERROR
            End If
            Dim keyPath As String = regPath & "\" & m_model.@driver.Replace("\", "!")
            Dim pid As Integer = System.Diagnostics.Process.GetCurrentProcess().Id
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyPath)
                If key IsNot Nothing AndAlso CInt(key.GetValue("ProcessId", 0)) <> pid Then Return UPSA_RESULT.UPSA_NG_RECONNECT
            End Using
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(keyPath)
                key.SetValue("ProcessId", pid, RegistryValueKind.DWord)
                key.SetValue("Papers", paperNames.Take(count).ToArray(), RegistryValueKind.MultiString)
            End Using
            Return UPSA_RESULT.UPSA_OK
        End Function

        ' Deletes the named custom papers of the driver and its record. With no printer under
        ' control there is nothing to free.
        Public Function UserPaparSpaceFree(ByVal paperNames As String(), ByVal count As Integer, ByVal regPath As String) As Boolean Implements IController.UserPaparSpaceFree
            If m_model Is Nothing Then Return True
            If paperNames Is Nothing OrElse paperNames.Length < count OrElse String.IsNullOrEmpty(regPath) Then Return False
            Dim names As String() = paperNames.Take(count).ToArray()
            CustomPapers().RemoveAll(Function(c) names.Contains(c.Name, StringComparer.OrdinalIgnoreCase))
            Registry.CurrentUser.DeleteSubKeyTree(regPath & "\" & m_model.@driver.Replace("\", "!"), False)
            Return True
        End Function

#End Region

#Region "Settings"

        Public Function SetHostSpoolMode(ByVal mode As HOSTSPOOLMODE_SETTINGS) As Boolean Implements IController.SetHostSpoolMode
            Return Pend("hostspool", mode)
        End Function

        Public Function SetPriorityFullbleed() As Boolean Implements IController.SetPriorityFullbleed
            Return Pend("priorityfullbleed", True)
        End Function

        Public Function SetSkipBlankArea(ByVal skip As Boolean) As Boolean Implements IController.SetSkipBlankArea
            Return Pend("skipblank", skip)
        End Function

        Public Function SetMediaTypeEx(ByVal mediaName As String) As Boolean Implements IController.SetMediaTypeEx
            If m_model Is Nothing Then Return False
            Dim m As XElement = m_model.<media>.FirstOrDefault(Function(e) e.@name = mediaName)
            If m Is Nothing Then Return False
            Return Pend("media", CUInt(m.@id))
        End Function

        ' Draft needs a medium that allows it (the one set before, or the current one).
        Public Function SetDraftPrint(ByVal draft As Boolean) As Boolean Implements IController.SetDraftPrint
            If m_model Is Nothing Then Return False
            If draft AndAlso Not Flag(Media(CUInt(Effective("media"))), "draft") Then Return False
            Return Pend("draft", draft)
        End Function

        Public Function SetMatchingMethod(ByVal photo As MATCHING_METHOD, ByVal graphics As MATCHING_METHOD, ByVal text As MATCHING_METHOD) As Boolean Implements IController.SetMatchingMethod
            Return Pend("matching", New MATCHING_METHOD() {photo, graphics, text})
        End Function

        Public Function SetLayout(ByVal mode As LAYOUTMODE, ByRef availableOrders As AVAILABLENUPORDER) As Boolean Implements IController.SetLayout
            If m_model Is Nothing OrElse Not [Enum].IsDefined(GetType(LAYOUTMODE), mode) Then Return False
            availableOrders = If(mode >= LAYOUTMODE.LAYOUT_4,
                                 AVAILABLENUPORDER.AVAILABLE_UpToDown_LeftToRight Or AVAILABLENUPORDER.AVAILABLE_LeftToRight_UpToDown,
                                 CType(0, AVAILABLENUPORDER))
            Return Pend("layout", mode)
        End Function

        Public Function SetLayoutOrder(ByVal order As NUPORDER) As Boolean Implements IController.SetLayoutOrder
            If Not [Enum].IsDefined(GetType(NUPORDER), order) Then Return False
            Return Pend("order", order)
        End Function

        Public Function SetRotate90Degrees(ByVal rotate As Boolean) As Boolean Implements IController.SetRotate90Degrees
            Return Pend("rotate90", rotate)
        End Function

        Public Function SetRotate180Degrees(ByVal rotate As Boolean) As Boolean Implements IController.SetRotate180Degrees
            Return Pend("rotate180", rotate)
        End Function

        Public Function SetCopies(ByVal copies As Short) As Boolean Implements IController.SetCopies
            If copies < 1 Then Return False
            Return Pend("copies", copies)
        End Function

        Public Function SetEditPreview(ByVal preview As Boolean) As Boolean Implements IController.SetEditPreview
            Return Pend("preview", preview)
        End Function

        Public Function SetRollWidth(ByVal widthMm10 As UInteger) As Boolean Implements IController.SetRollWidth
            If m_model Is Nothing OrElse Not m_model.<roll>.Any(Function(r) CUInt(r.@width) = widthMm10) Then Return False
            Return Pend("roll", widthMm10)
        End Function

        Public Function SetPrintCentered(ByVal centered As Boolean) As Boolean Implements IController.SetPrintCentered
            Return Pend("centered", centered)
        End Function

        Public Function SetInputPaper(ByVal paperName As String) As Boolean Implements IController.SetInputPaper
            If m_model Is Nothing OrElse PaperByName(paperName) Is Nothing Then Return False
            Return Pend("input", paperName)
        End Function

        ' Scales the page to the named paper.
        Public Function SetFitScaleToOutputPaper(ByVal paperName As String) As Boolean Implements IController.SetFitScaleToOutputPaper
            If m_model Is Nothing OrElse PaperByName(paperName) Is Nothing Then Return False
            Return Pend("fit", "scale-to-paper") AndAlso Pend("output", paperName)
        End Function

        ' Fits the source paper (0: none given) to the roll width.
        Public Function SetRollFitToOutputPaper(ByVal srcPaperID As UInteger) As Boolean Implements IController.SetRollFitToOutputPaper
            If m_model Is Nothing OrElse (srcPaperID <> 0 AndAlso PaperById(srcPaperID) Is Nothing) Then Return False
            Return Pend("fit", "roll-fit") AndAlso Pend("source", srcPaperID)
        End Function

        Public Function SetRollFitToOutputPaperBorderless(ByVal srcPaperID As UInteger) As Boolean Implements IController.SetRollFitToOutputPaperBorderless
            If m_model Is Nothing OrElse (srcPaperID <> 0 AndAlso PaperById(srcPaperID) Is Nothing) Then Return False
            Return Pend("fit", "roll-fit-borderless") AndAlso Pend("source", srcPaperID)
        End Function

        Public Function CommitSettings() As Boolean Implements IController.CommitSettings
            If m_model Is Nothing Then Return False
            If Not s_current.ContainsKey(m_printer) Then s_current(m_printer) = New Dictionary(Of String, Object)
            For Each kv As KeyValuePair(Of String, Object) In m_pending
                s_current(m_printer)(kv.Key) = kv.Value
            Next
            m_pending.Clear()
            WriteLog()
            Return True
        End Function

        ' Drops the pending settings and returns the printer under control to its defaults.
        Public Function ResetSettings() As Boolean Implements IController.ResetSettings
            m_pending.Clear()
            If m_printer IsNot Nothing Then s_current.Remove(m_printer)
            Return True
        End Function

#End Region

#Region "Print log"

        ' How the page reaches the paper, with the output size in tenths of a millimetre.
        Private Function OutputText(ByVal roll As Integer) As String
            Dim fit As String = CStr(Current("fit"))
            Select Case fit
                Case "scale-to-paper"
                    Dim p As Paper = PaperByName(CStr(Current("output")))
                    If p Is Nothing Then Return "fit=scale-to-paper output=""" & CStr(Current("output")) & """"
                    Return String.Format("fit=scale-to-paper output=""{0}"" {1}x{2}", p.Name, p.Width, p.Height)
                Case "roll-fit", "roll-fit-borderless"
                    Dim src As Paper = PaperById(CUInt(Current("source")))
                    If src Is Nothing Then Return String.Format("fit={0} source=none output={1}x?", fit, roll)
                    Dim w As Integer = src.Width, h As Integer = src.Height
                    If Not FitToRoll(w, h, roll, fit = "roll-fit-borderless", CBool(Current("rotate90"))) Then
                        Return String.Format("fit={0} source=""{1}"" output=none", fit, src.Name)
                    End If
                    Return String.Format("fit={0} source=""{1}"" output={2}x{3}", fit, src.Name, w, h)
            End Select
            Return "fit=none"
        End Function

        Private Sub WriteLog()
            Dim roll As Integer = CInt(Current("roll"))
            Dim m As XElement = Media(CUInt(Current("media")))
            Dim matching As MATCHING_METHOD() = TryCast(Current("matching"), MATCHING_METHOD())
            Dim saturation As Boolean = matching IsNot Nothing AndAlso matching.All(Function(x) x = MATCHING_METHOD.MET_SATURATION)
            Dim input As String = If(Current("input") Is Nothing, "", " input=""" & CStr(Current("input")) & """")
            Dim line As String = String.Format(
                "SDK CommitSettings printer=""{0}"" driver=""{1}"" roll={2} media=""{3}""{4} {5} centered={6} layout={7} order={8} " &
                "rotate90={9} rotate180={10} copies={11} draft={12} saturation={13} skipblank={14} preview={15}",
                m_printer, m_model.@driver, roll, If(m Is Nothing, "", m.@name), input, OutputText(roll), CBool(Current("centered")),
                CType(Current("layout"), LAYOUTMODE), CType(Current("order"), NUPORDER), CBool(Current("rotate90")),
                CBool(Current("rotate180")), CShort(Current("copies")), CBool(Current("draft")), saturation,
                CBool(Current("skipblank")), CBool(Current("preview")))
            Dim logPath As String = Environment.GetEnvironmentVariable("OFFICETOOLBAR_PRINT_LOG")
            If String.IsNullOrEmpty(logPath) Then logPath = Path.Combine(Path.GetTempPath(), "officetoolbar-print.log")
            File.AppendAllText(logPath, line & Environment.NewLine)
        End Sub

#End Region

    End Class

End Namespace
