' Drives the billing close screen's grid and the close run itself. SpdDataSetting fills spd1_Main
' from m_Result, and the selection helpers turn the grid's selected ranges back into indexes into
' that same array, so the grid and m_Result must stay aligned row for row. SubSimeSyori checks for
' and registers a per-office in-progress entry, collects the selected rows into m_SelLst, and has
' MakeWLU10_SEIQ_SIME_2 rebuild this terminal's work table. It then updates the database inside
' one transaction and commits, and its Finally block rolls back whenever a step stopped early.
' ShowSankou passes one selected row through g_SansyoInfo to FRM_LU10_002.
Imports System.Text
Imports FarPoint.Win.Spread

Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------------
    '定　数　宣　言（Const)
    '------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------
    '変　数　宣　言（Static)
    '------------------------------------------------------------------------------------------------------------
    'spd1_Mainに設定しているデータ
    '締切処理対象一覧（指定された請求先コード件数分）

    '------------------------------------------------------------------------------------------------------------
    '処理名　 : スプレッドデータ設定
    '処理説明　: m_Resultの内容をspd1_Mainに設定する
    '引数　　 : PO_ErrMsg　As String　　エラーメッセージ（戻り）
    '戻り値　 : Integer   0:正常    -255:異常
    '------------------------------------------------------------------------------------------------------------
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every row is written; the caller reads 0 as success and -255 as
        ' failure with PO_ErrMsg set.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            ' The row count comes from m_Result, so grid row n always shows m_Result(n);
            ' GetSankouBtnEnabled, ShowSankou and SubSimeSyori all index m_Result with grid row
            ' numbers and rely on this.
            spd1_Main.RowCount = m_Result.Length
            For iRow As Integer = 0 To m_Result.Length - 1
                SpdComm.SetCellValue_String(spd1_Main, iRow, 0, m_Result(iRow).SEQSK_CD, False)
                SpdComm.SetCellValue_String(spd1_Main, iRow, 1, m_Result(iRow).SEQSK_NM1, False)
                SpdComm.SetCellValue_String(spd1_Main, iRow, 2, m_Result(iRow).SEQSK_NM2, False)
                SpdComm.SetCellValue_String(spd1_Main, iRow, 3, Com06_DayFmt(Com06_99toDD(m_Result(iRow).SEIQ_SIM_YMD)), False)
                '締切済みの行は色を変える
                If Com06_DDto99(txtSimeYmd.Text) <= Com06_DDto99(m_Result(iRow).SEIQ_SIM_YMD) Then
                    ' The red color is set when the entered closing date, converted by
                    ' Com06_DDto99, is not later than the row's SEIQ_SIM_YMD converted the same
                    ' way.
                    spd1_Main.Rows(iRow).ForeColor = Color.OrangeRed
                End If
                SpdComm.SetCellValue_String(spd1_Main, iRow, 4, m_Result(iRow).SIME_TIME, False)
                ' Column 5 shows あり only when SIME_GO_HENKO_FL is exactly 1; every other value,
                ' including 0, shows なし.
                If m_Result(iRow).SIME_GO_HENKO_FL = 1 Then
                    SpdComm.SetCellValue_String(spd1_Main, iRow, 5, "あり", False)
                Else
                    SpdComm.SetCellValue_String(spd1_Main, iRow, 5, "なし", False)
                End If
                SpdComm.SetCellValue_String(spd1_Main, iRow, 6, m_Result(iRow).NYUKIN_GRP_KBN, False)
            Next
            iRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            ' Frame 0 of a StackTrace created here is this method, so the message ends with this
            ' class name and method name; the other handlers in this class build their messages
            ' the same way.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stTrace.GetFrame(0).GetMethod.Name
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Opens FRM_LU10_002 for the single selected row, and does nothing unless GetSankouBtnEnabled
    ''' reports exactly one selected row.
    ''' </summary>
    Private Sub ShowSankou()
        Dim strErrMsg As String = ""
        Dim TargetRow As Integer
        Dim frm As FRM_LU10_002 = Nothing

        Try

            If Me.GetSankouBtnEnabled(TargetRow) = True Then
                ' g_SansyoInfo is filled before FRM_LU10_002 is created. It therefore already
                ' holds the row's code, its remarks, the entered closing date and the ST_SEZN
                ' values when the dialog is constructed.
                With g_SansyoInfo
                    .SEQSK_CD = Me.m_Result(TargetRow).SEQSK_CD
                    .SEQSK_RM = Me.m_Result(TargetRow).SEQSK_RM
                    .KON_SIME_YMD = txtSimeYmd.Text
                    .ST_SEZN_YMD = Me.m_Result(TargetRow).ST_SEZN_YMD
                    .ST_SEZN_KIN = Me.m_Result(TargetRow).ST_SEZN_KIN
                End With
            Else
                Exit Sub
            End If

            frm = New FRM_LU10_002
            ' A DialogResult of Abort right after construction means the dialog is not shown; this
            ' Exit Sub still passes through Finally, which disposes frm.
            If frm.DialogResult = DialogResult.Abort Then
                Exit Sub
            End If
            frm.ShowDialog(Me)
            frm.Dispose()
            ' frm is set to Nothing after Dispose so Finally does not dispose it again; Finally
            ' disposes only when an exception or early exit left frm set.
            frm = Nothing

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If
            '例外エラーメッセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '処理名　 : 全選択・全解除
    '処理説明　: 指定にそって全選択・全解除を行う
    '引数　　 : PI_Select　AS Boolean  True:全選択    False:全解除
    '戻り値　 : なし
    '------------------------------------------------------------------------------------------------------------
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim strErrMsg As String = ""

        Try
            With Me.spd1_Main
                If PI_Select Then
                    ' The selection is cleared first so the result is one range over the whole
                    ' grid, not a union with the earlier selection.
                    .Models.Selection.ClearSelection() 'クリア
                    ' 全選択
                    If .RowCount > 0 Then
                        ' The range starts at row 0, column 0 and spans every row and column; on
                        ' an empty grid nothing is added and the selection stays cleared.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    ' 全解除
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stTrace.GetFrame(0).GetMethod.Name
        Finally
            '例外エラーメッセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '処理名　 : 参照ボタン使用可否
    '処理説明　: 条件指定に従って参照ボタン使用可否の判断を行う
    '引数　　 : PO_TargetRow　As Integer　　選択行番号（戻り）
    '戻り値　 : Boolean   True:使用可能    False:使用不可
    '------------------------------------------------------------------------------------------------------------
    Private Function GetSankouBtnEnabled(ByRef PO_TargetRow As Integer) As Boolean
        ' True only when there is exactly one selection range and it covers exactly one row.
        ' Example: rows 3 to 5 dragged as one range give RowCount 3 and False; two separate
        ' one-row ranges give SelectionCount 2 and False.
        Dim bRtn As Boolean = False
        Dim strErrMsg As String = ""
        Try

            ' Reset to 0 so callers get row 0 whenever the result is False; ShowSankou uses the
            ' row only on True.
            PO_TargetRow = 0
            If spd1_Main.SelectionCount = 1 Then
                Dim rangs() As FarPoint.Win.Spread.Model.CellRange
                rangs = spd1_Main.GetSelections
                If rangs(0).RowCount = 1 Then
                    'アクティブな行のインデックス
                    PO_TargetRow = rangs(0).Row
                    ' With RowCount 1, the range's top row is the only selected row.
                    bRtn = True
                End If
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stTrace.GetFrame(0).GetMethod.Name
        Finally
            '例外エラーメッセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' After an exception the message has already been shown and False is returned, so
        ' ShowSankou simply does nothing.
        Return bRtn
    End Function

    '------------------------------------------------------------------------------------------------------------
    '処理名　 : 請求締切処理
    '処理説明　: 売上データのD11_URI_HD,D12_URI_BD、得意先マスタM32_TOKSKを読み込み、
    '            ワークテーブルに一括消費税と端数を計算した結果を出力する
    '引数　　 : なし
    '戻り値　 : なし
    '------------------------------------------------------------------------------------------------------------
    Private Sub SubSimeSyori()
        ' Runs the billing close for the selected grid rows. Each failure sets strErrMsg and
        ' exits, and Finally then rolls back an open transaction, calls DeleteUnyo_ProcessingData,
        ' closes the progress form, returns to search mode, re-enables the form and shows the
        ' message last.
        Dim strErrMsg As String = ""
        Dim iRtn As Integer

        'トランザクション
        Dim strSvrTime As String
        Dim strSQL As New StringBuilder
        Dim errtrn As Com01Def.Com01Err
        ' bTran is True only between a successful BeginTrans and Commit, so every Exit Sub in
        ' between leads to RollBack in Finally.
        Dim bTran As Boolean = False
        Dim strMsg As String = ""

        Dim actCon As Control = Nothing
        Dim strName As String

        Dim strPCName As String
        Dim strKey1 As String
        Dim iLp As Integer
        Dim SelectedRanges() As FarPoint.Win.Spread.Model.CellRange
        Dim DsJob As DataSet
        Dim strProcKey As String
        Dim strProcKey2 As String
        Dim strProcId As String

        Try

            'ローカル変数の初期化
            strPCName = ""
            strKey1 = ""

            '実行
            iLp = 0
            ' The loop runs twice. Pass 0 looks up the in-progress entry under the key with the
            ' selected office's Tag, and pass 1 looks it up under the key without an office code;
            ' each pass that finds an entry is handled on its own.
            Do
                If iLp = 0 Then
                    strKey1 = "SIME_SYORI_" & Trim(CType(cboJigyou.SelectedItem.Tag, String))
                Else
                    strKey1 = "SIME_SYORI_"
                End If
                'ダミー（PC名）の取得
                iRtn = FK01_GetUnyoInfoOne("LU10", "", strKey1, strPCName, strErrMsg, "", "", "")
                ' A negative return is failure. Only a return of 0 is treated as an entry found
                ' with strPCName filled; other values skip the check.
                If iRtn < 0 Then
                    strErrMsg = "締切処理中の他端末情報の取得に失敗しました" & vbCrLf & strErrMsg
                    Exit Sub
                End If

                If iRtn = 0 Then
                    'ダミー（PC名）のチェック
                    If strPCName.Trim() = gstrTanmatuName Then
                        '２重起動（同一コンピュータ）の場合
                        '前回強制終了された場合も考えられるので削除
                        DeleteUnyo_ProcessingData()
                    Else
                        '他PCで処理中の場合は確認
                        If MessageBox.Show("他の端末（ PC名：" & strPCName & "）で同じ事業所の請求締切処理を実行中です。" & vbCrLf & _
                              "処理を続行しますか？" & vbCrLf & vbCrLf & _
                              "（処理対象の得意先が重複するとエラーが発生する可能性があります）", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            ' Anything but Yes stops the run; No is the default button, so
                            ' pressing Enter cancels.
                            Exit Sub
                        End If
                    End If
                End If
                iLp = iLp + 1
            Loop While iLp < 2

            '処理稼動情報書き込み
            strProcKey = "LU10"
            strProcKey2 = ""
            strProcId = "SIME_SYORI_" & Trim(CType(cboJigyou.SelectedItem.Tag, String))
            ' Registers this terminal under the office-specific key that pass 0 reads, so another
            ' terminal starting a close for the same office finds it. DeleteUnyo_ProcessingData
            ' runs in Finally on every path after this.
            iRtn = FK01_WriteUnyoInfo(strProcKey, strProcKey2, strProcId, gstrTanmatuName, _
                                  strErrMsg, True, True, "", "", "", "")
            If iRtn < 0 Then
                strErrMsg = "締切処理中の端末情報登録に失敗しました" & vbCrLf & strErrMsg
                Exit Sub
            End If

            '進行状況表示フォーム
            m_frmSyori = New FRM_COM09_001(Me, True, {"ワーク作成", "請求時消費税伝票作成（掛売）", "請求時消費税伝票作成（前受）", "回収予定データ作成", "得意先マスタ更新、請求締切データ更新"})

            '避ける
            Me.Enabled = False

            '対象の得意先（複数行選択のケースもある）をm_SelLstに設定する
            'm_SelLst変数の初期化
            m_SelLst.Clear()

            SelectedRanges = spd1_Main.GetSelections

            ' Every row of every selected range is copied from m_Result in range order, so several
            ' separate ranges give one combined list.
            For RangeIdx As Integer = 0 To SelectedRanges.Length - 1
                With SelectedRanges(RangeIdx)
                    For RowIndex As Integer = .Row To .Row + .RowCount - 1
                        m_SelLst.Add(m_Result(RowIndex))
                    Next
                End With

            Next

            ' Stops before any database work when nothing is selected; Finally still calls
            ' DeleteUnyo_ProcessingData for the entry written above.
            If m_SelLst.Count < 1 Then
                strErrMsg = "選択されていません。"
                Exit Sub
            End If
            '操作ログの出力
            FK01_WriteOpeLog("実行", "請求締切日: " & txtSimeYmd.Text _
                             & ", １行目の請求先コード: " & m_SelLst(0).SEQSK_CD _
                             & ", 指定請求先件数: " & m_SelLst.Count)

            ' With chkKaisyuOnly checked, only the work table and the R13 data are produced; the
            ' ini write, the customer lock, the tax recalculation and the billing data steps are
            ' skipped.
            If Me.chkKaisyuOnly.Checked Then
                'ワークテーブルの作成
                iRtn = MakeWLU10_SEIQ_SIME_2(strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

                ' The work table is built before BeginTrans is called, in both paths.
                errtrn = gcnnMain.BeginTrans()
                If errtrn <> 0 Then
                    strErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Sub
                End If
                bTran = True
                ' Server time is read once and passed to every later step, so all of them receive
                ' the same value.
                strSvrTime = gcnnMain.GetSvrTime(False)

                m_frmSyori.ShowProgress(3, 0, 1)

                iRtn = Insert_R13_KAISYU_YOTEI(strSvrTime, strMsg, strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

                'デフォルトのトランザクション（メイン）にコミットする
                gcnnMain.Commit()
                bTran = False

            Else
                strSvrTime = gcnnMain.GetSvrTime(False)

                'iniファイルに締切日を書き込み(LU10.ini)
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SimeYmd", txtSimeYmd.Text)

                'ワークテーブルの作成
                iRtn = MakeWLU10_SEIQ_SIME_2(strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If
                errtrn = gcnnMain.BeginTrans()
                If errtrn <> 0 Then
                    strErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Sub
                End If
                bTran = True

                ' Reads the current TOKSK_CD and CNTER with UPDLOCK for the customers stored as
                ' DATA_FL 1 work rows, which holds update locks on those master rows until Commit
                ' or RollBack.
                strSQL.Length = 0
                strSQL.AppendLine("SELECT TOKSK_CD, CNTER FROM M32_TOKSK WITH (UPDLOCK) ")
                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" TOKSK_CD IN ")
                strSQL.AppendLine("   (SELECT SEQSK_CD AS TOKSK_CD FROM WLU10_SEIQ_SIME_2 ")
                strSQL.AppendLine("    WHERE ")
                strSQL.AppendLine("     DATA_FL = 1 AND ")
                strSQL.AppendLine("     TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                strSQL.AppendLine("     KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') AND ")
                strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                DsJob = New System.Data.DataSet
                errtrn = gcnnMain.ExecuteAdapter(strSQL.ToString, DsJob, "")
                ' LockErr, Inv and any other non-Ok result each stop with their own message; only
                ' Ok goes on to the per-customer checks.
                Select Case errtrn
                    Case Com01Def.Com01Err.LockErr
                        strErrMsg = "他端末もしくは自端末で処理中のため更新できません（タイムアウト）" & vbCrLf & _
                                    "再度検索から行ってください"
                        Exit Sub
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "対象の得意先は他端末もしくは自端末により削除されています" & vbCrLf & _
                                    "再度検索から行ってください"
                        Exit Sub
                    Case Com01Def.Com01Err.Ok
                        'OK
                        For LpRow As Integer = 0 To m_SelLst.Count - 1
                            Dim rowArr() As DataRow = Nothing
                            ' Each selected customer must be among the locked rows, and a missing
                            ' row means it was deleted after the search; single quotes are doubled
                            ' so the code stays inside the filter literal.
                            rowArr = DsJob.Tables(0).Select("TOKSK_CD = '" & Replace(m_SelLst(LpRow).SEQSK_CD, "'", "''") & "' ")
                            If rowArr.Length = 0 Then
                                strErrMsg = "対象の得意先は他端末もしくは自端末により削除されています" & vbCrLf & _
                                            "再度検索から行ってください"
                                Exit Sub
                            End If

                            ' The CNTER read at search time must still equal the locked value.
                            ' Example: the grid row holds 5 but the master now holds 6, so the
                            ' master was updated since the search and the run stops.
                            If CInt(rowArr(0)!CNTER) <> m_SelLst(LpRow).CNTER Then
                                strErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています" & vbCrLf & _
                                            "(得意先マスタ" & "　" & "得意先コード[" & m_SelLst(LpRow).SEQSK_CD & "])" & vbCrLf & _
                                            "再度検索から行ってください"
                                Exit Sub
                            End If
                        Next

                    Case Else
                        strErrMsg = "得意先マスタのロックに失敗しました" & vbCrLf & _
                                    "再度検索から行ってください"
                        Exit Sub
                End Select

                ' Leaving chkNotRecalc_IkkatuZei unchecked recalculates consumption tax twice,
                ' once for Kake and once for Mae sales, before the R13 step.
                If chkNotRecalc_IkkatuZei.Checked = False Then

                    '掛売上の消費税計算します
                    iRtn = UpdateIkkatuZeiDenpyo_Ikkatu(FKDef.genmGenKakeFl.Kake, strSvrTime, strMsg, strErrMsg)
                    If iRtn <> 0 Then
                        Exit Sub
                    End If

                    '前受売上の消費税も計算します
                    iRtn = UpdateIkkatuZeiDenpyo_Ikkatu(FKDef.genmGenKakeFl.Mae, strSvrTime, strMsg, strErrMsg)
                    If iRtn <> 0 Then
                        Exit Sub
                    End If

                End If

                ' From here the steps run in a fixed order: the R13 data, then clearing and
                ' rebuilding LU10_SEIQ for the company and office, then the M32_TOKSK update. Any
                ' non-zero return stops before Commit.
                m_frmSyori.ShowProgress(3, 0, 1)
                iRtn = Insert_R13_KAISYU_YOTEI(strSvrTime, strMsg, strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

                'Progress表示
                m_frmSyori.ShowProgress(4, 0, 3)
                '請求書データを一旦クリア
                iRtn = Delete_LU10_SEIQ(gstrKaiCd, Trim(CType(cboJigyou.SelectedItem.Tag, String)), strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

                '請求書データ作成
                iRtn = Insert_LU10_SEIQ_Ikkatu(Trim(CType(cboJigyou.SelectedItem.Tag, String)), strSvrTime, strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

                'Progress表示
                m_frmSyori.CountUp(4)
                ' DoEvents lets the progress form handle a cancel click before CancelClicked is
                ' read. Cancelling exits with bTran still True, so Finally rolls back everything
                ' done since BeginTrans.
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました"
                    Exit Sub
                End If

                '得意先マスタ更新
                iRtn = Update_M32_TOKSK_Ikkatu(strSvrTime, strErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

                'Progress表示
                m_frmSyori.CountUp(4)
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました"
                    Exit Sub
                End If

                'デフォルトのトランザクション（メイン）にコミットする
                gcnnMain.Commit()
                bTran = False

                ' strMsg is passed to the tax and R13 steps; if it is not empty after Commit, it
                ' is shown as a warning.
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stTrace.GetFrame(0).GetMethod.Name
        Finally
            '避ける
            If bTran Then
                ' RollBack runs before DeleteUnyo_ProcessingData and before any message box, so
                ' the update locks are released before the user is shown anything.
                gcnnMain.RollBack()
                bTran = False
            End If
            DeleteUnyo_ProcessingData()
            ' Each cleanup step sits in its own Try, so a failure in one does not skip Me.Enabled
            ' = True or the error message.
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                ' Returns the screen to search mode and picks txtSimeYmd as the control to receive
                ' focus.
                SubChangeMode(MyMode.Joken)
                actCon = Me.txtSimeYmd
            Catch ex As Exception
            End Try

            Me.Enabled = True

            Try
                ' For a Panel or GroupBox, focus moves to the next tab stop after it. When the
                ' target is missing or disabled, focus goes to the first tab stop after pnlJoken1.
                If Not (actCon) Is Nothing AndAlso actCon.Enabled Then
                    strName = TypeName(actCon)
                    If strName = "Panel" OrElse strName = "GroupBox" Then
                        'フォームのタブオーダーの最初に移動
                        Call Me.SelectNextControl(actCon, True, True, True, True)
                        Me.ActiveControl.Focus()
                    Else
                        'BaCotrolの場合 
                        actCon.Focus()
                    End If
                Else
                    Call Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                actCon = Nothing
            Catch ex As Exception
            End Try

            ' The error is shown last, after the form is enabled again and focus is set.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "書式変換による出力されるワークテーブルの作成"
    ''' <summary>
    ''' Rebuilds this terminal's rows in WLU10_SEIQ_SIME_2 in five steps and checks the progress
    ''' form's cancel flag after each one. It returns 0 on success and -255 with PO_ErrMsg on
    ''' failure or cancel. It returns 15 with an empty PO_ErrMsg when the database reports Inv for
    ''' the aggregate insert or either update, and callers stop on any non-zero value.
    ''' </summary>
    Private Function MakeWLU10_SEIQ_SIME_2(ByRef PO_ErrMsg As String) As Integer
        Dim IRtn As Integer = -255

        Dim strSQL As New StringBuilder
        Dim errCom As Com01Def.Com01Err
        Dim ForLoopCnt As Integer

        '※処理を中止するかの問い合わせは0-5
        Dim ProgreStart As Integer = 0
        ' ProgreMax is 5, one for each CountUp call: the clear, the customer rows, the aggregate
        ' insert, the IKKATUZEI update and the HASU_ZEI update.
        Dim ProgreMax As Integer = 2 + 2 + 1

        Try
            PO_ErrMsg = ""
            m_frmSyori.ShowProgress(ProgreStart, 0, ProgreMax)
            'ワークテーブルをクリア
            strSQL.Length = 0
            ' Only rows for this terminal and company are deleted, so other terminals' work rows
            ' are kept; every later statement uses the same TANID and KAISYA_CD filter.
            strSQL.Append("DELETE FROM WLU10_SEIQ_SIME_2 WHERE TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            errCom = gcnnMain.RunSql(strSQL.ToString, 0)
            If errCom < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                ' Exit Try jumps past End Try, so IRtn stays -255 and PO_ErrMsg says which step
                ' failed.
                Exit Try
            End If
            'Progress表示
            m_frmSyori.CountUp(ProgreStart)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                Exit Try
            End If
            'ワークテーブルに請求先コードの追加
            For ForLoopCnt = 0 To m_SelLst.Count - 1
                strSQL.Length = 0
                strSQL.AppendLine("INSERT INTO WLU10_SEIQ_SIME_2 ")
                strSQL.AppendLine("(TANID, KAISYA_CD, SEQSK_CD, DATA_FL, TOKSK_CNTER, TAX_HSU_FL) VALUES ")
                strSQL.AppendLine("('" & Replace(gstrTanmatu, "'", "''") & "','" & Replace(gstrKaiCd, "'", "''") & "','" & Replace(m_SelLst(ForLoopCnt).SEQSK_CD, "'", "''") & "',1 ," & m_SelLst(ForLoopCnt).CNTER & "," & CType(m_SelLst(ForLoopCnt).TAX_HSU_FL, Integer) & ")")
                errCom = gcnnMain.RunSql(strSQL.ToString, 0)
                If errCom < 0 Then
                    PO_ErrMsg = "ワークテーブルの請求先コード追加に失敗しました"
                    Exit Try
                End If
            Next ForLoopCnt
            'Progress表示
            m_frmSyori.CountUp(ProgreStart)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                Exit Try
            End If
            'ワークテーブルに一括消費税計算（書式変換）したデータと実消費税計算データとの差額を算出
            strSQL.Length = 0
            ' Aggregate rows are stored with DATA_FL 2. The join reads WK without a DATA_FL
            ' filter, and at this point the table holds only the DATA_FL 1 rows for this terminal.
            ' Example: a customer with sales lines at ZEIRIT 10 and 8 gets two DATA_FL 2 rows,
            ' each with its own summed ZEIOFF and ZEI.
            strSQL.AppendLine("INSERT INTO WLU10_SEIQ_SIME_2 ")
            strSQL.AppendLine("(TANID, KAISYA_CD,  ")
            strSQL.AppendLine(" SEQSK_CD, ")
            strSQL.AppendLine(" DATA_FL, ")
            strSQL.AppendLine(" GENKAKE_FL, ")
            strSQL.AppendLine(" TAX_HSU_FL,")
            strSQL.AppendLine(" ZEIRIT, ")
            strSQL.AppendLine(" KAZEI_CD, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" ZEI  ")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & Replace(gstrTanmatu, "'", "''") & "','" & Replace(gstrKaiCd, "'", "''") & "', ")
            strSQL.AppendLine(" WK.SEQSK_CD,")
            strSQL.AppendLine(" 2,")
            strSQL.AppendLine(" UH.GENKAKE_FL, ")
            strSQL.AppendLine(" WK.TAX_HSU_FL,")
            strSQL.AppendLine(" UB.ZEIRIT AS ZEIRIT, ")
            strSQL.AppendLine(" UB.KAZEI_CD AS KAZEI_CD, ")
            strSQL.AppendLine(" SUM(UB.ZEIOFF) AS ZEIOFF, ")
            strSQL.AppendLine(" SUM(UB.ZEI) AS ZEI ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" WLU10_SEIQ_SIME_2 AS WK ")
            strSQL.AppendLine(" INNER JOIN D11_URI_HD AS UH ON ")
            strSQL.AppendLine("  (UH.SEQSK_CD = WK.SEQSK_CD AND ")
            strSQL.AppendLine("   UH.KAISYA_CD = WK.KAISYA_CD) ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            ' Only sales closed on the entered date with TAX_PROC_FL 0, marked Sumi, and of Kake
            ' or Mae kind are summed; lines numbered at or above gunyTAX_LAST_LINE_NO are left
            ' out.
            strSQL.AppendLine(" UH.SIME_YMD = '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
            strSQL.AppendLine(" UH.TAX_PROC_FL = " & 0 & " AND ")
            strSQL.AppendLine(" UH.GENKAKE_FL IN (" & FKDef.genmGenKakeFl.Kake & "," & FKDef.genmGenKakeFl.Mae & ") AND ")
            strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
            strSQL.AppendLine(" UB.LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ")
            strSQL.AppendLine(" WK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" WK.SEQSK_CD, ")
            strSQL.AppendLine(" UH.GENKAKE_FL, ")
            strSQL.AppendLine(" WK.TAX_HSU_FL, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT ")

            errCom = gcnnMain.RunSql(strSQL.ToString, 0)
            If errCom <> 0 Then
                If errCom = Com01Def.Com01Err.Inv Then
                    IRtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "売上データの読み込みに失敗しました。"
                Exit Try
            End If
            'Progress表示
            m_frmSyori.CountUp(ProgreStart)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                Exit Try
            End If

            '一括消費税の更新
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE WLU10_SEIQ_SIME_2 SET ")
            strSQL.AppendLine(" IKKATUZEI = (CASE TAX_HSU_FL")
            ' Rounding is chosen per row by TAX_HSU_FL. For Up, adding 0.99 away from zero and
            ' then truncating rounds any fraction of 0.005 or more away from zero. Example: ZEIOFF
            ' 1234 at ZEIRIT 10 gives 123.40, then 124.39, then 124; -123.40 gives -124. An exact
            ' 123.00 stays 123.
            strSQL.AppendLine(" WHEN " & FKDef.genmTaxHsuFl.Up & " THEN ( ROUND(ROUND( (ZEIOFF*ZEIRIT / 100.0000) + (0.99) * SIGN(ZEIOFF*ZEIRIT / 100.0000), 2),0,1))  ")
            ' For Down, the third ROUND argument 1 truncates toward zero. Example: 123.9 becomes
            ' 123 and -123.9 becomes -123.
            strSQL.AppendLine(" WHEN " & FKDef.genmTaxHsuFl.Down & " THEN ( ROUND( (ZEIOFF*ZEIRIT / 100.0000) , 0, 1) )  ")
            ' Any other TAX_HSU_FL rounds to the nearest whole number, and SQL Server's ROUND
            ' sends halves away from zero. Example: 123.50 becomes 124 and 123.49 becomes 123.
            strSQL.AppendLine(" ELSE ( ROUND( (ZEIOFF*ZEIRIT / 100.0000) , 0) ) END) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_FL = 2 AND ")
            strSQL.AppendLine(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            errCom = gcnnMain.RunSql(strSQL.ToString, 0)
            If errCom <> 0 Then
                If errCom = Com01Def.Com01Err.Inv Then
                    IRtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "一括消費税の更新に失敗しました"
                Exit Try
            End If
            'Progress表示
            m_frmSyori.CountUp(ProgreStart)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                Exit Try
            End If

            '端数税の更新
            strSQL.Length = 0
            ' HASU_ZEI is the tax on the summed amount minus the sum of the line taxes. Example:
            ' ZEIOFF 1234 at ZEIRIT 10 rounded Down gives IKKATUZEI 123; if the lines' ZEI total
            ' 121, HASU_ZEI is 2.
            strSQL.AppendLine("UPDATE WLU10_SEIQ_SIME_2 SET ")
            strSQL.AppendLine(" HASU_ZEI = (IKKATUZEI-ZEI) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_FL = 2 AND ")
            strSQL.AppendLine(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            errCom = gcnnMain.RunSql(strSQL.ToString, 0)
            If errCom <> 0 Then
                If errCom = Com01Def.Com01Err.Inv Then
                    IRtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "端数税の更新に失敗しました"
                Exit Try
            End If
            'Progress表示
            m_frmSyori.CountUp(ProgreStart)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                Exit Try
            End If

            ' Reached only when all five steps succeed and no cancel was seen.
            IRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stTrace.GetFrame(0).GetMethod.Name
        End Try

        Return IRtn
    End Function
#End Region

End Class
