' Part of a form class: it holds per-form state fields, two events with public raise wrappers that
' pass this form to listeners, and the constructor. The constructor runs setup in a fixed order
' (controls, static combos, named spreadsheet styles, spreadsheet info), then reads permissions
' and creates two data objects on FK01.gcnnMain; any step returning nonzero stops construction.
Imports FK01
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    Dim m_saveSpdWidth As Boolean = True ''元幅のカラムサイズを保持するフラグ
    ''' <summary>
    ''' Starts at -1 rather than the valid index 0.
    ''' </summary>
    Dim m_curRow As Integer = -1    '現在のセルロー         
    Dim m_curCol As Integer = -1  'カレントCol 
    Dim m_SpdMouseDownFlg As Boolean = False
    Dim m_bCopyAddExMode As Boolean = False ''前回見積複製追加モード 
    Dim m_bAutoDenpyoBox As Boolean = False '見積書自動表示ボックス 
    Dim m_Yobidasimoto_Handle As Integer = 0

    Private m_IsSkip_MitState As Boolean = False
    Dim m_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka) '通貨コンボリスト 
    Private m_TaxLineOldData As New List(Of CLS_D01_Mit.gtypMitBd)   '消費税明細配列(Old)【消費税率変更時に旧データを確保】
    Private m_NebikiLineOldData As New List(Of CLS_D01_Mit.gtypMitBd)   '値引明細配列(Old)【消費税率変更時に旧データを確保】

    ''20240311 Delete Start --- 101 , 901 のコメントアウト部分を削除 ---
    Dim m_sHinSyuCd_Zei As String = ""                '請求・消費税のコード
    ''20240311 Delete End ---

    ''ADD start 20230708
    Dim m_sKnskInitJigyouCd As String = ""
    ''ADD end 20230708

    '見積書のヘッダーの高さ 
    Dim m_grpHdHeight As Integer = 0

#Region "子画面への見積ヘッダー1行情報の更新依頼イベント"
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    ''' <summary>
    ''' RaiseEvent works only inside the declaring class, so this wrapper lets other code fire
    ''' AfterBgwKousin with this form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub
#End Region

#Region "他システム起動（Kickバックグラウンド実行完了)       "
    Public Event AfterBgwKick As AfterBgwKickEventHandler
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region

    Public Sub New()

        InitializeComponent()

        Dim sErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            SetNrmCtlProperty()
            ' Each setup call returns 0 on success and otherwise fills sErrMsg; Exit Sub still
            ' runs Finally, which reports it.
            If SetStaticCombo(sErrMsg) <> 0 Then
                Exit Sub
            End If
            If SpdMakeNamedStyle(sErrMsg) <> 0 Then
                Exit Sub
            End If
            If SetSpdInfo(sErrMsg) <> 0 Then
                Exit Sub
            End If
            With m_Kengen
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With
            m_clsMit = New CLS_D01_Mit(FK01.gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            titleMenu.Visible = True
            SetMyTitleMenu()
            Exit Sub
        Catch ex As Exception
            ' Frame 0 is this constructor, so the message gains its type and method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            Exit Sub
        Finally
            ' Runs on every exit path, so success must leave sErrMsg empty; failure sets
            ' DialogResult to Abort.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

End Class
