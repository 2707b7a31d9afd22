' Saves one named user condition set for program LS01 as key/value rows in table C15_UNYO for the
' current company. The function first turns the condition name into a number, taking a new number
' when the lookup asks for one. It then locks the LS01 rows and flattens every field of the Joken
' structure into three parallel lists of key, display name and string value. Each entry is written
' with an UPDATE, and an INSERT follows when no row was updated. It relies on the shared globals
' gcnnMain, gstrKaiCd and gstrInpMan for the connection, the company code and the operator code.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEngine
Imports System.Runtime.InteropServices
Imports VBReport.Shared.PrinterUtility
Imports VBReport.Viewer

Partial Module CellDefinitions

    '汎用
    '********************************************************************************
    '*　[機　能]　ユーザー条件設定の保存
    '*  [戻り値]　エラー場合　0以外
    '*　[備　考]
    '********************************************************************************
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "SaveUserJoken"
        Dim lngRtn As Integer
        Dim udtErr As Com01Def.Com01Err
        Dim strSql As New Text.StringBuilder
        Dim dstRead As DataSet = Nothing

        ' The three lists run in parallel, so index i of strKey, strKeyNm and strKeyVal describes
        ' one row; every field block below must add to all three lists in the same order, or the
        ' write loop will pair keys with the wrong names or values.
        Dim strKey As New List(Of String)
        Dim strKeyNm As New List(Of String)
        Dim strKeyVal As New List(Of String)

        ' Numbers the condition set, so several saved conditions can share the same LS01 rows
        ' without clashing; it is filled by the lookup below.
        Dim intJokenNo As Integer = 0

        ' The failure value is set before any work, so every Exit Try and the Catch block return
        ' -255, and only a save that reaches the end of the write loop replaces it with 0.
        SaveUserJoken = -255

        Try
            ' A negative return is an error whose text is already in PO_ErrMsg; a return of
            ' exactly 15 sends the code to GetNewJokenNo for a fresh number, and any other
            ' non-negative return keeps the number found for PI_JokenNm.
            lngRtn = FK12_Joken.GetJokenNo(PI_JokenNm, intJokenNo, PO_ErrMsg)
            If lngRtn < 0 Then Exit Try
            If lngRtn = 15 Then
                lngRtn = FK12_Joken.GetNewJokenNo(intJokenNo, PO_ErrMsg)
                If lngRtn < 0 Then Exit Try
            End If

            ' Every key carries this prefix, so each condition set keeps its own rows; for example
            ' intJokenNo = 3 gives keys such as "Joken3_JokenNm" and "Joken3_Key1".
            Dim strKeyHead As String = "Joken" & intJokenNo & "_"

            '排他制御
            strSql.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            strSql.AppendLine(" TAN_CD = '' AND ")
            strSql.AppendLine(" PG_ID = 'LS01' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
            dstRead = New DataSet
            ' The WITH (UPDLOCK) hint in this SELECT puts update locks on the company's LS01 rows
            ' before any of them is changed, so a second save of the same kind must wait; the
            ' locks last only as long as the enclosing transaction on gcnnMain.
            udtErr = gcnnMain.ExecuteAdapter(strSql.ToString, dstRead, "")
            ' A negative result code counts as a failure here, and the function returns -255 with
            ' the lock message.
            If udtErr < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            ' Only the lock matters; the rows read are never used, so the DataSet is released
            ' straight away.
            dstRead.Dispose()
            dstRead = Nothing

            ' The condition's own display name is saved first, under the JokenNm key.
            strKey.Add(strKeyHead & "JokenNm")
            strKeyNm.Add("条件名")
            strKeyVal.Add(PI_Joken.JokenNm)
            ' The loop starts at 1, so Key(0) is never saved; for an array of length 4 it writes
            ' Key1, Key2 and Key3 with the display names "並べ替え順1" to "並べ替え順3".
            For i As Integer = 1 To PI_Joken.Key.Length - 1
                strKey.Add(strKeyHead & "Key" & i)
                strKeyNm.Add("並べ替え順" & i)
                strKeyVal.Add(PI_Joken.Key(i))
            Next
            ' Unlike the sort keys, the total-line flags start at index 0, so GokeiOn0 is the
            ' first one written.
            For i As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                strKey.Add(strKeyHead & "GokeiOn" & i)
                strKeyNm.Add("合計行表示" & i)
                ' Booleans are stored as the text "1" or "0", because UNYO_VAL holds only strings;
                ' every other flag below follows the same rule.
                If PI_Joken.GokeiOn(i) Then
                    strKeyVal.Add("1")
                Else
                    strKeyVal.Add("0")
                End If
            Next
            strKey.Add(strKeyHead & "SyukeiGokei")
            strKeyNm.Add("集計タイプ")
            If PI_Joken.SyukeiGokei Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "LineCount")
            strKeyNm.Add("出力形式")
            ' Numeric settings are turned into text with ToString before they are stored.
            strKeyVal.Add(PI_Joken.LineCount.ToString)
            strKey.Add(strKeyHead & "MeisaiMemo")
            strKeyNm.Add("メモ行表示")
            If PI_Joken.MeisaiMemo Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "ZeiKomi")
            strKeyNm.Add("税込み")
            If PI_Joken.ZeiKomi Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "NouhinState")
            strKeyNm.Add("納入状況")
            ' The enum is stored as its integer value, for example "2" rather than the member
            ' name, so the stored text stays the same if the member is renamed.
            strKeyVal.Add(CInt(PI_Joken.NouhinState).ToString)

            strKey.Add(strKeyHead & "Hyoji_1")
            strKeyNm.Add("表示項目１行目")
            Dim strTmp1 As String = ""
            ' Display items are stored as their IDs joined with a comma after each one: IDs 5 and
            ' 7 give "5,7,", and an empty list gives "".
            For i As Integer = 0 To PI_Joken.Hyoji_1.Count - 1
                strTmp1 &= PI_Joken.Hyoji_1(i).ID & ","
            Next
            strKeyVal.Add(strTmp1)

            strKey.Add(strKeyHead & "Hyoji_2")
            strKeyNm.Add("表示項目２行目")
            Dim strTmp2 As String = ""
            For i As Integer = 0 To PI_Joken.Hyoji_2.Count - 1
                strTmp2 &= PI_Joken.Hyoji_2(i).ID & ","
            Next
            strKeyVal.Add(strTmp2)

            'WHERE
            strKey.Add(strKeyHead & "HtuNoFr")
            strKeyNm.Add("発注NoFrom")
            ' String conditions from here on are stored exactly as held in the structure, with no
            ' conversion; an empty field is saved as an empty value.
            strKeyVal.Add(PI_Joken.HtuNoFr)
            strKey.Add(strKeyHead & "HtuNoTo")
            strKeyNm.Add("発注NoTo")
            strKeyVal.Add(PI_Joken.HtuNoTo)
            strKey.Add(strKeyHead & "HtuStateMitumori")
            strKeyNm.Add("発注状況_見積")
            If PI_Joken.HtuStateMitumori Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "HtuStateHattyu")
            strKeyNm.Add("発注状況_発注")
            If PI_Joken.HtuStateHattyu Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "HtuStateSittyu")
            strKeyNm.Add("発注状況_失注")
            If PI_Joken.HtuStateSittyu Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "JigyouCd")
            strKeyNm.Add("事業所")
            strKeyVal.Add(PI_Joken.JigyouCd)
            strKey.Add(strKeyHead & "BukaCd")
            strKeyNm.Add("部課")
            strKeyVal.Add(PI_Joken.BukaCd)
            strKey.Add(strKeyHead & "TanCd")
            strKeyNm.Add("担当者")
            strKeyVal.Add(PI_Joken.TanCd)
            strKey.Add(strKeyHead & "SirskCd")
            strKeyNm.Add("仕入先")
            strKeyVal.Add(PI_Joken.SirskCd)
            strKey.Add(strKeyHead & "ChokusoCd")
            strKeyNm.Add("直送先")
            strKeyVal.Add(PI_Joken.ChokusoCd)
            strKey.Add(strKeyHead & "ShipVia_Like")
            strKeyNm.Add("Ship Via")
            strKeyVal.Add(PI_Joken.ShipVia_Like)
            strKey.Add(strKeyHead & "TukaCd")
            strKeyNm.Add("通貨")
            strKeyVal.Add(PI_Joken.TukaCd)
            strKey.Add(strKeyHead & "RateFr")
            strKeyNm.Add("レートFrom")
            strKeyVal.Add(PI_Joken.RateFr)
            strKey.Add(strKeyHead & "RateTo")
            strKeyNm.Add("レートTo")
            strKeyVal.Add(PI_Joken.RateTo)
            strKey.Add(strKeyHead & "Gotantou_Like")
            strKeyNm.Add("先方担当者")
            strKeyVal.Add(PI_Joken.Gotantou_Like)
            strKey.Add(strKeyHead & "TikuCd")
            strKeyNm.Add("地区")
            strKeyVal.Add(PI_Joken.TikuCd)
            strKey.Add(strKeyHead & "Kenmei_Like")
            strKeyNm.Add("件名")
            strKeyVal.Add(PI_Joken.Kenmei_Like)
            strKey.Add(strKeyHead & "Tekiyou_Like")
            strKeyNm.Add("摘要")
            strKeyVal.Add(PI_Joken.Tekiyou_Like)
            strKey.Add(strKeyHead & "Memo_Like")
            strKeyNm.Add("メモ")
            strKeyVal.Add(PI_Joken.Memo_Like)
            strKey.Add(strKeyHead & "Torihiki_Kake")
            strKeyNm.Add("取引対象　掛")
            ' IIf returns Object, and it can be added to a List(Of String) only because Option
            ' Strict Off allows the implicit narrowing; the stored text is still "1" or "0".
            strKeyVal.Add(IIf(PI_Joken.Torihiki_Kake, "1", "0"))
            strKey.Add(strKeyHead & "Torihiki_Miha")
            strKeyNm.Add("取引対象　未払")
            strKeyVal.Add(IIf(PI_Joken.Torihiki_Miha, "1", "0"))
            strKey.Add(strKeyHead & "Torihiki_Gen")
            strKeyNm.Add("取引対象　現金")
            strKeyVal.Add(IIf(PI_Joken.Torihiki_Gen, "1", "0"))
            strKey.Add(strKeyHead & "Torihiki_Mae")
            strKeyNm.Add("取引対象　前")
            strKeyVal.Add(IIf(PI_Joken.Torihiki_Mae, "1", "0"))
            strKey.Add(strKeyHead & "InpmanCd")
            strKeyNm.Add("入力者")
            strKeyVal.Add(PI_Joken.InpmanCd)
            strKey.Add(strKeyHead & "ChgYmdFr")
            strKeyNm.Add("更新日From")
            strKeyVal.Add(PI_Joken.ChgYmdFr)
            strKey.Add(strKeyHead & "ChgYmdTo")
            strKeyNm.Add("更新日To")
            strKeyVal.Add(PI_Joken.ChgYmdTo)
            strKey.Add(strKeyHead & "DenkuCd")
            strKeyNm.Add("伝区")
            strKeyVal.Add(PI_Joken.DenkuCd)
            strKey.Add(strKeyHead & "SoukoCd")
            strKeyNm.Add("倉庫")
            strKeyVal.Add(PI_Joken.SoukoCd)
            strKey.Add(strKeyHead & "JyuNoFr")
            strKeyNm.Add("受注NoFrom")
            strKeyVal.Add(PI_Joken.JyuNoFr)
            strKey.Add(strKeyHead & "JyuNoTo")
            strKeyNm.Add("受注NoTo")
            strKeyVal.Add(PI_Joken.JyuNoTo)
            strKey.Add(strKeyHead & "PrdNoFr")
            strKeyNm.Add("生産NoFrom")
            strKeyVal.Add(PI_Joken.PrdNoFr)
            strKey.Add(strKeyHead & "PrdNoTo")
            strKeyNm.Add("生産NoTo")
            strKeyVal.Add(PI_Joken.PrdNoTo)
            strKey.Add(strKeyHead & "HinCdFr")
            strKeyNm.Add("商品From")
            strKeyVal.Add(PI_Joken.HinCdFr)
            strKey.Add(strKeyHead & "HinCdTo")
            strKeyNm.Add("商品To")
            strKeyVal.Add(PI_Joken.HinCdTo)
            strKey.Add(strKeyHead & "Hinmei_Like")
            strKeyNm.Add("品名")
            strKeyVal.Add(PI_Joken.Hinmei_Like)
            strKey.Add(strKeyHead & "HinNm2_Like")
            strKeyNm.Add("規格・型番")
            strKeyVal.Add(PI_Joken.HinNm2_Like)
            strKey.Add(strKeyHead & "Hinmei_Like")
            strKeyNm.Add("品名")
            strKeyVal.Add(PI_Joken.Hinmei_Like)
            strKey.Add(strKeyHead & "IriSurFr")
            strKeyNm.Add("入数From")
            strKeyVal.Add(PI_Joken.IriSurFr)
            strKey.Add(strKeyHead & "IriSurTo")
            strKeyNm.Add("入数To")
            strKeyVal.Add(PI_Joken.IriSurTo)
            strKey.Add(strKeyHead & "CaseSurFr")
            strKeyNm.Add("ケース数From")
            strKeyVal.Add(PI_Joken.CaseSurFr)
            strKey.Add(strKeyHead & "CaseSurTo")
            strKeyNm.Add("ケース数To")
            strKeyVal.Add(PI_Joken.CaseSurTo)
            strKey.Add(strKeyHead & "HinSyuCd")
            strKeyNm.Add("商品種別")
            strKeyVal.Add(PI_Joken.HinSyuCd)
            strKey.Add(strKeyHead & "KazeiCd")
            strKeyNm.Add("課税区分")
            strKeyVal.Add(PI_Joken.KazeiCd)
            strKey.Add(strKeyHead & "SurFr")
            strKeyNm.Add("数量From")
            strKeyVal.Add(PI_Joken.SurFr)
            strKey.Add(strKeyHead & "SurTo")
            strKeyNm.Add("数量To")
            strKeyVal.Add(PI_Joken.SurTo)
            strKey.Add(strKeyHead & "JurFr")
            strKeyNm.Add("重量From")
            strKeyVal.Add(PI_Joken.JurFr)
            strKey.Add(strKeyHead & "JurTo")
            strKeyNm.Add("重量To")
            strKeyVal.Add(PI_Joken.JurTo)
            strKey.Add(strKeyHead & "TankaFr")
            strKeyNm.Add("単価From")
            strKeyVal.Add(PI_Joken.TankaFr)
            strKey.Add(strKeyHead & "TankaTo")
            strKeyNm.Add("単価To")
            strKeyVal.Add(PI_Joken.TankaTo)
            strKey.Add(strKeyHead & "KinFr")
            strKeyNm.Add("金額From")
            strKeyVal.Add(PI_Joken.KinFr)
            strKey.Add(strKeyHead & "KinTo")
            strKeyNm.Add("金額To")
            strKeyVal.Add(PI_Joken.KinTo)
            strKey.Add(strKeyHead & "GaiTankaFr")
            strKeyNm.Add("外貨単価From")
            strKeyVal.Add(PI_Joken.GaiTankaFr)
            strKey.Add(strKeyHead & "GaiTankaTo")
            strKeyNm.Add("外貨単価To")
            strKeyVal.Add(PI_Joken.GaiTankaTo)
            strKey.Add(strKeyHead & "GaiKinFr")
            strKeyNm.Add("外貨金額From")
            strKeyVal.Add(PI_Joken.GaiKinFr)
            strKey.Add(strKeyHead & "GaiKinTo")
            strKeyNm.Add("外貨金額To")
            strKeyVal.Add(PI_Joken.GaiKinTo)
            strKey.Add(strKeyHead & "SirskCd")
            strKeyNm.Add("仕入先")
            strKeyVal.Add(PI_Joken.SirskCd)
            strKey.Add(strKeyHead & "Bikou_Like")
            strKeyNm.Add("備考")
            strKeyVal.Add(PI_Joken.Bikou_Like)

            strKey.Add(strKeyHead & "Mark")
            strKeyNm.Add("マーク")
            strKeyVal.Add(PI_Joken.Mark)
            strKey.Add(strKeyHead & "SirskKbn1")
            strKeyNm.Add("仕入先区分１")
            strKeyVal.Add(PI_Joken.SirskKbn1)
            strKey.Add(strKeyHead & "SirskKbn2")
            strKeyNm.Add("仕入先区分２")
            strKeyVal.Add(PI_Joken.SirskKbn2)
            strKey.Add(strKeyHead & "SirskKbn3")
            strKeyNm.Add("仕入先区分３")
            strKeyVal.Add(PI_Joken.SirskKbn3)
            strKey.Add(strKeyHead & "SirskKbn4")
            strKeyNm.Add("仕入先区分４")
            strKeyVal.Add(PI_Joken.SirskKbn4)
            strKey.Add(strKeyHead & "SirskKbn5")
            strKeyNm.Add("仕入先区分５")
            strKeyVal.Add(PI_Joken.SirskKbn5)
            strKey.Add(strKeyHead & "SirskBnrCd1")
            strKeyNm.Add("仕入先分類１")
            strKeyVal.Add(PI_Joken.SirskBnrCd1)
            strKey.Add(strKeyHead & "SirskBnrCd2")
            strKeyNm.Add("仕入先分類２")
            strKeyVal.Add(PI_Joken.SirskBnrCd2)
            strKey.Add(strKeyHead & "SirskBnrCd3")
            strKeyNm.Add("仕入先分類３")
            strKeyVal.Add(PI_Joken.SirskBnrCd3)
            strKey.Add(strKeyHead & "SirskBnrCd4")
            strKeyNm.Add("仕入先分類４")
            strKeyVal.Add(PI_Joken.SirskBnrCd4)
            strKey.Add(strKeyHead & "SirskBnrCd5")
            strKeyNm.Add("仕入先分類５")
            strKeyVal.Add(PI_Joken.SirskBnrCd5)
            strKey.Add(strKeyHead & "SirskSime")
            strKeyNm.Add("仕入先締日")
            strKeyVal.Add(PI_Joken.SirskSime)
            strKey.Add(strKeyHead & "SirJigyouCd")
            strKeyNm.Add("仕入先事業所")
            strKeyVal.Add(PI_Joken.SirJigyouCd)
            strKey.Add(strKeyHead & "SirBukaCd")
            strKeyNm.Add("仕入先部課")
            strKeyVal.Add(PI_Joken.SirBukaCd)
            strKey.Add(strKeyHead & "SirTanCd")
            strKeyNm.Add("仕入先担当者")
            strKeyVal.Add(PI_Joken.SirTanCd)

            ' The domestic and overseas flags are separate keys, so both can be on together.
            strKey.Add(strKeyHead & "GaikokuFl_Uti")
            strKeyNm.Add("国内/海外区分（国内）")
            If PI_Joken.GaikokuFl_Uti Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "GaikokuFl_Soto")
            strKeyNm.Add("国内/海外区分（海外）")
            If PI_Joken.GaikokuFl_Soto Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If
            strKey.Add(strKeyHead & "HinKbn1")
            strKeyNm.Add("商品区分１")
            strKeyVal.Add(PI_Joken.HinKbn1)
            strKey.Add(strKeyHead & "HinKbn2")
            strKeyNm.Add("商品区分２")
            strKeyVal.Add(PI_Joken.HinKbn2)
            strKey.Add(strKeyHead & "HinKbn3")
            strKeyNm.Add("商品区分３")
            strKeyVal.Add(PI_Joken.HinKbn3)
            strKey.Add(strKeyHead & "HinKbn4")
            strKeyNm.Add("商品区分４")
            strKeyVal.Add(PI_Joken.HinKbn4)
            strKey.Add(strKeyHead & "HinKbn5")
            strKeyNm.Add("商品区分５")
            strKeyVal.Add(PI_Joken.HinKbn5)

            strKey.Add(strKeyHead & "HinBnrCd1")
            strKeyNm.Add("商品分類１")
            strKeyVal.Add(PI_Joken.HinBnrCd1)
            strKey.Add(strKeyHead & "HinBnrCd2")
            strKeyNm.Add("商品分類２")
            strKeyVal.Add(PI_Joken.HinBnrCd2)
            strKey.Add(strKeyHead & "HinBnrCd3")
            strKeyNm.Add("商品分類３")
            strKeyVal.Add(PI_Joken.HinBnrCd3)
            strKey.Add(strKeyHead & "HinBnrCd4")
            strKeyNm.Add("商品分類４")
            strKeyVal.Add(PI_Joken.HinBnrCd4)
            strKey.Add(strKeyHead & "HinBnrCd5")
            strKeyNm.Add("商品分類５")
            strKeyVal.Add(PI_Joken.HinBnrCd5)
            strKey.Add(strKeyHead & "HinBnrCd6")
            strKeyNm.Add("商品分類６")
            strKeyVal.Add(PI_Joken.HinBnrCd6)

            strKey.Add(strKeyHead & "KaiPage")
            strKeyNm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage Then
                strKeyVal.Add("1")
            Else
                strKeyVal.Add("0")
            End If

            ' Page layout settings come last; the row count and start line are written as plain
            ' integers in text form.
            strKey.Add(strKeyHead & "DesignSheetNm")
            strKeyNm.Add("デザインシート名")
            strKeyVal.Add(PI_Joken.DesignSheetNm)
            strKey.Add(strKeyHead & "PageRowCount")
            strKeyNm.Add("１ﾍﾟｰｼﾞ行数")
            strKeyVal.Add(PI_Joken.PageRowCount.ToString)
            strKey.Add(strKeyHead & "DataStartLine")
            strKeyNm.Add("データ開始行")
            strKeyVal.Add(PI_Joken.DataStartLine.ToString)


            ' Each entry in the lists is written as an upsert: an UPDATE first, then an INSERT
            ' only when the UPDATE succeeded but did not touch exactly one row. Rows written
            ' before a failure stay written unless the enclosing transaction is rolled back.
            For i As Integer = 0 To strKey.Count - 1
                ' The builder is reused, so its length is reset to 0 to drop the previous
                ' statement before the new one is built.
                strSql.Length = 0
                strSql.AppendLine("UPDATE C15_UNYO SET ")
                strSql.AppendLine(" KEY_NM = '" & Com06_ForSql(strKeyNm(i), False) & "', ")
                ' Values go through Com06_ForSql before they are placed between quotes; the N
                ' prefix makes UNYO_VAL a Unicode literal, so Japanese text is kept.
                strSql.AppendLine(" UNYO_VAL = N'" & Com06_ForSql(strKeyVal(i), False) & "', ")
                ' The timestamp comes from the database server through GetSvrTime, not the local
                ' clock, so all clients write comparable times.
                strSql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
                strSql.AppendLine(" INPMAN = '" & Com06_ForSql(gstrInpMan, False) & "', ")
                ' CNTER is raised by one on each update, so it shows how many times the row has
                ' been changed.
                strSql.AppendLine(" CNTER = CNTER+1 ")
                strSql.AppendLine("WHERE ")
                ' The WHERE clause matches the rows locked earlier (TAN_CD '', PG_ID 'LS01' and
                ' the company), narrowed to a single key.
                strSql.AppendLine(" UNYO_KEY = '" & Com06_ForSql(strKey(i), False) & "' AND ")
                strSql.AppendLine(" TAN_CD = '' AND ")
                strSql.AppendLine(" PG_ID = 'LS01' AND ")
                strSql.AppendLine(" KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                ' The code reads lngRtn after this call as the number of rows the UPDATE affected;
                ' this reuses the variable that held the lookup result.
                udtErr = gcnnMain.RunSql(strSql.ToString, lngRtn)
                ' Zero rows updated means the key does not exist yet; any count other than 1 also
                ' takes the insert path.
                If udtErr = Com01Def.Com01Err.Ok And lngRtn <> 1 Then
                    strSql.Length = 0
                    strSql.AppendLine("INSERT INTO C15_UNYO ")
                    strSql.AppendLine("(")
                    strSql.AppendLine(" KAISYA_CD, PG_ID, ")
                    strSql.AppendLine(" UNYO_KEY, ")
                    strSql.AppendLine(" KEY_NM, ")
                    strSql.AppendLine(" UNYO_VAL, ")
                    strSql.AppendLine(" TRK_YMD , ")
                    strSql.AppendLine(" MNT_YMD , ")
                    strSql.AppendLine(" INPMAN ")
                    strSql.AppendLine(") VALUES ( ")
                    ' The INSERT sets the same company and program ID as the UPDATE's WHERE
                    ' clause, so the next save of this key finds the row and updates it.
                    strSql.AppendLine("'" & Com06_ForSql(gstrKaiCd, False) & "', 'LS01', ")
                    strSql.AppendLine("'" & Com06_ForSql(strKey(i), False) & "', ")
                    strSql.AppendLine("'" & Com06_ForSql(strKeyNm(i), False) & "', ")
                    strSql.AppendLine(" N'" & Com06_ForSql(strKeyVal(i), False) & "', ")
                    ' TRK_YMD and MNT_YMD both get the server time, so a new row starts with equal
                    ' creation and change times.
                    strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSql.AppendLine("'" & Com06_ForSql(gstrInpMan, False) & "' ")
                    strSql.AppendLine(")")
                    ' The affected-row count of the INSERT is not checked; only the result code
                    ' decides whether the save goes on.
                    udtErr = gcnnMain.RunSql(strSql.ToString, 0)
                    If udtErr <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If
                ElseIf udtErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next

            ' This line is reached only after every key has been written.
            SaveUserJoken = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message adds this module's
            ' type name and "SaveUserJoken" to the exception text; the return value stays -255.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try
    End Function


End Module
