' Builds the payables-ledger grid of this form on spdMain and persists the form's output options
' in the program's INI file under the form's name. ReadIni fills m_Joken from the INI file,
' falling back to defaults where a key cannot be read. WriteIni writes the same keys back.
' AddSpdRow always appends a pair of rows, styled, colour-banded and ruled. AddRowMeisai,
' AddRowKei and AddRowKurikosi each call it first and then fill that pair: a detail line, a slip
' or grand total from m_denKei or m_sirKei, or a carry-forward line. The Add methods return 0, or
' -255 with the error text in PO_ErrMsg, so callers test for a result below 0.
Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

    '＜Ｃｏｎｓｔ定数＞
    '-- スプレッドスタイル定義 --

    '-- ｽﾌﾟﾚｯﾄﾞ項目数 --

    '＜ユーザー定義変数＞
    '-- 伝票計 --
    '-- 仕入先計 --

    '''=========================================================
    '''<summary>
    '''　INIファイルから入力必須情報を読み込む
    '''</summary>
    Private Function ReadIni() As Integer

        Const subject As String = "ReadIni"
        Dim wkMsg As String = ""
        Dim wkStr As String = ""
        ' Stays -255 unless every key is processed without an exception, so 0 means the whole read
        ' finished.
        Dim ret As Integer = -255

        Try
            ' Com05_IniGet returns 0 on success and puts the value in wkStr; on failure
            ' ZeiSyutuHou keeps whatever m_Joken already held, unlike the keys below, which get
            ' explicit defaults.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", wkStr) = 0 Then
                ' CType from a String to an enum parses it as a number, so "1" becomes the member
                ' with value 1; a non-numeric value throws, jumps to Catch, and the keys after it
                ' are not read.
                m_Joken.ZeiSyutuHou = CType(wkStr, genmZeiSansyutu)
            End If

            ' VB's And does not short-circuit, but the result is still True only when the read
            ' succeeds and the value is exactly "1"; any other value, including "0", or a failed
            ' read gives False.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", wkStr) = 0 And
                wkStr = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", wkStr) = 0 And
                wkStr = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", wkStr) = 0 And
                wkStr = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", wkStr) = 0 And
                wkStr = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            ' wkStr is shared by all reads, but each assignment here happens only after a
            ' successful read, so a stale value from an earlier key is never used.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "DenKei", wkStr) = 0 Then
                m_Joken.DenKei = wkStr
            Else
                m_Joken.DenKei = DenpyoKei.Both
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jisya", wkStr) = 0 Then
                m_Joken.Jisya = wkStr
            Else
                m_Joken.Jisya = JisyaSyuturyoku.Ari '初期表示は「有」
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Bikou", wkStr) = 0 Then
                m_Joken.Bikou_Up = wkStr
            Else
                m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki '初期表示は「直送先」
            End If

            '○終了処理
            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class's type name and the method name.
            Dim objStackTrace = New StackTrace()  ' スタックトレースオブジェクトのインスタンス作成
            Dim objStackFrame = objStackTrace.GetFrame(0)   ' スタックフレームオブジェクトの取得 
            wkMsg = ex.Message & vbCrLf & vbCrLf &
                    objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name   'エラー内容
        Finally
            ' Because the message box is shown in Finally, it appears only when the Catch set
            ' wkMsg; a normal run leaves wkMsg empty and shows nothing.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Callers get 0 on success or -255 after an exception has already been reported to the
        ' user.
        Return ret
    End Function

    '''=========================================================
    '''<summary>
    '''　INIファイルへ画面情報を保存する
    '''</summary>
    Private Function WriteIni() As Integer

        Const subject As String = "WriteIni"
        Dim wkMsg As String = ""
        Dim ret As Integer = -255

        ' ZeiSyutuHou is saved from the combo box's SelectedIndex rather than m_Joken. ReadIni
        ' casts that number back to genmZeiSansyutu, so the combo's item order must match the
        ' enum's numeric values.
        Try

            '-- 消費税計算方法（0:請求書単位、1:伝票単位）
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", cboZeiSyutuHou.SelectedIndex)

            ' Flags are stored as "1" or "0", the only form ReadIni turns back into True; it
            ' treats "0" and every other value as False.
            If m_Joken.Jogai_Hassei0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If

            If m_Joken.Jogai_StartZan0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If

            If m_Joken.Jogai_EndZan0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If

            If m_Joken.Jogai_All0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            ' These three values are written as they are, and ReadIni reads them back into the
            ' same m_Joken fields.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "DenKei", m_Joken.DenKei)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jisya", m_Joken.Jisya)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Bikou", m_Joken.Bikou_Up)


            '○終了処理
            ret = 0

        Catch ex As Exception
            Dim objStackTrace = New StackTrace()  ' スタックトレースオブジェクトのインスタンス作成
            Dim objStackFrame = objStackTrace.GetFrame(0)   ' スタックフレームオブジェクトの取得 
            wkMsg = ex.Message & vbCrLf & vbCrLf &
                    objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name   'エラー内容
        Finally
            ' Errors are shown here and not rethrown, so a failed save still lets the caller
            ' continue, with -255 returned.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    '''=========================================================
    '''<summary>
    '''　スプレッドに１行追加する
    '''</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=エラー</returns>
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer

        '(NOTICE)
        'Spread上に（当月繰越）,（計）を表示するため１行ではなく２行追加する

        Const subject As String = "AddSpdRow"

        Dim sv As FarPoint.Win.Spread.SheetView
        Dim nextRow As Integer
        Dim pastRow As Integer
        Dim ret As Integer = -255

        Try

            '○初期処理
            PO_ErrMsg = ""

            '●スプレッド更新前の最終行位置を退避
            sv = spdMain.ActiveSheet
            ' The old row count is also the index of the first new row. For example, 4 rows before
            ' the call means rows 4 and 5 are added.
            pastRow = sv.RowCount

            '●スプレッドに１行追加
            '  "NextRow"が１行追加後の最終行位置。そこに１行追加
            '  一番下の行が（計）("NextRow"+1)
            sv.RowCount += 2
            ' Every cell of both new rows first gets the plain text style and popup notes; the
            ' cell-specific styles below then override chosen columns.
            sv.Cells(pastRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            sv.Cells(pastRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).NoteStyle = FarPoint.Win.Spread.NoteStyle.PopupNote
            ' After adding two rows, RowCount - 2 equals pastRow: the upper row of the pair
            ' (carry-forward position), with nextRow + 1 the lower (total) row.
            nextRow = sv.RowCount - 2   '（当月繰越)のセル位置

            ' The upper row holds line number, amount-or-tax text and money values; the lower row
            ' holds quantity, unit price and the amount and balance columns, hence the different
            ' styles per row.
            sv.Cells(nextRow, 1).StyleName = C_STYLENAME_TEXT_RIGHT
            sv.Cells(nextRow + 1, 0).StyleName = C_STYLENAME_TEXT_RIGHT
            sv.Cells(nextRow, 7).StyleName = C_STYLENAME_TEXT_RIGHT
            sv.Cells(nextRow, 4).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow, 6).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow + 1, 4).StyleName = C_STYLENAME_SUR
            sv.Cells(nextRow + 1, 6).StyleName = C_STYLENAME_TANKA
            sv.Cells(nextRow + 1, 7).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow + 1, 8).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow + 1, 9).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow + 1, 10).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow + 1, 11).StyleName = C_STYLENAME_CURRENCY
            sv.Cells(nextRow + 1, C_DSN_COLS_KESINASI_ZANNASI).StyleName = C_STYLENAME_TEXT_CENTER
            ' The lower row's column 2 spans two columns so the item name or total label can run
            ' across column 3; the upper row's column 12 spans 12 and 13 for the remarks.
            sv.Cells(nextRow + 1, 2).ColumnSpan = 2
            sv.Cells(nextRow, 12).ColumnSpan = 2

            '背景色は白とライトブルーの交互
            If pastRow = 0 Then
                ' Both new rows always take the same colour, so banding alternates per two-row
                ' record, not per grid row.
                sv.Cells(pastRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).BackColor = Color.White
            Else
                ' The colour of column 1 in the last existing row decides the next band: light
                ' blue before gives white, anything else, including a total row's own colour,
                ' gives light blue.
                If sv.Cells(pastRow - 1, 1).BackColor = gcolorLightBlue Then
                    sv.Cells(pastRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).BackColor = Color.White
                Else
                    sv.Cells(pastRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            End If

            '●罫線の設定
            '罫線の再描画
            If (SpdWriteKeisen(False, pastRow, 0, 2, sv.ColumnCount, True, False, False, False) < 0) Then GoTo STP_EXIT

            'スプレッドのオブジェクト解放
            sv = Nothing

            '○終了処理
            ret = 0

        Catch ex As Exception
            Dim objStackTrace = New StackTrace()  ' スタックトレースオブジェクトのインスタンス作成
            Dim objStackFrame = objStackTrace.GetFrame(0)   ' スタックフレームオブジェクトの取得 
            ' The catch does not rethrow; ret stays -255 and the message goes to the caller
            ' through PO_ErrMsg.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name   'エラー内容
        End Try

' A negative result from SpdWriteKeisen also lands here with ret still -255, after the rows have
' already been added and coloured.
STP_EXIT:
        Return ret
    End Function

    '''=========================================================
    '''<summary>
    '''　明細行の１行をスプレッドに設定する
    '''</summary>
    '''<param name="PI_row">(OUT)スプレッド設定用のデータ行</param>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=エラー</returns>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        Const subject As String = "AddRowMeisai"

        Dim sv As FarPoint.Win.Spread.SheetView
        Dim nextRow As Integer
        Dim ret As Integer = -255

        Try

            '○初期処理
            PO_ErrMsg = ""

            '●スプレッド更新前の最終行位置(新しい行の開始位置)を退避
            sv = spdMain.ActiveSheet
            ' AddSpdRow appends the two rows this method fills; if it fails, no cells are written
            ' and its error text is passed up in PO_ErrMsg.
            If (AddSpdRow(PO_ErrMsg)) < 0 Then GoTo STP_EXIT

            '  "NextRow"が１行追加後の最終行位置（（計))。そこに１行追加
            '  (NOTICE) 表示は、開始位置が当月繰越、その次が（計)
            nextRow = sv.RowCount - 2   '（当月繰越)のセル位置

            ' LineSu counts lines of the current slip; the date and slip number are written only
            ' when it reaches 1. This method only increments it and never resets it.
            m_denKei.LineSu += 1

            ' DATA_TYPE "1" is an incoming slip line with quantity, price, tax and balance; every
            ' other value takes the payment layout, which shows only the payment amount in column
            ' 10.
            If CStr(PI_row.Item("DATA_TYPE")) = "1" Then
                '***** 入荷伝票行の場合 *****

                '日付は１行目だけ表示
                If m_denKei.LineSu = 1 Then
                    sv.Cells(nextRow, 0).Text = Com06_DayFmt(PI_row.Item("DEN_YMD"))
                End If
                sv.Cells(nextRow, 1).Value = PI_row.Item("LINE_NO")
                sv.Cells(nextRow, 2).Text = PI_row.Item("HIN_CD")
                sv.Cells(nextRow, 3).Text = PI_row.Item("KIKAKU")
                sv.Cells(nextRow, 5).Value = CStr(PI_row.Item("HIN_SYU_RM"))
                ' Column 8 joins the tax class label and the rate. For example, label X with rate
                ' 10 gives "X 10%". A rate of 0 leaves just the label and a trailing space.
                sv.Cells(nextRow, 8).Value = CStr(PI_row.Item("SIR_KAZEI_RM")) & " " & If(CInt(PI_row.Item("SIR_ZEIRIT")) = 0, "", CStr(PI_row.Item("SIR_ZEIRIT")) & "%")

                '-- 備考 --
                If m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki Then
                    If CInt(PI_row.Item("LINE_NO")) = 1 Then
                        sv.Cells(nextRow, 12).Text = PI_row.Item("CHOKUSO_NM1") '直送先１補足行
                    End If
                Else
                    If CInt(PI_row.Item("LINE_NO")) = 1 Then
                        sv.Cells(nextRow, 12).Text = Trim(PI_row.Item("SIRSK_CD")) & " " & Trim(PI_row.Item("SIRSK_RM"))
                    End If
                End If

                sv.Cells(nextRow, 14).Value = PI_row.Item("DATA_TYPE") ' データ識別（入荷伝票)

                '２行目以降のデータを設定
                If m_denKei.LineSu = 1 Then
                    sv.Cells(nextRow + 1, 0).Text = PI_row.Item("DEN_NO")
                End If
                sv.Cells(nextRow + 1, 1).Text = PI_row.Item("DENKU_RM")
                sv.Cells(nextRow + 1, 2).Text = PI_row.Item("HIN_NM1")
                sv.Cells(nextRow + 1, 4).Value = PI_row.Item("SUR")
                sv.Cells(nextRow + 1, 5).Text = PI_row.Item("TANI_NM")
                sv.Cells(nextRow + 1, 6).Value = PI_row.Item("TANKA")
                ' Column 7 placement: TAX_PROC_FL 2 or 9 puts the amount on the lower row.
                ' Otherwise, a line whose LINE_NO equals gunyTAX_LAST_LINE_NO shows only tax on
                ' the upper row, lump tax under Denpyo and SIR_ZEI under the other method. Other
                ' lines show the amount below, and under the non-Denpyo method also their own tax
                ' above. Format with "#,##0" turns 12345 into "12,345".
                If CInt(PI_row.Item("TAX_PROC_FL")) = 2 Or CInt(PI_row.Item("TAX_PROC_FL")) = 9 Then
                    '内税:課税 or 外税:課税
                    sv.Cells(nextRow + 1, 7).Value = PI_row.Item("SIR_KIN")

                ElseIf m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                    '消費税計算方法 = 「請求書単位」
                    If CDbl(PI_row.Item("LINE_NO")) = gunyTAX_LAST_LINE_NO Then
                        '１行目以外は消費税額だけ  ※1行目が課税以外
                        sv.Cells(nextRow, 7).Value = Format(PI_row.Item("SIR_IKKATUZEI"), "#,##0")

                    Else
                        sv.Cells(nextRow + 1, 7).Value = PI_row.Item("SIR_KIN")
                    End If
                Else
                    '消費税計算方法 = 「伝票単位」
                    If CDbl(PI_row.Item("LINE_NO")) = gunyTAX_LAST_LINE_NO Then
                        ' Both outcomes of this test write the same SIR_ZEI text to the upper row.
                        If CInt(PI_row.Item("TAX_PROC_FL")) = 0 Then
                            sv.Cells(nextRow, 7).Value = Format(PI_row.Item("SIR_ZEI"), "#,##0")
                        Else
                            sv.Cells(nextRow, 7).Value = Format(PI_row.Item("SIR_ZEI"), "#,##0")
                        End If
                    Else
                        ' Under the non-Denpyo method an ordinary line shows its own tax above its
                        ' amount, so each line's two rows carry tax and amount together.
                        sv.Cells(nextRow, 7).Value = Format(PI_row.Item("SIR_ZEI"), "#,##0")
                        sv.Cells(nextRow + 1, 7).Value = PI_row.Item("SIR_KIN")
                    End If
                End If

                '２行目に残額を設定
                If m_denKei.Genkake_Fl = 1 Then '=1の場合算出済み
                    ' The balance shows only once Genkake_Fl is 1 and only when nonzero. For
                    ' example, target 10000 less cleared 4000 shows 6000, while 4000 less 4000
                    ' leaves the cell blank.
                    If CDec(PI_row.Item("KESI_TAISYO")) - CDec(PI_row.Item("KESI_KIN")) <> 0 Then
                        sv.Cells(nextRow + 1, 9).Value = CDec(PI_row.Item("KESI_TAISYO")) - CDec(PI_row.Item("KESI_KIN"))
                    End If
                End If

                sv.Cells(nextRow + 1, 12).Text = PI_row.Item("BIKOU")
                ' CHECK_MK 1 puts a circle mark in the no-clearing column; any other value leaves
                ' it blank.
                If CInt(PI_row.Item("CHECK_MK")) = 1 Then
                    sv.Cells(nextRow + 1, C_DSN_COLS_KESINASI_ZANNASI).Text = "○"
                End If
                ' Column 14 carries the data type on the upper row and the data number on the
                ' lower row, the same pairing AddRowKei and AddRowKurikosi write.
                sv.Cells(nextRow + 1, 14).Value = PI_row.Item("DATA_NO") '#### 20140509 START

            Else
                '***** データ行が出金（2、3）の場合 *****

                '日付は１行目だけ表示
                If m_denKei.LineSu = 1 Then
                    sv.Cells(nextRow, 0).Text = Com06_DayFmt(PI_row.Item("DEN_YMD"))
                End If
                sv.Cells(nextRow, 1).Value = PI_row.Item("LINE_NO")
                sv.Cells(nextRow, 2).Text = PI_row.Item("HIN_CD")
                sv.Cells(nextRow, 3).Text = PI_row.Item("KIKAKU")
                sv.Cells(nextRow, 14).Value = PI_row.Item("DATA_TYPE")

                '２行目以降のデータを設定
                If m_denKei.LineSu = 1 Then
                    sv.Cells(nextRow + 1, 0).Text = PI_row.Item("DEN_NO")
                End If
                sv.Cells(nextRow + 1, 1).Text = PI_row.Item("DENKU_RM")
                sv.Cells(nextRow + 1, 2).Text = PI_row.Item("HIN_NM1")
                sv.Cells(nextRow + 1, 10).Value = PI_row.Item("SHA_KIN") '#### 20140509 START
                sv.Cells(nextRow + 1, 12).Text = PI_row.Item("BIKOU")
                If CInt(PI_row.Item("CHECK_MK")) = 1 Then
                    sv.Cells(nextRow + 1, C_DSN_COLS_KESINASI_ZANNASI).Text = "○"
                End If
                sv.Cells(nextRow + 1, 14).Value = PI_row.Item("DATA_NO") '#### 20140509 START

            End If

            '●伝票計の行なら、残額(11列目)に伝票計・～までの金額を設定
            If (m_Joken.DenKei = DenpyoKei.Meisai) Then
                ' A running balance goes in column 11 only in per-detail total mode, on a slip's
                ' last line, and only when the chkSirsk_Out option is off.
                If (CStr(PI_row.Item("LAST_LINE")) = "1") Then
                    ' The slip's tax-exclusive total plus its tax, taking the lump tax under
                    ' Denpyo and per-slip SIR_ZEI otherwise.
                    Dim wkKinZei As Decimal
                    If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                        wkKinZei = CDec(PI_row.Item("SIR_ZEIOFF")) + CDec(PI_row.Item("SIR_IKKATUZEI"))
                    Else
                        wkKinZei = CDec(PI_row.Item("SIR_ZEIOFF")) + CDec(PI_row.Item("SIR_ZEI"))
                    End If

                    ' The m_denKei totals are only read here; this method does not add the current
                    ' line into them.
                    If m_Joken.chkSirsk_Out = False Then
                        If (CInt(PI_row.Item("KAIK_FUGO")) = 1) Then
                            ' KAIK_FUGO sets the sign of the slip. With start 1000, totals 500,
                            ' payments 0, wkKinZei 200 and SHA_KIN 0, a sign of 1 gives 1700, -1
                            ' gives 1300, and any other sign shows just the starting balance,
                            ' 1000.
                            sv.Cells(nextRow + 1, 11).Value = m_denKei.MihaStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin + wkKinZei + CDec(PI_row.Item("SHA_KIN"))
                        Else
                            If (CInt(PI_row.Item("KAIK_FUGO")) = -1) Then
                                sv.Cells(nextRow + 1, 11).Value = m_denKei.MihaStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin - wkKinZei - CDec(PI_row.Item("SHA_KIN"))
                            Else
                                sv.Cells(nextRow + 1, 11).Value = m_denKei.MihaStartZan
                            End If
                        End If
                    End If
                End If
            End If

            'スプレッドのオブジェクト解放
            sv = Nothing

            '○終了処理
            ret = 0

        Catch ex As Exception
            Dim objStackTrace = New StackTrace()  ' スタックトレースオブジェクトのインスタンス作成
            Dim objStackFrame = objStackTrace.GetFrame(0)   ' スタックフレームオブジェクトの取得 
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name   'エラー内容
        End Try

STP_EXIT:
        Return ret
    End Function

    '''=========================================================
    '''<summary>
    '''　計行の１行をスプレッドに設定する
    '''</summary>
    '''<param name="PI_AllKei">(IN)  TRUE=全計行  FALSE=指定計行</param>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=エラー</returns>
    Private Function AddRowKei(ByVal PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer

        Const subject As String = "AddRowKei"

        Dim sv As FarPoint.Win.Spread.SheetView
        Dim nextRow As Integer
        Dim Kei As KeiStruct
        Dim ret As Integer = -255

        Try

            '○初期処理
            PO_ErrMsg = ""

            '●スプレッド更新前の最終行位置(新しい行の開始位置)を退避
            sv = spdMain.ActiveSheet
            ' The total also takes a fresh row pair from AddSpdRow, so it gets that method's
            ' banding before the colours below override it.
            If (AddSpdRow(PO_ErrMsg)) < 0 Then GoTo STP_EXIT

            '  "NextRow"が１行追加後の最終行位置（（計))。そこに１行追加
            '  (NOTICE) 表示は、開始位置が当月繰越、その次が（計)
            nextRow = sv.RowCount - 2   '（当月繰越)のセル位置

            ' The grand total replaces both rows' band colour with the grand-total colours; a slip
            ' total keeps the band background and gets blue text instead.
            If (PI_AllKei = True) Then
                '全計の場合は背景色を変更
                sv.Cells(nextRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).BackColor = gcolorGokeiBack
                sv.Cells(nextRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End If

            '●出力対象の計行データを取得
            '  (NOTICE) 各計のデータは２行に分割してスプレッドに設定
            '           PI_AllKei = TRUEなら、全部の計を一括表示
            If (PI_AllKei = True) Then
                ' True reads the supplier-level totals in m_sirKei and False the slip-level totals
                ' in m_denKei; every cell below is filled from Kei.
                Kei = m_sirKei
            Else
                Kei = m_denKei
            End If
            If (PI_AllKei = False) Then
                sv.Cells(nextRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).ForeColor = Color.Blue
            End If
            '１行目（全て共通）
            sv.Cells(nextRow, 14).Value = Kei.DataType
            ' Tax, clearing date and the cleared-amount cells are filled only for the grand total
            ' or for an incoming-slip total; payment-slip totals skip them.
            If PI_AllKei = True Or Kei.DataType = "1" Then

                '******************************************************************************
                '***** 全ての計の時、入荷伝票の時、消費税額と消込対象額と仮払額を設定する *****
                '******************************************************************************

                '消費税額
                '#### 20140509 START
                If PI_AllKei = True Then
                    ' With TaxProcFl Nasi no tax is shown. Tax-inclusive totals show it in
                    ' parentheses, for example 800 as "(800)", and others show it plain; the grand
                    ' and slip branches write the same thing.
                    If Kei.TaxProcFl <> genmTaxProcFl.Nasi Then
                        If Kei.TaxProcFl = genmTaxProcFl.DenUti Then
                            sv.Cells(nextRow, 7).Value = "(" & Format(Kei.SirZei, "#,##0") & ")"
                        Else
                            sv.Cells(nextRow, 7).Value = Format(Kei.SirZei, "#,##0")
                        End If
                    End If
                Else
                    If Kei.TaxProcFl <> genmTaxProcFl.Nasi Then
                        If Kei.TaxProcFl = genmTaxProcFl.DenUti Then
                            sv.Cells(nextRow, 7).Value = "(" & Format(Kei.SirZei, "#,##0") & ")"
                        Else
                            sv.Cells(nextRow, 7).Value = Format(Kei.SirZei, "#,##0")
                        End If
                    End If
                End If
                '#### 20140509 END

                sv.Cells(nextRow + 1, 8).Value = Kei.SirZeiOff + Kei.SirZei '伝票計消費税額(8列目) '#### 20140509 START

                '消込予定日
                If Kei.ExistOtherKesiYmd = True Then
                    ' When other clearing dates exist, a suffix marks the one shown as the first
                    ' of several.
                    sv.Cells(nextRow, 9).Value = Com06_DayFmt(Kei.KesiYmd) & "他" '#### 20140411
                Else
                    sv.Cells(nextRow, 9).Value = Com06_DayFmt(Kei.KesiYmd) '#### 20140411
                End If
            End If

            '２行目以降に計名
            If PI_AllKei = False Then
                ' A slip total shows the slip number in its label, for example the slip name with
                ' "(123)"; the grand total label has only the name.
                sv.Cells(nextRow + 1, 2).Value = "＊　" & Kei.KeiNm & " (" & Kei.DenNo & ")計　＊"
            Else
                sv.Cells(nextRow + 1, 2).Value = "＊　" & Kei.KeiNm & "計　＊"
            End If

            '２行目（全て共通）
            If PI_AllKei = True Or Kei.DataType = "1" Then


                '******************************************************************************
                '***** 全ての計のまたは、入荷伝票、出金伝票の時、消込対象額と残額を設定する *****
                '******************************************************************************

                '消費税額(内税は伝票毎に消費税も表示する)
                If Kei.TaxProcFl = genmTaxProcFl.DenUti Then
                    ' Tax-inclusive totals show the tax-included amount in column 7, and others
                    ' the tax-exclusive amount.
                    sv.Cells(nextRow + 1, 7).Value = Kei.SirZeikomi    '伝票計消費税額(8列目)
                Else
                    sv.Cells(nextRow + 1, 7).Value = Kei.SirZeiOff    '伝票計消費税額(8列目)
                End If

                '消込対象額
                sv.Cells(nextRow + 1, 8).Value = Kei.SirZeiOff + Kei.SirZei  '伝票計消込対象額(9列目) '#### 20140509 START

                '残額(前月繰越を含んでいるため)
                '残額が０円の場合の表示は制御する。
                If Kei.MiKesiKin <> 0 Then
                    ' Column 8, the clearing target, is SirZeiOff + SirZei, for example 10000 +
                    ' 800 = 10800. The remaining amount in column 9 shows only when nonzero.
                    sv.Cells(nextRow + 1, 9).Value = Kei.MiKesiKin   '残額(9列目)
                End If
            End If

            '-- ３列目用の処理 --
            If PI_AllKei = True Or Kei.DataType = "3" Then
                ' Payment-slip and grand totals show payments in column 10 with the sign flipped.
                ' Shaden_Syu_Fl 2 uses MaeFuriShaKin, 0 uses KaiShaKin, and any other value leaves
                ' the cell blank; for example, 5000 shows as -5000.
                If Kei.Shaden_Syu_Fl = 2 Then
                    sv.Cells(nextRow + 1, 10).Value = Kei.MaeFuriShaKin * (-1)
                ElseIf Kei.Shaden_Syu_Fl = 0 Then
                    sv.Cells(nextRow + 1, 10).Value = Kei.KaiShaKin * (-1)
                End If
            End If
            ' The closing balance is shown only when chkSirsk_Out is off, for example 1000 + 10800
            ' + 0 + 0 = 11800.
            If m_Joken.chkSirsk_Out = False Then
                sv.Cells(nextRow + 1, 11).Value = Kei.MihaStartZan + Kei.SirZeikomi + Kei.KaiShaKin + Kei.MaeFuriShaKin '残高(11列目) '#### 20140509 START
            End If
            sv.Cells(nextRow + 1, 14).Value = Kei.DataNo

            'スプレッドのオブジェクト解放
            sv = Nothing

            '○終了処理
            ret = 0

        Catch ex As Exception
            Dim objStackTrace = New StackTrace()  ' スタックトレースオブジェクトのインスタンス作成
            Dim objStackFrame = objStackTrace.GetFrame(0)   ' スタックフレームオブジェクトの取得 
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name   'エラー内容
        End Try

STP_EXIT:
        Return ret
    End Function


    '''=========================================================
    '''<summary>
    '''　繰越行の１行をスプレッドに設定する
    '''</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=エラー</returns>
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer

        Const subject As String = "AddRowKurikosi"

        Dim sv As FarPoint.Win.Spread.SheetView
        Dim nextRow As Integer
        Dim ret As Integer = -255

        Try

            '○初期処理
            PO_ErrMsg = ""

            '●スプレッド更新前の最終行位置(新しい行の開始位置)を退避
            sv = spdMain.ActiveSheet
            ' The carry-forward line also takes a standard two-row pair, so it gets the usual band
            ' colour and ruling.
            If (AddSpdRow(PO_ErrMsg)) < 0 Then GoTo STP_EXIT

            '  "NextRow"が１行追加後の最終行位置（（計))。そこに１行追加
            '  (NOTICE) 表示は、開始位置が当月繰越、その次が（計)
            nextRow = sv.RowCount - 2   '（当月繰越)のセル位置

            '●繰越行のデータを設定
            sv.Cells(nextRow, 14).Value = ""
            ' The leading full-width spaces push the carry-forward label toward the right of the
            ' spanned name cell.
            sv.Cells(nextRow + 1, 2).Value = "　　　　　　　　　　　　　　【繰越】"
            ' The balance comes from m_sirKei, so the supplier totals must already hold the
            ' starting balance when this is called.
            sv.Cells(nextRow + 1, 11).Value = m_sirKei.MihaStartZan
            ' Column 14 holds an empty data type on the upper row and data number 0 on the lower
            ' row, unlike detail and total rows, which copy real values there.
            sv.Cells(nextRow + 1, 14).Value = 0

            'スプレッドのオブジェクト解放
            sv = Nothing

            '○終了処理
            ret = 0

        Catch ex As Exception
            Dim objStackTrace = New StackTrace()  ' スタックトレースオブジェクトのインスタンス作成
            Dim objStackFrame = objStackTrace.GetFrame(0)   ' スタックフレームオブジェクトの取得 
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name   'エラー内容
        End Try

STP_EXIT:
        Return ret
    End Function

End Class
