' Saves one set of query conditions as key/value rows in the C15_UNYO settings table, under
' program ID LU06 and the current company code. SaveUserJoken first resolves the condition name to
' a condition number, or assigns a new number. It then takes an update lock on the company's LU06
' rows and flattens every field of the Joken into three parallel lists: row key, display name and
' text value. Finally it writes each entry with an UPDATE, falling back to an INSERT, and stops at
' the first database failure. It returns 0 with PO_ErrMsg untouched on success, or -255 with
' PO_ErrMsg filled in.
Partial Module OrderCellCatalog
#Region "関数"
    ''' <summary>
    ''' 汎用ｸｴﾘｰ条件保存
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名</param>
    ''' <param name="PI_Joken">保存対象条件</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>０:正常終了 -255:エラー</returns>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Assigning the function name presets the return to the error value, so every Exit
        ' Function and the Catch path below return -255 without setting it again; only the final
        ' assignment after the write loop turns it into 0.
        SaveUserJoken = -255

        Dim ret As Integer
        ' One builder is reused for the lock query and for every UPDATE and INSERT, so each use
        ' clears it first.
        Dim strSQL As New System.Text.StringBuilder()
        Dim sysErr As Com01Def.Com01Err
        Dim MyDs As DataSet = Nothing
        ' Receives the affected-row count of each UPDATE, which decides whether that entry needs
        ' an INSERT instead.
        Dim rowCount As Integer

        ' These three lists are parallel: index i in each describes the same C15_UNYO row, so
        ' every section below must add to all three in the same order.
        Dim collSID As New List(Of String)      '設定ID
        Dim collNm As New List(Of String)        '設定項目名
        Dim collVal As New List(Of String)       '設定値

        ' Filled through ByRef by GetJokenNo, or by GetNewJokenNo when a number must be assigned;
        ' it becomes part of every row key.
        Dim JokenNo As Integer = 0              '条件NO（条件名にひも付く番号）

        Try
            'まず条件名から条件NOを取得
            ret = GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            ' A negative result from the lookup aborts with -255; GetJokenNo is expected to have
            ' set PO_ErrMsg.
            If ret < 0 Then Exit Function

            '新規条件名の場合、条件NOを採番
            If ret = 15 Then
                ' Only a return of 15 triggers numbering; any other non-negative return keeps the
                ' JokenNo that GetJokenNo already filled in.
                ret = GetNewJokenNo(JokenNo, PO_ErrMsg)
                If ret < 0 Then Exit Function
            End If

            '設定ID接頭部
            Dim Top_sID As String = "Joken" & JokenNo & "_"

            '更新対象データをロックする
            'すでに他のユーザーが更新処理中の場合、ここでエラーとなる
            strSQL.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            ' The filter has no UNYO_KEY term, so the lock covers all LU06 rows of the company,
            ' including other conditions' rows, not just the keys written below.
            strSQL.AppendLine(" TAN_CD = '' AND ")
            strSQL.AppendLine(" PG_ID = 'LU06' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            MyDs = New DataSet
            ' The rows read are never used; the query runs only for its lock, and ExecuteAdapter's
            ' negative result is the failure signal.
            sysErr = gcnnMain.ExecuteAdapter(strSQL.ToString(), MyDs, "")
            If sysErr < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Function
            End If

            ' The dataset is released right after the lock query because nothing else reads it.
            MyDs.Dispose()
            MyDs = Nothing

#Region "画面の情報をリストに格納"

            'basic-条件名
            collSID.Add(Top_sID & "JokenNm")
            ' Row keys are Top_sID plus a fixed suffix; with JokenNo 3 this entry's key is
            ' Joken3_JokenNm, so each condition's rows are kept apart only by that prefix.
            collNm.Add("条件名")
            collVal.Add(PI_Joken.JokenNm)

            'basic-キー
            For k As Integer = 1 To PI_Joken.Key.Length - 1
                ' The loop starts at 1, so Key(0) is never saved; a Key array of length 4 yields
                ' Joken3_Key1 to Joken3_Key3, and a length of 0 or 1 adds nothing.
                collSID.Add(Top_sID & "Key" & k)
                collNm.Add("並べ替え順" & k)
                collVal.Add(PI_Joken.Key(k))
            Next

            'basic-合計行表示
            For i As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                ' Unlike Key, GokeiOn is saved from index 0, so a length-3 array gives GokeiOn0,
                ' GokeiOn1 and GokeiOn2.
                collSID.Add(Top_sID & "GokeiOn" & i)
                collNm.Add("合計行表示" & i)

                ' Booleans are stored as the text "1" or "0"; every flag below uses the same
                ' encoding, so code reading these rows back must compare against those two
                ' strings.
                If PI_Joken.GokeiOn(i) Then
                    collVal.Add("1")
                Else
                    collVal.Add("0")
                End If
            Next

            'basic-集計区分
            collSID.Add(Top_sID & "SyukeiGokei")
            collNm.Add("集計タイプ")
            If PI_Joken.SyukeiGokei Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            '詳細設定項目-出力形式
            collSID.Add(Top_sID & "LineCount")
            collNm.Add("出力形式")
            ' Numeric settings are stored as their ToString text, because UNYO_VAL is written as a
            ' string literal.
            collVal.Add(PI_Joken.LineCount.ToString())

            '詳細設定項目-メモ行表示
            collSID.Add(Top_sID & "MeisaiMemo")
            collNm.Add("メモ行表示")
            If PI_Joken.MeisaiMemo Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            '詳細設定項目-抽出対象-税込み
            collSID.Add(Top_sID & "ZeiKomi")
            collNm.Add("税込み")
            If PI_Joken.ZeiKomi Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            '詳細設定項目-抽出対象-納品状況
            collSID.Add(Top_sID & "NouhinState")
            collNm.Add("納品状況")
            ' CInt stores NouhinState as its integer text, not as a name.
            collVal.Add(CInt(PI_Joken.NouhinState).ToString())

            '※リストボックス系は複数コード列をカンマ区切りにして登録

            '表示・印刷項目-表示項目1
            collSID.Add(Top_sID & "Hyoji_1")
            collNm.Add("表示項目１行目")
            Dim sVal1 As String = ""
            ' Every ItemId is followed by a comma, so items A and B become "A,B," and an empty
            ' list becomes ""; a reader that splits on commas gets one trailing empty element.
            For i As Integer = 0 To PI_Joken.Hyoji_1.Count - 1
                sVal1 = sVal1 & PI_Joken.Hyoji_1.Item(i).ItemId & ","
            Next
            collVal.Add(sVal1)

            '表示・印刷項目-表示項目2
            collSID.Add(Top_sID & "Hyoji_2")
            collNm.Add("表示項目２行目")
            Dim sVal2 As String = ""
            ' Built the same way as the first display line, trailing comma included.
            For i As Integer = 0 To PI_Joken.Hyoji_2.Count - 1
                sVal2 = sVal2 & PI_Joken.Hyoji_2.Item(i).ItemId & ","
            Next
            collVal.Add(sVal2)

            '抽出条件
            '伝票
            'basic-受注No
            collSID.Add(Top_sID & "JyuNoFr")
            collNm.Add("受注NoFrom")
            ' Plain string fields are passed through unchanged, so an empty From or To value is
            ' saved as an empty value rather than being skipped.
            collVal.Add(PI_Joken.JyuNoFr)

            collSID.Add(Top_sID & "JyuNoTo")
            collNm.Add("受注NoTo")
            collVal.Add(PI_Joken.JyuNoTo)

            'basic-事業所コード
            collSID.Add(Top_sID & "JigyouCd")
            collNm.Add("事業所")
            collVal.Add(PI_Joken.JigyouCd)

            'basic-部課コード
            collSID.Add(Top_sID & "BukaCd")
            collNm.Add("部課")
            collVal.Add(PI_Joken.BukaCd)

            'basic-担当者コード
            collSID.Add(Top_sID & "TanCd")
            collNm.Add("担当者")
            collVal.Add(PI_Joken.TanCd)

            'basic-得意先コード
            collSID.Add(Top_sID & "TokskCd")
            collNm.Add("得意先")
            collVal.Add(PI_Joken.TokskCd)

            'basic-納入先コード
            collSID.Add(Top_sID & "NounyuCd")
            collNm.Add("納入先")
            collVal.Add(PI_Joken.NounyuCd)

            'basic-Ship Via
            collSID.Add(Top_sID & "ShipVia_Like")
            collNm.Add("Ship Via")
            collVal.Add(PI_Joken.ShipVia_Like)

            'basic-VESSEL NAME等
            collSID.Add(Top_sID & "VesselName_Like")
            collNm.Add("船名等")
            collVal.Add(PI_Joken.VesselName_Like)

            'basic-通貨コード
            collSID.Add(Top_sID & "TukaCd")
            collNm.Add("通貨")
            collVal.Add(PI_Joken.TukaCd)

            'basic-レート
            collSID.Add(Top_sID & "RateFr")
            collNm.Add("レートFrom")
            collVal.Add(PI_Joken.RateFr)

            collSID.Add(Top_sID & "RateTo")
            collNm.Add("レートTo")
            collVal.Add(PI_Joken.RateTo)

            'basic-先方担当者
            collSID.Add(Top_sID & "Gotantou_Like")
            collNm.Add("先方担当者")
            collVal.Add(PI_Joken.Gotantou_Like)

            'basic-先方注文No
            collSID.Add(Top_sID & "TokskTno_Like")
            collNm.Add("先方注文No")
            collVal.Add(PI_Joken.TokskTno_Like)

            'basic-地区コード
            collSID.Add(Top_sID & "TikuCd")
            collNm.Add("地区")
            collVal.Add(PI_Joken.TikuCd)

            'basic-件名
            collSID.Add(Top_sID & "Kenmei_Like")
            collNm.Add("件名")
            collVal.Add(PI_Joken.Kenmei_Like)

            'basic-摘要
            collSID.Add(Top_sID & "Tekiyou_Like")
            collNm.Add("摘要")
            collVal.Add(PI_Joken.Tekiyou_Like)

            'basic-メモ
            collSID.Add(Top_sID & "Memo_Like")
            collNm.Add("メモ")
            collVal.Add(PI_Joken.Memo_Like)

            'basic-部署
            collSID.Add(Top_sID & "Busyo_Like")
            collNm.Add("部署")
            collVal.Add(PI_Joken.Busyo_Like)

            'basic-取引対象
            collSID.Add(Top_sID & "Torihiki")
            collNm.Add("取引対象")
            ' CStr converts Torihiki to text before storage.
            collVal.Add(CStr(PI_Joken.Torihiki))

            'basic-入力者
            collSID.Add(Top_sID & "InpmanCd")
            collNm.Add("入力者")
            collVal.Add(PI_Joken.InpmanCd)

            'basic-更新日付From/To
            collSID.Add(Top_sID & "ChgYmdFr")
            collNm.Add("更新日From")
            collVal.Add(PI_Joken.ChgYmdFr)

            collSID.Add(Top_sID & "ChgYmdTo")
            collNm.Add("更新日To")
            collVal.Add(PI_Joken.ChgYmdTo)

            'basic-伝区コード
            collSID.Add(Top_sID & "DenkuCd")
            collNm.Add("伝区")
            collVal.Add(PI_Joken.DenkuCd)

            'basic-倉庫コード
            collSID.Add(Top_sID & "SoukoCd")
            collNm.Add("倉庫")
            collVal.Add(PI_Joken.SoukoCd)

            '明細
            'basic-商品
            collSID.Add(Top_sID & "HinCdFr")
            collNm.Add("商品From")
            collVal.Add(PI_Joken.HinCdFr)

            collSID.Add(Top_sID & "HinCdTo")
            collNm.Add("商品To")
            collVal.Add(PI_Joken.HinCdTo)

            'basic-品名
            collSID.Add(Top_sID & "Hinmei_Like")
            collNm.Add("品名")
            collVal.Add(PI_Joken.Hinmei_Like)

            'basic-規格・型番
            collSID.Add(Top_sID & "HinNm2_Like")
            collNm.Add("規格・型番")
            collVal.Add(PI_Joken.HinNm2_Like)

            '入数
            collSID.Add(Top_sID & "IriSurFr")
            collNm.Add("入数From")
            collVal.Add(PI_Joken.IriSurFr)

            collSID.Add(Top_sID & "IriSurTo")
            collNm.Add("入数To")
            collVal.Add(PI_Joken.IriSurTo)

            'ケース数
            collSID.Add(Top_sID & "CaseSurFr")
            collNm.Add("ケース数From")
            collVal.Add(PI_Joken.CaseSurFr)

            collSID.Add(Top_sID & "CaseSurTo")
            collNm.Add("ケース数To")
            collVal.Add(PI_Joken.CaseSurTo)

            '商品種別
            collSID.Add(Top_sID & "HinSyuCd")
            collNm.Add("商品種別")
            collVal.Add(PI_Joken.HinSyuCd)

            '課税区分
            collSID.Add(Top_sID & "KazeiCd")
            collNm.Add("課税区分")
            collVal.Add(PI_Joken.KazeiCd)

            '重量（実際重量）
            collSID.Add(Top_sID & "JurFr")
            collNm.Add("重量From")
            collVal.Add(PI_Joken.JurFr)

            collSID.Add(Top_sID & "JurTo")
            collNm.Add("重量To")
            collVal.Add(PI_Joken.JurTo)

            '数量
            collSID.Add(Top_sID & "SurFr")
            collNm.Add("数量From")
            collVal.Add(PI_Joken.SurFr)

            collSID.Add(Top_sID & "SurTo")
            collNm.Add("数量To")
            collVal.Add(PI_Joken.SurTo)

            '単価
            collSID.Add(Top_sID & "TankaFr")
            collNm.Add("単価From")
            collVal.Add(PI_Joken.TankaFr)

            collSID.Add(Top_sID & "TankaTo")
            collNm.Add("単価To")
            collVal.Add(PI_Joken.TankaTo)

            '金額
            collSID.Add(Top_sID & "KinFr")
            collNm.Add("金額From")
            collVal.Add(PI_Joken.KinFr)

            collSID.Add(Top_sID & "KinTo")
            collNm.Add("金額To")
            collVal.Add(PI_Joken.KinTo)

            '外貨単価
            collSID.Add(Top_sID & "GaiTankaFr")
            collNm.Add("外貨単価From")
            collVal.Add(PI_Joken.GaiTankaFr)

            collSID.Add(Top_sID & "GaiTankaTo")
            collNm.Add("外貨単価To")
            collVal.Add(PI_Joken.GaiTankaTo)

            '外貨金額
            collSID.Add(Top_sID & "GaiKinFr")
            collNm.Add("外貨金額From")
            collVal.Add(PI_Joken.GaiKinFr)

            collSID.Add(Top_sID & "GaiKinTo")
            collNm.Add("外貨金額To")
            collVal.Add(PI_Joken.GaiKinTo)

            'Lot関連
            'basic-LotNo
            collSID.Add(Top_sID & "LotNoFr")
            collNm.Add("LotNoFrom")
            collVal.Add(PI_Joken.LotNoFr)

            collSID.Add(Top_sID & "LotNoTo")
            collNm.Add("LotNoTo")
            collVal.Add(PI_Joken.LotNoTo)

            'basic-Lot連番
            collSID.Add(Top_sID & "LotRenbanFr")
            collNm.Add("Lot連番From")
            collVal.Add(PI_Joken.LotRenbanFr)

            collSID.Add(Top_sID & "LotRenbanTo")
            collNm.Add("Lot連番To")
            collVal.Add(PI_Joken.LotRenbanTo)

            'basic-賞味期限
            collSID.Add(Top_sID & "SellByYmdFr")
            collNm.Add("賞味期限From")
            collVal.Add(PI_Joken.SellByYmdFr)

            collSID.Add(Top_sID & "SellByYmdTo")
            collNm.Add("賞味期限To")
            collVal.Add(PI_Joken.SellByYmdTo)

            '仕入
            'basic-仕入先
            collSID.Add(Top_sID & "SirskCd")
            collNm.Add("仕入先")
            collVal.Add(PI_Joken.SirskCd)

            'basic-備考
            collSID.Add(Top_sID & "Bikou_Like")
            collNm.Add("備考")
            collVal.Add(PI_Joken.Bikou_Like)

            'basic-マーク
            collSID.Add(Top_sID & "Mark")
            collNm.Add("マーク")
            collVal.Add(PI_Joken.Mark)

            '得意先マスタ
            '得意先区分1～5
            collSID.Add(Top_sID & "TokskKbn1")
            ' The five customer category fields are saved as separate fixed keys TokskKbn1 to
            ' TokskKbn5, not as one comma list.
            collNm.Add("得意先区分１")
            collVal.Add(PI_Joken.TokskKbn1)
            collSID.Add(Top_sID & "TokskKbn2")
            collNm.Add("得意先区分２")
            collVal.Add(PI_Joken.TokskKbn2)
            collSID.Add(Top_sID & "TokskKbn3")
            collNm.Add("得意先区分３")
            collVal.Add(PI_Joken.TokskKbn3)
            collSID.Add(Top_sID & "TokskKbn4")
            collNm.Add("得意先区分４")
            collVal.Add(PI_Joken.TokskKbn4)
            collSID.Add(Top_sID & "TokskKbn5")
            collNm.Add("得意先区分５")
            collVal.Add(PI_Joken.TokskKbn5)

            '得意先分類1～5
            collSID.Add(Top_sID & "TokskBnrCd1")
            collNm.Add("得意先分類１")
            collVal.Add(PI_Joken.TokskBnrCd1)
            collSID.Add(Top_sID & "TokskBnrCd2")
            collNm.Add("得意先分類２")
            collVal.Add(PI_Joken.TokskBnrCd2)
            collSID.Add(Top_sID & "TokskBnrCd3")
            collNm.Add("得意先分類３")
            collVal.Add(PI_Joken.TokskBnrCd3)
            collSID.Add(Top_sID & "TokskBnrCd4")
            collNm.Add("得意先分類４")
            collVal.Add(PI_Joken.TokskBnrCd4)
            collSID.Add(Top_sID & "TokskBnrCd5")
            collNm.Add("得意先分類５")
            collVal.Add(PI_Joken.TokskBnrCd5)

            '得意先締日
            collSID.Add(Top_sID & "TokskSime")
            collNm.Add("得意先締日")
            collVal.Add(PI_Joken.TokskSime)

            '得意先事業所
            collSID.Add(Top_sID & "TokJigyouCd")
            collNm.Add("得意先事業所")
            collVal.Add(PI_Joken.TokJigyouCd)

            '得意先部課
            collSID.Add(Top_sID & "TokBukaCd")
            collNm.Add("得意先部課")
            collVal.Add(PI_Joken.TokBukaCd)

            '得意先担当者
            collSID.Add(Top_sID & "TokTanCd")
            collNm.Add("得意先担当者")
            collVal.Add(PI_Joken.TokTanCd)

            '国内/海外区分
            collSID.Add(Top_sID & "GaikokuFl_Uti")
            collNm.Add("国内/海外区分（国内）")
            If PI_Joken.GaikokuFl_Uti Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            collSID.Add(Top_sID & "GaikokuFl_Soto")
            collNm.Add("国内/海外区分（海外）")
            If PI_Joken.GaikokuFl_Soto Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            '商品マスタ
            'ロット区分
            collSID.Add(Top_sID & "LotFl_Normal")
            collNm.Add("ﾛｯﾄ区分（通常商品）")
            If PI_Joken.LotFl_Normal Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            collSID.Add(Top_sID & "LotFl_Lot")
            collNm.Add("ﾛｯﾄ区分（ﾛｯﾄ商品）")
            If PI_Joken.LotFl_Lot Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            '商品区分1～5
            collSID.Add(Top_sID & "HinKbn1")
            collNm.Add("商品区分１")
            collVal.Add(PI_Joken.HinKbn1)
            collSID.Add(Top_sID & "HinKbn2")
            collNm.Add("商品区分２")
            collVal.Add(PI_Joken.HinKbn2)
            collSID.Add(Top_sID & "HinKbn3")
            collNm.Add("商品区分３")
            collVal.Add(PI_Joken.HinKbn3)
            collSID.Add(Top_sID & "HinKbn4")
            collNm.Add("商品区分４")
            collVal.Add(PI_Joken.HinKbn4)
            collSID.Add(Top_sID & "HinKbn5")
            collNm.Add("商品区分５")
            collVal.Add(PI_Joken.HinKbn5)

            '商品分類1～6
            collSID.Add(Top_sID & "HinBnrCd1")
            ' The product classification has six fixed keys, HinBnrCd1 to HinBnrCd6, one more than
            ' the customer classification above.
            collNm.Add("商品分類１")
            collVal.Add(PI_Joken.HinBnrCd1)
            collSID.Add(Top_sID & "HinBnrCd2")
            collNm.Add("商品分類２")
            collVal.Add(PI_Joken.HinBnrCd2)
            collSID.Add(Top_sID & "HinBnrCd3")
            collNm.Add("商品分類３")
            collVal.Add(PI_Joken.HinBnrCd3)
            collSID.Add(Top_sID & "HinBnrCd4")
            collNm.Add("商品分類４")
            collVal.Add(PI_Joken.HinBnrCd4)
            collSID.Add(Top_sID & "HinBnrCd5")
            collNm.Add("商品分類５")
            collVal.Add(PI_Joken.HinBnrCd5)
            collSID.Add(Top_sID & "HinBnrCd6")
            collNm.Add("商品分類６")
            collVal.Add(PI_Joken.HinBnrCd6)

            '並べ替え1改ページ
            collSID.Add(Top_sID & "KaiPage")
            collNm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage Then
                collVal.Add("1")
            Else
                collVal.Add("0")
            End If

            '雛形デザインシート名
            collSID.Add(Top_sID & "DesignSheetNm")
            collNm.Add("デザインシート名")
            collVal.Add(PI_Joken.DesignSheetNm)

            '１ページ行数
            collSID.Add(Top_sID & "PageRowCount")
            collNm.Add("１ﾍﾟｰｼﾞ行数")
            ' Layout numbers for the design sheet are saved as text like the other numeric
            ' settings.
            collVal.Add(PI_Joken.PageRowCount.ToString())

            'データ開始行
            collSID.Add(Top_sID & "DataStartLine")
            collNm.Add("データ開始行")
            collVal.Add(PI_Joken.DataStartLine.ToString())

#End Region

            ' Each index writes one row from the three parallel lists; the order of writes follows
            ' the order in which the sections above added entries.
            For i As Integer = 0 To collSID.Count - 1
                ' Clearing is needed because the builder still holds the lock query on the first
                ' pass and the previous UPDATE or INSERT on later passes.
                strSQL.Length = 0

                strSQL.AppendLine("UPDATE C15_UNYO SET ")
                strSQL.AppendLine(" KEY_NM = '" & Com06_ForSql(collNm(i), False) & "', ")
                ' The N prefix makes the value a Unicode literal, so Japanese text in conditions
                ' survives; the display name in KEY_NM is written without it.
                strSQL.AppendLine(" UNYO_VAL = N'" & Com06_ForSql(collVal(i), False) & "', ")
                ' Time comes from the database server through GetSvrTime, so all clients stamp
                ' rows on the same clock.
                strSQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
                strSQL.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                ' CNTER is incremented on each update of an existing row.
                strSQL.AppendLine(" CNTER = CNTER+1 ")
                strSQL.AppendLine("WHERE ")
                ' The WHERE clause repeats the lock filter and adds the row key, so at most the
                ' rows locked above are touched.
                strSQL.AppendLine(" UNYO_KEY = '" & Com06_ForSql(collSID(i), False) & "' AND ")
                strSQL.AppendLine(" TAN_CD = '' AND ")
                strSQL.AppendLine(" PG_ID = 'LU06' AND ")
                strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                sysErr = gcnnMain.RunSql(strSQL.ToString(), rowCount)
                ' When the UPDATE succeeds but reports a count other than one, for a new key that
                ' count is zero, the entry is inserted instead; a failed UPDATE goes to the ElseIf
                ' branch.
                If sysErr = Com01Def.Com01Err.Ok And rowCount <> 1 Then
                    '更新件数０件の場合は新規行
                    strSQL.Length = 0

                    ' The INSERT does not set CNTER or TAN_CD, so those columns take whatever the
                    ' table supplies.
                    strSQL.AppendLine("INSERT INTO C15_UNYO ")
                    strSQL.AppendLine("(")
                    strSQL.AppendLine(" KAISYA_CD, PG_ID, ")
                    strSQL.AppendLine(" UNYO_KEY, ")
                    strSQL.AppendLine(" KEY_NM, ")
                    strSQL.AppendLine(" UNYO_VAL, ")
                    strSQL.AppendLine(" TRK_YMD , ")
                    strSQL.AppendLine(" MNT_YMD , ")
                    strSQL.AppendLine(" INPMAN ")
                    strSQL.AppendLine(") VALUES ( ")
                    strSQL.AppendLine("'" & gstrKaiCd & "', 'LU06', ")
                    strSQL.AppendLine("'" & Com06_ForSql(collSID(i), False) & "', ")
                    strSQL.AppendLine("'" & Com06_ForSql(collNm(i), False) & "', ")
                    strSQL.AppendLine(" N'" & Com06_ForSql(collVal(i), False) & "', ")
                    ' GetSvrTime is called separately for TRK_YMD and MNT_YMD, so the two stamps
                    ' come from two server reads.
                    strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSQL.AppendLine("'" & gstrInpMan & "' ")
                    strSQL.AppendLine(")")

                    ' The affected-row count is not needed here, so a literal 0 is passed.
                    sysErr = gcnnMain.RunSql(strSQL.ToString(), 0)
                    If sysErr <> Com01Def.Com01Err.Ok Then
                        ' Exiting here leaves rows written on earlier passes in place; this
                        ' function issues no rollback, so a failure partway can leave a condition
                        ' partly saved.
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Function
                    End If

                ElseIf sysErr <> Com01Def.Com01Err.Ok Then
                    '更新処理失敗の場合はエラー終了
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Function
                End If
            Next

            ' Reached only after every entry has been written without error.
            SaveUserJoken = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names
            ' SaveUserJoken and its module.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message combines the exception text with the declaring type and method name; the
            ' return value stays at -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() &
                    vbCrLf & sf.GetMethod().Name
        End Try
    End Function
#End Region
End Module
