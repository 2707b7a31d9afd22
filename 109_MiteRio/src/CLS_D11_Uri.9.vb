' Builds SQL statements from the sales header and body structures, runs them through
' m_Com01.RunSql, and turns the result codes into messages. The header UPDATE writes every header
' field and also works out TOTAL_KIN and LINE_CNT from the body rows in PI_HdStruct.Bd. The header
' DELETE and body INSERT are keyed by company code and data number. Each function starts with a
' result of -255 and sets it to 0 only when the statement succeeds. Otherwise it leaves the reason
' in PO_ErrMsg, and exceptions are caught and reported the same way.
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports System.Text

Partial Public Class CLS_D11_Uri

#Region "売上データヘッダ(D11_URI_HD)の更新"
    ''' <summary>
    ''' 売上データヘッダの更新
    ''' </summary>
    ''' <param name="PI_HdStruct"></param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Update_D11_URI_HD(ByRef PI_HdStruct As gtypUriHd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer           'DB用リターン値

        Dim intRecCnt As Integer        'レコード数
        intRecCnt = 0

        ' The whole UPDATE statement is built here one line per SET clause. Every clause except
        ' the CNTER one ends with a comma, so a new column must be added before CNTER and must
        ' keep its trailing comma.
        Dim sbSelect As StringBuilder = New StringBuilder()
        '-------------------------
        '戻り値(初期値:更新失敗)
        '-------------------------
        Update_D11_URI_HD = -255

        ' Every failure path below uses Exit Try, so control drops past End Try with the preset
        ' -255 result still in place and the reason in PO_ErrMsg.
        Try
            PO_ErrMsg = ""
            '****************************************************************
            '売上データヘッダを更新する
            '*** データ項目   ｺﾒﾝﾄ      ***
            '*** ------------------------***
            '***          : 売上日付 ***
            '****************************************************************
            sbSelect.Length = 0
            ' Text values go through Com06_ForSql and are placed between quotes. Those written
            ' with N' are SQL Server Unicode literals, which keeps non-ASCII names, addresses and
            ' remarks intact. Numeric and flag fields are joined in unquoted as their string form.
            sbSelect.AppendLine("UPDATE D11_URI_HD SET ")
            sbSelect.AppendLine(" SETL_YMD = '" & Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ") '決済日
            sbSelect.AppendLine(" MON_SIMYMD = '" & Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ") '完納月末支払月
            sbSelect.AppendLine(" DEN_YMD = '" & Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ") '伝票発行日
            sbSelect.AppendLine(" HAIT_YMD = '" & Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ") '配達日
            sbSelect.AppendLine(" TIKU_CD = '" & Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ") '地区コード
            sbSelect.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ") '伝票No
            sbSelect.AppendLine(" SEQSK_CD = '" & Com06_ForSql(PI_HdStruct.SEQSK_CD, False) & "', ") '請求書発行先SEQ
            sbSelect.AppendLine(" TOKSK_CD = '" & Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ") '得意先ｺｰﾄﾞ
            sbSelect.AppendLine(" TOKSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ") '得意先名１
            sbSelect.AppendLine(" TOKSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ") '得意先名２
            sbSelect.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ") '御担当名
            sbSelect.AppendLine(" GENKAKE_FL = " & CStr(PI_HdStruct.GENKAKE_FL) & ", ") '原掛ﾌﾗｸﾞ
            sbSelect.AppendLine(" TAX_PROC_FL = " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ") '伝票金額-消費税算出処理区分(0:税計算する 1:計算しない)
            sbSelect.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ") '受注データNo
            ' The order number is trimmed and then right-aligned to nine characters, so "123 " is
            ' stored as six spaces followed by "123". The body INSERT pads JYU_NO the same way,
            ' which keeps header and body values in the same shape.
            sbSelect.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim().PadLeft(9), False) & "', ") '受注番号
            sbSelect.AppendLine(" TOKSK_TNO = N'" & Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ") '得意先担当者№
            sbSelect.AppendLine(" TAN_CD = '" & Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ") '担当コード
            sbSelect.AppendLine(" BUKA_CD = '" & Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ") '部課コード
            sbSelect.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ") '事業所コード
            sbSelect.AppendLine(" KENMEI = N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ") '件名
            sbSelect.AppendLine(" NOUNYU_CD = '" & Com06_ForSql(PI_HdStruct.NOUNYU_CD, False) & "', ") '納入先コード
            sbSelect.AppendLine(" NOUNYU_NM1 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ") '納入先名１
            sbSelect.AppendLine(" NOUNYU_NM2 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ") '納入先名２
            sbSelect.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ") '郵便番号
            sbSelect.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ") '住所１
            sbSelect.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ") '住所２
            sbSelect.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ") '住所３
            sbSelect.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ") '住所４
            sbSelect.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ") 'TEL番号
            sbSelect.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ") 'FAX番号
            sbSelect.AppendLine(" NOUNYU_GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ") '納入先ご担当名
            sbSelect.AppendLine(" SIME_YMD = '" & Com06_ForSql(PI_HdStruct.SIME_YMD, False) & "', ") '出荷確定日
            sbSelect.AppendLine(" KEIJO_FL = " & CStr(PI_HdStruct.KEIJO_FL) & ", ") '計上ﾌﾗｸﾞ
            sbSelect.AppendLine(" TEKI_CD = '" & Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ") '摘要コード
            sbSelect.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ") '摘要名１
            sbSelect.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ") '摘要名２
            sbSelect.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_HdStruct.TUKA_CD, False) & "', ") '通貨コード
            sbSelect.AppendLine(" RATE = " & PI_HdStruct.RATE & ", ") 'レート
            sbSelect.AppendLine(" SHIP_VIA = N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ") '運送会社
            sbSelect.AppendLine(" VESSEL_NAME_TITLE = N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ") '船名項目(VESSEL NAME)
            sbSelect.AppendLine(" VESSEL_NAME = N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ") '船名値
            sbSelect.AppendLine(" HAIFU_SUMI_FL = " & PI_HdStruct.HAIFU_SUMI_FL & ", ") '配布済フラグ
            sbSelect.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ") '備考(消しません)
            sbSelect.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ") 'チェックフラグ
            sbSelect.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ") '伝票単位フラグ
            sbSelect.AppendLine(" PACKLIST_FL = " & PI_HdStruct.PACKLIST_FL & ", ") 'Packlist単位フラグ
            sbSelect.AppendLine(" INVOICE_FL = " & PI_HdStruct.INVOICE_FL & ", ") 'Invoice単位フラグ
            sbSelect.AppendLine(" TENSO_FL = " & CStr(PI_HdStruct.TENSO_FL) & ", ") '転送ﾌﾗｸﾞ
            sbSelect.AppendLine(" SEIQ_FL = " & PI_HdStruct.SEIQ_FL & ", ") '請求完了フラグ
            '2011/05/30 追加 ----------------------------------------------------------------- START
            Dim lngLINE_CNT As Integer = 0
            ' TOTAL_KIN is not read from the header structure; it is summed from the body rows
            ' below, so the stored header total follows whatever body rows the caller passes in
            ' Bd.
            Dim decTotal_kin As Decimal = 0 '2012.09.14 売上テーブル（ヘッダ）の「合計金額」が更新されていない 追加 
            ' Every body row in Bd is visited. When Bd is empty the loop does nothing and the
            ' header gets TOTAL_KIN 0 and LINE_CNT 0.
            For cnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(cnt)
                    ' Only rows marked Add or Upd are considered. A row with any other KousinSiji
                    ' value adds nothing to either the total or the line count, even when it is
                    ' not deleted.
                    If .KousinSiji = CLS_D11_Uri.enmKouSiji.Add Or _
                       .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd Then     ' 更新対象データ
                        If Not .DelChk Then
                            ' Rows flagged DelChk are left out of the total. For example, two live
                            ' rows with ZEIOFF 1000 and IKKATUZEI 80, and ZEIOFF 500 and IKKATUZEI
                            ' 40, give a TOTAL_KIN of 1620.
                            decTotal_kin = decTotal_kin + (.ZEIOFF + .IKKATUZEI)  '2012.09.14 売上テーブル（ヘッダ）の「合計金額」が更新されていない 追加 
                        End If

                        '３．値引以外の行数を算出
                        If Not .DelChk Then
                            ' A live row with DENKU_CD "991" or "992" is always counted as a line.
                            ' Any other code is counted only when its line number is under the
                            ' limit checked below.
                            If .DENKU_CD = "991" Or .DENKU_CD = "992" Then                             '変更 2011/12/21
                                lngLINE_CNT += 1
                            Else

                                '４．業務課稟議No[1390]1回目改修指示書No[1-6-23]追伸)行数
                                '   ・伝区コードのコード体系が I/F値・";"違いの為
                                '     システム定数から」値引の伝区コードの有り無しをチェック 必要あり
                                If .LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then         '2018.08.17  ※仮実装
                                    lngLINE_CNT += 1
                                End If

                            End If

                        End If
                    End If
                End With
            Next
            ' CStr turns the decimal total into the SQL literal. TOTAL_KIN and LINE_CNT are placed
            ' after the loop because both depend on the full pass over Bd.
            sbSelect.AppendLine(" TOTAL_KIN = " & CStr(decTotal_kin) & ", ") 'ヘッダー合計金額
            sbSelect.AppendLine(" LINE_CNT = " & CStr(lngLINE_CNT) & ", ")   '明細行数
            '2011/05/30 追加 ----------------------------------------------------------------- END
            sbSelect.AppendLine(" MNT_PG_ID = '" & Com06_ForSql(FK01.gstrPgID, False) & "', ") '更新ﾌﾟﾛｸﾞﾗﾑID
            sbSelect.AppendLine(" MNT_PC_NM = N'" & Com06_ForSql(FK01.gstrTanmatuName, False) & "', ") '更新PC名
            ' MNT_YMD and CHG_YMD both receive the same PI_MntYmd string, so the two columns
            ' always match after this update.
            sbSelect.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ") '更新日時
            sbSelect.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ") '更新日時
            sbSelect.AppendLine(" INPMAN = '" & Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ") '入力者
            ' The counter is raised from its stored value inside the statement, so each successful
            ' update adds exactly one whatever the structure holds. It is the last SET clause and
            ' so has no trailing comma.
            sbSelect.AppendLine(" CNTER = (CNTER + 1) ")            '更新回数
            sbSelect.AppendLine("WHERE ")
            ' The row is found by DATA_NO together with KAISYA_CD. DATA_NO is joined in unquoted
            ' as a number, and the company code is quoted.
            sbSelect.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")   'データNo
            sbSelect.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ") '会社コード

            ' RunSql returns a status code, and intRecCnt is passed in to receive the number of
            ' affected rows. That count is checked after the status is known to be zero.
            Select Case m_Com01.RunSql(sbSelect.ToString(), intRecCnt)
                ' LockErr is tested before the general nonzero case so that a lock conflict gets
                ' its own message; moving it below Is <> 0 would hide it behind the generic
                ' failure text.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Is <> 0
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            ' A zero status with no affected rows means no header matched the key pair. This is
            ' still treated as a failure, so the result stays at -255.
            If intRecCnt = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try
            End If

            ' Reached only when the statement ran cleanly and touched at least one row.
            Update_D11_URI_HD = 0

        Catch oExcept As Exception
            ' Frame 0 of a StackTrace created here is this method itself. The message therefore
            ' holds the exception text, a blank line, the declaring class name and the method
            ' name.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            Exit Try
        End Try

    End Function


    ''' <summary>
    ''' 売上データヘッダの削除
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Delete_D11_URI_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        '-------------------------
        '戻り値(初期値:更新失敗)
        '-------------------------
        Delete_D11_URI_HD = -255

        ' The same -255 default and Exit Try pattern apply: only a clean run of the DELETE reaches
        ' the line that sets 0.
        Try
            PO_ErrMsg = ""

            '物理削除
            Dim sbSelect As String = ""
            sbSelect &= "DELETE FROM D11_URI_HD "
            sbSelect &= "WHERE "
            sbSelect &= " DATA_NO = " & PI_DataNo & " AND "
            ' The header row is removed outright by company code and data number. No other table
            ' is touched here, so any related body rows are left to the caller.
            sbSelect &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            ' A literal 0 is passed where the update passes a row counter, and no row count is
            ' checked afterwards. A DELETE that matches no row therefore still ends with 0 when
            ' RunSql reports success.
            Select Case m_Com01.RunSql(sbSelect, 0)
                ' Lock conflicts are separated from other nonzero codes, mirroring the update, and
                ' both messages name the data number that was targeted.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Is <> 0
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            ' Success here means only that the statement ran, not that a row existed.
            Delete_D11_URI_HD = 0

        Catch oExcept As Exception
            ' Same reporting as the update: exception text plus the class and name of the current
            ' method taken from frame 0.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            Exit Try
        End Try
    End Function
#End Region

#Region "売上データボディ(D12_URI_BD)の登録"
    ''' <summary>
    ''' 売上データボディの登録
    ''' </summary>
    ''' <param name="PI_KaisyaCd"></param>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PI_BdStruct"></param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Insert_D12_URI_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PI_BdStruct As gtypUriBd,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer           'DB用リターン値

        ' The INSERT text is assembled in one builder: first the column list, then a VALUES list
        ' that must match it position by position.
        Dim sbSelect As StringBuilder = New StringBuilder()

        '-------------------------
        '戻り値(初期値:更新失敗)
        '-------------------------
        Insert_D12_URI_BD = -255

        ' As in the header functions, the result stays at -255 unless the INSERT finishes without
        ' an error code.
        Try
            PO_ErrMsg = ""

            '****************************************************************
            '売上データボディを登録する
            '*** 項目名 SQL SERVER  ｺﾒﾝﾄ        ***
            '*** -------------------------------***
            '***          : デー  日付 ***
            '****************************************************************
            sbSelect.Length = 0
            ' Columns and values are paired only by order. Adding, removing or reordering a column
            ' here requires the same change at the same position in the VALUES block, or values
            ' will land in the wrong columns or the statement will fail.
            sbSelect.AppendLine("INSERT INTO D12_URI_BD (")
            sbSelect.AppendLine(" KAISYA_CD, ")
            sbSelect.AppendLine(" DATA_NO, ")
            sbSelect.AppendLine(" MEI_SEQ, ")
            sbSelect.AppendLine(" LINE_NO, ")
            sbSelect.AppendLine(" DENKU_CD, ")
            sbSelect.AppendLine(" JDATA_NO, ")
            sbSelect.AppendLine(" JYU_NO, ")
            sbSelect.AppendLine(" JMEI_SEQ, ")
            sbSelect.AppendLine(" SOUKO_CD, ")
            sbSelect.AppendLine(" HIN_CD, ")
            sbSelect.AppendLine(" LOT_RENBAN, ")
            sbSelect.AppendLine(" LOT_NO, ")
            sbSelect.AppendLine(" SELL_BY_YMD, ")
            sbSelect.AppendLine(" HIN_NM1, ")
            sbSelect.AppendLine(" KIKAKU, ")
            sbSelect.AppendLine(" HIN_SYU_CD, ")
            sbSelect.AppendLine(" KAZEI_CD, ")
            sbSelect.AppendLine(" ZEIRIT, ")
            sbSelect.AppendLine(" G_TANKA_FL, ")
            sbSelect.AppendLine(" TANKA_FL, ")
            sbSelect.AppendLine(" IRI_SUR, ")
            sbSelect.AppendLine(" CASE_SUR, ")
            sbSelect.AppendLine(" TANI_JUR, ")
            sbSelect.AppendLine(" SUR, ")
            sbSelect.AppendLine(" TANI_NM, ")
            sbSelect.AppendLine(" JUR, ")
            sbSelect.AppendLine(" TANKA, ")
            sbSelect.AppendLine(" KIN, ")
            sbSelect.AppendLine(" ZEIOFF, ")
            sbSelect.AppendLine(" ZEI, ")
            sbSelect.AppendLine(" IKKATUZEI, ")
            sbSelect.AppendLine(" GENTANKA, ")
            sbSelect.AppendLine(" GEN_ZEIOFF, ")
            sbSelect.AppendLine(" GEN_ZEIOFF_MOTO, ")
            sbSelect.AppendLine(" HAIFU_KIN, ")
            sbSelect.AppendLine(" GAI_TANKA, ")
            sbSelect.AppendLine(" GAI_KIN, ")
            sbSelect.AppendLine(" BIKOU, ")
            sbSelect.AppendLine(" BIKOU2, ")
            sbSelect.AppendLine(" CHECK_MK, ")
            sbSelect.AppendLine(" UGSF_FL, ")
            sbSelect.AppendLine(" TRK_YMD, ")
            sbSelect.AppendLine(" MNT_YMD, ")
            sbSelect.AppendLine(" CHG_YMD, ")
            sbSelect.AppendLine(" INPMAN, ")
            sbSelect.AppendLine(" CNTER ")
            sbSelect.AppendLine(") VALUES (")
            ' The company code and data number come from the parameters rather than from the body
            ' structure, so the caller decides which header the new row belongs to. MEI_SEQ
            ' completes the row key reported in the messages.
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_KaisyaCd, False) & "', ")              '会社コード
            sbSelect.AppendLine(" " & PI_DataNo & ", ")                  'データNo
            sbSelect.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")        '明細SEQ
            sbSelect.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")        '行番号
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")     '伝区ｺｰﾄﾞ
            sbSelect.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")       '受注データNo
            ' Pads the order number the same way as the header update, for example turning "45"
            ' into seven spaces followed by "45".
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim().PadLeft(9), False) & "', ")       '受注番号
            sbSelect.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")       '受注明細SEQ
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")     '倉庫ｺｰﾄﾞ
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")       '品ｺｰﾄﾞ
            sbSelect.AppendLine(" " & PI_BdStruct.LOT_RENBAN & ", ")     'LOT連番
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.LOT_NO, False) & "', ")       'LOTNO
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SELL_BY_YMD, False) & "', ")  '有効期限
            sbSelect.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")     '品名
            sbSelect.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")      '規格
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")  '品種ｺｰﾄﾞ
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")    '課税ｺｰﾄﾞ
            sbSelect.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")        '税率
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "', ")  'Gの単価ﾌﾗｸﾞ
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.TANKA_FL, False) & "', ")    '単価有無フラグ
            sbSelect.AppendLine(" " & PI_BdStruct.IRI_SUR & ", ")       '入数
            sbSelect.AppendLine(" " & PI_BdStruct.CASE_SUR & ", ")      'ケース
            sbSelect.AppendLine(" " & PI_BdStruct.TANI_JUR & ", ")      '単位重量
            sbSelect.AppendLine(" " & PI_BdStruct.SUR & ", ")           '数量
            sbSelect.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")    '単位名称
            ' Weights above 9999999 are written as 0 instead of their value. For example, 12000000
            ' is stored as 0, while 9999999 is stored as is.
            If PI_BdStruct.JUR <= 9999999 Then
                sbSelect.AppendLine(" " & PI_BdStruct.JUR & ", ")               '重量
            Else
                sbSelect.AppendLine(" " & 0 & ", ")             '重量    '仮対応 2011/02/27
            End If
            sbSelect.AppendLine(" " & PI_BdStruct.TANKA & ", ")      '単価
            sbSelect.AppendLine(" " & PI_BdStruct.KIN & ", ")        '金額
            sbSelect.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")     '内消費税
            sbSelect.AppendLine(" " & PI_BdStruct.ZEI & ", ")        '消費税額
            sbSelect.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")  '一括消費税
            sbSelect.AppendLine(" " & PI_BdStruct.GENTANKA & ", ")   '原単価
            sbSelect.AppendLine(" " & PI_BdStruct.GEN_ZEIOFF & ", ") '原消費税抜額
            sbSelect.AppendLine(" " & PI_BdStruct.GEN_ZEIOFF_MOTO & ", ") '原消費税抜元額
            sbSelect.AppendLine(" " & PI_BdStruct.HAIFU_KIN & ", ")  '配賦金額
            sbSelect.AppendLine(" " & PI_BdStruct.GAI_TANKA & ", ")  '外貨単価
            sbSelect.AppendLine(" " & PI_BdStruct.GAI_KIN & ", ")    '外貨金額
            sbSelect.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ") '備考
            sbSelect.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ") '備考２
            sbSelect.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ") 'ﾁｪｯｸﾌﾗｸﾞ
            sbSelect.AppendLine(" " & PI_BdStruct.UGSF_FL & ", ")  '売掛消込ﾌﾗｸﾞ
            ' TRK_YMD, MNT_YMD and CHG_YMD all receive the same PI_MntYmd, so a newly inserted row
            ' has identical registration and update stamps.
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")                '登録年月日
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")                '更新年月日
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")                '変更年月日
            sbSelect.AppendLine(" '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")       '入力者
            ' A new row starts with CNTER 0.
            sbSelect.AppendLine(" " & 0 & " ")                           '更新回数
            sbSelect.AppendLine(") ")

            ' PrKeyErr is checked first, so a row that already exists with the same key is
            ' reported as a duplicate-key message. That message names the data number and MEI_SEQ.
            Select Case m_Com01.RunSql(sbSelect.ToString(), 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                ' Lock conflicts come next, and any other nonzero code falls to the general
                ' insertion failure message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Is <> 0
                    PO_ErrMsg = "売上データボディの追加に失敗しました。" & vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            ' Reached only when RunSql returned 0 for the INSERT.
            Insert_D12_URI_BD = 0

        Catch oExcept As Exception
            ' Same exception reporting as the header functions: message, then the class and name
            ' of this method from stack frame 0.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            Exit Try
        End Try
    End Function

#End Region

End Class
