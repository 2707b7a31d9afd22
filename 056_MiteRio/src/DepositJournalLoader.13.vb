' Builds journal entries for display in the per-customer transfer mode, which also groups by
' department when department journals are enabled. It sums the WF23_SIWAKE_NYK work rows together
' with their C83_BUGYO mapping settings and appends one entry per summed row to the shared
' g_NykSiwake array, after the entries already there. When PI_IsAkaTenki is set it reads the
' non-real rows and negates the sums, producing reversing entries. The query sorts rows by
' customer and then department, so each group is contiguous and its entries share one voucher date
' and the total voucher number. Progress is drawn on the m_Step_ReadWk step of the form, and a
' cancel click ends the loop early.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports VBReport.Utils

Partial Module DepositJournalLoader

#Region "定数定義"
    ''' <summary>
    ''' Prefixes the method name in CALLING_METHOD and is joined to it with CLS_PARAM.
    ''' </summary>
    Private Const CLS_METHOD As String = "DepositJournalLoader."
    Private Const CLS_PARAM As String = ","

#End Region

#Region "変数定義"

#End Region

#Region "表示用仕訳エンティティーの読み込み(入金－得意先/部門単位)"

    ''' <summary>
    ''' Returns 0 on success, 15 when the adapter reports Inv, -100 when the user cancels, and -255
    ''' when the SQL fails or an exception is caught; PO_ErrMsg carries the message in the error and
    ''' cancel cases.
    ''' </summary>
    Private Function ReadWkData_Nyk_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        Const CALLING_METHOD As String = CLS_METHOD & "ReadWkData_Nyk_3_ToriskGrp" & CLS_PARAM & "PI_frmSyori" & CLS_PARAM & "PO_ErrMsg"

        ' Set first, so every Exit Try taken before success leaves -255 as the result.
        ReadWkData_Nyk_3_ToriskGrp = -255

        'カーソル定義
        Dim rsWF22 As System.Data.DataSet = Nothing

        Dim sSQL As String                  'SQL文

        Dim nRtn As Com01Def.Com01Err

        Dim nCnt As Integer

        Dim nDenpyoFl As Integer
        Dim nDataCnt As Integer

        ' Holds the current customer/department group; a change in either value starts a new
        ' group.
        Dim typKey As New typGrpKey         '伝票情報集計キー
        ' True only while the first row of a new group is written, which marks that entry with
        ' DENPYO_FL "*".
        Dim bChuKei As Boolean              '中計フラグ
        Dim bGyakuSiwake As Boolean

        Try

            PO_ErrMsg = ""
            sSQL = ""

            '仮伝票・本伝票の指定で読込区分を選択
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "

            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("

            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " SW.TOKSK_CD, "
            sSQL = sSQL & " SW.M32_TOKSK_RM, "
            sSQL = sSQL & " SW.M32_BUGYO_TORISK, "
            ' When department journals are off, a constant four-space column stands in for the
            ' department and is left out of GROUP BY, so the groups and the later key comparison
            ' depend on the customer alone.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_BUGYO_BMN, "
            Else
                sSQL = sSQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.M24_BUGYO_HJO, "
            sSQL = sSQL & " SW.M42_BUGYO_TORISK, "
            sSQL = sSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            sSQL = sSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            sSQL = sSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            sSQL = sSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            sSQL = sSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            sSQL = sSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            sSQL = sSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            sSQL = sSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            sSQL = sSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            sSQL = sSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            sSQL = sSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            sSQL = sSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "

            ' For reversing entries the sums are multiplied by -1, e.g. a KIN sum of 1000 becomes
            ' -1000.
            If PI_IsAkaTenki Then
                sSQL = sSQL & " SUM(SW.KIN) * -1 AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                sSQL = sSQL & " SUM(SW.KIN) AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) AS ZEI "
            End If

            sSQL = sSQL & "FROM "
            sSQL = sSQL & " WF23_SIWAKE_NYK AS SW "
            sSQL = sSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            sSQL = sSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' literal.
            sSQL = sSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            sSQL = sSQL & "   BSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "

            sSQL = sSQL & "WHERE "

            ' Non-real rows feed the reversing pass and real rows feed the normal pass, so one
            ' call reads only one kind of row.
            If PI_IsAkaTenki Then
                sSQL = sSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            sSQL = sSQL & "GROUP BY "
            sSQL = sSQL & " SW.TOKSK_CD, "
            sSQL = sSQL & " SW.M32_TOKSK_RM, "
            sSQL = sSQL & " SW.M32_BUGYO_TORISK, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_BUGYO_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.M24_BUGYO_HJO, "
            sSQL = sSQL & " SW.M42_BUGYO_TORISK, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " BSM.KARI_BMN_FL, "
            sSQL = sSQL & " BSM.KARI_BMN, "
            sSQL = sSQL & " BSM.KARI_HJO_FL, "
            sSQL = sSQL & " BSM.KARI_TORISK_KBN, "
            sSQL = sSQL & " BSM.KASI_BMN_FL, "
            sSQL = sSQL & " BSM.KASI_BMN, "
            sSQL = sSQL & " BSM.KASI_HJO_FL, "
            sSQL = sSQL & " BSM.KASI_TORISK_KBN, "
            sSQL = sSQL & " BSM.TEKIYOU, "
            sSQL = sSQL & " BSM.FUSEN_COLOR, "
            sSQL = sSQL & " BSM.FUSEN_MOJI "

            sSQL = sSQL & ") AS WK "

            sSQL = sSQL & "WHERE "
            ' Drops groups whose amount, tax-excluded amount and tax all sum to zero, so they
            ' produce no entry.
            sSQL = sSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            sSQL = sSQL & "ORDER BY "
            ' Sorting by customer first (then department) keeps each group contiguous, which the
            ' group-break test in the loop needs.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSQL = sSQL & " WK.TOKSK_CD, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.TOKSK_CD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            '取得内容をﾊﾞｯｸｱｯﾌﾟ()
            rsWF22 = New DataSet()
            nRtn = FK01.gcnnMain.ExecuteAdapter(sSQL, rsWF22, "")
            Select Case nRtn
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    ' Return still runs the Finally block, so the dataset is disposed and the
                    ' progress step advances.
                    Return 15
                Case Else
                    'SQL異常
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    ' Leaves the result at -255 with the read-failure message.
                    Exit Try
            End Select

            ' nCnt starts at the last existing index, and each new entry is written at nCnt + 1.
            nCnt = g_NykSiwake.Length - 1

            ' Grows the array by one slot per row and keeps its contents, e.g. 5 existing entries
            ' (0..4) plus 3 rows give upper bound 7, filled at indices 5..7.
            ReDim Preserve g_NykSiwake(nCnt + rsWF22.Tables(0).Rows.Count)

            'G計キーの初期化
            typKey.TORISK_CD = "*---Dummy---*"
            typKey.BUKA_BUGYO_BMN = "*---Dummy---*"

            With rsWF22

                nDenpyoFl = 0

                bChuKei = False

                For nDataCnt = 0 To .Tables(0).Rows.Count() - 1

                    Dim drRow As System.Data.DataRow = .Tables(0).Rows(nDataCnt)

                    ' M28_BUGYO_BMN is trimmed, so the four spaces selected when departments are
                    ' off compare as "".
                    If CStr(drRow("TOKSK_CD")).Trim() <> typKey.TORISK_CD _
                    OrElse CStr(drRow("M28_BUGYO_BMN")).Trim() <> typKey.BUKA_BUGYO_BMN _
                    Then

                        ' Every entry of a group gets DATA_NO 0 and DEN_NO C_DEN_NO_TOTAL.
                        bChuKei = True

                        typKey.DATA_NO = 0
                        typKey.DEN_NO = C_DEN_NO_TOTAL

                        ' The Den basis dates the voucher with the end date; otherwise
                        ' the start date is converted with Com06_99toDD.
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            typKey.DEN_YMD = VoucherDateTo.Trim()
                        Else
                            typKey.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim())
                        End If

                        typKey.TORISK_CD = CStr(drRow("TOKSK_CD")).Trim()
                        typKey.TORISK_RM = CStr(drRow("M32_TOKSK_RM")).Trim()
                        typKey.TOKSK_BUGYO_TORISK = CStr(drRow("M32_BUGYO_TORISK")).Trim()
                        typKey.SIRSK_BUGYO_TORISK = ""
                        typKey.BUKA_BUGYO_BMN = CStr(drRow("M28_BUGYO_BMN")).Trim()

                        ' Closes the previous group before the key is reused: nCnt still points at
                        ' that group's last entry, which gets "*" if the group had one row and " "
                        ' otherwise. No group is open before the first row, since nDenpyoFl starts
                        ' at 0.
                        If nDenpyoFl > 0 Then
                            If nDenpyoFl = 1 Then
                                g_NykSiwake(nCnt).DENPYO_FL = "*"
                            Else
                                g_NykSiwake(nCnt).DENPYO_FL = " "
                            End If
                        End If

                        nDenpyoFl = 0

                    End If

                    ' A KNG_FUGO of -1 marks the row for a reversed entry; any other value leaves
                    ' it normal.
                    Select Case CInt(drRow("KNG_FUGO"))

                        Case -1

                            bGyakuSiwake = True

                        Case Else

                            bGyakuSiwake = False

                    End Select

                    ' Advances to the slot reserved by the ReDim; nDenpyoFl counts how many
                    ' entries the current group has.
                    nCnt = nCnt + 1

                    nDenpyoFl = nDenpyoFl + 1

                    With g_NykSiwake(nCnt)

                        If bChuKei Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = " "
                        End If

                        .DATA_NO = typKey.DATA_NO
                        .DENPYO_YMD = typKey.DEN_YMD
                        .DENPYO_NO = typKey.DEN_NO

                        .KARI_KMK = CStr(drRow("KARI_KMK")).Trim()

                        ' The sub-account code is used only when the mapping's flag is 1;
                        ' otherwise it is blank.
                        If CInt(drRow("C83_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(drRow("M24_BUGYO_HJO")).Trim()
                        Else
                            .KARI_HJO = ""
                        End If

                        ' A flag of 1 takes the group's department; any other value takes the
                        ' fixed department from the mapping.
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(drRow("C83_KARI_BMN_FL")) = 1 Then
                                .KARI_BMN = typKey.BUKA_BUGYO_BMN
                            Else
                                .KARI_BMN = CStr(drRow("C83_KARI_BMN")).Trim()
                            End If
                        Else
                            .KARI_BMN = ""
                        End If

                        ' Debit and credit both carry the same summed amount.
                        .KARI_GAK = CDec(drRow("KIN"))

                        ' Only these voucher-type codes put the summed tax on the debit side, with
                        ' calculation type "2"; any other code leaves the debit tax at 0 with type
                        ' "1".
                        Select Case CStr(drRow("DENKU_CD")).Trim()

                            Case "611", "617", "618", "681", "687", "61Y", "61Z"

                                .KARI_ZEI = CDec(drRow("ZEI"))
                                .KARI_ZEIKEISAN = "2"

                            Case Else

                                .KARI_ZEI = 0
                                .KARI_ZEIKEISAN = "1"

                        End Select

                        .KARI_ZEIKBN = "    "
                        .KARI_ZEISYUBETSU = ""
                        .KARI_ZEIRIT = ""

                        ' The debit partner comes from the customer code in the group key or from
                        ' the row's M42 code, depending on the mapping; any other setting leaves
                        ' it blank.
                        Select Case CType(drRow("C83_KARI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)

                            Case FKDef.genmBubyoIToriskKbn.Toksk

                                .KARI_TORISK = typKey.TOKSK_BUGYO_TORISK

                            Case FKDef.genmBubyoIToriskKbn.Sirsk

                                .KARI_TORISK = CStr(drRow("M42_BUGYO_TORISK")).Trim()

                            Case Else

                                .KARI_TORISK = ""

                        End Select

                        .KASI_KMK = CStr(drRow("KASI_KMK")).Trim()

                        If CInt(drRow("C83_KASI_HJO_FL")) = 1 Then
                            .KASI_HJO = CStr(drRow("M24_BUGYO_HJO")).Trim()
                        Else
                            .KASI_HJO = ""
                        End If

                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(drRow("C83_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = typKey.BUKA_BUGYO_BMN
                            Else
                                .KASI_BMN = CStr(drRow("C83_KASI_BMN")).Trim()
                            End If
                        Else
                            .KASI_BMN = ""
                        End If

                        ' The credit tax is always 0 with calculation type "1", whatever the
                        ' voucher type.
                        .KASI_GAK = CDec(drRow("KIN"))

                        .KASI_ZEI = 0
                        .KASI_ZEIKEISAN = "1"

                        .KASI_ZEIKBN = "    "
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""

                        ' On the credit side only the customer setting fills the partner; every
                        ' other value leaves it blank.
                        Select Case CType(drRow("C83_KASI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
                            Case FKDef.genmBubyoIToriskKbn.Toksk
                                .KASI_TORISK = typKey.TOKSK_BUGYO_TORISK
                            Case Else
                                .KASI_TORISK = ""
                        End Select

                        .TEKIYOU = CStr(drRow("C83_TEKIYOU")).Trim()

                        ' When the mapping has no description, one is built from the last four
                        ' characters of the period bounds plus the customer codes. The Den basis
                        ' shows both the From and To values; otherwise only From is shown.
                        If .TEKIYOU = "" Then

                            If g_nSyutuKjn = genmSyutuKjn.Den Then
                                .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & Trim(typKey.TORISK_CD) & " " & Trim(typKey.TOKSK_BUGYO_TORISK)
                            Else
                                .TEKIYOU = Right(VoucherDateFrom, 4) & " " & Trim(typKey.TORISK_CD) & " " & Trim(typKey.TOKSK_BUGYO_TORISK)
                            End If

                        End If

                        .FUSEN_COLOR = CInt(drRow("C83_FUSEN_COLOR"))
                        .FUSEN_MOJI = CStr(drRow("C83_FUSEN_MOJI")).Trim()

                        .GyakuSiwakeFlg = bGyakuSiwake

                    End With

                    ' Runs only after every field of the entry is filled, so GyakuSiwake gets the
                    ' complete entry.
                    If g_NykSiwake(nCnt).GyakuSiwakeFlg = True Then

                        GyakuSiwake(g_NykSiwake(nCnt))

                    End If

                    ' Only the first row after a group break is flagged "*".
                    bChuKei = False

                    'Progress バーに書き込み
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                             m_Step_ReadWk.PbrVal + CInt((nDataCnt + 1) * 100 / rsWF22.Tables(0).Rows.Count), _
                                             m_Step_ReadWk.PbrMax)

                    ' Lets the form handle pending input such as a cancel click. Progress in the
                    ' loop adds (row+1)*100/rows to PbrVal, e.g. 50 after row 2 of 4.
                    System.Windows.Forms.Application.DoEvents()

                    If PI_frmSyori.CancelClicked Then
                        ReadWkData_Nyk_3_ToriskGrp = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next nDataCnt

                ' Settles the flag of the last group's final entry, the same way as at a group
                ' break.
                If nDenpyoFl > 0 Then
                    If nDenpyoFl = 1 Then
                        g_NykSiwake(nCnt).DENPYO_FL = "*"
                    Else
                        g_NykSiwake(nCnt).DENPYO_FL = " "
                    End If
                End If


            End With

            ' Reached only when every row has been processed without cancellation.
            ReadWkData_Nyk_3_ToriskGrp = 0
            Exit Try

        Catch ex As Exception

            ' Frame 0 of a new trace is this method, so the message names its declaring type and
            ' its method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            Try

                ' Errors while disposing are swallowed so the progress update below still runs.
                If Not (rsWF22 Is Nothing) Then
                    rsWF22.Dispose()
                    rsWF22 = Nothing
                End If

            Catch exp As Exception

            End Try

            'Progress バーに書き込み
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            ' Advances the step by its full 100 in every outcome, including success, error, cancel
            ' and the Inv return.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function

#End Region

End Module
