' Holds a snapshot of print wizard choices and replays the chosen mode onto a wizard dialog. Every
' setter except TargetPrtWiz stores its value only while no target wizard is attached. Once
' TargetPrtWiz is set, new values are silently dropped, so callers must fill in the settings first
' and attach the target last. RestoreSettings then presses the menu button for PrtWizMode and the
' Next button on that target. Without a target it does nothing.
Option Strict On
Option Explicit On

''' <summary>
''' プリントウィザード設定クラス
''' </summary>
''' <remarks>PW設定値の一時保存とPWへの設定</remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class PrintWizSetting
    ''' <summary>
    ''' The order gives MODE_LARGE=0 through MODE_PRESET=3. UC_PrintMenu.ForceMenuBtnClick maps each
    ''' of these values to one menu button and ignores any other value.
    ''' </summary>
    Enum PRTWIZ_MODE
        MODE_LARGE      '特大
        MODE_FULLBLEED  '断ち落とし
        MODE_NUP        'レイアウト印刷
        MODE_PRESET     'プリセット
    End Enum

    '対象のプリントウィザード
    Private m_targetPrtWiz As RCD_PrintingWizard

    'PWの対象ボタン種類
    Private m_prtWizMode As PRTWIZ_MODE
    '登録セットIDストリング
    Private m_regSetID As String
    '負荷軽減
    Private m_imageSizeRate As Integer
    '印刷範囲。プレゼンは「資料」「アウトライン」など
    Private m_printRange As RANGE
    '印刷開始端
    Private m_fromPage As Integer
    '印刷終了端
    Private m_toPage As Integer
    '部数
    Private m_copies As Integer
    '白黒印刷
    Private m_draftPrint As Boolean
    '低彩度化
    Private m_isSaturation As Boolean

    ''' <summary>
    ''' コンストラクタ　ノーマル印刷のデフォルト初期化
    ''' </summary>
    ''' <remarks>必要があれば後付けで初期化</remarks>
    Public Sub New()
        ' Starts with no target so that the defaults below and later property sets are accepted;
        ' m_regSetID stays Nothing and both Boolean flags stay False until they are set.
        TargetPrtWiz = Nothing

        m_prtWizMode = PRTWIZ_MODE.MODE_LARGE
        m_imageSizeRate = 100
        m_printRange = RANGE.ALL
        m_fromPage = 1
        m_toPage = 1
        m_copies = 1
    End Sub

    ''' <summary>
    ''' 設定対象のPW
    ''' </summary>
    Public Property TargetPrtWiz() As RCD_PrintingWizard
        Get
            Return m_targetPrtWiz
        End Get
        Set(ByVal value As RCD_PrintingWizard)
            ' Assigning a non-Nothing wizard locks every other setter, and assigning Nothing again
            ' unlocks them.
            m_targetPrtWiz = value
        End Set
    End Property

    ''' <summary>
    ''' 印刷ウィザードのモード　MODE_LARGEなど
    ''' </summary>
    Public Property PrtWizMode() As PRTWIZ_MODE
        Get
            Return m_prtWizMode
        End Get
        Set(ByVal value As PRTWIZ_MODE)
            ' A write is dropped without error once a target is attached, so the stored mode is
            ' the last value set before attachment.
            If TargetPrtWiz Is Nothing Then
                m_prtWizMode = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' プリセットの場合の設定ID ノーマルなどでは存在しないのでStringは空欄
    ''' </summary>
    Public Property RegSetID() As String
        Get
            Return m_regSetID
        End Get
        Set(ByVal value As String)
            ' Same lock as the other setters: an ID assigned after the target is attached is lost.
            If TargetPrtWiz Is Nothing Then
                m_regSetID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 負荷軽減
    ''' </summary>
    Public Property ImageSizeRate() As Integer
        Get
            Return m_imageSizeRate
        End Get
        Set(ByVal value As Integer)
            If TargetPrtWiz Is Nothing Then
                m_imageSizeRate = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 印刷OBJ範囲
    ''' </summary>
    Public Property PrintRange() As RANGE
        Get
            Return m_printRange
        End Get
        Set(ByVal value As RANGE)
            If TargetPrtWiz Is Nothing Then
                m_printRange = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 印刷開始ページ
    ''' </summary>
    Public Property FromPage() As Integer
        Get
            Return m_fromPage
        End Get
        Set(ByVal value As Integer)
            If TargetPrtWiz Is Nothing Then
                m_fromPage = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 印刷終了ページ
    ''' </summary>
    Public Property ToPage() As Integer
        Get
            Return m_toPage
        End Get
        Set(ByVal value As Integer)
            If TargetPrtWiz Is Nothing Then
                m_toPage = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 部数
    ''' </summary>
    Public Property Copies() As Integer
        Get
            Return m_copies
        End Get
        Set(ByVal value As Integer)
            If TargetPrtWiz Is Nothing Then
                m_copies = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 白黒印刷
    ''' </summary>
    Public Property DraftPrint() As Boolean
        Get
            Return m_draftPrint
        End Get
        Set(ByVal value As Boolean)
            If TargetPrtWiz Is Nothing Then
                m_draftPrint = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 低彩度化
    ''' </summary>
    Public Property IsSaturation() As Boolean
        Get
            Return m_isSaturation
        End Get
        Set(ByVal value As Boolean)
            If TargetPrtWiz Is Nothing Then
                m_isSaturation = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' PW設定を最後に変更された値にする
    ''' </summary>
    Public Function RestoreSettings() As Boolean
        ' With no target there is nothing to drive, and the call still reports success.
        If TargetPrtWiz Is Nothing Then
            Return True
        End If

        ' Selecting the mode's menu button first and then pressing Next moves the target past the
        ' menu into that mode's screen. Of the stored values, this method reads only PrtWizMode.
        TargetPrtWiz.ForcePrtMenuBtnClick(PrtWizMode)
        TargetPrtWiz.ForceNextBtnClick()

        ' Both paths return True, so a caller cannot use the result to tell whether a target was
        ' driven.
        Return True
    End Function

End Class
