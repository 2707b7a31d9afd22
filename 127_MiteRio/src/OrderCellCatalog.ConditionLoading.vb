' Loads a saved condition set, chosen by its name, into the shared module-level m_Joken.
' GetJokenNo turns the name into a condition number. ReadUserJoken then fills a DataSet with
' key/value rows whose keys all begin with "Joken{number}_". Each setting is found by its full key
' and converted into the matching m_Joken property. m_Joken is reset with Initialize before it is
' filled, so callers should read it only after a 0 return. The 15 path leaves it freshly reset,
' and a failure part way through leaves it partly filled.
Option Strict Off
Option Explicit On

Imports MiteRio.FK12_Joken

Partial Module OrderCellCatalog

    ''' <summary>
    ''' 指定した名前の条件設定を読込む
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、15:条件不要、-255:異常</returns>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Presetting -255 makes every early Exit Function and every caught exception return -255.
        ' Only two other results exist: 15 through the Return below, and 0, which is set at the
        ' end of the With block once every read has succeeded.
        SetUserJoken = -255

        ' ds starts as Nothing so the Finally block can tell whether a DataSet was ever created
        ' before it disposes it.
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        Dim JokenNo As Integer
        Dim RtnCd As Integer
        Dim KeyStr As String
        Try
            PO_ErrMsg = ""

            '条件番号を取得
            RtnCd = GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            If RtnCd < 0 Then
                Exit Function
            ElseIf RtnCd = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Function
            End If

            ' Every lookup key is this prefix plus a setting name. For example, JokenNo 3 gives
            ' "Joken3_", so the name is found under "Joken3_JokenNm" and the first key under
            ' "Joken3_Key1".
            KeyStr = "Joken" & JokenNo & "_"

            'DataSet 定義
            ds = New DataSet

            '条件設定データを読込む
            RtnCd = ReadUserJoken(KeyStr, ds, PO_ErrMsg)
            If RtnCd < 0 Then
                '異常時、エラーメッセージが既値されている
                Exit Function
            ElseIf RtnCd = 15 Then
                ' On 15, m_Joken is reset before returning, so a caller never sees values left
                ' over from a condition loaded earlier.
                m_Joken.Initialize()
                '条件不要
                Return 15
            End If
            dt = ds.Tables(0)

            ' Making UNYO_KEY the primary key is what lets Rows.Find look up each setting by its
            ' full key. If that column holds duplicate or null values, this assignment throws, and
            ' the Catch returns -255 before m_Joken has been touched.
            dt.PrimaryKey = {dt.Columns("UNYO_KEY")}

            With m_Joken
                ' The reset comes before any read. A setting with no stored row therefore keeps
                ' the value Initialize gives it, not a value from an earlier load.
                .Initialize()

                ' Every lookup below follows one pattern. Find returns Nothing for a key with no
                ' row, and the property is then left as Initialize set it.
                dr = dt.Rows.Find(KeyStr & "JokenNm")
                If dr IsNot Nothing Then .JokenNm = CStr(dr("UNYO_VAL"))

                ' The index starts at 1, so Key(0) is never read from storage. How many keys are
                ' read depends on the array length left by Initialize.
                For Idx As Integer = 1 To .Key.Length - 1
                    dr = dt.Rows.Find(KeyStr & "Key" & Idx)
                    If dr IsNot Nothing Then .Key(Idx) = CStr(dr("UNYO_VAL"))
                Next

                ' GokeiOn is read from index 0. Only the exact text "1" gives True; any other
                ' stored text, such as "0" or an empty string, gives False.
                For Idx As Integer = 0 To .GokeiOn.Length - 1
                    dr = dt.Rows.Find(KeyStr & "GokeiOn" & Idx)
                    If dr IsNot Nothing Then
                        If CStr(dr("UNYO_VAL")) = "1" Then
                            .GokeiOn(Idx) = True
                        Else
                            .GokeiOn(Idx) = False
                        End If
                    End If
                Next

                dr = dt.Rows.Find(KeyStr & "SyukeiGokei")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                ' CInt throws on text that is not numeric. The Catch then returns -255 while
                ' m_Joken already holds the values read above.
                dr = dt.Rows.Find(KeyStr & "LineCount")
                If dr IsNot Nothing Then .LineCount = CInt(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "MeisaiMemo")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .MeisaiMemo = True
                    Else
                        .MeisaiMemo = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "ZeiKomi")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "NouhinState")
                ' The stored integer is cast to the enum without a range check, so a number
                ' outside the enmJokenNouhin members is kept as is.
                If dr IsNot Nothing Then .NouhinState = CType(CInt(dr("UNYO_VAL")), enmJokenNouhin)

                Dim DatArr() As String
                Dim I As Integer

                dr = dt.Rows.Find(KeyStr & "Hyoji_1")
                If dr IsNot Nothing Then
                    ' The value is a comma-separated list of cell definitions. For example, "A,B,"
                    ' splits into {"A","B",""}, and the check below skips the trailing empty item,
                    ' so two entries are added. An empty value gives {""} and adds nothing. Empty
                    ' items in the middle, as in "A,,B", are still passed to MakeCellDef.
                    DatArr = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For I = 0 To DatArr.Length - 1
                        If I = DatArr.Length - 1 And DatArr(I) = "" Then Exit For

                        ' Each item is turned into a cell definition by MakeCellDef and added to
                        ' display list 1 in its stored order. Since Initialize ran first, the list
                        ' holds only this load's items, provided Initialize clears it.
                        .AddHyoji(1, MakeCellDef(DatArr(I)))
                    Next
                End If

                ' Display list 2 is parsed the same way as list 1, with the same handling of a
                ' trailing comma and of empty items.
                dr = dt.Rows.Find(KeyStr & "Hyoji_2")
                If dr IsNot Nothing Then
                    DatArr = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For I = 0 To DatArr.Length - 1
                        If I = DatArr.Length - 1 And DatArr(I) = "" Then Exit For

                        .AddHyoji(2, MakeCellDef(DatArr(I)))
                    Next
                End If

                dr = dt.Rows.Find(KeyStr & "JyuNoFr")
                ' From here on, range bounds, codes and "_Like" patterns are copied as raw strings
                ' with no conversion or validation. A From/To pair may therefore hold any text,
                ' including a From greater than its To.
                If dr IsNot Nothing Then .JyuNoFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "JyuNoTo")
                If dr IsNot Nothing Then .JyuNoTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "JigyouCd")
                If dr IsNot Nothing Then .JigyouCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "BukaCd")
                If dr IsNot Nothing Then .BukaCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TanCd")
                If dr IsNot Nothing Then .TanCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskCd")
                If dr IsNot Nothing Then .TokskCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "NounyuCd")
                If dr IsNot Nothing Then .NounyuCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "ShipVia_Like")
                If dr IsNot Nothing Then .ShipVia_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "VesselName_Like")
                If dr IsNot Nothing Then .VesselName_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TukaCd")
                If dr IsNot Nothing Then .TukaCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "RateFr")
                If dr IsNot Nothing Then .RateFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "RateTo")
                If dr IsNot Nothing Then .RateTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Gotantou_Like")
                If dr IsNot Nothing Then .Gotantou_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskTno_Like")
                If dr IsNot Nothing Then .TokskTno_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TikuCd")
                If dr IsNot Nothing Then .TikuCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Kenmei_Like")
                If dr IsNot Nothing Then .Kenmei_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Tekiyou_Like")
                If dr IsNot Nothing Then .Tekiyou_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Memo_Like")
                If dr IsNot Nothing Then .Memo_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Busyo_Like")
                If dr IsNot Nothing Then .Busyo_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Torihiki")
                ' This uses the same unchecked integer-to-enum cast as NouhinState, so any integer
                ' is accepted for Torihiki.
                If dr IsNot Nothing Then .Torihiki = CType(CInt(dr("UNYO_VAL")), enmJokenTorihiki)

                dr = dt.Rows.Find(KeyStr & "InpmanCd")
                If dr IsNot Nothing Then .InpmanCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "ChgYmdFr")
                If dr IsNot Nothing Then .ChgYmdFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "ChgYmdTo")
                If dr IsNot Nothing Then .ChgYmdTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "DenkuCd")
                If dr IsNot Nothing Then .DenkuCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "SoukoCd")
                If dr IsNot Nothing Then .SoukoCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinCdFr")
                If dr IsNot Nothing Then .HinCdFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinCdTo")
                If dr IsNot Nothing Then .HinCdTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Hinmei_Like")
                If dr IsNot Nothing Then .Hinmei_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinNm2_Like")
                If dr IsNot Nothing Then .HinNm2_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "IriSurFr")
                If dr IsNot Nothing Then .IriSurFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "IriSurTo")
                If dr IsNot Nothing Then .IriSurTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "CaseSurFr")
                If dr IsNot Nothing Then .CaseSurFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "CaseSurTo")
                If dr IsNot Nothing Then .CaseSurTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinSyuCd")
                If dr IsNot Nothing Then .HinSyuCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "JurFr")
                If dr IsNot Nothing Then .JurFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "JurTo")
                If dr IsNot Nothing Then .JurTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "KazeiCd")
                If dr IsNot Nothing Then .KazeiCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "SurFr")
                If dr IsNot Nothing Then .SurFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "SurTo")
                If dr IsNot Nothing Then .SurTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TankaFr")
                If dr IsNot Nothing Then .TankaFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TankaTo")
                If dr IsNot Nothing Then .TankaTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "KinFr")
                If dr IsNot Nothing Then .KinFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "KinTo")
                If dr IsNot Nothing Then .KinTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "GaiTankaFr")
                If dr IsNot Nothing Then .GaiTankaFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "GaiTankaTo")
                If dr IsNot Nothing Then .GaiTankaTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "GaiKinFr")
                If dr IsNot Nothing Then .GaiKinFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "GaiKinTo")
                If dr IsNot Nothing Then .GaiKinTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "LotNoFr")
                If dr IsNot Nothing Then .LotNoFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "LotNoTo")
                If dr IsNot Nothing Then .LotNoTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "LotRenbanFr")
                If dr IsNot Nothing Then .LotRenbanFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "LotRenbanTo")
                If dr IsNot Nothing Then .LotRenbanTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "SellByYmdFr")
                If dr IsNot Nothing Then .SellByYmdFr = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "SellByYmdTo")
                If dr IsNot Nothing Then .SellByYmdTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "SirskCd")
                If dr IsNot Nothing Then .SirskCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Bikou_Like")
                If dr IsNot Nothing Then .Bikou_Like = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "Mark")
                If dr IsNot Nothing Then .Mark = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskKbn1")
                If dr IsNot Nothing Then .TokskKbn1 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskKbn2")
                If dr IsNot Nothing Then .TokskKbn2 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskKbn3")
                If dr IsNot Nothing Then .TokskKbn3 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskKbn4")
                If dr IsNot Nothing Then .TokskKbn4 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskKbn5")
                If dr IsNot Nothing Then .TokskKbn5 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskBnrCd1")
                If dr IsNot Nothing Then .TokskBnrCd1 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskBnrCd2")
                If dr IsNot Nothing Then .TokskBnrCd2 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskBnrCd3")
                If dr IsNot Nothing Then .TokskBnrCd3 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskBnrCd4")
                If dr IsNot Nothing Then .TokskBnrCd4 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskBnrCd5")
                If dr IsNot Nothing Then .TokskBnrCd5 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokskSime")
                If dr IsNot Nothing Then .TokskSime = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokJigyouCd")
                If dr IsNot Nothing Then .TokJigyouCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokBukaCd")
                If dr IsNot Nothing Then .TokBukaCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "TokTanCd")
                If dr IsNot Nothing Then .TokTanCd = CStr(dr("UNYO_VAL"))

                ' The GaikokuFl and LotFl flag pairs below follow the same rule as the other
                ' flags: "1" gives True and any other stored text gives False. Each flag in a pair
                ' is read on its own, so both may end up True or both False.
                dr = dt.Rows.Find(KeyStr & "GaikokuFl_Uti")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .GaikokuFl_Uti = True
                    Else
                        .GaikokuFl_Uti = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "GaikokuFl_Soto")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .GaikokuFl_Soto = True
                    Else
                        .GaikokuFl_Soto = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "LotFl_Normal")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .LotFl_Normal = True
                    Else
                        .LotFl_Normal = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "LotFl_Lot")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .LotFl_Lot = True
                    Else
                        .LotFl_Lot = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "HinKbn1")
                If dr IsNot Nothing Then .HinKbn1 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinKbn2")
                If dr IsNot Nothing Then .HinKbn2 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinKbn3")
                If dr IsNot Nothing Then .HinKbn3 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinKbn4")
                If dr IsNot Nothing Then .HinKbn4 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinKbn5")
                If dr IsNot Nothing Then .HinKbn5 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinBnrCd1")
                If dr IsNot Nothing Then .HinBnrCd1 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinBnrCd2")
                If dr IsNot Nothing Then .HinBnrCd2 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinBnrCd3")
                If dr IsNot Nothing Then .HinBnrCd3 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinBnrCd4")
                If dr IsNot Nothing Then .HinBnrCd4 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinBnrCd5")
                If dr IsNot Nothing Then .HinBnrCd5 = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "HinBnrCd6")
                If dr IsNot Nothing Then .HinBnrCd6 = CStr(dr("UNYO_VAL"))

                ' KaiPage follows the same exact "1" rule. Without a row, it keeps the value from
                ' Initialize.
                dr = dt.Rows.Find(KeyStr & "KaiPage")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                dr = dt.Rows.Find(KeyStr & "DesignSheetNm")
                If dr IsNot Nothing Then .DesignSheetNm = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "PageRowCount")
                ' PageRowCount and DataStartLine use CInt, like LineCount. Non-numeric text here
                ' aborts with -255 after almost every property has already been set.
                If dr IsNot Nothing Then .PageRowCount = CInt(dr("UNYO_VAL"))

                dr = dt.Rows.Find(KeyStr & "DataStartLine")
                If dr IsNot Nothing Then .DataStartLine = CInt(dr("UNYO_VAL"))

                '正常終了
                SetUserJoken = 0
            End With

            ' Reaching this line means the whole With block ran without an exception, so the 0 set
            ' there is the result.
            Exit Function

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method itself. The message becomes the exception
            ' text, a blank line, the reflected type name, then the method name. The return value
            ' stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Disposal runs on every path, including success and the 15 return. Any exception it
            ' raises is swallowed so it cannot replace the return code or PO_ErrMsg.
            Try
                'クラス破棄
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function
End Module
