' Loads one saved user condition into the module's shared m_Joken settings object and reports the
' outcome as an Integer code. The condition name is first turned into a condition number by
' FK12_Joken.GetJokenNo. FK12_Joken.ReadUserJoken is then given the prefix "Joken<number>_" and
' fills a DataSet of key/value rows (UNYO_KEY, UNYO_VAL). After m_Joken is reset with Initialize,
' each setting is looked up by prefix plus setting name and converted to a string, Boolean,
' Integer, enum or a list of cell definitions built by MakeCellDef. Callers must check the return
' code: 0 means loaded, 15 means no stored rows so m_Joken holds only Initialize values, and -255
' means a failure described in PO_ErrMsg.
Partial Module CellDefinitions
    '-----------------------------------------------------------------------
    '機能：ユーザー設定の条件設定を取得する
    '
    '引数：  I      PI_JokenNm      :条件名
    '        O      PO_ErrMsg       :エラーMSG
    '
    '返値: 0=OK, -255=エラーあり, 15=ユーザー設定なし（初期値をセット）
    '
    '備考：
    '-----------------------------------------------------------------------
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Receives the condition number from GetJokenNo and is used only to build the key prefix.
        Dim wJokenNo As Integer
        Dim iRet As Integer
        Dim dsData As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        Dim prefix As String

        ' Preset to -255 so every path that leaves without reaching Return 0 or Return 15 reports
        ' an error. This covers Exit Try, the deleted-condition Exit Function and the Catch block.
        SetUserJoken = -255

        Try
            ' Cleared first so a caller sees an empty message on the 0 and 15 outcomes, unless a
            ' helper call writes one.
            PO_ErrMsg = ""

            '条件番号取得
            iRet = FK12_Joken.GetJokenNo(PI_JokenNm, wJokenNo, PO_ErrMsg)
            ' On a negative result, Exit Try jumps to Finally and the function ends with -255.
            ' PO_ErrMsg keeps whatever GetJokenNo wrote into it.
            If iRet < 0 Then Exit Try
            ' A 15 from GetJokenNo is treated as a deleted condition. The function returns -255,
            ' not 15, and m_Joken is left untouched because Initialize has not run yet.
            If iRet = 15 Then PO_ErrMsg = "指定した条件は削除されています" : Exit Function

            ' Every stored key starts with this prefix. For example, condition number 3 gives
            ' "Joken3_", so the name is stored under "Joken3_JokenNm" and the first key under
            ' "Joken3_Key1".
            prefix = "Joken" & wJokenNo & "_"

            ' Created before ReadUserJoken runs so the Finally block has a non-null object to
            ' dispose on every later path.
            dsData = New DataSet

            iRet = FK12_Joken.ReadUserJoken(prefix, dsData, PO_ErrMsg)
            If iRet < 0 Then Exit Try
            ' 15 from ReadUserJoken means nothing is stored for this prefix. m_Joken is reset to
            ' its Initialize state and 15 is returned. Finally still disposes dsData.
            If iRet = 15 Then
                '初期値セット
                m_Joken.Initialize()
                Return 15
            End If

            '検索用のキーをセット
            dt = dsData.Tables(0)
            ' Rows.Find needs a primary key, and this makes UNYO_KEY the lookup column. If the
            ' table holds duplicate or null UNYO_KEY values, this assignment throws, the Catch
            ' block runs and -255 is returned.
            dt.PrimaryKey = {dt.Columns("UNYO_KEY")}

            With m_Joken
                ' Reset before any lookup, so every setting with no stored row keeps the value
                ' Initialize leaves. A failure partway down the list leaves m_Joken holding the
                ' settings read so far plus Initialize values for the rest.
                .Initialize()

                ' Every lookup below follows the same rule: a missing row leaves the property as
                ' it is, and a found row overwrites it.
                dr = dt.Rows.Find(prefix & "JokenNm")
                If dr IsNot Nothing Then
                    .JokenNm = CStr(dr("UNYO_VAL"))
                End If

                ' Starts at 1, so Key(0) is never loaded here and keeps its Initialize value. For
                ' example, if Key has length 4, rows Key1, Key2 and Key3 are read.
                For i As Integer = 1 To .Key.Length - 1
                    dr = dt.Rows.Find(prefix & "Key" & i)
                    If dr IsNot Nothing Then
                        .Key(i) = CStr(dr("UNYO_VAL"))
                    End If
                Next

                ' Unlike Key, this loop starts at 0, so the stored names run from GokeiOn0 to
                ' GokeiOn(Length-1).
                For i As Integer = 0 To .GokeiOn.Length - 1
                    dr = dt.Rows.Find(prefix & "GokeiOn" & i)
                    If dr IsNot Nothing Then
                        ' Only the exact text "1" gives True. Any other stored text, such as "0",
                        ' "true" or "", gives False.
                        If CStr(dr("UNYO_VAL")) = "1" Then
                            .GokeiOn(i) = True
                        Else
                            .GokeiOn(i) = False
                        End If
                    End If
                Next

                dr = dt.Rows.Find(prefix & "SyukeiGokei")
                If dr IsNot Nothing Then
                    ' CInt throws on text that is not numeric, which ends the load with -255.
                    ' CType does not check that the number is a defined SummaryMode member, so an
                    ' out-of-range number is stored as it is.
                    .SyukeiGokei = CType(CInt(dr("UNYO_VAL")), SummaryMode)
                End If

                dr = dt.Rows.Find(prefix & "LineCount")
                If dr IsNot Nothing Then
                    ' Converted with CInt, so a non-numeric stored value raises an exception. The
                    ' Catch block then returns -255.
                    .LineCount = CInt(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "MeisaiMemo")
                If dr IsNot Nothing Then
                    ' Same rule as the other flags: only the exact text "1" sets True.
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .MeisaiMemo = True
                    Else
                        .MeisaiMemo = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "KesiAll")
                If dr IsNot Nothing Then
                    ' KesiAll and KesiZan are read independently, so both can end up True.
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KesiAll = True
                    Else
                        .KesiAll = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "KesiZan")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KesiZan = True
                    Else
                        .KesiZan = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "ZeiKomi")
                If dr IsNot Nothing Then
                    ' Only "1" sets the tax flag. Any other stored value clears it.
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "ZeiSyutuHou")
                If dr IsNot Nothing Then
                    ' Same conversion as SyukeiGokei. A non-numeric value throws, and an undefined
                    ' number is cast without a check.
                    .ZeiSyutuHou = CType(CInt(dr("UNYO_VAL")), FKDef.genmZeiSansyutu)
                End If

                dr = dt.Rows.Find(prefix & "Hyoji_1")
                If dr IsNot Nothing Then
                    ' StringSplitOptions.None keeps empty pieces. For example, "A,,B" becomes
                    ' {"A","","B"}, and MakeCellDef receives the empty middle piece.
                    Dim buf() As String = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To buf.Length - 1
                        ' Drops only a trailing empty piece left by a final comma. For example,
                        ' "A,B," gives {"A","B",""} and adds two definitions. An empty stored
                        ' value gives {""} and adds none.
                        If i = buf.Length - 1 And buf(i) = "" Then
                            Exit For
                        End If
                        ' Definitions are appended to display list 1 in stored order, so the order
                        ' of the comma-separated text becomes the display order.
                        .AddHyoji(1, MakeCellDef(buf(i)))
                    Next
                End If

                dr = dt.Rows.Find(prefix & "Hyoji_2")
                If dr IsNot Nothing Then
                    ' Display list 2 is parsed the same way as list 1, including the dropped
                    ' trailing empty piece.
                    Dim buf2() As String = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To buf2.Length - 1
                        If i = buf2.Length - 1 And buf2(i) = "" Then
                            Exit For
                        End If
                        .AddHyoji(2, MakeCellDef(buf2(i)))
                    Next
                End If

                ' Range bounds such as DenNoFr and DenNoTo are copied as raw text. Nothing here
                ' checks their format or that From is not greater than To.
                dr = dt.Rows.Find(prefix & "DenNoFr")
                If dr IsNot Nothing Then
                    .DenNoFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "DenNoTo")
                If dr IsNot Nothing Then
                    .DenNoTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Torihiki_Kake")
                If dr IsNot Nothing Then
                    ' A compact form of the same rule: True only when the stored text is exactly
                    ' "1".
                    .Torihiki_Kake = (CStr(dr("UNYO_VAL")) = "1")
                End If

                dr = dt.Rows.Find(prefix & "Torihiki_Miha")
                If dr IsNot Nothing Then
                    .Torihiki_Miha = (CStr(dr("UNYO_VAL")) = "1")
                End If

                dr = dt.Rows.Find(prefix & "Torihiki_Gen")
                If dr IsNot Nothing Then
                    ' The four Torihiki flags are read one by one, so any combination of them can
                    ' be True.
                    .Torihiki_Gen = (CStr(dr("UNYO_VAL")) = "1")
                End If

                dr = dt.Rows.Find(prefix & "Torihiki_Mae")
                If dr IsNot Nothing Then
                    .Torihiki_Mae = (CStr(dr("UNYO_VAL")) = "1")
                End If

                dr = dt.Rows.Find(prefix & "KeijoOn")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        ' KeijoOn and KeijoOff are separate rows, so both, one or neither can be
                        ' set.
                        .KeijoOn = True
                    Else
                        .KeijoOn = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "KeijoOff")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KeijoOff = True
                    Else
                        .KeijoOff = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "JigyouCd")
                If dr IsNot Nothing Then
                    ' The code values that follow are copied verbatim as strings. An empty stored
                    ' value overwrites the Initialize value with "".
                    .JigyouCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "BukaCd")
                If dr IsNot Nothing Then
                    .BukaCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "TanCd")
                If dr IsNot Nothing Then
                    .TanCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskCd")
                If dr IsNot Nothing Then
                    .SirskCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "ChokusoCd")
                If dr IsNot Nothing Then
                    .ChokusoCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SimeYmd")
                If dr IsNot Nothing Then
                    .SimeYmd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "ShipVia_Like")
                If dr IsNot Nothing Then
                    ' The _Like values are stored as plain text and used as read. No wildcard
                    ' handling happens here.
                    .ShipVia_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "TukaCd")
                If dr IsNot Nothing Then
                    .TukaCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "RateFr")
                If dr IsNot Nothing Then
                    ' RateFr and RateTo stay strings here, so an empty or non-numeric rate does
                    ' not cause an error during the load.
                    .RateFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "RateTo")
                If dr IsNot Nothing Then
                    .RateTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Haifu_Sumi")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        ' The two Haifu flags are independent, so both can be True at once.
                        .Haifu_Sumi = True
                    Else
                        .Haifu_Sumi = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "Haifu_Mi")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .Haifu_Mi = True
                    Else
                        .Haifu_Mi = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "SirDenType_Sir")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        ' The three SirDenType flags are each read from their own row, so any mix
                        ' of them can be True.
                        .SirDenType_Sir = True
                    Else
                        .SirDenType_Sir = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "SirDenType_ImportCost")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .SirDenType_ImportCost = True
                    Else
                        .SirDenType_ImportCost = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "SirDenType_ExportCost")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .SirDenType_ExportCost = True
                    Else
                        .SirDenType_ExportCost = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "Gotantou_Like")
                If dr IsNot Nothing Then
                    .Gotantou_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "TikuCd")
                If dr IsNot Nothing Then
                    .TikuCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Kenmei_Like")
                If dr IsNot Nothing Then
                    .Kenmei_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Tekiyou_Like")
                If dr IsNot Nothing Then
                    .Tekiyou_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Memo_Like")
                If dr IsNot Nothing Then
                    .Memo_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "InpmanCd")
                If dr IsNot Nothing Then
                    .InpmanCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "ChgYmdFr")
                If dr IsNot Nothing Then
                    ' Date bounds are kept as raw strings. No date parsing happens, so a malformed
                    ' date cannot make the load fail.
                    .ChgYmdFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "ChgYmdTo")
                If dr IsNot Nothing Then
                    .ChgYmdTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "DenkuCd")
                If dr IsNot Nothing Then
                    .DenkuCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SoukoCd")
                If dr IsNot Nothing Then
                    .SoukoCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HtuNoFr")
                If dr IsNot Nothing Then
                    .HtuNoFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HtuNoTo")
                If dr IsNot Nothing Then
                    .HtuNoTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "JyuNoFr")
                If dr IsNot Nothing Then
                    .JyuNoFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "JyuNoTo")
                If dr IsNot Nothing Then
                    .JyuNoTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinCdFr")
                If dr IsNot Nothing Then
                    .HinCdFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinCdTo")
                If dr IsNot Nothing Then
                    .HinCdTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Hinmei_Like")
                If dr IsNot Nothing Then
                    .Hinmei_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinNm2_Like")
                If dr IsNot Nothing Then
                    .HinNm2_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SellByYmdFr")
                If dr IsNot Nothing Then
                    .SellByYmdFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SellByYmdTo")
                If dr IsNot Nothing Then
                    .SellByYmdTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "IriSurFr")
                If dr IsNot Nothing Then
                    ' Quantity, price and amount bounds from here on are also kept as text, so
                    ' they cannot make this method fail either.
                    .IriSurFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "IriSurTo")
                If dr IsNot Nothing Then
                    .IriSurTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "CaseSurFr")
                If dr IsNot Nothing Then
                    .CaseSurFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "CaseSurTo")
                If dr IsNot Nothing Then
                    .CaseSurTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinSyuCd")
                If dr IsNot Nothing Then
                    .HinSyuCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "KazeiCd")
                If dr IsNot Nothing Then
                    .KazeiCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SurFr")
                If dr IsNot Nothing Then
                    .SurFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SurTo")
                If dr IsNot Nothing Then
                    .SurTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "TankaFr")
                If dr IsNot Nothing Then
                    .TankaFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "TankaTo")
                If dr IsNot Nothing Then
                    .TankaTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "KinFr")
                If dr IsNot Nothing Then
                    .KinFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "KinTo")
                If dr IsNot Nothing Then
                    .KinTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "GaiTankaFr")
                If dr IsNot Nothing Then
                    .GaiTankaFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "GaiTankaTo")
                If dr IsNot Nothing Then
                    .GaiTankaTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "GaiKinFr")
                If dr IsNot Nothing Then
                    .GaiKinFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "GaiKinTo")
                If dr IsNot Nothing Then
                    .GaiKinTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "LotNoFr")
                If dr IsNot Nothing Then
                    .LotNoFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "LotNoTo")
                If dr IsNot Nothing Then
                    .LotNoTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "LotRenbanFr")
                If dr IsNot Nothing Then
                    .LotRenbanFr = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "LotRenbanTo")
                If dr IsNot Nothing Then
                    .LotRenbanTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Bikou_Like")
                If dr IsNot Nothing Then
                    .Bikou_Like = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "Mark")
                If dr IsNot Nothing Then
                    .Mark = CStr(dr("UNYO_VAL"))
                End If

                ' SirskKbn1 to SirskKbn5 and SirskBnrCd1 to SirskBnrCd5 each have their own
                ' numbered row and are copied independently.
                dr = dt.Rows.Find(prefix & "SirskKbn1")
                If dr IsNot Nothing Then
                    .SirskKbn1 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskKbn2")
                If dr IsNot Nothing Then
                    .SirskKbn2 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskKbn3")
                If dr IsNot Nothing Then
                    .SirskKbn3 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskKbn4")
                If dr IsNot Nothing Then
                    .SirskKbn4 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskKbn5")
                If dr IsNot Nothing Then
                    .SirskKbn5 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskBnrCd1")
                If dr IsNot Nothing Then
                    .SirskBnrCd1 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskBnrCd2")
                If dr IsNot Nothing Then
                    .SirskBnrCd2 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskBnrCd3")
                If dr IsNot Nothing Then
                    .SirskBnrCd3 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskBnrCd4")
                If dr IsNot Nothing Then
                    .SirskBnrCd4 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskBnrCd5")
                If dr IsNot Nothing Then
                    .SirskBnrCd5 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirskSime")
                If dr IsNot Nothing Then
                    .SirskSime = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirJigyouCd")
                If dr IsNot Nothing Then
                    .SirJigyouCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirBukaCd")
                If dr IsNot Nothing Then
                    .SirBukaCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "SirTanCd")
                If dr IsNot Nothing Then
                    .SirTanCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "GaikokuFl_Uti")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        ' The two GaikokuFl flags are separate rows and follow the "1" rule.
                        .GaikokuFl_Uti = True
                    Else
                        .GaikokuFl_Uti = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "GaikokuFl_Soto")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .GaikokuFl_Soto = True
                    Else
                        .GaikokuFl_Soto = False
                    End If
                End If

                ' HinKbn1 to HinKbn5 and HinBnrCd1 to HinBnrCd6 are copied as text, one row each.
                dr = dt.Rows.Find(prefix & "HinKbn1")
                If dr IsNot Nothing Then
                    .HinKbn1 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinKbn2")
                If dr IsNot Nothing Then
                    .HinKbn2 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinKbn3")
                If dr IsNot Nothing Then
                    .HinKbn3 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinKbn4")
                If dr IsNot Nothing Then
                    .HinKbn4 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinKbn5")
                If dr IsNot Nothing Then
                    .HinKbn5 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinBnrCd1")
                If dr IsNot Nothing Then
                    .HinBnrCd1 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinBnrCd2")
                If dr IsNot Nothing Then
                    .HinBnrCd2 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinBnrCd3")
                If dr IsNot Nothing Then
                    .HinBnrCd3 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinBnrCd4")
                If dr IsNot Nothing Then
                    .HinBnrCd4 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinBnrCd5")
                If dr IsNot Nothing Then
                    .HinBnrCd5 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "HinBnrCd6")
                If dr IsNot Nothing Then
                    .HinBnrCd6 = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "KaiPage")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        ' KaiPage follows the same "1" gives True rule as the other flags.
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                dr = dt.Rows.Find(prefix & "DesignSheetNm")
                If dr IsNot Nothing Then
                    ' Stored as text as it is. Nothing here checks that the sheet name matches an
                    ' existing sheet.
                    .DesignSheetNm = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "PageRowCount")
                If dr IsNot Nothing Then
                    ' PageRowCount and DataStartLine are the last Integer conversions. A
                    ' non-numeric value here still returns -255 after every earlier setting has
                    ' already been written into m_Joken.
                    .PageRowCount = CInt(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(prefix & "DataStartLine")
                If dr IsNot Nothing Then
                    .DataStartLine = CInt(dr("UNYO_VAL"))
                End If
            End With

            ' 0 is returned only after every lookup and conversion has succeeded.
            Return 0

        Catch ex As Exception
            ' The StackTrace is created inside this method, so frame 0 is this method's own frame.
            ' Its ReflectedType gives the module's type, and its Name gives "SetUserJoken".
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            ' The message layout is the exception text, a blank line, then the type name and the
            ' method name on separate lines. The return value stays at its preset -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The inner Try keeps a Dispose failure from replacing the result already chosen.
            ' Finally runs after Exit Try, Exit Function and both Return statements.
            Try
                ' dsData is still Nothing when GetJokenNo fails or reports a deleted condition,
                ' because the DataSet has not been created yet.
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

End Module
