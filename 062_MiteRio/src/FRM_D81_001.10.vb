' Helper routines for a form that builds and edits payment records linked to suppliers, including
' a setup path that turns a saved receipt into an offsetting payment. ErrCheck_DoujiSousai_1
' drives that setup. It loads the supplier into m_Sirsk, resets the shared selection
' MDL_Main.g_SirDenSelect, reads the receipt, and has MakeShaData_From_NykData convert that
' supplier's receipt lines into m_ShaNew. Read_D36_SIR_KESI adds purchase invoices cleared by a
' payment to the same shared selection, so the selection must be reset before it runs. The
' remaining routines run SQL totals through FK01.gcnnMain, clear copied rows, format amount labels
' and show a document-number lookup.
Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

    '----------------------------------------
    '　 相殺処理開始時のエラーチェック
    '----------------------------------------
    Private Function ErrCheck_DoujiSousai_1(ByVal PI_NykDataNo As Integer,
                ByVal PI_SirskCd As String,
                ByRef PO_ErrMsg As String) As Integer

        ' Starts as RTN_ERR and becomes RTN_OK only when every step succeeds; a record-gone (Inv)
        ' result from any step is passed back to the caller with its own message.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim Ret As Integer

        ' Receives the whole receipt header and its details from m_clsNyk.GetOneDenpyo; it is only
        ' a source for MakeShaData_From_NykData.
        Dim wNykData As New ReceiptDataAccess.ReceiptHeader

        ' The order matters: m_Sirsk must be loaded before the shared selection and the payment
        ' data are built, because both copy the supplier's currency and counter from it.
        Try
            ' Cleared first so an empty message means either success or that the reason has
            ' already been shown to the user.
            PO_ErrMsg = ""

            '採番方法（手入力以外）の場合
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then

                '（採番されていると思われる）伝票番号をセット
                Me.txtDenNo.Text = m_Saiban.DEN_NO

                '「更新されていない」に強制戻し
                txtDenNo.Modified = False
            End If

            '支払い先の仕入先データを読み込み、構造体に格納
            Ret = GetSirskStruct(PI_SirskCd, MstDef.defFindSiyoKbn.All)
            ' Only a deleted master (Inv) gets a message here; any other failure returns RTN_ERR
            ' with an empty PO_ErrMsg.
            If Ret <> FK01.RTN_OK Then
                If Ret = Com01Def.Com01Err.Inv Then
                    RtnCD = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "システムエラーです。" & vbNewLine &
                                "この仕入先のマスタデータが削除されています。"
                End If
                Exit Try
            End If

            ' From here m_Sirsk holds the supplier that matches PI_SirskCd, as loaded by
            ' GetSirskStruct.
            With m_Sirsk

                '------------------
                '　表示
                '------------------
                Me.txtSirskCd.Text = Trim(.CD)
                ' Modified is reset so that writing the code into the box is not treated as a user
                ' edit.
                txtSirskCd.Modified = False
                Me.lblSirskNm.Text = Trim(m_Sirsk.NM1) & " " & Trim(m_Sirsk.NM2)
                ' A supplier marked as not in use is still shown, but the payment cannot be
                ' created.
                If .SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then
                    '使用区分が「使用しない」の場合
                    MessageBox.Show(
                        "入力された支払先は使用区分が「使用しない」に設定されているため、新規伝票を作成できません。" & vbNewLine &
                        "新規伝票を作成するには、仕入先登録で使用区分を変更して下さい。", C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Returns RTN_ERR with PO_ErrMsg left empty, because the reason has
                    ' already been shown in the message box; callers must not show an empty error
                    ' text on this path.
                    Exit Try
                End If

                ' A new offsetting payment starts as the Normal slip type, and the radio buttons
                ' are synced to that value.
                m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal
                Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)

            End With

            '------------------------------------
            '    入金データグローバル変数の初期化
            '------------------------------------
            With MDL_Main.g_SirDenSelect
                ' Resets the selected-invoice list and both running totals for this supplier;
                ' MakeShaData_From_NykData repeats the same reset later with the same values.
                .Sihsk = m_Sirsk
                .TUKA_CD = m_Sirsk.TUKA_CD
                .SelLst.Clear()
                .SirGokei_Yen = 0
                .SirGokei_Gaika = 0
            End With

            '------------------------------------
            '    入金データ構造体に読み込み
            '------------------------------------
            Ret = m_clsNyk.GetOneDenpyo(PI_NykDataNo, wNykData, PO_ErrMsg, False)
            ' Inv means the receipt was deleted after it was saved and before this offset step;
            ' the message says so.
            If Ret <> FK01.RTN_OK Then
                If Ret = Com01Def.Com01Err.Inv Then
                    RtnCD = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "入金データ登録後に同時相殺処理をするまでの間に、他端末もしくは自端末で" & vbNewLine &
                                "当該の入金データが削除されました。"
                End If
                Exit Try
            End If

            '--------------------------------------------------------------------------------------------
            '    入金データ構造体から支払データ構造体にデータ転送（支払先コードがブレイクするまで）
            '--------------------------------------------------------------------------------------------

            'この時点でm_Sirskは仕入先コードがPI_SirskCdと一致するレコードを指している
            Ret = MakeShaData_From_NykData(wNykData, m_ShaNew, PO_ErrMsg, PI_SirskCd)
            ' Inv here comes from MakeShaData_From_NykData finding no receipt lines for this
            ' supplier, so the message reports that all of them were deleted.
            If Ret <> FK01.RTN_OK Then
                If Ret = Com01Def.Com01Err.Inv Then
                    RtnCD = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "入金データ登録後に同時相殺処理をするまでの間に、他端末もしくは自端末で" & vbNewLine &
                                "仕入先コード＝ " & PI_SirskCd & " の入金明細が全て削除されました。"
                End If
                Exit Try
            End If

            ' Reached only when the supplier is usable, the receipt still exists and at least one
            ' payment line was built.
            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the class and method name of the
            ' failure.
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
        End Try

        Return RtnCD

    End Function

    '----------------------------------------
    '　 仕入消込詳細データ読込み処理
    '　 D36_SIR_KESIを読み消し込みされた仕入伝票の
    '　 伝票No・伝票金額などを読み込む
    '----------------------------------------
    Private Function Read_D36_SIR_KESI(ByVal PI_ShaDataNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer

        ' Returns RTN_OK after loading, Inv when the query reports Inv, and RTN_ERR with a message
        ' on any other failure.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim CC As Com01Def.Com01Err

        ' The query text is assembled by string concatenation; the company code has its quotes
        ' doubled, and the data number is an Integer.
        Dim wSb As New Text.StringBuilder
        Dim wDs As DataSet = Nothing
        Dim wrow As DataRow

        Dim wSirDen As MDL_Main.typSirDen = Nothing

        Try

            PO_ErrMsg = ""

            '----------------------------------------
            '　 読込み（１仕入伝票につき１レコード）
            '----------------------------------------
            'クエリ文の作成
            wSb.Length = 0

            ' Produces one row per purchase invoice (D31) that has at least one line cleared by
            ' payment PI_ShaDataNo. The yen amount is the sum of the line's tax-exclusive amount
            ' plus bulk tax, and the foreign amount is the sum of GAI_KIN over the cleared lines.
            wSb.AppendLine("SELECT ")
            wSb.AppendLine(" D31.DATA_NO, D31.CNTER, ")
            wSb.AppendLine(" SUM(D32.ZEIOFF + D32.IKKATUZEI) AS DENPYO_KIN_YEN, ")
            wSb.AppendLine(" SUM(D32.GAI_KIN) AS DENPYO_KIN_GAIKA ")
            wSb.AppendLine("FROM ")
            wSb.AppendLine(" D31_SIR_HD AS D31 ")
            wSb.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            wSb.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            wSb.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
            wSb.AppendLine(" INNER JOIN D36_SIR_KESI AS D36 ON ")
            wSb.AppendLine("  (D32.KAISYA_CD = D36.KAISYA_CD AND ")
            wSb.AppendLine("   D32.DATA_NO = D36.DATA_NO AND ")
            wSb.AppendLine("   D32.MEI_SEQ = D36.MEI_SEQ AND ")
            ' The payment filter is part of the D36 join condition, so invoice lines cleared only
            ' by other payments drop out of the result.
            wSb.AppendLine("   D36.SHA_DATA_NO = " & PI_ShaDataNo & ") ")
            wSb.AppendLine("WHERE ")
            wSb.AppendLine(" D32.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            wSb.AppendLine("GROUP BY ")
            wSb.AppendLine(" D31.DATA_NO, D31.CNTER ")

            wDs = New DataSet

            CC = FK01.gcnnMain.ExecuteAdapter(wSb.ToString, wDs, "")

            ' OK continues to the loop; the empty branch is intentional.
            If CC = Com01Def.Com01Err.OK Then

            ElseIf CC = Com01Def.Com01Err.Inv Then
                ' Inv is passed through to the caller with no message.
                RtnCD = Com01Def.Com01Err.Inv
                Exit Try

            Else
                PO_ErrMsg = "仕入消込データの読み込みに失敗しました。"
                Exit Try
            End If

            '読込件数分構造体に情報を貯める
            For i As Integer = 0 To wDs.Tables(0).Rows.Count - 1

                wrow = wDs.Tables(0).Rows(i)

                ' Rows are appended and the totals are added to, never reset, so the caller must
                ' clear g_SirDenSelect first or the counts will double. For example, invoices with
                ' yen sums of 1000 and 2500 raise SirGokei_Yen by 3500 above whatever it held
                ' before.
                With MDL_Main.g_SirDenSelect

                    ' The same work variable is reused, so it is re-initialized for each row
                    ' before its DATA_NO and CNTER are set.
                    wSirDen.Initialize()
                    wSirDen.DATA_NO = CInt(wrow("DATA_NO"))
                    wSirDen.CNTER = CInt(wrow("CNTER"))
                    .SelLst.Add(wSirDen)

                    ' CDec will throw on a NULL sum, which would send control to the Catch block.
                    .SirGokei_Yen = .SirGokei_Yen + CDec(wrow("DENPYO_KIN_YEN"))
                    .SirGokei_Gaika = .SirGokei_Gaika + CDec(wrow("DENPYO_KIN_GAIKA"))

                End With

            Next

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        Finally
            ' Disposal errors are swallowed so they cannot replace the method's return code.
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try

        Return RtnCD

    End Function

    '------------------------------------------------------------------
    '　預金口座種別名称を返す
    '------------------------------------------------------------------
    Private Function GetKozaSyuNm(ByVal PI_KozaSyu As FKDef.genmKozaSyu) As String

        ' Only ordinary (Futu) and current (Toza) account types have a name; any other value gives
        ' an empty string.
        Select Case PI_KozaSyu
            Case FKDef.genmKozaSyu.Futu
                Return "普通"
            Case FKDef.genmKozaSyu.Toza
                Return "当座"
            Case Else
                Return ""
        End Select

    End Function

    '----------------------------------------------------------------------
    '　当月支払額表示ラベルにテキストセット
    '　【注】ユーザーが操作済みのデータを使うこと
    '　PI_ShaDenSyuFl          : 仕入・支払伝票種別
    '　PI_TougetuSiharai_Other : 当月支払額（当社支払額を除く）
    '　PI_MyDenpyoKin          : 当社管理の金額
    '----------------------------------------------------------------------
    Private Sub SetTougetuSiharaiLabelText(ByVal PI_ShaDenSyuFl As FKDef.genmNyuShaDenSyuFl,
                                           ByVal PI_TougetuSiharai_Other As Decimal,
                                           ByVal PI_MyDenpyoKin As Decimal)

        ' Of the three branches, only Maeuke leaves out the company-managed amount; MaeFuri and
        ' every other type show the sum of both amounts.
        Select Case PI_ShaDenSyuFl

            Case FKDef.genmNyuShaDenSyuFl.Maeuke
                '前受伝票の場合は当社管理の金額を加算しない

                Me.SetNumericLabelText(Me.lblTougetuSiharai, PI_TougetuSiharai_Other)

            Case FKDef.genmNyuShaDenSyuFl.MaeFuri

                ' Example: other payments of 30000 plus a company amount of 5000 displays 35,000.
                Me.SetNumericLabelText(Me.lblTougetuSiharai, PI_TougetuSiharai_Other + PI_MyDenpyoKin)

            Case Else

                Me.SetNumericLabelText(Me.lblTougetuSiharai, PI_TougetuSiharai_Other + PI_MyDenpyoKin)

        End Select

    End Sub

    '------------------------------------------------------------------------
    '　数値型ラベルにテキストセット
    '　PI_Label : ラベル
    '　PI_Value : 数値型の値
    '------------------------------------------------------------------------
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' A missing label is ignored, so callers may pass Nothing.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label

            '値が負の場合、表示色を赤にする
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' A non-numeric value, including Nothing, leaves the label blank.
            .Text = ""

            If IsNumeric(PI_Value) Then

                ' Labels are matched by Name, so only the foreign-currency total label gets
                ' currency-specific decimals.
                If PI_Label.Name = Me.lblSirGokei_Gaika.Name Then

                    Dim wFormat As String = "#,##0"
                    Dim wIdx As Integer

                    ' The currency is taken from the text currently shown in lblTuka, so that
                    ' label must be filled before this call.
                    wIdx = MDL_FK25.FK25_GetTukaIdx(MDL_Main.g_TukaLst, Me.lblTuka.Text)
                    With MDL_Main.g_TukaLst(wIdx)
                        '少数桁がある場合
                        If .KIN_KETA > 0 Then
                            ' Adds one zero per decimal digit of the currency. With KIN_KETA = 2
                            ' the format becomes "#,##0.00", and 1234.5 is shown as "1,234.50".
                            wFormat = wFormat & "." & New String("0"c, .KIN_KETA)
                        End If
                    End With

                    .Text = Format(CDec(PI_Value), wFormat)
                Else

                    ' Other labels always show whole numbers with thousands separators, so 1234.5
                    ' is rounded by Format.
                    .Text = Format(CDec(PI_Value), "#,##0")

                End If

            End If

        End With

    End Sub

    '-----------------------------------------------------------------------------------------------
    '　入金データ構造体から支払データ構造体にデータ転送（PI_SirskCdの仕入先コードがブレイクするまで）
    '　PI_NykData : 入金データ構造体
    '　PO_ShaData : 支払データ構造体
    '　PI_SirskCd : 支払先コード
    '-----------------------------------------------------------------------------------------------
    Private Function MakeShaData_From_NykData(ByRef PI_NykData As ReceiptDataAccess.ReceiptHeader,
                                              ByRef PO_ShaData As CLS_D81_Sha.gtypShaHd,
                                              ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_SirskCd As String = "") As Integer

        ' Returns RTN_OK when at least one line was built, Inv when none matched, and RTN_ERR with
        ' a message when the slip-type master lookup fails or an exception occurs.
        Dim RtnCD As Integer = FK01.RTN_ERR
        ' One work row is reused for every line and re-initialized each time it is added.
        Dim wSha As New CLS_D81_Sha.gtypShaBd
        Dim wLineNo As Integer = 0

        Try

            PO_ErrMsg = ""

            ' Only the argument is trimmed, so detail SIRSK_CD values must match it exactly,
            ' without padding.
            PI_SirskCd = Trim(PI_SirskCd)

            ' Wipes any earlier contents of the output, including its Bd list, before the header
            ' fields are copied.
            PO_ShaData.Initialize()

            With PI_NykData

                ' Date, staff, department and business fields are copied from the receipt header,
                ' and the receipt slip type becomes the payment slip type.
                PO_ShaData.KAISYA_CD = .KAISYA_CD
                PO_ShaData.DEN_YMD = .DEN_YMD
                PO_ShaData.TAN_CD = .TAN_CD
                PO_ShaData.TAN_RM = .TAN_RM
                PO_ShaData.BUKA_CD = .BUKA_CD
                PO_ShaData.JIGYOU_CD = .JIGYOU_CD
                PO_ShaData.JIGYOU_RM = .JIGYOU_RM
                PO_ShaData.SHADEN_SYU_FL = .NYUDEN_SYU_FL

            End With

            PO_ShaData.TEKI_CD = PI_NykData.TEKI_CD
            PO_ShaData.TEKI_NM1 = PI_NykData.TEKI_NM1
            PO_ShaData.TEKI_NM2 = PI_NykData.TEKI_NM2

            ' Currency and supplier counter come from m_Sirsk, not from the receipt, so m_Sirsk
            ' must already hold the PI_SirskCd supplier. The rate is looked up for that currency
            ' on the receipt date.
            PO_ShaData.TUKA_CD = m_Sirsk.TUKA_CD
            PO_ShaData.RATE = MDL_FK25.FK25_GetRate(PO_ShaData.TUKA_CD, PO_ShaData.DEN_YMD)
            PO_ShaData.CNTER_Sir = m_Sirsk.CNTER

            ' Resets the shared selection the same way as ErrCheck_DoujiSousai_1, so this method
            ' leaves an empty selection whoever calls it.
            With MDL_Main.g_SirDenSelect
                .Sihsk = m_Sirsk
                .TUKA_CD = m_Sirsk.TUKA_CD
                .SelLst.Clear()
                .SirGokei_Yen = 0
                .SirGokei_Gaika = 0
            End With

            With PI_NykData

                ' Each receipt line with slip code "618" for this supplier becomes one payment
                ' line with slip code "318". For example, lines (618,A), (100,A), (618,B) and
                ' (618,A) with code A give two payment lines numbered 1 and 2.
                For i As Integer = 0 To .Details.Count - 1

                    If .Details(i).DENKU_CD = "618" AndAlso .Details(i).SIRSK_CD = PI_SirskCd Then

                        wLineNo = wLineNo + 1

                        wSha.Initialize()

                        wSha.LINE_NO = wLineNo
                        wSha.DENKU_CD = "318"

                        ' A missing "318" row in m_DenkuSha stops the conversion with a
                        ' system-error message; lines already added stay in PO_ShaData.Bd.
                        Dim wIdx As Integer = FK07.FK07_GetDenkuIdx(m_DenkuSha, wSha.DENKU_CD)
                        If wIdx = -1 Then
                            PO_ErrMsg = "システムエラーです。" & vbNewLine &
                                        "伝区マスタに伝区コード＝" & wSha.DENKU_CD & "のレコードがありません。"
                            Exit Try
                        End If

                        wSha.DENKU_RM = m_DenkuSha(wIdx).DENKU_RM
                        wSha.KIN = .Details(i).KIN
                        wSha.BIKOU = .Details(i).BIKOU
                        ' The customer on each line comes from the receipt header, not from the
                        ' detail line.
                        wSha.TOKSK_CD = .TOKSK_CD.Trim
                        wSha.TOKSK_RM = .TOKSK_RM.Trim

                        PO_ShaData.Bd.Add(wSha)

                    End If

                Next

            End With

            ' No matching lines is reported as Inv so the caller can tell "nothing for this
            ' supplier" apart from a failure.
            If PO_ShaData.Bd.Count = 0 Then
                RtnCD = Com01Def.Com01Err.Inv
                Exit Try
            End If

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        End Try

        Return RtnCD

    End Function

    '-------------------------------------------------------
    '　支払データヘッダデータをクリアして取引先変更時の
    '　ヘッダ項目を読み込みなおし、セットする
    '　【注意】本関数実行前にm_Sirsk構造体には、新取引先の仕入先データを格納しておくこと
    '-------------------------------------------------------
    Private Function ReplaceHdFields_ForSirskChanging(ByRef PO_ErrMsg As String) As Integer

        ' PO_ErrMsg is not cleared here, so on the staff-lookup failure path the caller's value is
        ' left unchanged.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim MadoSimeYmd As String = ""

        Try

            With m_ShaNew

                '旧取引先コードの部分を新仕入先コードで上書き
                .SIRSK_CD = m_Sirsk.CD.Trim
                .SIRSK_NM1 = m_Sirsk.NM1.Trim
                .SIRSK_NM2 = m_Sirsk.NM2.Trim
                .SIRSK_RM = m_Sirsk.RM.Trim
                .CNTER_Sir = m_Sirsk.CNTER

                ' The closing date is recomputed from the document date and the new supplier's
                ' closing type; if the calculation fails, the previous SIME_YMD is kept.
                Dim RtnCode As Integer = FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Sirsk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, MadoSimeYmd)
                If RtnCode = FK01.RTN_OK Then
                    .SIME_YMD = MadoSimeYmd
                End If

                ' Depending on the system setting, the staff member is either the logged-in input
                ' user or the new supplier's sales staff.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If

                ' A negative result ends the method with RTN_ERR before any department fields are
                ' changed; zero or positive results continue.
                Select Case FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")

                    Case Is < FK01.RTN_OK
                        Exit Try

                End Select

                ' The staff record is read from the FK02 global that the search just filled, so
                ' the search must run first.
                m_Tanto = FK02.gusrFK02_Tanto

                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM

                ' The description fields and the attached file path are blanked because they
                ' belonged to the previous supplier.
                .TEKI_CD = ""
                .TEKI_NM1 = ""
                .TEKI_NM2 = ""

                .FB_FL = m_Sirsk.FB_FL

                .TUKA_CD = m_Sirsk.TUKA_CD
                ' The rate is looked up again because the new supplier may use a different
                ' currency.
                .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)

                .FILE_PATH = ""

            End With

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        End Try

        Return RtnCD

    End Function

    '----------------------------------------------------------
    '　支払データ明細リストのSEQ欄以外をクリアする
    '　注意）支払データのSEQは１スタートであること
    '----------------------------------------------------------
    Private Function ClearMeiSeqInBdList_ForCopyAdd(ByVal PI_SirskChanging As Boolean, _
                                                    ByRef PO_ErrMsg As String) As Integer

        ' Each row of m_ShaNew.Bd is edited in place; returns RTN_OK unless an exception occurs.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim wSha As New CLS_D81_Sha.gtypShaBd

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_ShaNew.Bd.Count - 1

                ' The row is copied out, changed, and written back at the end of the loop so that
                ' the edits are stored in the list.
                wSha = m_ShaNew.Bd(i)

                '-------------------------
                '　SEQ以外の項目のクリア
                '-------------------------
                wSha.MEI_SEQ = 0
                wSha.TRK_YMD = ""
                wSha.MNT_YMD = ""
                wSha.CHG_YMD = ""
                wSha.INPMAN = ""
                wSha.CNTER = -1

                ' Only when the supplier was changed do offset lines ("318") take the new
                ' supplier's offset customer; other slip codes keep their customer.
                If PI_SirskChanging = True Then
                    '----------------------
                    '　仕入先変更時の項目クリア
                    '----------------------
                    Select Case wSha.DENKU_CD
                        Case "318"
                            '----------------------------
                            '　相殺伝区時の項目クリア
                            '----------------------------
                            '仕入先の相殺得意先をセットする
                            wSha.TOKSK_CD = m_Sirsk.SOUSAI_TOKSK_CD
                            wSha.TOKSK_RM = m_Sirsk.SOUSAI_TOKSK_RM

                    End Select
                End If

                ' Without this write-back the cleared values would stay only in wSha.
                m_ShaNew.Bd(i) = wSha

            Next

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        End Try

        Return RtnCD

    End Function

    '------------------------------------------------------------------------------------
    '　支払い先の仕入金額累計を算出
    '　仕入先仕入支払累計（R21_SIRSHA、当該伝票を除く）の合計金額をPO_Kinに返す
    '　PI_SirskCd     : 仕入先コード
    '　PI_DenYmd      : 伝票日付
    '　PO_Kin         : 支払額又は請求額（戻り値）
    '　PI_JogaiShaDataNo : 自伝票の支払データNo.（仕入先仕入支払累計を求める際に除外する値）
    '　【注意】当該伝票の仕入伝票消込分は戻り値には含まれない
    '------------------------------------------------------------------------------------
    Private Function GetTougetuSiharaiGak(ByVal PI_SirskCd As String,
                                          ByVal PI_DenYmd As String,
                                          ByRef PO_Kin As Decimal,
                                          ByRef PO_ErrMsg As String,
                                          Optional ByVal PI_JogaiShaDataNo As Integer = 0) As Integer

        ' A missing period record (Inv) counts as success with a zero total; other read failures
        ' return RTN_ERR with a message.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim CC As Com01Def.Com01Err

        Dim wSb As New Text.StringBuilder
        Dim wDs As DataSet = Nothing

        Dim wKeisanYmd As String = ""

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            ' An empty document date falls back to the system date at start-up; either date is
            ' turned into a monthly closing date used as the period key.
            If Trim(PI_DenYmd) = "" Then
                FK01.FK01_CalcMonSimYmd(m_KjnDate.StartUpSysYmd, wKeisanYmd)
            Else
                FK01.FK01_CalcMonSimYmd(PI_DenYmd, wKeisanYmd)
            End If

            '---------------------------------------------
            '　1．仕入先仕入支払累計
            '---------------------------------------------
            'クエリ文の作成
            wSb.Length = 0

            ' Sums tax-exclusive amount plus tax in R21_SIRSHA for this supplier and closing
            ' month. Only rows with KEIJO_FL 1, DEN_BNR_CD '3' and a slip code whose KAIK_FUGO is
            ' non-zero are counted; ISNULL makes an empty match return a single row with 0.
            wSb.AppendLine("SELECT ")
            wSb.AppendLine(" ISNULL(SUM(R21.ZEIOFF + R21.ZEI), 0) AS TOTAL ")
            wSb.AppendLine("FROM ")
            wSb.AppendLine(" R21_SIRSHA AS R21 ")
            wSb.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            wSb.AppendLine("  (R21.KAISYA_CD = C06.KAISYA_CD AND ")
            wSb.AppendLine("   R21.DENKU_CD = C06.DENKU_CD) ")
            wSb.AppendLine("WHERE ")
            wSb.AppendLine(" R21.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND ")
            wSb.AppendLine(" R21.MON_SIMYMD = '" & Replace(Com06.Com06_DDto99(wKeisanYmd), "'", "''") & "' AND ")
            wSb.AppendLine(" R21.KEIJO_FL = " & 1 & " AND ")
            wSb.AppendLine(" R21.DEN_BNR_CD = '3' AND ")
            wSb.AppendLine(" C06.KAIK_FUGO <> " & 0 & " AND ")
            ' A value of 0 means "exclude nothing", so a payment whose data number is 0 cannot be
            ' excluded; any other value leaves that payment's own rows out of the total.
            If PI_JogaiShaDataNo <> 0 Then
                wSb.AppendLine(" (NOT( ")
                wSb.AppendLine("   R21.DEN_BNR_CD = '3' AND ")
                wSb.AppendLine("   R21.DATA_NO = " & PI_JogaiShaDataNo & " ")
                wSb.AppendLine(" )) AND ")
            End If
            wSb.AppendLine(" R21.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            wDs = New DataSet

            CC = FK01.gcnnMain.ExecuteAdapter(wSb.ToString, wDs, "")

            ' OK continues to reading the total; the empty branch is intentional.
            If CC = Com01Def.Com01Err.OK Then

            ElseIf CC = Com01Def.Com01Err.Inv Then
                RtnCD = FK01.RTN_OK
                Exit Try

            Else
                PO_ErrMsg = "仕入先仕入支払累計の読み込みに失敗しました。"
                Exit Try
            End If

            ' The query returns exactly one row, so row 0 is read directly.
            With wDs.Tables(0).Rows(0)
                ' The stored total is negated; for example, a TOTAL of -50000 gives PO_Kin =
                ' 50000.
                PO_Kin = CDec(.Item("TOTAL")) * -1
            End With

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        Finally
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try

        Return RtnCD

    End Function

    '----------------------------------------------------------------------------------------------------------
    '　決済予定データから支払予定金額を求める
    '　PI_SihskCd   : 仕入先コード
    '　PI_KaisyuYmd : 入金日付
    '　PO_Kin       : 支払予定金額（戻り値）
    '----------------------------------------------------------------------------------------------------------
    Private Function GetSiharaiYoteiGak(ByVal PI_SihskCd As String,
                                        ByVal PI_KaisyuYmd As String,
                                        ByRef PO_Kin As Decimal,
                                        ByRef PO_ErrMsg As String) As Integer

        ' The result is the plain sum of scheduled amounts for one supplier on one date, with no
        ' sign change.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim CC As Com01Def.Com01Err

        Dim wSb As New Text.StringBuilder
        Dim wDs As DataSet = Nothing

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            '------------------------------------------
            '　1．決済予定金額の合計
            '------------------------------------------
            'クエリ文の作成
            wSb.Length = 0

            wSb.AppendLine("SELECT ")
            ' ISNULL keeps one row with 0 when no schedule rows match.
            wSb.AppendLine(" ISNULL(SUM(R23.KAISYU_KIN), 0) AS KAISYU_KIN ")
            wSb.AppendLine("FROM ")
            wSb.AppendLine(" R23_KESAI_YOTEI AS R23 ")
            wSb.AppendLine("WHERE ")
            wSb.AppendLine(" R23.SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            wSb.AppendLine(" R23.KAISYU_YMD = '" & Replace(Com06.Com06_DDto99(PI_KaisyuYmd), "'", "''") & "' AND ")
            wSb.AppendLine(" R23.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            '検索実行
            wDs = New DataSet

            CC = FK01.gcnnMain.ExecuteAdapter(wSb.ToString, wDs, "")

            If CC = Com01Def.Com01Err.OK Then

            ElseIf CC = Com01Def.Com01Err.Inv Then
                ' As in GetTougetuSiharaiGak, Inv is treated as success and PO_Kin stays 0.
                RtnCD = FK01.RTN_OK
                Exit Try

            Else
                PO_ErrMsg = "決済予定データの読み込みに失敗しました。"
                Exit Try
            End If

            With wDs.Tables(0).Rows(0)
                PO_Kin = CDec(.Item("KAISYU_KIN"))
            End With

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        Finally
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try

        Return RtnCD

    End Function

    '------------------------------------------------------------------------------
    '　伝票No参照表示
    '　PI_DataLst : 仕入データリスト
    '　PO_SelIdx  : 選択されたリストのインデックス
    '------------------------------------------------------------------------------
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of CLS_D81_Sha.gtypShaHd),
                                         ByRef PO_SelIdx As Integer) As Integer

        ' Exceptions are shown to the user in the Finally block; a lookup that fails or is
        ' cancelled returns RTN_ERR with no message.
        Dim RtnCD As Integer = FK01.RTN_ERR
        Dim wErrMsg As String = ""
        Dim wColStyles As New FK05.gtypFK05ColStyles
        Dim wDataLst As New List(Of FK05.gtypFK05Data)
        Dim wData As New FK05.gtypFK05Data

        Try

            ' Zeroed first so the caller sees index 0 if the lookup never sets it.
            PO_SelIdx = 0

            With wColStyles

                .Initialize()

                ' The first three columns stay in view while the grid scrolls horizontally.
                .FrozenColCnt = 3

                With .Col_0
                    .Title = "データNo"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    ' The data number is marked visible but given zero width, so it is carried in
                    ' the grid without taking space.
                    .Width = 0
                    .Visible = True
                End With

                With .Col_1
                    .Title = "伝票No"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Width = 70
                    .Visible = True
                End With

                With .Col_2
                    .Title = "支払日"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 80
                    .Visible = True
                End With

                With .Col_3
                    .Title = "仕入先略名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With

                With .Col_4
                    .Title = "担当者略名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 80
                    .Visible = True
                End With

                With .Col_5
                    .Title = "摘要１"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With

                With .Col_6
                    .Title = "摘要２"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With

            End With

            With wDataLst

                .Clear()

                ' Rows are added in the same order as PI_DataLst, so the index returned from the
                ' lookup can be used directly on that list.
                For i As Integer = 0 To PI_DataLst.Count - 1

                    wData.Initialize()

                    wData.Fld_0 = CStr(PI_DataLst(i).DATA_NO)
                    wData.Fld_1 = CStr(PI_DataLst(i).DEN_NO)
                    wData.Fld_2 = PI_DataLst(i).DEN_YMD

                    ' Only an eight-character date such as yyyymmdd gets slashes; any other length
                    ' is shown as stored.
                    If wData.Fld_2.Length = 8 Then
                        wData.Fld_2 = Com06.ToYMDFormat(wData.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    wData.Fld_3 = PI_DataLst(i).SIRSK_RM
                    wData.Fld_4 = PI_DataLst(i).TAN_RM
                    wData.Fld_5 = PI_DataLst(i).TEKI_NM1
                    wData.Fld_6 = PI_DataLst(i).TEKI_NM2
                    .Add(wData)

                Next

            End With

            ' FK05.ShowSansyo fills PO_SelIdx with the chosen row.
            If FK05.ShowSansyo(Me, "伝票No", wColStyles, wDataLst, PO_SelIdx) <> FK01.RTN_OK Then Exit Try

            RtnCD = FK01.RTN_OK

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod().ReflectedType.ToString() & vbNewLine & currentMethod.GetMethod().Name
            Exit Try

        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return RtnCD

    End Function

End Class
