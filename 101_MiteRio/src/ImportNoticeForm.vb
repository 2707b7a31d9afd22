''' <summary>
''' Shows a notice dialog tied to the form passed in. The constructor sets that form as owner and
''' fixes the border. Load restores the saved top and left position from the ini file, under a
''' section named after this form, and hides two notices when gunyGAIKOKU_RIYO is 0. FormClosing
''' writes the position back under the same keys. Exceptions in the constructor or Load are reported
''' in a warning box titled with C_GAMEN_NAME.
''' </summary>
Public Class ImportNoticeForm
#Region "定数宣言"
    ''' <summary>
    ''' Caption of every error message box raised by this form.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "注意事項"
#End Region
#Region "コンストラクタ"
    ''' <summary>
    ''' デフォルトコンストラクタを隠蔽
    ''' </summary>
    ''' <param name="PI_OwnerForm">呼出し元フォーム</param>
    Public Sub New(ByRef PI_OwnerForm As Form)
        MyBase.New()
        InitializeComponent()
        Dim strERR As String = ""          'MSG用
        Try
            Owner = PI_OwnerForm
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Catch ex As Exception
            Dim st As New StackTrace()                                  'ｽﾀｯｸﾄﾚｰｽｵﾌﾞｼﾞｪｸﾄ生成
            ' Frame 0 is this constructor, so the message names this class and New.
            Dim sf As StackFrame = st.GetFrame(0)                       '実行している関数の情報
            '関数の情報から取得
            strERR = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name
        Finally
            If strERR <> "" Then
                MessageBox.Show(strERR, C_GAMEN_NAME,
                                Windows.Forms.MessageBoxButtons.OK,
                                Windows.Forms.MessageBoxIcon.Warning)
                ' Marks the form as aborted, so the caller can tell construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region
#Region "イベントプロシージャ"
    ''' <summary>
    ''' フォームロード時の処理
    ''' </summary>
    Private Sub FRM_C22_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strERR As String = ""          'MSG用
        Dim KeyVal As String = ""
        Try
            ' The position is applied only when the read returns 0 and yields text. CInt throws on
            ' non-numeric text such as "abc", which skips the rest of Load, including hiding the
            ' notices.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop_M", KeyVal) = 0 And KeyVal <> "") Then
                Me.Top = CInt(KeyVal)
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft_M", KeyVal) = 0 And KeyVal <> "") Then
                Me.Left = CInt(KeyVal)
            End If

            '外貨管理運用機能の有無によるメッセージ制御
            If gunyGAIKOKU_RIYO = 0 Then
                ' Both notices stay visible unless the flag is exactly 0.
                ForeignOrderNotice.Visible = False
                ForeignSalesNotice.Visible = False
            End If

        Catch ex As Exception
            Dim st As New StackTrace()                                  'ｽﾀｯｸﾄﾚｰｽｵﾌﾞｼﾞｪｸﾄ生成
            Dim sf As StackFrame = st.GetFrame(0)                       '実行している関数の情報
            '関数の情報から取得
            strERR = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name
        Finally
            If strERR <> "" Then
                MessageBox.Show(strERR, C_GAMEN_NAME,
                                Windows.Forms.MessageBoxButtons.OK,
                                Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロース時の処理
    ''' </summary>
    Private Sub FRM_C22_003_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '　画面位置をiniファイルへ保管
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop_M", CStr(Me.Top))
        ' Uses the same section and keys that Load reads, so the next opening restores this
        ' position.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft_M", CStr(Me.Left))
    End Sub
#End Region

End Class
