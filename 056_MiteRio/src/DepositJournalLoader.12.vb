' Reads the deposit journal work table, totalled per date and department group, and appends one
' journal entry per totalled row to the module-level g_NykSiwake array. The SQL joins
' WF23_SIWAKE_NYK to the company's C83_BUGYO settings and sums amounts per key. It drops keys
' whose sums are all zero and sorts so that each date/department group is contiguous. The loop
' detects group boundaries to set DENPYO_FL, fills debit and credit fields from the row and its
' settings, and reverses rows whose sign is -1 through GyakuSiwake. Progress goes to the caller's
' form after each row, and the Finally block advances m_Step_ReadWk.PbrVal by 100 however the
' function exits.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Layouts

Partial Module DepositJournalLoader

#Region "定数・構造体・外部参照関連"

    'データセット定数

    'ステップ定義

#End Region

#Region "入金データワークの読み込み"

    '********************************************************************************
    '*  処理概要  :   奉行仕訳ワーク（入金）を読み込む(日付＋部課部内グループ)
    '*
    '*  処理説明  :   
    '*
    '*  備考      :   
    '********************************************************************************
    Private Function ReadWkData_Nyk_2_DayGrp( _
                ByRef PI_frmSyori As FRM_COM09_001, _
                ByVal PI_IsAkaTenki As Boolean, _
                ByRef PO_ErrMsg As String) As Integer

        ' Starts as -255 so an exception or an adapter failure reports failure. Only a completed
        ' loop sets 0, a cancel sets -100, and an Inv error from the adapter sets 15.
        Dim w_Ret As Integer = -255
        Dim w_Err As Com01Def.Com01Err

        Dim w_strSQL As String
        Dim w_Ds As DataSet = Nothing
        Dim w_RecCnt As Integer
        Dim w_Ix As Integer
        ' Holds the key of the group being filled plus the header values (date, slip number,
        ' department) copied into each of its rows.
        Dim w_Grp As typGrpKey
        ' Counts rows appended to the current group; used to settle DENPYO_FL on that group's last
        ' row.
        Dim w_AddCnt As Integer
        ' True only while the first row of a new group is being filled.
        Dim w_IsGrpChange As Boolean
        Dim w_IsGyakuSiwake As Boolean
        Dim w_Row As DataRow

        Try
            PO_ErrMsg = ""

            '------------------------------
            '部門集計データ作成用SQL文
            '------------------------------
            w_strSQL = ""
            w_strSQL = w_strSQL & "SELECT "
            w_strSQL = w_strSQL & " WK.* "
            w_strSQL = w_strSQL & "FROM "
            w_strSQL = w_strSQL & " ("
            w_strSQL = w_strSQL & "SELECT "
            w_strSQL = w_strSQL & " SW.DEN_YMD, "
            ' In department mode the department column is selected and grouped. Otherwise a
            ' four-space constant under the same alias keeps the column present, so the loop can
            ' read M28_BUGYO_BMN in both modes.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                w_strSQL = w_strSQL & " SW.M28_BUGYO_BMN, "
            Else
                w_strSQL = w_strSQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            w_strSQL = w_strSQL & " SW.DENKU_CD, "
            w_strSQL = w_strSQL & " SW.DENKU_RM, "
            w_strSQL = w_strSQL & " SW.KNG_FUGO, "
            w_strSQL = w_strSQL & " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are not grouped, so MAX picks one value per group.
            w_strSQL = w_strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            w_strSQL = w_strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            w_strSQL = w_strSQL & " SW.KARI_KMK, "
            w_strSQL = w_strSQL & " SW.KASI_KMK, "
            w_strSQL = w_strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            w_strSQL = w_strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            w_strSQL = w_strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            w_strSQL = w_strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            w_strSQL = w_strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            w_strSQL = w_strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            w_strSQL = w_strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            w_strSQL = w_strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            w_strSQL = w_strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            w_strSQL = w_strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            w_strSQL = w_strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' For red (reversing) posting the sums are negated, and the WHERE clause below
            ' switches to DATA_KBN <> 0 rows instead of DATA_KBN = 0 rows.
            If PI_IsAkaTenki Then
                w_strSQL = w_strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                w_strSQL = w_strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                w_strSQL = w_strSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                w_strSQL = w_strSQL & " SUM(SW.KIN) AS KIN, "
                w_strSQL = w_strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                w_strSQL = w_strSQL & " SUM(SW.ZEI) AS ZEI "
            End If
            w_strSQL = w_strSQL & "FROM "
            w_strSQL = w_strSQL & " WF23_SIWAKE_NYK AS SW "
            w_strSQL = w_strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            w_strSQL = w_strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' literal.
            w_strSQL = w_strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            ' Only settings with TENKI_KBN 2 are joined. Because the join is inner, a DENKU_CD
            ' without such a settings row produces no entry.
            w_strSQL = w_strSQL & "   BSM.TENKI_KBN = " & CStr(2) & ") "
            w_strSQL = w_strSQL & "WHERE "
            If PI_IsAkaTenki = True Then
                w_strSQL = w_strSQL & " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                w_strSQL = w_strSQL & " SW.DATA_KBN = " & CStr(0) & " "
            End If
            w_strSQL = w_strSQL & "GROUP BY "
            w_strSQL = w_strSQL & " SW.DEN_YMD, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                w_strSQL = w_strSQL & " SW.M28_BUGYO_BMN, "
            End If
            w_strSQL = w_strSQL & " SW.DENKU_CD, "
            w_strSQL = w_strSQL & " SW.DENKU_RM, "
            w_strSQL = w_strSQL & " SW.KNG_FUGO, "
            w_strSQL = w_strSQL & " SW.M24_BUGYO_HJO, "
            w_strSQL = w_strSQL & " SW.KARI_KMK, "
            w_strSQL = w_strSQL & " SW.KASI_KMK, "
            w_strSQL = w_strSQL & " BSM.KARI_BMN_FL, "
            w_strSQL = w_strSQL & " BSM.KARI_BMN, "
            w_strSQL = w_strSQL & " BSM.KARI_HJO_FL, "
            w_strSQL = w_strSQL & " BSM.KARI_TORISK_KBN, "
            w_strSQL = w_strSQL & " BSM.KASI_BMN_FL, "
            w_strSQL = w_strSQL & " BSM.KASI_BMN, "
            w_strSQL = w_strSQL & " BSM.KASI_HJO_FL, "
            w_strSQL = w_strSQL & " BSM.KASI_TORISK_KBN, "
            w_strSQL = w_strSQL & " BSM.TEKIYOU, "
            w_strSQL = w_strSQL & " BSM.FUSEN_COLOR, "
            w_strSQL = w_strSQL & " BSM.FUSEN_MOJI "
            w_strSQL = w_strSQL & ") AS WK "
            w_strSQL = w_strSQL & "WHERE "
            ' Keys whose three sums all net to zero are dropped; for example +1000 and -1000 on
            ' the same key give no entry.
            w_strSQL = w_strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            w_strSQL = w_strSQL & "ORDER BY "
            ' Sorting by date and then department keeps each group contiguous, which the boundary
            ' check in the loop relies on. Without department mode the column holds spaces that
            ' trim to "", so each date forms one group.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                w_strSQL = w_strSQL & " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                w_strSQL = w_strSQL & " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            '検索実行
            w_Ds = New DataSet
            ' ExecuteAdapter fills w_Ds; a nonzero result means the read failed.
            w_Err = FK01.gcnnMain.ExecuteAdapter(w_strSQL, w_Ds, "")
            If w_Err <> 0 Then
                ' Inv returns 15 with no message, while other errors keep -255 and set a message.
                ' The GoTo leaves through Finally, so cleanup and the progress step still run.
                If w_Err = Com01Def.Com01Err.Inv Then
                    w_Ret = 15
                    GoTo PROC_EXIT
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    GoTo PROC_EXIT
                End If
            End If

            ' w_RecCnt becomes the last used index, and the array grows by the row count so
            ' earlier entries are kept. Example: Length 5 gives w_RecCnt 4; 3 rows raise the upper
            ' bound to 7, and indexes 5 to 7 are filled.
            w_RecCnt = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(w_RecCnt + w_Ds.Tables(0).Rows.Count)

            With w_Grp
                ' Placeholder key values chosen to differ from real column values, so the first
                ' row opens a group.
                .DEN_YMD = "*---Dummy---*"
                .BUKA_BUGYO_BMN = "*---Dummy---*"
            End With
            w_AddCnt = 0
            w_IsGrpChange = False
            For w_Ix = 0 To w_Ds.Tables(0).Rows.Count - 1

                w_Row = w_Ds.Tables(0).Rows(w_Ix)

                With w_Row

                    ' Both date and department are compared trimmed, matching how they were stored
                    ' into w_Grp.
                    If CStr(.Item("DEN_YMD")).Trim <> w_Grp.DEN_YMD OrElse
                       CStr(.Item("M28_BUGYO_BMN")).Trim <> w_Grp.BUKA_BUGYO_BMN Then
                        w_IsGrpChange = True
                        '********************************
                        'レコード金額計の編集(空行の編集)
                        '********************************
                        w_Grp.DATA_NO = 0
                        ' Every row of a group shares DATA_NO 0 and this slip number.
                        w_Grp.DEN_NO = C_DEN_NO_TOTAL
                        w_Grp.DEN_YMD = CStr(.Item("DEN_YMD")).Trim
                        w_Grp.TORISK_CD = ""
                        w_Grp.TORISK_RM = ""
                        w_Grp.TOKSK_BUGYO_TORISK = ""
                        w_Grp.SIRSK_BUGYO_TORISK = ""
                        w_Grp.BUKA_BUGYO_BMN = CStr(.Item("M28_BUGYO_BMN")).Trim
                        ' Settles the previous group's last row before switching. A one-row group
                        ' keeps "*" because that row is also its first; a longer group's last row
                        ' gets a space. The result is that "*" marks only each group's first row.
                        If w_AddCnt > 0 Then
                            If w_AddCnt = 1 Then
                                g_NykSiwake(w_RecCnt).DENPYO_FL = "*"
                            Else
                                g_NykSiwake(w_RecCnt).DENPYO_FL = Space(1)
                            End If
                        End If
                        w_AddCnt = 0

                    End If

                    ' A sign of -1 marks the row for reversal once all its fields are filled.
                    If CInt(.Item("KNG_FUGO")) = -1 Then
                        w_IsGyakuSiwake = True
                    Else
                        w_IsGyakuSiwake = False
                    End If

                    '************************
                    'レコード数設定
                    '************************
                    w_RecCnt = w_RecCnt + 1
                    w_AddCnt = w_AddCnt + 1

                    With g_NykSiwake(w_RecCnt)

                        '**************************
                        'レコードデータ設定（共通）
                        '**************************
                        If w_IsGrpChange Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = Space(1)
                        End If
                        .DATA_NO = w_Grp.DATA_NO
                        .DENPYO_YMD = w_Grp.DEN_YMD
                        .DENPYO_NO = w_Grp.DEN_NO

                        '科目(借方)
                        .KARI_KMK = CStr(w_Row.Item("KARI_KMK")).Trim
                        '補助科目(借方)
                        If CInt(w_Row.Item("C83_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(w_Row.Item("M24_BUGYO_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                        '奉行部課部内(借方)
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            ' Flag 1 takes the group's department; any other value uses the fixed
                            ' department from the settings.
                            If CInt(w_Row.Item("C83_KARI_BMN_FL")) = 1 Then
                                .KARI_BMN = w_Grp.BUKA_BUGYO_BMN
                            Else
                                .KARI_BMN = CStr(w_Row.Item("C83_KARI_BMN")).Trim
                            End If
                        Else
                            .KARI_BMN = ""
                        End If
                        '金額(借方)
                        .KARI_GAK = CDec(w_Row.Item("KIN"))
                        'TC + 借方税コード
                        Select Case CStr(w_Row.Item("DENKU_CD")).Trim
                            Case "611", "617", "618", "681", "687", "61Y", "61Z"
                                '税(借方)
                                .KARI_ZEI = CDec(w_Row.Item("ZEI"))
                                '税計算
                                .KARI_ZEIKEISAN = "2"
                            Case Else
                                '税(借方)
                                .KARI_ZEI = 0
                                '税計算
                                .KARI_ZEIKEISAN = "1"
                        End Select
                        '税区分(借方)
                        .KARI_ZEIKBN = Space(4)
                        '課税売上区分(借方)
                        .KARI_ZEISYUBETSU = ""
                        '消費税率区分(借方)
                        .KARI_ZEIRIT = ""
                        '取引先(借方)
                        .KARI_TORISK = ""

                        '科目(貸方)
                        .KASI_KMK = CStr(w_Row.Item("KASI_KMK")).Trim
                        '補助科目(貸方)
                        If CInt(w_Row.Item("C83_KASI_HJO_FL")) = 1 Then
                            .KASI_HJO = CStr(w_Row.Item("M24_BUGYO_HJO")).Trim
                        Else
                            .KASI_HJO = ""
                        End If
                        '奉行部課部内(貸方)
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(w_Row.Item("C83_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = w_Grp.BUKA_BUGYO_BMN
                            Else
                                .KASI_BMN = CStr(w_Row.Item("C83_KASI_BMN")).Trim
                            End If
                        Else
                            .KASI_BMN = ""
                        End If
                        '金額(貸方)
                        .KASI_GAK = CDec(w_Row.Item("KIN"))
                        '税(貸方)
                        .KASI_ZEI = 0
                        '税計算
                        .KASI_ZEIKEISAN = "1"
                        '税区分(貸方)
                        .KASI_ZEIKBN = Space(4)
                        '課税売上区分(貸方)
                        .KASI_ZEISYUBETSU = ""
                        '消費税率区分(貸方)
                        .KASI_ZEIRIT = ""
                        '取引先(貸方)
                        .KASI_TORISK = ""

                        '摘要
                        .TEKIYOU = CStr(w_Row.Item("C83_TEKIYOU")).Trim
                        ' An empty settings description falls back to the slash-formatted date, a
                        ' space, and DENKU_RM.
                        If .TEKIYOU = "" Then
                            .TEKIYOU = Com06.ToYMDFormat(w_Grp.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & Space(1) &
                                       CStr(w_Row.Item("DENKU_RM")).Trim
                        End If
                        '付箋色・付箋文字
                        .FUSEN_COLOR = CInt(w_Row.Item("C83_FUSEN_COLOR"))
                        .FUSEN_MOJI = CStr(w_Row.Item("C83_FUSEN_MOJI")).Trim

                        ' GyakuSiwake is called only after every field is set, so it works on the
                        ' completed entry.
                        .GyakuSiwakeFlg = w_IsGyakuSiwake
                        If g_NykSiwake(w_RecCnt).GyakuSiwakeFlg = True Then
                            GyakuSiwake(g_NykSiwake(w_RecCnt))
                        End If

                        ' Cleared so later rows of the same group get a space in DENPYO_FL.
                        w_IsGrpChange = False

                    End With

                End With

                'プログレスバー表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt((w_Ix + 1) * 100 / w_Ds.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' Lets the form process the cancel button between rows.
                Application.DoEvents()

                ' A cancel returns -100. Rows already appended stay in g_NykSiwake.
                If PI_frmSyori.CancelClicked Then
                    w_Ret = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next

            'レコード金額計の編集
            If w_AddCnt > 0 Then
                If w_AddCnt = 1 Then
                    g_NykSiwake(w_RecCnt).DENPYO_FL = "*"
                Else
                    g_NykSiwake(w_RecCnt).DENPYO_FL = Space(1)
                End If
            End If

            w_Ret = 0

        Catch ex As Exception
            ' Frame 0 of a new trace is this method, so the message names its type and method.
            Dim w_Frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        w_Frame.GetMethod.ReflectedType.ToString() & vbCrLf &
                        w_Frame.GetMethod.Name
        Finally
            Try
                If w_Ds IsNot Nothing Then
                    w_Ds.Dispose()
                    w_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Runs on every exit path, including errors and cancel, so the next step's progress
            ' starts after this step's 100.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

PROC_EXIT:
        ' Every path, the GoTo jumps included, returns w_Ret from here.
        Return w_Ret

    End Function

#End Region

End Module
