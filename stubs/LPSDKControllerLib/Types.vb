' Stands in for the types of the printer driver's SDK controller library (LPSDKControllerLib):
' the interface, enums and structures the add-in uses, with only the members it uses.
' Sizes, widths and margins are in tenths of a millimetre throughout.
Namespace LPSDKControllerLib

    ' The add-in stores LAYOUTMODE and NUPORDER values in its presets, so the values stay fixed.
    Public Enum LAYOUTMODE
        LAYOUT_OFF = 0
        LAYOUT_2 = 1
        LAYOUT_4 = 2
        LAYOUT_6 = 3
        LAYOUT_8 = 4
        LAYOUT_9 = 5
        LAYOUT_16 = 6
    End Enum

    ' 0 is the order of a layout without a choice (off, 2 pages); 4 and 6 are the two orders the
    ' add-in's layout list offers.
    Public Enum NUPORDER
        _NUPORDER_None = 0
        _NUPORDER_UpToDown_LeftToRight = 4
        _NUPORDER_LeftToRight_UpToDown = 6
    End Enum

    ' The orders SetLayout reports as possible for a layout.
    <Flags()> Public Enum AVAILABLENUPORDER
        AVAILABLE_UpToDown_LeftToRight = 1
        AVAILABLE_LeftToRight_UpToDown = 2
    End Enum

    ' 0 stands for "not set" in the driver settings of the one-member enums below.
    Public Enum HOSTSPOOLMODE_SETTINGS
        HOST_SPOOL_ON = 1
    End Enum

    Public Enum MATCHING_METHOD
        MET_SATURATION = 1
    End Enum

    <Flags()> Public Enum MEDIATYPEEX_SUPPORTED_PAPERSOURCE_FLAG As UInteger
        MEDIATYPEEX_SUPPORTEDPS_ROLL = 1
    End Enum

    <Flags()> Public Enum MEDIATYPEEX_ATTRIBUTE_FLAG As UInteger
        MEDIATYPEEX_ATTRIBUTE_FULLBLEED = 1
    End Enum

    Public Enum UPSA_RESULT
        UPSA_OK = 0
        UPSA_ERROR = 1
        ' Another process (still running or ended without freeing) holds the paper space.
        UPSA_NG_RECONNECT = 2
    End Enum

    Public Structure MEDIATYPEEXINFO_COM
        Public dwMediaID As UInteger
        Public strName As String
        Public flagSupportedPaperSource As UInteger
        Public flagAttribute As UInteger
    End Structure

    Public Structure PAPERSIZEINFO_COM
        Public width As UInteger
        Public height As UInteger
    End Structure

    Public Structure SDKSIZE
        Public width As UInteger
        Public height As UInteger
    End Structure

    ' noMargin arguments are Integers: 0 for with margins, anything else for borderless.
    Public Interface IController
        Function SetControlTo(ByVal friendlyName As String) As Boolean
        Function IsSupportedPrinter(ByVal friendlyName As String) As Boolean
        Function IsRollPaperEnabled(ByVal friendlyName As String) As Boolean
        Function FriendlyNameToDriverName(ByVal friendlyName As String, ByRef driverName As String) As Boolean
        Function DriverNameToFirstFindFriendlyName(ByVal driverName As String, ByRef friendlyName As String) As Boolean

        Function GetRollWidthCount(ByRef count As UInteger, ByVal noMargin As Integer) As Boolean
        Function EnumRollWidth(ByVal widths As UInteger(), ByVal count As UInteger, ByVal noMargin As Integer) As Boolean
        Function EnumRollWidthName(ByVal names As String(), ByVal count As UInteger, ByVal noMargin As Integer) As Boolean
        Function GetRollWidth(ByRef widthMm10 As UInteger) As Boolean
        Function GetMediaTypeExCount(ByRef count As UInteger) As Boolean
        Function GetMediaTypeDetailInfoIdx(ByVal index As UInteger, ByRef info As MEDIATYPEEXINFO_COM) As Boolean
        Function GetMediaTypeDetailInfoCur(ByRef info As MEDIATYPEEXINFO_COM) As Boolean
        Function IsDraftPrintSupported(ByVal mediaID As UInteger) As Boolean
        Function GetUDPSizeLimit(ByRef minSize As SDKSIZE, ByRef maxSize As SDKSIZE, ByRef marginSize As SDKSIZE) As Boolean
        Function GetdmPrintQuality(ByRef quality As UInteger) As Boolean
        Function IsPriorityPcomPrev(ByRef isPriority As Boolean) As Boolean
        Function IsUserDefaultRollPaper() As Boolean

        Function GetPaperSizeID(ByVal paperName As String, ByRef paperID As UInteger) As Boolean
        Function GetPaperSizeInfoFromID(ByVal paperID As UInteger, ByRef info As PAPERSIZEINFO_COM) As Boolean
        Function AddCustomPaper(ByVal paperName As String, ByVal width As Integer, ByVal height As Integer, ByVal isInch As Boolean) As Boolean
        Function DeleteCustomPaper(ByVal paperName As String) As Boolean
        Function UserPaparSpaceAllocate(ByVal paperNames As String(), ByVal count As Integer, ByVal regPath As String) As UPSA_RESULT
        Function UserPaparSpaceFree(ByVal paperNames As String(), ByVal count As Integer, ByVal regPath As String) As Boolean
        Function CalcRollFitSize(ByRef width As Integer, ByRef height As Integer, ByVal rollWidthMm10 As UInteger, ByVal noMargin As Boolean, ByVal rollOver As Boolean, ByRef isTooLong As Boolean) As Boolean

        Function SetHostSpoolMode(ByVal mode As HOSTSPOOLMODE_SETTINGS) As Boolean
        Function SetPriorityFullbleed() As Boolean
        Function SetSkipBlankArea(ByVal skip As Boolean) As Boolean
        Function SetMediaTypeEx(ByVal mediaName As String) As Boolean
        Function SetDraftPrint(ByVal draft As Boolean) As Boolean
        Function SetMatchingMethod(ByVal photo As MATCHING_METHOD, ByVal graphics As MATCHING_METHOD, ByVal text As MATCHING_METHOD) As Boolean
        Function SetLayout(ByVal mode As LAYOUTMODE, ByRef availableOrders As AVAILABLENUPORDER) As Boolean
        Function SetLayoutOrder(ByVal order As NUPORDER) As Boolean
        Function SetRotate90Degrees(ByVal rotate As Boolean) As Boolean
        Function SetRotate180Degrees(ByVal rotate As Boolean) As Boolean
        Function SetCopies(ByVal copies As Short) As Boolean
        Function SetEditPreview(ByVal preview As Boolean) As Boolean
        Function SetRollWidth(ByVal widthMm10 As UInteger) As Boolean
        Function SetPrintCentered(ByVal centered As Boolean) As Boolean
        Function SetInputPaper(ByVal paperName As String) As Boolean
        Function SetFitScaleToOutputPaper(ByVal paperName As String) As Boolean
        Function SetRollFitToOutputPaper(ByVal srcPaperID As UInteger) As Boolean
        Function SetRollFitToOutputPaperBorderless(ByVal srcPaperID As UInteger) As Boolean
        Function CommitSettings() As Boolean
        Function ResetSettings() As Boolean
    End Interface

End Namespace
