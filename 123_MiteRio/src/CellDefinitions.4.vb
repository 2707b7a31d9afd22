' Saves one set of report conditions (a Joken) as key/value rows in the operating-settings table
' C15_UNYO, scoped to program LS03, an empty TAN_CD and the current company. It first finds the
' condition slot through FK12_Joken, then takes update locks on the LS03 rows. It flattens every
' condition field into three parallel lists of key, label and value. Finally it upserts each entry
' in turn: it runs an UPDATE and falls back to an INSERT when the update did not hit exactly one
' row. It returns 0 on success, or -255 with PO_ErrMsg filled on any failure.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Behaviors

Partial Module CellDefinitions
    ''' <summary>
    ''' PI_JokenNm is used only to look up the slot, and PI_Joken is only read, so neither ByRef
    ''' argument is reassigned here. PO_ErrMsg receives a message on the failure paths and in the
    ''' Catch block.
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        ' Sets the failure code first, so every Exit Function below returns -255 without assigning
        ' it again. Only the final statement of the Try block sets the success value 0.
        SaveUserJoken = -255

        ' One StringBuilder is reused for the lock query and for every UPDATE and INSERT. Its
        ' Length is reset to 0 before each new statement is built.
        Dim SQL As New System.Text.StringBuilder
        Dim RS As DataSet = Nothing
        Dim intCnt As Integer
        Dim intJokenNo As Integer

        ' ColName, ColKeyNm and ColKeyVal are parallel lists: every condition item adds exactly
        ' one entry to each, and the save loop pairs them by index. A new field must be added to
        ' all three, or the keys, labels and values shift out of step.
        Dim ColName As New List(Of String)
        Dim ColKeyNm As New List(Of String)
        Dim ColKeyVal As New List(Of String)
        ' Starts at 0 and is handed to the slot lookups. The value it holds after those calls
        ' becomes the numeric part of KeyBase.
        Dim intRows As Integer = 0

        Try
            '既存の最大条件NoとKeyBaseを取得
            '----------------------------------------------------------------------
            intJokenNo = FK12_Joken.GetJokenNo(PI_JokenNm, intRows, PO_ErrMsg)
            ' A negative slot number means the lookup failed, so the function leaves with -255
            ' before any lock or write.
            If intJokenNo < 0 Then Exit Function

            ' The value 15 from GetJokenNo is not used as a slot directly. A fresh number is
            ' requested from GetNewJokenNo instead, and a negative result there also aborts the
            ' save.
            If intJokenNo = 15 Then
                intJokenNo = FK12_Joken.GetNewJokenNo(intRows, PO_ErrMsg)
                If intJokenNo < 0 Then Exit Function
            End If

            ' Every UNYO_KEY written below starts with this prefix. For example, intRows = 3 gives
            ' "Joken3_", so the condition name is stored under "Joken3_JokenNm".
            Dim KeyBase As String = "Joken" & intRows & "_"

            '運用設定マスタのロック
            '------------------------------------------------------------------
            SQL.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            ' The same three filters (empty TAN_CD, PG_ID LS03, current company) appear again in
            ' the UPDATE's WHERE clause and as INSERT values. The lock therefore covers the rows
            ' this function rewrites.
            SQL.AppendLine(" TAN_CD = '' AND ")
            SQL.AppendLine(" PG_ID = 'LS03' AND ")
            ' The company code goes through Com06.Com06_ForSql before it is spliced into the
            ' quoted literal. The same treatment is used for every text value placed in SQL in
            ' this function.
            SQL.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(gstrKaiCd, False) & "' ")
            RS = New DataSet

            ' The SELECT uses SQL Server's UPDLOCK hint, so the matched rows stay update-locked
            ' for the enclosing transaction, and other writers of the same LS03 rows wait. Only a
            ' negative return from ExecuteAdapter is treated as failure; the rows it reads are
            ' never inspected.
            If gcnnMain.ExecuteAdapter(SQL.ToString, RS, "") < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Function
            End If

            ' The DataSet was needed only to run the locking SELECT, so it is released straight
            ' away.
            RS.Dispose()
            RS = Nothing

            '入力項目の設定
            '---------------------------------------------------------------------------------------


            Dim iSub As Integer

            '--共通条件保存--------------------------------------------------
            '条件名
            ColName.Add(KeyBase & "JokenNm")
            ' Each label in ColKeyNm is the Japanese display text stored in KEY_NM beside the
            ' value. It describes the key and takes no part in matching rows.
            ColKeyNm.Add("条件名")
            ColKeyVal.Add(PI_Joken.JokenNm)
            '並べ替え順
            For iSub = 1 To PI_Joken.Key.Length - 1
                ColName.Add(KeyBase & "Key" & iSub)
                ColKeyNm.Add("並べ替え順" & iSub)
                ColKeyVal.Add(PI_Joken.Key(iSub))
            Next
            '合計行表示
            For iSub = 0 To PI_Joken.GokeiOn.Length - 1
                ColName.Add(KeyBase & "GokeiOn" & iSub)
                ColKeyNm.Add("合計行表示" & iSub)
                ' Boolean conditions are stored as the text "1" for True and "0" for False. Any
                ' code reading these rows back has to use the same encoding.
                If PI_Joken.GokeiOn(iSub) = True Then
                    ColKeyVal.Add("1")
                Else
                    ColKeyVal.Add("0")
                End If
            Next
            '集計タイプ
            ColName.Add(KeyBase & "SyukeiGokei")
            ColKeyNm.Add("集計タイプ")
            ' SyukeiGokei is added as is, without ToString. With Option Strict Off any implicit
            ' conversion to String happens at run time.
            ColKeyVal.Add(PI_Joken.SyukeiGokei)
            '出力形式
            ColName.Add(KeyBase & "LineCount")
            ColKeyNm.Add("出力形式")
            ' LineCount is converted explicitly with ToString before it is stored as text.
            ColKeyVal.Add(PI_Joken.LineCount.ToString)
            'メモ行表示
            ColName.Add(KeyBase & "MeisaiMemo")
            ColKeyNm.Add("メモ行表示")
            If PI_Joken.MeisaiMemo = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If

            '消込_全額消込済
            ColName.Add(KeyBase & "kesiAll")
            ColKeyNm.Add("消込_全額消込済")
            If PI_Joken.KesiAll = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '消込_未消込
            ColName.Add(KeyBase & "KesiZan")
            ColKeyNm.Add("消込_未消込")
            If PI_Joken.KesiZan = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '税込み
            ColName.Add(KeyBase & "ZeiKomi")
            ColKeyNm.Add("税込み")
            If PI_Joken.ZeiKomi = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If

            '請求時一括税出力法
            ColName.Add(KeyBase & "ZeiSyutuHou")
            ColKeyNm.Add("請求時一括税出力法")
            ColKeyVal.Add(PI_Joken.ZeiSyutuHou)

            '表示項目１行目
            ColName.Add(KeyBase & "Hyoji_1")
            ColKeyNm.Add("表示項目１行目")
            Dim StrHyoji_1 As String = ""
            ' Concatenates the ID of each display cell, each followed by a comma. IDs A and B give
            ' "A,B,", and an empty Display1Cells gives an empty string.
            For iSub = 0 To PI_Joken.Display1Cells.Count - 1
                StrHyoji_1 &= PI_Joken.Display1Cells(iSub).ID & ","
            Next

            ColKeyVal.Add(StrHyoji_1)

            '表示項目２行目
            ColName.Add(KeyBase & "Hyoji_2")
            ColKeyNm.Add("表示項目２行目")
            Dim StrHyoji_2 As String = ""
            ' Second display row, built the same way as the first. For example, a single cell with
            ' ID X gives "X,".
            For iSub = 0 To PI_Joken.Display2Cells.Count - 1
                StrHyoji_2 &= PI_Joken.Display2Cells(iSub).ID & ","
            Next

            ColKeyVal.Add(StrHyoji_2)

            '伝票NoFrom
            ColName.Add(KeyBase & "DenNoFr")
            ColKeyNm.Add("伝票NoFrom")
            ColKeyVal.Add(PI_Joken.DenNoFr)
            '伝票NoTo
            ColName.Add(KeyBase & "DenNoTo")
            ColKeyNm.Add("伝票NoTo")
            ColKeyVal.Add(PI_Joken.DenNoTo)
            '取引対象　掛
            ColName.Add(KeyBase & "Torihiki_Kake")
            ColKeyNm.Add("取引対象　掛")
            ' IIf returns Object, and here it is added to a List(Of String) through the implicit
            ' conversion Option Strict Off allows. The result is the same "1"/"0" encoding that
            ' the If/Else blocks produce.
            ColKeyVal.Add(IIf(PI_Joken.Torihiki_Kake = True, "1", "0"))
            '取引対象　未払
            ColName.Add(KeyBase & "Torihiki_Miha")
            ColKeyNm.Add("取引対象　未払")
            ColKeyVal.Add(IIf(PI_Joken.Torihiki_Miha = True, "1", "0"))
            '取引対象　現金
            ColName.Add(KeyBase & "Torihiki_Gen")
            ColKeyNm.Add("取引対象　現金")
            ColKeyVal.Add(IIf(PI_Joken.Torihiki_Gen = True, "1", "0"))
            '取引対象　前
            ColName.Add(KeyBase & "Torihiki_Mae")
            ColKeyNm.Add("取引対象　前")
            ColKeyVal.Add(IIf(PI_Joken.Torihiki_Mae = True, "1", "0"))
            '仕入計上ON 
            ColName.Add(KeyBase & "KeijoOn")
            ColKeyNm.Add("仕入計上ON")
            ' Uses the explicit If/Else form of the same "1"/"0" encoding that IIf gives for the
            ' Torihiki flags above.
            If PI_Joken.KeijoOn = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '仕入計上OFF
            ColName.Add(KeyBase & "KeijoOff")
            ColKeyNm.Add("仕入計上OFF")
            If PI_Joken.KeijoOff = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '事業所
            ColName.Add(KeyBase & "JigyouCd")
            ColKeyNm.Add("事業所")
            ' Code and range fields from here on are copied straight from PI_Joken with no
            ' validation or formatting. Empty values are saved as they are.
            ColKeyVal.Add(PI_Joken.JigyouCd)
            '部課
            ColName.Add(KeyBase & "BukaCd")
            ColKeyNm.Add("部課")
            ColKeyVal.Add(PI_Joken.BukaCd)
            '担当者
            ColName.Add(KeyBase & "TanCd")
            ColKeyNm.Add("担当者")
            ColKeyVal.Add(PI_Joken.TanCd)
            '仕入先
            ColName.Add(KeyBase & "SirskCd")
            ColKeyNm.Add("仕入先")
            ColKeyVal.Add(PI_Joken.SirskCd)
            '直送先
            ColName.Add(KeyBase & "ChokusoCd")
            ColKeyNm.Add("直送先")
            ColKeyVal.Add(PI_Joken.ChokusoCd)
            '支払締日
            ColName.Add(KeyBase & "SimeYmd")
            ColKeyNm.Add("支払締日")
            ColKeyVal.Add(PI_Joken.SimeYmd)
            'Ship Via
            ColName.Add(KeyBase & "ShipVia_Like")
            ColKeyNm.Add("Ship Via")
            ' The _Like fields are stored as entered, like the other text conditions.
            ColKeyVal.Add(PI_Joken.ShipVia_Like)
            '通貨
            ColName.Add(KeyBase & "TukaCd")
            ColKeyNm.Add("通貨")
            ColKeyVal.Add(PI_Joken.TukaCd)
            'レートFrom
            ColName.Add(KeyBase & "RateFr")
            ColKeyNm.Add("レートFrom")
            ColKeyVal.Add(PI_Joken.RateFr)
            'レートTo
            ColName.Add(KeyBase & "RateTo")
            ColKeyNm.Add("レートTo")
            ColKeyVal.Add(PI_Joken.RateTo)
            '配賦状況　配賦済
            ColName.Add(KeyBase & "Haifu_Sumi")
            ColKeyNm.Add("配賦状況　配賦済")
            If PI_Joken.Haifu_Sumi = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '配賦状況　未配賦
            ColName.Add(KeyBase & "Haifu_Mi")
            ColKeyNm.Add("配賦状況　未配賦")
            If PI_Joken.Haifu_Mi = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '仕入伝票タイプ　通常仕入
            ColName.Add(KeyBase & "SirDenType_Sir")
            ColKeyNm.Add("仕入伝票タイプ　通常仕入")
            If PI_Joken.SirDenType_Sir = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '仕入伝票タイプ　輸入経費
            ColName.Add(KeyBase & "SirDenType_ImportCost")
            ColKeyNm.Add("仕入伝票タイプ　輸入経費")
            If PI_Joken.SirDenType_ImportCost = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '仕入伝票タイプ　輸出経費
            ColName.Add(KeyBase & "SirDenType_ExportCost")
            ColKeyNm.Add("仕入伝票タイプ　輸出経費")
            If PI_Joken.SirDenType_ExportCost = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '先方担当者
            ColName.Add(KeyBase & "Gotantou_Like")
            ColKeyNm.Add("先方担当者")
            ColKeyVal.Add(PI_Joken.Gotantou_Like)
            '地区
            ColName.Add(KeyBase & "TikuCd")
            ColKeyNm.Add("地区")
            ColKeyVal.Add(PI_Joken.TikuCd)
            '件名
            ColName.Add(KeyBase & "Kenmei_Like")
            ColKeyNm.Add("件名")
            ColKeyVal.Add(PI_Joken.Kenmei_Like)
            '摘要
            ColName.Add(KeyBase & "Tekiyou_Like")
            ColKeyNm.Add("摘要")
            ColKeyVal.Add(PI_Joken.Tekiyou_Like)
            'メモ
            ColName.Add(KeyBase & "Memo_Like")
            ColKeyNm.Add("メモ")
            ColKeyVal.Add(PI_Joken.Memo_Like)
            '入力者
            ColName.Add(KeyBase & "InpmanCd")
            ColKeyNm.Add("入力者")
            ColKeyVal.Add(PI_Joken.InpmanCd)
            '更新日From
            ColName.Add(KeyBase & "ChgYmdFr")
            ColKeyNm.Add("更新日From")
            ColKeyVal.Add(PI_Joken.ChgYmdFr)
            '更新日To
            ColName.Add(KeyBase & "ChgYmdTo")
            ColKeyNm.Add("更新日To")
            ColKeyVal.Add(PI_Joken.ChgYmdTo)
            '伝区
            ColName.Add(KeyBase & "DenkuCd")
            ColKeyNm.Add("伝区")
            ColKeyVal.Add(PI_Joken.DenkuCd)
            '倉庫
            ColName.Add(KeyBase & "SoukoCd")
            ColKeyNm.Add("倉庫")
            ColKeyVal.Add(PI_Joken.SoukoCd)
            '発注NoFrom
            ColName.Add(KeyBase & "HtuNoFr")
            ColKeyNm.Add("発注NoFrom")
            ColKeyVal.Add(PI_Joken.HtuNoFr)
            '発注NoTo
            ColName.Add(KeyBase & "HtuNoTo")
            ColKeyNm.Add("発注NoTo")
            ColKeyVal.Add(PI_Joken.HtuNoTo)
            '受注NoFrom
            ColName.Add(KeyBase & "JyuNoFr")
            ColKeyNm.Add("受注NoFrom")
            ColKeyVal.Add(PI_Joken.JyuNoFr)
            '受注NoTo
            ColName.Add(KeyBase & "JyuNoTo")
            ColKeyNm.Add("受注NoTo")
            ColKeyVal.Add(PI_Joken.JyuNoTo)
            '商品From
            ColName.Add(KeyBase & "HinCdFr")
            ColKeyNm.Add("商品From")
            ColKeyVal.Add(PI_Joken.HinCdFr)
            '商品To
            ColName.Add(KeyBase & "HinCdTo")
            ColKeyNm.Add("商品To")
            ColKeyVal.Add(PI_Joken.HinCdTo)
            '品名
            ColName.Add(KeyBase & "Hinmei_Like")
            ColKeyNm.Add("品名")
            ColKeyVal.Add(PI_Joken.Hinmei_Like)
            '規格・型番
            ColName.Add(KeyBase & "HinNm2_Like")
            ColKeyNm.Add("規格・型番")
            ColKeyVal.Add(PI_Joken.HinNm2_Like)

            '賞味期限From
            ColName.Add(KeyBase & "SellByYmdFr")
            ColKeyNm.Add("賞味期限From")
            ColKeyVal.Add(PI_Joken.SellByYmdFr)
            '賞味期限To
            ColName.Add(KeyBase & "SellByYmdTo")
            ColKeyNm.Add("賞味期限To")
            ColKeyVal.Add(PI_Joken.SellByYmdTo)
            '入数From
            ColName.Add(KeyBase & "IriSurFr")
            ColKeyNm.Add("入数From")
            ColKeyVal.Add(PI_Joken.IriSurFr)
            '入数To
            ColName.Add(KeyBase & "IriSurTo")
            ColKeyNm.Add("入数To")
            ColKeyVal.Add(PI_Joken.IriSurTo)
            'ケース数From
            ColName.Add(KeyBase & "CaseSurFr")
            ColKeyNm.Add("ケース数From")
            ColKeyVal.Add(PI_Joken.CaseSurFr)
            'ケース数To
            ColName.Add(KeyBase & "CaseSurTo")
            ColKeyNm.Add("ケース数To")
            ColKeyVal.Add(PI_Joken.CaseSurTo)

            '商品種別
            ColName.Add(KeyBase & "HinSyuCd")
            ColKeyNm.Add("商品種別")
            ColKeyVal.Add(PI_Joken.HinSyuCd)
            '課税区分
            ColName.Add(KeyBase & "KazeiCd")
            ColKeyNm.Add("課税区分")
            ColKeyVal.Add(PI_Joken.KazeiCd)
            '数量From
            ColName.Add(KeyBase & "SurFr")
            ColKeyNm.Add("数量From")
            ColKeyVal.Add(PI_Joken.SurFr)
            '数量To
            ColName.Add(KeyBase & "SurTo")
            ColKeyNm.Add("数量To")
            ColKeyVal.Add(PI_Joken.SurTo)
            '単価From
            ColName.Add(KeyBase & "TankaFr")
            ColKeyNm.Add("単価From")
            ColKeyVal.Add(PI_Joken.TankaFr)
            '単価To
            ColName.Add(KeyBase & "TankaTo")
            ColKeyNm.Add("単価To")
            ColKeyVal.Add(PI_Joken.TankaTo)
            '金額From
            ColName.Add(KeyBase & "KinFr")
            ColKeyNm.Add("金額From")
            ColKeyVal.Add(PI_Joken.KinFr)
            '金額To
            ColName.Add(KeyBase & "KinTo")
            ColKeyNm.Add("金額To")
            ColKeyVal.Add(PI_Joken.KinTo)
            '外貨単価From
            ColName.Add(KeyBase & "GaiTankaFr")
            ColKeyNm.Add("外貨単価From")
            ColKeyVal.Add(PI_Joken.GaiTankaFr)
            '外貨単価To
            ColName.Add(KeyBase & "GaiTankaTo")
            ColKeyNm.Add("外貨単価To")
            ColKeyVal.Add(PI_Joken.GaiTankaTo)
            '外貨金額From
            ColName.Add(KeyBase & "GaiKinFr")
            ColKeyNm.Add("外貨金額From")
            ColKeyVal.Add(PI_Joken.GaiKinFr)
            '外貨金額To
            ColName.Add(KeyBase & "GaiKinTo")
            ColKeyNm.Add("外貨金額To")
            ColKeyVal.Add(PI_Joken.GaiKinTo)
            'LotNoFrom
            ColName.Add(KeyBase & "LotNoFr")
            ColKeyNm.Add("LotNoFrom")
            ColKeyVal.Add(PI_Joken.LotNoFr)
            'LotNoTo
            ColName.Add(KeyBase & "LotNoTo")
            ColKeyNm.Add("LotNoTo")
            ColKeyVal.Add(PI_Joken.LotNoTo)
            'Lot連番From
            ColName.Add(KeyBase & "LotRenbanFr")
            ColKeyNm.Add("Lot連番From")
            ColKeyVal.Add(PI_Joken.LotRenbanFr)
            'Lot連番To
            ColName.Add(KeyBase & "LotRenbanTo")
            ColKeyNm.Add("Lot連番To")
            ColKeyVal.Add(PI_Joken.LotRenbanTo)
            '備考
            ColName.Add(KeyBase & "Bikou_Like")
            ColKeyNm.Add("備考")
            ColKeyVal.Add(PI_Joken.Bikou_Like)
            'マーク
            ColName.Add(KeyBase & "Mark")
            ColKeyNm.Add("マーク")
            ColKeyVal.Add(PI_Joken.Mark)

            '仕入先区分１
            ColName.Add(KeyBase & "SirskKbn1")
            ColKeyNm.Add("仕入先区分１")
            ColKeyVal.Add(PI_Joken.SirskKbn1)
            '仕入先区分２
            ColName.Add(KeyBase & "SirskKbn2")
            ColKeyNm.Add("仕入先区分２")
            ColKeyVal.Add(PI_Joken.SirskKbn2)
            '仕入先区分３
            ColName.Add(KeyBase & "SirskKbn3")
            ColKeyNm.Add("仕入先区分３")
            ColKeyVal.Add(PI_Joken.SirskKbn3)
            '仕入先区分４
            ColName.Add(KeyBase & "SirskKbn4")
            ColKeyNm.Add("仕入先区分４")
            ColKeyVal.Add(PI_Joken.SirskKbn4)
            '仕入先区分５
            ColName.Add(KeyBase & "SirskKbn5")
            ColKeyNm.Add("仕入先区分５")
            ColKeyVal.Add(PI_Joken.SirskKbn5)
            '仕入先分類１
            ColName.Add(KeyBase & "SirskBnrCd1")
            ColKeyNm.Add("仕入先分類１")
            ColKeyVal.Add(PI_Joken.SirskBnrCd1)
            '仕入先分類２
            ColName.Add(KeyBase & "SirskBnrCd2")
            ColKeyNm.Add("仕入先分類２")
            ColKeyVal.Add(PI_Joken.SirskBnrCd2)
            '仕入先分類３
            ColName.Add(KeyBase & "SirskBnrCd3")
            ColKeyNm.Add("仕入先分類３")
            ColKeyVal.Add(PI_Joken.SirskBnrCd3)
            '仕入先分類４
            ColName.Add(KeyBase & "SirskBnrCd4")
            ColKeyNm.Add("仕入先分類４")
            ColKeyVal.Add(PI_Joken.SirskBnrCd4)
            '仕入先分類５
            ColName.Add(KeyBase & "SirskBnrCd5")
            ColKeyNm.Add("仕入先分類５")
            ColKeyVal.Add(PI_Joken.SirskBnrCd5)
            '仕入先締日
            ColName.Add(KeyBase & "SirskSime")
            ColKeyNm.Add("仕入先締日")
            ColKeyVal.Add(PI_Joken.SirskSime)
            '仕入先事業所
            ColName.Add(KeyBase & "SirJigyouCd")
            ColKeyNm.Add("仕入先事業所")
            ColKeyVal.Add(PI_Joken.SirJigyouCd)
            '仕入先部課
            ColName.Add(KeyBase & "SirBukaCd")
            ColKeyNm.Add("仕入先部課")
            ColKeyVal.Add(PI_Joken.SirBukaCd)
            '仕入先担当者
            ColName.Add(KeyBase & "SirTanCd")
            ColKeyNm.Add("仕入先担当者")
            ColKeyVal.Add(PI_Joken.SirTanCd)
            '国内/海外区分（国内）
            ColName.Add(KeyBase & "GaikokuFl_Uti")
            ColKeyNm.Add("国内/海外区分（国内）")
            ' The two 国内/海外 flags are stored separately, so both can be saved as "1" together.
            If PI_Joken.GaikokuFl_Uti = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '国内/海外区分（海外）
            ColName.Add(KeyBase & "GaikokuFl_Soto")
            ColKeyNm.Add("国内/海外区分（海外）")
            If PI_Joken.GaikokuFl_Soto = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            '商品区分１
            ColName.Add(KeyBase & "HinKbn1")
            ColKeyNm.Add("商品区分１")
            ColKeyVal.Add(PI_Joken.HinKbn1)
            '商品区分２
            ColName.Add(KeyBase & "HinKbn2")
            ColKeyNm.Add("商品区分２")
            ColKeyVal.Add(PI_Joken.HinKbn2)
            '商品区分３
            ColName.Add(KeyBase & "HinKbn3")
            ColKeyNm.Add("商品区分３")
            ColKeyVal.Add(PI_Joken.HinKbn3)
            '商品区分４
            ColName.Add(KeyBase & "HinKbn4")
            ColKeyNm.Add("商品区分４")
            ColKeyVal.Add(PI_Joken.HinKbn4)
            '商品区分５
            ColName.Add(KeyBase & "HinKbn5")
            ColKeyNm.Add("商品区分５")
            ColKeyVal.Add(PI_Joken.HinKbn5)
            '商品分類１
            ColName.Add(KeyBase & "HinBnrCd1")
            ColKeyNm.Add("商品分類１")
            ColKeyVal.Add(PI_Joken.HinBnrCd1)
            '商品分類２
            ColName.Add(KeyBase & "HinBnrCd2")
            ColKeyNm.Add("商品分類２")
            ColKeyVal.Add(PI_Joken.HinBnrCd2)
            '商品分類３
            ColName.Add(KeyBase & "HinBnrCd3")
            ColKeyNm.Add("商品分類３")
            ColKeyVal.Add(PI_Joken.HinBnrCd3)
            '商品分類４
            ColName.Add(KeyBase & "HinBnrCd4")
            ColKeyNm.Add("商品分類４")
            ColKeyVal.Add(PI_Joken.HinBnrCd4)
            '商品分類５
            ColName.Add(KeyBase & "HinBnrCd5")
            ColKeyNm.Add("商品分類５")
            ColKeyVal.Add(PI_Joken.HinBnrCd5)
            '商品分類６
            ColName.Add(KeyBase & "HinBnrCd6")
            ColKeyNm.Add("商品分類６")
            ColKeyVal.Add(PI_Joken.HinBnrCd6)

            '並べ替え1改ﾍﾟｰｼﾞ
            ColName.Add(KeyBase & "KaiPage")
            ColKeyNm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage = True Then
                ColKeyVal.Add("1")
            Else
                ColKeyVal.Add("0")
            End If
            'デザインシート名
            ColName.Add(KeyBase & "DesignSheetNm")
            ColKeyNm.Add("デザインシート名")
            ' The design sheet name is stored as text. Because UNYO_VAL is written as an N
            ' literal, non-ASCII names are written as Unicode literals.
            ColKeyVal.Add(PI_Joken.DesignSheetNm)
            '１ﾍﾟｰｼﾞ行数
            ColName.Add(KeyBase & "PageRowCount")
            ColKeyNm.Add("１ﾍﾟｰｼﾞ行数")
            ' PageRowCount and DataStartLine are converted with ToString, so the numbers are
            ' stored as decimal text.
            ColKeyVal.Add(PI_Joken.PageRowCount.ToString)
            'データ開始行
            ColName.Add(KeyBase & "DataStartLine")
            ColKeyNm.Add("データ開始行")
            ColKeyVal.Add(PI_Joken.DataStartLine.ToString)


            ' RunSql fills intUpd with the number of rows the UPDATE affected, and that count
            ' decides whether an INSERT follows.
            Dim intUpd As Integer
            Dim Com01Err As Com01Def.Com01Err

            ' Processes one key per iteration, in the order the lists were filled, issuing its own
            ' UPDATE and possibly an INSERT.
            For intCnt = 0 To ColName.Count - 1
                ' Clears the shared builder so the previous statement's text does not carry into
                ' this one.
                SQL.Length = 0
                SQL.AppendLine("UPDATE C15_UNYO SET ")
                SQL.AppendLine(" KEY_NM = '" & Com06.Com06_ForSql(ColKeyNm(intCnt), False) & "', ")
                ' The N prefix makes the value a Unicode literal, so Japanese condition text is
                ' written as Unicode.
                SQL.AppendLine(" UNYO_VAL = N'" & Com06.Com06_ForSql(ColKeyVal(intCnt), False) & "', ")
                ' The maintenance timestamp is the text returned by gcnnMain.GetSvrTime(False),
                ' quoted as a literal.
                SQL.AppendLine(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', ")
                SQL.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(gstrInpMan, False) & "', ")
                ' CNTER is incremented on each successful update, so it counts how many times this
                ' key has been rewritten.
                SQL.AppendLine(" CNTER = CNTER+1 ")
                SQL.AppendLine("WHERE ")
                ' The row is identified by the full key (KeyBase plus field name) together with
                ' the same scope filters as the lock query.
                SQL.AppendLine(" UNYO_KEY = '" & Com06.Com06_ForSql(ColName(intCnt), False) & "' AND ")
                SQL.AppendLine(" TAN_CD = '' AND ")
                SQL.AppendLine(" PG_ID = 'LS03' AND ")
                SQL.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(gstrKaiCd, False) & "' ")
                Com01Err = gcnnMain.RunSql(SQL.ToString, intUpd)

                ' A successful UPDATE that did not report exactly one affected row, such as the
                ' first save into a slot, falls through to an INSERT of the same key. A failed
                ' UPDATE goes to the ElseIf branch instead.
                If Com01Err = Com01Def.Com01Err.Ok And intUpd <> 1 Then
                    SQL.Length = 0
                    SQL.AppendLine("INSERT INTO C15_UNYO ")
                    SQL.AppendLine("(")
                    SQL.AppendLine(" KAISYA_CD, PG_ID, ")
                    SQL.AppendLine(" UNYO_KEY, ")
                    SQL.AppendLine(" KEY_NM, ")
                    SQL.AppendLine(" UNYO_VAL, ")
                    ' Both TRK_YMD and MNT_YMD are set from separate GetSvrTime calls on insert.
                    ' The INSERT column list names neither TAN_CD nor CNTER.
                    SQL.AppendLine(" TRK_YMD, ")
                    SQL.AppendLine(" MNT_YMD, ")
                    SQL.AppendLine(" INPMAN ")
                    SQL.AppendLine(") VALUES ( ")
                    SQL.AppendLine("'" & Com06.Com06_ForSql(gstrKaiCd, False) & "', 'LS03', ")
                    SQL.AppendLine("'" & Com06.Com06_ForSql(ColName(intCnt), False) & "', ")
                    SQL.AppendLine("'" & Com06.Com06_ForSql(ColKeyNm(intCnt), False) & "', ")
                    SQL.AppendLine("　N'" & Com06.Com06_ForSql(ColKeyVal(intCnt), False) & "', ")
                    SQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    SQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    SQL.AppendLine("'" & Com06.Com06_ForSql(gstrInpMan, False) & "' ")
                    SQL.AppendLine(")")
                    ' This RunSql call takes no row-count argument; only its error code is
                    ' checked.
                    Com01Err = gcnnMain.RunSql(SQL.ToString)
                    If Com01Err = Com01Def.Com01Err.Ok Then
                    Else
                        ' Leaves on the first failed insert. Keys written in earlier iterations
                        ' are not undone by this function.
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Function
                    End If

                ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                    ' An UPDATE error stops the loop with -255, so no later keys are attempted.
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Function

                End If
            Next

            ' Reached only when every key has been updated or inserted without an error code.
            SaveUserJoken = 0

        Catch ex As Exception
            ' A StackTrace created here at frame 0 describes the current method, not where the
            ' exception was thrown. The message therefore carries the exception text plus this
            ' module's type name and "SaveUserJoken", and the return value stays -255.
            Dim _st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        _st.GetFrame(0).GetMethod.ReflectedType.ToString() & vbNewLine &
                        _st.GetFrame(0).GetMethod.Name

        End Try

    End Function

End Module
