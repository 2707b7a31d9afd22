' Sets up the purchase update history inquiry screen. The constructor prepares control properties
' and spreadsheet styles. The Load handler then registers the program as active, sets shortcuts,
' loads the currency list, adjusts the header and spreadsheet, restores the saved window placement
' from the INI file, clears the header labels and picks a start mode. Each setup step returns a
' nonzero code on failure, and the first such code ends the chain; the Finally block then switches
' to the init-error mode and shows any message. Disabling the form shows a wait cursor and a
' progress animation until it is enabled again.
Imports GrapeCity.Win.Editors

Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

    Private m_SpdRowBakcColor_Upper As Color = FK01.gcolorLightBlue
    Private m_SpdRowBakcColor_Lower As Color = Color.White
    Private m_bAutoDenpyoBox As Boolean = False

    Private m_nDataNo As Integer = 0              '処理№

    '呼出し元のハンドル
    Private m_Yobidasimoto_Handle As Integer = 0
    '仕入先

    '通貨
    Private _tukaList As New List(Of MDL_FK25.gtypFK25Tuka)

    '履歴
    Private m_Rireki As New List(Of PurchaseHeader)

    ''' <summary>
    ''' Lets code outside the class raise AfterBgwKick with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' Any exception, or a setup message from a nonzero return, ends up in strMsg; Finally turns a
    ''' nonempty message into a dialog and sets an Abort result. Named styles are created before
    ''' SetSpdInfo runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim strMsg As String = ""
        Try

            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""

            Call SetNrmCtlProperty()

            If SpdMakeNamedStyle(strMsg) <> 0 Then Exit Sub
            If SetSpdInfo(strMsg) <> 0 Then Exit Sub

            '=== 20240425 === ADD-S
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
            '=== 20240425 === ADD-E

        Catch ex As Exception
            ' Frame 0 is the running method, so the message names this class and method for
            ' diagnosis.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                                & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_DR31_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim IniPath As String = FK01.gstrMyPgIniFullPath
        Dim IniSection As String = Me.Name
        Dim IniKey As String = "WindowState"
        Dim IniData As String = ""
        Dim IniInt As Integer

        Dim lngRtn As Integer = 0           '戻り値
        Dim strMsg As String = ""           'MSGBOX出力文字列

        Dim bComp As Boolean = False        '完了フラグ
        Try
            ' A negative return stops loading before any other setup runs; because bComp is still
            ' False, Finally switches to the init-error mode.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            'ショートカットキー設定
            lngRtn = SetShortcutsAll(strMsg)
            If lngRtn <> 0 Then Exit Sub

            '通貨  Formload処理へ
            lngRtn = MDL_FK25.FK25_SetTukaLst(_tukaList, 0, strMsg, Nothing)
            If lngRtn <> 0 Then
                ' Code 15 replaces the message with a system error saying the currency master is
                ' empty; any other nonzero code keeps whatever message the call returned.
                If lngRtn = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & _
                             "（通貨マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            '伝票区分・共通項目の表示制御
            lngRtn = DispSetting_By_DenpyoKinou(strMsg)
            If lngRtn <> 0 Then Exit Sub

            'ヘッダ部縮小
            lngRtn = ShrinkHeaderPanel(strMsg)
            If lngRtn <> 0 Then Exit Sub

            'スプレッド初期化
            lngRtn = SpdInitialize(strMsg)
            If lngRtn <> 0 Then Exit Sub

            '画面の位置、サイズを復元する
            lngRtn = Com05.Com05_IniGet(IniPath, IniSection, "WindowState", IniData)
            ' A saved WindowState of 1 keeps the default placement and 2 maximizes. Any other
            ' number restores left, top, width and height one by one, and each is applied only
            ' when it was read and is numeric. For example, a saved GamenLeft of 120 sets Left to
            ' 120, while a missing GamenTop leaves Top unchanged.
            If lngRtn = 0 Then
                If IsNumeric(IniData) Then
                    IniInt = CInt(IniData)
                    Select Case IniInt
                        Case 1
                        Case 2
                            Me.WindowState = FormWindowState.Maximized
                        Case Else

                            lngRtn = Com05.Com05_IniGet(IniPath, IniSection, "GamenLeft", IniData)
                            If lngRtn = 0 Then If IsNumeric(IniData) Then Me.Left = CInt(IniData)

                            lngRtn = Com05.Com05_IniGet(IniPath, IniSection, "GamenTop", IniData)
                            If lngRtn = 0 Then If IsNumeric(IniData) Then Me.Top = CInt(IniData)

                            lngRtn = Com05.Com05_IniGet(IniPath, IniSection, "GamenWidth", IniData)
                            If lngRtn = 0 Then If IsNumeric(IniData) Then Me.Width = CInt(IniData)

                            lngRtn = Com05.Com05_IniGet(IniPath, IniSection, "GamenHeight", IniData)
                            If lngRtn = 0 Then If IsNumeric(IniData) Then Me.Height = CInt(IniData)

                    End Select
                End If
            End If


            'Formload処理へ
            m_fntBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or Drawing.FontStyle.Bold)
            ' Bold and non-bold copies of the first-record button font keep its other style bits.
            m_fntUnBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not Drawing.FontStyle.Bold)

            ' Assigning Nothing to an Integer stores 0.
            m_nDataNo = Nothing
            txtDenNo.Text = ""
            lblSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            lblSirskNm1.Text = ""
            lblSirskNm2.Text = ""
            lblZeiKbn.Text = ""

            lblJyuNo.Text = ""
            lblHtuNo.Text = ""

            '起動元画面ハンドル（追加引数1）、追加引数2にデータNoがあれば伝票の参照から（FkHb_D31S.exe）クイック表示、なければ仕入Noの入力から
            If FK01.gstrAddParam.Length >= 2 AndAlso IsNumeric(FK01.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            ' Quick display needs at least three arguments with a numeric third one. With only
            ' two, or a non-numeric third, the screen falls back to key-input mode.
            If FK01.gstrAddParam.Length >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
            Else
                Call SubModeKeyInp()  'Loadが終わるとたらればとして呼ばれるStateChanged()のFKFormMode_KeyWaitのルートに無理やり持っていく
            End If
            ' Set only once every step has succeeded, so an early Exit Sub or an exception leaves
            ' the form in the init-error mode.
            bComp = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                                & st.GetMethod().Name

        Finally
            If bComp = False Then Call SubChangeMode(MyMode.InitErr)

            If strMsg <> "" Then
                Me.Show()   'メッセージ表示後に閉じる
                MessageBox.Show(strMsg, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_DR31_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' The wait cursor and progress animation follow the Enabled flag, so re-enabling the form
        ' restores the default cursor and stops the animation.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

End Class
