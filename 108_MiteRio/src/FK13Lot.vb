''' <summary>
''' Reads per-lot stock and open-order quantities for one warehouse and item from the database, and
''' shows the lot list dialog so a lot can be picked. The three query functions each build a SQL
''' string, fill a DataSet through FK01.gcnnMain.ExecuteAdapter, and turn each row into a structure
''' added to a caller-supplied list. They share one return convention: 0 on success, 15 when
''' ExecuteAdapter reports Inv, and -255 with PO_ErrMsg set on any other failure. ShowSansyo passes
''' data to the dialog only through the module-level m_SansyoInfo: it resets and fills that field,
''' shows FRM_FK13_LOT modally, then reads IsSelected and SelLot back from the same field once the
''' dialog closes.
''' </summary>
Module FK13Lot
    ' <CLASS>
    '   クラス    : FK13Lot
    '   機能      : ロット別在庫一覧参照画面への入出力項目のクラス定義
    ' </CLASS>

    Private Const C_MODULE_NAME As String = "FK13Lot"
    ''' <summary>
    ''' Window titles picked by ShowSansyo from PI_GamenTitle; the two dated variants are completed
    ''' with a day count and the tail constant below.
    ''' </summary>
    Private Const C_GAMEN_NAME_NORMAL As String = "ロット別在庫一覧" ' ロット別在庫一覧参照画面のタイトル
    Private Const C_GAMEN_NAME_URIHEN As String = "ロット別在庫一覧(売上返却用 伝票日付から" ' ロット別在庫一覧参照画面のタイトル
    Private Const C_GAMEN_NAME_KAKO As String = "ロット別在庫一覧(過去参照用 伝票日付から" ' ロット別在庫一覧参照画面のタイトル
    ''' <summary>
    ''' Tail appended after FK01.gunyNISSU_LOT_DISP; with a count of 30, mode 1 yields
    ''' C_GAMEN_NAME_URIHEN &amp; "30" &amp; C_GAMEN_NAME_USHIRO.
    ''' </summary>
    Private Const C_GAMEN_NAME_USHIRO As String = "日以内のﾛｯﾄ在庫を表示しています。)" ' ロット別在庫一覧参照画面のタイトル
    ''' <summary>
    ''' One shared instance for the whole module; ShowSansyo re-initializes it on each call, so only
    ''' one dialog's input and selection can be held at a time.
    ''' </summary>
    Public m_SansyoInfo As gtypFK13LotInfo

    '---------------------------------------------------------------------------
    ' 機能      : 現在庫一覧から、該当品番のロット在庫を取得する
    ' 返り値    : 0=正常終了、0以外=エラー
    '---------------------------------------------------------------------------
    Public Function GetAllLotZaiko(ByVal PI_SoukoCd As String, _
                                   ByVal PI_HinCd As String, _
                                   ByRef PO_LotLst As List(Of gtypFK13LotMeisai), _
                                   ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "GetAllLotZaiko"

        ' Stays -255 on an exception or a non-Inv database error; in those cases PO_ErrMsg carries
        ' the reason.
        GetAllLotZaiko = -255
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim TypLotMei As New gtypFK13LotMeisai

        Try
            PO_ErrMsg = ""
            ' PO_LotLst must already be a list; earlier contents are discarded, so the result
            ' holds only this query's lots.
            PO_LotLst.Clear()

            ''Get the list of active lots.
            strSQL.Length = 0
            ' Sums ledger quantities per lot for the warehouse and item, with lot attributes from
            ' R33 and the rounding flag from M52. The R31_SIR self-join adds only rows with
            ' DEN_BNR_CD '1' that share warehouse, item, DATA_NO and MEI_SEQ, and ISNULL turns a
            ' missing match into 0 for SIR_SUR and SIR_JUR.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine(" R33.LOT_NO, ")
            strSQL.AppendLine(" R33.LOT_RENBAN, ")
            strSQL.AppendLine(" R33.SELL_BY_YMD, ")
            strSQL.AppendLine(" R33.KIKAKU, ")
            strSQL.AppendLine(" R33.BIKOU, ")
            strSQL.AppendLine(" R33.BIKOU2, ")
            strSQL.AppendLine(" R33.LOT_IN_YMD, ")
            strSQL.AppendLine(" R33.SUR_TANI_NM, ")
            strSQL.AppendLine(" R33.JUR_TANI_NM, ")
            strSQL.AppendLine(" R33.LOT_GENTANKA_SUR, ")
            strSQL.AppendLine(" R33.LOT_GENTANKA_JUR, ")
            strSQL.AppendLine(" M52.KNG_HSU_FL, ")
            strSQL.AppendLine(" SUM(R31.SUR) AS SUR, ")
            strSQL.AppendLine(" SUM(R31.JUR) AS JUR, ")
            strSQL.AppendLine(" SUM(ISNULL(R31_SIR.SUR,0)) AS SIR_SUR, ")
            strSQL.AppendLine(" SUM(ISNULL(R31_SIR.JUR,0)) AS SIR_JUR ")
            strSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
            ' LEFT JOIN keeps ledger rows with no lot master row, but their lot columns come back
            ' as DBNull.
            strSQL.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
            strSQL.AppendLine(" R33.LOT_RENBAN = R31.LOT_RENBAN AND  ")
            strSQL.AppendLine(" R33.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
            strSQL.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31_SIR ON ")
            strSQL.AppendLine(" R31_SIR.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND  ")
            strSQL.AppendLine(" R31_SIR.SOUKO_CD = R31.SOUKO_CD AND ")
            strSQL.AppendLine(" R31_SIR.HIN_CD = R31.HIN_CD AND ")
            strSQL.AppendLine(" R31_SIR.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine(" R31_SIR.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine(" R31_SIR.DEN_BNR_CD = '1' ")
            strSQL.AppendLine("WHERE ")
            ' Warehouse and item codes are trimmed and single quotes doubled before being embedded
            ' in the literal, e.g. A'B becomes 'A''B'.
            strSQL.AppendLine(" R31.SOUKO_CD = '" & Replace(PI_SoukoCd.Trim, "'", "''") & "' AND ")
            strSQL.AppendLine(" R31.HIN_CD = '" & Replace(PI_HinCd.Trim, "'", "''") & "' AND ")
            strSQL.AppendLine(" R31.DENKU_CD <> '112' AND ") ' 棚卸調整減は除く
            strSQL.AppendLine(" R31.DENKU_CD <> '122' AND ") ' 入庫調整減は除く
            strSQL.AppendLine(" R31.DENKU_CD <> '132' AND ") ' 移動調整減は除く
            strSQL.AppendLine(" R31.DENKU_CD <> '512' AND ") ' 棚卸調整減[返品]は除く
            strSQL.AppendLine(" R31.DENKU_CD <> '522' AND ") ' 入庫調整減[返品]は除く
            strSQL.AppendLine(" R31.DENKU_CD <> '532' AND ") ' 移動調整減[返品]は除く
            strSQL.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The slip keys are in the GROUP BY so the ORDER BY may use them while the quantities
            ' are aggregated.
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine(" R33.LOT_NO,R33.LOT_RENBAN,R33.SELL_BY_YMD,R33.LOT_IN_YMD,R33.KIKAKU,R33.BIKOU,R33.BIKOU2, ")
            strSQL.AppendLine(" R33.SUR_TANI_NM,R33.JUR_TANI_NM,R33.LOT_GENTANKA_SUR,R33.LOT_GENTANKA_JUR, ")
            strSQL.AppendLine(" R31.LOT_RENBAN, M52.KNG_HSU_FL, R33.DEN_BNR_CD, R33.DATA_NO, R33.MEI_SEQ,M52.KNG_HSU_FL  ")
            strSQL.AppendLine("ORDER BY  ")
            ' Rows come back ascending by LOT_IN_YMD, then by slip keys and lot serial, and the
            ' output list keeps that order.
            strSQL.AppendLine(" LOT_IN_YMD, R33.DEN_BNR_CD, R33.DATA_NO, R33.MEI_SEQ, R31.LOT_RENBAN  ")

            ds = New DataSet
            ' ExecuteAdapter fills ds; only Ok goes on to read rows.
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If cErr <> Com01Def.Com01Err.Ok Then
                ' Inv returns 15 with PO_ErrMsg left empty; any other error sets a message and
                ' returns -255.
                If cErr = Com01Def.Com01Err.Inv Then
                    GetAllLotZaiko = 15
                    Exit Function
                End If
                PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
                Exit Function
            End If

            ' TypLotMei is a structure, so Add stores a copy; reusing the one variable for each
            ' row does not change entries already in the list.
            For iCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(iCnt)
                    ' CStr on a DBNull column throws, which goes to the Catch and leaves -255 with
                    ' the exception message.
                    TypLotMei.LOT_NO = CStr(.Item("LOT_NO")).Trim
                    TypLotMei.LOT_RENBAN = CInt(.Item("LOT_RENBAN"))
                    TypLotMei.SELL_BY_YMD = CStr(.Item("SELL_BY_YMD")).Trim
                    TypLotMei.KIKAKU = CStr(.Item("KIKAKU")).Trim
                    TypLotMei.BIKOU = CStr(.Item("BIKOU")).Trim
                    TypLotMei.BIKOU2 = CStr(.Item("BIKOU2")).Trim
                    TypLotMei.TANI_NM = CStr(.Item("SUR_TANI_NM")).Trim
                    TypLotMei.Jur_TANI_NM = CStr(.Item("JUR_TANI_NM")).Trim
                    TypLotMei.LOT_IN_YMD = CStr(.Item("LOT_IN_YMD")).Trim
                    TypLotMei.LOT_GENTANKA = CDec(.Item("LOT_GENTANKA_SUR"))
                    ' A zero per-weight cost stays 0 and never reads KNG_HSU_FL. Otherwise it is
                    ' rounded to FK01.gKetaTANKA_SYOSU_CALC places, with the item's KNG_HSU_FL
                    ' used as the Com07_RoundKbn.
                    If CDec(.Item("LOT_GENTANKA_JUR")) = 0 Then
                        TypLotMei.LOT_GENTANKA_JYU = 0
                    Else
                        TypLotMei.LOT_GENTANKA_JYU = _
                            Com07.COM07_RoundDecimal(CDec(.Item("LOT_GENTANKA_JUR")) _
                                , FK01.gKetaTANKA_SYOSU_CALC _
                                , CType(CInt(.Item("KNG_HSU_FL")), Com07.Com07_RoundKbn), True)
                    End If
                    ' Both the Yuko and Jitu pairs take the same ledger sums here;
                    ' GetAllLotZaiko_JYU fills only the Yuko pair.
                    TypLotMei.YukoSur = CDec(.Item("SUR"))
                    TypLotMei.YukoJur = CDec(.Item("JUR"))
                    TypLotMei.JituSur = CDec(.Item("SUR"))
                    TypLotMei.JituJur = CDec(.Item("JUR"))
                    TypLotMei.SirSur = CDec(.Item("SIR_SUR"))
                    TypLotMei.SirJur = CDec(.Item("SIR_JUR"))

                    PO_LotLst.Add(TypLotMei)
                End With
            Next

            GetAllLotZaiko = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' name and the method name.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                    sf.GetMethod.Name

        Finally
            Try
                ' Runs on every exit path, including Exit Function; errors raised while disposing
                ' are swallowed so they cannot replace the return value.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '---------------------------------------------------------------------------
    ' 機能      : ロット別在庫一覧画面を表示する
    ' 返り値    : 0=正常終了、0以外=エラー
    '---------------------------------------------------------------------------
    Public Function ShowSansyo(ByRef PI_OwnerForm As System.Windows.Forms.Form, _
                      ByVal PI_LotZaikoArg As gtypFK13LotZaikoArg, _
                      ByRef PO_SelLot As gtypFK13SelLot, Optional ByVal PI_GamenTitle As Integer = 0) As Integer

        Const THIS_PROC_NAME As String = "ShowSansyo"

        ' Remains -255 on an exception, in which case the message box in Finally is shown, or when
        ' the new form reports Abort.
        ShowSansyo = -255

        Dim ErrMsg As String = ""
        Dim FRM_FK13 As FRM_FK13_LOT = Nothing

        Try
            ' Cleared first so the caller gets an empty selection on failure or cancel.
            PO_SelLot.Initialize()

            'Setup the reference information
            With m_SansyoInfo
                ' Initialize gives LotLst a fresh list, so lots from an earlier call are dropped
                ' before the argument's lots are copied in.
                .Initialize()

                .HIN_CD = PI_LotZaikoArg.HIN_CD
                .HIN_NM1 = PI_LotZaikoArg.HIN_NM1
                .HIN_NM2 = PI_LotZaikoArg.HIN_NM2
                .SOUKO_CD = PI_LotZaikoArg.SOUKO_CD
                .SOUKO_RM = PI_LotZaikoArg.SOUKO_RM

                ' Copies element by element into the module's own list; the argument's LotLst must
                ' not be Nothing, or Count throws and the call returns -255 with a message.
                For i As Integer = 0 To PI_LotZaikoArg.LotLst.Count - 1
                    .LotLst.Add(PI_LotZaikoArg.LotLst.Item(i))
                Next
                .Total = PI_LotZaikoArg.Total
                .CanSelect = PI_LotZaikoArg.CanSelect
                .InitSel_LOT_RENBAN = PI_LotZaikoArg.InitSel_LOT_RENBAN
            End With
            FRM_FK13 = New FRM_FK13_LOT
            ' If the freshly created form already reports Abort, the function returns -255 without
            ' showing it; Finally still disposes it.
            If FRM_FK13.DialogResult = System.Windows.Forms.DialogResult.Abort Then Exit Function

            ' Values match genmGamenTitle: 0 gives the plain title, 1 the UriHen title, and any
            ' other value (2, or even -1) the Kako title.
            Select Case PI_GamenTitle
                Case 0
                    FRM_FK13.Text = C_GAMEN_NAME_NORMAL
                Case 1
                    FRM_FK13.Text = C_GAMEN_NAME_URIHEN + CStr(FK01.gunyNISSU_LOT_DISP) + C_GAMEN_NAME_USHIRO
                Case Else
                    FRM_FK13.Text = C_GAMEN_NAME_KAKO + CStr(FK01.gunyNISSU_LOT_DISP) + C_GAMEN_NAME_USHIRO
            End Select

            ' Blocks until the dialog closes. Setting the variable to Nothing after Dispose stops
            ' Finally from disposing it a second time.
            FRM_FK13.ShowDialog(PI_OwnerForm)
            FRM_FK13.Dispose()
            FRM_FK13 = Nothing

            ' Nothing in this module sets IsSelected to True, so the selection must be recorded
            ' during ShowDialog; 0 means PO_SelLot holds it, and 100 means the dialog closed
            ' without one.
            If m_SansyoInfo.IsSelected Then
                PO_SelLot = m_SansyoInfo.SelLot
                ShowSansyo = 0
            Else
                ShowSansyo = 100
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                    sf.GetMethod.Name

        Finally
            Try
                If FRM_FK13 IsNot Nothing Then
                    FRM_FK13.Dispose()
                    FRM_FK13 = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Shown only when the Catch filled ErrMsg, with the module name as caption.
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ' データ済みロット在庫一覧参照機能　20160309 RQ630番号追加
    Public Function GetAllLotZaiko_JYU(ByVal PI_SoukoCd As String, _
                                   ByVal PI_HinCd As String, _
                                   ByRef PO_LotLst_Jyu As List(Of gtypFK13LotMeisai), _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_JDataNo_relay As String = "") As Integer

        Const THIS_PROC_NAME As String = "GetAllLotZaiko_JYU"

        ' Same return convention as GetAllLotZaiko.
        GetAllLotZaiko_JYU = -255
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim TypLotMei As New gtypFK13LotMeisai

        Try
            ' Unlike GetAllLotZaiko, PO_LotLst_Jyu is not cleared, so rows are appended to
            ' whatever the caller passed in.
            PO_ErrMsg = ""

            ''Get the list of active lots.(related to Jyu-data)
            strSQL.Length = 0
            ' Sums unshipped order quantity per lot. D08 is pre-grouped to one shipped total per
            ' order line, so the join cannot repeat D07 rows. The CASE on SYUKKA_FL then gives,
            ' for SUR 10 with 4 shipped: flag 1 gives 0, flag 2 gives 6, and any other flag gives
            ' 10.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" JB.LOT_RENBAN, ")
            ' IsNull turns a null group sum into 0, so CDec below receives a number.
            strSQL.AppendLine(" IsNull(SUM(JB.SUR_MISYUKKA), 0) AS SUR, ")
            strSQL.AppendLine(" IsNull(SUM(JB.JUR_MISYUKKA), 0) AS JUR ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("(SELECT ")
            strSQL.AppendLine(" D07.LOT_RENBAN, ")
            strSQL.AppendLine(" (CASE D07.SYUKKA_FL ")
            strSQL.AppendLine("       WHEN " & 1 & " THEN 0 ")
            strSQL.AppendLine("       WHEN " & 2 & " THEN IsNull(D07.SUR, 0) - IsNull(D08.URI_SUR, 0) ")
            strSQL.AppendLine("       ELSE IsNull(D07.SUR, 0) ")
            strSQL.AppendLine("  END) AS SUR_MISYUKKA, ")
            strSQL.AppendLine(" (CASE D07.SYUKKA_FL ")
            strSQL.AppendLine("       WHEN " & 1 & " THEN 0 ")
            strSQL.AppendLine("       WHEN " & 2 & " THEN IsNull(D07.JUR, 0) - IsNull(D08.URI_JUR, 0) ")
            strSQL.AppendLine("       ELSE IsNull(D07.JUR, 0) ")
            strSQL.AppendLine("  END) AS JUR_MISYUKKA ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  D07_JYU_BD AS D07 ")
            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine("  (SELECT ")
            strSQL.AppendLine("    JDATA_NO, ")
            strSQL.AppendLine("    JMEI_SEQ, ")
            strSQL.AppendLine("    KAISYA_CD, ")
            strSQL.AppendLine("    SUM(URI_SUR) AS URI_SUR, ")
            strSQL.AppendLine("    SUM(URI_JUR) AS URI_JUR ")
            strSQL.AppendLine("   FROM D08_JYU_SYUKKA ")
            strSQL.AppendLine("   GROUP BY KAISYA_CD, JDATA_NO, JMEI_SEQ ")
            strSQL.AppendLine("  ) AS D08 ON ")
            strSQL.AppendLine("  D08.JDATA_NO = D07.JDATA_NO AND ")
            strSQL.AppendLine("  D08.JMEI_SEQ = D07.JMEI_SEQ AND ")
            strSQL.AppendLine("  D08.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")
            strSQL.AppendLine("  D07.SOUKO_CD = '" & Replace(PI_SoukoCd.Trim, "'", "''") & "' AND ")
            strSQL.AppendLine("  D07.HIN_CD = '" & Replace(PI_HinCd.Trim, "'", "''") & "' AND ")
            ' When a relay list is given, those order numbers are left out; a list that fails
            ' ToJDataNoList returns -255 with a message before any query runs.
            If PI_JDataNo_relay <> "" Then
                Dim strJDataNoLst As String = ""
                If Not ToJDataNoList(PI_JDataNo_relay, strJDataNoLst) Then
                    PO_ErrMsg = "受注データの読み込みに失敗しました。"
                    Exit Function
                End If
                strSQL.AppendLine("  D07.JDATA_NO NOT IN (" & strJDataNoLst & ") AND ")
            End If
            ' Order lines with LOT_RENBAN 0 never reach the result.
            strSQL.AppendLine("  D07.LOT_RENBAN <> 0 AND ")
            strSQL.AppendLine("  D07.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(") AS JB ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" JB.LOT_RENBAN ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" JB.LOT_RENBAN ")

            ds = New DataSet
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If cErr <> Com01Def.Com01Err.Ok Then
                If cErr = Com01Def.Com01Err.Inv Then
                    GetAllLotZaiko_JYU = 15
                    Exit Function
                End If
                PO_ErrMsg = "受注データの読み込みに失敗しました。"
                Exit Function
            End If

            ' Only LOT_RENBAN and the Yuko pair come from the query; text fields are blank and the
            ' other amounts are zero.
            For iCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(iCnt)
                    TypLotMei.LOT_NO = ""
                    TypLotMei.LOT_RENBAN = CInt(.Item("LOT_RENBAN"))
                    TypLotMei.SELL_BY_YMD = ""
                    TypLotMei.KIKAKU = ""
                    TypLotMei.BIKOU = ""
                    TypLotMei.BIKOU2 = ""
                    TypLotMei.TANI_NM = ""
                    TypLotMei.Jur_TANI_NM = ""
                    TypLotMei.LOT_IN_YMD = ""
                    TypLotMei.LOT_GENTANKA = 0
                    TypLotMei.LOT_GENTANKA_JYU = 0
                    TypLotMei.YukoSur = CDec(.Item("SUR"))
                    TypLotMei.YukoJur = CDec(.Item("JUR"))
                    TypLotMei.JituSur = 0
                    TypLotMei.JituJur = 0
                    TypLotMei.SirSur = 0
                    TypLotMei.SirJur = 0

                    PO_LotLst_Jyu.Add(TypLotMei)
                End With
            Next

            'Successful end
            GetAllLotZaiko_JYU = 0


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ' データ済みロット在庫一覧参照機能　20160309 RQ630番号追加
    Public Function GetAllLotZaiko_JyuZan(ByVal PI_UriDataNo As Integer, ByVal PI_JDataNo_relay As String, _
                                         ByRef PO_LotLst_JyuZan As List(Of gtypFK13LotJuyZan), _
                                         ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "GetAllLotZaiko_JyuZan"

        ' Same return convention as the other query functions; the list is appended to, not
        ' cleared.
        GetAllLotZaiko_JyuZan = -255
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim TypLotMei As New gtypFK13LotJuyZan

        Try
            PO_ErrMsg = ""

            ''Get the list of active lots.(related to Jyu-data)
            strSQL.Length = 0
            ' Per order line and lot, remaining = ordered minus shipped with no SYUKKA_FL check,
            ' so a line with no D08 rows counts its full quantity.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" JB.JDATA_NO, ")
            strSQL.AppendLine(" JB.JMEI_SEQ, ")
            strSQL.AppendLine(" JB.LOT_NO, ")
            strSQL.AppendLine(" JB.LOT_RENBAN, ")
            strSQL.AppendLine(" SUM(JB.SUR_MISYUKKA) AS SUR, ")
            strSQL.AppendLine(" SUM(JB.JUR_MISYUKKA) AS JUR ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("(SELECT ")
            strSQL.AppendLine(" D07.*, ")
            strSQL.AppendLine("  (IsNull(D07.SUR, 0) - IsNull(D08.URI_SUR, 0)) AS SUR_MISYUKKA, ")
            strSQL.AppendLine("  (IsNull(D07.JUR, 0) - IsNull(D08.URI_JUR, 0)) AS JUR_MISYUKKA ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  D07_JYU_BD AS D07 ")
            strSQL.AppendLine(" LEFT JOIN  ")
            strSQL.AppendLine("   (SELECT ")
            strSQL.AppendLine("     KAISYA_CD, ")
            strSQL.AppendLine("     JDATA_NO, ")
            strSQL.AppendLine("     JMEI_SEQ, ")
            strSQL.AppendLine("     SUM(URI_SUR) AS URI_SUR, ")
            strSQL.AppendLine("     SUM(URI_JUR) AS URI_JUR ")
            strSQL.AppendLine("    FROM D08_JYU_SYUKKA ")
            ' A nonzero PI_UriDataNo leaves that sales slip's shipments out of the shipped sum.
            ' For example, 10 ordered and 4 shipped, 3 of them on that slip, gives 10 - 1 = 9.
            If PI_UriDataNo <> 0 Then
                strSQL.AppendLine(" WHERE URI_DATA_NO <> " & CStr(PI_UriDataNo) & " ")
            End If
            strSQL.AppendLine("    GROUP BY ")
            strSQL.AppendLine("     KAISYA_CD, JDATA_NO, JMEI_SEQ ")
            strSQL.AppendLine("   ) AS D08 ON ")
            strSQL.AppendLine("  D08.JDATA_NO = D07.JDATA_NO AND ")
            strSQL.AppendLine("  D08.JMEI_SEQ = D07.JMEI_SEQ AND ")
            strSQL.AppendLine("  D08.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")
            ' An empty relay adds no order-number filter, so all lot-bearing lines for the company
            ' are read; otherwise only the listed orders are read, and an invalid list returns
            ' -255 with a message.
            If PI_JDataNo_relay <> "" Then
                Dim strJDataNoLst As String = ""
                If Not ToJDataNoList(PI_JDataNo_relay, strJDataNoLst) Then
                    PO_ErrMsg = "受注残算出用データの読み込みに失敗しました。"
                    Exit Function
                End If
                strSQL.AppendLine("  D07.JDATA_NO IN (" & strJDataNoLst & ") AND ")
            End If
            strSQL.AppendLine("  D07.LOT_RENBAN <> 0 AND ")
            strSQL.AppendLine("  D07.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(") AS JB ")
            strSQL.AppendLine("GROUP BY ")
            ' Groups by order number, line, lot serial and lot number; D07.* in the inner select
            ' is not itself grouped. Rows come back ordered by order number, then line.
            strSQL.AppendLine(" JB.JDATA_NO, JB.JMEI_SEQ ,JB.LOT_RENBAN ,JB.LOT_NO ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" JB.JDATA_NO, JB.JMEI_SEQ ")

            ds = New DataSet
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If cErr <> Com01Def.Com01Err.Ok Then
                If cErr = Com01Def.Com01Err.Inv Then
                    GetAllLotZaiko_JyuZan = 15
                    Exit Function
                End If
                PO_ErrMsg = "受注残算出用データの読み込みに失敗しました。"
                Exit Function
            End If

            For iCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(iCnt)
                    TypLotMei.JDataNo = CInt(.Item("JDATA_NO"))
                    TypLotMei.JMeiSeq = CInt(.Item("JMEI_SEQ"))
                    ' A DBNull LOT_NO makes CStr throw, which ends in the Catch with -255.
                    TypLotMei.LotNo = CStr(.Item("LOT_NO")).Trim
                    TypLotMei.Lot_Renban = CInt(.Item("LOT_RENBAN"))
                    TypLotMei.Sur = CDec(.Item("SUR"))
                    TypLotMei.Jur = CDec(.Item("JUR"))

                    PO_LotLst_JyuZan.Add(TypLotMei)
                End With
            Next

            'Successful end
            GetAllLotZaiko_JyuZan = 0


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ' カンマ区切りの受注データ番号を数値のリストとして組み立て直す
    Private Function ToJDataNoList(ByVal PI_Relay As String, ByRef PO_List As String) As Boolean
        ' Splits on commas, trims each piece, strips one pair of enclosing single quotes, and
        ' requires an Integer. "'12', 7 ,'003'" becomes "12,7,3", while "12,,7" fails on the empty
        ' piece. Because each piece is re-emitted by CStr of the parsed number, the IN list holds
        ' only integer literals. On False, PO_List is left unchanged.
        Dim lst As New List(Of String)
        For Each s As String In PI_Relay.Split(","c)
            Dim v As String = s.Trim
            If v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'") Then v = v.Substring(1, v.Length - 2).Trim
            Dim n As Integer
            If Not Integer.TryParse(v, n) Then Return False
            lst.Add(CStr(n))
        Next
        PO_List = String.Join(",", lst)
        Return True
    End Function

    ''' <summary>
    ''' One lot row. GetAllLotZaiko fills it from ledger and lot master data; GetAllLotZaiko_JYU
    ''' fills only the lot serial and the Yuko amounts.
    ''' </summary>
    Public Structure gtypFK13LotMeisai
        Public LOT_NO As String
        Public LOT_RENBAN As Integer
        Public SELL_BY_YMD As String
        Public KIKAKU As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public TANI_NM As String
        Public Jur_TANI_NM As String
        Public CASE_TANI_NM As String
        Public LOT_IN_YMD As String
        Public LOT_GENTANKA As Decimal
        Public LOT_GENTANKA_JYU As Decimal
        Public YukoSur As Decimal
        Public YukoJur As Decimal
        Public JituSur As Decimal
        Public JituJur As Decimal
        Public SirSur As Decimal
        Public SirJur As Decimal

        ''' <summary>
        ''' Resets strings to "" and amounts to 0, as the query loops do before filling a row.
        ''' </summary>
        Public Sub Initialize()
            LOT_NO = ""
            LOT_RENBAN = 0
            SELL_BY_YMD = ""
            KIKAKU = ""
            BIKOU = ""
            BIKOU2 = ""
            TANI_NM = ""
            Jur_TANI_NM = ""
            LOT_IN_YMD = ""
            LOT_GENTANKA = 0
            LOT_GENTANKA_JYU = 0
            YukoSur = 0
            YukoJur = 0
            JituSur = 0
            JituJur = 0
            SirSur = 0
            SirJur = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One order line's remaining quantities for one lot, as produced by GetAllLotZaiko_JyuZan.
    ''' </summary>
    Public Structure gtypFK13LotJuyZan
        Public JDataNo As Integer
        Public JMeiSeq As Integer
        Public LotNo As String
        Public Lot_Renban As Integer
        Public Sur As Decimal
        Public Jur As Decimal

        Public Sub initialize()
            JDataNo = 0
            JMeiSeq = 0
            LotNo = ""
            Lot_Renban = 0
            Sur = 0
            Jur = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Quantity totals handed to ShowSansyo and copied by value into m_SansyoInfo.Total; nothing in
    ''' this module computes them.
    ''' </summary>
    Public Structure gtypFK13LotTotal
        Public YukoSur As Decimal
        Public YukoJur As Decimal
        Public JituSur As Decimal
        Public JituJur As Decimal

        Public Sub Initialize()
            YukoSur = 0
            YukoJur = 0
            JituSur = 0
            JituJur = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Input to ShowSansyo. As a new structure its LotLst is Nothing, so Initialize or an assigned
    ''' list is needed before lots are added.
    ''' </summary>
    Public Structure gtypFK13LotZaikoArg
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public HIN_NM2 As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public LotLst As List(Of gtypFK13LotMeisai)
        Public Total As gtypFK13LotTotal
        Public CanSelect As Boolean
        Public InitSel_LOT_RENBAN As Integer

        Public Sub Initialize()
            HIN_CD = ""
            HIN_NM1 = ""
            HIN_NM2 = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            LotLst = New List(Of gtypFK13LotMeisai)
            LotLst.Clear()
            Total.Initialize()
            CanSelect = False
            InitSel_LOT_RENBAN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Selection returned by ShowSansyo as a copy of m_SansyoInfo.SelLot; Initialize zeroes it, and
    ''' the LOT_SIR fields are not set elsewhere in this module.
    ''' </summary>
    Public Structure gtypFK13SelLot
        Public LOT_NO As String
        Public LOT_RENBAN As Integer
        Public SELL_BY_YMD As String
        Public KIKAKU As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public TANI_NM As String
        Public Jur_TANI_NM As String
        Public LOT_IN_YMD As String
        Public LOT_GENTANKA As Decimal
        Public LOT_GENTANKA_JYU As Decimal
        Public LOT_SIR_JUR As Decimal
        Public LOT_SIR_SUR As Decimal
        Public LOT_SIR_AvJUR As Decimal

        Public Sub Initialize()
            LOT_NO = ""
            LOT_RENBAN = 0
            SELL_BY_YMD = ""
            KIKAKU = ""
            BIKOU = ""
            BIKOU2 = ""
            TANI_NM = ""
            Jur_TANI_NM = ""
            LOT_IN_YMD = ""
            LOT_GENTANKA = 0
            LOT_GENTANKA_JYU = 0
            LOT_SIR_JUR = 0
            LOT_SIR_SUR = 0
            LOT_SIR_AvJUR = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Dialog state held in m_SansyoInfo: the input copied from gtypFK13LotZaikoArg plus IsSelected
    ''' and SelLot, which ShowSansyo reads after the dialog closes.
    ''' </summary>
    Public Structure gtypFK13LotInfo
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public HIN_NM2 As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public LotLst As List(Of gtypFK13LotMeisai)
        Public Total As gtypFK13LotTotal
        Public CanSelect As Boolean
        Public InitSel_LOT_RENBAN As Integer
        Public IsSelected As Boolean
        Public SelLot As gtypFK13SelLot

        ''' <summary>
        ''' Creates a new lot list and clears the selection, so one call's result never carries over
        ''' to the next.
        ''' </summary>
        Public Sub Initialize()
            HIN_CD = ""
            HIN_NM1 = ""
            HIN_NM2 = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            LotLst = New List(Of gtypFK13LotMeisai)
            LotLst.Clear()
            Total.Initialize()
            CanSelect = False
            InitSel_LOT_RENBAN = 0
            IsSelected = False
            SelLot.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Names the values ShowSansyo accepts in PI_GamenTitle; the parameter is Integer, so callers
    ''' pass the enum's numeric value.
    ''' </summary>
    Public Enum genmGamenTitle As Integer
        Normal = 0
        UriHen = 1
        Kako = 2
    End Enum

End Module
