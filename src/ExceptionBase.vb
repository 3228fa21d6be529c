' Base for user-facing errors. The constructor maps a severity level to a message-box icon and
' caption, and ShowErrMsgBox closes the shared wait dialogs before displaying the message. For an
' ExceptionCriticalError, a log is first written to the user's TEMP folder with the exception
' type, any COM error code and a stack trace; that file is deleted once the box is dismissed. An
' empty message shows no box.
Imports System.Exception
Imports System.IO
Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.ComVisible(False)> _
Friend MustInherit Class ExceptionBase
    Inherits System.Exception
    ''' <summary>
    ''' ユーザー定義のイベントハンドラのデリゲート型を定義
    ''' </summary>
    Public Delegate Sub ShowErrMsgBoxDelegate(ByVal exception As ExceptionBase)

    'enum定数の定義
    Public Enum ERR_LEVEL
        LV_INFO = 0
        LV_WARNING = 1
        LV_ERROR = 2
    End Enum

    Private m_icon As MsgBoxStyle
    Private Property Icon() As MsgBoxStyle
        Get
            Return m_icon
        End Get
        Set(ByVal value As MsgBoxStyle)
            m_icon = value
        End Set
    End Property
    Private m_caption As String
    Private Property MsgCaption() As String
        Get
            Return m_caption
        End Get
        Set(ByVal value As String)
            m_caption = value
        End Set
    End Property
    Protected Sub New(ByVal level As ERR_LEVEL, ByVal message As String, Optional ByVal innerException As exception = Nothing)
        MyBase.New(message, innerException)
        ' Warning gives an exclamation icon, error a critical icon and info an information icon. A
        ' level outside the enum leaves Icon at zero and the caption Nothing.
        Select Case level
            Case ERR_LEVEL.LV_WARNING
                Me.Icon = MsgBoxStyle.Exclamation
                Me.MsgCaption = My.Resources.Resource.RCSTR_Warning
            Case ERR_LEVEL.LV_ERROR
                Me.Icon = MsgBoxStyle.Critical
                Me.MsgCaption = My.Resources.Resource.RCSTR_Error
            Case ERR_LEVEL.LV_INFO
                Me.Icon = MsgBoxStyle.Information
                Me.MsgCaption = My.Resources.Resource.RCSTR_Information
        End Select
    End Sub
    Public Sub ShowErrMsgBox()
        'エラーが発生し、エラー処理ルーチンに来た時点で、WaitDialogが開いている場合は閉じる
        If CommonBase.Instance IsNot Nothing Then
            CommonBase.Instance.WaitDlg.CloseDialog()
            CommonBase.Instance.FinWaitDlg.CloseDialog()
        End If

        ' The type comparison is exact, so subclasses of ExceptionCriticalError, and the
        ' error-level ExceptionSoftwareBroken, take the plain message-box path with no log.
        If Me.GetType() Is GetType(ExceptionCriticalError) Then
            WriteLogAndMsgBox()
        Else
            If Me.Message = "" Then Exit Sub
            MsgBox(Me.Message, Me.Icon, Me.MsgCaption)
        End If
    End Sub

    Private Sub WriteLogAndMsgBox()

        Dim logfile As String = ""
        Try
            'エラーオブジェクトの取得
            Dim ex As Exception
            ' When there is a wrapped exception it is the one logged, so the file records the
            ' underlying failure rather than the wrapper.
            If Me.InnerException Is Nothing Then
                ex = Me
            Else
                ex = Me.InnerException
            End If
            Dim externalException As ExternalException = TryCast(ex, ExternalException)

            'テンポラリパスの取得
            logfile = Environment.GetEnvironmentVariable("TEMP", EnvironmentVariableTarget.User)
            ' With no user TEMP variable the log is skipped; logfile stays Nothing, and the later
            ' File.Exists check simply returns False.
            If logfile Is Nothing Then Exit Try
            logfile = logfile + "\" + My.Application.Info.AssemblyName + ".log"

            If File.Exists(logfile) Then
                File.SetAttributes(logfile, File.GetAttributes(logfile) And Not (FileAttributes.ReadOnly))
            End If

            'ファイルの作成
            Using sw As StreamWriter = File.CreateText(logfile)
                sw.WriteLine(ex.GetType().ToString())
                If externalException IsNot Nothing Then
                    ' Formats the code as uppercase hex, e.g. ErrorCode -2147467259 is written as
                    ' 80004005.
                    sw.WriteLine(String.Format("HResult = {0:X}", externalException.ErrorCode))
                End If
                ' An exception that was created but never thrown has no StackTrace, so the current
                ' call stack is written instead.
                If ex.StackTrace Is Nothing Then
                    sw.WriteLine(Environment.StackTrace)
                Else
                    sw.WriteLine(ex.StackTrace)
                End If
            End Using '使用後、Disposeが自動的に呼ばれる
        Catch e As Exception
        End Try

        If Me.Message = "" Then Exit Sub
        MsgBox(Me.Message, Me.Icon, Me.MsgCaption)

        Try
            'テンポラリファイルの削除
            If File.Exists(logfile) Then
                File.SetAttributes(logfile, File.GetAttributes(logfile) And Not (FileAttributes.ReadOnly))
                File.Delete(logfile)
            End If
        Catch e As Exception
        End Try
    End Sub
End Class
