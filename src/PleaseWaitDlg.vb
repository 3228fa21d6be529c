' Shows a "please wait" progress form modally on its own worker thread, so the calling thread
' keeps running. ShowDialog(message) starts ShowDialogAsync and waits for OnDlgShown to signal
' m_shownEvent. CloseDialog signals m_closeEvent and joins the thread. The timer tick on the
' dialog thread picks up that signal, fills the bar and sets DialogResult, which ends the modal
' loop. m_isActive pairs one show with one close. Options.IsShowWaitingDlg turns the dialog off,
' and PleaseWaitDlgNop never shows.
Imports System.Drawing
Friend Class PleaseWaitDlg
    Inherits System.Windows.Forms.Form

    Private m_thread As System.Threading.Thread
    Private m_closeEvent As System.Threading.EventWaitHandle
    Private m_shownEvent As System.Threading.EventWaitHandle
    Private m_isActive As Boolean
    Private m_dlgParent As DlgParent

    'UnManageCode.vbで値や初期化をするかどうかを判定するために使用する
    Private m_keepValue As Boolean

    '2016/11/04 ADD S NM対応Dialog
    Public Sub New(ByVal parent As DlgParent)
        MyBase.New()

        InitializeComponent()
        m_dlgParent = parent

        Me.Label_InfoIcon.Image = SystemIcons.Information.ToBitmap

        Me.Text = My.Resources.Resource.RCSTR_Information 
        ' Both events are AutoReset, so a successful WaitOne consumes the signal and each show or
        ' close uses exactly one Set.
        m_closeEvent = New System.Threading.EventWaitHandle( _
            False, System.Threading.EventResetMode.AutoReset)
        m_shownEvent = New System.Threading.EventWaitHandle( _
            False, System.Threading.EventResetMode.AutoReset)

    End Sub

    Public Property Message() As String
        Get
            Return LBL_Message.Text
        End Get
        Set(ByVal value As String)
            LBL_Message.Text = value
        End Set
    End Property

    Public Property KeepValue() As Boolean
        Get
            Return m_keepValue
        End Get
        Set(ByVal value As Boolean)
            m_keepValue = value
        End Set
    End Property

    Private Sub OnDlgShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        Try
            ' Releases the thread waiting in ShowDialog. The timer starts only now, so animation
            ' and close polling begin once the form is visible.
            m_shownEvent.Set()
            TM_ImageChange.Start()
        Catch ex As Exception
            CommonBase.TraceOut("PreaseWaitDlg.OnDlgShown() - EXCEPTION")
            CommonBase.TraceOut("    " + ex.GetType().ToString())              ' 例外オブジェクトのクラス名を表示
            CommonBase.TraceOut("    " + ex.Message)                           ' 例外メッセージを表示
        End Try

    End Sub

    ''' <summary>
    ''' A Nothing message keeps the current label text. A Nothing parent falls back to the DlgParent
    ''' given to the constructor.
    ''' </summary>
    Public Overridable Overloads Sub ShowDialog( _
        ByVal message As String, _
        Optional ByVal parent As System.Windows.Forms.IWin32Window = Nothing)

        If Options.IsShowWaitingDlg = False Then Return


        If (message Is Nothing) = False Then
            LBL_Message.Text = message
        End If

        If parent Is Nothing Then
            Me.ShowDialog()
        Else
            Me.ShowDialog(parent)
        End If

    End Sub

    Private Overloads Function ShowDialog() As DialogResult
        Return ShowDialog(m_dlgParent)
    End Function

    Private Overloads Function ShowDialog( _
        ByVal parent As System.Windows.Forms.IWin32Window) As DialogResult

        Try

            ' A second show while one is active returns OK without starting another thread.
            If m_isActive Then
                Return System.Windows.Forms.DialogResult.OK
            End If

            m_isActive = True

            'thread開始
            m_thread = New System.Threading.Thread( _
                AddressOf Me.ShowDialogAsync)
            ' The parent travels to the worker as the thread argument. The wait that follows lasts
            ' at most 10000 ms, and on timeout the method still returns OK with m_isActive left
            ' True.
            m_thread.Start(parent)
            System.Threading.Thread.Sleep(0)

            'イベントが設定されるまで待つ。
            m_shownEvent.WaitOne(10000, False)

            Return System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            CommonBase.TraceOut("PreaseWaitDlg.ShowDialog() - EXCEPTION")
            CommonBase.TraceOut("    " + ex.GetType().ToString())              ' 例外オブジェクトのクラス名を表示
            CommonBase.TraceOut("    " + ex.Message)                           ' 例外メッセージを表示
            CommonBase.TraceOut("    " + m_thread.ThreadState.ToString())

        Finally

        End Try

    End Function


    Private Overloads Sub ShowDialogAsync(ByVal parent As Object)

        Try
            ' With KeepValue set, the bar keeps its value from the previous show. The flag is
            ' cleared straight after, so it affects only one show.
            If Me.m_keepValue = False Then
                PROGRESSBAR.Value = 0
            End If

            m_keepValue = False

            ' Blocks this worker thread, not the caller, until the tick sets DialogResult.
            MyBase.ShowDialog(DirectCast(parent, System.Windows.Forms.IWin32Window))
        Catch ex As Exception
            CommonBase.TraceOut("PreaseWaitDlg.ShowDialogAsync() - EXCEPTION")
            CommonBase.TraceOut("    " + ex.GetType().ToString())              ' 例外オブジェクトのクラス名を表示
            CommonBase.TraceOut("    " + ex.Message)                           ' 例外メッセージを表示

        Finally

        End Try

    End Sub

    Public Sub CloseDialog()

        Try

            If Not m_isActive Then
                Return
            End If

            ' The tick consumes this signal on the dialog thread. Join then waits for the modal
            ' loop to end before the dialog counts as inactive.
            m_closeEvent.Set()
            m_thread.Join()
            m_isActive = False

        Catch ex As Exception
            CommonBase.TraceOut("PreaseWaitDlg.CloseDialog() - EXCEPTION")
            CommonBase.TraceOut("    " + ex.GetType().ToString())              ' 例外オブジェクトのクラス名を表示
            CommonBase.TraceOut("    " + ex.Message)                           ' 例外メッセージを表示
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shadowed with an empty body, so Close through a PleaseWaitDlg reference does nothing.
    ''' Closing goes through CloseDialog.
    ''' </summary>
    Public Shadows Sub Close()
    End Sub

    Private Sub TM_ImageChange_Tick( _
        ByVal sender As Object, ByVal e As EventArgs) Handles TM_ImageChange.Tick

        Try

            ' A zero timeout polls the close signal without blocking the UI thread.
            If m_closeEvent.WaitOne(0, False) Then
                'キャンセルした場合
                If Me.m_keepValue = False Then
                    'ProgressBarに表示されている数値を100%にします。
                    PROGRESSBAR.Value = PROGRESSBAR.Maximum
                End If
                TM_ImageChange.Stop()
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                ' The bar wraps. With Maximum 100 and Step 10, 90 becomes 100, then (100+10) Mod
                ' 110 = 0.
                PROGRESSBAR.Value = (PROGRESSBAR.Value + PROGRESSBAR.Step) _
                            Mod (PROGRESSBAR.Maximum + PROGRESSBAR.Step)
            End If

        Catch ex As Exception
            CommonBase.TraceOut("PreaseWaitDlg.TM_ImageChange_Tick() - EXCEPTION")
            CommonBase.TraceOut("    " + ex.GetType().ToString())              ' 例外オブジェクトのクラス名を表示
            CommonBase.TraceOut("    " + ex.Message)                           ' 例外メッセージを表示
        End Try   
    End Sub
End Class

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class PleaseWaitDlgNop
    Inherits PleaseWaitDlg

    Public Sub New(ByVal parent As DlgParent)
        MyBase.New(parent)

    End Sub
    ''' <summary>
    ''' Never shows, so m_isActive stays False and CloseDialog returns at once.
    ''' </summary>
    Public Overrides Sub ShowDialog( _
        ByVal message As String, _
        Optional ByVal parent As System.Windows.Forms.IWin32Window = Nothing)
        Return

    End Sub
End Class
