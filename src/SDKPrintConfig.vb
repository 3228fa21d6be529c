' Gathers the settings for one print job and applies them to a printer driver through an
' IController from LPSDKControllerLib. The constructor creates the controller, and
' StartPrintSetting binds it to a printer, reloads the roll-width and media-type lists and reads
' the driver's size limits. Callers then set the PS_ properties and call SetDriverBase or
' SetDriverWD. Each of those sets paper, roll and fit options, then runs SetDriverCommon and
' finishes with CommitSettings. UserPaparSpaceAllocate and UserPaparSpaceFree reserve and release
' a fixed set of six UDP paper names under a registry path, and the small list classes at the end
' cache the controller's roll widths and media types so that names and IDs can be converted.
Option Strict On
Option Explicit On
Imports LPSDKControllerLib

''' <summary>
''' Owns one controller object for its whole life and releases it in Dispose. Every method that
''' touches SDKObj needs the instance to have been built with useSDK True, or the call is made on
''' Nothing.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class SDKPrintSettings
    Implements System.IDisposable


#Region "変数定義"

    ''' <summary>
    ''' Supplies the application type, the source, destination and dummy paper size names and the
    ''' paper-ID helpers, and is only borrowed here.
    ''' </summary>
    Private m_comObj As CommonBase

    ''' <summary>
    ''' Assigned only by the constructor and by Dispose, through the private setter of SDKObj.
    ''' </summary>
    Private m_sdkObj As IController
    ''' <summary>
    ''' These three sizes are filled only by StartPrintSetting from GetUDPSizeLimit, in whatever
    ''' units the controller reports.
    ''' </summary>
    Private m_drvUDPMinSize As System.Drawing.Size
    Private m_drvUDPMaxSize As System.Drawing.Size
    Private m_drvMarginSize As System.Drawing.Size

    ''' <summary>
    ''' Written ByRef by GetPaperSizeID, and a value of 0 is sent to SetRollFitToOutputPaper as
    ''' Nothing rather than as an ID.
    ''' </summary>
    Private m_srcPaperSizeID As UInt32
    ''' <summary>
    ''' Cached list whose IsFullBleedList flag records which margin mode it was built for, so the
    ''' list property can tell when to rebuild it.
    ''' </summary>
    Private m_RollWidthItemList As RollWidthItemList
    ''' <summary>
    ''' Compared against RollWidthItem.uiRollWidth, so it must hold a value from the same controller
    ''' enumeration for PS_RollWidthName to find a name.
    ''' </summary>
    Private m_uiRollWidthMm10 As UInt32
    Private m_bFullBleed As Boolean
    Private m_bRotate90 As Boolean
    Private m_bRotate180 As Boolean
    Private m_MediaTypeItems As MediaTypeItemList
    ''' <summary>
    ''' Compared against MediaTypeItem.uiMediaID when converting to and from a media name.
    ''' </summary>
    Private m_uiMediaType As UInt32
    Private m_sCopies As Short
    Private m_iInPaperWidth As Int32
    Private m_iInPaperHeight As Int32
    Private m_iOutPaperWidth As Int32
    Private m_iOutPaperHeight As Int32
    ''' <summary>
    ''' PS_NupCount reads and writes this same field as a plain page count.
    ''' </summary>
    Private m_lmNup As LAYOUTMODE
    Private m_nupOrder As NUPORDER
    Private m_bIsPreview As Boolean
    Private m_bIsSkipBlankArea As Boolean
    Private m_bDraftPrint As Boolean
    Private m_bSaturation As Boolean

#End Region

#Region "非プロパティ関数"

    ''' <summary>
    ''' Both lists start empty and flagged False, so the first read of either list property always
    ''' triggers a refresh. Any failure to create the controller is rethrown as
    ''' ExceptionSoftwareBroken with the original exception inside.
    ''' </summary>
    Sub New(ByVal comObj As CommonBase, Optional ByVal useSDK As Boolean = True)
        m_comObj = comObj
        m_RollWidthItemList = New RollWidthItemList(False)
        m_MediaTypeItems = New MediaTypeItemList(False)

        If useSDK Then
            Try
                Me.SDKObj = New Controller
            Catch ex As Exception
                Throw New ExceptionSoftwareBroken(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies only the user's choices: IDs are copied rather than names, so the target does not
    ''' need its lists loaded. The controller, the cached lists, the driver size limits and
    ''' SrcPaperSizeID are not copied.
    ''' </summary>
    Public Sub CopyTo(ByVal target As SDKPrintSettings)
        target.PS_Copies = Me.PS_Copies
        target.PS_FullBleed = Me.PS_FullBleed
        target.PS_InPaperHeight = Me.PS_InPaperHeight
        target.PS_InPaperWidth = Me.PS_InPaperWidth
        target.PS_MediaType = Me.PS_MediaType
        target.PS_Nup = Me.PS_Nup
        target.PS_NupOrder = Me.PS_NupOrder
        target.PS_OutPaperHeight = Me.PS_OutPaperHeight
        target.PS_OutPaperWidth = Me.PS_OutPaperWidth
        target.PS_Preview = Me.PS_Preview
        target.PS_RollWidthMm10 = Me.PS_RollWidthMm10
        target.PS_Rotate180 = Me.PS_Rotate180
        target.PS_Rotate90 = Me.PS_Rotate90
        target.PS_SkipBlankArea = Me.PS_SkipBlankArea
        target.PS_DraftPrint = Me.PS_DraftPrint
        target.PS_Saturation = Me.PS_Saturation
    End Sub

    Public Property SDKObj() As IController
        Get
            Return m_sdkObj
        End Get
        Private Set(ByVal value As IController)
            m_sdkObj = value
        End Set
    End Property

    Public Property DrvUDPMinSize() As System.Drawing.Size
        Get
            Return m_drvUDPMinSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            m_drvUDPMinSize = value
        End Set
    End Property

    Public Property DrvUDPMaxSize() As System.Drawing.Size
        Get
            Return m_drvUDPMaxSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            m_drvUDPMaxSize = value
        End Set
    End Property

    Public Property DrvMarginSize() As System.Drawing.Size
        Get
            Return m_drvMarginSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            m_drvMarginSize = value
        End Set
    End Property

    Public Property SrcPaperSizeID() As UInt32
        Get
            Return m_srcPaperSizeID
        End Get
        Set(ByVal valPaperSizeID As UInt32)
            m_srcPaperSizeID = valPaperSizeID
        End Set
    End Property

    ''' <summary>
    ''' SrcPaperSizeID is a property passed ByRef, so VB copies the controller's output back into it
    ''' after the call, even when the call returns False.
    ''' </summary>
    Public Function UpdateSrcPaperSizeID() As Boolean
        Return SDKObj.GetPaperSizeID(m_comObj.SrcPaperSizeName, SrcPaperSizeID)
    End Function

    ''' <summary>
    ''' Rebuilds the cache when it is empty or was built for the other margin mode. For example, a
    ''' list built with bNoMargin False is reloaded when read with True. If the refresh fails, the
    ''' property returns Nothing and the old list is left as it was.
    ''' </summary>
    Public ReadOnly Property PS_RollWidthItemList(Optional ByVal bNoMargin As Boolean = False) As RollWidthItemList
        Get
            If m_RollWidthItemList.Count = 0 Or _
                m_RollWidthItemList.IsFullBleedList <> bNoMargin Then
                If Not RefreshRollWidthItemList(bNoMargin) Then
                    Return Nothing
                End If
            End If
            Return m_RollWidthItemList
        End Get
    End Property

    ''' <summary>
    ''' Makes three calls in order: the count, the widths into an array sized from that count, and
    ''' then the names. The cached list is cleared only after all three succeed, so a failure leaves
    ''' the previous contents. CInt(True) is -1 in VB, so the controller receives -1 for no-margin
    ''' and 0 otherwise.
    ''' </summary>
    Public Function RefreshRollWidthItemList(Optional ByVal bNoMargin As Boolean = False) As Boolean
        ' 初期化
        Dim i As Integer = 0
        Dim dwCount As UInt32
        Dim strRollWidthNames() As String

        If Not SDKObj.GetRollWidthCount(dwCount, CInt(bNoMargin)) Then
            Return False
        End If

        Dim nLastIndex As Integer = CInt(dwCount - 1)
        Dim dwWidth(nLastIndex) As UInt32
        If Not SDKObj.EnumRollWidth(dwWidth, dwCount, CInt(bNoMargin)) Then
            Return False
        End If

        ReDim strRollWidthNames(nLastIndex)
        If Not SDKObj.EnumRollWidthName(strRollWidthNames, dwCount, CInt(bNoMargin)) Then
            Return False
        End If

        m_RollWidthItemList.Clear()
        m_RollWidthItemList.IsFullBleedList = bNoMargin

        For i = 0 To nLastIndex
            Dim item As RollWidthItem = New RollWidthItem
            item.strRollWidthName = strRollWidthNames(i)
            item.uiRollWidth = dwWidth(i)
            m_RollWidthItemList.Add(item)
        Next

        Return True
    End Function

    Public Property PS_RollWidthMm10() As UInt32
        Get
            Return m_uiRollWidthMm10
        End Get
        Set(ByVal value As UInt32)
            m_uiRollWidthMm10 = value
        End Set
    End Property

    ''' <summary>
    ''' Performs a linear search of the current cache without refreshing it, and the first matching
    ''' entry wins. The getter returns Nothing when no width matches, and the setter leaves
    ''' m_uiRollWidthMm10 unchanged when the name is not found.
    ''' </summary>
    Public Property PS_RollWidthName() As String
        Get
            If m_RollWidthItemList Is Nothing Then
                Return Nothing
            End If

            For Each item As RollWidthItem In m_RollWidthItemList
                If m_uiRollWidthMm10 = item.uiRollWidth Then
                    Return item.strRollWidthName
                End If
            Next

            Return Nothing
        End Get
        Set(ByVal strRollWidthName As String)
            If m_RollWidthItemList Is Nothing Then
                Exit Property
            End If

            For Each item As RollWidthItem In m_RollWidthItemList
                If strRollWidthName = item.strRollWidthName Then
                    m_uiRollWidthMm10 = item.uiRollWidth
                    Exit Property
                End If
            Next

        End Set
    End Property

    Public Property PS_FullBleed() As Boolean
        Get
            Return m_bFullBleed
        End Get
        Set(ByVal value As Boolean)
            m_bFullBleed = value
        End Set
    End Property

    Public Property PS_Rotate90() As Boolean
        Get
            Return m_bRotate90
        End Get
        Set(ByVal value As Boolean)
            m_bRotate90 = value
        End Set
    End Property

    Public Property PS_Rotate180() As Boolean
        Get
            Return m_bRotate180
        End Get
        Set(ByVal value As Boolean)
            m_bRotate180 = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the roll-width property, this property clears the list on failure. The list is then
    ''' empty, so the next read always tries the refresh again.
    ''' </summary>
    Public ReadOnly Property PS_MediaTypeItemList(Optional ByVal bNoMargin As Boolean = False) As MediaTypeItemList
        Get
            If m_MediaTypeItems.Count = 0 Or _
                m_MediaTypeItems.IsFullBleedList <> bNoMargin Then
                ' リストを再アップデート
                If Not RefreshMediaTypeList(bNoMargin) Then
                    m_MediaTypeItems.Clear()
                    Return Nothing
                End If
            End If
            Return m_MediaTypeItems
        End Get
    End Property

    ''' <summary>
    ''' The count query takes no margin mode, so both modes read the same full set from the
    ''' controller and filter it here. The list is cleared before the loop, so a failure part way
    ''' through leaves only the entries added so far. Any exception from the detail call is turned
    ''' into False.
    ''' </summary>
    Public Function RefreshMediaTypeList(Optional ByVal isFullBleed As Boolean = False) As Boolean
        ' 初期化
        Dim i As Integer = 0
        Dim mediaTypeCount As UInt32

        If Not SDKObj.GetMediaTypeExCount(mediaTypeCount) Then
            Return False
        End If

        Dim last As Integer = CInt(mediaTypeCount - 1)

        Dim mediaTypeInfo As MEDIATYPEEXINFO_COM = Nothing

        ' リストを初期化
        m_MediaTypeItems.Clear()
        m_MediaTypeItems.IsFullBleedList = isFullBleed

        For i = 0 To last
            Try
                If Not SDKObj.GetMediaTypeDetailInfoIdx(CUInt(i), mediaTypeInfo) Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            ' Add to list if possible
            If 1 = (mediaTypeInfo.flagSupportedPaperSource And MEDIATYPEEX_SUPPORTED_PAPERSOURCE_FLAG.MEDIATYPEEX_SUPPORTEDPS_ROLL) Then
                If isFullBleed Then
                    ' Get only full bleed supported media
                    If 1 = (mediaTypeInfo.flagAttribute And MEDIATYPEEX_ATTRIBUTE_FLAG.MEDIATYPEEX_ATTRIBUTE_FULLBLEED) Then
                        Dim item As MediaTypeItem = New MediaTypeItem
                        item.uiMediaID = mediaTypeInfo.dwMediaID
                        item.strMediaName = mediaTypeInfo.strName
                        m_MediaTypeItems.Add(item)
                    End If
                Else
                    Dim item As MediaTypeItem = New MediaTypeItem
                    item.uiMediaID = mediaTypeInfo.dwMediaID
                    item.strMediaName = mediaTypeInfo.strName
                    m_MediaTypeItems.Add(item)
                End If
            End If
        Next
        Return True
    End Function

    Public Property PS_MediaType() As UInt32
        Get
            Return m_uiMediaType
        End Get
        Set(ByVal value As UInt32)
            m_uiMediaType = value
        End Set
    End Property

    ''' <summary>
    ''' Works like PS_RollWidthName. The getter returns Nothing when the ID is not in the cache, and
    ''' the setter ignores unknown names. SetDriverCommon sends this name to the driver, so the
    ''' cache must contain the chosen ID.
    ''' </summary>
    Public Property PS_MediaTypeName() As String
        Get
            If m_MediaTypeItems Is Nothing Then
                Return Nothing
            End If

            For Each item As MediaTypeItem In m_MediaTypeItems
                If m_uiMediaType = item.uiMediaID Then
                    Return item.strMediaName
                End If
            Next

            Return Nothing
        End Get
        Set(ByVal strMediaTypeName As String)
            If m_MediaTypeItems Is Nothing Then
                Exit Property
            End If

            For Each item As MediaTypeItem In m_MediaTypeItems
                If strMediaTypeName = item.strMediaName Then
                    m_uiMediaType = item.uiMediaID
                    Exit Property
                End If
            Next
        End Set
    End Property

    Public Property PS_Copies() As Short
        Get
            Return m_sCopies
        End Get
        Set(ByVal value As Short)
            m_sCopies = value
        End Set
    End Property

    Public Property PS_InPaperWidth() As Int32
        Get
            Return m_iInPaperWidth
        End Get
        Set(ByVal value As Int32)
            m_iInPaperWidth = value
        End Set
    End Property

    Public Property PS_InPaperHeight() As Int32
        Get
            Return m_iInPaperHeight
        End Get
        Set(ByVal value As Int32)
            m_iInPaperHeight = value
        End Set
    End Property

    Public Property PS_OutPaperWidth() As Int32
        Get
            Return m_iOutPaperWidth
        End Get
        Set(ByVal value As Int32)
            m_iOutPaperWidth = value
        End Set
    End Property

    Public Property PS_OutPaperHeight() As Int32
        Get
            Return m_iOutPaperHeight
        End Get
        Set(ByVal value As Int32)
            m_iOutPaperHeight = value
        End Set
    End Property

    Public Property PS_Nup() As LAYOUTMODE
        Get
            Return m_lmNup
        End Get
        Set(ByVal value As LAYOUTMODE)
            m_lmNup = value
        End Set
    End Property

    ''' <summary>
    ''' Converts between the LAYOUTMODE value and the number of pages per sheet; for example,
    ''' LAYOUT_4 reads as 4. Any other enum value falls off the Select, so the getter returns 0. The
    ''' setter ignores unsupported counts such as 3 and keeps the current mode.
    ''' </summary>
    Public Property PS_NupCount() As Integer
        Get
            Select Case m_lmNup
                Case LAYOUTMODE.LAYOUT_OFF
                    Return 1
                Case LAYOUTMODE.LAYOUT_2
                    Return 2
                Case LAYOUTMODE.LAYOUT_4
                    Return 4
                Case LAYOUTMODE.LAYOUT_6
                    Return 6
                Case LAYOUTMODE.LAYOUT_8
                    Return 8
                Case LAYOUTMODE.LAYOUT_9
                    Return 9
                Case LAYOUTMODE.LAYOUT_16
                    Return 16
            End Select
        End Get
        Set(ByVal value As Integer)
            Select Case value
                Case 1
                    m_lmNup = LAYOUTMODE.LAYOUT_OFF
                Case 2
                    m_lmNup = LAYOUTMODE.LAYOUT_2
                Case 4
                    m_lmNup = LAYOUTMODE.LAYOUT_4
                Case 6
                    m_lmNup = LAYOUTMODE.LAYOUT_6
                Case 8
                    m_lmNup = LAYOUTMODE.LAYOUT_8
                Case 9
                    m_lmNup = LAYOUTMODE.LAYOUT_9
                Case 16
                    m_lmNup = LAYOUTMODE.LAYOUT_16
            End Select
        End Set
    End Property

    Public Property PS_NupOrder() As NUPORDER
        Get
            Return m_nupOrder
        End Get
        Set(ByVal value As NUPORDER)
            m_nupOrder = value
        End Set
    End Property

    Public Property PS_Preview() As Boolean
        Get
            Return m_bIsPreview
        End Get
        Set(ByVal value As Boolean)
            m_bIsPreview = value
        End Set
    End Property

    Public Property PS_SkipBlankArea() As Boolean
        Get
            Return m_bIsSkipBlankArea
        End Get
        Set(ByVal value As Boolean)
            m_bIsSkipBlankArea = value
        End Set
    End Property

    Public Property PS_DraftPrint() As Boolean
        Get
            Return m_bDraftPrint
        End Get
        Set(ByVal value As Boolean)
            m_bDraftPrint = value
        End Set
    End Property

    Public Property PS_Saturation() As Boolean
        Get
            Return m_bSaturation
        End Get
        Set(ByVal value As Boolean)
            m_bSaturation = value
        End Set
    End Property

    ''' <summary>
    ''' Turns a failed lookup into an empty string instead of an exception, so callers must test for
    ''' "".
    ''' </summary>
    Public Function FriendlyNameToDriverName(ByVal friendlyName As String) As String
        Dim strDriverName As String = ""
        If Not SDKObj.FriendlyNameToDriverName(friendlyName, strDriverName) Then
            Return ""
        End If
        Return strDriverName
    End Function

#End Region

#Region "UDP領域管理(Outlook非対応)"

    '++++++++++++++++++++++++++++++++++++++++++++++++++
    '
    ' Sub   : UserPaparSpaceAllocate (UDP領域確保)
    '
    ' Remark: プロセスとUDPが１対１＝プロセス毎
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++
    '

    Public Sub UserPaparSpaceAllocate()
        '"iPFPlugInDstPaper" ... COM実行前（印刷前）一杯に設定
        '"iPFPlugInSrcPaper" ... 必要な時のみ対象に記入
        Dim UDPNames() As String = _
            {Constants.UDP.DstPaperSizeName4Word, _
            Constants.UDP.SrcPaperSizeName4Excel, Constants.UDP.DstPaperSizeName4Excel, _
            Constants.UDP.SrcPaperSizeName4PowerPoint, Constants.UDP.DstPaperSizeName4PowerPoint, _
            Constants.UDP.DmyPaperSizeName4All}
        Dim allocateResult As UPSA_RESULT

        ' The count argument 6 must match the length of UDPNames. UPSA_ERROR becomes
        ' ExceptionCriticalError and UPSA_NG_RECONNECT becomes ExceptionAlreadyError, and any
        ' other result returns normally.
        allocateResult = SDKObj.UserPaparSpaceAllocate(UDPNames, 6, Constants.Reg.TEMPUSERSIZE_PATH)

        ' 致命的なエラー
        If UPSA_RESULT.UPSA_ERROR = allocateResult Then
            Throw New ExceptionCriticalError
        End If

        ' アプリケーションを起動しようとしている時に、UDPレジストリが
        ' 残っている時の警告画面表示は、シーケンス上のプリンタディバ
        ' イスの接続前に表示。
        If UPSA_RESULT.UPSA_NG_RECONNECT = allocateResult Then
            Throw New ExceptionAlreadyError
        End If

    End Sub

    ''' <summary>
    ''' Frees the names on the printer the controller is currently bound to, then repeats for each
    ''' printer listed in the registry. Results are combined with And, so one False ends in the
    ''' "incomplete" message box. An exception from any free call stops the loop and is rethrown as
    ''' ExceptionCriticalError.
    ''' </summary>
    Public Sub UserPaparSpaceFree()
        Dim result As Boolean = True
        ' リリース
        Dim UDPNames() As String = _
                    {Constants.UDP.DstPaperSizeName4Word, _
                    Constants.UDP.SrcPaperSizeName4Excel, Constants.UDP.DstPaperSizeName4Excel, _
                    Constants.UDP.SrcPaperSizeName4PowerPoint, Constants.UDP.DstPaperSizeName4PowerPoint, _
                    Constants.UDP.DmyPaperSizeName4All}
        Try
            result = SDKObj.UserPaparSpaceFree(UDPNames, 6, Constants.Reg.TEMPUSERSIZE_PATH)
        Catch ex As Exception
            Throw New ExceptionCriticalError(ex)
        End Try

        ' レジストリから全キーを取得する
        Dim regKey As Microsoft.Win32.RegistryKey
        ' Opened read-only. When the path does not exist, this gives Nothing and the per-printer
        ' loop is skipped.
        regKey = My.Computer.Registry.CurrentUser.OpenSubKey(Constants.Reg.TEMPUSERSIZE_PATH)
        If regKey IsNot Nothing Then
            Try
                ' Each subkey under this path names a printer driver. After the call above frees the
                ' current printer, control is moved to each listed printer in turn and freed
                ' again, and it is not moved back afterwards.
                For Each driverName As String In regKey.GetSubKeyNames
                    Dim friendlyName As String = ""
                    ' The return values of the lookup and of SetControlTo are not checked. If the
                    ' lookup writes nothing, the printer name passed on is the empty string.
                    SDKObj.DriverNameToFirstFindFriendlyName(driverName, friendlyName)
                    ' Registry key names cannot contain a backslash, so a "!" in the stored name
                    ' is turned back into "\" to form the printer name.
                    SDKObj.SetControlTo(friendlyName.Replace("!", "\"))
                    Try
                        result = result And SDKObj.UserPaparSpaceFree(UDPNames, 6, Constants.Reg.TEMPUSERSIZE_PATH)
                    Catch ex As Exception
                        Throw New ExceptionCriticalError(ex)
                    End Try
                Next
            Finally
                regKey.Close()
            End Try
        End If

        If result = False Then
            Call New ExceptionUDPRecoverIncomplete().ShowErrMsgBox()
        End If

    End Sub

    ''' <summary>
    ''' Registers the same size twice, once under the given name and once under m_comObj's dummy
    ''' name, and stops at the first failure. A zero size skips both calls and falls off the end, so
    ''' the function returns False.
    ''' </summary>
    Public Function AddPaperSize(ByVal name As String, ByRef paperSize As System.Drawing.Size) As Boolean
        If Not (New System.Drawing.Size() = paperSize) Then
            ' 幅が負（0未満）だと、エラーで落ちる！！
            If Not SDKObj.AddCustomPaper(name, paperSize.Width, paperSize.Height, False) Then
                Return False
            End If
            If Not SDKObj.AddCustomPaper(m_comObj.DmyPaperSizeName, paperSize.Width, paperSize.Height, False) Then
                Return False
            End If
            Return True
        End If
    End Function


#End Region

#Region "PrinterDriver更新"

    ''' <summary>
    ''' Sends the shared options in a fixed order and stops at the first refusal. Any options
    ''' already sent stay set in the controller but are not committed, because CommitSettings is
    ''' left to the caller. Draft and saturation are sent only when True, so False sends nothing for
    ''' them.
    ''' </summary>
    Public Function SetDriverCommon() As Boolean
        ' レイアウト設定
        If Not SDKObj.SetHostSpoolMode(HOSTSPOOLMODE_SETTINGS.HOST_SPOOL_ON) Then
            Return False
        End If
        If Not SDKObj.SetPriorityFullbleed() Then
            Return False
        End If

        ' 空白領域スキップ（Excelのみ）
        If m_comObj.AppliType = APPLI_TYPE.APPLI_EXCEL Then
            If Not SDKObj.SetSkipBlankArea(PS_SkipBlankArea) Then
                Return False
            End If
        End If

        If Not SDKObj.SetMediaTypeEx(PS_MediaTypeName) Then
            Return False
        End If

        ' ドラフトプリントの設定
        If PS_DraftPrint = True Then
            If Not SDKObj.SetDraftPrint(True) Then
                Return False
            End If
        End If

        ' 彩度優先の設定
        If PS_Saturation = True Then
            If Not SDKObj.SetMatchingMethod(MATCHING_METHOD.MET_SATURATION, _
                                            MATCHING_METHOD.MET_SATURATION, _
                                            MATCHING_METHOD.MET_SATURATION) Then
                Return False
            End If
        End If

        ' "Nup" is from Office Object's point of view
        Dim availableOrders As AVAILABLENUPORDER = Nothing
        ' The layout and its order are sent only for multi-page layouts. A count of 0 from an
        ' unknown mode is not 1, so it still goes through SetLayout.
        If 1 <> PS_NupCount Then
            If Not SDKObj.SetLayout(PS_Nup, availableOrders) Then
                Return False
            End If
            If Not SDKObj.SetLayoutOrder(PS_NupOrder) Then
                Return False
            End If
        End If

        ' 90度回転
        If Not SDKObj.SetRotate90Degrees(PS_Rotate90) Then
            Return False
        End If

        ' 180度回転
        If Not SDKObj.SetRotate180Degrees(PS_Rotate180) Then
            Return False
        End If

        ' コピー部数
        If Not SDKObj.SetCopies(PS_Copies) Then
            Return False
        End If

        ' プレビューサムネイルを表示
        If Not SDKObj.SetEditPreview(PS_Preview) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Takes the first branch only when both output dimensions are non-zero; for example, width
    ''' 2100 with height 0 takes the roll-fit branch. Any exception in either branch, in
    ''' SetDriverCommon or in the commit is caught and turned into False.
    ''' </summary>
    Public Function SetDriverBase(ByVal isNoEdge As Boolean) As Boolean
        Try

            If Not (PS_OutPaperWidth = 0) And Not (PS_OutPaperHeight = 0) Then
                ' ペーパーサイズをシステムに追加して選択
                m_comObj.AddPaperSizes(New Drawing.Size(Me.PS_InPaperWidth, Me.PS_InPaperHeight), New Drawing.Size(Me.PS_OutPaperWidth, Me.PS_OutPaperHeight))

                ' ロール幅（連続紙幅）
                If Not SDKObj.SetRollWidth(PS_RollWidthMm10) Then
                    Return False
                End If

                ' センター印刷にする
                If Not SDKObj.SetPrintCentered(True) Then
                    Return False
                End If

                If m_comObj.AppliType = APPLI_TYPE.APPLI_POWERPOINT Then
                    ' NOTE: Excel/Wordの場合、この設定をしてしまうと、Nupと用紙サイズの関係の
                    ' 適切な設定ができないため、逆にエラーとなってしまう。
                    ' 元の用紙を設定する
                    If Not SDKObj.SetInputPaper(m_comObj.SrcPaperSizeName) Then
                        Return False
                    End If
                End If

                If Not SDKObj.SetFitScaleToOutputPaper(m_comObj.DstPaperSizeName) Then
                    Return False
                End If

            Else
                ' ロール幅（連続紙幅）
                If Not SDKObj.SetRollWidth(PS_RollWidthMm10) Then
                    Return False
                End If

                ' ソースペーパーサイズ検査（Excelは専用処理）
                If Not m_comObj.IsExcelDirectPrint() Then
                    If Not SDKObj.GetPaperSizeID(m_comObj.SrcPaperSizeName, SrcPaperSizeID) Then
                        ' On failure, the ID the controller wrote back through the ByRef property
                        ' is passed to AdjustPaperID, and its result is used instead.
                        SrcPaperSizeID = m_comObj.AdjustPaperID(SrcPaperSizeID)
                    End If
                End If

                ' フィットスケールを出力紙サイズに
                '（日本語部分はSDK側で日本語対応済みのストリング指定のこと）
                If isNoEdge Then
                    If Not SDKObj.SetRollFitToOutputPaperBorderless(SrcPaperSizeID) Then
                        Return False
                    End If
                Else
                    ' An ID of 0 means no matching paper was found, so Nothing is passed in its
                    ' place.
                    If SrcPaperSizeID = 0 Then
                        If Not SDKObj.SetRollFitToOutputPaper(Nothing) Then
                            Return False
                        End If
                    Else
                        If Not SDKObj.SetRollFitToOutputPaper(SrcPaperSizeID) Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' 共通設定
            If Not SetDriverCommon() Then
                Return False
            End If

            ' 設定をコミット
            If Not SDKObj.CommitSettings() Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like SetDriverBase with three differences: the destination size is registered through
    ''' AddPaperSize, whose result is ignored, the PowerPoint input-paper step is left out, and the
    ''' source paper ID is always looked up. Any exception is turned into False.
    ''' </summary>
    Public Function SetDriverWD(ByVal isNoEdge As Boolean) As Boolean
        Try
            If Not (Me.PS_OutPaperWidth = 0) And Not (Me.PS_OutPaperHeight = 0) Then

                AddPaperSize(m_comObj.DstPaperSizeName, New System.Drawing.Size(Me.PS_OutPaperWidth, Me.PS_OutPaperHeight))

                ' ロール幅（連続紙幅）
                If Not SDKObj.SetRollWidth(PS_RollWidthMm10) Then
                    Return False
                End If

                ' センター印刷にする
                If Not SDKObj.SetPrintCentered(True) Then
                    Return False
                End If

                If Not SDKObj.SetFitScaleToOutputPaper(m_comObj.DstPaperSizeName) Then
                    Return False
                End If

            Else
                ' ロール幅（連続紙幅）
                If Not SDKObj.SetRollWidth(PS_RollWidthMm10) Then
                    Return False
                End If

                ' ソースペーパーサイズ検査
                If Not SDKObj.GetPaperSizeID(m_comObj.SrcPaperSizeName, SrcPaperSizeID) Then
                    SrcPaperSizeID = m_comObj.AdjustPaperID(SrcPaperSizeID)
                End If

                ' フィットスケールを出力紙サイズに
                '（日本語部分はSDK側で日本語対応済みのストリング指定のこと）
                If isNoEdge Then
                    If Not SDKObj.SetRollFitToOutputPaperBorderless(SrcPaperSizeID) Then
                        Return False
                    End If
                Else
                    If SrcPaperSizeID = 0 Then
                        If Not SDKObj.SetRollFitToOutputPaper(Nothing) Then
                            Return False
                        End If
                    Else
                        If Not SDKObj.SetRollFitToOutputPaper(SrcPaperSizeID) Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' 共通設定
            If Not SetDriverCommon() Then
                Return False
            End If

            ' 設定をコミット
            If Not SDKObj.CommitSettings() Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Start, Reset, Commit等"

    ''' <summary>
    ''' A printer the controller cannot bind to raises ExceptionSpecifiedPrinterNotFound, and a
    ''' FileNotFoundException from the bind becomes ExceptionSoftwareBroken. Both lists are rebuilt
    ''' for the ordinary margin mode, and their results are ignored. The function only ever returns
    ''' True, and every failure is an exception.
    ''' </summary>
    Public Function StartPrintSetting(ByVal targetPrinter As String) As Boolean

        Dim marginSize As SDKSIZE
        Dim maxSize As SDKSIZE
        Dim minSize As SDKSIZE
        Try
            If Not SDKObj.SetControlTo(targetPrinter) Then
                Throw New ExceptionSpecifiedPrinterNotFound()
            End If
        Catch ex As System.IO.FileNotFoundException
            Throw New ExceptionSoftwareBroken()
        End Try

        RefreshRollWidthItemList()
        RefreshMediaTypeList()

        ' A failure to read the size limits is treated as fatal and is not reported as False.
        If Not SDKObj.GetUDPSizeLimit(minSize, maxSize, marginSize) Then
            Throw New ExceptionCriticalError
        End If

        Me.DrvUDPMinSize = New System.Drawing.Size(CInt(minSize.width), CInt(minSize.height))
        Me.DrvUDPMaxSize = New System.Drawing.Size(CInt(maxSize.width), CInt(maxSize.height))
        Me.DrvMarginSize = New System.Drawing.Size(CInt(marginSize.width), CInt(marginSize.height))

        Return True
    End Function


    ''' <summary>
    ''' Passes straight through to the controller, so the setter methods that already commit do not
    ''' need this call as well.
    ''' </summary>
    Public Function CommitSettings() As Boolean
        Return SDKObj.CommitSettings()
    End Function

    ''' <summary>
    ''' Passes straight through to the controller and returns its result unchanged.
    ''' </summary>
    Public Function ResetSettings() As Boolean
        Return SDKObj.ResetSettings()
    End Function

    ' Clean the object
    Sub Dispose() Implements System.IDisposable.Dispose
        ' Releases the runtime wrapper only when the controller really is a COM object. Setting
        ' the property to Nothing makes a second Dispose do nothing.
        If SDKObj IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(SDKObj) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(SDKObj)
        SDKObj = Nothing
    End Sub

#End Region

End Class

''' <summary>
''' Holds one roll width and its display name. ToString returns the name, so a list control bound to
''' these items shows names.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class RollWidthItem
    Public uiRollWidth As UInt32
    Public strRollWidthName As String

    Overloads Overrides Function ToString() As String
        Return strRollWidthName
    End Function
End Class
''' <summary>
''' A list of roll widths that also carries the margin mode it was built for. The constructor sets
''' that flag, and RefreshRollWidthItemList updates it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class RollWidthItemList
    Inherits List(Of RollWidthItem)

    Public IsFullBleedList As Boolean

    Sub New(ByVal isFullBleedList As Boolean)
        Me.IsFullBleedList = isFullBleedList
    End Sub

End Class

''' <summary>
''' Holds one media ID and its display name. ToString returns the name for display in a list
''' control.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class MediaTypeItem
    Public uiMediaID As UInt32
    Public strMediaName As String

    Overloads Overrides Function ToString() As String
        Return strMediaName
    End Function
End Class
''' <summary>
''' A list of media types that also carries the margin mode it was built for, and
''' RefreshMediaTypeList overwrites that flag on every refresh.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class MediaTypeItemList
    Inherits List(Of MediaTypeItem)

    Public IsFullBleedList As Boolean

    Sub New(ByVal isFullBleedList As Boolean)
        Me.IsFullBleedList = isFullBleedList
    End Sub

End Class
