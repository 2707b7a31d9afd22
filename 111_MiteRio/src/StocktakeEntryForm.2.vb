' Builds the stocktake entry form: after designer setup it copies the title label into the
' caption, applies common control settings, prepares spreadsheet styles and layout, reads
' permissions, creates the movement-slip logic over the main connection and shows the title menu.
' Setup stops at the first step returning nonzero or throwing, and any message left in sErrMsg is
' then shown.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.FK01

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

    Private m_saveSpdWidth As Boolean = True

    Private m_curRow As Integer = -1        '選択中行（エンドユーザーカーソル）
    Private m_curCol As Integer = -1        '選択中列（エンドユーザーカーソル）
    'マウスイベントがMEMO SELECTIONから発生したか？
    Private m_SpdMouseDownFlg As Boolean = False     '（True:発生、False:未発生）

    Dim m_Yobidasimoto_Handle As Integer = 0

    Dim m_Meisai As New List(Of typMeisai)

    Dim m_sKnskInitJigyouCd As String = ""

    Dim m_sTanaYmd_Def As String = ""

    ''' <summary>
    ''' Lets code outside the form raise AfterBgwKousin with this form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""

        'フォームタイトル
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            '共通項目設定
            SetNrmCtlProperty()

            'スプレッドのスタイル作成
            If SpdMakeNamedStyle(sErrMsg) <> 0 Then
                ' Exit Sub still runs the Finally block, so a message set by the failed step is
                ' shown and the dialog aborted.
                Exit Sub
            End If

            'スプレッド初期設定
            If SetSpdInfo(sErrMsg) <> 0 Then
                Exit Sub
            End If

            '権限取得
            With m_Kengen
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With

            _logic = New StockMovementSlips(gcnnMain)

            titleMenu.Visible = True
            SetMyTitleMenu()
        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is this constructor, not the method that threw.
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

End Class
