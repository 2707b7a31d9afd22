' Builds the SQL for the closing-target search, fills the spreadsheet from the search result, and
' drives the batch payment-closing run for the rows the user selects. Two query builders give the
' same three columns: one reads the supplier master with a zero slip count, and the other counts
' posted purchase slips per payee. SpdDataSetting maps m_Result(i) to spreadsheet row i, and
' ShowSankou, GetSankouBtnEnabled and SubSimeSyori rely on that mapping when they index m_Result
' by a selected row. So the spreadsheet must be filled from the current m_Result before a row is
' referenced or the closing is run. Each builder returns 0 with PO_Sql set, or -255 with PO_ErrMsg
' set.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_LS10_001
    Inherits FRM_COM01_001

    '検索結果用構造体

#Region "プロパティ"

    '選択された行

    'メンバー変数------------------------------------------------------
    '締日区分

    '進捗状況表示処理部品

#End Region

    '抽出データ設定
    Private Function MakeSqlRead_from_Mst(ByRef PO_Sql As String, _
                  ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Function MakeSqlRead_from_Mst"
        Const SQL_SELECT As String = "SELECT "
        Const SQL_FROM As String = "FROM "
        Const SQL_WHERE As String = "WHERE "

        ' The result stays -255 unless every step of the Try block finishes, so a nonzero return
        ' always comes with PO_ErrMsg filled by the Catch block.
        Dim nRet As Integer = -255

        Dim SQLStr As New System.Text.StringBuilder()

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            SQLStr.Length = 0
            SQLStr.AppendLine(SQL_SELECT)
            SQLStr.AppendLine(" M42.KAISYA_CD, M42.SIHSK_CD, ")
            ' A constant zero count gives this query the same column names as
            ' MakeSqlRead_from_Denpyo, which returns a real slip count under the same alias.
            SQLStr.AppendLine(" 0 AS DENPYO_CNT ")
            SQLStr.AppendLine(SQL_FROM)
            SQLStr.AppendLine(" M42_SIRSK AS M42 ")
            SQLStr.AppendLine(SQL_WHERE)
            ' Keeps only master rows whose payee code equals their own supplier code.
            SQLStr.AppendLine(" M42.SIHSK_CD = M42.SIRSK_CD AND ")
            SQLStr.AppendLine(" M42.SIYO_KBN = " & 1 & " AND ")
            SQLStr.AppendLine(" M42.GENKAKE_FL IN (" & 1 & ", " & 3 & ") AND ")
            ' The selected closing type is written as its integer enum value, so only suppliers of
            ' that closing type are returned.
            SQLStr.AppendLine(" M42.SIME_TYPE = " & CInt(m_nSimeType) & " AND ")

            'SH（集計）締日判定
            Select Case m_nSimeType
                ' For the weekly type, the weekday of the entered closing date picks a code from
                ' Monday 91 through Saturday 96. Sunday falls to Case Else and gives 97. For
                ' example, a Wednesday date produces SIME_YMD1 = 93.
                Case FKDef.genmSimeType.Syu
                    SQLStr.AppendLine(" (")
                    ' CType throws if txtSimeYmd.Value is not a Date; the Catch then returns -255
                    ' and no SQL.
                    Select Case CType(txtSimeYmd.Value, Date).DayOfWeek
                        Case DayOfWeek.Monday
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 91" & ")")
                        Case DayOfWeek.Tuesday
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 92" & ")")
                        Case DayOfWeek.Wednesday
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 93" & ")")
                        Case DayOfWeek.Thursday
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 94" & ")")
                        Case DayOfWeek.Friday
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 95" & ")")
                        Case DayOfWeek.Saturday
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 96" & ")")
                        Case Else
                            SQLStr.AppendLine("(" & "M42.SIME_YMD1 = 97" & ")")
                    End Select
                    ' Every condition line ends in AND, so the chain stays valid only because the
                    ' company-code line at the end carries no trailing AND.
                    SQLStr.AppendLine(") AND ")
                Case Else
                    'KS（旧）SH（新）LS（月日）締日判定
                    SQLStr.AppendLine(" (")
                    ' Takes two characters starting at zero-based index 6 of the converted date
                    ' string and turns them into an integer. For example, a pair "05" becomes 5,
                    ' so the leading zero is dropped before it is compared. The same day number is
                    ' matched against any of the three closing-day columns.
                    SQLStr.AppendLine("(" & "M42.SIME_YMD1 = " & CInt(Com06.Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ")" & " OR ")
                    SQLStr.AppendLine("(" & "M42.SIME_YMD2 = " & CInt(Com06.Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ")" & " OR ")
                    SQLStr.AppendLine("(" & "M42.SIME_YMD3 = " & CInt(Com06.Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ")")
                    SQLStr.AppendLine(") AND ")
            End Select

            '仕入先Fromコード
            If Trim(txtSihskCd_Fr.Text) <> "" Then
                ' Each optional filter is added only when its trimmed box is non-empty, but the
                ' untrimmed text is what gets compared. Single quotes are doubled so the value
                ' stays inside the SQL string literal.
                SQLStr.AppendLine(" M42.SIRSK_CD >= '" & Replace(txtSihskCd_Fr.Text, "'", "''") & "' AND ")
            End If
            '仕入先Toコード
            If Trim(txtSihskCd_To.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_CD <= '" & Replace(txtSihskCd_To.Text, "'", "''") & "' AND ")
            End If
            '仕入先分岐コード
            If Trim(txtSirskBnr.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_BNR_CD1 = '" & Replace(txtSirskBnr.Text, "'", "''") & "' AND ")
            End If
            '事業コード
            If cboJigyou.SelectedIndex > 0 Then
                SQLStr.AppendLine(" M42.JIGYOU_CD = '" & Trim(CStr(cboJigyou.SelectedItem.Tag)) & "' AND ")
            End If
            '担当者コード
            If Trim(txtTanCd.Text) <> "" Then
                SQLStr.AppendLine(" M42.EIG_TNT_CD = '" & Replace(txtTanCd.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分1
            If Trim(txtSirskKbn1.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN1 = '" & Replace(txtSirskKbn1.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分2
            If Trim(txtSirskKbn2.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN2 = '" & Replace(txtSirskKbn2.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分3
            If Trim(txtSirskKbn3.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN3 = '" & Replace(txtSirskKbn3.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分4
            If Trim(txtSirskKbn4.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN4 = '" & Replace(txtSirskKbn4.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分5
            If Trim(txtSirskKbn5.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN5 = '" & Replace(txtSirskKbn5.Text, "'", "''") & "' AND ")
            End If
            '会社コード
            SQLStr.AppendLine(" M42.KAISYA_CD = '" & gstrKaiCd & "' ")

            PO_Sql = SQLStr.ToString
            nRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            ' Frame 0 of a trace taken inside the Catch is this method, so the message adds the
            ' declaring type and the method name after the exception text.
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name
        End Try
        Return (nRet)

    End Function

    '抽出データ設定
    Private Function MakeSqlRead_from_Denpyo(ByRef PO_Sql As String, _
                  ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Function MakeSqlRead_from_Denpyo"
        Const SQL_SELECT As String = "SELECT "
        Const SQL_FROM As String = "FROM "
        Const SQL_WHERE As String = "WHERE "

        Dim nRet As Integer = -255

        Dim SQLStr As New System.Text.StringBuilder()

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            SQLStr.Length = 0
            SQLStr.AppendLine(SQL_SELECT)
            SQLStr.AppendLine(" D31.KAISYA_CD, D31.SIHSK_CD, ")
            ' Counts slip headers per payee; the GROUP BY at the end makes this one row per
            ' company and payee.
            SQLStr.AppendLine(" COUNT(D31.DATA_NO) AS DENPYO_CNT ")
            SQLStr.AppendLine(SQL_FROM)
            SQLStr.AppendLine(" D31_SIR_HD AS D31 ")
            ' The join on company and supplier code lets the master filters below (branch,
            ' business, staff, categories) apply to each slip's payee.
            SQLStr.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
            SQLStr.AppendLine("  (D31.KAISYA_CD = M42.KAISYA_CD AND ")
            SQLStr.AppendLine("   D31.SIHSK_CD = M42.SIRSK_CD) ")
            SQLStr.AppendLine(SQL_WHERE)
            SQLStr.AppendLine(" D31.GENKAKE_FL IN (" & 1 & ", " & 3 & ") AND ")
            SQLStr.AppendLine(" D31.KEIJO_FL = " & 1 & " AND ")
            ' The closing date is compared as the string that Com06_DDto99 returns, so the slip
            ' column must hold that same format to match.
            SQLStr.AppendLine(" D31.SIME_YMD = '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
            SQLStr.AppendLine(" M42.SIYO_KBN = " & 1 & " AND ")
            SQLStr.AppendLine(" M42.SIME_TYPE = " & CInt(m_nSimeType) & " AND ")

            '仕入先Fromコード
            If Trim(txtSihskCd_Fr.Text) <> "" Then
                ' The range filters use D31.SIHSK_CD here, which the join makes equal to
                ' M42.SIRSK_CD, the column the master query filters on.
                SQLStr.AppendLine(" D31.SIHSK_CD >= '" & Replace(txtSihskCd_Fr.Text, "'", "''") & "' AND ")
            End If
            '仕入先Toコード
            If Trim(txtSihskCd_To.Text) <> "" Then
                SQLStr.AppendLine(" D31.SIHSK_CD <= '" & Replace(txtSihskCd_To.Text, "'", "''") & "' AND ")
            End If
            '仕入先分岐コード
            If Trim(txtSirskBnr.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_BNR_CD1 = '" & Replace(txtSirskBnr.Text, "'", "''") & "' AND ")
            End If
            '事業コード
            If cboJigyou.SelectedIndex > 0 Then
                SQLStr.AppendLine(" M42.JIGYOU_CD = '" & Trim(CStr(cboJigyou.SelectedItem.Tag)) & "' AND ")
            End If
            '担当者コード
            If Trim(txtTanCd.Text) <> "" Then
                SQLStr.AppendLine(" M42.EIG_TNT_CD = '" & Replace(txtTanCd.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分1
            If Trim(txtSirskKbn1.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN1 = '" & Replace(txtSirskKbn1.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分2
            If Trim(txtSirskKbn2.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN2 = '" & Replace(txtSirskKbn2.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分3
            If Trim(txtSirskKbn3.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN3 = '" & Replace(txtSirskKbn3.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分4
            If Trim(txtSirskKbn4.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN4 = '" & Replace(txtSirskKbn4.Text, "'", "''") & "' AND ")
            End If
            '仕入先区分5
            If Trim(txtSirskKbn5.Text) <> "" Then
                SQLStr.AppendLine(" M42.SIRSK_KBN5 = '" & Replace(txtSirskKbn5.Text, "'", "''") & "' AND ")
            End If
            '会社コード
            SQLStr.AppendLine(" D31.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Grouping on the same two columns it selects keeps the result shape the same as
            ' MakeSqlRead_from_Mst.
            SQLStr.AppendLine("GROUP BY ")
            SQLStr.AppendLine(" D31.KAISYA_CD, D31.SIHSK_CD ")

            PO_Sql = SQLStr.ToString
            nRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name
        End Try
        Return (nRet)

    End Function


    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Function SpdDataSetting"
        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '２行目から抽出データを設定
            spd1_Main.RowCount = m_Result.Length
            For i As Integer = 0 To m_Result.Length - 1

                SpdComm.SetCellValue_String(spd1_Main, i, colIdx.SIHSK_CD, m_Result(i).SIHSK_CD)
                SpdComm.SetCellValue_String(spd1_Main, i, colIdx.SIHSK_NM1, m_Result(i).SIHSK_NM1)
                SpdComm.SetCellValue_String(spd1_Main, i, colIdx.SIHSK_NM2, m_Result(i).SIHSK_NM2)
                SpdComm.SetCellValue_Integer(spd1_Main, i, colIdx.DENPYO_CNT, m_Result(i).DENPYO_CNT)
                SpdComm.SetCellValue_String(spd1_Main, i, colIdx.SHA_SIM_YMD, Com06.Com06_DayFmt(Com06.Com06_99toDD(m_Result(i).SHA_SIM_YMD)))
                ' Both dates are compared as converted strings. When the entered closing date is
                ' on or before the supplier's previous closing date (equal dates included), the
                ' row is drawn in OrangeRed as a warning.
                If Com06.Com06_DDto99(txtSimeYmd.Text) <= Com06.Com06_DDto99(m_Result(i).SHA_SIM_YMD) Then
                    spd1_Main.Rows(i).ForeColor = Color.OrangeRed
                End If
            Next i

            nRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name
        End Try
        Return (nRet)

    End Function

    '参照ボタンクリック.
    Private Sub ShowSankou()

        Const THIS_METHOD_NAME As String = "Sub ShowSankou"
        Dim strMsg As String = ""

        Dim nRow As Integer

        Dim blnEnable As Boolean

        Dim frm As FRM_LS10_002 = Nothing

        Try

            ' The call returns False unless exactly one single-row range is selected; in that case
            ' the method exits without opening the dialog.
            blnEnable = Me.GetSankouBtnEnabled(nRow)

            If blnEnable = True Then
                ' The shared reference info is filled before FRM_LS10_002 is created, from the
                ' selected result row and the entered closing date.
                With g_SansyoInfo '参照用
                    .SIHSK_CD = m_Result(nRow).SIHSK_CD
                    .SIHSK_RM = m_Result(nRow).SIHSK_RM
                    .KON_SIME_YMD = txtSimeYmd.Text
                    .ST_SHZN_YMD = m_Result(nRow).ST_SHZN_YMD '締処理時現在仮払消費税
                    .ST_SHZN_KIN = m_Result(nRow).ST_SHZN_KIN '締処理時金額
                End With
            Else
                Exit Sub
            End If

            '設定クラスのインスタンス作成
            frm = New FRM_LS10_002()

            '子フォームが閉じられた時
            If frm.DialogResult = DialogResult.Abort Then
                Exit Sub
            End If

            frm.ShowDialog(Me)

            ' Disposing here and clearing frm keeps the Finally block from disposing the dialog a
            ' second time.
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name

        Finally

            '設定クラスのリソースを解放
            If Not (frm Is Nothing) Then
                Try
                    ' Errors from disposal are swallowed so they cannot replace or hide the
                    ' message in strMsg.
                    Call frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    'スプレッドの全選択解除.
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Const THIS_METHOD_NAME As String = "Sub SelectRowsAllOrNone"
        Dim strMsg As String = ""

        Try
            With spd1_Main
                If PI_Select Then
                    ' Clearing first makes the full-sheet range replace any earlier ranges, not
                    ' add to them.
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        ' AddSelection takes a start row and column and then counts, so this
                        ' covers every row and column. It is skipped on an empty sheet.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    '参照ボタンの使用可否.
    Private Function GetSankouBtnEnabled(ByRef PO_TargetRow As Integer) As Boolean

        Const THIS_METHOD_NAME As String = "Function GetSankouBtnEnabled"
        Dim nRet As Boolean = False
        Dim strMsg As String = ""

        Try
            ' Reset to 0 so a False result always comes back with row 0.
            PO_TargetRow = 0
            ' True only for exactly one selection range spanning exactly one row, however many
            ' columns it covers. Several ranges, or one range of several rows, give False.
            If spd1_Main.SelectionCount = 1 Then
                Dim selections As CellRange() = spd1_Main.GetSelections()
                If selections(0).RowCount = 1 Then
                    PO_TargetRow = selections(0).Row
                    nRet = True
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return (nRet)

    End Function

    ''' <summary>
    ''' Runs the closing for the selected rows. It builds the work table, starts a transaction, and
    ''' then either writes only the collection schedule (collection-only checkbox) or locks and
    ''' re-checks the supplier master, recalculates lump-sum tax slips, writes the schedule,
    ''' replaces the payment data and updates the master. It commits once at the end; any early exit
    ''' or exception reaches Finally, which rolls back, closes the progress form, re-enables the
    ''' screen, moves focus and shows strMsg.
    ''' </summary>
    Private Sub SubSimeSyori()

        Const THIS_METHOD_NAME As String = "Sub SubSimeSyori"

        '戻り値
        Dim strMsg As String = ""

        Dim enErrSQL As Com01Def.Com01Err

        'サーバー時刻格納用
        Dim strOutsimedate As String

        Dim blnInTrans As Boolean = False

        Dim warstr As String = ""

        Dim SQLStr As New System.Text.StringBuilder()
        Dim frcs As Control = Nothing

        Try

            '進捗表示プログレスバーの生成
            If chkKaisyuOnly.Checked = True Then
                '処理中に表示するメンバ名をセット
                With Me
                    ' The collection-only run registers one progress step; the full run registers
                    ' four.
                    .m_frmSyori = New FRM_COM09_001(Me, True, "支払締切ワーク作成", "支払予定データの作成")
                End With
            Else
                '処理中に表示するメンバ名をセット
                With Me
                    .m_frmSyori = New FRM_COM09_001(Me, True, "支払締切ワーク作成", "一括税伝票の作成", "支払予定データの作成", "仕入先M更新")
                End With
            End If

            '画面をディセーブル
            Me.Enabled = False

            ' The list is rebuilt from the current selections by indexing m_Result with
            ' spreadsheet rows. A row covered by two selection ranges is added twice.
            m_SelLst.Clear()

            Dim selections As CellRange() = spd1_Main.GetSelections()

            For Each sel As CellRange In selections
                For r As Integer = sel.Row To sel.Row + sel.RowCount - 1
                    Call m_SelLst.Add(m_Result(r))
                Next
            Next

            '選択行の数が０なら、メッセージを表示して処理終了
            If m_SelLst.Count < 1 Then
                strMsg = "選択されていません。"
                Exit Sub
            End If

            ' Logs the run with the entered closing date only after at least one row is confirmed
            ' selected.
            FK01.FK01_WriteOpeLog("実行", "支払締切日: " & txtSimeYmd.Text)

            'システム日付を取得
            strOutsimedate = FK01.gcnnMain.GetSvrTime(False)

            '初期値を書き込み
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd", txtSimeYmd.Text)

            'ＬＳ１０_支払締日（２）作成
            m_frmSyori.ShowProgress(0, 0, 1)
            ' The work table is built before BeginTrans, so this step happens outside the
            ' transaction that Finally rolls back.
            If Me.MakeWLS10_SIHA_SIME_2(strMsg) <> 0 Then
                Exit Sub
            End If
            m_frmSyori.CountUp(0)

            enErrSQL = FK01.gcnnMain.BeginTrans
            If enErrSQL <> 0 Then
                strMsg = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If

            ' This flag tells Finally to roll back on any early exit; it is cleared right after
            ' each Commit so a committed run is not rolled back.
            blnInTrans = True

            ' The collection-only path refreshes the server time, writes only the R23 schedule
            ' data, commits, and returns to condition mode with focus on the closing-type panel.
            If chkKaisyuOnly.Checked = True Then
                'システム日付を取得
                strOutsimedate = FK01.gcnnMain.GetSvrTime(False)

                'ＲＫ23_見込（計上済）データ更新
                m_frmSyori.ShowProgress(1, 0, 1)
                If Me.Insert_R23_KESAI_YOTEI(strOutsimedate, strMsg) <> 0 Then
                    Exit Sub
                End If

                FK01.gcnnMain.Commit()
                blnInTrans = False

                Call SubChangeMode(FRM_LS10_001.MyMode.Joken)
                frcs = pnlSimeType

                Exit Sub
            End If

            SQLStr.Length = 0
            ' The UPDLOCK hint (SQL Server) locks the master rows of suppliers flagged in the work
            ' table for this terminal and company until the transaction ends.
            SQLStr.AppendLine("SELECT SIRSK_CD, CNTER FROM M42_SIRSK WITH (UPDLOCK) ")
            SQLStr.AppendLine("WHERE ")
            SQLStr.AppendLine(" SIRSK_CD IN ")
            SQLStr.AppendLine("   (SELECT SIHSK_CD AS SIRSK_CD FROM WLS10_SIHA_SIME_2 ")
            SQLStr.AppendLine("    WHERE ")
            SQLStr.AppendLine("     DATA_FL = " & 1 & " AND ")
            SQLStr.AppendLine("     TANID = '" & FK01.gstrTanmatu & "' AND ")
            SQLStr.AppendLine("     KAISYA_CD = '" & FK01.gstrKaiCd & "') AND ")
            SQLStr.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            Dim dsW_M42 As New System.Data.DataSet
            enErrSQL = FK01.gcnnMain.ExecuteAdapter(SQLStr.ToString(), dsW_M42, "")

            Select Case enErrSQL
                Case Com01Def.Com01Err.OK
                    ' Each selected row must still exist in the locked master and carry the same
                    ' CNTER value read at search time. For example, a row read with CNTER 5 that
                    ' is now 6 aborts the run, and everything is rolled back.
                    For i As Integer = 0 To m_SelLst.Count - 1
                        Dim drs() As System.Data.DataRow = dsW_M42.Tables(0).Select("SIRSK_CD = '" & m_SelLst(i).SIHSK_CD & "' ")
                        If drs.Length = 0 Then
                            strMsg = "対象の仕入先は既に削除されています" & vbNewLine & _
                                     "再度検索から行ってください"
                            Exit Sub
                        End If
                        If CInt(drs(0).Item("CNTER")) <> m_SelLst(i).CNTER Then
                            strMsg = "対象の仕入先マスタに対して他の処理から更新が行われています" & vbNewLine & _
                                     "(仕入先マスタ　仕入先コード[" & m_SelLst(i).SIHSK_CD & "])" & vbNewLine & _
                                     "再度検索から行ってください"
                            Exit Sub
                        End If
                    Next
                ' Lock timeout, missing rows and any other failure each set their own message and
                ' exit before anything has been written in the transaction.
                Case Com01Def.Com01Err.LockErr
                    strMsg = "他の処理で処理中のため更新できません（タイムアウト）" & vbNewLine & _
                             "再度検索から行ってください"
                    Exit Sub
                Case Com01Def.Com01Err.Inv
                    strMsg = "対象の仕入先は既に削除されています" & vbNewLine & _
                             "再度検索から行ってください"
                    Exit Sub
                Case Else
                    strMsg = "仕入先マスタのロックに失敗しました" & vbNewLine & _
                             "再度検索から行ってください"
                    Exit Sub
            End Select

            '一括税伝票の再計算
            If chkNotRecalc_IkkatuZei.Checked = False Then
                If Me.UpdateIkkatuZeiDenpyo_Ikkatu(strOutsimedate, warstr, strMsg) <> 0 Then
                    Exit Sub
                End If
            End If

            'ＲＫ23_見込（計上済）データ更新
            If Me.Insert_R23_KESAI_YOTEI(strOutsimedate, strMsg) <> 0 Then
                Exit Sub
            End If

            '締め後は今まであった支払データを削除する
            m_frmSyori.ShowProgress(3, 0, 1)
            ' The existing payment data for the company is deleted before the new rows are
            ' inserted, inside the same transaction, so a later failure restores it.
            If Delete_LS10_SIHA(gstrKaiCd, strMsg) <> 0 Then
                Exit Sub
            End If

            If Me.Insert_LS10_SIHA_Ikkatu(strOutsimedate, strMsg) <> 0 Then
                Exit Sub
            End If

            '仕入先マスタ更新
            If Me.Update_M42_SIRSK_Ikkatu(strOutsimedate, strMsg) <> 0 Then
                Exit Sub
            End If

            m_frmSyori.CountUp(3)

            'プログレスバー更新と停止ボタンのキャンセル
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました"
                Exit Sub
            End If

            FK01.gcnnMain.Commit()
            blnInTrans = False

            ' Warnings appear only on the success path, after the commit.
            If warstr <> "" Then
                MessageBox.Show(warstr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Call SubChangeMode(FRM_LS10_001.MyMode.Joken)
            ' On success focus goes to the closing-type panel; on failure frcs stays Nothing and
            ' Finally focuses the control after pnlJoken1.
            frcs = pnlSimeType

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbNewLine + st.GetFrame(0).GetMethod().Name

        Finally
            ' Any exit while the transaction is open, normal or by exception, ends in RollBack
            ' here.
            If blnInTrans Then
                FK01.gcnnMain.RollBack()
                blnInTrans = False
            End If

            '進捗表示プログレスバークローズ
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True

            Try
                ' A Panel or GroupBox is not focused itself; SelectNextControl moves to the next
                ' tab-stop control inside or after it. Focus errors are swallowed.
                If frcs IsNot Nothing AndAlso frcs.Enabled Then
                    Select Case True
                        Case TypeOf frcs Is Panel, TypeOf frcs Is GroupBox
                            Call Me.SelectNextControl(frcs, True, True, True, True)
                            Call Me.ActiveControl.Focus()
                        Case Else
                            Call frcs.Focus()
                    End Select
                Else
                    Call Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Call Me.ActiveControl.Focus()
                End If
                frcs = Nothing
            Catch ex As Exception
            End Try

            ' The message is shown last, after the progress form is closed and the screen is
            ' enabled again, so the user can answer it.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

End Class
