' Loads a saved user search condition, looked up by its name, into the shared module-level object
' m_Joken. The name is first resolved to a condition number through FK12_Joken.GetJokenNo. That
' number forms the key prefix "Joken{n}_" under which FK12_Joken.ReadUserJoken returns key/value
' rows. Each setting is then found by prefix plus setting name on the UNYO_KEY column, and its
' UNYO_VAL text is converted into the matching m_Joken member. The function returns 0 on success,
' 15 when the condition has no stored rows, and -255 on any failure, with the reason left in
' PO_ErrMsg.
Imports VBFar.ComLib
Imports MiteRio.Com
Imports VBFar.DB
Imports FarPoint.Win.Spread.CellType

Partial Module CellDefinitions

    '-------------------------------------------------------------------------------
    '　機能：条件SET処理
    '　引数：I
    '　戻値：
    '-------------------------------------------------------------------------------
    Public Function SetUserJoken(PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Holds the status codes from the FK12_Joken calls: a negative value means failure, and 15
        ' is handled as its own case after each call.
        Dim L_STATUS As Integer
        ' Receives the condition number from GetJokenNo; it is the only varying part of the key
        ' prefix.
        Dim L_JokenNo As Integer

        ' Starts as Nothing so the Finally block can test it before disposing, because an early
        ' Exit Try or an exception can happen before the DataSet is created.
        Dim L_DS As System.Data.DataSet = Nothing
        Dim L_DT As System.Data.DataTable

        ' Reused for every lookup; Rows.Find returns Nothing when no row has the requested key,
        ' and each block below skips its assignment in that case.
        Dim L_DRs As DataRow
        ' Prefix shared by every stored key; for example, condition number 3 gives "Joken3_", so
        ' the condition name is looked up as "Joken3_JokenNm".
        Dim L_Key As String

        ' Failure result by default: every Exit Try before the final success assignment, and the
        ' Catch, leave -255 in place, except the no-data branch that sets 15.
        SetUserJoken = -255

        Try

            ' Cleared so a successful call returns an empty message; the FK12_Joken calls receive
            ' the same variable and may fill it on failure.
            PO_ErrMsg = ""

            '条件IDの取得
            L_STATUS = FK12_Joken.GetJokenNo(PI_JokenNm, L_JokenNo, PO_ErrMsg)
            ' A negative status leaves with -255 and whatever message GetJokenNo wrote; m_Joken is
            ' not touched.
            If L_STATUS < 0 Then
                Exit Try
            ElseIf L_STATUS = 15 Then
                ' Status 15 here is reported as a deleted condition and still returns -255. In
                ' contrast, status 15 from the data read below returns 15 and resets m_Joken.
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Try
            End If

            'PK作成
            L_Key = "Joken" + L_JokenNo.ToString + "_"

            ' Created before the read so ReadUserJoken has a DataSet to fill; the Finally block
            ' disposes it on every path.
            L_DS = New DataSet

            'データの取得
            L_STATUS = FK12_Joken.ReadUserJoken(L_Key, L_DS, PO_ErrMsg)

            ' A read failure returns -255 with the callee's message and leaves m_Joken as it was.
            If L_STATUS < 0 Then
                Exit Try

            ElseIf L_STATUS = 15 Then

                'データ無し
                m_Joken.Initialize()

                ' The separate result 15 lets the caller tell "the condition exists but has no
                ' saved settings" apart from an error, and m_Joken has just been reset to its
                ' initialized state.
                SetUserJoken = 15

                Exit Try

            End If

            ' Only the first table is used, and it must have UNYO_KEY and UNYO_VAL columns. Making
            ' UNYO_KEY the primary key is what lets Rows.Find take the full key string. Duplicate
            ' or null UNYO_KEY values make that assignment throw, which ends in the Catch with
            ' -255 before m_Joken is changed.
            L_DT = L_DS.Tables(0)

            'PK作成
            L_DT.PrimaryKey = New DataColumn() {L_DT.Columns("UNYO_KEY")}


            ' Initialize runs before any value is loaded, so a setting with no stored row keeps
            ' its initialized value instead of one left over from a previously loaded condition.
            With m_Joken

                '初期化
                .Initialize()

                '----- 条件名 -----
                L_DRs = L_DT.Rows.Find(L_Key + "JokenNm")
                If Not L_DRs Is Nothing Then
                    ' CStr on a DBNull value throws, and the Catch then returns -255. By that
                    ' point m_Joken is already initialized and partly filled, so the caller must
                    ' not rely on its contents after a failure.
                    .JokenNm = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- (黄色ロック) 汎用キー -----
                For i As Integer = 1 To .Key.Length - 1
                    ' The loop starts at index 1, so Key(0) is never loaded. With a Key array of
                    ' length 4 the keys read are "Key1" through "Key3", e.g. "Joken3_Key2".
                    L_DRs = L_DT.Rows.Find(L_Key + "Key" + i.ToString)
                    If Not L_DRs Is Nothing Then
                        .Key(i) = CStr(L_DRs.Item("UNYO_VAL"))
                    End If
                Next

                '----- (水色ロック) 計 -----
                For i As Integer = 0 To .GokeiOn.Length - 1
                    ' Unlike Key, this loop starts at index 0, so the first flag is stored as
                    ' "GokeiOn0".
                    L_DRs = L_DT.Rows.Find(L_Key + "GokeiOn" + i.ToString)
                    If Not L_DRs Is Nothing Then
                        ' Only the exact text "1" gives True. Any other stored text, such as "0",
                        ' "true" or an empty string, gives False, and that overwrites the
                        ' initialized value.
                        If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                            .GokeiOn(i) = True
                        Else
                            .GokeiOn(i) = False
                        End If
                    End If
                Next

                '----- 集計－計 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SyukeiGokei")
                ' Same flag rule: a present row sets the flag explicitly to True for "1" and to
                ' False for anything else.
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                '----- 行数 -----
                L_DRs = L_DT.Rows.Find(L_Key + "LineCount")
                If Not L_DRs Is Nothing Then
                    ' CInt converts the stored text. Non-numeric text throws and ends in the Catch
                    ' with -255, while decimal text is rounded to the nearest even integer, e.g.
                    ' "2.5" becomes 2.
                    .LineCount = CInt(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 備考 -----
                L_DRs = L_DT.Rows.Find(L_Key + "MeisaiMemo")
                If Not L_DRs Is Nothing Then
                    ' Flag rule as above; only "1" turns the memo column on.
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        .MeisaiMemo = True
                    Else
                        .MeisaiMemo = False
                    End If
                End If

                '----- 税込 -----
                L_DRs = L_DT.Rows.Find(L_Key + "ZeiKomi")
                If Not L_DRs Is Nothing Then
                    ' Flag rule as above for the tax-included setting.
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If

                '----- 受領状態 -----
                L_DRs = L_DT.Rows.Find(L_Key + "NouhinState")
                If Not L_DRs Is Nothing Then
                    ' The stored integer is cast to enmJokenNouhin without a range check, so a
                    ' number with no matching enum member is kept as is.
                    .NouhinState = CType(CInt(L_DRs.Item("UNYO_VAL")), enmJokenNouhin)
                End If

                '----- 表示帳票項目 : 1 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Hyoji_1")
                If Not L_DRs Is Nothing Then
                    ' The value is a comma-separated list of items. StringSplitOptions.None keeps
                    ' empty entries, so "A,B," splits into "A", "B" and "". An empty stored value
                    ' splits into a single empty entry.
                    Dim itmlst As String() = CStr(L_DRs.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To itmlst.Length - 1
                        ' Only an empty last entry is skipped, so a trailing comma adds nothing,
                        ' while an empty entry in the middle, as in "A,,B", is still passed to
                        ' MakeCellDef. The And evaluates both sides, which is harmless here
                        ' because i is always a valid index.
                        If i = itmlst.Length - 1 And itmlst(i) = "" Then
                            Exit For
                        End If
                        ' Each entry is converted by MakeCellDef and added to display list 1, so
                        ' the order in the stored text becomes the order of the items.
                        .AddHyoji(1, MakeCellDef(itmlst(i)))
                    Next
                End If

                '----- 表示帳票項目 : 2 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Hyoji_2")
                If Not L_DRs Is Nothing Then
                    ' Same parsing as list 1, using the "Hyoji_2" key.
                    Dim itmlst As String() = CStr(L_DRs.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To itmlst.Length - 1
                        If i = itmlst.Length - 1 And itmlst(i) = "" Then
                            Exit For
                        End If
                        ' Entries go to display list 2 in stored order, with the same
                        ' trailing-empty rule.
                        .AddHyoji(2, MakeCellDef(itmlst(i)))
                    Next
                End If

                '----- 発注№ 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HtuNoFr")
                If Not L_DRs Is Nothing Then
                    ' Range bounds are copied as plain text; no numeric parsing and no check that
                    ' the start is not after the end is done here.
                    .HtuNoFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 発注№ 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HtuNoTo")
                If Not L_DRs Is Nothing Then
                    ' End bound of the order number range, also kept as text.
                    .HtuNoTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- ステータス 見積もり -----
                L_DRs = L_DT.Rows.Find(L_Key + "HtuStateMitumori")
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        ' Status filter flags follow the "1" means True rule, and a present row
                        ' always overwrites the initialized value.
                        .HtuStateMitumori = True
                    Else
                        .HtuStateMitumori = False
                    End If
                End If

                '----- ステータス 発注済み -----
                L_DRs = L_DT.Rows.Find(L_Key + "HtuStateHattyu")
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        .HtuStateHattyu = True
                    Else
                        .HtuStateHattyu = False
                    End If
                End If

                '----- ステータス 出荷済み -----
                L_DRs = L_DT.Rows.Find(L_Key + "HtuStateSittyu")
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        .HtuStateSittyu = True
                    Else
                        .HtuStateSittyu = False
                    End If
                End If

                '----- 直送先情報 事業所コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "JigyouCd")
                If Not L_DRs Is Nothing Then
                    ' Code filters are copied verbatim as strings; an empty stored string is kept
                    ' as an empty string.
                    .JigyouCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 直送先情報 部課コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "BukaCd")
                If Not L_DRs Is Nothing Then
                    .BukaCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 直送先情報 担当者コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "TanCd")
                If Not L_DRs Is Nothing Then
                    .TanCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 直送先情報 仕入先コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskCd")
                If Not L_DRs Is Nothing Then
                    .SirskCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 直送先情報 直送先コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "ChokusoCd")
                If Not L_DRs Is Nothing Then
                    .ChokusoCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 運送会社 -----
                L_DRs = L_DT.Rows.Find(L_Key + "ShipVia_Like")
                If Not L_DRs Is Nothing Then
                    ' Values for members ending in _Like are copied unchanged; nothing here adds
                    ' or interprets pattern characters.
                    .ShipVia_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 通過コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "TukaCd")
                If Not L_DRs Is Nothing Then
                    .TukaCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 発注時レートfrom -----
                L_DRs = L_DT.Rows.Find(L_Key + "RateFr")
                If Not L_DRs Is Nothing Then
                    .RateFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 発注時レートto -----
                L_DRs = L_DT.Rows.Find(L_Key + "RateTo")
                If Not L_DRs Is Nothing Then
                    .RateTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 御担当者 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Gotantou_Like")
                If Not L_DRs Is Nothing Then
                    .Gotantou_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 地区コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "TikuCd")
                If Not L_DRs Is Nothing Then
                    .TikuCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 件名 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Kenmei_Like")
                If Not L_DRs Is Nothing Then
                    .Kenmei_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 摘要 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Tekiyou_Like")
                If Not L_DRs Is Nothing Then
                    .Tekiyou_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- メモ -----
                L_DRs = L_DT.Rows.Find(L_Key + "Memo_Like")
                If Not L_DRs Is Nothing Then
                    .Memo_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 取引区分:掛 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Torihiki_Kake")
                If Not L_DRs Is Nothing Then
                    ' The If expression is equivalent to the plain comparison, so it follows the
                    ' same rule: only "1" gives True.
                    .Torihiki_Kake = If(CStr(L_DRs.Item("UNYO_VAL")) = "1", True, False)
                End If

                '----- 取引区分:見羽 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Torihiki_Miha")
                If Not L_DRs Is Nothing Then
                    ' Same "1" rule for this trade category.
                    .Torihiki_Miha = If(CStr(L_DRs.Item("UNYO_VAL")) = "1", True, False)
                End If

                '----- 取引区分:現 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Torihiki_Gen")
                If Not L_DRs Is Nothing Then
                    ' Same "1" rule for this trade category.
                    .Torihiki_Gen = If(CStr(L_DRs.Item("UNYO_VAL")) = "1", True, False)
                End If

                '----- 取引区分:前 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Torihiki_Mae")
                If Not L_DRs Is Nothing Then
                    ' Same "1" rule for this trade category.
                    .Torihiki_Mae = If(CStr(L_DRs.Item("UNYO_VAL")) = "1", True, False)
                End If

                '----- インプマンコード -----
                L_DRs = L_DT.Rows.Find(L_Key + "InpmanCd")
                If Not L_DRs Is Nothing Then
                    .InpmanCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 納品日 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "ChgYmdFr")
                If Not L_DRs Is Nothing Then
                    ' Date bounds stay as stored text; they are not parsed or validated as dates
                    ' here.
                    .ChgYmdFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 納品日 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "ChgYmdTo")
                If Not L_DRs Is Nothing Then
                    .ChgYmdTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 伝区コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "DenkuCd")
                If Not L_DRs Is Nothing Then
                    .DenkuCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 倉庫コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "SoukoCd")
                If Not L_DRs Is Nothing Then
                    .SoukoCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 受領伝票№ 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "JyuNoFr")
                If Not L_DRs Is Nothing Then
                    ' Document number range bounds are copied as text, like the other From/To
                    ' pairs.
                    .JyuNoFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 受領伝票№ 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "JyuNoTo")
                If Not L_DRs Is Nothing Then
                    .JyuNoTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 出荷№ 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "PrdNoFr")
                If Not L_DRs Is Nothing Then
                    .PrdNoFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 出荷№ 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "PrdNoTo")
                If Not L_DRs Is Nothing Then
                    .PrdNoTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品コード 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinCdFr")
                If Not L_DRs Is Nothing Then
                    ' Item code range bounds are copied as text; comparing them is left to the
                    ' consumer of m_Joken.
                    .HinCdFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品コード 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinCdTo")
                If Not L_DRs Is Nothing Then
                    .HinCdTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品名 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Hinmei_Like")
                If Not L_DRs Is Nothing Then
                    .Hinmei_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品名2 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinNm2_Like")
                If Not L_DRs Is Nothing Then
                    .HinNm2_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 入数 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "IriSurFr")
                If Not L_DRs Is Nothing Then
                    ' Numeric ranges such as quantity, weight, unit price and amount are also kept
                    ' as strings, so non-numeric text loads without error here.
                    .IriSurFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 入数 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "IriSurTo")
                If Not L_DRs Is Nothing Then
                    .IriSurTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- ケース入数 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "CaseSurFr")
                If Not L_DRs Is Nothing Then
                    .CaseSurFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- ケース入数 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "CaseSurTo")
                If Not L_DRs Is Nothing Then
                    .CaseSurTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品種コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinSyuCd")
                If Not L_DRs Is Nothing Then
                    .HinSyuCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 課税コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "KazeiCd")
                If Not L_DRs Is Nothing Then
                    .KazeiCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 数量 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SurFr")
                If Not L_DRs Is Nothing Then
                    .SurFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 数量 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SurTo")
                If Not L_DRs Is Nothing Then
                    .SurTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 重量 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "JurFr")
                If Not L_DRs Is Nothing Then
                    .JurFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 重量 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "JurTo")
                If Not L_DRs Is Nothing Then
                    .JurTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 単価 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "TankaFr")
                If Not L_DRs Is Nothing Then
                    .TankaFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 単価 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "TankaTo")
                If Not L_DRs Is Nothing Then
                    .TankaTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 金額 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "KinFr")
                If Not L_DRs Is Nothing Then
                    .KinFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 金額 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "KinTo")
                If Not L_DRs Is Nothing Then
                    .KinTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 外貨単価 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "GaiTankaFr")
                If Not L_DRs Is Nothing Then
                    ' Foreign-currency range bounds are copied as text in the same way.
                    .GaiTankaFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 外貨単価 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "GaiTankaTo")
                If Not L_DRs Is Nothing Then
                    .GaiTankaTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 外貨金額 開始 -----
                L_DRs = L_DT.Rows.Find(L_Key + "GaiKinFr")
                If Not L_DRs Is Nothing Then
                    .GaiKinFr = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 外貨金額 終了 -----
                L_DRs = L_DT.Rows.Find(L_Key + "GaiKinTo")
                If Not L_DRs Is Nothing Then
                    .GaiKinTo = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 備考 -----
                L_DRs = L_DT.Rows.Find(L_Key + "Bikou_Like")
                If Not L_DRs Is Nothing Then
                    .Bikou_Like = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- マーク -----
                L_DRs = L_DT.Rows.Find(L_Key + "Mark")
                If Not L_DRs Is Nothing Then
                    .Mark = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類 1 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskKbn1")
                If Not L_DRs Is Nothing Then
                    ' Each of the five supplier classification slots has its own key, numbered
                    ' from 1 to 5.
                    .SirskKbn1 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類 2 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskKbn2")
                If Not L_DRs Is Nothing Then
                    .SirskKbn2 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類 3 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskKbn3")
                If Not L_DRs Is Nothing Then
                    .SirskKbn3 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類 4 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskKbn4")
                If Not L_DRs Is Nothing Then
                    .SirskKbn4 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類 5 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskKbn5")
                If Not L_DRs Is Nothing Then
                    .SirskKbn5 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類コード 1 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskBnrCd1")
                If Not L_DRs Is Nothing Then
                    ' Supplier classification codes use separate keys from the classification
                    ' slots above, also numbered 1 to 5.
                    .SirskBnrCd1 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類コード 2 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskBnrCd2")
                If Not L_DRs Is Nothing Then
                    .SirskBnrCd2 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類コード 3 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskBnrCd3")
                If Not L_DRs Is Nothing Then
                    .SirskBnrCd3 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類コード 4 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskBnrCd4")
                If Not L_DRs Is Nothing Then
                    .SirskBnrCd4 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先分類コード 5 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskBnrCd5")
                If Not L_DRs Is Nothing Then
                    .SirskBnrCd5 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入先締 -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirskSime")
                If Not L_DRs Is Nothing Then
                    .SirskSime = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入事業所コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirJigyouCd")
                If Not L_DRs Is Nothing Then
                    .SirJigyouCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入部課コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirBukaCd")
                If Not L_DRs Is Nothing Then
                    .SirBukaCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 仕入担当者コード -----
                L_DRs = L_DT.Rows.Find(L_Key + "SirTanCd")
                If Not L_DRs Is Nothing Then
                    .SirTanCd = CStr(L_DRs.Item("UNYO_VAL"))
                End If


                '----- 外国フラグ 内 -----
                L_DRs = L_DT.Rows.Find(L_Key + "GaikokuFl_Uti")
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        ' Domestic and foreign flags are loaded independently, so both, either or
                        ' neither can be on.
                        .GaikokuFl_Uti = True
                    Else
                        .GaikokuFl_Uti = False
                    End If
                End If

                '----- 外国フラグ 外 -----
                L_DRs = L_DT.Rows.Find(L_Key + "GaikokuFl_Soto")
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        .GaikokuFl_Soto = True
                    Else
                        .GaikokuFl_Soto = False
                    End If
                End If

                '----- 品分類 1 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinKbn1")
                If Not L_DRs Is Nothing Then
                    ' Item classification slots are numbered 1 to 5.
                    .HinKbn1 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類 2 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinKbn2")
                If Not L_DRs Is Nothing Then
                    .HinKbn2 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類 3 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinKbn3")
                If Not L_DRs Is Nothing Then
                    .HinKbn3 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類 4 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinKbn4")
                If Not L_DRs Is Nothing Then
                    .HinKbn4 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類 5 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinKbn5")
                If Not L_DRs Is Nothing Then
                    .HinKbn5 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類コード 1 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinBnrCd1")
                If Not L_DRs Is Nothing Then
                    ' Item classification codes run from 1 to 6, one more than the classification
                    ' slots.
                    .HinBnrCd1 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類コード 2 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinBnrCd2")
                If Not L_DRs Is Nothing Then
                    .HinBnrCd2 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類コード 3 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinBnrCd3")
                If Not L_DRs Is Nothing Then
                    .HinBnrCd3 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類コード 4 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinBnrCd4")
                If Not L_DRs Is Nothing Then
                    .HinBnrCd4 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類コード 5 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinBnrCd5")
                If Not L_DRs Is Nothing Then
                    .HinBnrCd5 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 品分類コード 6 -----
                L_DRs = L_DT.Rows.Find(L_Key + "HinBnrCd6")
                If Not L_DRs Is Nothing Then
                    .HinBnrCd6 = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- Page改ページ -----
                L_DRs = L_DT.Rows.Find(L_Key + "KaiPage")
                If Not L_DRs Is Nothing Then
                    If CStr(L_DRs.Item("UNYO_VAL")) = "1" Then
                        ' Page break flag, using the same "1" rule.
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If


                '----- デザインシート名称 -----
                L_DRs = L_DT.Rows.Find(L_Key + "DesignSheetNm")
                If Not L_DRs Is Nothing Then
                    ' Design sheet name copied as stored text.
                    .DesignSheetNm = CStr(L_DRs.Item("UNYO_VAL"))
                End If

                '----- 明細行数 -----
                L_DRs = L_DT.Rows.Find(L_Key + "PageRowCount")
                If Not L_DRs Is Nothing Then
                    ' CInt conversion as for LineCount: non-numeric text fails the whole load with
                    ' -255.
                    .PageRowCount = CInt(L_DRs.Item("UNYO_VAL"))
                End If

                '----- データ開始行 -----
                L_DRs = L_DT.Rows.Find(L_Key + "DataStartLine")
                If Not L_DRs Is Nothing Then
                    ' Same CInt conversion; the value is not range-checked against PageRowCount or
                    ' anything else.
                    .DataStartLine = CInt(L_DRs.Item("UNYO_VAL"))
                End If

            End With


            ' Reached only when every lookup and conversion succeeded.
            SetUserJoken = 0

            Exit Try

        Catch ex As Exception
            ' The new StackTrace's frame 0 is this function, so the message becomes the exception
            ' text, a blank line, the declaring module's type name and the method name. The result
            ' stays -255, and m_Joken is not reset, so it may hold a partial load.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
              st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + _
              st.GetFrame(0).GetMethod().Name
        Finally
            Try
                ' Disposal sits in its own Try so that an error while disposing is swallowed and
                ' cannot replace the result or message already set.
                If Not L_DS Is Nothing Then L_DS.Dispose()
            Catch ex As Exception
            End Try
        End Try

    End Function

End Module
