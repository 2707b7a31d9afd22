' Builds part of the sales reference form: its fields, a public way to raise AfterBgwKick, and the
' constructor. The constructor runs control, named-style and spread setup in order, then creates
' the Toksk helper on the main connection. Any message, from a setup step or an exception, is
' shown once in Finally and sets DialogResult to Abort.
Option Explicit On
Option Strict On

Imports HKY
Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001

    Private m_SpdRowBakcColor_Upper As Drawing.Color = FK01.gcolorLightBlue
    Private m_SpdRowBakcColor_Lower As Drawing.Color = Drawing.Color.White
    Private m_bAutoDenpyoBox As Boolean = False
    Private m_nDataNo As System.Int32 = 0                   'データNo

    Private m_Yobidasimoto_Handle As Integer = 0 '呼出し元フォームハンドル
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so it can be added to or looped over before any
    ''' load.
    ''' </summary>
    Private _currencyList As List(Of MDL_FK25.gtypFK25Tuka) = New List(Of MDL_FK25.gtypFK25Tuka)
    Private m_Rireki As List(Of HistoryEntry) = New List(Of HistoryEntry) '売上参照画面 過去の出荷情報

    '過去の出荷情報のフォームピッタリ取得
    ''' <summary>
    ''' This is public so other code can raise AfterBgwKick, always with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

#Region " 初期処理 "

    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        Try
            ''ラベル設定
            lblFrmTitle.Text = "売上参照"
            Me.Text = lblFrmTitle.Text              'タスクバーに表示されるタイトル

            lblSetumei.Text = "" '説明文

            SetNrmCtlProperty()                     '@1:通常コントロールプロパティ設定
            ' A nonzero return leaves the step's message in strMsg, and Exit Try skips the
            ' remaining setup, including the Toksk helper.
            If SpdMakeNamedStyle(strMsg) <> 0 Then Exit Try          '@2:名前付きスタイル作成処理
            If SetSpdInfo(strMsg) <> 0 Then Exit Try '@3:SPREAD初期設定

            '自己取引関連
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)  'M32_Tokskクラスのコンストラクタ（DBを開く関係で自分で作る必要あり。）

        Catch ex As Exception
            Dim MyTrace As New StackTrace()
            Dim CurrentStack As StackFrame = MyTrace.GetFrame(0)
            ' Frame 0 is this constructor, so the message adds the form's type and method name
            ' after the exception text.
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & CurrentStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf & CurrentStack.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort '異常終了(エラー発生時)
            End If
        End Try

    End Sub


#End Region


End Class
