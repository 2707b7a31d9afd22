' Turns prepared journal records into comma-separated text files and records each run in the
' database. Module-level state connects the routines: g_SiwakeByKessan holds one entry per closing
' date, with its records and output path. m_Step_UpdateDb and m_Step_WriteTxt hold progress
' counters that are shown through the processing form. Each database routine builds one SQL
' statement, runs it through FK01.gcnnMain.RunSql, turns lock, key or other failures into a
' Japanese message in PO_ErrMsg, and returns 0 on success or -255 otherwise. MakeSiwakeTxt calls
' the header builder once per file and the line builder once per record, and returns -100 when the
' user cancels.
Partial Module DepositJournalLoader

#Region "Enum"

    ''' <summary>
    ''' These values are written as plain integers into SQL; the purchase and payment header updates
    ''' below keep only work rows whose DATA_KBN equals Real (0).
    ''' </summary>
    Private Enum enmDataKbn
        Real = 0
        Rireki_NotDel = 1
        Rireki_Del = 2
    End Enum

    ''' <summary>出力区分</summary>
    Public Enum genmOutKbn

        ''' <summary>未出力</summary>
        Mi = 0
        ''' <summary>出力済</summary>
        Sumi

    End Enum

    ''' <summary>出力期間</summary>
    Public Enum genmSyutuKjn

        ''' <summary>伝票日付</summary>
        Den = 0
        ''' <summary>月締め</summary>
        Sime

    End Enum

    ''' <summary>摘要作成方法</summary>
    Public Enum genmTekiyou

        ''' <summary>
        ''' No member has the value 0, and TekiNm follows ToriskRm = 2, so it is implicitly 3.
        ''' </summary>
        ToriskCd = 1
        ToriskRm = 2
        TekiNm

    End Enum

    ''' <summary>転記区分</summary>
    Public Enum genmTenkiKbn

        ''' <summary>なし</summary>
        None = 0
        ''' <summary>
        ''' Each member after None = 0 is implicitly one greater, so Denpyo is 1, DayGrp 2,
        ''' ToriskGrp 3 and Gokei 4.
        ''' </summary>
        Denpyo
        DayGrp
        ToriskGrp
        Gokei

    End Enum

#End Region

#Region "データ項目 Struct"

    ''' <summary>
    ''' One journal line with a debit side (KARI_ fields) and a credit side (KASI_ fields).
    ''' MakeLineString_For_SiwakeTxt writes its fields to the text file in a fixed order.
    ''' </summary>
    Public Structure gtypSiwakeRec
        ''' <summary>
        ''' Written unchanged as the first column of the text line.
        ''' </summary>
        Public DENPYO_FL As String
        Public DATA_NO As Integer
        Public DENPYO_YMD As String                                 '伝票日付
        Public DENPYO_NO As String                                  '伝票番号

        Public KARI_BMN As String
        Public KARI_KMK As String
        Public KARI_HJO As String
        ''' <summary>
        ''' Written with CStr and left-padded to 13 characters. For example, 1500 becomes nine
        ''' spaces followed by "1500". A longer value is not cut.
        ''' </summary>
        Public KARI_GAK As Decimal
        Public KARI_ZEI As Decimal
        Public KARI_ZEIKEISAN As String                             '税込抜区分
        Public KARI_ZEIKBN As String
        Public KARI_ZEISYUBETSU As String                           '税種別
        Public KARI_ZEIRIT As String                                '税率
        ''' <summary>
        ''' The code and partner strings have .Trim called on them when the line is built. A field
        ''' left as Nothing throws inside that builder, which then returns -255.
        ''' </summary>
        Public KARI_TORISK As String

        Public KASI_BMN As String
        Public KASI_KMK As String
        Public KASI_HJO As String
        Public KASI_GAK As Decimal
        Public KASI_ZEI As Decimal
        Public KASI_ZEIKEISAN As String                             '税込抜区分
        Public KASI_ZEIKBN As String
        Public KASI_ZEISYUBETSU As String                           '税種別
        Public KASI_ZEIRIT As String                                '税率
        Public KASI_TORISK As String

        Public TEKIYOU As String
        Public FUSEN_COLOR As Integer
        Public FUSEN_MOJI As String

        Public GyakuSiwakeFlg As Boolean                            '■逆仕訳の仕訳：関数化対応

    End Structure

    ''' <summary>
    ''' Combines the data number, voucher date and number, two description texts, partner code and
    ''' short name, tax processing flag and three further code fields into one composite value.
    ''' </summary>
    Private Structure typGrpKey

        Public DATA_NO As Integer
        Public DEN_YMD As String
        Public DEN_NO As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TORISK_CD As String
        Public TORISK_RM As String

        Public TAX_PROC_FL As FKDef.genmTaxProcFl       '消費税処理
        Public TOKSK_BUGYO_TORISK As String
        Public SIRSK_BUGYO_TORISK As String
        Public BUKA_BUGYO_BMN As String

    End Structure

    ''' <summary>
    ''' One output file. Its records start at index 1 of Siwake because MakeSiwakeTxt skips index 0.
    ''' An array of length 1 therefore produces a file that holds only the optional header.
    ''' </summary>
    Public Structure gtypSiwakeByKessan
        Public KessanYmd As String
        Public Siwake() As gtypSiwakeRec
        Public FullPath As String
    End Structure

#End Region

#Region "定義情報 Public"

#End Region

#Region "パラメータ情報"

    '--------------------
    '--------------------
    '--------------------

#End Region


#Region "共通操作 順番通りに使う"

    ''' <summary>
    ''' Marks purchase history headers as transferred and increments CNTER. It targets every history
    ''' row of the current company whose DATA_NO matches a purchase work row that is untransferred
    ''' or changed and already posted. The join uses DATA_NO only, so every history row with that
    ''' number is marked, whatever its maintenance timestamp.
    ''' </summary>
    Private Function Update_DR31_SIR_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001,
                                               ByRef PO_ErrMsg As String) As Integer

        ' The -255 default is what the caller sees after a lock error, any other database error or
        ' an exception. Only reaching the end sets 0.
        Update_DR31_SIR_HD_LOG_All = -255

        Dim db_ans As Com01Def.Com01Err
        Dim nRecCnt As Integer
        Dim strSQL As String
        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE DR31_SIR_HD_LOG "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & FKDef.genmTensoFl.Sumi & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR31_SIR_HD_LOG AS SHL "

            strSQL = strSQL & " INNER JOIN WF23_SIWAKE_SIR AS SW ON "
            ' Single quotes in the company code are doubled so that the value stays inside its SQL
            ' literal. For example, O'X becomes 'O''X'.
            strSQL = strSQL & "  (SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SHL.DATA_NO = SW.DATA_NO) "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SW.TENSO_FL IN (" & FKDef.genmTensoFl.Mi & ", " & FKDef.genmTensoFl.Henko & ") AND "
            strSQL = strSQL & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' nRecCnt is not inspected, so a statement that matches no rows still counts as
            ' success whenever RunSql reports Ok.
            db_ans = FK01.gcnnMain.RunSql(strSQL, nRecCnt)
            Select Case db_ans
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(仕入履歴データヘッダ)"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'パスス

                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの更新に失敗しました。"
                    Exit Function

            End Select

            '戻り値
            Update_DR31_SIR_HD_LOG_All = 0

        Catch ex As Exception

            ' A new StackTrace built here has this method as frame 0, so the message ends with the
            ' module's type name and this method's name.
            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        Finally

            ' Runs in Finally, so every call advances the update progress by 100, whether it
            ' succeeds, fails or throws.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

    End Function

    ''' <summary>
    ''' Resets the live purchase headers to untransferred (TENSO_FL = Mi). It targets rows whose
    ''' work row is real data (DATA_KBN 0), flagged as changed, and not yet posted. The join also
    ''' matches MNT_YMD, so only a header with the same maintenance timestamp as the work row is
    ''' touched.
    ''' </summary>
    Private Function Update_D31_SIR_HD_All_Off(ByRef PI_frmSyori As FRM_COM09_001,
                                               ByRef PO_ErrMsg As String) As Integer

        Update_D31_SIR_HD_All_Off = -255

        Dim db_ans As Com01Def.Com01Err
        Dim nRecCnt As Integer
        Dim strSQL As String
        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE D31_SIR_HD "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & FKDef.genmTensoFl.Mi & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D31_SIR_HD AS SH "

            strSQL = strSQL & " INNER JOIN WF23_SIWAKE_SIR AS SW ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SH.DATA_NO = SW.DATA_NO AND "
            strSQL = strSQL & "   SH.MNT_YMD = SW.MNT_YMD) "

            ' "WHERE" has no trailing space, but the next fragment starts with one, so the
            ' statement reads "WHERE SW.DATA_KBN = 0 AND ...".
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSQL = strSQL & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
            strSQL = strSQL & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Mi & " AND "
            strSQL = strSQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            db_ans = FK01.gcnnMain.RunSql(strSQL, nRecCnt)
            Select Case db_ans
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(仕入データヘッダ)"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'パスス

                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                    Exit Function

            End Select

            '戻り値
            Update_D31_SIR_HD_All_Off = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        Finally

            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

    End Function

    ''' <summary>
    ''' Marks payment headers as transferred. It targets real work rows in the untransferred or
    ''' changed state and matches both DATA_NO and MNT_YMD. Unlike the purchase update, it applies
    ''' no KEIJO_FL condition.
    ''' </summary>
    Private Function Update_D81_SHA_HD_All(ByRef PI_frmSyori As FRM_COM09_001,
                                                    ByRef PO_ErrMsg As String) As Integer

        Update_D81_SHA_HD_All = -255

        Dim db_ans As Com01Def.Com01Err
        Dim nRecCnt As Integer
        Dim strSQL As String

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE D81_SHA_HD "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & FKDef.genmTensoFl.Sumi & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D81_SHA_HD AS SH "

            strSQL = strSQL & " INNER JOIN WF23_SIWAKE_SHA AS SW ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SH.DATA_NO = SW.DATA_NO AND "
            strSQL = strSQL & "   SH.MNT_YMD = SW.MNT_YMD) "

            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSQL = strSQL & " SW.TENSO_FL IN (" & FKDef.genmTensoFl.Mi & ", " & FKDef.genmTensoFl.Henko & ") AND "
            strSQL = strSQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            db_ans = FK01.gcnnMain.RunSql(strSQL, nRecCnt)
            Select Case db_ans
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(支払データヘッダ)"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'パスス

                Case Else
                    PO_ErrMsg = "支払データヘッダの更新に失敗しました。"
                    Exit Function

            End Select

            Update_D81_SHA_HD_All = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        Finally

            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

    End Function

    ''' <summary>
    ''' The payment-history counterpart of Update_DR31_SIR_HD_LOG_All. It joins on DATA_NO alone and
    ''' filters only on the work row's transfer state and the company, with no DATA_KBN or KEIJO_FL
    ''' condition.
    ''' </summary>
    Private Function Update_DR81_SHA_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001,
                                                        ByRef PO_ErrMsg As String) As Integer

        Update_DR81_SHA_HD_LOG_All = -255

        Dim db_ans As Com01Def.Com01Err
        Dim nRecCnt As Integer
        Dim strSQL As String
        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE DR81_SHA_HD_LOG "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & FKDef.genmTensoFl.Sumi & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "

            strSQL = strSQL & " INNER JOIN WF23_SIWAKE_SHA AS SW ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SHL.DATA_NO = SW.DATA_NO) "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SW.TENSO_FL IN (" & FKDef.genmTensoFl.Mi & ", " & FKDef.genmTensoFl.Henko & ") AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            db_ans = FK01.gcnnMain.RunSql(strSQL, nRecCnt)
            Select Case db_ans
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(支払履歴データヘッダ)"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'パスス

                Case Else
                    PO_ErrMsg = "支払履歴データヘッダの更新に失敗しました。"
                    Exit Function

            End Select

            '戻り値
            Update_DR81_SHA_HD_LOG_All = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        Finally

            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

    End Function

    ''' <summary>
    ''' Records the run's settings as one C33_KOUSIN row keyed by company and PI_UpdateYmd. Running
    ''' twice with the same timestamp hits PrKeyErr, which produces a message naming the company and
    ''' the time.
    ''' </summary>
    Public Function Insert_C33_KOUSIN(ByRef PI_frmSyori As FRM_COM09_001,
                                            ByVal PI_UpdateYmd As String,
                                            ByRef PO_ErrMsg As String) As Integer

        Insert_C33_KOUSIN = -255

        Dim db_ans As Com01Def.Com01Err
        Dim nRecCnt As Integer
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "INSERT INTO C33_KOUSIN ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " UPDATE_YMD, "
            strSQL = strSQL & " OUTKBN, "
            strSQL = strSQL & " SYUTUKJN, "
            strSQL = strSQL & " KIKAN_FROM, "
            strSQL = strSQL & " KIKAN_TO, "
            strSQL = strSQL & " TENKIKBN_URI, "
            strSQL = strSQL & " TENKIKBN_NYK, "
            strSQL = strSQL & " TENKIKBN_SIR, "
            strSQL = strSQL & " TENKIKBN_SHA, "
            strSQL = strSQL & " FUKUGOU_URI, "
            strSQL = strSQL & " FUKUGOU_NYK, "
            strSQL = strSQL & " FUKUGOU_SIR, "
            strSQL = strSQL & " FUKUGOU_SHA, "
            strSQL = strSQL & " TEKIYOU_URI, "
            strSQL = strSQL & " TEKIYOU_NYK, "
            strSQL = strSQL & " TEKIYOU_SIR, "
            strSQL = strSQL & " TEKIYOU_SHA "
            strSQL = strSQL & ") VALUES ("
            strSQL = strSQL & " '" & Replace(FK01.gstrKaiCd, "'", "''") & "', "
            strSQL = strSQL & " '" & Replace(PI_UpdateYmd, "'", "''") & "', "
            strSQL = strSQL & " " & g_nOutKbn & ", "
            strSQL = strSQL & " " & g_nSyutuKjn & ", "
            ' Voucher-date mode stores both ends of the period as entered. Monthly-close mode
            ' stores VoucherDateFrom passed through Com06.Com06_DDto99, and an empty string as
            ' KIKAN_TO.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                strSQL = strSQL & " '" & Replace(VoucherDateFrom, "'", "''") & "', "
                strSQL = strSQL & " '" & Replace(VoucherDateTo, "'", "''") & "', "
            Else
                strSQL = strSQL & " '" & Replace(Com06.Com06_DDto99(VoucherDateFrom), "'", "''") & "', "
                strSQL = strSQL & " '', "
            End If
            strSQL = strSQL & " " & g_nUriTenkiKbn & ", "
            strSQL = strSQL & " " & g_nNykTenkiKbn & ", "
            strSQL = strSQL & " " & g_nSirTenkiKbn & ", "
            strSQL = strSQL & " " & g_nShaTenkiKbn & ", "
            ' A Boolean True converts to -1 in Visual Basic, so negating it stores 1, while False
            ' stores 0. The four compound flags fill FUKUGOU_URI, _NYK, _SIR and _SHA in that
            ' order.
            strSQL = strSQL & " " & -g_bUriFukugou * 1 & ", "
            strSQL = strSQL & " " & -ReceiptCompound * 1 & ", "
            strSQL = strSQL & " " & -PurchaseCompound * 1 & ", "
            strSQL = strSQL & " " & -PaymentCompound * 1 & ", "
            ' The values must follow the column list: TEKIYOU_NYK receives DepositDescriptionMode,
            ' TEKIYOU_SIR receives DescriptionKindSetting and TEKIYOU_SHA receives
            ' PaymentSummaryKind.
            strSQL = strSQL & " " & g_nUriTekiyou & ", "
            strSQL = strSQL & " " & DepositDescriptionMode & ", "
            strSQL = strSQL & " " & DescriptionKindSetting & ", "
            strSQL = strSQL & " " & PaymentSummaryKind & " "
            strSQL = strSQL & ") "

            db_ans = FK01.gcnnMain.RunSql(strSQL, nRecCnt)
            Select Case db_ans
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" &
                                vbCrLf & "(仕訳作成更新履歴　会社コード[" & FK01.gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" &
                                vbCrLf & "(仕訳作成更新履歴　会社コード[" & FK01.gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'パスス

                Case Else
                    PO_ErrMsg = "仕訳作成更新履歴の追加に失敗しました。" &
                                vbCrLf & "(仕訳作成更新履歴　会社コード[" & FK01.gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Exit Function

            End Select

            Insert_C33_KOUSIN = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        Finally

            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

    End Function

#End Region

#Region "仕訳テキスト作成"

    ''' <summary>
    ''' Writes each g_SiwakeByKessan entry from index 1 to its FullPath, replacing any existing
    ''' file, using the system's default ANSI encoding. Returns 0 when all files are done, -100 on
    ''' cancel, and -255 on a builder error or exception.
    ''' </summary>
    Private Function MakeSiwakeTxt(ByRef PI_frmSyori As FRM_COM09_001,
                                                ByVal PI_SyoriTime As String,
                                                ByVal PI_NeedTxtHeader As Boolean,
                                                ByRef PO_ErrMsg As String) As Integer

        MakeSiwakeTxt = -255

        Dim objSW As System.IO.StreamWriter = Nothing
        Dim sRecord As String = ""

        Dim lngCnt1 As Integer
        Dim lngCnt2 As Integer

        Try

            PO_ErrMsg = ""

            ' The total counts one step per record, with headers not counted. For example, two
            ' entries whose Siwake arrays have lengths 4 and 3 give PbrMax = 3 + 2 = 5.
            With m_Step_WriteTxt
                .PbrVal = 0
                .PbrMax = 0
                For lngCnt1 = 1 To g_SiwakeByKessan.Length - 1
                    .PbrMax += g_SiwakeByKessan(lngCnt1).Siwake.Length - 1
                Next
            End With

            For lngCnt1 = 1 To g_SiwakeByKessan.Length - 1
                ' The append argument is False, so each run overwrites the file at that path.
                objSW = My.Computer.FileSystem.OpenTextFileWriter(g_SiwakeByKessan(lngCnt1).FullPath, False, System.Text.Encoding.Default)

                'ヘッダー
                If PI_NeedTxtHeader Then
                    ' The header is rebuilt for each file, so every file starts with the same
                    ' column-code line. On a builder error, Exit Function keeps -255 and the
                    ' Finally block still closes the open writer.
                    If MakeHeaderString_For_SiwakeTxt(sRecord, PO_ErrMsg) <> 0 Then
                        Exit Function
                    End If
                    objSW.WriteLine(sRecord)
                End If

                With g_SiwakeByKessan(lngCnt1)
                    ' Index 0 of each record array is skipped, matching how PbrMax was summed.
                    For lngCnt2 = 1 To .Siwake.Length - 1

                        If MakeLineString_For_SiwakeTxt(.Siwake(lngCnt2), sRecord, PO_ErrMsg) <> 0 Then
                            Exit Function
                        End If
                        objSW.WriteLine(sRecord)

                        ' === 20050127 === INSERT S -
                        With m_Step_WriteTxt
                            .PbrVal += 1
                            PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
                            ' DoEvents lets the form repaint and register a cancel click, which is
                            ' checked after every record. On cancel, the file written so far is
                            ' closed in Finally and left on disk.
                            System.Windows.Forms.Application.DoEvents()
                            If PI_frmSyori.CancelClicked Then
                                MakeSiwakeTxt = -100
                                PO_ErrMsg = "処理を中止しました。"
                                Exit Function
                            End If
                        End With
                        ' === 20050127 === INSERT E -

                    Next
                End With

                ' Each file is closed before the next one opens, so only one writer is open at a
                ' time.
                objSW.Close()
                objSW = Nothing

            Next

            MakeSiwakeTxt = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        Finally
            ' After a normal finish objSW is Nothing, so this Close throws and the empty inner
            ' Catch absorbs it. After an early exit, it closes the file that is still open.
            Try
                objSW.Close()
                objSW = Nothing
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Builds the fixed header line of column codes. Its 36 codes correspond position by position
    ''' to the 36 fields written by MakeLineString_For_SiwakeTxt: 9 general codes, 12 debit codes
    ''' (CSJS2xx), 12 credit codes (CSJS3xx), then 3 codes for description and sticky-note fields. A
    ''' field added to one builder needs the same position in the other.
    ''' </summary>
    Private Function MakeHeaderString_For_SiwakeTxt(ByRef PO_OneLine As String,
                                                    ByRef PO_ErrMsg As String) As Integer

        MakeHeaderString_For_SiwakeTxt = -255

        Try

            ' The ByRef output is cleared first, so text from a previous call never leaks into
            ' this line.
            PO_OneLine = ""
            PO_ErrMsg = ""

            PO_OneLine = PO_OneLine & "OBCD001"

            PO_OneLine = PO_OneLine & ",CSJS001"
            PO_OneLine = PO_OneLine & ",CSJS002"
            PO_OneLine = PO_OneLine & ",CSJS003"
            PO_OneLine = PO_OneLine & ",CSJS004"
            PO_OneLine = PO_OneLine & ",CSJS005"
            PO_OneLine = PO_OneLine & ",CSJS006"
            PO_OneLine = PO_OneLine & ",CSJS007"
            PO_OneLine = PO_OneLine & ",CSJS009"

            PO_OneLine = PO_OneLine & ",CSJS200"
            PO_OneLine = PO_OneLine & ",CSJS201"
            PO_OneLine = PO_OneLine & ",CSJS202"
            PO_OneLine = PO_OneLine & ",CSJS203"
            PO_OneLine = PO_OneLine & ",CSJS222"
            PO_OneLine = PO_OneLine & ",CSJS220"
            PO_OneLine = PO_OneLine & ",CSJS205"
            PO_OneLine = PO_OneLine & ",CSJS206"
            PO_OneLine = PO_OneLine & ",CSJS207"
            PO_OneLine = PO_OneLine & ",CSJS208"
            PO_OneLine = PO_OneLine & ",CSJS213"
            PO_OneLine = PO_OneLine & ",CSJS214"

            PO_OneLine = PO_OneLine & ",CSJS300"
            PO_OneLine = PO_OneLine & ",CSJS301"
            PO_OneLine = PO_OneLine & ",CSJS302"
            PO_OneLine = PO_OneLine & ",CSJS303"
            PO_OneLine = PO_OneLine & ",CSJS322"
            PO_OneLine = PO_OneLine & ",CSJS320"
            PO_OneLine = PO_OneLine & ",CSJS305"
            PO_OneLine = PO_OneLine & ",CSJS306"
            PO_OneLine = PO_OneLine & ",CSJS307"
            PO_OneLine = PO_OneLine & ",CSJS308"
            PO_OneLine = PO_OneLine & ",CSJS313"
            PO_OneLine = PO_OneLine & ",CSJS314"

            PO_OneLine = PO_OneLine & ",CSJS100"
            PO_OneLine = PO_OneLine & ",CSJS101"
            PO_OneLine = PO_OneLine & ",CSJS102"

            MakeHeaderString_For_SiwakeTxt = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Builds one comma-joined line for a record. It writes fixed placeholders for the masks, link
    ''' flags and description characters, and pads the codes to widths configured in FK01. For
    ''' example, a debit account " 123 " with a width of 5 is trimmed and padded to "  123".
    ''' </summary>
    Private Function MakeLineString_For_SiwakeTxt(ByRef PI_SiwakeRec As gtypSiwakeRec,
                                                            ByRef PO_OneLine As String,
                                                            ByRef PO_ErrMsg As String) As Integer

        MakeLineString_For_SiwakeTxt = -255

        Try

            PO_OneLine = ""
            PO_ErrMsg = ""
            '区分
            PO_OneLine = PO_OneLine & PI_SiwakeRec.DENPYO_FL & ""
            '伝票単位マスク
            PO_OneLine = PO_OneLine & ",  "
            '紐付単位マスク
            PO_OneLine = PO_OneLine & "," & 0
            '紐付区分
            PO_OneLine = PO_OneLine & "," & 1
            '入力部課コード
            PO_OneLine = PO_OneLine & "," & Space(FK01.gunyBUGYO_I_KETA_BMN_CD)
            '日付
            PO_OneLine = PO_OneLine & "," & Com06.ToYMDFormat(PI_SiwakeRec.DENPYO_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            '勘定科目指定区分
            PO_OneLine = PO_OneLine & "," & 0
            '入力伝票コード
            PO_OneLine = PO_OneLine & "," & Com06.Com06_StrCut(Trim(PI_SiwakeRec.DENPYO_NO), FK01.gunyBUGYO_I_KETA_DEN_NO, "R", True)
            '貸借消費税区分
            PO_OneLine = PO_OneLine & "," & 0
            '借方部課コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_BMN.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_BMN_CD)
            '借方勘定科目コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_KMK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_KMK_CD)
            '借方補助科目コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_HJO.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_HJO_CD)
            '借方税区分
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEIKBN
            '借方税種別
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEISYUBETSU
            '借方税率
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEIRIT
            '借方摘要文字
            PO_OneLine = PO_OneLine & ",    "
            '借方税処理
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEIKEISAN
            '借方消費税選択
            PO_OneLine = PO_OneLine & "," & Space(1)
            '借方取引先コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_TORISK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_TORSK_CD)
            '借方金額
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KARI_GAK).PadLeft(13)
            '借方消費税額
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KARI_ZEI).PadLeft(13)
            '貸方部課コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_BMN.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_BMN_CD)
            '貸方勘定科目コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_KMK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_KMK_CD)
            '貸方補助科目コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_HJO.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_HJO_CD)
            '貸方税区分
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEIKBN
            '貸方税種別
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEISYUBETSU
            '貸方税率
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEIRIT
            '貸方摘要文字
            PO_OneLine = PO_OneLine & ",    "
            '貸方税処理
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEIKEISAN
            '貸方消費税選択
            PO_OneLine = PO_OneLine & "," & Space(1)
            '貸方取引先コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_TORISK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_TORSK_CD)
            '貸方金額
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KASI_GAK).PadLeft(13)
            '貸方消費税額
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KASI_ZEI).PadLeft(13)
            '摘要
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.TEKIYOU
            '付箋色
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.FUSEN_COLOR)
            '付箋文字
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.FUSEN_MOJI

            MakeLineString_For_SiwakeTxt = 0

        Catch ex As Exception

            Dim st_traceFnc As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st_traceFnc.GetMethod().ReflectedType.ToString & vbCrLf & st_traceFnc.GetMethod().Name

        End Try

    End Function

#End Region

End Module
