' Fills a FarPoint spreadsheet and a VBReport Excel template with per-item stock ledgers, each
' made of a carry-forward row, detail rows and a total row. The three AddRow functions call
' AddSpdRow and then write into the last m_spdRows rows of the active sheet, reading opening
' balances and running totals from the shared m_hinKei. SpdWriteKeisen draws outline and inside
' borders on a cell range. PrintData walks the balance table, finds the first detail row with the
' same warehouse and item code, applies the exclusion flags in m_Joken, and emits rows through
' PrintRowKurikosi, PrintRowMeisai and PrintRowKei while adding each detail row into m_hinKei
' after it is printed. Each function returns 0 on success and -255 on failure, with the error text
' either passed out or shown in a message box.
Option Strict On
Option Explicit On

Imports MiteRio.Com06
Imports MiteRio.Com07
Imports AdvanceSoftware.DATReadWrite
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

    '=========================================================
    'クラス内共通定数定義
    '=========================================================

    '取得条件情報

    ''===================================================================================
    ''' <summary>
    ''' スプレッドの明細行を作成
    ''' </summary>
    ''' <param name="PI_row">入力）TABLEデータ行</param>
    ''' <param name="PO_ErrMsg">出力）エラーメッセージ</param>
    ''' <returns>0=成功 0以外：失敗</returns>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim r As Integer                'スプレッド行番号
        ' Stays -255 unless the end of the Try block is reached, so every early Exit Try reports
        ' failure.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            With spdMain.ActiveSheet
                ' On failure, returns -255 with PO_ErrMsg as left by AddSpdRow.
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try
                ' r is the top row of the last m_spdRows rows. For example, with RowCount 12 and
                ' m_spdRows 2, r = 10.
                r = .RowCount - m_spdRows

                ' The date is written only on the first line of a date group and the slip number
                ' only on the first line of a slip, so repeated values stay blank. CStr on a
                ' DBNull flag throws and sends the method to the Catch block.
                If CStr(PI_row("YMD_FIRST_LINE")) = "1" Then
                    .Cells(r, 0).Text = Com06_DayFmt(CStr(PI_row("YMD")))
                End If
                If CStr(PI_row("DEN_FIRST_LINE")) = "1" Then
                    .Cells(r, 1).Text = CStr(PI_row("DEN_NO"))
                End If
                .Cells(r, 2).Value = PI_row("LINE_NO")
                .Cells(r, 3).Text = CStr(PI_row("DENKU_RM"))
                .Cells(r, 4).Text = CStr(PI_row("SAKI_NM"))

                .Cells(r, 5).Text = CStr(PI_row("LOT_NO")).Trim
                .Cells(r, 6).Value = PI_row("LOT_RENBAN")
                .Cells(r, 7).Value = Com06_DayFmt(CStr(PI_row("SELL_BY_YMD")))
                .Cells(r, 8).Value = PI_row("TANKA")
                .Cells(r, 9).Value = PI_row("G_TANKA_FL")

                .Cells(r, 10).Value = PI_row("SIR_SUR")
                .Cells(r, 11).Value = PI_row("SIR_JUR")
                .Cells(r, 12).Value = PI_row("URI_SUR")
                .Cells(r, 13).Value = PI_row("URI_JUR")
                'NomalでなくSyuがある場合
                '入庫数
                If Not (IsDBNull(PI_row("NYU_SUR"))) AndAlso Not IsDBNull(PI_row("SYU_SUR")) Then
                    ' Writes net receipts minus issues. For example, NYU 10 and SYU 3 give 7, and
                    ' SYU 3 alone gives -3. When both are null, the cell is left untouched.
                    .Cells(r, C_DSN_COLS).Value = CDec(PI_row("NYU_SUR")) - CDec(PI_row("SYU_SUR"))
                ElseIf Not IsDBNull(PI_row("NYU_SUR")) Then
                    .Cells(r, C_DSN_COLS).Value = CDec(PI_row("NYU_SUR"))
                ElseIf Not IsDBNull(PI_row("SYU_SUR")) Then
                    .Cells(r, C_DSN_COLS).Value = -CDec(PI_row("SYU_SUR"))
                End If
                '入庫重量
                If Not (IsDBNull(PI_row("NYU_JUR"))) AndAlso Not IsDBNull(PI_row("SYU_JUR")) Then
                    ' Uses the same null handling for weight as for quantity above, written to
                    ' column 15.
                    .Cells(r, 15).Value = CDec(PI_row("NYU_JUR")) - CDec(PI_row("SYU_JUR"))
                ElseIf Not IsDBNull(PI_row("NYU_JUR")) Then
                    .Cells(r, 15).Value = CDec(PI_row("NYU_JUR"))
                ElseIf Not IsDBNull(PI_row("SYU_JUR")) Then
                    .Cells(r, 15).Value = -CDec(PI_row("SYU_JUR"))
                End If

                '計算項目 
                If CStr(PI_row("YMD_LAST_LINE")) = "1" Then
                    ' These locals treat null as zero, unlike the net cells above, which are left
                    ' unset on null.
                    Dim iSirSu As Decimal = 0
                    Dim iSirJu As Decimal = 0
                    Dim iUriSu As Decimal = 0
                    Dim iUriJU As Decimal = 0
                    Dim iNyuSU As Decimal = 0
                    Dim iNyuJU As Decimal = 0
                    Dim iSyuSU As Decimal = 0
                    Dim iSyuJU As Decimal = 0


                    If Not IsDBNull(PI_row("SIR_SUR")) Then
                        iSirSu = CDec(PI_row("SIR_SUR"))
                    End If
                    If Not IsDBNull(PI_row("SIR_JUR")) Then
                        iSirJu = CDec(PI_row("SIR_JUR"))
                    End If
                    If Not IsDBNull(PI_row("URI_SUR")) Then
                        iUriSu = CDec(PI_row("URI_SUR"))
                    End If
                    If Not IsDBNull(PI_row("URI_JUR")) Then
                        iUriJU = CDec(PI_row("URI_JUR"))
                    End If
                    If Not IsDBNull(PI_row("NYU_SUR")) Then
                        iNyuSU = CDec(PI_row("NYU_SUR"))
                    End If
                    If Not IsDBNull(PI_row("NYU_JUR")) Then
                        iNyuJU = CDec(PI_row("NYU_JUR"))
                    End If
                    If Not IsDBNull(PI_row("SYU_SUR")) Then
                        iSyuSU = CDec(PI_row("SYU_SUR"))
                    End If
                    If Not IsDBNull(PI_row("SYU_JUR")) Then
                        iSyuJU = CDec(PI_row("SYU_JUR"))
                    End If


                    '残数、残重
                    .Cells(r, 16).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + m_hinKei.NyuSur - m_hinKei.SyuSur + iSirSu - iUriSu + iNyuSU - iSyuSU
                    .Cells(r, 17).Value = m_hinKei.StartZanJur + m_hinKei.SirJur - m_hinKei.UriJur + m_hinKei.NyuJur - m_hinKei.SyuJur + iSirJu - iUriJU + iNyuJU - iSyuJU
                End If

                ' As with the other CStr reads, a DBNull here raises an exception and the method
                ' returns -255 with the message.
                .Cells(r, 18).Text = CStr(PI_row("JYU_NO_LINE_NO"))
                .Cells(r, 19).Text = CStr(PI_row("BIKOU"))

                '非表示情報設定
                'レイアウト変更に備えて、ロジックではカラム定数とか使わないようにしておく
                For ir As Integer = 0 To m_spdRows - 1
                    ' Data type and number are copied to every row of the block, so any row of a
                    ' multi-row detail can be traced to its source record.
                    .Cells(r + ir, 20).Value = PI_row("DATA_TYPE")
                    .Cells(r + ir, 21).Value = PI_row("DATA_NO")
                Next
            End With
            intRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the exception
            ' text plus this class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intRet
    End Function
    ''===================================================================================
    ''' <summary>
    ''' スプレッドの計行を作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">出力）エラーメッセージ</param>
    ''' <returns>0=成功 0以外：失敗</returns>
    Private Function AddRowHinKei(ByRef PO_ErrMsg As String) As Integer
        Dim r As Integer                'スプレッド行番号
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            With spdMain.ActiveSheet
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try
                ' r is the top row of the block that AddSpdRow appended, computed as for the
                ' detail row.
                r = .RowCount - m_spdRows


                'スプレッドの見栄え
                .Cells(r, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                .Cells(r, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                ' Labels the block with the item short name from m_hinKei.
                .Cells(r, 4).Value = "＊　" & m_hinKei.HinRm & "計　＊"
                .Cells(r, 10).Value = m_hinKei.SirSur
                .Cells(r, 11).Value = m_hinKei.SirJur
                .Cells(r, 12).Value = m_hinKei.UriSur
                .Cells(r, 13).Value = m_hinKei.UriJur
                ' Net receipts minus issues over all of the item's detail rows.
                .Cells(r, C_DSN_COLS).Value = m_hinKei.NyuSur - m_hinKei.SyuSur
                .Cells(r, 15).Value = m_hinKei.NyuJur - m_hinKei.SyuJur
                ' The same formula as the detail balance without per-row terms. Once m_hinKei
                ' holds every detail row, it equals the last running balance.
                .Cells(r, 16).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + m_hinKei.NyuSur - m_hinKei.SyuSur
                .Cells(r, 17).Value = m_hinKei.StartZanJur + m_hinKei.SirJur - m_hinKei.UriJur + m_hinKei.NyuJur - m_hinKei.SyuJur

                '非表示情報設定
                'レイアウト変更に備えて、ロジックではカラム定数とか使わないようにしておく
                .Cells(r, 20).Value = ""
                .Cells(r, 21).Value = 0
            End With
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intRet
    End Function
    ''===================================================================================
    ''' <summary>
    ''' スプレッドの繰越行を作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">出力）エラーメッセージ</param>
    ''' <returns>0=成功 0以外：失敗</returns>
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        Dim r As Integer                'スプレッド行番号
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            With spdMain.ActiveSheet
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try
                ' r is the top row of the block that AddSpdRow appended, computed as for the
                ' detail row.
                r = .RowCount - m_spdRows

                .Cells(r, 4).Value = "【繰越】"

                ' Shows only the opening balances; the movement columns stay empty.
                .Cells(r, 16).Value = m_hinKei.StartZan
                .Cells(r, 17).Value = m_hinKei.StartZanJur
                '非表示情報設定
                '（印字位置を動かす場所だが、明細行ではこの情報使っていない。
                'レイアウト変更に備えて、ロジックではカラム定数とか使わないようにしておく）
                .Cells(r, 20).Value = ""
                .Cells(r, 21).Value = 0
            End With
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intRet
    End Function
    ''===================================================================================
    ''' <summary>
    ''' スプレッドに罫線を描画
    ''' </summary>
    ''' <param name="PI_Kei">入力）TRUE=計行　FALSE=計行でない</param>
    ''' <param name="PI_TopRow">入力）罫線範囲の開始行</param>
    ''' <param name="PI_LeftCol">入力）罫線範囲の開始列</param>
    ''' <param name="PI_RowCount">入力）罫線範囲の行数</param>
    ''' <param name="PI_ColCoount">入力）罫線範囲の列数</param>
    ''' <returns>0=成功 0以外：失敗</returns>
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer _
            , ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer _
            , ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean
            ) As Integer
        ' This function shows its own error message in Finally instead of passing it out like the
        ' AddRow functions.
        Dim strMsg As String = ""
        Dim intRet As Integer = -255

        Try
            Dim objSBst As ComplexBorderSide = Nothing
            Dim objSBsl As ComplexBorderSide = Nothing
            Dim objSBsr As ComplexBorderSide = Nothing
            Dim objSBsb As ComplexBorderSide = Nothing

            With spdMain.ActiveSheet

                'セルの罫線範囲
                Dim Range As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                ' 罫線スタイルを選択
                If PI_LineTop = True Then
                    If PI_Kei = True Then
                        objSBst = New ComplexBorderSide(ComplexBorderSideStyle.SlantedDashDot)
                    Else
                        objSBst = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                    End If
                End If
                If PI_LineLeft = True Then
                    objSBsl = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If
                If PI_LineRight = True Then
                    objSBsr = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If
                If PI_LineBottom = True Then
                    If PI_Kei = True Then
                        objSBsb = New ComplexBorderSide(ComplexBorderSideStyle.SlantedDashDot)
                    Else
                        objSBsb = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                    End If
                End If
                ' 選択範囲の罫線を設定
                .SetOutlineBorder(Range, New ComplexBorder(objSBsl, objSBst, objSBsr, objSBsb))

                ' Only the first side of the inside border is given a thin line; the other three
                ' are passed as Nothing.
                Dim objSB1 As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                ' 選択範囲の罫線を設定
                .SetInsideBorder(Range, New ComplexBorder(objSB1, Nothing, Nothing, Nothing))
            End With
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Any caught error is shown here with C_XLS_SHEET_NM as the caption, and the caller
            ' still sees -255.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return intRet
    End Function
    ''===================================================================================
    ''' <summary>
    ''' 帳票データをExcelテンプレートへ出力
    ''' </summary>
    ''' <param name="PI_ForExcel">入力）False=プレビュー用 True=エクセル出力用</param>
    ''' <returns>0=成功 0以外：失敗</returns>
    Private Function PrintData(PI_ForExcel As Boolean) As Integer
        Dim strMsg As String = ""
        Dim intRet As Integer = -255

        Try
            ' tbl holds detail movements and tblZan holds one balance row per warehouse and item;
            ' the loop below is driven by tblZan.
            Dim tbl As DataTable = m_ds.Tables(0)
            Dim tblZan As DataTable = m_dsZan.Tables(0)
            Dim row As DataRow
            With XlsxReport1
                ' The progress bar is sized by balance rows, because CountUp runs once per balance
                ' row, including skipped ones.
                m_frmSyori.SetBarValue(tblZan.Rows.Count, 0, 0)
                ' The template is read from the shared Excel folder, and the report is started
                ' before any cell tag is written.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, C_XLS_SHEET_NM)
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)
                ' Resets the output row counter at the start of each run.
                m_xlsOutRowCount = 0

                m_hinKei.HinCd = "12345678901234567890"
                m_frmSyori.SetBarValue(tblZan.Rows.Count, 0, 0)
                ' cnt counts printed items only: the first fills the header tags and each later
                ' one calls KaiPage instead.
                Dim cnt As Integer = 0
                '残データTabelのループ
                For iy As Integer = 0 To tblZan.Rows.Count - 1

                    'SQLにJOIN条件をつけられないので、VALUE TypeのDataRowにコピーして比較条件にする
                    row = Nothing
                    'データ明細Tabelのループ
                    For ix As Integer = 0 To tbl.Rows.Count - 1
                        '残データTabelの行とデータ明細Tableの行が同じだったら
                        If (Trim(CStr(tblZan.Rows(iy).Item("SOUKO_CD"))) = Trim(CStr(tbl.Rows(ix).Item("SOUKO_CD")))) And (Trim(CStr(tblZan.Rows(iy).Item("HIN_CD"))) = Trim(CStr(tbl.Rows(ix).Item("HIN_CD")))) Then
                            'データ明細TableのDataRwoを使う
                            row = tbl.Rows(ix)
                            ' Only the first match is kept; the loop at 366 walks forward from it.
                            Exit For
                        End If
                    Next

                    'J.Start（ゼロゼロ品出力の場合）＆残なし品は出力対象外
                    If (Not (m_Joken.Jogai_StartZan0 = True And CDec(tblZan.Rows(iy).Item("START_ZAN_SUR")) = 0)) _
                            AndAlso (Not (m_Joken.Jogai_Hassei0 = True And row Is Nothing)) _
                            AndAlso (Not (m_Joken.Jogai_EndZan0 = True And CDec(tblZan.Rows(iy).Item("END_ZAN_SUR")) = 0)) _
                            AndAlso (Not (m_Joken.Jogai_All0 = True And row Is Nothing And CDec(tblZan.Rows(iy).Item("START_ZAN_SUR")) = 0 And CDec(tblZan.Rows(iy).Item("END_ZAN_SUR")) = 0)) Then
                        ' Clears the previous item's totals before loading this item's codes and
                        ' opening balances.
                        m_hinKei.Initialize()

                        m_hinKei.SoukoCd = Trim(CStr(tblZan.Rows(iy).Item("SOUKO_CD")))
                        m_hinKei.SoukoRm = Trim(CStr(tblZan.Rows(iy).Item("SOUKO_RM")))
                        m_hinKei.HinCd = Trim(CStr(tblZan.Rows(iy).Item("HIN_CD")))
                        m_hinKei.HinNm = Trim(CStr(tblZan.Rows(iy).Item("HIN_NM")))
                        m_hinKei.HinKm = Trim(CStr(tblZan.Rows(iy).Item("HIN_KM")))
                        m_hinKei.Kikaku = Trim(CStr(tblZan.Rows(iy).Item("KIKAKU")))
                        m_hinKei.HinRm = Trim(CStr(tblZan.Rows(iy).Item("HIN_RM")))
                        m_hinKei.StartZan = CDec(tblZan.Rows(iy).Item("START_ZAN_SUR"))
                        m_hinKei.CurrentZan = m_hinKei.StartZan
                        m_hinKei.StartZanJur = CDec(tblZan.Rows(iy).Item("START_ZAN_JUR"))
                        m_hinKei.CurrentZanJur = m_hinKei.StartZanJur
                        cnt = cnt + 1
                        If cnt = 1 Then
                            'データ区分値をタグに設定
                            .Cell("**会社コード").Value = FK01.gstrKaiCd
                            .Cell("**会社略名").Value = FK01.gstrKaiRyk
                            .Cell("**倉庫コード").Value = m_hinKei.SoukoCd
                            .Cell("**倉庫略名").Value = m_hinKei.SoukoRm
                            .Cell("**条件").Value = m_prtJoken

                            ' InvariantInfo keeps the slashes literal whatever the machine's date
                            ' separator is.
                            .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                            .Cell("**商品コード").Value = m_hinKei.HinCd
                            .Cell("**商品カナ").Value = m_hinKei.HinKm
                            .Cell("**商品名_規格・型番").Value = m_hinKei.HinNm & " " & m_hinKei.Kikaku
                            ' The sheet-name tag is filled only for Excel output, not for preview.
                            If PI_ForExcel = True Then
                                .Cell("**エクセル出力時改シート名").Value = m_hinKei.SoukoRm + "_" + m_hinKei.HinRm
                            End If
                        Else
                            ' Every printed item after the first goes through KaiPage instead of
                            ' refilling the header tags here.
                            Call KaiPage(True, PI_ForExcel)
                        End If

                        '繰越行を作成（全件出力するので、表示されるのは最初の１回だけのはず）
                        If PrintRowKurikosi(strMsg) < 0 Then Exit Try

                        ' With no matching detail row, the item still gets a carry-forward and a
                        ' total row holding just the opening balance.
                        If Not (row Is Nothing) Then
                            'データ区分と品コードが同じ明細を抽出するループ
                            For iy2 As Integer = tbl.Rows.IndexOf(row) To tbl.Rows.Count - 1
                                ' Both warehouse and item code must match for a row to belong to
                                ' the current item.
                                If Not (m_hinKei.SoukoCd = Trim(CStr(tbl.Rows(iy2).Item("SOUKO_CD"))) And m_hinKei.HinCd = Trim(CStr(tbl.Rows(iy2).Item("HIN_CD")))) Then Exit For
                                '明細行を作成
                                If PrintRowMeisai(tbl.Rows(iy2), strMsg) < 0 Then Exit Try
                                '計算処理
                                If Not (IsDBNull(tbl.Rows(iy2).Item("SIR_SUR"))) Then m_hinKei.SirSur += CDec(tbl.Rows(iy2).Item("SIR_SUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("SIR_JUR"))) Then m_hinKei.SirJur += CDec(tbl.Rows(iy2).Item("SIR_JUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("URI_SUR"))) Then m_hinKei.UriSur += CDec(tbl.Rows(iy2).Item("URI_SUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("URI_JUR"))) Then m_hinKei.UriJur += CDec(tbl.Rows(iy2).Item("URI_JUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("NYU_SUR"))) Then m_hinKei.NyuSur += CDec(tbl.Rows(iy2).Item("NYU_SUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("NYU_JUR"))) Then m_hinKei.NyuJur += CDec(tbl.Rows(iy2).Item("NYU_JUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("SYU_SUR"))) Then m_hinKei.SyuSur += CDec(tbl.Rows(iy2).Item("SYU_SUR"))
                                If Not (IsDBNull(tbl.Rows(iy2).Item("SYU_JUR"))) Then m_hinKei.SyuJur += CDec(tbl.Rows(iy2).Item("SYU_JUR"))
                            Next
                        End If
                        '計行を作成
                        If PrintRowKei(strMsg) < 0 Then Exit Try
                    End If
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets a click on the progress form's cancel button be processed
                    ' between items.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        ' A cancel leaves intRet at -255 and shows this text through the Finally
                        ' block.
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' On the normal path, the page and report are ended here before success is set.
                .Page.End()
                .Report.End()
            End With
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                ' These calls run on every path, including success after the End calls above.
                ' Their exceptions are discarded so the pending message is still shown.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return intRet
    End Function

End Class
