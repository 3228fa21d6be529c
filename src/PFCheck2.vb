Imports System.Collections.Generic
Imports System.Diagnostics
''' <summary>
''' Each keyed instance is a Stopwatch timing one interval from StartPFCHK to EndPFCHK.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend NotInheritable Class PFCheck2
    Inherits Stopwatch
    Private m_startMsg As String

    ' マルチスレッド対応に向けたstatic変数Dictionary化
    Private Shared m_running As Dictionary(Of String, PFCheck2)
    Private Shared m_instance As PFCheck2


    ''' <summary>
    ''' Calls compile away unless PFCHK is defined. When it is, this must run first, because m_running
    ''' is created only by the private constructor. Until then Start and End throw, and the error is
    ''' only traced.
    ''' </summary>
    <Conditional("PFCHK")> _
    Public Shared Sub CreateInstancePFCHK2()
        Try
            If m_instance Is Nothing Then
                m_instance = New PFCheck2
            End If
        Catch ex As Exception
            Trace.Write("(ERR)CreateInstancePFCHK2")
        End Try
    End Sub

    ''' <summary>
    ''' This instance exists only to create the shared dictionary.
    ''' </summary>
    Private Sub New()
        'インスタンス生成用 
        m_running = New Dictionary(Of String, PFCheck2)
    End Sub

    Private Sub New(ByVal startMsg As String)
        m_startMsg = startMsg
        Start() '測定開始
    End Sub

    <Conditional("PFCHK")> _
    Public Shared Sub StartPFCHK(ByVal msg As String)
        ' A key that is already running makes Add throw. The error is traced and the earlier timer
        ' keeps its start time.
        Try
            '既に登録されているか確認
            If m_running.ContainsKey(msg) = True Then
            End If
            ' 計測中のデータを保存する
            m_running.Add(msg, New PFCheck2(msg))
        Catch ex As Exception
            Trace.Write(String.Format("(ERR)StartPFCHK key={0} is Err", msg))
        End Try
    End Sub

    <Conditional("PFCHK")> _
    Public Shared Sub EndPFCHK(ByVal keyString As String, Optional ByVal msg As String = "")
        ' An unknown key is traced, not raised. The entry is removed after it is reported, so the
        ' key can be used again.
        Try
            '開始済みのデータを取得
            Dim entry As PFCheck2 = m_running(keyString)

            '停止
            entry.Stop()

            ' An empty msg gives a line with only the start label.
            If msg = "" Then
                Trace.Write(String.Format("PFCHK {0} , {1},ms", entry.m_startMsg, entry.ElapsedMilliseconds))
            Else
                Trace.Write(String.Format("PFCHK from {0}, to {1} , {2},ms", entry.m_startMsg, msg, entry.ElapsedMilliseconds))
            End If

            '完了したら削除
            m_running.Remove(keyString)
        Catch ex As Exception
            Trace.Write(String.Format("(ERR)EndPFCHK key={0} is not Found", keyString))
            Trace.Write("    " + ex.GetType().ToString())            ' 例外オブジェクトのクラス名を表示
            Trace.Write("    " + ex.Message)                         ' 例外メッセージを表示
            Trace.Write(ex.StackTrace)

        End Try

    End Sub


End Class
