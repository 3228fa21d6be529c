' Connects the add-in to its Office host and supplies the ribbon XML. OnConnection creates the
' shared common object and shows a wait dialog. OnStartupComplete then opens the toolbar and
' splash on hosts below version 12, while newer hosts get their ribbon from GetCustomUI. A Nothing
' common object marks an aborted connection, and the later entry points check for it and return
' early.
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Extensibility
Imports Office
Imports OToolbar = Office.CommandBar
Imports OToolbarPopups = Office.CommandBarPopup


''' <summary>
''' The Office entry points of ConnectMain (IDTExtensibility2 and the ribbon's GetCustomUI); the
''' rest of the class and its ProgId and Guid are in Connect.vb.
''' </summary>
Partial Public Class ConnectMain

    Implements  _
            Extensibility.IDTExtensibility2, IRibbonExtensibility

    ''' <summary>
    ''' Set to False in OnConnection and to True on the first OnStartupComplete pass, so any later
    ''' call only closes the wait dialog.
    ''' </summary>
    Private m_startUpCompleted As Boolean

    Public Sub New()
    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        Dim langName As String
        Dim useInch As Boolean
        Try
            If System.Environment.OSVersion.Version.Major < 5 Then Return
            ' A non-empty custom array must carry 1 in its second element (index 1); any other
            ' value ends the connection before anything is created.
            If custom.Length > 0 Then
                Dim customFlag As Integer = CType(custom.GetValue(1), Integer)
                '呼び出し元がTaskpaneからの場合、処理終了(flag=1の時にTaskpaneから呼出し）
                If customFlag <> 1 Then
                    Return
                End If
            End If
            'ローカライズ設定	
            langName = MultiLanguageInit(useInch)

            m_commonObj = CommonBase.CreateCommon(application, langName, useInch)
            If m_commonObj Is Nothing Then Return

            m_applicationObject = application
            m_startUpCompleted = False

            m_appVersion = m_commonObj.AppVersion
            ' Hosts below version 9 are refused, and the common object is dropped so the other
            ' entry points see an aborted connection.
            If 9 > m_appVersion Then
                m_commonObj = Nothing
                Return
            End If

            ' The host version picks the wait message: version 11 shows the toolbar text, and
            ' version 12 or higher shows the ribbon text.
            If 12 > m_appVersion Then
                m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Toolbar, m_commonObj.DlgParent)
            Else
                m_commonObj.WaitDlg.ShowDialog(My.Resources.Resource.RCSTR_Wait_Ribbon, m_commonObj.DlgParent)
            End If
            m_garoPrinterList = New StringCollection

            '起動時以外に読み込まれた場合の処理
            If ext_ConnectMode.ext_cm_Startup <> connectMode Then
                ' The host raises OnStartupComplete only during its own startup, so a later load
                ' has to run it here.
                OnStartupComplete(custom)
            End If

        Catch expBase As ExceptionBase
            expBase.ShowErrMsgBox()
            Throw expBase

        Catch exp As Exception
            Dim expCritical As New ExceptionCriticalError
            expCritical.ShowErrMsgBox()
            ' Unexpected errors show a generic critical message, and then the original exception
            ' is rethrown to the host.
            Throw exp

        Finally

        End Try
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        Try
            If m_commonObj Is Nothing Then Return

            If m_startUpCompleted Then
                m_commonObj.WaitDlg.CloseDialog()
                Return
            End If
            m_startUpCompleted = True

            ' Ribbon hosts stop here, because their UI comes from GetCustomUI instead of the
            ' toolbar controller.
            If 12 <= m_appVersion Then
                Return
            End If

            m_commonObj.ToolBarController = New iPFToolbarController(Me, m_commonObj)
            m_commonObj.ToolBarController.InitialSetup()

            m_commonObj.ToolBarController.OpenPlugInToolbar()

            m_commonObj.WaitDlg.CloseDialog() '2016.12.1
            CommonBase.SetFocusToApp() '2016.12.1
            ' The wait dialog is closed and focus is returned to the host before the modal splash
            ' opens.
            Call New BootSplash(m_commonObj).ShowDialog()

        Catch expBase As ExceptionBase
            expBase.ShowErrMsgBox()

        Catch exp As Exception
            Dim expCritical As New ExceptionCriticalError
            expCritical.ShowErrMsgBox()
        Finally

        End Try
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub


    ''' <summary>
    ''' アドインアンロード前処理
    ''' </summary>
    ''' <param name="custom"></param>
    ''' <remarks></remarks>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
        OnBeginShutdown()
    End Sub


    ''' <summary>
    ''' アドインのアンロード
    ''' </summary>
    ''' <param name="RemoveMode"></param>
    ''' <param name="custom"></param>
    ''' <remarks></remarks>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) _
                                                                 Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' Errors in the teardown steps are skipped so the later steps still run, including Dispose
        ' when m_commonObj is Nothing.
        On Error Resume Next

        ' The host calls OnBeginShutdown only when it shuts down itself, so for any other unload
        ' the shutdown steps run here.
        If Extensibility.ext_DisconnectMode.ext_dm_HostShutdown <> RemoveMode Then
            OnBeginShutdown(custom)
        End If
        m_applicationObject = Nothing

        m_commonObj.Dispose()
        m_commonObj = Nothing

    End Sub

#Region "リボン"
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Try
            ' An empty string gives the host no custom ribbon when the connection was aborted.
            If m_commonObj Is Nothing Then Return ""
            Return My.Resources.Resource.RibbonCustomUI
        Finally
        End Try
    End Function
#End Region

End Class
