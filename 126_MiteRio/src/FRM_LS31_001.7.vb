' Builds a supplier ledger report and its input form: page breaks and per-page header cells on an
' Excel report driven through XlsxReport1, thin black borders around each output block, From→To
' code mirroring, saving and loading print conditions in an INI file, and two-row entries appended
' to the spread grid. KaiPage and PrintKeisen share m_xlsOutRowCount with the m_Design_* layout
' values. KaiPage resets that counter on a new page, and PrintKeisen places its box from it, so a
' page break must be settled before the block's borders are drawn. The Integer helpers return 0 on
' success and keep -255 when an exception occurs.
Option Strict On
Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

    '=========================================================
    '定数宣言
    '=========================================================

    '固有構体変数宣言

    '印刷に関する構造体・変数宣言
    'Excel2010出力用


    ''' <summary>改ページ判定（改ページ処理含む）</summary>
    ''' <returns>True:改ページ実施</returns>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, _
                             ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim rtnKaiPage As Boolean
        rtnKaiPage = False

        '追加処理を行ったら改ページが必要かを判定する
        Dim tmpRow As Integer = m_xlsOutRowCount + m_Design_StartRow

        ' tmpRow is the sheet row where the next block would start. A break happens when it is
        ' forced, when tmpRow reaches m_Design_PageRow, or when a block of m_Design_Rows rows
        ' would pass it. Example: StartRow 5, OutRowCount 40, PageRow 45 gives tmpRow 45, so it
        ' breaks. With OutRowCount 39 and Rows 2, tmpRow is 44 and 44+1 is not over 45, so it does
        ' not break.
        With XlsxReport1

            '改ページが必要な場合
            '強制改ページ指示あり
            If PI_MustKaiPage Or tmpRow >= m_Design_PageRow Or tmpRow + (m_Design_Rows - 1) > m_Design_PageRow Then
                '改ページ指示出力
                .Page.Next(True)
                ' Page.Repeat is given rows 1 to m_Design_PageRow, the full design page height,
                ' right after the new page is started.
                .Page.Repeat(1, m_Design_PageRow)

                ' Header cells are found by their "**" marker names in the template and are filled
                ' again on every new page.
                .Cell("**会社コード").Value = FK01.gstrKaiCd
                .Cell("**会社略名").Value = FK01.gstrKaiRyk
                .Cell("**条件").Value = Me.m_prtJoken
                .Cell("**規格・型番名称").Value = FK01.gstrKIKAKU_TITLE
                '入数・ケース数のタイトル変更
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' The quantity and case titles are written only when that option is Ari;
                    ' otherwise the template's cell content is left as it is.
                    .Cell("**入数タイトル").Value = "入数"
                    .Cell("**ｹｰｽ数タイトル").Value = "ｹｰｽ数"
                End If
                ' InvariantInfo keeps the slash separators in yyyy/MM/dd whatever the machine
                ' culture is.
                .Cell("**作成日").Value = Now().ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                '固有項目
                .Cell("**仕入先コード").Value = Me.m_sirKei.SirskCd
                .Cell("**仕入先名１、２").Value = Me.m_sirKei.SirskNm1 & " " & Me.m_sirKei.SirskNm2

                '20120229　前払・買掛残高の印字有無
                If MDL_LS31_Main.m_Joken.chkSirsk_Out = False Then

                    ' Balance headings appear only when chkSirsk_Out is False. All prints both,
                    ' Mae prints only the prepaid heading, and any other Taisyo value prints only
                    ' the payable heading.
                    If MDL_LS31_Main.m_Joken.Taisyo = MDL_LS31_001.Taisyo.All Then
                        .Cell("**前払残高").Value = "前払残高"
                        .Cell("**買掛残高").Value = "買掛残高"
                    ElseIf MDL_LS31_Main.m_Joken.Taisyo = MDL_LS31_001.Taisyo.Mae Then
                        .Cell("**前払残高").Value = "前払残高"
                    Else
                        .Cell("**買掛残高").Value = "買掛残高"
                    End If

                End If

                '20120301　直送先仕入先名の印字項目
                If MDL_LS31_Main.m_Joken.Bikou_Up = MDL_LS31_001.Bikou_Up_Hyo.Cyokusosaki Then
                    ' Only the Cyokusosaki and Sirsk values set this heading; any other Bikou_Up
                    ' value leaves the cell untouched.
                    .Cell("**直送先仕入先名").Value = "直送先名1"
                ElseIf MDL_LS31_Main.m_Joken.Bikou_Up = MDL_LS31_001.Bikou_Up_Hyo.Sirsk Then
                    .Cell("**直送先仕入先名").Value = "仕入先コード＋仕入先略名"
                End If


                '20120108追加
                'Excel出力時シート名変更の場合
                If PI_ReplaceKaiSheetNm = True Then
                    ' Only requested sheet breaks get this value, made from the supplier code and
                    ' the abbreviated name joined by a space.
                    .Cell("**エクセル出力時改シート名").Value = Me.m_sirKei.SirskCd & " " & Me.m_sirKei.SirskRm
                End If



                'ページ数のインクリメント
                m_outPageCount += 1
                ' Resetting the counter makes the next block start at m_Design_StartRow on the new
                ' page.
                m_xlsOutRowCount = 0

                rtnKaiPage = True
            End If
        End With

        ' True means a break was made and the header cells were rewritten; False means the current
        ' page continues.
        Return rtnKaiPage

    End Function


    ''' <summary>
    ''' Draws a thin black box with vertical separators around the current output block.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim sErrMsg As String = ""
        Dim iRet As Integer = -255

        Try

            With XlsxReport1

                'Excel2010出力
                '------------------------------------------------------
                Dim lines As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin_Solid
                Dim iStartCol As Integer = 1
                ' Example: StartRow 5 and OutRowCount 3 give start row 7. With Rows 2 the end row
                ' is 8, and the columns run from 1 to m_Design_Cols.
                Dim iStartRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim iEndCol As Integer = iStartCol + m_Design_Cols - 1
                Dim iEndRow As Integer = iStartRow + (m_Design_Rows - 1)
                ' LineRight over the whole range gives every cell a right border, which forms the
                ' column separators. The next lines add the top, bottom and left edges.
                .Pos(iStartCol, iStartRow, iEndCol, iEndRow).Attr.LineRight(lines, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(iStartCol, iStartRow, iEndCol, iStartRow).Attr.LineTop(lines, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(iStartCol, iEndRow, iEndCol, iEndRow).Attr.LineBottom(lines, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(iStartCol, iStartRow, iStartCol, iEndRow).Attr.LineLeft(lines, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(iEndCol, iStartRow, iEndCol, iEndRow).Attr.LineRight(lines, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            iRet = 0

        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        Finally
            If sErrMsg <> "" Then

                ' The warning is shown only when a message was built. In that case iRet is still
                ' -255 when returned.
                MessageBox.Show(sErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return iRet

    End Function


    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every VBReport error event is passed to the shared judge routine together with the
        ' report object.
        Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    Private Sub txtSihskCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSihskCdFr.Validated
        ' String comparison: if the To code sorts below the From code, it is replaced by the From
        ' code and name so the range is not inverted. An empty To always sorts below a non-empty
        ' From.
        If txtSihskCdTo.Text < txtSihskCdFr.Text Then
            txtSihskCdTo.Text = txtSihskCdFr.Text
            lblSihskRmTo.Text = lblSihskRmFr.Text
        End If
    End Sub

    Private Sub txtSirskCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSirskCdFr.Validated
        ' Same range rule for the other From/To code pair.
        If txtSirskCdTo.Text < txtSirskCdFr.Text Then
            txtSirskCdTo.Text = txtSirskCdFr.Text
            lblSirskRmTo.Text = lblSirskRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Loads saved print conditions into m_Joken from the program INI, using the form Name as the
    ''' section.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim sErrMsg As String = ""
        Dim sTemp As String = ""
        Dim iRet As Integer = -255

        Try

            ' ZeiSyutuHou has no Else, so a missing key keeps the current value. CType from a
            ' non-numeric string throws, which ends the read with -255 and skips the later keys.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "ZeiSyutuHou", sTemp) = 0 Then
                '税抜・込で出力
                m_Joken.ZeiSyutuHou = CType(sTemp, FKDef.genmZeiSansyutu)
            End If

            ' And evaluates both sides. A flag becomes True only when the read returns 0 and the
            ' value is exactly "1"; anything else sets it False.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Jogai_Hassei0", sTemp) = 0 And sTemp = "1" Then
                '除外区分
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Jogai_StartZan0", sTemp) = 0 And sTemp = "1" Then
                '除外区分
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Jogai_EndZan0", sTemp) = 0 And sTemp = "1" Then
                '除外区分
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Jogai_All0", sTemp) = 0 And sTemp = "1" Then
                '除外区分
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            ' When the read fails, DenKei, Jisya and Bikou_Up fall back to Both, Ari and
            ' Cyokusosaki.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "DenKei", sTemp) = 0 Then
                '伝票計
                m_Joken.DenKei = CType(sTemp, DenpyoKei)
            Else
                m_Joken.DenKei = DenpyoKei.Both
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Jisya", sTemp) = 0 Then
                '自社出力
                m_Joken.Jisya = CType(sTemp, JisyaSyuturyoku)
            Else
                m_Joken.Jisya = JisyaSyuturyoku.Ari
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Bikou", sTemp) = 0 Then
                '印字する情報
                m_Joken.Bikou_Up = CType(sTemp, Bikou_Up_Hyo)
            Else
                m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Gyo_Tekiyo", sTemp) = 0 And sTemp = "1" Then
                '行摘要。
                m_Joken.Gyo_Tekiyo = True
            Else
                m_Joken.Gyo_Tekiyo = False
            End If
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "Gyo_Memo", sTemp) = 0 And sTemp = "1" Then
                '行備考
                m_Joken.Gyo_Memo = True
            Else
                m_Joken.Gyo_Memo = False
            End If


            ' Reached only when no conversion threw.
            iRet = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        Finally
            If sErrMsg <> "" Then

                MessageBox.Show(sErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return iRet

    End Function
    ''' <summary>
    ''' Writes the same keys that ReadIni reads, so a saved setting comes back on the next load.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim sErrMsg As String = ""
        Dim iRet As Integer = -255

        Try

            ' ZeiSyutuHou is saved from the combo's SelectedIndex, while ReadIni loads it into
            ' m_Joken.ZeiSyutuHou.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "ZeiSyutuHou", CStr(cboZeiSyutuHou.SelectedIndex))

            ' Boolean flags are stored as "1" or "0", which matches ReadIni's "1" test.
            If m_Joken.Jogai_Hassei0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_StartZan0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_StartZan0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_StartZan0", "0")
            End If
            If m_Joken.Jogai_EndZan0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_EndZan0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_EndZan0", "0")
            End If
            If m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jogai_All0", "0")
            End If

            ' CStr stores the enum's numeric value, which ReadIni converts back with CType.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "DenKei", CStr(m_Joken.DenKei))

            Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Jisya", CStr(m_Joken.Jisya))

            Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Bikou", CStr(m_Joken.Bikou_Up))

            If m_Joken.Gyo_Tekiyo = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Gyo_Tekiyo", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Gyo_Tekiyo", "0")
            End If
            If m_Joken.Gyo_Memo = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Gyo_Memo", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Name, "Gyo_Memo", "0")
            End If

            ' Return values of Com05_IniSet are not checked, so 0 here only means no exception
            ' occurred.
            iRet = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        Finally
            If sErrMsg <> "" Then

                MessageBox.Show(sErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return iRet

    End Function


    ''' <summary>
    ''' Appends one two-row grid entry, styles it per column, and alternates its background colour.
    ''' </summary>
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim iCurrentRow As Integer
        Dim iNewRow As Integer
        Try
            PO_ErrMsg = ""

            With Me.spdMain.ActiveSheet()

                ' The old row count is the index of the first new row. Example: 4 rows become 6,
                ' and iNewRow is 4 as well.
                iCurrentRow = .RowCount

                .RowCount = .RowCount + 2
                ' Gives all new cells the text style first; the lines below override single
                ' columns.
                .Cells(iCurrentRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Cells(iCurrentRow, 0, .RowCount - 1, .ColumnCount - 1).NoteStyle = FarPoint.Win.Spread.NoteStyle.PopupNote

                '20120223　取引日右寄せ
                iNewRow = .RowCount - 2
                .Cells(iNewRow, 1).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(iNewRow, 4).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(iNewRow, 7).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(iNewRow + 1, 0).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(iNewRow, 8).StyleName = C_STYLENAME_TEXT_RIGHT '20120301　取引日右寄せノット相殺追加

                .Cells(iNewRow, 5).StyleName = C_STYLENAME_JUR
                .Cells(iNewRow, 11).StyleName = C_STYLENAME_CURRENCY
                '20120301　摘要と金額の間を高さを縮める
                .Cells(iNewRow + 1, 5).StyleName = C_STYLENAME_SUR
                .Cells(iNewRow + 1, 7).StyleName = C_STYLENAME_TANKA
                .Cells(iNewRow + 1, 8).StyleName = C_STYLENAME_CURRENCY


                .Cells(iNewRow + 1, 9).StyleName = C_STYLENAME_CURRENCY
                .Cells(iNewRow + 1, 10).StyleName = C_STYLENAME_CURRENCY


                '20121119 登録日付印字 START
                .Cells(iNewRow + 1, 12).StyleName = C_STYLENAME_CURRENCY
                .Cells(iNewRow + 1, 11).StyleName = C_STYLENAME_CURRENCY
                .Cells(iNewRow + 1, 14).StyleName = C_STYLENAME_TEXT_CENTER
                ' Column 2 of the second row spans into column 3.
                .Cells(iNewRow + 1, 2).ColumnSpan = 2


                '20121119 登録日付印字 E N D
                '20120301　繰越残の摘要印字
                .Cells(iNewRow, C_DSN_COLS_KESINASI_ZANNASI).ColumnSpan = 2

                '隣のセルの色を取得して色替えをする
                If iCurrentRow = 0 Then
                    '１行目の場合
                    .Cells(iCurrentRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.White
                ' Colours alternate by checking column 1 of the row above. The first entry is
                ' white, an entry after a light blue one is white, and any other becomes light
                ' blue.
                ElseIf .Cells(iCurrentRow - 1, 1).BackColor = FK01.gcolorLightBlue Then
                    '２行目以降は、上行との比較
                    .Cells(iCurrentRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.White
                Else
                    .Cells(iCurrentRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorLightBlue
                End If


                '追加行の上に罫線を引く
                If Me.SpdWriteKeisen(False, iCurrentRow, 0, 2, .ColumnCount, True, False, False, False) < 0 Then
                    ' When drawing the top border fails, iRet stays -255 and PO_ErrMsg may still
                    ' be empty.
                    Exit Try
                End If

            End With

            iRet = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Unlike the other helpers, errors go back to the caller through PO_ErrMsg instead of
            ' a message box.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        End Try
        Return iRet
    End Function

End Class
