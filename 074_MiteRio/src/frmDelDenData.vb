' Password-protected dialog that deletes test data. After the maintenance password and two Yes/No
' confirmations, it resets the numbering counters in C03_SAIBANOYA and C04_SAIBANKO and then
' empties a list of tables. btnOK_Click drives the sequence: GetDelDen_TableNm fills m_sDenLst
' with fixed table names plus every table whose name starts with W, and DelDenData then works
' through that list inside one transaction. The two helpers must run in that order, because
' DelDenData reads only m_sDenLst. Each helper returns 0 on success and otherwise leaves a message
' in its ByRef argument, which btnOK_Click shows in its Finally block.
Option Strict On
Option Explicit On

''' <summary>
''' 伝票データ削除ダイヤログ
''' </summary>
Public Class frmDelDenData
    ''' <summary>
    ''' 伝票データテーブル名リスト
    ''' </summary>
    Private m_sDenLst As New List(Of String)

    ''' <summary>
    ''' Clears the password box and registers shortcuts through CtlDef.SetShortcuts. Any exception
    ''' here becomes a warning message instead of propagating out of the constructor.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '------------------
        ' 変数初期化
        '------------------
        Dim sErrMsg As String = ""

        Try
            '------------------
            ' コントロール初期化
            '------------------
            ' テキストボックス
            Me.txtPassword.Text = ""

            ' ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
        Catch ex As Exception
            ' A fresh StackTrace taken inside the Catch has the current method as frame 0. The
            ' message therefore names this class and the constructor (.ctor), not the place where
            ' the exception was thrown.
            Dim st As New StackTrace()
            Dim trg As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf _
                    & trg.GetMethod.ReflectedType.ToString & vbCrLf & trg.GetMethod.Name
        Finally
            '------------------
            ' エラーメッセージ
            '------------------
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "メインメニュー",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Records Abort as the dialog result when initialisation failed. The form object
                ' itself is still constructed.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Escape is routed to the Cancel handler, which ignores its sender and event arguments, so
    ''' passing Nothing for both is enough.
    ''' </summary>
    Private Sub frmDelDenData_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape
                Call btnCancel_Click(Nothing, Nothing)
            Case Else
                ' 処理なし
        End Select
    End Sub

    ''' <summary>
    ''' 実行クリック
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        '------------------
        ' 変数初期化
        '------------------
        Dim sErrMsg As String = ""
        ' CloseFlg becomes True only after both helpers report success. The form is closed from
        ' the Finally block, so any error message is shown first.
        Dim CloseFlg As Boolean = False
        Dim hist_DS As DataSet = Nothing

        ' Every Exit Sub below still runs the Finally block. On those paths sErrMsg is empty, so
        ' no warning appears and focus just returns to the password box.
        Try
            '------------------
            ' パスワード必須チェック
            '------------------
            If txtPassword.Text = "" Then
                ' An empty box is rejected before the password comparison runs, and focus goes
                ' back to the box so the user can type again.
                MessageBox.Show("パスワードを入力してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtPassword
                Exit Sub
            End If

            '------------------
            ' パスワードチェック
            '------------------
            '保守用パスワード（運用情報）と照合
            '大文字小文字関係なく
            If Not FK01_ChkHosyuPassword(txtPassword.Text) Then
                MessageBox.Show("パスワードが間違っています", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Me.ActiveControl = txtPassword
                Exit Sub
            End If

            '------------------
            ' 処理続行メッセージ
            '------------------
            Dim result As DialogResult = MessageBox.Show("全てのテストデータを削除します。" & vbCrLf & "よろしいですか？", "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' Both confirmations default to No (Button2), so pressing Enter on either one cancels
            ' without touching any data.
            Select Case result
                Case DialogResult.Yes
                    '処理続行
                Case Else
                    Exit Sub
            End Select

            '------------------
            ' 処理続行メッセージ
            '------------------
            result = MessageBox.Show("削除したテストデータは元に戻せません。" & vbCrLf & "処理を続行しますか？" & vbCrLf & vbCrLf &
                                     "LOT在庫登録で登録したLOT在庫も削除されます。必要に応じて再度LOT在庫登録を行ってください", "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            Select Case result
                Case DialogResult.Yes
                    '処理続行
                Case Else
                    Exit Sub
            End Select

            '------------------
            ' 伝票データテーブル名取得
            '------------------
            If GetDelDen_TableNm(sErrMsg) <> 0 Then
                Exit Sub
            End If

            '------------------
            ' 伝票データ削除
            '------------------
            If DelDenData(sErrMsg) <> 0 Then
                Exit Sub
            End If

            ' Reached only when both helpers returned 0: counters reset, every listed table
            ' cleared and the transaction committed.
            MessageBox.Show("テストデータを削除しました。", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseFlg = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim trg As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf _
                    & trg.GetMethod.ReflectedType.ToString & vbCrLf & trg.GetMethod.Name
        Finally
            '------------------
            '変数解放
            '------------------
            If hist_DS IsNot Nothing Then
                Try
                    hist_DS.Dispose()
                    hist_DS = Nothing
                Catch ex As Exception
                    'エラー時は何もしない
                End Try
            End If
            '------------------
            ' エラーメッセージ
            '------------------
            If sErrMsg <> "" Then
                ' Shows the message from either helper or from an exception caught here, under the
                ' same caption as the other prompts.
                MessageBox.Show(sErrMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Me.ActiveControl = txtPassword

            If CloseFlg = True Then
                Me.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルクリック
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Used both by the Cancel button and by the Escape branch of the KeyDown handler.
        Me.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' 伝票データテーブル名取得
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT:エラーメッセージ</param>
    ''' <returns></returns>
    Private Function GetDelDen_TableNm(ByRef PO_ErrMsg As String) As Integer

        '------------------
        ' 初期処理
        '------------------
        '変数宣言
        Dim rtn As Integer = -255

        Dim L_Sql As New System.Text.StringBuilder
        Dim L_Data As Com01Def.Com01Err
        Dim L_DS As DataSet = Nothing

        Try
            '変数初期化
            PO_ErrMsg = ""

            ' Clearing first means the list depends only on this call, so pressing Execute again
            ' after a failure does not add the same names twice. The order of the Add calls is the
            ' order DelDenData processes: the D and DR tables, then LS10/LU10, the R tables, and
            ' last the W tables found at run time.
            m_sDenLst.Clear()
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D01_MIT_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D02_MIT_BD")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D06_JYU_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D07_JYU_BD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D08_JYU_SYUKKA")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D11_URI_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D12_URI_BD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D13_URI_HENKYAK")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D16_URI_KESI")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D21_HTU_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D22_HTU_BD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D23_HTU_NYUUKA")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D31_SIR_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D32_SIR_BD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D34_HAIFU")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D36_SIR_KESI")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D41_NYUSYU_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D42_NYUSYU_BD")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D61_PRD_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D62_PRD_BD")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D71_NYUKN_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D72_NYUKN_BD")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("D81_SHA_HD")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("D82_SHA_BD")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR01_MIT_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR02_MIT_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR06_JYU_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR07_JYU_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR11_URI_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR12_URI_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR21_HTU_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR22_HTU_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR31_SIR_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR32_SIR_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR41_NYUSYU_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR42_NYUSYU_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR61_PRD_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR62_PRD_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR71_NYUKN_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR72_NYUKN_BD_LOG")
            '採番管理マスタ(親)関連
            m_sDenLst.Add("DR81_SHA_HD_LOG")
            '採番管理マスタ(子)関連
            m_sDenLst.Add("DR82_SHA_BD_LOG")

            'LOT付き在庫データ(親)関連
            m_sDenLst.Add("LS10_SIHA")
            'LOT付き在庫データ(子)関連
            m_sDenLst.Add("LU10_SEIQ")

            '売掛管理データ
            m_sDenLst.Add("R11_URINYUKN")
            '売掛管理消込
            m_sDenLst.Add("R12_SEIQ")
            '売掛管理回収予定
            m_sDenLst.Add("R13_KAISYU_YOTEI")
            '売掛管理前受
            m_sDenLst.Add("R14_URINYUKNMAE")

            '買掛管理データ
            m_sDenLst.Add("R21_SIRSHA")
            '買掛管理消込
            m_sDenLst.Add("R22_SIHA")
            '買掛管理支払予定
            m_sDenLst.Add("R23_KESAI_YOTEI")
            '買掛管理前払
            m_sDenLst.Add("R24_SIRSHAMAE")

            '在庫管理データ
            m_sDenLst.Add("R31_SOUKO_HIN")

            '------------------
            ' ワークテーブル数取得（ワークテーブルが複数作成されるので）
            '------------------
            L_Sql.AppendLine("SELECT name FROM sys.tables where name LIKE 'W%' order by name")

            ' sys.tables lists the user tables of the current SQL Server database. Names starting
            ' with W are appended in alphabetical order, so however many such tables exist, all
            ' are picked up.
            L_DS = New DataSet
            L_Data = FK01.gcnnMain.ExecuteAdapter(L_Sql.ToString(), L_DS, "")
            Select Case L_Data
                ' Both Ok and Inv count as success here. The name column of each returned row is
                ' appended to the list.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    'データ存在する場合に処理継続

                    For i As Integer = 0 To L_DS.Tables(0).Rows.Count - 1 Step 1
                        m_sDenLst.Add(CStr(L_DS.Tables(0).Rows(i)("name")))
                    Next

                    rtn = 0

                ' Any other result stops with rtn still -255 and a fixed message. btnOK_Click then
                ' exits before DelDenData is called.
                Case Else
                    'データがないかエラーの場合処理中断
                    PO_ErrMsg = "ワークテーブル名の取得に失敗しました"
                    Return rtn
            End Select

        Catch ex As Exception
            ' Frame 0 of this new trace is this function, so the message names GetDelDen_TableNm
            ' rather than the throw site.
            Dim st As New StackTrace()
            Dim trg As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & trg.GetMethod.ReflectedType.ToString & vbCrLf & trg.GetMethod.Name
            '関数を抜ける

        Finally
            '変数解放
            Try
                ' The DataSet is disposed on every path, including the early Return, because
                ' Finally runs before the return value is handed back.
                If L_DS IsNot Nothing Then
                    L_DS.Dispose()
                    L_DS = Nothing
                End If
            Catch ex As Exception
                'エラー時は何もしない
            End Try

        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 伝票データ削除
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT:エラーメッセージ</param>
    ''' <returns></returns>
    Private Function DelDenData(ByRef PO_ErrMsg As String) As Integer

        '------------------
        ' 初期処理
        '------------------
        '変数宣言
        Dim rtn As Integer = -255
        ' L_Tran records whether a transaction is open, so the Finally block rolls back only what
        ' was actually started.
        Dim L_Sql As New System.Text.StringBuilder
        Dim L_Tran As Boolean = False
        Try
            '変数初期化
            PO_ErrMsg = ""

            '------------------
            ' トランザクション開始
            '------------------
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return rtn
            End If
            L_Tran = True

            '------------------
            ' 採番管理マスタ（親）初期化
            '------------------
            L_Sql.Length = 0
            ' There is no WHERE clause, so every row of C03_SAIBANOYA gets DATA_NO and EIQ_NO set
            ' to 0.
            L_Sql.AppendLine("UPDATE C03_SAIBANOYA SET ")
            L_Sql.AppendLine(" DATA_NO = 0 ")
            L_Sql.AppendLine(" , EIQ_NO = 0 ")

            If FK01.gcnnMain.RunSql(L_Sql.ToString(), 0) <> 0 Then
                PO_ErrMsg = "採番管理マスタ親の初期化に失敗しました"
                Return rtn
            End If

            '------------------
            ' 採番管理マスタ（子）初期化
            '------------------
            L_Sql.Length = 0
            L_Sql.AppendLine("UPDATE C04_SAIBANKO SET ")
            L_Sql.AppendLine("NEN_NO = 0 ")
            ' Adds one column per month: i = 1 gives ", TUKI_NO_1 = 0" and i = 12 gives ",
            ' TUKI_NO_12 = 0". The statement therefore sets NEN_NO and all twelve month columns to
            ' 0 on every row.
            For i As Integer = 1 To 12
                L_Sql.AppendLine(", TUKI_NO_" & i & " = 0 ")
            Next

            If FK01.gcnnMain.RunSql(L_Sql.ToString(), 0) <> 0 Then
                PO_ErrMsg = "採番管理マスタ子の初期化に失敗しました"
                Return rtn
            End If

            '------------------
            ' 伝票データクリア
            '------------------
            For i As Integer = 0 To m_sDenLst.Count - 1 Step 1
                L_Sql.Length = 0
                ' R31_SOUKO_HIN is the one listed table that is not emptied. Only rows with a
                ' non-empty DEN_BNR_CD and a non-zero DATA_NO are deleted; rows failing either
                ' test remain.
                If m_sDenLst(i) = "R31_SOUKO_HIN" Then
                    L_Sql.AppendLine("DELETE FROM R31_SOUKO_HIN ")
                    L_Sql.AppendLine(" WHERE ")
                    L_Sql.AppendLine("  DEN_BNR_CD <> '' ")
                    L_Sql.AppendLine("  AND DATA_NO <> 0 ")
                Else
                    ' The name is wrapped in square brackets with any ] doubled, so a name such as
                    ' A]B becomes [A]]B] and stays a single identifier.
                    L_Sql.AppendLine("TRUNCATE TABLE [" & m_sDenLst(i).Replace("]", "]]") & "]")
                End If

                ' The first failing table stops the loop and its name goes into the message. The
                ' Finally block then rolls back everything done in this transaction, including the
                ' counter resets, because SQL Server also rolls back TRUNCATE run inside a
                ' transaction.
                If FK01.gcnnMain.RunSql(L_Sql.ToString(), 0) <> 0 Then
                    PO_ErrMsg = "データの削除に失敗しました（テーブル名：" & m_sDenLst(i) & "）"
                    Return rtn
                End If
            Next

            '------------------
            ' コミット
            '------------------
            FK01.gcnnMain.Commit()
            ' L_Tran is cleared before rtn becomes 0. If Commit throws, rtn stays -255 and L_Tran
            ' stays True, so the Finally block attempts a rollback.
            L_Tran = False

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim trg As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & trg.GetMethod.ReflectedType.ToString & vbCrLf & trg.GetMethod.Name
            '関数を抜ける

        Finally
            ' Every early Return above leaves rtn at -255, and Finally runs before the Return
            ' completes. Each failure after BeginTrans therefore ends in RollBack.
            If (rtn <> 0) And
                L_Tran = True Then
                FK01.gcnnMain.RollBack()
                L_Tran = False
            End If
        End Try

        Return rtn
    End Function

End Class
