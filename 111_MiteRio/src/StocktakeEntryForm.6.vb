' Checks the warehouse and stocktake date entered on the header, loads each item's book stock into
' the shared list m_Meisai, fills the grid, and switches the screen into detail-entry mode.
' BeginAddItems drives the flow: it clears state with HensuuClear_On_DataInput, then runs
' ErrCheck_Add_1, which calls GetZenTanaYmd and finally GetMeisaiData. Only after that does it set
' the header fields and call SetSpdFromList. SubModeInit goes the other way, from detail entry
' back to warehouse entry. Most methods collect an error text and a focus control, show the
' message in Finally, and so never pass exceptions to the caller.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

#Region "変数定義"

    ' 画面名

    ' 現在のセル行位置

    ' 現在のセル列位置

    ' 現在明細にアクティブになっているコントロール

    ' 画面モード

    ' 画面起動時の権限

    ' 採番データ

    ' 倉庫マスタの読み込み情報(Dim ***_Recで構造体を宣言している）
    ' 担当者マスタクラス

#End Region

    Private Sub BeginAddItems()
        Dim strMsgAddition As String = ""
        Dim PO_FocusCtl As System.Windows.Forms.Control = Nothing

        Try
            ' The form is disabled while checks and loading run, and Finally always re-enables it,
            ' even after an exception.
            Me.Enabled = False

            ' 制御変数クリア
            HensuuClear_On_DataInput()

            ' 倉庫コード、日付チェック
            If ErrCheck_Add_1(PO_FocusCtl, strMsgAddition) <> 0 Then
                ' ErrCheck_Add_1 has already set the message and the control to focus, so the
                ' Finally block only has to display and focus them.
                Exit Try
            End If

            ' －－－－－－－－－－－－－－－－－－－－－－－－－
            ' 入力値設定
            ' －－－－－－－－－－－－－－－－－－－－－－－－－
            ' 伝票番号
            With Me.txtDenNo
                ' When the numbering method is manual input, the slip number is left blank for the
                ' user. Otherwise it is prefilled with the number reserved in m_Saiban.
                If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                    .Text = ""
                Else
                    .Text = CStr(m_Saiban.DEN_NO)
                End If
                ' Clearing Modified stops the change-check logic from treating the program's own
                ' prefill as a user edit.
                .Modified = False
            End With

            ' 営業担当者
            With Me.txtTanCd
                ' The warehouse's sales rep is used only when the input-rep setting is Master and
                ' the warehouse record has a non-blank rep code. In every other case the logged-in
                ' input user is used.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master AndAlso _
                    Trim(m_Souko.EIG_TNT_CD) <> "" Then
                    .Text = Trim(m_Souko.EIG_TNT_CD)
                Else
                    .Text = FK01.gstrInpMan
                End If
                .Modified = False
            End With
            ' 担当者マスタから担当者の読込、名称のセット、抽出項目の退避
            If FK02.FK02_Search_Tanto(Me.txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                Exit Try
            End If
            ' 担当者マスタレコード設定
            Me.m_Tanto = FK02.gusrFK02_Tanto
            With Me.m_Tanto
                Me.lblTanRm.Text = .TAN_RM.Trim()
                Me._businessNameLabel.Text = .JIGYOU_RM
            End With

            ' 納品書摘要コードコントロール
            With Me.txtTekiCd
                .Text = ""
                .Modified = False   ' 変更点が無かった時に次にフォーカスを移す際に警告ダイアログの表示を行わないようにクリア
            End With
            ' 納品書摘要名コントロール
            Me.txtTekiNm1.Text = ""
            Me.txtTekiNm2.Text = ""

            ' This fills the grid from the rows GetMeisaiData put into m_Meisai during
            ' ErrCheck_Add_1, so the check must run first.
            If SetSpdFromList(m_Meisai, strMsgAddition) <> 0 Then
                Exit Try
            End If


            ' 画面状態設定
            SubChangeMode(MyMode.AddDetail)

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message adds the declaring type and
            ' method name to the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgAddition = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            Me.Enabled = True

            ' フォーカスセット
            Try
                ' Focus goes to the control named by the failed check. With no control named, it
                ' moves to the next control inside _gridPanel.
                If (PO_FocusCtl IsNot Nothing) AndAlso (PO_FocusCtl.Enabled = True) Then
                    ' 入力チェックエラーのコントロールが指定されている場合はそこにフォーカス設定
                    PO_FocusCtl.Focus()
                Else
                    ' フォーカス先指定がない場合は次の項目にフォーカスを移す(チェックは無し)
                    Com09.SetFocusToNextControl(Me, _gridPanel, True, True, True)
                End If
                PO_FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If strMsgAddition <> "" Then
                ' エラーがあればエラー表示
                MessageBox.Show(strMsgAddition, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    Private Sub SubModeInit()

        ' エラー追加メッセージ
        Dim strMsgAddition As String = ""
        Dim PO_FocusCtl As System.Windows.Forms.Control = Nothing

        Try
            ' Only AddDetail is handled. In any other mode the method just moves focus within
            ' _headerPanel.
            Select Case m_Mode
                Case MyMode.AddDetail
                    ' 納品書(入力)モードは
                    ' 倉庫指定(追加1)へ移行する
                    If btnF5.Enabled = True Then
                        ' Confirmation is asked only while F5 is enabled. Answering No keeps the
                        ' current mode, and because no focus control is set, focus moves to the
                        ' next header control.
                        If MessageBox.Show("入力内容を破棄し、倉庫指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Try
                        End If
                    End If
                    ' 画面状態設定
                    SubChangeMode(MyMode.AddKey)
                    ' After returning to key entry, the cursor is placed on the warehouse code so
                    ' the user can pick a new one.
                    PO_FocusCtl = Me.txtSoukoCd
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgAddition = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally

            ' -------------------------------------------
            ' フォーカスセット
            ' -------------------------------------------
            Try
                If (PO_FocusCtl IsNot Nothing) AndAlso (PO_FocusCtl.Enabled = True) Then
                    ' 入力チェックエラーのコントロールが指定されている場合はそこにフォーカス設定
                    PO_FocusCtl.Focus()
                Else
                    ' フォーカス先指定がない場合は次の項目にフォーカスを移す(チェックは無し)
                    Com09.SetFocusToNextControl(Me, _headerPanel, True, True, True)
                End If
                PO_FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If strMsgAddition <> "" Then
                ' エラーがあればエラー表示
                MessageBox.Show(strMsgAddition, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub HensuuClear_On_DataInput()

        ' エラー追加メッセージ
        Dim strMsgAddition As String = ""

        Try
            ' 入力コントロールの入力禁止解除
            Dim ctlHd As System.Windows.Forms.Control = _headerPanel
            ' The header inputs are re-enabled and their modified flags cleared, so a new entry
            ' starts with no pending-change warnings.
            SetChildCtrlEnabled(ctlHd, True)

            ' 入力コントロールうち変更フラグがセットされている可能性のあるコントロールの変更フラグ解除
            InitChildCtrlModified(_headerPanel)

            ' -1 for both means no grid cell is current.
            m_curRow = -1
            m_curCol = -1

            ' Any floating cell editor still open is hidden and forgotten, so it cannot write into
            ' the grid after its rows are removed.
            If m_curEditor IsNot Nothing Then
                ' 現在表示されているエディタコントロールがあれば非表示にして
                ' エディタコントロールを記憶している変数をクリア
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' The list and the grid are emptied together, which keeps m_Meisai and the rows of
            ' spd1_Main in step.
            m_Meisai.Clear()

            ' 明細行削除
            spd1_Main.RowCount = 0

            ' 画面権限クリア
            m_GamenKyoka.Initialize()

            ' その他情報クリア
            m_NskNew.Initialize()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgAddition = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If strMsgAddition <> "" Then
                ' エラーがあればエラー表示
                MessageBox.Show(strMsgAddition, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 追加モード(モード1)のエラーチェック処理
    ''' </summary>
    ''' <param name="PO_FocusCtl">[OUT]エラー発生時にフォーカス設定するコントロール</param>
    ''' <returns>0:正常終了、それ以外はエラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer
        Dim lngSoukoCount As Integer
        Dim intRtn As Integer
        Dim strKessanYmd As String = ""
        Dim NskHd As New List(Of StockMovementSlips.MovementHeader)

        Try
            ' Starting at -255 means every Exit Try before the final assignment returns an error.
            ' Only full success sets 0.
            ErrCheck_Add_1 = -255
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' 運用情報の取得
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            '----------------------------------------------------------------
            ' 入力された値で倉庫マスターデータの存在チェックを行う
            ' 　無い場合はエラーメッセージを表示(フォーカスも制御する)
            '----------------------------------------------------------------
            If txtSoukoCd.Text = "" Then
                PO_FocusCtl = Me.txtSoukoCd
                PO_ErrMsg = "倉庫を入力して下さい。"
                Exit Try
            End If
            lngSoukoCount = FK02.FK02_Search_Souko(Me.txtSoukoCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", -1)
            ' Any nonzero count stops the check with focus on the warehouse code, but only 15 gets
            ' a message here. For other codes the message stays empty.
            If lngSoukoCount <> 0 Then
                PO_FocusCtl = Me.txtSoukoCd
                If lngSoukoCount = 15 Then
                    PO_ErrMsg = "入力された倉庫コードは存在しません。"
                End If
                Exit Try
            End If

            ' 倉庫マスタのレコードを保持
            Me.m_Souko = FK02.gusrFK02_Souko
            With Me.m_Souko


                '----------------------------------------------------------------
                ' 倉庫エリア倉庫コードの存在チェックを行った場合の代表倉庫コードを
                ' コントロールに設定
                '----------------------------------------------------------------
                txtSoukoCd.Text = .SOUKO_CD
                ' 変更点クリア(変更点整合処理により共通項目に複写される場合があるため)
                txtSoukoCd.Modified = False

                lblSoukoRm.Text = .SOUKO_RM
                ' The previous stocktake date shown here is used later: the date check below
                ' compares against this label after removing its slashes.
                lblZenTanaYmd.Text = Com06.ToYMDFormat(GetZenTanaYmd(Me.m_Souko.SOUKO_CD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            End With


            '----------------------------------------------------------------
            ' 棚卸日の整合性チェックを行う
            '----------------------------------------------------------------
            If Not txtDenYmd.Value.HasValue Then
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "棚卸日を入力して下さい。"
                Exit Try
            Else
                ' 入力最小年月日のチェック（棚卸日） 
                If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > txtDenYmd.Text Then
                    PO_FocusCtl = Me.txtDenYmd
                    PO_ErrMsg = "棚卸日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
                ' 入力最大年月日のチェック（棚卸日） 
                If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso txtDenYmd.Text > FK01.gunyINP_MAX_YMD Then
                    PO_FocusCtl = Me.txtDenYmd
                    PO_ErrMsg = "棚卸日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
                ' 棚卸日 >= 前回棚卸日でない場合はエラー
                If Replace(lblZenTanaYmd.Text, "/", "") > txtDenYmd.Text Then
                    PO_FocusCtl = Me.txtDenYmd
                    PO_ErrMsg = "棚卸日には前回棚卸日以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            ' This fills strKessanYmd with the closing date matching the stocktake date. Only -100
            ' gets an explanatory message, and any other nonzero result just refocuses the date.
            intRtn = FK01.FK01_CalcKessanYmd(txtDenYmd.Text, strKessanYmd)
            If intRtn <> 0 Then
                ' エラーの場合、フォーカスセット
                PO_FocusCtl = Me.txtDenYmd

                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbNewLine & "棚卸日に入力することはできません。"
                End If
                Exit Try
            End If

            ' 棚卸日と決算期の日を比較する
            If Mid(Com06.Com06_DDto99(Me.txtDenYmd.Text), 7, 2) <> Mid(Com06.Com06_DDto99(strKessanYmd), 7, 2) Then
                intRtn = MessageBox.Show("棚卸日が決算日の日と異なりますが、このまま続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If intRtn <> DialogResult.Yes Then
                    PO_FocusCtl = Me.txtDenYmd
                    Exit Try
                End If
            End If


            ' 商品範囲チェック（F >= T）
            If Trim(Me.txtHinCd_Fr.Text) <> "" AndAlso Trim(Me.txtHinCd_To.Text) <> "" AndAlso _
                Trim(Me.txtHinCd_Fr.Text) > Trim(Me.txtHinCd_To.Text) Then
                PO_FocusCtl = Me.txtHinCd_To
                PO_ErrMsg = "商品の範囲指定が不正です。"
                Exit Try
            End If

            ' GetMeisaiData returns 15 when nothing matches and -255 on other failures. Either way
            ' its message is passed up and focus goes to the date.
            intRtn = GetMeisaiData(PO_ErrMsg)
            If intRtn <> 0 Then
                PO_FocusCtl = Me.txtDenYmd
                Exit Try
            End If

            ' 正常終了
            ErrCheck_Add_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 棚卸伝票の基となる前回棚卸伝票の伝票日を取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <returns>前回棚卸伝票の伝票日</returns>
    Private Function GetZenTanaYmd(ByVal PI_SoukoCd As String) As String
        ' Returns the latest slip date among headers with slip type '713' for the given warehouse
        ' and company, or "" when it cannot get one. It shows its own warning for read failures
        ' rather than returning them to the caller.
        Dim strRtn As String = ""
        Dim strErrMsg As String = ""

        Dim intRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim swSet As DataSet = Nothing
        Try
            strSQL = ""
            strSQL = strSQL & "SELECT "
            ' Because of MAX wrapped in ISNULL, the query yields a single row even when no slip
            ' matches, and DEN_YMD is then ''.
            strSQL = strSQL & " ISNULL(MAX(NSH.DEN_YMD), '') AS DEN_YMD "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D41_NYUSYU_HD AS NSH "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " NSH.DENKU_CD = '713' AND "
            ' Single quotes are doubled before being embedded in the SQL text, so a code such as
            ' O'K becomes 'O''K' in the query.
            strSQL = strSQL & " NSH.SYUSOUKO_CD = '" & Replace(Trim(PI_SoukoCd), "'", "''") & "' AND "
            strSQL = strSQL & " NSH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            swSet = New DataSet
            ' SQL実行
            intRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, swSet, "")
            If intRtn <> Com01Def.Com01Err.Ok Then
                ' Inv returns "" without any message. Any other failure shows a read-error message
                ' in Finally and also returns "".
                If intRtn = Com01Def.Com01Err.Inv Then
                    Exit Try
                Else
                    strErrMsg = "前回棚卸日の取得に失敗しました。" & vbCrLf & _
                        "（入出庫データヘッダの読み込みエラー）"
                    Exit Try
                End If
            End If
            ' Only the first row is read, which is enough because the aggregate query yields one
            ' row.
            strRtn = CStr(swSet.Tables(0).Rows(0).Item("DEN_YMD")).Trim
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed in Finally, so it is released whether the read succeeds,
                ' fails or throws.
                If swSet IsNot Nothing Then
                    swSet.Dispose()
                    swSet = Nothing
                End If
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                'エラーがあればエラー表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return strRtn
    End Function

    ''' <summary>
    ''' Rebuilds m_Meisai from the query made by MakeSqlRead, one entry per result row that is kept.
    ''' The grid itself is not touched here. It returns 0 on success, 15 when no data matches, and
    ''' -255 otherwise, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function GetMeisaiData(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim swSet As DataSet = Nothing
        Dim stM As typMeisai
        Dim j As Integer

        Try
            GetMeisaiData = -255
            PO_ErrMsg = ""

            ' 追加時にここへ来るはずなので、明細テーブルはクリア
            m_Meisai.Clear()

            '-------------------------------------------------------
            ' SELECT用SQL文（SELECT文そのもの）を作成
            '-------------------------------------------------------
            strSQL = MakeSqlRead()
            ' SQL実行

            swSet = New DataSet
            intRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, swSet, "")
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.Inv Then
                    ' 15 signals "no matching data", the same code the warehouse search uses for
                    ' not found.
                    GetMeisaiData = 15
                    PO_ErrMsg = "指定された倉庫・商品分類・商品抜粋条件に一致するﾃﾞｰﾀが存在しません。" & vbNewLine & "条件を再設定してください。"
                    Exit Try
                Else
                    PO_ErrMsg = "倉庫別商品在庫マスタ、商品マスタ、倉庫商品累計の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            '-------------------------------------------------------
            ' SELECT文の結果(DataTable)をListに変換
            '-------------------------------------------------------
            With swSet.Tables(0)
                For j = 0 To .Rows.Count - 1
                    ' 帳簿在庫数0を除外にチェックが入っているときは件数に数えずスキップ
                    If chkJogaiTyoboSurZero.Checked AndAlso CDec(.Rows(j)("RUIKEI_SUR")) = 0 Then
                        Continue For
                    End If

                    ' stM is used without New, so it is a value type. Initialize resets it for
                    ' each row, and each Add stores a separate copy.
                    stM.Initialize()

                    stM.HIN_CD = CStr(.Rows(j).Item("HIN_CD")).Trim
                    stM.HIN_NM1 = CStr(.Rows(j).Item("HIN_NM")).Trim
                    stM.KIKAKU = CStr(.Rows(j).Item("HIN_NM2")).Trim

                    ' 1商品複数ロット
                    If LotRadio.Checked Then
                        ' Lot fields are read only in per-lot mode. Otherwise they keep their
                        ' Initialize values, and the query need not return these columns.
                        stM.LOT_NO = CStr(.Rows(j).Item("LOT_NO")).Trim
                        stM.LOT_RENBAN = CInt(.Rows(j).Item("LOT_RENBAN"))
                        stM.LOT_G_TANKA_FL = CStr(.Rows(j).Item("LOT_G_TANKA_FL")).Trim
                        stM.LOT_GENTANKA_SUR = CDec(.Rows(j).Item("LOT_GENTANKA_SUR"))
                        stM.LOT_GENTANKA_JUR = CDec(.Rows(j).Item("LOT_GENTANKA_JUR"))
                    End If

                    stM.TANI_NM = CStr(.Rows(j).Item("TANI_NM")).Trim
                    stM.TYOUBO_SUR = CDec(.Rows(j).Item("RUIKEI_SUR"))
                    ' The counted values start equal to the book values, with a gap of 0. For
                    ' example, a book quantity of 12 gives a counted quantity of 12 and a gap of 0
                    ' until the user edits the row.
                    stM.TANA_SUR = stM.TYOUBO_SUR
                    stM.GAP_SUR = 0
                    stM.TYOUBO_JUR = CDec(.Rows(j).Item("RUIKEI_JUR"))
                    stM.TANA_JUR = stM.TYOUBO_JUR
                    stM.GAP_JUR = 0

                    ' Only the three named costing methods get their own label. Every other value,
                    ' including unexpected ones, is shown as standard cost.
                    Select Case CInt(.Rows(j).Item("GENKA_HOU"))
                        Case FKDef.genmGenkaHou.LastSir
                            stM.GENKA_HOU_NM = "最終仕入"
                        Case FKDef.genmGenkaHou.SoukoMovingAvg
                            stM.GENKA_HOU_NM = "倉移動平均"
                        Case FKDef.genmGenkaHou.MonthAvg
                            stM.GENKA_HOU_NM = "月別総平均"
                        Case Else
                            stM.GENKA_HOU_NM = "標準原価"
                    End Select

                    stM.BIKOU = ""
                    stM.CHECK_MK = False

                    stM.HIN_SYU_CD = CStr(.Rows(j).Item("HIN_SYU_CD_NSK")).Trim
                    stM.Hin_HGEN_TNK_NUKI = CDec(.Rows(j).Item("HGEN_TNK_NUKI"))

                    ' 原単価はレコードの単価区分に応じて選択する
                    If CStr(.Rows(j).Item("G_TANKA_FL")) = "K" Then
                        stM.Hin_HGEN_TNK_NUKI = CDec(.Rows(j).Item("HGEN_JUR_TNK_NUKI"))
                    Else
                        stM.Hin_HGEN_TNK_NUKI = CDec(.Rows(j).Item("HGEN_TNK_NUKI"))
                    End If

                    stM.Hin_SUR_ZAI_TNK = CDec(.Rows(j).Item("Hin_SUR_ZAI_TNK"))
                    stM.Hin_JUR_ZAI_TNK = CDec(.Rows(j).Item("Hin_JUR_ZAI_TNK"))
                    stM.Hin_TANI_JUR = CDec(.Rows(j).Item("TANI_JUR"))
                    stM.Hin_HIRI_SUR = CDec(.Rows(j).Item("HIRI_SUR"))

                    ' The raw column values are converted to the enums so later calculations can
                    ' branch on the costing method and the amount-rounding flag.
                    stM.Hin_GENKA_HOU = CType(.Rows(j).Item("GENKA_HOU"), FKDef.genmGenkaHou)
                    stM.Hin_KNG_HSU_FL = CType(.Rows(j).Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)
                    stM.Hin_G_TANKA_FL = CStr(.Rows(j).Item("G_TANKA_FL"))

                    stM.R31_RUIKEI_ZEIOFF = CDec(.Rows(j).Item("RUIKEI_ZEIOFF"))

                    m_Meisai.Add(stM)
                Next
            End With


            ' Reached only after every kept row has been added. If the conversion throws part way
            ' through, the result stays -255 and m_Meisai holds the rows added so far.
            GetMeisaiData = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed in Finally, so it is released on every path, including
                ' the error returns above.
                If swSet IsNot Nothing Then
                    swSet.Dispose()
                    swSet = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
    End Function

End Class
