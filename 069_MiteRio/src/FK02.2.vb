' Looks up company-scoped master rows for suppliers (parent rows of M42_SIRSK), delivery
' destinations (M33_NOUNYUSAKI) and direct-ship destinations (M34_CHOKUSOSAKI), either through the
' FRM_FK02_001 picker dialog or by reading one row directly. Each search builds a SQL string. In
' display mode it stores that string without its SELECT keyword in gstrFK02_Sql, presets filter
' fields in a global record, shows the dialog modally and reads gblnFK02_Select afterwards. In
' data mode it runs the query through gcnnMain.ExecuteAdapter and copies the first row into that
' same global record. Return codes are 0 (found or selected), 100 (no selection), 15 (no row) and
' -255 (failure).
Imports System.Data.SqlClient

Partial Public Module FK02

#Region " 値の設定・取得 "

    ' 画面処理モード

    ' 初画面表示行(マスタコード)

#End Region

#Region " ＳＱＬ分(取得処理) "

    ' ************************************************************************************************
    '　機能　：　仕入先データ検索
    '
    '　引数　：　[I]     (String)      PI_SihskCd        仕入先コード
    '            [I]     (Boolean)     PI_ShowDisp       True=画面表示 , False= データ取得
    '            [I]     (FK02Siyokbn) PI_SiyoKbnCond    使用区分データ, Default=全て
    '            [I]     (String)      PI_JigyouCd       空白でなければ事業フィルタ
    '
    '　戻値  ：
    '
    '   注  ：  画面から呼ぶ
    ' ************************************************************************************************
    Public Function FK02_Search_Sihsk(PI_SihskCd As String,
                                      PI_ShowDisp As Boolean,
                                      Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                      Optional PI_JigyouCd As String = "",
                                      Optional PI_GaikokuCheckOn As Integer = 0,
                                      Optional PI_GaikokuLockOn As Integer = 0) As Integer
        ' ローカル変数
        Dim strSQL As String
        ' Starts as Nothing so the Finally block can tell whether a DataSet still needs disposing.
        Dim dstRead As DataSet = Nothing
        Dim fwnFK02_001 As FRM_FK02_001 = Nothing
        Dim intRet As Integer
        Dim strMsg As String

        ' -255 stays the result for a read failure or an exception, because only the dialog,
        ' no-data and success branches overwrite intRet.
        FK02_Search_Sihsk = -255
        intRet = -255
        ' A non-empty strMsg at Finally is what triggers the warning box, so it must start empty.
        strMsg = ""

        Try

            ' The mode is set before either path runs; in data mode it is passed to SetSirskRec,
            ' which then takes its else branch and fills the payee fields from the supplier
            ' columns.
            genmFK02_Mode = FK02Mode.Sihsk
            ' Leading and trailing blanks are dropped before the code is quoted into the SQL text.
            PI_SihskCd = Trim(PI_SihskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Trimmed here and always cleared in Finally, so the caller must set it again before
            ' each call that should use it.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            ' Clears the shared result record first, so an empty or failed search leaves no fields
            ' from the previous call.
            gusrFK02_Sihsk.Initialize()

            strSQL = ""

            If PI_ShowDisp = False Then

                ' SELECT句
                strSQL = strSQL & "SELECT SK.*, "

            End If

            ' IsNull turns a missing offset customer into '', so SetSirskRec's String cast on this
            ' column never meets DBNull.
            strSQL = strSQL & " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "

            ' FROM句
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M42_SIRSK AS SK "
            strSQL = strSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            ' The company filter sits in the ON clause, so the LEFT JOIN keeps suppliers that have
            ' no matching customer row; doubling quotes turns a code like A'1 into 'A''1' in the
            ' text.
            strSQL = strSQL & " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' WHERE句
            strSQL = strSQL & "WHERE"
            ' Every WHERE fragment ends in AND so the next one can follow; the company condition
            ' added last carries no AND and closes the chain.
            strSQL = strSQL & " SK.OYA_FL = 1 AND"

            If PI_ShowDisp = False Then
                ' An exact code match is added only in data mode; in display mode the stored SQL
                ' has no code filter.
                strSQL = strSQL & " SK.SIRSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND"
            End If

            ' FK02Siyokbn.SiyoAll, the default, adds no condition, so rows of every use state are
            ' returned.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then

                ' 使用区分がONのみのデータを対象
                strSQL = strSQL & " SK.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then

                ' 使用区分がOFFのみのデータを対象
                strSQL = strSQL & " SK.SIYO_KBN = 0 AND"

            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then

                ' 使用区分がONか停止のデータを対象
                strSQL = strSQL & " (SK.SIYO_KBN = 1 OR SK.SIYO_KBN = 2) AND"

            End If

            ' Terminates the AND chain, so any later condition has to start with its own AND.
            strSQL = strSQL & " SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                ' 画面表示あり

                ' 選択がなされければNG
                gblnFK02_Select = False
                ' Because the SELECT keyword was only added in data mode, this text begins at the
                ' IsNull column, and whatever reads gstrFK02_Sql has to put its own select list in
                ' front of it.
                gstrFK02_Sql = strSQL
                gusrFK02_Sihsk.JIGYOU_CD = PI_JigyouCd
                ' In display mode the foreign-flag values are only handed over in the record; no
                ' GAIKOKU_FL condition is added to the SQL on this path.
                gusrFK02_Sihsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Sihsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn

                ' FK02起動（ポップアップ）
                fwnFK02_001 = New FRM_FK02_001
                ' ShowDialog blocks until the picker closes, so gblnFK02_Select is read only after
                ' the user has finished.
                fwnFK02_001.ShowDialog()
                fwnFK02_001.Dispose()
                fwnFK02_001 = Nothing

                ' The flag was reset to False just before the dialog opened, so only a selection
                ' made in this dialog session yields 0.
                If gblnFK02_Select = True Then
                    intRet = 0
                Else
                    intRet = 100
                End If

            Else

                ' 画面表示なし（データ検索のみ）

                ' 外国チェック
                If PI_GaikokuCheckOn <> 0 Then
                    ' Bit example: PI_GaikokuCheckOn = 3 gives " SK.GAIKOKU_FL = 1 OR
                    ' SK.GAIKOKU_FL = 0", 2 gives only the foreign condition, and 1 gives only the
                    ' domestic one.
                    Dim gaikokufl_jyouken = ""
                    ' bit1:国内 bit2:国外 （フラグが立ってる場合は検索対象）
                    If ((PI_GaikokuCheckOn And 2) > 0) Then
                        ' 国外のみ
                        gaikokufl_jyouken = " SK.GAIKOKU_FL = 1"
                    End If
                    If ((PI_GaikokuCheckOn And 1) > 0) Then
                        ' 国内のみ
                        If gaikokufl_jyouken <> "" Then
                            ' OR is inserted only when the foreign condition already exists, so a
                            ' lone domestic condition has no leading OR.
                            gaikokufl_jyouken = gaikokufl_jyouken & " OR "
                        End If
                        gaikokufl_jyouken = gaikokufl_jyouken & " SK.GAIKOKU_FL = 0"
                    End If
                    ' The parentheses keep the OR inside one condition when it is ANDed after the
                    ' company filter.
                    strSQL = strSQL & " AND (" & gaikokufl_jyouken & ") "
                End If

                dstRead = New DataSet

                ' データ取得
                Select Case gcnnMain.ExecuteAdapter(strSQL, dstRead, "")

                    ' Inv is treated as no matching row and returns 15 without a message.
                    Case Com01Def.Com01Err.Inv

                        ' 対象となるデータが存在しない
                        intRet = 15

                    ' Only the first returned row is used; if several rows match, the others are
                    ' ignored.
                    Case Com01Def.Com01Err.Ok

                        ' 取得レコードをグローバル変数に設定
                        SetSirskRec(dstRead.Tables(0).Rows(0), genmFK02_Mode, gusrFK02_Sihsk)

                        ' Disposed here and set to Nothing, so the Finally block does not dispose
                        ' it a second time.
                        dstRead.Dispose()
                        dstRead = Nothing

                        intRet = 0

                    ' Any other result keeps intRet at -255 and shows this message in Finally.
                    Case Else
                        strMsg = "仕入先マスタの読み込みに失敗しました。"
                End Select

            End If


        Catch ex As Exception
            ' エラー
            Dim er As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is the current method, so the message adds this module's
            ' type and method name after the exception text.
            strMsg = ex.Message & vbCrLf & vbCrLf & er.GetMethod().ReflectedType.ToString() & vbCrLf & er.GetMethod().Name
        Finally
            gusrFK02_SirskCdTop = ""

            Try
                ' Still set only if ShowDialog threw before the normal Dispose ran.
                If fwnFK02_001 IsNot Nothing Then
                    fwnFK02_001.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                ' Covers the no-data, failure and exception paths; the success branch has already
                ' disposed it.
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' Shown inside Finally, so the user sees the message before the function returns its
            ' code.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FK02_Search_Sihsk = intRet

    End Function

    ' ************************************************************************************************
    '　機能　：　SQL取得項目を既定の変数に取り込む
    '
    '　引数　：　[I]     (DataRow)     PI_dtRow         SQL結果
    '            [O]     (gtypSirsk_Rec) PO_SirskRec    SQL取得項目
    '
    '　戻値  ：
    '
    '   注  ：  直接呼ばないこと
    ' ************************************************************************************************
    Public Sub SetSirskRec(ByRef PI_dtRow As DataRow, PI_Mode As FK02Mode,
            ByRef PO_SirskRec As gtypSirsk_Rec)

        ' The record is ByRef, so every assignment lands directly in the caller's variable, such
        ' as gusrFK02_Sihsk.
        With PO_SirskRec
            ' Resets the record so no field keeps a value from an earlier row.
            .Initialize()

            ' CType of a DBNull column to String throws, so a NULL in any of these columns ends
            ' the caller's search in its Catch block with an error message.
            .SIRSK_CD = CType(PI_dtRow("SIRSK_CD"), String).Trim
            .SIRSK_NM1 = CType(PI_dtRow("SIRSK_NM1"), String).Trim
            .SIRSK_NM2 = CType(PI_dtRow("SIRSK_NM2"), String).Trim
            .SIRSK_RM = CType(PI_dtRow("SIRSK_RM"), String).Trim
            .JIGYOU_CD = CType(PI_dtRow("JIGYOU_CD"), String).Trim
            .EIG_TNT_CD = CType(PI_dtRow("EIG_TNT_CD"), String).Trim
            .SIRSK_SYUBETU = CType(PI_dtRow("SIRSK_SYUBETU"), String).Trim

            ' In Sirsk mode the row must carry separate payee columns; in any other mode the
            ' supplier is copied in as its own payee.
            If PI_Mode = FK02Mode.Sirsk Then
                .SIHSK_CD = CType(PI_dtRow("SIHSK_CD"), String).Trim
                .SIHSK_NM1 = CType(PI_dtRow("SIHSK_NM1"), String).Trim
                .SIHSK_NM2 = CType(PI_dtRow("SIHSK_NM2"), String).Trim
                .SIHSK_RM = CType(PI_dtRow("SIHSK_RM"), String).Trim
            Else
                .SIHSK_CD = CType(PI_dtRow("SIRSK_CD"), String).Trim
                .SIHSK_NM1 = CType(PI_dtRow("SIRSK_NM1"), String).Trim
                .SIHSK_NM2 = CType(PI_dtRow("SIRSK_NM2"), String).Trim
                .SIHSK_RM = CType(PI_dtRow("SIRSK_RM"), String).Trim
            End If

            ' Numeric columns are converted straight into the FKDef enums without range checks.
            .SIME_TYPE = CType(PI_dtRow("SIME_TYPE"), FKDef.genmSimeType)
            .KAISYU_CD_TUDO = CType(PI_dtRow("KAISYU_CD_TUDO"), String).Trim
            .SIME_YMD1 = CType(PI_dtRow("SIME_YMD1"), Integer)
            .KAISYU_CD1 = CType(PI_dtRow("KAISYU_CD1"), String).Trim
            .SIME_YMD2 = CType(PI_dtRow("SIME_YMD2"), Integer)
            .KAISYU_CD2 = CType(PI_dtRow("KAISYU_CD2"), String).Trim
            .SIME_YMD3 = CType(PI_dtRow("SIME_YMD3"), Integer)
            .KAISYU_CD3 = CType(PI_dtRow("KAISYU_CD3"), String).Trim
            .YAYOI_HJO = CType(PI_dtRow("YAYOI_HJO"), String).Trim
            .BUGYO_TORISK = CType(PI_dtRow("BUGYO_TORISK"), String).Trim
            .DAIJIN_HJO = CType(PI_dtRow("DAIJIN_HJO"), String).Trim

            .SOUSAI_TOKSK_CD = CType(PI_dtRow("SOUSAI_TOKSK_CD"), String).Trim
            ' The query wraps this column in IsNull, so it is '' rather than DBNull when no
            ' customer matches.
            .SOUSAI_TOKSK_RM = CType(PI_dtRow("SOUSAI_TOKSK_RM"), String).Trim

            .TAX_PROC_FL = CType(PI_dtRow("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            .TAX_HSU_FL = CType(PI_dtRow("TAX_HSU_FL"), FKDef.genmTaxHsuFl)

            .TEGATA_SITE = CType(PI_dtRow("TEGATA_SITE"), Integer)
            .KOZA_CD = CType(PI_dtRow("KOZA_CD"), String).Trim
            .TESUURYO_FL = CType(PI_dtRow("TESUURYO_FL"), FKDef.genmTesuuryoFl)

            .FB_FL = CType(PI_dtRow("FB_FL"), FKDef.genmFbFl)
            ' The FB_ string fields are assigned without Trim, so any padding stored in the
            ' columns is kept.
            .FB_BANK_CD = CType(PI_dtRow("FB_BANK_CD"), String)
            .FB_BANK_NM = CType(PI_dtRow("FB_BANK_NM"), String)
            .FB_BANK_KN = CType(PI_dtRow("FB_BANK_KN"), String)
            .FB_SITEN_CD = CType(PI_dtRow("FB_SITEN_CD"), String)
            .FB_SITEN_NM = CType(PI_dtRow("FB_SITEN_NM"), String)
            .FB_SITEN_KN = CType(PI_dtRow("FB_SITEN_KN"), String)
            .FB_KOZA_NO = CType(PI_dtRow("FB_KOZA_NO"), String)
            .FB_KOZA_SYU = CType(PI_dtRow("FB_KOZA_SYU"), FKDef.genmKozaSyu)
            .FB_KOZA_KN = CType(PI_dtRow("FB_KOZA_KN"), String)
            .FB_TAKO_FL = CType(PI_dtRow("FB_TAKO_FL"), FKDef.genmFbTakoFl)
            .FB_TESURYO_FL = CType(PI_dtRow("FB_TESURYO_FL"), FKDef.genmFbTesuryoFl)
            .FB_TESURYO = CType(PI_dtRow("FB_TESURYO"), Decimal)
            .FB_FURI_HOU_FL = CType(PI_dtRow("FB_FURI_HOU_FL"), FKDef.genmFbFuriHouFl)

            ' 使用区分
            .SIYO_KBN = CType(PI_dtRow("SIYO_KBN"), FKDef.genmSiyoKbn)
            ' ToString returns "" for DBNull, so this is the one string field here that tolerates
            ' a NULL column.
            .SHA_SIM_YMD = PI_dtRow("SHA_SIM_YMD").ToString.Trim

        End With

    End Sub

    ' ************************************************************************************************
    '　機能　：　納入先データ検索
    '
    '　引数　：　[I]     (String)      PI_TokskCd     得意先コード
    '            [I]     (String)      PI_NounyuCd    納入先コード
    '            [I]     (Boolean)     PI_ShowDisp    True=画面表示 , False= データ取得
    '            [I]     (FK02Siyokbn) PI_SiyoKbnCond 使用区分状況, Default=全て
    '            [I]     (String)      PI_JigyouCd    空白でなければ事業フィルタ
    '
    '　戻値  ：
    '
    '   注  ：  画面から呼ぶ
    ' ************************************************************************************************
    Public Function FK02_Search_Nounyusaki(PI_TokskCd As String, PI_NounyuCd As String, PI_ShowDisp As Boolean,
                                            Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                            Optional PI_JigyouCd As String = "") As Integer
        ' ローカル変数
        Dim strSQL As String
        ' Nothing until data mode creates it, which lets Finally decide whether to dispose it.
        Dim dstRead As DataSet = Nothing
        Dim fwnFK02_001 As FRM_FK02_001 = Nothing
        Dim intRet As Integer
        Dim strMsg As String

        ' -255 remains the result for a read failure or an exception.
        FK02_Search_Nounyusaki = -255
        intRet = -255
        strMsg = ""

        Try
            PI_TokskCd = Trim(PI_TokskCd)
            PI_NounyuCd = Trim(PI_NounyuCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Trimmed before use and cleared in Finally, like the supplier version.
            gusrFK02_NounyuCdTop = Trim(gusrFK02_NounyuCdTop)

            ' Clears the shared delivery-destination record so a failed search leaves no stale
            ' fields.
            gusrFK02_Nounyu.Initialize()

            strSQL = ""

            If PI_ShowDisp = False Then

                ' SELECT句
                strSQL = strSQL & "SELECT "

            End If

            ' The column list is explicit and shared by both modes; only the SELECT keyword
            ' depends on the mode.
            strSQL = strSQL & " NN.TOKSK_CD,"
            strSQL = strSQL & " NN.NOUNYU_CD,"
            strSQL = strSQL & " NN.NOUNYU_KM,"
            strSQL = strSQL & " NN.NOUNYU_NM1,"
            strSQL = strSQL & " NN.NOUNYU_NM2,"
            strSQL = strSQL & " NN.NOUNYU_RM,"
            strSQL = strSQL & " NN.POST_NO,"
            strSQL = strSQL & " NN.ADR1,"
            strSQL = strSQL & " NN.ADR2,"
            strSQL = strSQL & " NN.ADR3,"
            strSQL = strSQL & " NN.ADR4,"
            strSQL = strSQL & " NN.TELNO,"
            strSQL = strSQL & " NN.FAXNO,"
            strSQL = strSQL & " NN.JIGYOU_CD, "
            strSQL = strSQL & " NN.GOTANTOU, "
            strSQL = strSQL & " NN.SIYO_KBN, "
            ' The joined short name falls back to '' when the customer row is missing.
            strSQL = strSQL & " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M33_NOUNYUSAKI AS NN "
            strSQL = strSQL & "LEFT JOIN M32_TOKSK AS TK ON "
            ' The company match uses the table's own column here, unlike the supplier query, which
            ' compares against gstrKaiCd.
            strSQL = strSQL & " NN.TOKSK_CD = TK.TOKSK_CD AND NN.KAISYA_CD = TK.KAISYA_CD "

            ' WHERE句
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' In data mode only NOUNYU_CD, the use state and the company are matched;
                ' PI_TokskCd is not part of this WHERE.
                strSQL = strSQL & " NN.NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND"
            End If

            ' Only On and Off add a filter here; any other value, SiyoOnTeisi included, adds no
            ' condition.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then

                ' 使用区分がONのみのデータを対象
                strSQL = strSQL & " NN.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then

                ' 使用区分がOFFのみのデータを対象
                strSQL = strSQL & " NN.SIYO_KBN = 0 AND"

            End If

            ' Final condition without a trailing AND, which closes the chain built above.
            strSQL = strSQL & " NN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                ' 画面表示あり

                genmFK02_Mode = FK02Mode.Nounyu

                ' 選択がなされければNG
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The customer and business codes reach the dialog only through this shared
                ' record.
                gusrFK02_Nounyu.TOKSK_CD = PI_TokskCd
                gusrFK02_Nounyu.JIGYOU_CD = PI_JigyouCd

                ' FK02起動（ポップアップ）
                fwnFK02_001 = New FRM_FK02_001
                ' The function waits here until the modal picker closes.
                fwnFK02_001.ShowDialog()
                fwnFK02_001.Dispose()
                fwnFK02_001 = Nothing

                ' 0 means a row was picked; 100 means the dialog closed without a selection.
                If gblnFK02_Select = True Then
                    intRet = 0
                Else
                    intRet = 100
                End If

            Else

                ' 画面表示なし（データ検索のみ）

                dstRead = New DataSet

                ' データ取得
                Select Case gcnnMain.ExecuteAdapter(strSQL, dstRead, "")

                    ' No matching row returns 15 and shows no message.
                    Case Com01Def.Com01Err.Inv

                        ' 対象となるデータが存在しない
                        intRet = 15

                    Case Com01Def.Com01Err.Ok

                        ' Copies only the first row; NULL in any String column throws and is
                        ' reported through the Catch block.
                        With gusrFK02_Nounyu
                            .TOKSK_CD = CType(dstRead.Tables(0).Rows(0)("TOKSK_CD"), String).Trim
                            .NOUNYU_CD = CType(dstRead.Tables(0).Rows(0)("NOUNYU_CD"), String).Trim
                            .NOUNYU_NM1 = CType(dstRead.Tables(0).Rows(0)("NOUNYU_NM1"), String).Trim
                            .NOUNYU_NM2 = CType(dstRead.Tables(0).Rows(0)("NOUNYU_NM2"), String).Trim
                            .NOUNYU_RM = CType(dstRead.Tables(0).Rows(0)("NOUNYU_RM"), String).Trim
                            .POST_NO = CType(dstRead.Tables(0).Rows(0)("POST_NO"), String).Trim
                            .FAXNO = CType(dstRead.Tables(0).Rows(0)("FAXNO"), String).Trim
                            .ADR1 = CType(dstRead.Tables(0).Rows(0)("ADR1"), String).Trim
                            .ADR2 = CType(dstRead.Tables(0).Rows(0)("ADR2"), String).Trim
                            .ADR3 = CType(dstRead.Tables(0).Rows(0)("ADR3"), String).Trim
                            .ADR4 = CType(dstRead.Tables(0).Rows(0)("ADR4"), String).Trim
                            .TELNO = CType(dstRead.Tables(0).Rows(0)("TELNO"), String).Trim
                            .JIGYOU_CD = CType(dstRead.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim
                            .GOTANTOU = CType(dstRead.Tables(0).Rows(0)("GOTANTOU"), String).Trim
                            ' The numeric use state is cast to FKDef.genmSiyoKbn without
                            ' validation.
                            .SIYO_KBN = CType(dstRead.Tables(0).Rows(0)("SIYO_KBN"), FKDef.genmSiyoKbn)
                        End With

                        ' Disposed early and set to Nothing so Finally skips it.
                        dstRead.Dispose()
                        dstRead = Nothing

                        intRet = 0

                    ' Other results keep -255 and raise this message in Finally.
                    Case Else
                        strMsg = "納入先マスタの読み込みに失敗しました。"
                End Select

            End If

        Catch ex As Exception
            ' エラー
            Dim er As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this method, so its type and name follow the exception text.
            strMsg = ex.Message & vbCrLf & vbCrLf & er.GetMethod().ReflectedType.ToString() & vbCrLf & er.GetMethod().Name
        Finally
            ' Always cleared, whatever the outcome, so each caller sets it again before the next
            ' call.
            gusrFK02_NounyuCdTop = ""

            Try
                ' Only set if ShowDialog threw before its normal disposal.
                If fwnFK02_001 IsNot Nothing Then
                    fwnFK02_001.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                ' Disposes the DataSet on the no-data, failure and exception paths.
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' The message box appears before the return value reaches the caller.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FK02_Search_Nounyusaki = intRet

    End Function

    ' ************************************************************************************************
    '　機能　：　直送先データ検索
    '
    '　引数　：　[I]     (String)      PI_SirskCd   仕入先コード
    '            [I]     (String)      PI_ChokusoCd 直送先コード
    '            [I]     (Boolean)     PI_ShowDisp  True=画面表示 , False= データ取得
    '            [I]     (FK02Siyokbn) PI_SiyoKbnCond 使用区分状況, Default=全て
    '            [I]     (String)      PI_JigyouCd    空白でなければ事業フィルタ
    '
    '　戻値  ：
    '
    '   注  ：  画面から呼ぶ
    ' ************************************************************************************************
    Public Function FK02_Search_Chokuso(PI_SirskCd As String, PI_ChokusoCd As String, PI_ShowDisp As Boolean,
                                            Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                            Optional PI_JigyouCd As String = "") As Integer
        ' ローカル変数
        Dim strSQL As String
        ' Kept as Nothing until data mode needs it, so Finally knows what to dispose.
        Dim dstRead As DataSet = Nothing
        Dim fwnFK02_001 As FRM_FK02_001 = Nothing
        Dim intRet As Integer
        Dim strMsg As String

        ' -255 is left as the result for read failures and exceptions.
        FK02_Search_Chokuso = -255
        intRet = -255
        strMsg = ""

        Try
            PI_SirskCd = Trim(PI_SirskCd)
            PI_ChokusoCd = Trim(PI_ChokusoCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Trimmed now and reset in Finally, so it lasts for one call only.
            gusrFK02_ChokusoCdTop = Trim(gusrFK02_ChokusoCdTop)

            ' Resets the shared direct-ship record before either path fills it.
            gusrFK02_Chokuso.Initialize()

            strSQL = ""

            If PI_ShowDisp = False Then

                ' SELECT句
                strSQL = strSQL & "SELECT "

            End If

            ' Column list used by both modes; the dialog path receives it without SELECT.
            strSQL = strSQL & " CS.SIRSK_CD,"
            strSQL = strSQL & " CS.CHOKUSO_CD,"
            strSQL = strSQL & " CS.CHOKUSO_KM,"
            strSQL = strSQL & " CS.CHOKUSO_NM1,"
            strSQL = strSQL & " CS.CHOKUSO_NM2,"
            strSQL = strSQL & " CS.CHOKUSO_RM,"
            strSQL = strSQL & " CS.POST_NO,"
            strSQL = strSQL & " CS.ADR1,"
            strSQL = strSQL & " CS.ADR2,"
            strSQL = strSQL & " CS.ADR3,"
            strSQL = strSQL & " CS.ADR4,"
            strSQL = strSQL & " CS.TELNO,"
            strSQL = strSQL & " CS.FAXNO,"
            strSQL = strSQL & " CS.JIGYOU_CD, "
            strSQL = strSQL & " CS.SIYO_KBN, "
            ' The supplier short name becomes '' when no supplier row joins.
            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M34_CHOKUSOSAKI AS CS "
            strSQL = strSQL & "LEFT JOIN M42_SIRSK AS SK ON "
            ' The join matches supplier code and company through the two tables' own columns.
            strSQL = strSQL & " CS.SIRSK_CD = SK.SIRSK_CD AND CS.KAISYA_CD = SK.KAISYA_CD "

            ' WHERE句
            strSQL = strSQL & "WHERE"

            If PI_ShowDisp = False Then
                ' In data mode the match is on CHOKUSO_CD, use state and company; PI_SirskCd is
                ' not in this WHERE.
                strSQL = strSQL & " CS.CHOKUSO_CD = '" & Replace(PI_ChokusoCd, "'", "''") & "' AND"
            End If

            ' Only On and Off narrow the rows; every other value adds no condition.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then

                ' 使用区分がONのみのデータを対象
                strSQL = strSQL & " CS.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then

                ' 使用区分がOFFのみのデータを対象
                strSQL = strSQL & " CS.SIYO_KBN = 0 AND"

            End If

            ' Closing condition of the AND chain; it carries no trailing AND.
            strSQL = strSQL & " CS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                ' 画面表示あり

                genmFK02_Mode = FK02Mode.Chokuso

                ' 選択がなされければNG
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The supplier and business codes are passed to the dialog through the shared
                ' record.
                gusrFK02_Chokuso.SIRSK_CD = PI_SirskCd
                gusrFK02_Chokuso.JIGYOU_CD = PI_JigyouCd

                ' FK02起動（ポップアップ）
                fwnFK02_001 = New FRM_FK02_001
                ' Blocks until the picker closes, and only then is the selection flag checked.
                fwnFK02_001.ShowDialog()
                fwnFK02_001.Dispose()
                fwnFK02_001 = Nothing

                If gblnFK02_Select = True Then
                    intRet = 0
                Else
                    intRet = 100
                End If

            Else

                ' 画面表示なし（データ検索のみ）

                dstRead = New DataSet

                ' データ取得
                Select Case gcnnMain.ExecuteAdapter(strSQL, dstRead, "")

                    ' No matching row returns 15 silently.
                    Case Com01Def.Com01Err.Inv

                        ' 対象となるデータが存在しない
                        intRet = 15

                    Case Com01Def.Com01Err.Ok

                        ' Only the first row is copied; a NULL String column throws into the Catch
                        ' block.
                        With gusrFK02_Chokuso
                            .SIRSK_CD = CType(dstRead.Tables(0).Rows(0)("SIRSK_CD"), String).Trim
                            .CHOKUSO_CD = CType(dstRead.Tables(0).Rows(0)("CHOKUSO_CD"), String).Trim
                            .CHOKUSO_NM1 = CType(dstRead.Tables(0).Rows(0)("CHOKUSO_NM1"), String).Trim
                            .CHOKUSO_NM2 = CType(dstRead.Tables(0).Rows(0)("CHOKUSO_NM2"), String).Trim
                            .CHOKUSO_RM = CType(dstRead.Tables(0).Rows(0)("CHOKUSO_RM"), String).Trim
                            .POST_NO = CType(dstRead.Tables(0).Rows(0)("POST_NO"), String).Trim
                            .ADR1 = CType(dstRead.Tables(0).Rows(0)("ADR1"), String).Trim
                            .ADR2 = CType(dstRead.Tables(0).Rows(0)("ADR2"), String).Trim
                            .ADR3 = CType(dstRead.Tables(0).Rows(0)("ADR3"), String).Trim
                            .ADR4 = CType(dstRead.Tables(0).Rows(0)("ADR4"), String).Trim
                            .TELNO = CType(dstRead.Tables(0).Rows(0)("TELNO"), String).Trim
                            .FAXNO = CType(dstRead.Tables(0).Rows(0)("FAXNO"), String).Trim
                            .JIGYOU_CD = CType(dstRead.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim
                            .SIYO_KBN = CType(dstRead.Tables(0).Rows(0)("SIYO_KBN"), FKDef.genmSiyoKbn)
                        End With

                        ' Disposed here so the Finally block does not dispose it again.
                        dstRead.Dispose()
                        dstRead = Nothing

                        intRet = 0

                    ' Any other result leaves -255 and shows this message.
                    Case Else
                        strMsg = "直送先マスタの読み込みに失敗しました。"
                End Select

            End If

        Catch ex As Exception
            ' エラー
            Dim er As StackFrame = New StackTrace().GetFrame(0)
            ' The current method's type and name are appended to the exception text.
            strMsg = ex.Message & vbCrLf & vbCrLf & er.GetMethod().ReflectedType.ToString() & vbCrLf & er.GetMethod().Name
        Finally
            ' Cleared on every exit path so the value cannot carry over to the next search.
            gusrFK02_ChokusoCdTop = ""

            Try
                ' Non-Nothing only if ShowDialog threw before its normal disposal.
                If fwnFK02_001 IsNot Nothing Then
                    fwnFK02_001.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                ' Handles the DataSet left undisposed on the no-data, failure and exception paths.
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' The warning is raised after cleanup and before the result code is returned.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FK02_Search_Chokuso = intRet

    End Function

#End Region

End Module
