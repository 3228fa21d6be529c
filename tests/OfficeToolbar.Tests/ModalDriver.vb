Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the user for the add-in's modal windows: while the code under test waits in ShowDialog
''' or MsgBox, a timer on the same thread finds the next window and answers it, step by step.
''' </summary>
Friend Class ModalDriver
    Implements IDisposable

    Private ReadOnly m_timer As New Timer()
    Private ReadOnly m_steps As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private m_busy As Boolean
    Private ReadOnly m_seen As New HashSet(Of Form)
    Private m_giveUpAt As Date = Date.Now.AddSeconds(60)
    ''' <summary>The first exception of a step (a failed assert), raised again at Dispose.</summary>
    Private m_failure As Exception

    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        m_timer.Interval = 50
        AddHandler m_timer.Tick, AddressOf OnTick
        m_timer.Start()
    End Sub

    ''' <summary>The next shown form of type T gets act.</summary>
    Public Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As ModalDriver
        m_steps.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))( _
                    Function(f) TypeOf f Is T, Sub(f) act(DirectCast(f, T))))
        Return Me
    End Function

    ''' <summary>The next message box is answered with the button whose text is answer (OK, Yes, No ...).</summary>
    Public Function OnMessage(ByVal answer As String) As ModalDriver
        m_steps.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))( _
                    AddressOf IsMessageBox, Sub(f) AnswerMessage(f, answer)))
        Return Me
    End Function

    ''' <summary>True when every step was taken.</summary>
    Public ReadOnly Property Done() As Boolean
        Get
            Return m_steps.Count = 0
        End Get
    End Property

    Private Shared Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    Private Sub AnswerMessage(ByVal f As Form, ByVal answer As String)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
        For Each btn As Button In CType(f.GetType().GetField("buttons", flags).GetValue(f), Button())
            If btn IsNot Nothing AndAlso btn.Text.Replace("&", "") = answer Then
                btn.PerformClick()
                Return
            End If
        Next
        Throw New InvalidOperationException("No button " & answer & " on the message " & Messages(Messages.Count - 1))
    End Sub

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
        If m_busy Then Return
        m_busy = True
        Try
            Dim forms As New List(Of Form)
            For Each f As Form In Application.OpenForms
                If f.Visible AndAlso Not (TypeOf f Is PleaseWaitDlg) Then forms.Add(f)
            Next
            forms.Reverse()
            ' A window nobody answers would hold the test run for ever: after a minute they are closed.
            If Date.Now > m_giveUpAt Then
                m_steps.Clear()
                For Each f As Form In forms
                    f.Close()
                Next
            End If
            If m_steps.Count = 0 Then Return
            For Each f As Form In forms
                ' A form is answered from the tick after the one that first saw it, once its Load
                ' and Shown handlers have run.
                If m_seen.Add(f) Then Continue For
                Dim stepNow As KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)) = m_steps(0)
                If stepNow.Key.Invoke(f) Then
                    m_steps.RemoveAt(0)
                    ' Posted, so that a window the step opens is answered by the next ticks.
                    f.BeginInvoke(New Action(Sub() RunStep(stepNow.Value, f)))
                    Return
                End If
            Next
        Finally
            m_busy = False
        End Try
    End Sub

    ''' <summary>A step that fails ends the run: the open windows are closed at the next tick.</summary>
    Private Sub RunStep(ByVal act As Action(Of Form), ByVal f As Form)
        Try
            act(f)
        Catch ex As Exception
            If m_failure Is Nothing Then m_failure = ex
            m_steps.Clear()
            m_giveUpAt = Date.Now
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Stop()
        m_timer.Dispose()
        If m_failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException("A step failed: " & m_failure.ToString())
    End Sub

End Class
