' Builds one SELECT over M42_SIRSK and uses it to load a single record and the record its SIHSK_CD
' points to. FncMakeSqlRead reads every filter from the class-level m_Joken, so a caller must
' reset and fill m_Joken first. GetOneSirsk does this by calling m_Joken.Initialize and setting
' Cd1 and Cd2 to one code, then runs the SQL through m_Com01.ExecuteAdapter and copies the first
' row into m_myData with SetToStruct. When that row is not flagged as a parent in OYA_FL, it
' resets m_Joken again, reads the SIHSK_CD record the same way and stores it in m_myOya. m_Joken,
' m_myData and m_myOya are shared class state, so each call overwrites what earlier calls left
' there.
Option Strict Off
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread
Imports System.Math
Imports FarPoint.Win

Partial Public Class CLS_M42_Sirsk

    '概要：仕入先データ抽出用のＳＱＬ文を作成する
    '引数：なし
    '戻値：ＳＱＬ文を返す。
    Private Function FncMakeSqlRead() As String
        Dim wSb As New StringBuilder()
        ' All criteria come from m_Joken as it stands at call time, so leftover values from an
        ' earlier search still filter the result unless the caller re-initializes it.
        With m_Joken

            wSb.Length = 0
            '項目
            wSb.AppendLine("SELECT ")
            ' SK.* returns every column of the main row. Each joined name column below is wrapped
            ' in IsNull, so a code with no matching lookup row yields '' (or 0 for KOZA_SYU)
            ' instead of NULL.
            wSb.AppendLine(" SK.* , ")
            wSb.AppendLine(" IsNull(TN.TAN_RM, '') AS EIG_TNT_RM, ") '営業担当者
            wSb.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ") '事業所
            wSb.AppendLine(" IsNull(SKB1.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM1, ") '仕入先分類名称
            wSb.AppendLine(" IsNull(SKB2.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM2, ") '仕入先分類名称
            wSb.AppendLine(" IsNull(SKB3.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM3, ") '仕入先分類名称
            wSb.AppendLine(" IsNull(SKB4.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM4, ") '仕入先分類名称
            wSb.AppendLine(" IsNull(SKB5.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM5, ") '仕入先分類名称
            ' SK2 is a self-join of M42_SIRSK on SK.SIHSK_CD, so SIHSK_RM carries the SIRSK_RM of
            ' the row that SIHSK_CD refers to.
            wSb.AppendLine(" IsNull(SK2.SIRSK_RM, '') AS SIHSK_RM, ") '支払先
            wSb.AppendLine(" IsNull(TI.TIKU_NM, '') AS TIKU_NM, ") '地区
            wSb.AppendLine(" IsNull(KS_TUDO.KAISYU_NM, '') AS KAISYU_NM_TUDO, ") '回収方法名（都度）
            wSb.AppendLine(" IsNull(KS1.KAISYU_NM, '') AS KAISYU_NM1, ") '回収方法名1
            wSb.AppendLine(" IsNull(KS2.KAISYU_NM, '') AS KAISYU_NM2, ") '回収方法名2
            wSb.AppendLine(" IsNull(KS3.KAISYU_NM, '') AS KAISYU_NM3, ") '回収方法名3
            wSb.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ") '口座名称
            wSb.AppendLine(" IsNull(KZ.KOZA_SYU, 0) AS KOZA_SYU, ") '口座種別
            wSb.AppendLine(" IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM, ") '相殺取引先名称
            wSb.AppendLine(" IsNull(TU.TUKA_NM, '') AS TUKA_NM, ") '通貨名称
            ' Last select item, so it has no trailing comma; a column added after it needs a comma
            ' added here.
            wSb.AppendLine(" IsNull(TA.TAN_NM, '') AS INPMAN_NM ")          '入力担当者

            '表
            wSb.AppendLine("FROM ")
            wSb.AppendLine(" M42_SIRSK AS SK ")
            ' Every join also matches KAISYA_CD to FK01.gstrKaiCd, so lookups use the same
            ' KAISYA_CD value that the WHERE clause applies to SK.
            wSb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")                    '営業担当者名称
            wSb.AppendLine("  TN.TAN_CD = SK.EIG_TNT_CD AND ")
            wSb.AppendLine("  TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            wSb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")                '事業所名称
            wSb.AppendLine("  JG.JIGYOU_CD = SK.JIGYOU_CD AND ")
            wSb.AppendLine("  JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' Emits five joins aliased SKB1 to SKB5 that match the SIRSK_BNR_NM1 to SIRSK_BNR_NM5
            ' select items. For i = 3 it produces SKB3.SIRSK_BNR_KBN = '3' AND SKB3.SIRSK_BNR_CD =
            ' SK.SIRSK_BNR_CD3.
            For i As Integer = 1 To 5
                wSb.AppendLine(" LEFT JOIN M41_SIRSK_BNR AS SKB" & i & " ON ")  '仕入先分類名称
                wSb.AppendLine("  SKB" & i & ".SIRSK_BNR_KBN = '" & i & "' AND ")
                wSb.AppendLine("  SKB" & i & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & i & " AND SKB" & i & ".KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            Next

            wSb.AppendLine(" LEFT JOIN M42_SIRSK AS SK2 ON ")                   '支払先名称
            wSb.AppendLine("  SK2.SIRSK_CD = SK.SIHSK_CD AND ")
            wSb.AppendLine("  SK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' M23_KAISYU is joined four times under different aliases, each limited to LINE_NO =
            ' 1. A code stored on several lines therefore contributes only its first line's name
            ' and does not multiply SK rows.
            wSb.AppendLine(" LEFT JOIN M23_KAISYU AS KS_TUDO ON ")                '回収方法名（都度）
            wSb.AppendLine("  KS_TUDO.KAISYU_CD = SK.KAISYU_CD_TUDO AND KS_TUDO.LINE_NO = 1 AND ")
            wSb.AppendLine("  KS_TUDO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            wSb.AppendLine(" LEFT JOIN M23_KAISYU AS KS1 ON ")                '回収方法名1
            wSb.AppendLine("  KS1.KAISYU_CD = SK.KAISYU_CD1 AND KS1.LINE_NO = 1 AND ")
            wSb.AppendLine("  KS1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            wSb.AppendLine(" LEFT JOIN M23_KAISYU AS KS2 ON ")                '回収方法名2
            wSb.AppendLine("  KS2.KAISYU_CD = SK.KAISYU_CD2 AND KS2.LINE_NO = 1 AND ")
            wSb.AppendLine("  KS2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            wSb.AppendLine(" LEFT JOIN M23_KAISYU AS KS3 ON ")                '回収方法名3
            wSb.AppendLine("  KS3.KAISYU_CD = SK.KAISYU_CD3 AND KS3.LINE_NO = 1 AND ")
            wSb.AppendLine("  KS3.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            wSb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")             '地区
            wSb.AppendLine("  TI.TIKU_CD = SK.TIKU_CD AND ")
            wSb.AppendLine("  TI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            wSb.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")             '口座名称
            wSb.AppendLine("  KZ.KOZA_CD = SK.KOZA_CD AND ")
            wSb.AppendLine("  KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            wSb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")             '相殺取引先名称
            wSb.AppendLine("  TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND ")
            wSb.AppendLine("  TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            wSb.AppendLine(" LEFT JOIN M29_TANTO AS TA ON ")             '入力担当者
            wSb.AppendLine("  TA.TAN_CD = SK.INPMAN AND ")
            wSb.AppendLine("  TA.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            wSb.AppendLine(" LEFT JOIN M65_TUKA AS TU ON ")             '通貨名称
            wSb.AppendLine("  TU.TUKA_CD = SK.TUKA_CD AND ")
            wSb.AppendLine("  TU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")


            ' Every optional condition below ends with " AND ". The clause is always closed by the
            ' unconditional KAISYA_CD test, so the SQL stays valid even when no criterion is set.
            wSb.AppendLine("WHERE ")

            ' An empty string means no filter. Cd1 and Cd2 form an inclusive range, and setting
            ' both to the same code, as GetOneSirsk does, selects exactly that code.
            If .Cd1 <> "" Then
                wSb.AppendLine(" SK.SIRSK_CD >= '" & Com06.Com06_ForSql(.Cd1, False) & "' AND ")
            End If
            If .Cd2 <> "" Then
                wSb.AppendLine(" SK.SIRSK_CD <= '" & Com06.Com06_ForSql(.Cd2, False) & "' AND ")
            End If
            If .Cd_Not <> "" Then
                ' Excludes one specific code, which lets a caller search for others while leaving
                ' the current record out.
                wSb.AppendLine(" SK.SIRSK_CD <> '" & Com06.Com06_ForSql(.Cd_Not, False) & "' AND ")
            End If
            ' Wrapping the value in % on both sides makes this a contains match anywhere in
            ' SIRSK_CD.
            If .Cd_Like <> "" Then
                wSb.AppendLine(" SK.SIRSK_CD LIKE '%" & Com06.Com06_ForSql(.Cd_Like, False) & "%' AND ")
            End If
            If .Km_Like <> "" Then
                ' LOWER on both sides makes the match case-insensitive whatever the column
                ' collation. The N prefix makes the literal a Unicode string.
                wSb.AppendLine("LOWER(SK.SIRSK_KM) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Km_Like, False) & "%') AND ")
            End If
            If .Nm_Like <> "" Then
                ' Matches when either name column contains the text. The parentheses keep the OR
                ' from mixing with the surrounding ANDs.
                wSb.AppendLine(" (LOWER(SK.SIRSK_NM1) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Nm_Like, False) & "%') OR LOWER(SK.SIRSK_NM2) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Nm_Like, False) & "%')) AND ")
            End If
            If .Rm_Like <> "" Then
                wSb.AppendLine(" LOWER(SK.SIRSK_RM) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Rm_Like, False) & "%') AND ")
            End If
            ' These filters are exact equality after lowercasing, not contains matches.
            If .YayoiHjo <> "" Then
                wSb.AppendLine(" LOWER(SK.YAYOI_HJO) = LOWER(N'" & Com06.Com06_ForSql(.YayoiHjo, False) & "') AND ")
            End If
            If .BugyoTorisk <> "" Then
                ' This filter and the DAIJIN_HJO one use plain literals without the N prefix,
                ' unlike the neighbouring text filters.
                wSb.AppendLine(" LOWER(SK.BUGYO_TORISK) = LOWER('" & Com06.Com06_ForSql(.BugyoTorisk, False) & "') AND ")
            End If
            If .DaijinHjo <> "" Then
                wSb.AppendLine(" LOWER(SK.DAIJIN_HJO) = LOWER('" & Com06.Com06_ForSql(.DaijinHjo, False) & "') AND ")
            End If
            If .TikuCd <> "" Then
                wSb.AppendLine(" SK.TIKU_CD = '" & Com06.Com06_ForSql(.TikuCd, False) & "' AND ")
            End If
            If .PostNo <> "" Then
                wSb.AppendLine(" LOWER(SK.POST_NO) = LOWER(N'" & Com06.Com06_ForSql(.PostNo, False) & "') AND ")
            End If
            If .Adr_Like <> "" Then
                wSb.AppendLine(" (LOWER(SK.ADR1) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Adr_Like, False) & "%') OR LOWER(SK.ADR2) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Adr_Like, False) & "%') OR LOWER(SK.ADR3) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Adr_Like, False) & "%') OR LOWER(SK.ADR4) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Adr_Like, False) & "%')) AND ")
            End If
            If .TelNo <> "" Then
                wSb.AppendLine(" LOWER(SK.TELNO) = LOWER(N'" & Com06.Com06_ForSql(.TelNo, False) & "') AND ")
            End If
            If .FaxNo <> "" Then
                wSb.AppendLine(" LOWER(SK.FAXNO) = LOWER(N'" & Com06.Com06_ForSql(.FaxNo, False) & "') AND ")
            End If
            If .MailNo <> "" Then
                wSb.AppendLine(" LOWER(SK.MAILNO) = LOWER(N'" & Com06.Com06_ForSql(.MailNo, False) & "') AND ")
            End If
            If .Url <> "" Then
                wSb.AppendLine(" LOWER(SK.URL) = LOWER(N'" & Com06.Com06_ForSql(.Url, False) & "') AND ")
            End If
            If .Gotantou <> "" Then
                wSb.AppendLine(" LOWER(SK.GOTANTOU) = LOWER(N'" & Com06.Com06_ForSql(.Gotantou, False) & "') AND ")
            End If
            ' SimeType is a bit set: bit 1 selects SIME_TYPE 0, bit 2 selects 1 and bit 4 selects
            ' 2. For example, SimeType = 5 yields "( SK.SIME_TYPE = 0 OR SK.SIME_TYPE = 2 ) AND".
            If .SimeType <> 0 Then
                Dim wJkn As String = ""
                If (.SimeType And 1) > 0 Then
                    wJkn = " SK.SIME_TYPE = " & 0 & " "
                End If
                If (.SimeType And 2) > 0 Then
                    If wJkn <> "" Then wJkn = wJkn & " OR "
                    wJkn = wJkn & " SK.SIME_TYPE = " & 1 & " "
                End If
                If (.SimeType And 4) > 0 Then
                    If wJkn <> "" Then wJkn = wJkn & " OR "
                    wJkn = wJkn & " SK.SIME_TYPE = " & 2 & " "
                End If
                wSb.AppendLine(" (" & wJkn & ") AND ")
            End If
            ' One date is matched against each of the three SIME_YMD columns, and any match
            ' qualifies the row.
            If .SimeYmd_Any <> "" Then
                wSb.AppendLine(" (SK.SIME_YMD1 = '" & Com06.Com06_ForSql(.SimeYmd_Any, False) & "' OR SK.SIME_YMD2 = '" & Com06.Com06_ForSql(.SimeYmd_Any, False) & "' OR SK.SIME_YMD3 = '" & Com06.Com06_ForSql(.SimeYmd_Any, False) & "') AND ")
            End If
            ' For the enum filters, the All member skips the condition. Any other member is
            ' written unquoted as its integer value via CInt, so the enum values must equal the
            ' codes stored in the column.
            If .GenKakeKbn <> enmFindGenKakeKbn.All Then
                wSb.AppendLine(" SK.GEN_KAKE_KBN = " & CInt(.GenKakeKbn) & " AND ")
            End If
            If .SihaHou1 <> enmFindSihaHou.All Then
                wSb.AppendLine(" SK.SIHA_HOU1 = " & CInt(.SihaHou1) & " AND ")
            End If
            If .SihaHou2 <> enmFindSihaHou.All Then
                wSb.AppendLine(" SK.SIHA_HOU2 = " & CInt(.SihaHou2) & " AND ")
            End If
            If .SihaKijyn <> "" Then
                wSb.AppendLine(" SK.SIHA_KIJYN = '" & Com06.Com06_ForSql(.SihaKijyn, False) & "' AND ")
            End If
            If .KijynWake <> enmFindKijynWake.All Then
                wSb.AppendLine(" SK.KIJYN_WAKE = " & CInt(.KijynWake) & " AND ")
            End If
            If .TesuuryoKbn <> enmFindTesuuryoKbn.All Then
                wSb.AppendLine(" SK.TESUURYO_FL = " & CInt(.TesuuryoKbn) & " AND ")
            End If
            If .TegataSite <> "" Then
                wSb.AppendLine(" SK.TEGATA_SITE = '" & Com06.Com06_ForSql(.TegataSite, False) & "' AND ")
            End If
            If .ChuPrnKbn <> enmFindChuPrnKbn.All Then
                wSb.AppendLine(" SK.CHU_PRN_FL = " & CInt(.ChuPrnKbn) & " AND ")
            End If
            If .SirskSyubetu <> enmFindSirskSyubetu.All Then
                wSb.AppendLine(" SK.SIRSK_SYUBETU = " & CInt(.SirskSyubetu) & " AND ")
            End If
            If .SirskKbn1 <> "" Then
                wSb.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND ")
            End If
            If .SirskKbn2 <> "" Then
                wSb.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND ")
            End If
            If .SirskKbn3 <> "" Then
                wSb.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND ")
            End If
            If .SirskKbn4 <> "" Then
                wSb.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND ")
            End If
            If .SirskKbn5 <> "" Then
                wSb.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND ")
            End If
            If .KngHsuKbn <> enmFindKngHsuKbn.All Then
                wSb.AppendLine(" SK.KNG_HSU_FL = " & CInt(.KngHsuKbn) & " AND ")
            End If
            If .JigyouCd <> "" Then
                wSb.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If
            If .EigTntCd <> "" Then
                wSb.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.EigTntCd, False) & "' AND ")
            End If
            If .GaikokuFl <> enmFindGaikokuFl.All Then
                wSb.AppendLine(" SK.GAIKOKU_FL = " & CInt(.GaikokuFl) & " AND ")
            End If
            If .SirskBnrCd1 <> "" Then
                wSb.AppendLine(" SK.SIRSK_BNR_CD1 = '" & Com06.Com06_ForSql(.SirskBnrCd1, False) & "' AND ")
            End If
            If .SirskBnrCd2 <> "" Then
                wSb.AppendLine(" SK.SIRSK_BNR_CD2 = '" & Com06.Com06_ForSql(.SirskBnrCd2, False) & "' AND ")
            End If
            If .SirskBnrCd3 <> "" Then
                wSb.AppendLine(" SK.SIRSK_BNR_CD3 = '" & Com06.Com06_ForSql(.SirskBnrCd3, False) & "' AND ")
            End If
            If .SirskBnrCd4 <> "" Then
                wSb.AppendLine(" SK.SIRSK_BNR_CD4 = '" & Com06.Com06_ForSql(.SirskBnrCd4, False) & "' AND ")
            End If
            If .SirskBnrCd5 <> "" Then
                wSb.AppendLine(" SK.SIRSK_BNR_CD5 = '" & Com06.Com06_ForSql(.SirskBnrCd5, False) & "' AND ")
            End If
            If .OyaFl <> enmFindOyaFl.All Then
                wSb.AppendLine(" SK.OYA_FL = " & CInt(.OyaFl) & " AND ")
            End If
            If .SihskCd <> "" Then
                wSb.AppendLine(" SK.SIHSK_CD = '" & Com06.Com06_ForSql(.SihskCd, False) & "' AND ")
            End If
            If .TkaSyurui <> enmFindTkaSyurui.All Then
                wSb.AppendLine(" SK.TKA_SYURUI = " & CInt(.TkaSyurui) & " AND ")
            End If
            If .TkaKakeRate <> "" Then
                wSb.AppendLine(" SK.TKA_KAKE_RATE = '" & Com06.Com06_ForSql(.TkaKakeRate, False) & "' AND ")
            End If

            ' TaxProcKbn is a bit set mapped to TAX_PROC_FL: bit 2 adds 1 and 3, bit 4 adds 2, bit
            ' 1 adds 0, and &H10 adds 9. For example, TaxProcKbn = 3 gives "( SK.TAX_PROC_FL = 1
            ' OR SK.TAX_PROC_FL = 3 OR SK.TAX_PROC_FL = 0 ) AND", because bit 2 is tested before
            ' bit 1.
            If .TaxProcKbn <> 0 Then
                Dim wJkn As String = ""
                If (.TaxProcKbn And 2) > 0 Then
                    wJkn = " SK.TAX_PROC_FL = " & 1 &
                           " OR " & " SK.TAX_PROC_FL = " & 3 & " "
                End If
                If (.TaxProcKbn And 4) > 0 Then
                    If wJkn <> "" Then wJkn = wJkn & " OR "
                    wJkn = wJkn & " SK.TAX_PROC_FL = " & 2 & " "
                End If
                If (.TaxProcKbn And 1) > 0 Then
                    If wJkn <> "" Then wJkn = wJkn & " OR "
                    wJkn = wJkn & " SK.TAX_PROC_FL = " & 0 & " "
                End If
                If (.TaxProcKbn And &H10) > 0 Then
                    If wJkn <> "" Then wJkn = wJkn & " OR "
                    wJkn = wJkn & " SK.TAX_PROC_FL = " & 9 & " "
                End If


                wSb.AppendLine(" (" & wJkn & ") AND ")
            End If
            If .TaxHsuKbn <> enmFindTaxHsuKbn.All Then
                wSb.AppendLine(" SK.TAX_HSU_FL = " & CInt(.TaxHsuKbn) & " AND ")
            End If
            If .KozaCd <> "" Then
                wSb.AppendLine(" SK.KOZA_CD = '" & Com06.Com06_ForSql(.KozaCd, False) & "' AND ")
            End If
            If .SousaiTokskCd <> "" Then
                wSb.AppendLine(" SK.SOUSAI_TOKSK_CD = '" & Com06.Com06_ForSql(.SousaiTokskCd, False) & "' AND ")
            End If
            If .TukaCd <> "" Then
                wSb.AppendLine(" SK.TUKA_CD = '" & Com06.Com06_ForSql(.TukaCd, False) & "' AND ")
            End If
            If .Bikou <> "" Then
                wSb.AppendLine(" LOWER(SK.BIKOU) = LOWER(N'" & Com06.Com06_ForSql(.Bikou, False) & "') AND ")
            End If
            If .Bikou2 <> "" Then
                wSb.AppendLine(" LOWER(SK.BIKOU2) = LOWER(N'" & Com06.Com06_ForSql(.Bikou2, False) & "') AND ")
            End If
            If .Bikou3 <> "" Then
                wSb.AppendLine(" LOWER(SK.BIKOU3) = LOWER(N'" & Com06.Com06_ForSql(.Bikou3, False) & "') AND ")
            End If

            ' SiyoOnTeisi is not a stored value itself; it expands to two accepted SIYO_KBN
            ' values. Every other non-All member is compared directly as an integer.
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                If .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOnTeisi Then        '使用停止を除く
                    wSb.AppendLine(" (SK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " OR SK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoTeisi & ") AND ")
                Else
                    wSb.AppendLine(" SK.SIYO_KBN = " & CInt(.SiyoKbn) & " AND ")
                End If
            End If


            If .ShaSimYmd <> "" Then
                wSb.AppendLine(" SK.SHA_SIM_YMD = '" & Com06.Com06_ForSql(.ShaSimYmd, False) & "' AND ")
            End If
            If .ShaFl <> "" Then
                wSb.AppendLine(" SK.SHA_FL = '" & Com06.Com06_ForSql(.ShaFl, False) & "' AND ")
            End If

            ' Both ends of each date range are inclusive. Either end may be left empty for an open
            ' range.
            If .TrkDate1 <> "" Then                         '追加日付 開始
                wSb.AppendLine(" SK.TRK_YMD >= '" & Com06.Com06_ForSql(.TrkDate1, False) & "' AND ")
            End If
            If .TrkDate2 <> "" Then                         '追加日付 終了
                wSb.AppendLine(" SK.TRK_YMD <= '" & Com06.Com06_ForSql(.TrkDate2, False) & "' AND ")
            End If
            If .MntDate1 <> "" Then                         '更新日付 開始
                wSb.AppendLine(" SK.MNT_YMD >= '" & Com06.Com06_ForSql(.MntDate1, False) & "' AND ")
            End If
            If .MntDate2 <> "" Then                         '更新日付 終了
                wSb.AppendLine(" SK.MNT_YMD <= '" & Com06.Com06_ForSql(.MntDate2, False) & "' AND ")
            End If
            If .Inpman <> "" Then
                wSb.AppendLine(" SK.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            ' Cnter uses -1 rather than an empty string as its no-filter marker, and its value is
            ' written as an unquoted number.
            If .Cnter <> -1 Then
                wSb.AppendLine(" SK.CNTER = " & .Cnter & " AND ")
            End If
            ' This condition always closes the WHERE clause and absorbs the trailing AND left by
            ' the optional filters.
            wSb.AppendLine(" SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '並び順
            If .Junjo = 0 Then               '0:仕入先コード順
                wSb.AppendLine("ORDER BY SK.SIRSK_CD ASC ")
            Else
                wSb.AppendLine("ORDER BY SK.SIRSK_CD DESC ")
            End If

        End With

        Return wSb.ToString

    End Function

    '概要：仕入先マスタから仕入先データを取得する
    '引数：仕入先コード、エラーメッセージ(Output)、使用区分
    '戻値：0=取得完了、15=データ無、0>失敗
    '備考：エラーコード -255=その他のエラー
    Public Function GetOneSirsk(ByVal PI_Cd As String, ByRef PO_ErrMsg As String,
                                Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        ' Presetting the return value to -255 means every Exit Try before the success line, and
        ' every exception, reports failure.
        GetOneSirsk = -255
        ' wDs is declared outside the Try so the Finally block can dispose whatever DataSet is
        ' still held.
        Dim wDs As DataSet = Nothing

        Try
            Dim wRtn As Com01Def.Com01Err   '自身を含む戻り
            PO_ErrMsg = ""

            '条件設定
            m_Joken.Initialize()
            ' Equal Cd1 and Cd2 turn the code range into an exact match. PI_SiyoKbn defaults to
            ' All, so by default usage status does not restrict the read.
            m_Joken.Cd1 = PI_Cd                  'コード指定
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn        '使用区分

            '読み込み
            Dim wSql As String = ""
            wSql = FncMakeSqlRead()
            wDs = New DataSet
            ' A negative wRtn is a read error. Com01Err.Inv means no row was found, and it returns
            ' 15 with an empty message while leaving m_myData and m_myOya unchanged.
            wRtn = m_Com01.ExecuteAdapter(wSql, wDs, "")

            If wRtn < 0 Then
                PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wRtn = Com01Def.Com01Err.Inv Then    'データ無は警告
                GetOneSirsk = 15
                wDs.Dispose()                       '後始末
                wDs = Nothing
                Exit Try
            End If

            '記憶
            m_myData.Initialize(False)
            ' Only the first returned row is stored. m_myData.Initialize(False) runs first so
            ' fields from a previous record are cleared before the copy.
            SetToStruct(wDs.Tables(0).Rows(0), m_myData)

            wDs.Dispose()                           '後始末
            wDs = Nothing

            ' When the record is itself flagged as a parent, it also serves as m_myOya and no
            ' second read happens. Otherwise the record named by SIHSK_CD is read.
            If m_myData.OYA_FL = FKDef.genmOyaFl.Oya Then   '自身が親情報の時
                m_myOya = m_myData
            Else
                '親先を取得
                m_Joken.Initialize()
                m_Joken.Cd1 = m_myData.SIHSK_CD
                m_Joken.Cd2 = m_myData.SIHSK_CD
                wSql = ""
                wSql = FncMakeSqlRead()
                wDs = New DataSet
                wRtn = m_Com01.ExecuteAdapter(wSql, wDs, "")

                ' Unlike the first read, a missing parent is treated as a failure that returns
                ' -255 with a message. m_myData has already been overwritten by this point.
                If wRtn < 0 Then
                    PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。（支払先取得）"
                    Exit Try
                ElseIf wRtn = Com01Def.Com01Err.Inv Then    'データ無は警告
                    PO_ErrMsg = "仕入先マスタの支払先がありませんでした。"
                    Exit Try
                End If

                '記憶
                m_myOya.Initialize(False)
                SetToStruct(wDs.Tables(0).Rows(0), m_myOya)

                wDs.Dispose()                           '後始末
                wDs = Nothing
            End If

            GetOneSirsk = 0                         '成功
        Catch ex As Exception
            ' The return value stays -255. The message appends the declaring type and name of the
            ' method taken from frame 0 of a stack trace built here, which is GetOneSirsk itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                    New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Disposes any DataSet left by an early exit or an exception. Exceptions from the
            ' disposal are ignored so they cannot replace the original result.
            Try
                If wDs IsNot Nothing Then wDs.Dispose()
            Catch ex As Exception
                '後始末なので例外は、すべてムシ
            End Try
        End Try

    End Function

End Class
