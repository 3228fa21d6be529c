' Keeps the plugin UI's page settings (rotation, N-up, draft, saturation, blank-area skipping,
' binding, binder width, banner length and a registry set ID) in four UISettingDataSet snapshots
' and converts them to and from an SDKPrintSettings object. Property setters edit only the
' Transaction snapshot and raise PropertyChanged or RotationSettingChanged. Commit, RollBack,
' Push, Pop and Reset move whole snapshots with UISettingDataSet.CopyTo. SetUISettingFrom decodes
' the SDK's two rotation flags using the orientation held by CommonBase.Instance, and
' SetPrintSettingFromTransaction encodes them again using IsWideSpan, which also compares paper
' width and height. Several getters return derived values rather than stored ones, and those
' derived values are what the SDK receives.
Imports System.Runtime.InteropServices

''' <summary>
''' COM visibility is switched off for this class. IsNUP and BindingIsForceDisabled are held on the
''' class itself rather than in a snapshot, so no snapshot copy ever changes them.
''' </summary>
<ComVisible(False)> Friend Class PlugInUISettings

    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Raised by the RotationSetting setter only when the stored rotation really changes; rotation
    ''' changes never go through PropertyChanged.
    ''' </summary>
    Public Event RotationSettingChanged()

#Region "PlugInUISettings class Properties"
    ''' <summary>
    ''' The SDK settings object passed to the constructor; SetPrintSettingFromTransaction writes
    ''' into it and IsWideSpan reads its paper width and height.
    ''' </summary>
    Private Property SDKSettings() As SDKPrintSettings
        Get
            Return m_sdkPrintSettings
        End Get
        Set(ByVal value As SDKPrintSettings)
            m_sdkPrintSettings = value
        End Set
    End Property
    Private m_sdkPrintSettings As SDKPrintSettings
    ''' <summary>
    ''' Only stores the reference; until SetUISettingFrom runs, the UI values are the
    ''' UISettingDataSet defaults.
    ''' </summary>
    Public Sub New(ByVal sdkPrintSettings As SDKPrintSettings)
        SDKSettings = sdkPrintSettings
    End Sub
#End Region


#Region "UISettingDataSet Properties"
    '-----------------------------------------------------------------------
    'UISettingDataSet.ROTATION (for ACC, enum 'mux' to PS respectively)
    ' UP = default (same with 'portrait media and portrait doc', 'landscape media
    ' and landscape doc') -> set the ps.r90=false and ps.r180=false.
    '
    '      ____                   ____
    '  _|rot_up-|_              -|rot_up-|-
    ' |          |             |          |
    ' |          |             |          |
    ' |          |             |          |
    ' |          |             |          |
    ' |__________|             |__________|
    '
    ' RIGHT = same with 'portrait media and landscape doc', 'landscape media and
    ' portrait doc' -> set the ps.r90=true and ps.r180=true.
    '
    '       ____                  __________
    '   _|rot_up-|_            _|            |
    '  | rot_right|            | rot_right-|
    '  | rot_down |            | |________|
    '  | rot_left |            |            |
    '   ---------              -------------
    '
    ' DOWN = same with 'portrait media and portrait doc', 'landscape media
    ' and landscape doc' -> set the ps.r90=false and ps.r180=true.
    '
    '       ____                  ----------
    '   _|rot_up-|_            _|rot_down  |
    '  | rot_right|            | rot_right-|
    '  | rot_down |            |  rot_left |
    '  | rot_left |            |___________|
    '   ---------
    '
    '  LEFT = same with ' portrait media and landscape  doc', 'landscape media
    ' and portrait doc' -> set the PS.r90=true and ps.r180=false.
    '
    '       ____                  __________
    '   _|rot_up-|_              |rot_left  |_
    '  | rot_right|             -|rot_right-| |_
    '  | rot_down |              |          |
    '  | rot_left |               ----------
    '   ---------
    '-----------------------------------------------------------------------
    Public Property Transaction() As UISettingDataSet
        Get
            ' Working snapshot: the settings properties of this class read and write this object,
            ' so edits stay here until Commit.
            Return m_transaction
        End Get
        Private Set(ByVal value As UISettingDataSet)
            m_transaction = value
        End Set
    End Property
    ''' <summary>
    ''' Created with the UISettingDataSet defaults, so rotation starts as _NA and the N-up count as
    ''' 2.
    ''' </summary>
    Private m_transaction As New UISettingDataSet

    Public Property Committed() As UISettingDataSet
        Get
            ' Last accepted state; RollBack restores Transaction from it and Commit overwrites it.
            Return m_committed
        End Get
        Private Set(ByVal value As UISettingDataSet)
            m_committed = value
        End Set
    End Property
    Private m_committed As New UISettingDataSet
    Private ReadOnly Property Initialized() As UISettingDataSet
        Get
            ' Private and never written by this class, so it always holds the UISettingDataSet
            ' defaults; Reset copies from it.
            Return m_initialized
        End Get
    End Property
    Private m_initialized As New UISettingDataSet

    Public Property Pushed() As UISettingDataSet
        Get
            ' A single save slot: a second Push overwrites the first rather than stacking.
            Return m_pushed
        End Get
        Private Set(ByVal value As UISettingDataSet)
            m_pushed = value
        End Set
    End Property
    Private m_pushed As New UISettingDataSet
#End Region

#Region "Public Events"
    ''' <summary>
    ''' Copies field by field into the existing Transaction object, so references to Transaction
    ''' stay valid; the copy raises neither PropertyChanged nor RotationSettingChanged.
    ''' </summary>
    Public Sub RollBack()
        Committed.CopyTo(Transaction)
    End Sub
    ''' <summary>
    ''' In normal mode, Transaction is copied into Committed, and then CommonBase writes the roll
    ''' width and media type to the registry. In preset mode, only RegSetID is kept: it goes into
    ''' Committed, then RollBack drops every other edit, and the registry calls are skipped.
    ''' </summary>
    Public Sub Commit(Optional ByVal isPresetPrintMode As Boolean = False)
        Try
            If isPresetPrintMode = True Then
                ' This must run before RollBack; otherwise the rollback would also overwrite the
                ' new set ID with the old committed one.
                Committed.RegSetID = Transaction.RegSetID
                Call RollBack()

                Exit Sub
            End If

            Transaction.CopyTo(Committed)

            CommonBase.Instance.SetRollWidthToReg()
            CommonBase.Instance.SetMediaTypeToReg()


        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Saves the working values into Pushed without touching Committed; Pop restores them later.
    ''' </summary>
    Public Sub Push()
        Transaction.CopyTo(Pushed)
    End Sub
    ''' <summary>
    ''' In preset mode, the current RegSetID is first written into Pushed itself. The restore then
    ''' reverts everything except the set ID chosen since Push.
    ''' </summary>
    Public Sub Pop(Optional ByVal isPresetPrintMode As Boolean = False)
        If isPresetPrintMode = True Then
            Pushed.RegSetID = Transaction.RegSetID
        End If

        Pushed.CopyTo(Transaction)
    End Sub
    ''' <summary>
    ''' Both Transaction and Committed return to the defaults, so a later RollBack cannot bring
    ''' earlier values back; Pushed is left alone. With rotation now _NA,
    ''' SetPrintSettingFromTransaction leaves both SDK rotation flags as they were.
    ''' </summary>
    Public Sub Reset()
        Initialized.CopyTo(Transaction)
        Initialized.CopyTo(Committed)
    End Sub
    ''' <summary>
    ''' Encodes the working rotation into the SDK's two flags, then copies N-up, draft, saturation
    ''' and blank-area values. All values are read through this class's getters, not straight from
    ''' Transaction.
    ''' </summary>
    Public Sub SetPrintSettingFromTransaction()
        ' VB evaluates this left to right as (NUP <= 1) = False, that is NUP > 1. Because NUP
        ' reads as 1 unless IsNUP is set, this branch needs N-up on and a count above 1. In that
        ' case both rotation flags are cleared.
        If NUP <= 1 = False Then
            SDKSettings.PS_Rotate90 = False
            SDKSettings.PS_Rotate180 = False
        Else
            ' Excel rapid-analysis printing without direct print uses a reduced table. UP and
            ' RIGHT clear both flags, and DOWN and LEFT set only PS_Rotate180. The result is the
            ' same whether or not IsWideSpan holds.
            If (CommonBase.Instance.IsXLRapidAnalysis) And (CommonBase.Instance.IsExcelDirectPrint = False) Then
                Select Case RotationSetting
                    Case UISettingDataSet.ROTATION._UP
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = False
                            Exit Select
                        End If
                        SDKSettings.PS_Rotate90 = False
                        SDKSettings.PS_Rotate180 = False
                        Exit Select
                    Case UISettingDataSet.ROTATION._RIGHT
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = False
                            Exit Select
                        End If
                        SDKSettings.PS_Rotate90 = False
                        SDKSettings.PS_Rotate180 = False
                        Exit Select
                    Case UISettingDataSet.ROTATION._DOWN
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = True
                            Exit Select
                        End If
                        SDKSettings.PS_Rotate90 = False
                        SDKSettings.PS_Rotate180 = True
                        Exit Select
                    Case UISettingDataSet.ROTATION._LEFT
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = True
                        Else
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = True
                        End If
                        Exit Select
                End Select
            Else
                ' The non-wide pairs match the header comment. On a wide span, each rotation is
                ' sent with the pair that the previous rotation in the order UP, RIGHT, DOWN, LEFT
                ' gets on a non-wide page. For example, wide UP gives r90=True, r180=False, which
                ' is non-wide LEFT, and wide RIGHT gives both False, which is non-wide UP.
                Select Case RotationSetting
                    Case UISettingDataSet.ROTATION._UP
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = True
                            SDKSettings.PS_Rotate180 = False
                        Else
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = False
                        End If
                        Exit Select
                    Case UISettingDataSet.ROTATION._RIGHT
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = False
                        Else
                            SDKSettings.PS_Rotate90 = True
                            SDKSettings.PS_Rotate180 = True
                        End If
                        Exit Select
                    Case UISettingDataSet.ROTATION._DOWN
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = True
                            SDKSettings.PS_Rotate180 = True
                        Else
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = True
                        End If
                        Exit Select
                    Case UISettingDataSet.ROTATION._LEFT
                        If IsWideSpan = True Then
                            SDKSettings.PS_Rotate90 = False
                            SDKSettings.PS_Rotate180 = True
                        Else
                            SDKSettings.PS_Rotate90 = True
                            SDKSettings.PS_Rotate180 = False
                        End If
                        Exit Select
                End Select
            End If
        End If

        ' NUP is the derived getter value, so 1 is sent while IsNUP is False, even if Transaction
        ' still holds a larger count.
        SDKSettings.PS_NupCount = NUP
        SDKSettings.PS_NupOrder = NupOrder
        SDKSettings.PS_DraftPrint = IsDraftPrint
        SDKSettings.PS_Saturation = IsSaturation
        ' Reading IsSkipBlankArea can clear the stored flag when binding is on a top or bottom
        ' edge, and it reports True in the Excel case. The SDK can therefore receive a value other
        ' than the one last set.
        SDKSettings.PS_SkipBlankArea = IsSkipBlankArea
    End Sub

    ''' <summary>
    ''' The reverse of SetPrintSettingFromTransaction. The flag pair alone is ambiguous, so
    ''' orientation chooses the reading: portrait decodes pairs as non-wide, and landscape decodes
    ''' them as wide. For paper no wider than tall, IsWideSpan equals landscape, so an encode
    ''' followed by this decode returns the same rotation.
    ''' </summary>
    Public Sub SetUISettingFrom(ByVal source As SDKPrintSettings)
        If (source.PS_Rotate90 = False) And (source.PS_Rotate180 = False) Then
            If CommonBase.Instance.Orientation = ORIENTATION.PORTRAIT Then
                RotationSetting = UISettingDataSet.ROTATION._UP
            Else
                RotationSetting = UISettingDataSet.ROTATION._RIGHT
            End If
        Else
            ' For example, r90=True and r180=True decode to RIGHT in portrait and to DOWN in
            ' landscape.
            If (source.PS_Rotate90 = True) And (source.PS_Rotate180 = True) Then
                If CommonBase.Instance.Orientation = ORIENTATION.PORTRAIT Then
                    RotationSetting = UISettingDataSet.ROTATION._RIGHT
                Else
                    RotationSetting = UISettingDataSet.ROTATION._DOWN
                End If
            Else
                If (source.PS_Rotate90 = False) And (source.PS_Rotate180 = True) Then
                    If CommonBase.Instance.Orientation = ORIENTATION.PORTRAIT Then
                        RotationSetting = UISettingDataSet.ROTATION._DOWN
                    Else
                        RotationSetting = UISettingDataSet.ROTATION._LEFT
                    End If
                Else
                    ' The only pair left here is r90=True with r180=False.
                    If CommonBase.Instance.Orientation = ORIENTATION.PORTRAIT Then
                        RotationSetting = UISettingDataSet.ROTATION._LEFT
                    Else
                        RotationSetting = UISettingDataSet.ROTATION._UP
                    End If
                End If
            End If
        End If

        ' The count is stored even when it is 1 or less. IsNUP is derived from the same count, so
        ' afterwards the NUP getter returns it only when it is above 1.
        NUP = source.PS_NupCount
        NupOrder = source.PS_NupOrder
        If 1 < source.PS_NupCount Then
            IsNUP = True
        Else
            IsNUP = False
        End If
        ' These setters raise PropertyChanged only when the value differs, except IsSaturation,
        ' which raises it every time.
        IsDraftPrint = source.PS_DraftPrint
        IsSaturation = source.PS_Saturation
        IsSkipBlankArea = source.PS_SkipBlankArea

    End Sub

    ''' <summary>
    ''' All notifying setters go through this method. It is Friend, so other code in the same
    ''' assembly can also raise PropertyChanged by name.
    ''' </summary>
    Friend Sub RaisePropertyChangedEvent(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

#Region "Rotation"

    ''' <summary>
    ''' Under N-up the getter reports UP whatever is stored, which makes IsRotUP True and the
    ''' preview binding edge equal to BindDirection. The setter still stores into Transaction during
    ''' N-up, so that rotation reappears once IsNUP is cleared.
    ''' </summary>
    Public Property RotationSetting() As UISettingDataSet.ROTATION
        Get
            If IsNUP = True Then
                Return UISettingDataSet.ROTATION._UP
            End If

            Return Transaction.RotationSetting
        End Get
        Set(ByVal value As UISettingDataSet.ROTATION)
            ' Compares against the stored value, not the getter. Under N-up, setting UP therefore
            ' still stores and raises the event when Transaction holds another rotation.
            If Transaction.RotationSetting = value Then
                Exit Property
            End If

            Transaction.RotationSetting = value
            RaiseEvent RotationSettingChanged()
        End Set
    End Property

    Private m_isWideSpan As Boolean
    ''' <summary>
    ''' True when the orientation disagrees with the paper's shape: landscape on paper no wider than
    ''' tall, or portrait on paper wider than tall. For example, width 210 and height 297 give True
    ''' in landscape and False in portrait. Square paper counts as not wider than tall.
    ''' </summary>
    Public ReadOnly Property IsWideSpan() As Boolean
        Get
            If SDKSettings.PS_InPaperWidth <= SDKSettings.PS_InPaperHeight Then
                If (CommonBase.Instance.Orientation = ORIENTATION.LANDSCAPE) Then
                    Return True
                End If
            ElseIf (CommonBase.Instance.Orientation = ORIENTATION.PORTRAIT) Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' False under N-up. Otherwise it is True for UP or DOWN on a wide span and for RIGHT or LEFT
    ''' on a non-wide page. Every other combination, including _NA, gives False.
    ''' </summary>
    Public ReadOnly Property IsRollOver() As Boolean
        Get
            If Me.IsNUP = True Then
                Return False
            End If

            If Me.IsWideSpan = True Then
                Select Case RotationSetting
                    Case UISettingDataSet.ROTATION._UP, UISettingDataSet.ROTATION._DOWN
                        Return True
                    ' No Return here, so these rotations fall through to the final False.
                    Case UISettingDataSet.ROTATION._RIGHT, UISettingDataSet.ROTATION._LEFT
                End Select
            Else
                Select Case RotationSetting
                    Case UISettingDataSet.ROTATION._RIGHT, UISettingDataSet.ROTATION._LEFT
                        Return True
                End Select
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' These four flags read the derived rotation: under N-up only IsRotUP is True, and with _NA
    ''' all four are False.
    ''' </summary>
    Public ReadOnly Property IsRotUP() As Boolean
        Get
            Return (RotationSetting = UISettingDataSet.ROTATION._UP)
        End Get
    End Property
    Public ReadOnly Property IsRotRIGHT() As Boolean
        Get
            Return (RotationSetting = UISettingDataSet.ROTATION._RIGHT)
        End Get
    End Property
    Public ReadOnly Property IsRotDOWN() As Boolean
        Get
            Return (RotationSetting = UISettingDataSet.ROTATION._DOWN)
        End Get
    End Property
    Public ReadOnly Property IsRotLEFT() As Boolean
        Get
            Return (RotationSetting = UISettingDataSet.ROTATION._LEFT)
        End Get
    End Property
#End Region
#Region "NUP"

    Public Property IsNUP() As Boolean
        Get
            ' Not part of any snapshot and raises no PropertyChanged; SetUISettingFrom sets it
            ' from the SDK's N-up count.
            Return m_isNUP
        End Get
        Set(ByVal value As Boolean)
            m_isNUP = value
        End Set
    End Property
    Private m_isNUP As Boolean

    'When NUP.IsEnabled = False (that means Nup is enableded if rotate the
    'other tab such as ScreenResolution), Transaction.NUP is used and occurs
    'the exceptions, so here is for such issue.
    Public Property NUP() As Integer
        Get
            If IsNUP = True Then
                Return Transaction.NUP
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Integer)
            Transaction.NUP = value
        End Set
    End Property
    Public Property NupOrder() As LPSDKControllerLib.NUPORDER
        Get
            ' A plain pass-through to Transaction with no change notification.
            Return Transaction.NUPOrder
        End Get
        Set(ByVal value As LPSDKControllerLib.NUPORDER)
            Transaction.NUPOrder = value
        End Set
    End Property
#End Region

#Region "IsSkipBlankArea"
    ''' <summary>
    ''' This getter writes as well as reads. With binding on and the preview edge at the top or
    ''' bottom, it silently clears the stored flag, which then stays False after binding is turned
    ''' off. In Excel rapid-analysis printing without direct print, it reports True but leaves the
    ''' stored value unchanged.
    ''' </summary>
    Public Property IsSkipBlankArea() As Boolean
        Get
            If Me.IsBinding = True Then
                Select Case Me.BindDirectionOfSettingPreview
                    Case BIND_DIRECTION.TOP, BIND_DIRECTION.BOTTOM
                        Transaction.IsSkipBlankArea = False
                End Select
            End If

            If (CommonBase.Instance.IsXLRapidAnalysis) And (CommonBase.Instance.IsExcelDirectPrint = False) Then
                Return True
            End If

            Return Transaction.IsSkipBlankArea
        End Get
        Set(ByVal value As Boolean)
            ' Compares against the stored value rather than the getter, so the forced True in the
            ' Excel case does not block storing a new value.
            If value = Transaction.IsSkipBlankArea Then
                Exit Property
            End If
            Transaction.IsSkipBlankArea = value
            RaisePropertyChangedEvent("IsSkipBlankArea")
        End Set
    End Property
    ''' <summary>
    ''' False in exactly the two cases in which the IsSkipBlankArea getter overrides the stored
    ''' value.
    ''' </summary>
    Public ReadOnly Property IsSkipBlankAreaEnabled() As Boolean
        Get
            If Me.IsBinding = True Then
                Select Case Me.BindDirectionOfSettingPreview
                    Case BIND_DIRECTION.TOP, BIND_DIRECTION.BOTTOM
                        Return False
                End Select
            End If
            If (CommonBase.Instance.IsXLRapidAnalysis) And (CommonBase.Instance.IsExcelDirectPrint = False) Then
                Return False
            End If
            Return True
        End Get
    End Property
#End Region

#Region "Draft and Saturation and Binding"
    Public Property IsDraftPrint() As Boolean
        Get
            Return Transaction.IsDraftPrint
        End Get
        Set(ByVal value As Boolean)
            If value = Transaction.IsDraftPrint Then
                Exit Property
            End If

            Transaction.IsDraftPrint = value

            RaisePropertyChangedEvent("IsDraftPrint")
        End Set
    End Property
    Public Property IsSaturation() As Boolean
        Get
            ' Unlike the neighbouring setters, this setter has no equality check, so every
            ' assignment raises PropertyChanged, including unchanged ones from SetUISettingFrom.
            Return Transaction.IsSaturation
        End Get
        Set(ByVal value As Boolean)
            Transaction.IsSaturation = value

            RaisePropertyChangedEvent("IsSaturation")
        End Set
    End Property

    Public Property IsBinding() As Boolean
        Get
            Return Transaction.IsBinding
        End Get
        Set(ByVal value As Boolean)
            ' The early exit keeps an unchanged value from raising the three notifications below.
            If value = Transaction.IsBinding Then
                Exit Property
            End If
            Transaction.IsBinding = value

            RaisePropertyChangedEvent("IsBinding")
            ' IsSkipBlankAreaEnabled reads IsBinding, so its change is announced here together
            ' with the preview edge.
            RaisePropertyChangedEvent("BindDirectionOfSettingPreview")

            RaisePropertyChangedEvent("IsSkipBlankAreaEnabled")
        End Set
    End Property

    ''' <summary>
    ''' Setting True turns binding off through the IsBinding setter, so its notifications fire.
    ''' Setting False leaves IsBinding as it is. The flag itself is not part of any snapshot.
    ''' </summary>
    Public Property BindingIsForceDisabled() As Boolean
        Get
            Return _bindingIsForceDisabled
        End Get
        Set(ByVal value As Boolean)
            _bindingIsForceDisabled = value
            If _bindingIsForceDisabled = True Then
                IsBinding = False
            End If
        End Set
    End Property
    Private _bindingIsForceDisabled As Boolean

    Public Property BindDirection() As BIND_DIRECTION
        Get
            ' The stored binding edge. BindDirectionOfSettingPreview turns it by the current
            ' rotation, and IsSkipBlankAreaEnabled reads that turned edge, which is why both are
            ' notified on change.
            Return Transaction.BindDirection
        End Get
        Set(ByVal value As BIND_DIRECTION)
            If Transaction.BindDirection = value Then
                Exit Property
            End If
            Transaction.BindDirection = value
            RaisePropertyChangedEvent("BindDirection")
            RaisePropertyChangedEvent("BindDirectionOfSettingPreview")

            RaisePropertyChangedEvent("IsSkipBlankAreaEnabled")
        End Set
    End Property
    ''' <summary>
    ''' Turns the stored edge by the rotation. UP keeps the edge and DOWN gives the opposite one.
    ''' LEFT sends LEFT to BOTTOM, BOTTOM to RIGHT, RIGHT to TOP and TOP to LEFT, and RIGHT turns
    ''' the other way, for example LEFT to TOP. With rotation _NA, or an edge outside these four, no
    ''' Return runs and the getter yields BIND_DIRECTION's zero-valued default.
    ''' </summary>
    Public ReadOnly Property BindDirectionOfSettingPreview() As BIND_DIRECTION
        Get
            Select Case RotationSetting
                Case UISettingDataSet.ROTATION._UP
                    Select Case Me.BindDirection
                        Case BIND_DIRECTION.LEFT
                            Return BIND_DIRECTION.LEFT
                        Case BIND_DIRECTION.RIGHT
                            Return BIND_DIRECTION.RIGHT
                        Case BIND_DIRECTION.TOP
                            Return BIND_DIRECTION.TOP
                        Case BIND_DIRECTION.BOTTOM
                            Return BIND_DIRECTION.BOTTOM
                    End Select
                Case UISettingDataSet.ROTATION._LEFT
                    Select Case Me.BindDirection
                        Case BIND_DIRECTION.LEFT
                            Return BIND_DIRECTION.BOTTOM
                        Case BIND_DIRECTION.RIGHT
                            Return BIND_DIRECTION.TOP
                        Case BIND_DIRECTION.TOP
                            Return BIND_DIRECTION.LEFT
                        Case BIND_DIRECTION.BOTTOM
                            Return BIND_DIRECTION.RIGHT
                    End Select
                Case UISettingDataSet.ROTATION._DOWN
                    Select Case Me.BindDirection
                        Case BIND_DIRECTION.LEFT
                            Return BIND_DIRECTION.RIGHT
                        Case BIND_DIRECTION.RIGHT
                            Return BIND_DIRECTION.LEFT
                        Case BIND_DIRECTION.TOP
                            Return BIND_DIRECTION.BOTTOM
                        Case BIND_DIRECTION.BOTTOM
                            Return BIND_DIRECTION.TOP
                    End Select
                Case UISettingDataSet.ROTATION._RIGHT
                    Select Case Me.BindDirection
                        Case BIND_DIRECTION.LEFT
                            Return BIND_DIRECTION.TOP
                        Case BIND_DIRECTION.RIGHT
                            Return BIND_DIRECTION.BOTTOM
                        Case BIND_DIRECTION.TOP
                            Return BIND_DIRECTION.RIGHT
                        Case BIND_DIRECTION.BOTTOM
                            Return BIND_DIRECTION.LEFT
                    End Select
            End Select
        End Get
    End Property

    Public Property BinderWidthSetting() As UISettingDataSet.BINDERWIDTH
        Get
            ' Pass-through with notification only on change; BinderWidthMm10 gets no notification
            ' of its own.
            Return Transaction.BinderWidthSetting
        End Get
        Set(ByVal value As UISettingDataSet.BINDERWIDTH)
            If Transaction.BinderWidthSetting = value Then
                Exit Property
            End If
            Transaction.BinderWidthSetting = value
            RaisePropertyChangedEvent("BinderWidthSetting")
        End Set
    End Property
    ''' <summary>
    ''' Returns 150, 250 or 350 for NORMAL, WIDE or SUPERWIDE; any other value skips every Return
    ''' and gives the Integer default 0.
    ''' </summary>
    Public ReadOnly Property BinderWidthMm10() As Integer
        Get
            Select Case BinderWidthSetting
                Case UISettingDataSet.BINDERWIDTH.NORMAL
                    Return 150
                Case UISettingDataSet.BINDERWIDTH.WIDE
                    Return 250
                Case UISettingDataSet.BINDERWIDTH.SUPERWIDE
                    Return 350
            End Select
        End Get
    End Property

    Public Property BannerPaperLength() As Integer
        Get
            ' Stored as given with no range check; PropertyChanged is raised only when the value
            ' differs.
            Return Transaction.BannerPaperLength
        End Get
        Set(ByVal value As Integer)
            If Transaction.BannerPaperLength = value Then
                Exit Property
            End If
            Transaction.BannerPaperLength = value
            RaisePropertyChangedEvent("BannerPaperLength")
        End Set
    End Property

#End Region

#Region "RegSetID"

    Public Property RegSetID() As String
        Get
            ' No change notification. This is the only value that Commit and Pop carry over in
            ' preset mode.
            Return Transaction.RegSetID
        End Get
        Set(ByVal value As String)
            Transaction.RegSetID = value
        End Set
    End Property
#End Region

#Region "UISettingDataSet class"
    ''' <summary>
    ''' A plain field bag with no notification. The outer class holds four instances and moves
    ''' values between them only through CopyTo.
    ''' </summary>
    Public Class UISettingDataSet

        Public Enum BINDERWIDTH
            NORMAL
            WIDE
            SUPERWIDE
        End Enum
        ''' <summary>
        ''' _NA is the starting value of every new set, and it matches none of the rotation cases
        ''' handled by the outer class.
        ''' </summary>
        Public Enum ROTATION
            _UP
            _RIGHT
            _DOWN
            _LEFT
            _NA
        End Enum


#Region "UISettingDataSet Properties"
        Public Property RotationSetting() As ROTATION
            Get
                Return m_rotation
            End Get
            Set(ByVal value As ROTATION)
                m_rotation = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to _NA rather than _UP, so an unloaded set reads as having no rotation.
        ''' </summary>
        Private m_rotation As ROTATION = ROTATION._NA

        Public Property [NUP]() As Integer
            Get
                Return m_nup
            End Get
            Set(ByVal value As Integer)
                m_nup = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 2, so turning IsNUP on before any SDK settings are loaded, or after Reset,
        ''' gives a 2-up count.
        ''' </summary>
        Private m_nup As Integer = 2

        Public Property NUPOrder() As LPSDKControllerLib.NUPORDER
            Get
                Return m_nupOrder
            End Get
            Set(ByVal value As LPSDKControllerLib.NUPORDER)
                m_nupOrder = value
            End Set
        End Property
        Private m_nupOrder As LPSDKControllerLib.NUPORDER = LPSDKControllerLib.NUPORDER._NUPORDER_None

        Public Property IsSkipBlankArea() As Boolean
            Get
                Return m_isSkipBlankArea
            End Get
            Set(ByVal value As Boolean)
                m_isSkipBlankArea = value
            End Set
        End Property
        Private m_isSkipBlankArea As Boolean

        Public Property IsDraftPrint() As Boolean
            Get
                Return m_isDraftPrint
            End Get
            Set(ByVal value As Boolean)
                m_isDraftPrint = value
            End Set
        End Property
        Private m_isDraftPrint As Boolean
        Public Property IsSaturation() As Boolean
            Get
                Return m_isSaturation
            End Get
            Set(ByVal value As Boolean)
                m_isSaturation = value
            End Set
        End Property
        Private m_isSaturation As Boolean

        Public Property IsBinding() As Boolean
            Get
                Return m_isBinding
            End Get
            Set(ByVal value As Boolean)
                m_isBinding = value
            End Set
        End Property
        Private m_isBinding As Boolean

        Public Property BindDirection() As BIND_DIRECTION
            Get
                Return m_bindDirection
            End Get
            Set(ByVal value As BIND_DIRECTION)
                m_bindDirection = value
            End Set
        End Property
        ''' <summary>
        ''' The binding edge defaults to LEFT and the binder width to NORMAL, which BinderWidthMm10
        ''' reports as 150.
        ''' </summary>
        Private m_bindDirection As BIND_DIRECTION = BIND_DIRECTION.LEFT

        Public Property BinderWidthSetting() As BINDERWIDTH
            Get
                Return m_binderWidth
            End Get
            Set(ByVal value As BINDERWIDTH)
                m_binderWidth = value
            End Set
        End Property
        Private m_binderWidth As BINDERWIDTH = BINDERWIDTH.NORMAL

        Public Property BannerPaperLength() As Integer
            Get
                Return m_bannerPaperLength
            End Get
            Set(ByVal value As Integer)
                m_bannerPaperLength = value
            End Set
        End Property
        Private m_bannerPaperLength As Integer


#End Region
        Public Property RegSetID() As String
            Get
                Return m_regSetID
            End Get
            Set(ByVal value As String)
                m_regSetID = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as Nothing until a value is set or copied in.
        ''' </summary>
        Private m_regSetID As String

        ''' <summary>
        ''' Assigns all eleven fields onto an existing target instead of creating a new one, so the
        ''' outer snapshots keep their identity; target must not be Nothing. A field added to this
        ''' class must be added here too, or Commit, RollBack, Push, Pop and Reset will not carry
        ''' it.
        ''' </summary>
        Public Sub CopyTo(ByVal target As UISettingDataSet)
            target.RotationSetting = RotationSetting
            target.NUP = NUP
            target.NUPOrder = NUPOrder
            target.IsSkipBlankArea = IsSkipBlankArea
            target.IsDraftPrint = IsDraftPrint
            target.IsSaturation = IsSaturation
            target.IsBinding = IsBinding
            target.BindDirection = BindDirection
            target.BinderWidthSetting = BinderWidthSetting
            target.BannerPaperLength = Me.BannerPaperLength
            target.RegSetID = Me.RegSetID
        End Sub

    End Class
#End Region

#Region "INotifyPropertyChanged"

    ''' <summary>
    ''' Raised only through RaisePropertyChangedEvent with property names passed as string literals,
    ''' so renaming a property also means updating its literal.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region
End Class
