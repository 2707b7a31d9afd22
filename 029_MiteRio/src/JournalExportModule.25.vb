' Writes prepared journal records to comma-separated text files, one file for each entry of
' g_SiwakeByKessan, and defines the enums and structures the export uses. MakeSiwakeTxt opens each
' entry's file and can write a header line built by MakeHeaderString_For_SiwakeTxt. It then writes
' one quoted line per record, built by MakeLineString_For_SiwakeTxt, while it reports progress
' through m_Step_WriteTxt and polls the form for cancellation. Arrays are read from index 1, so
' element 0 is never written. Each function returns 0 on success and -255 on failure, with the
' message in PO_ErrMsg, and writing stops at the first failure.
Partial Module JournalExportModule

#Region "enum"
    'データ区分
    Private Enum enmDataKbn
        Real = 0        '実データ
        Rireki_NotDel   '履歴データ（削除フラグが立っていない物）
        Rireki_Del      '履歴データ（削除フラグが立っているモノ）
    End Enum
    ''' <summary>
    ''' 摘要にセットされる項目の種別
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum genmTekiyou
        DataNo = 1      'データ区分 + "_" + データNo
        TekiNm = 2      '摘要名称
    End Enum

    '出力区分（未・済）
    Public Enum genmOutKbn
        Mi
        Sumi
    End Enum
    '抽出区分
    Public Enum genmSyutuKjn
        Den
        Sime
    End Enum

    ''' <summary>
    ''' Grouping unit for each transaction type. The header prints 伝票, 日別, 得別 (仕別 for purchase and
    ''' payment) or 合計, and prints なし for None or any other value.
    ''' </summary>
    Public Enum genmTenkiKbn
        None = 0
        Denpyo
        DayGrp
        ToriskGrp
        Gokei
    End Enum
#End Region
#Region "構造体"
    Private Structure typGrpKey
        Public DATA_NO As Integer               '伝票データNo
        Public DEN_NO As Integer               '伝票No
        Public DEN_YMD As String             '伝票日付
        Public TEKI_NM1 As String             '摘要１
        Public TEKI_NM2 As String             '摘要２
        Public TORISK_CD As String             '取引先CD
        Public TAX_PROC_FL As FKDef.genmTaxProcFl  '税処理区分
        Public TORISK_YAYOI_HJO As String             '補助(取引先)
        Public BUKA_YAYOI_BMN As String             '部門(部課)
    End Structure

    ''' <summary>
    ''' Progress state for one step. StepNo is passed to ShowProgress, PbrVal counts the lines done
    ''' and PbrMax is the total. MakeSiwakeTxt resets and fills m_Step_WriteTxt from it.
    ''' </summary>
    Private Structure typStepInfo
        Public StepNo As Integer
        Public PbrVal As Integer
        Public PbrMax As Integer
    End Structure

    ''' <summary>
    ''' One output file. Its records are in Siwake, read from index 1, and FullPath is overwritten
    ''' when they are written.
    ''' </summary>
    Public Structure gtypSiwakeByKessan
        Public KessanYmd As String
        Public Siwake() As gtypSiwakeRec
        Public FullPath As String
    End Structure
    ''' <summary>
    ''' One journal line. MakeLineString_For_SiwakeTxt writes every field in declaration order
    ''' except DATA_NO and GyakuSiwakeFlg.
    ''' </summary>
    Public Structure gtypSiwakeRec
        Public SIKIBETU_FL As String             '識別FLG
        Public DATA_NO As Integer             'データ区分 + NO
        Public DENPYO_NO As String             '伝票№
        Public KESSAN As String             '決算
        Public DENPYO_YMD As String             '伝票日付
        Public KARI_KMK As String             '借方科目
        Public KARI_HJO As String             '借方補助
        Public KARI_BMN As String             '借方部門
        Public KARI_ZEIKBN As String             '借方税区分
        Public KARI_GAK As Decimal             '借方金額
        Public KARI_ZEI As Decimal             '借方税額
        Public KASI_KMK As String             '貸方科目
        Public KASI_HJO As String             '貸方補助
        Public KASI_BMN As String             '貸方部門
        Public KASI_ZEIKBN As String             '貸方税区分
        Public KASI_GAK As Decimal             '貸方金額
        Public KASI_ZEI As Decimal             '貸方税額
        Public TEKIYOU As String             '摘要
        Public BANGOU As String             '番号
        Public KIJITU As String             '期日
        Public TORI_TYPE As Integer           '取引区分
        Public SEISEIMOTO As String             '生成元
        Public MEMO As String             'メモ
        Public FUSEN1 As Integer           '付箋１
        Public FUSEN2 As Integer           '付箋２
        Public TYOUSEI As String             '調整
        Public GyakuSiwakeFlg As Boolean
    End Structure
#End Region


    '======================================================================
    '   機能:仕訳データを作成する
    '======================================================================
    Private Function MakeSiwakeTxt(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_SyoriTime As String, ByVal PI_NeedTxtHeader As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless the run finishes (0) or is cancelled (-100). A failing
        ' builder leaves -255, with its own message in PO_ErrMsg.
        MakeSiwakeTxt = -255
        Dim swTxt As System.IO.StreamWriter = Nothing
        Dim sOneLine As String = ""

        Try
            PO_ErrMsg = ""
            With m_Step_WriteTxt
                .PbrVal = 0
                .PbrMax = 0
                ' Index 0 of both arrays is skipped. For example, two files whose Siwake lengths
                ' are 4 and 3 give PbrMax = 3 + 2 = 5 lines.
                For i As Integer = 1 To g_SiwakeByKessan.Length - 1
                    .PbrMax += g_SiwakeByKessan(i).Siwake.Length - 1
                Next
            End With

            For ik As Integer = 1 To g_SiwakeByKessan.Length - 1

                ' False overwrites any existing file. Encoding.Default is the system's ANSI code
                ' page, not UTF-8.
                swTxt = My.Computer.FileSystem.OpenTextFileWriter(g_SiwakeByKessan(ik).FullPath, False, System.Text.Encoding.Default)

                ' The header is repeated at the top of every file, not only the first.
                If PI_NeedTxtHeader = True Then
                    If MakeHeaderString_For_SiwakeTxt(PI_SyoriTime, sOneLine, PO_ErrMsg) <> 0 Then
                        ' Leaving the Try through GoTo still runs Finally, which closes the
                        ' half-written file. The caller sees -255.
                        GoTo EndProc
                    End If
                    swTxt.WriteLine(sOneLine)
                End If

                With g_SiwakeByKessan(ik)
                    For i As Integer = 1 To .Siwake.Length - 1
                        If MakeLineString_For_SiwakeTxt(.Siwake(i), sOneLine, PO_ErrMsg) <> 0 Then
                            GoTo EndProc
                        End If
                        swTxt.WriteLine(sOneLine)
                        With m_Step_WriteTxt
                            ' PbrVal keeps counting across all files, so the bar runs once from 0
                            ' to PbrMax over the whole export.
                            .PbrVal += 1
                            PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
                        End With
                        ' DoEvents lets the form repaint and register a click on its cancel button
                        ' before the check below.
                        System.Windows.Forms.Application.DoEvents()

                        ' The check runs after each line is written, so a cancelled file keeps
                        ' every line written up to that point.
                        If (PI_frmSyori.CancelClicked = True) Then
                            MakeSiwakeTxt = -100
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo EndProc
                        End If
                    Next
                End With

                ' The writer is closed before the next file opens. Setting it to Nothing keeps
                ' Finally from closing it a second time.
                swTxt.Close()
                swTxt = Nothing
            Next

            MakeSiwakeTxt = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' function and its module.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Closes a writer left open by an exception, a cancel or a builder failure. Errors
                ' on close are swallowed so they cannot replace the message already set.
                If swTxt Is Nothing = False Then
                    swTxt.Close()
                    swTxt = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
EndProc:
    End Function

    ''' <summary>
    ''' Builds the 11-field header line. The first field, #1, is unquoted, and the rest are quoted.
    ''' The comment field summarises the run settings.
    ''' </summary>
    Private Function MakeHeaderString_For_SiwakeTxt(ByVal PI_SyoriTime As String, ByRef PO_OneLine As String, ByRef PO_ErrMsg As String) As Integer
        MakeHeaderString_For_SiwakeTxt = -255
        Dim sComment As String = ""

        Try
            PO_OneLine = ""
            PO_ErrMsg = ""

            ' The comment starts with the processing time, 済 or 未, the date basis and the from and
            ' to dates, separated by single spaces.
            sComment = PI_SyoriTime
            sComment &= Space(1)
            If g_nOutKbn = genmOutKbn.Sumi Then
                sComment &= "済"
            Else
                sComment &= "未"
            End If
            sComment &= Space(1)
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                sComment &= "伝票日付"
            Else
                sComment &= "締日"
            End If
            sComment &= Space(1)
            sComment &= Com06.ToYMDFormat(VoucherDateFrom, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            sComment &= Space(1)
            sComment &= Com06.ToYMDFormat(VoucherDateTo, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            sComment &= Space(1) & "売上="
            Dim sFukuNm As String
            If g_bUriFukugou Then
                sFukuNm = "(複)"
            Else
                sFukuNm = ""
            End If
            ' For example, DayGrp with g_bUriFukugou True gives 売上=日別(複). None gives 売上=なし even
            ' when the flag is True, because the Else branch drops sFukuNm.
            Select Case g_nUriTenkiKbn
                Case genmTenkiKbn.Denpyo
                    sComment &= "伝票" & sFukuNm
                Case genmTenkiKbn.DayGrp
                    sComment &= "日別" & sFukuNm
                Case genmTenkiKbn.ToriskGrp
                    sComment &= "得別" & sFukuNm
                Case genmTenkiKbn.Gokei
                    sComment &= "合計" & sFukuNm
                Case Else
                    sComment &= "なし"
            End Select
            sComment &= Space(1) & "入金="
            If ReceiptCombined Then
                sFukuNm = "(複)"
            Else
                sFukuNm = ""
            End If
            Select Case g_nNykTenkiKbn
                Case genmTenkiKbn.Denpyo
                    sComment &= "伝票" & sFukuNm
                Case genmTenkiKbn.DayGrp
                    sComment &= "日別" & sFukuNm
                Case genmTenkiKbn.ToriskGrp
                    sComment &= "得別" & sFukuNm
                Case genmTenkiKbn.Gokei
                    sComment &= "合計" & sFukuNm
                Case Else
                    sComment &= "なし"
            End Select
            sComment &= Space(1) & "仕入="
            If PurchaseCombined Then
                sFukuNm = "(複)"
            Else
                sFukuNm = ""
            End If
            Select Case g_nSirTenkiKbn
                Case genmTenkiKbn.Denpyo
                    sComment &= "伝票" & sFukuNm
                Case genmTenkiKbn.DayGrp
                    sComment &= "日別" & sFukuNm
                Case genmTenkiKbn.ToriskGrp
                    ' Purchase and payment label supplier grouping 仕別, while sales and receipt use
                    ' 得別.
                    sComment &= "仕別" & sFukuNm
                Case genmTenkiKbn.Gokei
                    sComment &= "合計" & sFukuNm
                Case Else
                    sComment &= "なし"
            End Select
            sComment &= Space(1) & "支払="
            If PaymentCombined Then
                sFukuNm = "(複)"
            Else
                sFukuNm = ""
            End If
            Select Case g_nShaTenkiKbn
                Case genmTenkiKbn.Denpyo
                    sComment &= "伝票" & sFukuNm
                Case genmTenkiKbn.DayGrp
                    sComment &= "日別" & sFukuNm
                Case genmTenkiKbn.ToriskGrp
                    sComment &= "仕別" & sFukuNm
                Case genmTenkiKbn.Gokei
                    sComment &= "合計" & sFukuNm
                Case Else
                    sComment &= "なし"
            End Select

            ' The next three fields are fixed literals, then the company name.
            PO_OneLine &= "#1"
            PO_OneLine &= ",""1"""
            PO_OneLine &= ",""ふくろう販売"""
            PO_OneLine &= ",""1.01"""
            ' Embedded double quotes are doubled so the value stays inside one quoted field.
            PO_OneLine &= ",""" & Replace(FK01.gstrKaiMei, """", """""") & """"
            PO_OneLine &= ",""" & sComment & """"
            PO_OneLine &= ",""" & Com06.ToYMDFormat(VoucherDateFrom, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & """"
            PO_OneLine &= ",""" & Com06.ToYMDFormat(VoucherDateTo, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & """"
            ' The invariant culture keeps / and : literal whatever the regional settings are. The
            ' processing time is split into a date field and a time field.
            PO_OneLine &= ",""" & Com06.Com06_ToDate(PI_SyoriTime, Com06.DATESTR_TYPE.ALL).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & """"
            PO_OneLine &= ",""" & Com06.Com06_ToDate(PI_SyoriTime, Com06.DATESTR_TYPE.ALL).ToString("HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & """"
            PO_OneLine &= ",""" & Replace(MDL_Main.g_sComment, """", """""") & """"


            MakeHeaderString_For_SiwakeTxt = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds one 25-field record line in which every value is wrapped in double quotes.
    ''' </summary>
    Private Function MakeLineString_For_SiwakeTxt(ByRef PI_SiwakeRec As gtypSiwakeRec, ByRef PO_OneLine As String, ByRef PO_ErrMsg As String) As Integer
        MakeLineString_For_SiwakeTxt = -255

        Try
            PO_OneLine = ""
            PO_ErrMsg = ""
            With PI_SiwakeRec
                PO_OneLine &= """" & .SIKIBETU_FL & """"                                               '識別FLG
                '伝票№
                If Len(.DENPYO_NO) > 6 Then
                    ' Length is tested before trimming. "  1234567" (length 9) trims to "1234567"
                    ' and keeps "234567". "  12345" (length 7) trims to "12345" and stays "12345".
                    PO_OneLine &= ",""" & Right(Trim(.DENPYO_NO), 6) & """"
                Else
                    PO_OneLine &= ",""" & .DENPYO_NO & """"
                End If
                PO_OneLine &= ",""" & .KESSAN & """"                          '決算
                PO_OneLine &= ",""" & .DENPYO_YMD & """"                      '伝票日付
                PO_OneLine &= ",""" & .KARI_KMK & """"                        '借方科目
                PO_OneLine &= ",""" & .KARI_HJO & """"                        '借方補助
                PO_OneLine &= ",""" & .KARI_BMN & """"                        '借方部門
                PO_OneLine &= ",""" & .KARI_ZEIKBN & """"                       '借方税区分
                ' Decimal and integer values are turned into text by concatenation, so no fixed
                ' number format is applied.
                PO_OneLine &= ",""" & (.KARI_GAK) & """"                            '借方金額
                PO_OneLine &= ",""" & (.KARI_ZEI) & """"                            '借方税額
                PO_OneLine &= ",""" & .KASI_KMK & """"                        '貸方科目
                PO_OneLine &= ",""" & .KASI_HJO & """"                        '貸方補助
                PO_OneLine &= ",""" & .KASI_BMN & """"                        '貸方部門
                PO_OneLine &= ",""" & .KASI_ZEIKBN & """"                       '貸方税区分
                PO_OneLine &= ",""" & (.KASI_GAK) & """"                             '貸方金額
                PO_OneLine &= ",""" & (.KASI_ZEI) & """"                             '貸方税額
                ' Only TEKIYOU, BANGOU, SEISEIMOTO and MEMO have their quotes doubled. Other text
                ' fields are inserted as they are.
                PO_OneLine &= ",""" & Replace(.TEKIYOU, """", """""") & """"                         '摘要
                PO_OneLine &= ",""" & Replace(.BANGOU, """", """""") & """"                          '番号
                PO_OneLine &= ",""" & .KIJITU & """"                          '期日
                PO_OneLine &= ",""" & (.TORI_TYPE) & """"                           '取引区分
                PO_OneLine &= ",""" & Replace(.SEISEIMOTO, """", """""") & """"                       '生成元
                PO_OneLine &= ",""" & Replace(.MEMO, """", """""") & """"                       'メモ
                PO_OneLine &= ",""" & (.FUSEN1) & """"                              '付箋１
                PO_OneLine &= ",""" & (.FUSEN2) & """"                              '付箋２
                PO_OneLine &= ",""" & (.TYOUSEI) & """"                              '調整
            End With

            MakeLineString_For_SiwakeTxt = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

End Module
