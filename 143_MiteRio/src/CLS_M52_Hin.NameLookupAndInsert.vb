' Reads and inserts rows of the M52_HIN product master for the company held in FK01.gstrKaiCd,
' both through the shared m_Com01 database helper. GetOneHinNm fills the shared m_Joken condition
' object, has FncMakeSqlRead turn it into a SELECT, and copies the name, second name and remark
' columns of the first returned row into ByRef outputs. FncInsert runs a case-insensitive code
' check and StructCheck, can open its own transaction, builds one INSERT from a gtypHin structure,
' writes a history record through FncInsertRireki, and then commits. Both functions return 0 on
' success and start from -255, so an early Exit Function reports -255 unless a more specific code
' was set first.
Option Strict Off
Option Explicit On

Partial Public Class CLS_M52_Hin

    '商品マスタクラス


#Region "構造体定義"


#End Region


#Region "M52_ヒンマスタ検索処理"
    '機能：商品マスタ-検索処理
    '機能追加:208.03.27.1508.
    '引数  ：PI_Cd = 商品CD
    'Mod 208.04.02.1035 引数追加
    '               PI_SiyoKbn = 使用区分
    'Mod 208.04.02.1035 end

    Public Function GetOneHinNm(ByVal PI_Cd As String _
                              , ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn _
                              , ByRef PO_Nm1 As String _
                              , ByRef PO_Nm2 As String _
                              , ByRef PO_Rm As String _
                              , ByRef PO_ErrMsg As String _
                            ) As Integer
        ' Looks up one product code, filtered by the usage class, and returns 0 when found, 15
        ' when ExecuteAdapter reports Inv, and -255 on a read failure or exception, with PO_ErrMsg
        ' set. Pass Nothing for any of PO_Nm1, PO_Nm2 or PO_Rm that is not wanted; those stay
        ' Nothing and are neither cleared nor filled.
        Dim errStatus As Com01Def.Com01Err
        Dim SqlBuf As String
        Dim m_DS As DataSet = Nothing
        ' -255 is the default result, so Exit Function from the first error branch and from the
        ' Catch block both report -255 without assigning it again.
        GetOneHinNm = -255

        Try
            PO_ErrMsg = ""

            ' m_Joken is class state shared with FncMakeSqlRead, so it is reset first to drop any
            ' condition left by an earlier call before the lookup values are set.
            Call Me.m_Joken.Initialize()
            ' Cd1 and Cd2 receive the same code, e.g. "A001" for both, so the condition names a
            ' single product rather than a span of codes.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            'Mod 208.04.02.1035
            m_Joken.SiyoKbn = PI_SiyoKbn

            ' A caller that passed a string gets it cleared here, so on the 15 and error returns
            ' it reads "" rather than a value left from before.
            If PO_Nm1 IsNot Nothing Then PO_Nm1 = ""
            If PO_Nm2 IsNot Nothing Then PO_Nm2 = ""
            If PO_Rm IsNot Nothing Then PO_Rm = ""

            SqlBuf = ""
            ' FncMakeSqlRead builds the SELECT from the m_Joken values just set; it must run after
            ' them or it would read the previous conditions.
            SqlBuf = FncMakeSqlRead(False)

            m_DS = New DataSet
            errStatus = m_Com01.ExecuteAdapter(SqlBuf, m_DS, "")

            ' Any status below OK is treated as a failed read, and the result stays at -255.
            If errStatus < Com01Def.Com01Err.OK Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf errStatus = Com01Def.Com01Err.Inv Then
                ' Inv returns 15 without reading the tables, so the outputs keep the "" set above.
                ' The dataset is disposed and set to Nothing so the Finally block does not dispose
                ' it a second time.
                GetOneHinNm = 15
                m_DS.Dispose()
                m_DS = Nothing

                Exit Function
            End If

            ' Only row 0 of table 0 is read; further rows from the SELECT are ignored. With Option
            ' Strict Off the column value is converted to String implicitly, so a database null in
            ' one of these columns raises an exception that ends in the Catch branch with -255.
            If PO_Nm1 IsNot Nothing Then PO_Nm1 = m_DS.Tables(0).Rows(0).Item("HIN_NM")
            If PO_Nm2 IsNot Nothing Then PO_Nm2 = m_DS.Tables(0).Rows(0).Item("HIN_NM2")
            If PO_Rm IsNot Nothing Then PO_Rm = m_DS.Tables(0).Rows(0).Item("HIN_RM")

            ' Cleared after disposal so the Finally check sees Nothing and skips it.
            m_DS.Dispose()
            m_DS = Nothing

            GetOneHinNm = 0
            Exit Function

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the frame of this method, so the message ends
            ' with the class name and "GetOneHinNm" after the exception text; the result stays
            ' -255.
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + ST.GetMethod.ReflectedType.ToString + vbCrLf + ST.GetMethod.Name
            Exit Function

        Finally
            ' Runs on every exit path; errors from disposal are swallowed so they cannot replace
            ' the result or message already set.
            Try
                '2008.02.19 データセットの解放をここに移動
                If m_DS IsNot Nothing Then m_DS.Dispose()
            Catch ex As Exception

            End Try

        End Try

    End Function
#End Region

#Region "M52_ヒンマスタ追加処理"
    '機能：商品マスタ-追加処理
    '
    '引数　：In PI_Struct = 商品の構造体
    '           In　PI_CanCommit = コミットするか
    '
    '戻り値：0 = OK, 0以外 = NG
    Public Function FncInsert(ByRef PI_Struct As gtypHin _
                            , ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String _
                            ) As Integer
        ' Inserts one product record and returns 0 on success, -100 on a primary key conflict from
        ' the INSERT, -115 on a lock conflict, and -255 for the other failures, with PO_ErrMsg
        ' explaining it. With PI_CanCommit True the method owns a transaction and commits or rolls
        ' it back itself; with False it runs inside whatever transaction the caller holds and
        ' leaves commit and rollback to the caller.
        Dim errStatus As Com01Def.Com01Err
        ' True only while this method holds a transaction it began; the Finally block uses it to
        ' decide on rollback.
        Dim TraFlag As Boolean = False
        Dim Sbuf As New System.Text.StringBuilder
        Dim iRet As Integer

        'Add 20121214 重複エラーチェック処理追加 BEGIN =============================================
        Dim iCheckResult As Integer = 0
        'Add 20121214 END =============================================

        FncInsert = -255
        Try
            PO_ErrMsg = ""

            'Add 20121214 重複チェック処理追加 BEGIN =============================================
            '新規追加の主キーを同時登録のため大文字小文字区別なしチェックへ変更
            iCheckResult = CheckCd_Lower(PI_Struct.CD, PO_ErrMsg)

            ' CheckCd_Lower compares codes without regard to case, so "ab01" is refused when
            ' "AB01" exists. Its -100 replaces the message with a fixed one, while any other
            ' negative keeps the message CheckCd_Lower set; in both cases FncInsert is not
            ' assigned, so the result is -255, not -100.
            If iCheckResult < 0 Then
                If iCheckResult = -100 Then
                    PO_ErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                    Exit Function
                Else
                    Exit Function
                End If
            End If
            'Add 20121214 END =============================================

            iRet = StructCheck(PI_Struct, PO_ErrMsg)
            ' Validation failure keeps the message from StructCheck and returns -255; no
            ' transaction is open yet, so nothing needs rolling back.
            If iRet < 0 Then
                Exit Function
            End If

            If PI_CanCommit Then
                ' The transaction begins only after both checks pass, so rejected input never
                ' opens one.
                errStatus = m_Com01.BeginTrans()
                If errStatus <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    TraFlag = True
                End If
            End If

            Sbuf.Length = 0
            With Sbuf
                ' The column list and the VALUES list below must keep the same order and count;
                ' adding or removing a column means editing both at the same position, or values
                ' land in the wrong columns.
                .AppendLine("INSERT INTO M52_HIN (")
                .AppendLine(" KAISYA_CD, ")
                .AppendLine(" HIN_CD, ")

                .AppendLine(" HIN_KM, ")
                .AppendLine(" HIN_NM, ")
                .AppendLine(" HIN_NM2, ")
                .AppendLine(" HIN_RM, ")

                .AppendLine(" JIGYOU_CD, ")
                .AppendLine(" SOUKO_CD, ")
                .AppendLine(" LOT_FL, ")


                'Add 2018.02.02 for FkHB_M07 新項目についてコンパイルエラー回避のため追記 BEGIN =============================================
                .AppendLine(" HIN_BNR_CD1, ")
                .AppendLine(" HIN_BNR_CD2, ")
                .AppendLine(" HIN_BNR_CD3, ")
                .AppendLine(" HIN_BNR_CD4, ")
                .AppendLine(" HIN_BNR_CD5, ")
                .AppendLine(" HIN_BNR_CD6, ")
                .AppendLine(" TUKA_CD, ")
                .AppendLine(" SYOKEIHI_FL, ")
                .AppendLine(" BUGYO_KARI_KMK, ")
                .AppendLine(" BUGYO_KARI_HJO_FL, ")
                .AppendLine(" BUGYO_KARI_HJO, ")
                .AppendLine(" YAYOI_KARI_KMK, ")
                .AppendLine(" YAYOI_KARI_HJO_FL, ")
                .AppendLine(" YAYOI_KARI_HJO, ")
                .AppendLine(" DAIJIN_KARI_KMK, ")
                .AppendLine(" DAIJIN_KARI_HJO_FL, ")
                .AppendLine(" DAIJIN_KARI_HJO, ")
                'Add 2018.02.02 for FkHB_M07 新項目についてコンパイルエラー回避のため追記 END ==============================================

                .AppendLine(" ZAIKO_YOUHI, ")
                .AppendLine(" KAKERITU_YOUHI, ")

                .AppendLine(" HIN_SYU_CD_HTU, ")
                .AppendLine(" HIN_SYU_CD_SIR, ")
                .AppendLine(" HIN_SYU_CD_JYU, ")
                .AppendLine(" HIN_SYU_CD_URI, ")
                .AppendLine(" HIN_SYU_CD_NSK, ")
                .AppendLine(" HIN_SYU_CD_PRD, ")
                .AppendLine(" HIN_KBN1, ")
                .AppendLine(" HIN_KBN2, ")
                .AppendLine(" HIN_KBN3, ")
                .AppendLine(" HIN_KBN4, ")
                .AppendLine(" HIN_KBN5, ")
                .AppendLine(" KAZEI_URICD, ")
                .AppendLine(" KAZEI_SIRCD, ")
                .AppendLine(" TANA_HOU, ")
                .AppendLine(" GENKA_HOU, ")
                .AppendLine(" HGEN_TNK_NUKI, ")
                .AppendLine(" HGEN_JUR_TNK_NUKI, ")
                '2016.12.20 ここから
                .AppendLine(" HSIR_TNK_NUKI, ")
                .AppendLine(" HSIR_TNK_KOMI, ")
                .AppendLine(" HSIR_JUR_TNK_NUKI, ")
                .AppendLine(" HSIR_JUR_TNK_KOMI, ")
                '2016.12.20 ここまで
                .AppendLine(" ZAIKO_TNK_NUKI, ")
                .AppendLine(" ZAIKO_TNK_KOMI, ")
                .AppendLine(" ZAIKO_CASE_TNK_NUKI, ")
                .AppendLine(" ZAIKO_CASE_TNK_KOMI, ")
                .AppendLine(" ZAIKO_JUR_TNK_NUKI, ")
                .AppendLine(" ZAIKO_JUR_TNK_KOMI, ")
                .AppendLine(" HURI_TNK_NUKI, ")
                .AppendLine(" HURI_TNK_KOMI, ")
                .AppendLine(" HURI_CASE_TNK_NUKI, ")
                .AppendLine(" HURI_CASE_TNK_KOMI, ")
                .AppendLine(" HURI_JUR_TNK_NUKI, ")
                .AppendLine(" HURI_JUR_TNK_KOMI, ")
                '2015.01.08 再設計対応 単価 KOMIが抜けていた為追記 ここから
                .AppendLine(" URI_TNK1_NUKI, ")
                .AppendLine(" URI_TNK1_KOMI, ")
                .AppendLine(" URI_TNK2_NUKI, ")
                .AppendLine(" URI_TNK2_KOMI, ")
                .AppendLine(" URI_TNK3_NUKI, ")
                .AppendLine(" URI_TNK3_KOMI, ")
                .AppendLine(" URI_TNK4_NUKI, ")
                .AppendLine(" URI_TNK4_KOMI, ")
                .AppendLine(" URI_CASE_TNK1_NUKI, ")
                .AppendLine(" URI_CASE_TNK1_KOMI, ")
                .AppendLine(" URI_CASE_TNK2_NUKI, ")
                .AppendLine(" URI_CASE_TNK2_KOMI, ")
                .AppendLine(" URI_CASE_TNK3_NUKI, ")
                .AppendLine(" URI_CASE_TNK3_KOMI, ")
                .AppendLine(" URI_CASE_TNK4_NUKI, ")
                .AppendLine(" URI_CASE_TNK4_KOMI, ")
                .AppendLine(" URI_JUR_TNK1_NUKI, ")
                .AppendLine(" URI_JUR_TNK1_KOMI, ")
                .AppendLine(" URI_JUR_TNK2_NUKI, ")
                .AppendLine(" URI_JUR_TNK2_KOMI, ")
                .AppendLine(" URI_JUR_TNK3_NUKI, ")
                .AppendLine(" URI_JUR_TNK3_KOMI, ")
                .AppendLine(" URI_JUR_TNK4_NUKI, ")
                .AppendLine(" URI_JUR_TNK4_KOMI, ")
                '2015.01.08 再設計対応 単価 KOMIが抜けていた為追記 ここまで

                '2017.09.01 追加対応 POPリストとSQL不一致解消 ここから
                .AppendLine(" TANI_NM, ")
                .AppendLine(" TOKSK_CD, ")
                .AppendLine(" SIRSK_CD, ")
                .AppendLine(" HATU_LOTTO, ")
                .AppendLine(" LEAD_TIME, ")
                .AppendLine(" TANKA_FL, ")
                .AppendLine(" G_TANKA_FL, ")
                .AppendLine(" ZAI_TANKA_FL, ")
                '2017.09.01 追加対応 POPリストとSQL不一致解消 ここまで


                .AppendLine(" HIRI_SUR, ")
                .AppendLine(" CASE_TANI_NM, ")
                .AppendLine(" TANI_JUR, ")
                .AppendLine(" JUR_TANI_NM, ")
                .AppendLine(" KNG_HSU_FL, ")

                .AppendLine(" BIKOU, ")
                .AppendLine(" BIKOU2, ")
                .AppendLine(" BIKOU3, ")


                .AppendLine(" SIYO_KBN, ")


                .AppendLine(" TRK_YMD, ")
                .AppendLine(" MNT_YMD, ")

                .AppendLine(" INPMAN, ")
                .AppendLine(" CNTER ")

                .AppendLine(") VALUES (")
                ' Text values pass through Com06_ForSql before being quoted; the N'...' prefix
                ' marks Unicode literals for the name, remark, unit-name and note columns, while
                ' code columns use plain quotes. The company code is taken from FK01.gstrKaiCd as
                ' it stands.
                .AppendLine("'" & FK01.gstrKaiCd & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.CD, False) & "', ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.KM, False) & "', ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NM1, False) & "', ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NM2, False) & "', ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.RM, False) & "', ")

                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIGYOU_CD, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SOUKO_CD, False) & "', ")
                ' Flags, quantities and unit prices are appended without quotes, so each is turned
                ' into text by the implicit string conversion under Option Strict Off and must
                ' yield a valid SQL number.
                .AppendLine(PI_Struct.LOT_FL & ", ")


                'Add 2018.02.02 for FkHB_M07 新項目についてコンパイルエラー回避のため追記 BEGIN =============================================
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_BNR_CD1, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_BNR_CD2, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_BNR_CD3, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_BNR_CD4, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_BNR_CD5, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_BNR_CD6, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TUKA_CD, False) & "', ")
                .AppendLine(PI_Struct.SYOKEIHI_FL & ", ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.BUGYO_KARI_KMK, False) & "', ")
                .AppendLine(PI_Struct.BUGYO_KARI_HJO_FL & ", ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.BUGYO_KARI_HJO, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.YAYOI_KARI_KMK, False) & "', ")
                .AppendLine(PI_Struct.YAYOI_KARI_HJO_FL & ", ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.YAYOI_KARI_HJO, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.DAIJIN_KARI_KMK, False) & "', ")
                .AppendLine(PI_Struct.DAIJIN_KARI_HJO_FL & ", ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.DAIJIN_KARI_HJO, False) & "', ")
                'Add 2018.02.02 for FkHB_M07 新項目についてコンパイルエラー回避のため追記 END ==============================================

                .AppendLine(PI_Struct.ZAIKO_YOUHI & ", ")
                .AppendLine(PI_Struct.KAKERITU_YOUHI & ", ")

                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_SYU_CD_HTU, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_SYU_CD_SIR, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_SYU_CD_JYU, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_SYU_CD_URI, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_SYU_CD_NSK, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_SYU_CD_PRD, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_KBN1, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_KBN2, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_KBN3, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_KBN4, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HIN_KBN5, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAZEI_URICD, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAZEI_SIRCD, False) & "', ")
                .AppendLine(PI_Struct.TANA_HOU & ", ")
                .AppendLine(PI_Struct.GENKA_HOU & ", ")
                .AppendLine(PI_Struct.HGEN_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.HGEN_JUR_TNK_NUKI & ", ")
                '2016.12.20 ここから
                .AppendLine(PI_Struct.HSIR_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.HSIR_TNK_KOMI & ", ")
                .AppendLine(PI_Struct.HSIR_JUR_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.HSIR_JUR_TNK_KOMI & ", ")
                '2016.12.20 ここまで
                .AppendLine(PI_Struct.ZAIKO_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.ZAIKO_TNK_KOMI & ", ")
                .AppendLine(PI_Struct.ZAIKO_CASE_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.ZAIKO_CASE_TNK_KOMI & ", ")
                .AppendLine(PI_Struct.ZAIKO_JUR_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.ZAIKO_JUR_TNK_KOMI & ", ")
                .AppendLine(PI_Struct.HURI_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.HURI_TNK_KOMI & ", ")
                .AppendLine(PI_Struct.HURI_CASE_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.HURI_CASE_TNK_KOMI & ", ")
                .AppendLine(PI_Struct.HURI_JUR_TNK_NUKI & ", ")
                .AppendLine(PI_Struct.HURI_JUR_TNK_KOMI & ", ")
                '2015.01.08 再設計対応　単価KOMIが抜けていた為追記 ここから
                .AppendLine(PI_Struct.URI_TNK1_NUKI & ", ")
                .AppendLine(PI_Struct.URI_TNK1_KOMI & ", ")
                .AppendLine(PI_Struct.URI_TNK2_NUKI & ", ")
                .AppendLine(PI_Struct.URI_TNK2_KOMI & ", ")
                .AppendLine(PI_Struct.URI_TNK3_NUKI & ", ")
                .AppendLine(PI_Struct.URI_TNK3_KOMI & ", ")
                .AppendLine(PI_Struct.URI_TNK4_NUKI & ", ")
                .AppendLine(PI_Struct.URI_TNK4_KOMI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK1_NUKI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK1_KOMI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK2_NUKI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK2_KOMI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK3_NUKI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK3_KOMI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK4_NUKI & ", ")
                .AppendLine(PI_Struct.URI_CASE_TNK4_KOMI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK1_NUKI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK1_KOMI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK2_NUKI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK2_KOMI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK3_NUKI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK3_KOMI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK4_NUKI & ", ")
                .AppendLine(PI_Struct.URI_JUR_TNK4_KOMI & ", ")
                '2015.01.08 再設計対応　単価KOMIが抜けていた為追記 ここまで

                '2017.09.01 追加対応 POPリストとSQL不一致解消 ここから
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.TANI_NM, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_CD, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_CD, False) & "', ")
                .AppendLine(PI_Struct.HATU_LOTTO & ", ")
                .AppendLine(PI_Struct.LEAD_TIME & ", ")
                ' These three flags are written as quoted strings, unlike the other flag fields,
                ' which go in unquoted.
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TANKA_FL, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.G_TANKA_FL, False) & "', ")
                .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.ZAI_TANKA_FL, False) & "', ")
                '2017.09.01 追加対応 POPリストとSQL不一致解消 ここまで

                .AppendLine(PI_Struct.HIRI_SUR & ", ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.CASE_TANI_NM, False) & "', ")
                .AppendLine(PI_Struct.TANI_JUR & ", ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.JUR_TANI_NM, False) & "', ")
                .AppendLine(PI_Struct.KNG_HSU_FL & ", ")

                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU, False) & "', ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU2, False) & "', ")
                .AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU3, False) & "', ")

                .AppendLine(PI_Struct.SIYO_KBN & ", ")

                '登録日、更新日が設定されていない場合はサーバー時間を設定
                If PI_Struct.TRK_YMD <> "" Then
                    ' A supplied TRK_YMD is written as given after escaping; when it is empty the
                    ' Else branch writes the time from GetSvrTime instead, and MNT_YMD below
                    ' follows the same rule, so blank dates come from the server clock rather than
                    ' the client's.
                    .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TRK_YMD, False) & "', ")
                Else
                    'デバッグ環境によるテストデータが登録できるようにサーバー日付に変更 20130213
                    .AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
                End If
                If PI_Struct.MNT_YMD <> "" Then
                    .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.MNT_YMD, False) & "', ")
                Else
                    'デバッグ環境によるテストデータが登録できるようにサーバー日付に変更 20130213
                    .AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
                End If

                ' An empty INPMAN falls back to the operator value held in FK01.gstrInpMan.
                If PI_Struct.INPMAN <> "" Then
                    .AppendLine("'" & Com06.Com06_ForSql(PI_Struct.INPMAN, False) & "', ")
                Else
                    .AppendLine("'" & FK01.gstrInpMan & "', ")
                End If
                ' CNTER starts at 0 for every new row.
                .AppendLine("0 ")

                .AppendLine(") ")
            End With

            ' The returned status alone selects the branch below; the second argument 0 is passed
            ' through to RunSql unchanged.
            errStatus = m_Com01.RunSql(Sbuf.ToString(), 0)

            ' PrKeyErr means the INSERT itself hit an existing key, e.g. another terminal saved
            ' the same code after the CheckCd_Lower check passed; this returns -100 and the
            ' Finally block rolls back an owned transaction.
            If errStatus = Com01Def.Com01Err.PrKeyErr Then
                'エラーメッセージ作成
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                FncInsert = -100
                Exit Function
            ElseIf errStatus = Com01Def.Com01Err.LockErr Then
                'エラーメッセージ作成
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                ' Set before exiting so the Finally check sees a non-zero result and rolls back.
                FncInsert = -115
                Exit Function

            ElseIf errStatus <> Com01Def.Com01Err.OK Then
                'エラーメッセージ作成
                PO_ErrMsg = "商品マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                ' Statuses other than OK, PrKeyErr and LockErr keep the -255 result.
                Exit Function

            Else

                '正常終了
                '履歴書き込み;
                iRet = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.Add, 0, PO_ErrMsg)
                ' History is written in the same transaction as the INSERT and before the commit;
                ' if it fails the result stays -255, and the Finally block rolls back the insert
                ' when this method owns the transaction.
                If iRet < 0 Then
                    Exit Function
                End If

                If PI_CanCommit Then
                    ' TraFlag is cleared right after the commit so the Finally block does not try
                    ' to roll back a transaction that is already committed.
                    m_Com01.Commit()
                    TraFlag = False
                End If
                FncInsert = 0

            End If

            Exit Function

        Catch ex As Exception
            ' The exception path keeps -255, so the Finally block rolls back an owned transaction.
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + ST.GetMethod.ReflectedType.ToString + vbCrLf + ST.GetMethod.Name
            Exit Function

        Finally
            ' Example: with PI_CanCommit True and RunSql returning LockErr the result is -115,
            ' non-zero with TraFlag True, so RollBack runs; after a successful commit the result
            ' is 0 and TraFlag is False, so nothing happens. With PI_CanCommit False this never
            ' rolls back. And does not short-circuit, so all three operands are evaluated, which
            ' has no side effect here.
            If FncInsert <> 0 And PI_CanCommit And TraFlag Then
                m_Com01.RollBack()
                TraFlag = False
            End If

        End Try
    End Function
#End Region

End Class
