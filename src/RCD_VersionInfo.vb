#Region "Version表記用ダイアログ"

''' <summary>
''' バージョン情報表示ダイアログ
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class RCD_VersionInfo

#Region "Constructors"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region "Event listener"
    ''' <summary>
    ''' Setting DialogResult on a modally shown form closes it and returns OK to the caller of
    ''' ShowDialog.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub RCD_VersionInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iMajor, iMinor, iBuild As Integer
        Dim stageRevision As Double
        Dim strBuild As String
        Try
            '各種バージョン情報の取得
            iMajor = My.Application.Info.Version.Major
            iMinor = My.Application.Info.Version.Minor
            iBuild = My.Application.Info.Version.Build
            ' The last two digits of Revision become a stage number with one decimal. For Revision
            ' 137, 137 Mod 100 is 37, and 37 / 10 gives 3.7 because / divides as floating point.
            stageRevision = (My.Application.Info.Version.Revision Mod 100) / 10

            'ビルドバージョン文字列の生成
            strBuild = "Build" & String.Format("{0:000}", iBuild)
            ' The hundreds digit picks the stage label. For Revision 137, 1.37 truncates to 1,
            ' giving "Build005 (Alpha3.7)" for Build 5. A 9xx revision yields " (Test)", and any
            ' other hundreds value, such as 5 or 10, empties the whole build text.
            Select Case System.Math.Truncate(My.Application.Info.Version.Revision / 100)
                Case 0
                    strBuild &= String.Format(" (PreAlpha{0:0.0})", stageRevision)
                Case 1
                    strBuild &= String.Format(" (Alpha{0:0.0})", stageRevision)
                Case 2
                    strBuild &= String.Format(" (PreBeta{0:0.0})", stageRevision)
                Case 3
                    strBuild &= String.Format(" (Beta{0:0.0})", stageRevision)
                Case 4
                    strBuild &= String.Format(" (PreFC{0:0.0})", stageRevision)
                Case 9
                    strBuild &= " (Test)"
                Case Else
                    strBuild = ""
            End Select

            'ダイアログの表示
            LBL_VersionInfo.Text = String.Format(LBL_VersionInfo.Text, _
                                                 iMajor, _
                                                 System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator, _
                                                 iMinor, _
                                                 strBuild)

        Catch ex As Exception
            ' The label's own text serves as the format string, filled with major, the current
            ' culture's decimal separator, minor and build text. A placeholder index above 3, or
            ' malformed braces, throws and lands here: the error is reported, Cancel is set and
            ' the dialog closes from within Load.
            MsgBox(My.Resources.Resource.ERR_Critical, MsgBoxStyle.Critical, My.Resources.Resource.RCSTR_Error)
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        End Try

    End Sub
#End Region

End Class

#End Region

#Region "Interface"

''' <summary>
''' Extension用
''' </summary>
''' <remarks>ExtensionのEntryPointを定義</remarks>
<System.Runtime.InteropServices.Guid("716A139B-05C9-427a-B10A-5C4E58539953")> _
Public Interface IExt
    ''' <summary>
    ''' ホストアプリケーション起動時に呼ばれます。
    ''' </summary>
    ''' <remarks></remarks>
    Sub OnConnection( _
                        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> _
                        ByVal application As Object)

    ''' <summary>
    ''' 拡張機能が追加されるタイミングで呼ばれます。
    ''' </summary>
    ''' <remarks></remarks>
    Sub OnCreateToolbar()

    ''' <summary>
    ''' ホストアプリケーションが停止されるタイミングで呼ばれます。
    ''' </summary>
    ''' <remarks></remarks>
    Sub OnBeginShutdown()


End Interface

#End Region
