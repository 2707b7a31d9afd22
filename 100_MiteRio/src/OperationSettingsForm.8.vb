' Validates the operation-settings grid and related controls before saving, and builds the
' value/name lists that feed the form's combo boxes. FncErrCheck first reads the four date bounds
' from the grid. It then checks each grid row whose column 2 and column 4 texts differ and asks
' for confirmations. After that it checks the deposit-slip category controls and the WebReport
' option, and shows at most one pending message from its Finally block. MakeSentakuList refills
' shared lists held in MDL_C15_Main, and SetComboItem copies one list into a combo so each item's
' Tag carries the stored value; SetComboItem only copies what a list holds at call time.
Option Explicit On

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

    '====================================================================
    ' 項目チェック
    '====================================================================
    Private Function FncErrCheck() As Integer

        ' Holds the single pending message; each failing branch sets it and leaves, and the
        ' Finally block does the showing.
        Dim strMsg As String = ""
        ' -1 means no cell to reopen; Finally opens the editor only when both row and column have
        ' been set.
        Dim lngEditRow As Integer = -1
        Dim lngEditCol As Integer = -1

        ' This default is what every early exit returns, because Exit Function and Exit Try both
        ' skip the success assignment near the end but still run Finally.
        FncErrCheck = -255

        Try

            Dim sv As FarPoint.Win.Spread.SheetView = Me.spdMain.ActiveSheet

            Dim Code As String
            Dim Field As String
            Dim i As Integer
            Dim wInp_Min_Ymd As String
            Dim wInp_Max_Ymd As String
            Dim wInp_Min_Ymd_Jyuhtu As String
            Dim wInp_Max_Ymd_Jyuhtu As String

            ' The empty defaults matter to the range checks: an empty minimum never compares
            ' greater, but a filled minimum with an empty maximum compares greater than "" and
            ' fails.
            wInp_Min_Ymd = ""
            wInp_Max_Ymd = ""
            wInp_Min_Ymd_Jyuhtu = ""
            wInp_Max_Ymd_Jyuhtu = ""

            ' 前処理 
            For i = 0 To sv.RowCount - 1
                ' This first pass collects all four bounds from column 4 whether or not their rows
                ' changed, so a change to only one end of a range is still tested against the
                ' other end's current value.
                Code = sv.Cells(i, 0).Text
                Select Case Code
                    Case "INP_MIN_YMD"
                        wInp_Min_Ymd = sv.Cells(i, 4).Text
                    Case "INP_MAX_YMD"
                        wInp_Max_Ymd = sv.Cells(i, 4).Text
                    Case "INP_MIN_YMD_JYUHTU"
                        wInp_Min_Ymd_Jyuhtu = sv.Cells(i, 4).Text
                    Case "INP_MAX_YMD_JYUHTU"
                        wInp_Max_Ymd_Jyuhtu = sv.Cells(i, 4).Text
                End Select
            Next i

            For i = 0 To sv.RowCount - 1

                ' 変更行のみ対象
                If sv.Cells(i, 2).Text <> sv.Cells(i, 4).Text Then

                    ' Only rows whose column 2 and column 4 texts differ reach here; Field is the
                    ' column 4 text being validated.
                    Code = sv.Cells(i, 0).Text
                    Field = sv.Cells(i, 4).Text

                    Select Case Code

                        ' Must be mmdd with month 01–12 and day 01–27 or 99; for example 0399
                        ' passes (month 3, day 99) while 0130 fails on the day. Non-numeric or
                        ' too-short text makes CInt throw, which lands in Catch and shows the
                        ' exception text instead of these messages.
                        Case "KESSAN_MD"
                            If Field = "" Then
                                strMsg = "決算月日を指定してください"
                                lngEditRow = i
                                lngEditCol = 3
                                Exit Function
                            Else
                                If Not (CInt(Strings.Left(Field, 2)) >= 1 And CInt(Strings.Left(Field, 2)) <= 12) Then
                                    strMsg = "決算月日はmmddの形式で指定してください。月部分は01～12が指定できます(例：1月15日の場合0115、3月末の場合0399）"
                                    lngEditRow = i
                                    lngEditCol = 3
                                    Exit Function
                                End If
                                ' Fails only when the day is outside 1–27 and is also not the text
                                ' "99"; 99 is itself out of range, so the second test is what lets
                                ' it through.
                                If Not (CInt(Mid$(Field, 3)) >= 1 And CInt(Mid$(Field, 3)) <= 27) And Mid$(Field, 3) <> "99" Then
                                    strMsg = "決算月日はmmddの形式で指定してください。日部分は01～27,99が指定できます(例：1月15日の場合0115、3月末の場合0399）"
                                    lngEditRow = i
                                    lngEditCol = 3
                                    Exit Function
                                End If
                            End If

                        ' The warning appears whenever this row changed, before the empty check,
                        ' and does not stop validation.
                        Case "ZEI_SANSYUTU"
                            MessageBox.Show("赤黒仕訳ありで会計連動をしている場合、税算出法を変更すると変更前に登録した" & vbCrLf &
                                            "伝票を修正・削除した時に会計側と消費税の不一致が発生する場合があります。" & vbCrLf &
                                            "ご注意ください",
                                            "運用設定",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ' Empty input writes ZEIKIN into column 2, not column 4, and the loop
                            ' moves on to the next row.
                            If Field = "" Then
                                sv.Cells(i, 2).Text = "ZEIKIN"
                            End If

                        Case "TAX_LAST_LINE_NO"
                            ' Same pattern: empty input writes 256 into column 2.
                            If Field = "" Then
                                sv.Cells(i, 2).Text = "256"
                            End If

                        Case "INP_MIN_YMD"
                            ' Bounds are compared as text, which orders same-length digit strings
                            ' such as yyyymmdd like dates; 20240101 against 20231231 fails. Both
                            ' ends of the range run the same test, so whichever row changed
                            ' catches the error.
                            If wInp_Min_Ymd > wInp_Max_Ymd Then
                                strMsg = "入力可能年月日の範囲が正しくありません"
                                lngEditRow = i
                                lngEditCol = 3
                                Exit Function
                            End If

                        Case "INP_MAX_YMD"
                            If wInp_Min_Ymd > wInp_Max_Ymd Then
                                strMsg = "入力可能年月日の範囲が正しくありません"
                                lngEditRow = i
                                lngEditCol = 3
                                Exit Function
                            End If

                        Case "INP_MIN_YMD_JYUHTU"
                            ' Same text comparison for the second date range, fed by the
                            ' first-pass values.
                            If wInp_Min_Ymd_Jyuhtu > wInp_Max_Ymd_Jyuhtu Then
                                strMsg = "入力可能年月日の範囲が正しくありません"
                                lngEditRow = i
                                lngEditCol = 3
                                Exit Function
                            End If

                        Case "INP_MAX_YMD_JYUHTU"
                            If wInp_Min_Ymd_Jyuhtu > wInp_Max_Ymd_Jyuhtu Then
                                strMsg = "入力可能年月日の範囲が正しくありません"
                                lngEditRow = i
                                lngEditCol = 3
                                Exit Function
                            End If

                        Case "NISSU_LOT_DISP"
                            ' Same pattern: empty input writes 180 into column 2.
                            If Field = "" Then
                                ' デフォルトを設定
                                sv.Cells(i, 2).Text = "180"
                            End If

                        Case "ZAIKO_KAISI_YMD"
                            ' Compares against m_Old_sZaikoKaisiYmd rather than column 2, so a row
                            ' counted as changed can still skip the prompt.
                            If Field <> m_Old_sZaikoKaisiYmd Then
                                ' The default button is No. Any answer but Yes leaves with -255
                                ' and nothing shown, because strMsg and the edit cell are still
                                ' unset.
                                If MessageBox.Show("開始在庫日が「" & Com06.Com06_DayFmt(m_Old_sZaikoKaisiYmd).PadLeft(8) & "」から" &
                                                   "「" & Com06.Com06_DayFmt(Field).PadLeft(8) & "」に変更されました。" & vbCrLf &
                                                   "この内容で更新してもよろしいですか？",
                                                   "運用設定",
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                   MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                                    Exit Function
                                End If
                            End If

                    End Select

                End If

            Next

            ' The rest of the Try body uses only the form's own controls, not the grid.
            sv = Nothing

            '----------------------------------------------------------------------
            '   入金伝票の振込型追加１の伝区略名が入力されているかをチェック
            '----------------------------------------------------------------------

            ' 1. チェックボックスOn
            If chkNykFuriDenku_Siyo_1.Checked Then
                ' テキストが空白 or 空文字列の場合
                If Me.txtNykFuriDenku_Rm_1.Text.Trim = "" Then
                    ' エラーメッセージを設定
                    strMsg = "入金伝区　振込型追加１の伝区略名を指定してください"
                    ' Each enabled slot needs a non-blank name, and the checks run in the order
                    ' 振込1, 振込2, 値引1, 値引2, stopping at the first blank. Exit Try reaches Finally
                    ' with no edit cell recorded, so only the plain message box appears.
                    Exit Try
                End If
            End If

            ' 2. チェックボックスOn
            If chkNykFuriDenku_Siyo_2.Checked Then
                ' テキストが空白 or 空文字列の場合
                If Me.txtNykFuriDenku_Rm_2.Text.Trim = "" Then
                    ' エラーメッセージを設定
                    strMsg = "入金伝区　振込型追加２の伝区略名を指定してください"
                    Exit Try
                End If
            End If

            '-------------------------------------------------
            '   入金伝票の値引型追加１の伝区略名が入力されているか
            '-------------------------------------------------

            ' 1. チェックボックスOn
            If chkNykNebiDenku_Siyo_1.Checked Then
                ' テキストが空白 or 空文字列の場合
                If Me.txtNykNebiDenku_Rm_1.Text.Trim = "" Then
                    ' エラーメッセージを設定
                    strMsg = "入金伝区　値引型追加１の伝区略名を指定してください"
                    Exit Try
                End If
            End If

            ' 2. チェックボックスOn
            If chkNykNebiDenku_Siyo_2.Checked Then
                ' テキストが空白 or 空文字列の場合
                If Me.txtNykNebiDenku_Rm_2.Text.Trim = "" Then
                    ' エラーメッセージを設定
                    strMsg = "入金伝区　値引型追加２の伝区略名を指定してください"
                    Exit Try
                End If
            End If

            '**************************************************************************

            '-------------------------------------------------------------------------
            ' 入金伝区の略名を変更したら、伝票の伝区略名も変わりますよ、のメッセージを表示
            '-------------------------------------------------------------------------
            ' ①～④にのうち、１つでも変更があれば出現。変更がなければ出現しない
            '   ① 振込型追加１の伝区略名
            '   ② 振込型追加２の伝区略名
            '   ③ 値引型追加１の伝区略名
            '   ④ 値引型追加２の伝区略名

            If (txtNykFuriDenku_Rm_1.Text.Trim <> CStr(Me.txtNykFuriDenku_Rm_1.Tag).Trim) _
               OrElse (txtNykFuriDenku_Rm_2.Text.Trim <> CStr(Me.txtNykFuriDenku_Rm_2.Tag).Trim) _
               OrElse (txtNykNebiDenku_Rm_1.Text.Trim <> CStr(Me.txtNykNebiDenku_Rm_1.Tag).Trim) _
               OrElse (txtNykNebiDenku_Rm_2.Text.Trim <> CStr(Me.txtNykNebiDenku_Rm_2.Tag).Trim) _
               Then

                ' Both sides are trimmed, so a change in leading or trailing spaces alone does not
                ' raise this prompt; declining exits with -255 and no further message.
                If MessageBox.Show("入金伝区の略名を変更すると過去伝票の伝区略名も変更されます。よろしいですか？",
                                   "運用設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Exit Try
                End If
            End If
            '*******************************************************************************************************

            '---------------------------------------------------------------------------------
            '   使用していた入金伝区を使用しないに変更すると過去伝票の修正不可を警告するメッセージを表示
            '---------------------------------------------------------------------------------
            ' ①～④にのうち、１つでもOn→Offの変更があれば出現。変更がなければ出現しない
            '
            ' ※ On：使用する、Off：使用しない
            '
            '   ①チェックボックス「使用する」　振込型追加１
            '   ②チェックボックス「使用する」　振込型追加２
            '   ③チェックボックス「使用する」　値引型追加１
            '   ④チェックボックス「使用する」　値引型追加２

            If (If(chkNykFuriDenku_Siyo_1.Checked, "1", "0") <> CStr(chkNykFuriDenku_Siyo_1.Tag) AndAlso chkNykFuriDenku_Siyo_1.Checked = False) _
               OrElse (If(chkNykFuriDenku_Siyo_2.Checked, "1", "0") <> CStr(chkNykFuriDenku_Siyo_2.Tag) AndAlso chkNykFuriDenku_Siyo_2.Checked = False) _
               OrElse (If(chkNykNebiDenku_Siyo_1.Checked, "1", "0") <> CStr(chkNykNebiDenku_Siyo_1.Tag) AndAlso chkNykNebiDenku_Siyo_1.Checked = False) _
               OrElse (If(chkNykNebiDenku_Siyo_2.Checked, "1", "0") <> CStr(chkNykNebiDenku_Siyo_2.Tag) AndAlso chkNykNebiDenku_Siyo_2.Checked = False) _
               Then

                ' Each term is true only for an unchecked box whose Tag is not "0", i.e. an On→Off
                ' change, so Off→On never prompts. For example, Tag "1" with the box now unchecked
                ' gives "0" <> "1" and not checked, and the question appears.
                If MessageBox.Show("使用していた入金伝区を使用しないに変更すると、その伝区を使用していた入金伝票の修正はできなくなります。よろしいですか？",
                                   "運用設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Exit Try
                End If
            End If

            '------------------------------------------------------------------------------
            'Web-Report　オプション
            '------------------------------------------------------------------------------
            If CStr(Me.cboWEB_REPORT_OPTION.SelectedItem.Tag) = "1" Then

                '--------------------------------------------------------------------------------------------------
                '　WebReport 契約者ＩＤ 入力チェック
                '　　・３文字以外の場合エラー
                '--------------------------------------------------------------------------------------------------
                If txtWEB_REPORT_OP_KeiyakuId.Text.Trim.Length <> 3 Then
                    ' Only the trimmed length is enforced here; the character set named in the
                    ' message is not checked.
                    strMsg = "WebReport契約者ＩＤは半角英数字３桁のみで指定してください。"
                    Exit Try
                End If

                '--------------------------------------------------------------------------------------------------
                '　WebReport サーバ名（またはDB名）　入力チェック
                '　　・５０文字を超える場合エラー
                '--------------------------------------------------------------------------------------------------
                If txtWEB_REPORT_OP_ServerNm.Text.Trim.Length > 50 OrElse txtWEB_REPORT_OP_DBNm.Text.Trim.Length > 50 Then
                    ' Either field longer than 50 characters after trimming fails with the same
                    ' message.
                    strMsg = "WebReport サーバ名（またはDB名）は半角英数字５０桁以内で指定してください。"
                    Exit Try
                End If

                '--------------------------------------------------------------------------------------------------
                '　上記入力チェック後、サーバおよび契約者ＩＤのデータが存在するか否かの確認処理
                '--------------------------------------------------------------------------------------------------
                Dim strCon As String = "Data Source=" + Me.txtWEB_REPORT_OP_ServerNm.Text.Trim + ";"
                ' The connection string is assembled from the trimmed server, database and user
                ' fields.
                strCon = strCon + "Initial Catalog=" + Me.txtWEB_REPORT_OP_DBNm.Text.Trim + ";"
                strCon = strCon + "User ID=" + Me.txtWEB_REPORT_OP_DBUserNm.Text.Trim + ";"
                strCon = strCon + "Password=YOUR_PASSWORD;"

                ' Each pass through this check replaces the shared MDL_C15_Main.gcnnWebReportOp
                ' with a new Com01, so other code reading that field afterwards sees this
                ' connection.
                MDL_C15_Main.gcnnWebReportOp = New Com01()

                ' A negative return means the connection string was rejected, and the object's
                ' ErrorMessage becomes the message shown.
                Dim iRet As Integer = MDL_C15_Main.gcnnWebReportOp.SetConnectionString(strCon, "")
                If iRet < 0 Then
                    strMsg = MDL_C15_Main.gcnnWebReportOp.ErrorMessage
                    Exit Try
                End If
                ' The log directory is assigned only once the connection string has been accepted.
                MDL_C15_Main.gcnnWebReportOp.m_logDir = FK01.gstrMyLogDirNm

                '--------------------------------------------------------------------------------------------------
                '　WebReport契約者マスターの検索処理
                '--------------------------------------------------------------------------------------------------
                iRet = OperatingSettings.GetKeiyakuRecord(Me.txtWEB_REPORT_OP_KeiyakuId.Text.Trim, strMsg)
                ' strMsg is handed to GetKeiyakuRecord; a negative result or a result of 15 stops
                ' the check, and whatever strMsg holds afterwards is shown by Finally.
                If iRet < 0 OrElse iRet = 15 Then
                    Exit Try
                End If

            End If


            ' Reached only when every check and prompt above has passed.
            FncErrCheck = 0

        Catch ex As Exception

            ' A StackTrace built here has this method as frame 0, so the message names this class
            ' and method after the exception text.
            Dim err1 As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + err1.GetMethod().ReflectedType.ToString() + vbCrLf + err1.GetMethod().Name

        Finally
            ' 利用者が訂正すれば復帰できる場合はセルの編集画面を自動で開く
            If (lngEditRow <> -1) And (lngEditCol <> -1) Then

                ' The form is re-enabled and the grid focused before the editor is opened on the
                ' failing cell, so the user can correct it directly.
                Me.Enabled = True
                Me.ActiveControl = spdMain

                ShowEditor(lngEditRow, lngEditCol)

                ' Clearing after showing stops the general block below from showing the same
                ' message twice.
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If

            End If

            ' Shows messages that have no edit cell: blank names, WebReport input, connection
            ' setup, GetKeiyakuRecord results and exceptions.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '******************************************************************************
    '* 機能   : 選択肢リストを作る
    '******************************************************************************
    Private Sub MakeSentakuList()

        ' Each section points list at a shared list in MDL_C15_Main, clears it and appends
        ' value/name pairs in display order; that order becomes the combo order in SetComboItem.
        Dim list As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList)
        ' One item variable is reused for every entry, and each section sets both value and nm
        ' before Add.
        Dim itm As MstDef.gtypValList

        Dim errMsg As String = ""

        '税算出法
        list = MDL_C15_Main.m_listZeiSansyutu
        ' Clearing first means a repeated call rebuilds each list rather than appending
        ' duplicates.
        list.Clear()
        itm.value = FKDef.genmZeiSansyutu.Denpyo
        itm.nm = "一括税"
        list.Add(itm)
        itm.value = FKDef.genmZeiSansyutu.Gyou
        itm.nm = "調整税"
        list.Add(itm)
        '税計算方法
        list = MDL_C15_Main.m_listZeiKeisan
        list.Clear()
        itm.value = FKDef.genmZeiKeisan.Ikkatu
        itm.nm = "請求(支払)時外税"
        list.Add(itm)
        itm.value = FKDef.genmZeiKeisan.DenpyoSoto
        itm.nm = "伝票毎外税"
        list.Add(itm)
        itm.value = FKDef.genmZeiKeisan.DenpyoUti
        itm.nm = "伝票毎内税"
        list.Add(itm)
        itm.value = FKDef.genmZeiKeisan.DenMeisaiSoto
        itm.nm = "伝票明細毎外税"
        list.Add(itm)
        itm.value = FKDef.genmZeiKeisan.Nasi
        itm.nm = "税計算なし"
        list.Add(itm)

        '課税区分
        MDL_C15_Main.m_listKazeiUriCd.Clear()
        MDL_C15_Main.m_listHikazeiUriCd.Clear()
        MDL_C15_Main.m_listKazeiSirCd.Clear()
        MDL_C15_Main.m_listHikazeiSirCd.Clear()
        ' The four tax-class lists were cleared above and are rebuilt from the tax master. Sales
        ' rows (ZEIBUN 1) go into both sales lists and purchase rows (ZEIBUN 2) into both purchase
        ' lists, so each pair ends up identical, and rows with any other ZEIBUN are dropped.
        Dim lstKazei As New List(Of CLS_M01_Kazei.gtypKazeiHd)
        MDL_C15_Main._taxCalculator.GetMstLst(lstKazei, False, errMsg, True)
        ' A read error is shown but does not stop the build; whatever lstKazei holds is still
        ' used.
        If errMsg <> "" Then
            MessageBox.Show(errMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        For i As Integer = 0 To lstKazei.Count - 1
            If lstKazei.Item(i).ZEIBUN = 1 Then '売上
                itm.value = lstKazei.Item(i).KAZEI
                itm.nm = lstKazei.Item(i).KAZEI_RM
                MDL_C15_Main.m_listKazeiUriCd.Add(itm)
                MDL_C15_Main.m_listHikazeiUriCd.Add(itm)
            ElseIf lstKazei.Item(i).ZEIBUN = 2 Then '仕入
                itm.value = lstKazei.Item(i).KAZEI
                itm.nm = lstKazei.Item(i).KAZEI_RM
                MDL_C15_Main.m_listKazeiSirCd.Add(itm)
                MDL_C15_Main.m_listHikazeiSirCd.Add(itm)
            End If
        Next
        '入力担当者区分
        list = MDL_C15_Main.m_listInpTanKbn
        list.Clear()
        itm.value = 0
        itm.nm = "マスター設定担当者"
        list.Add(itm)
        itm.value = 1
        itm.nm = "ログイン担当者"
        list.Add(itm)
        '有効在庫フラグ
        list = MDL_C15_Main.m_listYukoZaikoKbn
        list.Clear()
        itm.value = 0
        itm.nm = "含まない"
        list.Add(itm)
        itm.value = 1
        itm.nm = "含む"
        list.Add(itm)
        ' 特販単価区分
        list = MDL_C15_Main.m_listTokhinTankaKbn
        list.Clear()
        itm.value = FKDef.genmTokhinTankaKbn.NoUse
        itm.nm = "使用しない"
        list.Add(itm)
        itm.value = FKDef.genmTokhinTankaKbn.TokHin
        itm.nm = "得意先別商品単価を使用する"
        list.Add(itm)
        ' 商品単価区分
        list = MDL_C15_Main.m_listSirhinTankaKbn
        list.Clear()
        itm.value = FKDef.genmSirhinTankaKbn.NoUse
        itm.nm = "使用しない"
        list.Add(itm)
        itm.value = FKDef.genmSirhinTankaKbn.SirHin
        itm.nm = "仕入先別商品単価を使用する"
        list.Add(itm)
        ' 棚卸集計数区分
        list = MDL_C15_Main.m_listTanaSurKbn
        list.Clear()
        itm.value = 1
        itm.nm = "数量"
        list.Add(itm)
        itm.value = 2
        itm.nm = "重量"
        list.Add(itm)
        itm.value = 3
        itm.nm = "長さ"
        list.Add(itm)
        ' 棚卸金額方法
        list = MDL_C15_Main.m_listTanaHou
        list.Clear()
        itm.value = FKDef.genmTanaHou.StandardCost
        itm.nm = "標準原価"
        list.Add(itm)
        itm.value = FKDef.genmTanaHou.LastSir
        itm.nm = "最終仕入"
        list.Add(itm)
        itm.value = FKDef.genmTanaHou.SoukoMovingAvg
        itm.nm = "倉庫別移動平均"
        list.Add(itm)
        ' The fourth entry's value is the literal 3 rather than a genmTanaHou member.
        itm.value = 3
        itm.nm = "在庫単価"
        list.Add(itm)
        ' 最終仕入単価計算
        list = MDL_C15_Main.m_listCalcLastSirTnk
        list.Clear()
        itm.value = 0
        itm.nm = "明細入力単価"
        list.Add(itm)
        itm.value = 1
        itm.nm = "計算値"
        list.Add(itm)
        ' 原価計算方法
        list = MDL_C15_Main.m_listGenkaHou
        list.Clear()
        itm.value = FKDef.genmGenkaHou.StandardCost
        itm.nm = "標準原価"
        list.Add(itm)
        itm.value = FKDef.genmGenkaHou.LastSir
        itm.nm = "最終仕入"
        list.Add(itm)
        itm.value = FKDef.genmGenkaHou.SoukoMovingAvg
        itm.nm = "倉庫別移動平均"
        list.Add(itm)
        ' 在庫計上基準
        list = MDL_C15_Main.m_listZaikoKjn
        list.Clear()
        itm.value = 0
        itm.nm = "伝票発行日"
        list.Add(itm)
        itm.value = 1
        itm.nm = "配達(入出荷)日"
        list.Add(itm)
        ' 抽出初期表示事業所
        list = MDL_C15_Main.m_listKnskInitJigyou
        list.Clear()
        itm.value = 0
        itm.nm = "絞り込みなし"
        list.Add(itm)
        itm.value = 1
        itm.nm = "ログイン担当者の事業所"
        list.Add(itm)
        ' 抽出初期表示売上納入先
        list = MDL_C15_Main.m_listKnskInitUriNounyu
        list.Clear()
        itm.value = 0
        itm.nm = "絞り込みなし"
        list.Add(itm)
        itm.value = 1
        itm.nm = "事業所で絞込み"
        list.Add(itm)
        itm.value = 2
        itm.nm = "得意先で絞込み"
        list.Add(itm)
        ' 抽出初期表示売上品
        list = MDL_C15_Main.m_listKnskInitUriHin
        list.Clear()
        itm.value = 0
        itm.nm = "絞り込みなし"
        list.Add(itm)
        itm.value = 1
        itm.nm = "事業所で絞込み"
        list.Add(itm)
        itm.value = 2
        itm.nm = "得意先で絞込み"
        list.Add(itm)
        ' 抽出初期表示仕入先直送
        list = MDL_C15_Main.m_listKnskInitSirChokuso
        list.Clear()
        itm.value = 0
        itm.nm = "絞り込みなし"
        list.Add(itm)
        itm.value = 1
        itm.nm = "事業所で絞込み"
        list.Add(itm)
        itm.value = 2
        itm.nm = "仕入先で絞込み"
        list.Add(itm)
        ' 抽出初期表示仕入品
        list = MDL_C15_Main.m_listKnskInitSirHin
        list.Clear()
        itm.value = 0
        itm.nm = "絞り込みなし"
        list.Add(itm)
        itm.value = 1
        itm.nm = "事業所で絞込み"
        list.Add(itm)
        itm.value = 2
        itm.nm = "仕入先で絞込み"
        list.Add(itm)
        ' 商品数量小数点以下有効桁数
        list = MDL_C15_Main.m_listSyosuKeta
        list.Clear()
        ' These values are the strings "0" to "4", matching their display text.
        itm.value = "0"
        itm.nm = "0"
        list.Add(itm)
        itm.value = "1"
        itm.nm = "1"
        list.Add(itm)
        itm.value = "2"
        itm.nm = "2"
        list.Add(itm)
        itm.value = "3"
        itm.nm = "3"
        list.Add(itm)
        itm.value = "4"
        itm.nm = "4"
        list.Add(itm)
        '繰り返し回数 
        list = MDL_C15_Main.m_listPrdKaisoCount
        list.Clear()
        ' The values "1" to "5" are also stored as strings.
        itm.value = "1"
        itm.nm = "1"
        list.Add(itm)
        itm.value = "2"
        itm.nm = "2"
        list.Add(itm)
        itm.value = "3"
        itm.nm = "3"
        list.Add(itm)
        itm.value = "4"
        itm.nm = "4"
        list.Add(itm)
        itm.value = "5"
        itm.nm = "5"
        list.Add(itm)
        'する／しない
        list = MDL_C15_Main.m_listSuruSinai
        list.Clear()
        itm.value = "0"
        itm.nm = "しない"
        list.Add(itm)
        itm.value = "1"
        itm.nm = "する"
        list.Add(itm)
        'チェック区分
        list = MDL_C15_Main.m_listCheck3Type
        list.Clear()
        itm.value = FKDef.genmCheck3Type.Nasi
        itm.nm = "しない"
        list.Add(itm)
        itm.value = FKDef.genmCheck3Type.Warning
        itm.nm = "警告"
        list.Add(itm)
        itm.value = FKDef.genmCheck3Type.Err
        itm.nm = "エラー"
        list.Add(itm)

        'ファイルフォーマット
        list = MDL_C15_Main.m_listFbNyukinFormat
        list.Clear()
        itm.value = FKDef.genmFbNyukinFormat.nyusyu
        itm.nm = "入出金明細"
        list.Add(itm)
        itm.value = FKDef.genmFbNyukinFormat.nyufuri
        itm.nm = "振込入金明細"
        list.Add(itm)
        ' The same section fills a second list, offering remitter name or account data as the
        ' choice.
        list = MDL_C15_Main.m_listFbNyukinSearch
        list.Clear()
        itm.value = FKDef.genmFbNyukinSearch.irainin
        itm.nm = "振込依頼人名"
        list.Add(itm)
        itm.value = FKDef.genmFbNyukinSearch.koza
        itm.nm = "口座情報"
        list.Add(itm)
        ' メールサーバーセキュリティ
        list = MDL_C15_Main.m_listMailSecurity
        list.Clear()
        itm.value = FKDef.genmMailSecurity.StartTLS
        itm.nm = "STARTTLS"
        list.Add(itm)
        itm.value = FKDef.genmMailSecurity.SSL
        itm.nm = "SSL/TLS"
        list.Add(itm)

    End Sub

    ''' <summary>
    ''' Replaces the combo's items with one entry per list element, showing nm and keeping value in
    ''' the item's Tag. Code that reads the selection, such as the WebReport check's
    ''' CStr(SelectedItem.Tag), compares against that Tag.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        Dim i As Integer

        ' Clearing first leaves the combo empty when the list is empty.
        PO_Cbo.Items.Clear()

        For i = 0 To PI_List.Count - 1
            ' The name is shown left-aligned; the Tag is then set on the item just added, found as
            ' the last index.
            PO_Cbo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(PI_List(i).nm, "", ContentAlignment.MiddleLeft, False, True)))            'Comboに対象名称を入れる
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Tag = PI_List(i).value                                                                                      'Comboに対象値をタグに設定
        Next
    End Sub

End Class
