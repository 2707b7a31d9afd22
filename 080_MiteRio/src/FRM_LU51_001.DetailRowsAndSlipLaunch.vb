' Fills the order-number cost sheet spdMain with purchase detail rows and total rows, and opens
' the related entry program when a row is double-clicked. ShowData_MeisaiSir writes the GENKA rows
' of one JDATA_NO from m_ds and adds each ZEIOFF into m_KeiJyuNo.SirKin, which ShowData_MeisaiKei
' later prints, so the detail call must come before the subtotal that should include it;
' SpdWriteKeisen then borders a block of rows. SubChangeMode sets the panel, function keys and
' m_mode for each screen mode. The double-click handler picks a program from the report type and
' the row's cells, registers it through FK01, starts its executable and polls ReadPgHandle until
' C14_ACTIVE_PG shows it or the wait runs out. Each method shows caught exceptions in a message
' box, and the functions keep -255 as their value in that case.
Option Strict On
Option Explicit On

Imports System.Data.OleDb
Imports System.Reflection
Imports FK01
Imports CASTCommon
Imports System.Threading

Partial Public Class FRM_LU51_001
    Inherits FRM_COM01_001

#Region "定数宣言"

    '書式定数


    '一覧データのカラム数

#End Region

#Region "変数宣言"


#End Region

#Region "メソッド"

    ''' <summary>
    ''' 仕入１行分データ描画
    ''' </summary>
    Private Function ShowData_MeisaiSir(PI_JDataNo As Integer, PI_LineNo As Integer, PI_firstSpdRow As Integer) As Integer

        'ローカル変数
        Dim wstrErrMsg As String = ""
        ' Matching GENKA rows are written one per sheet row below PI_firstSpdRow, and each row's
        ' ZEIOFF is added to m_KeiJyuNo.SirKin for the later total row.
        Dim drsWork() As DataRow
        Dim I As Integer = 0                '繰り返しカウンタ
        Dim nRowCount_New As Integer        '行数
        Dim nRowIdx As Integer = 0          '行インデックス
        ShowData_MeisaiSir = -255


        Try
            Dim vSpsMain As FarPoint.Win.Spread.SheetView

            'シートをアクティブにする
            With spdMain
                vSpsMain = .ActiveSheet
            End With

            ' For JyuLineNoMeisai the filter also needs LINE_NO, so only that order line's
            ' purchases appear; otherwise every GENKA row of the JDATA_NO is taken. Both filters
            ' compare the numbers as quoted strings, and both sort by date, slip kind, slip number
            ' and slip line.
            If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                'データビューのソートに添った並びで抽出（前頭見出しは「仕入ロット№」 中身は「行№」）
                drsWork = m_ds.Tables("GENKA").Select("JDATA_NO = '" & CStr(PI_JDataNo) & "' " & _
                                                      "AND LINE_NO = '" & CStr(PI_LineNo) & "'", _
                                                      "SIR_YMD ASC, DEN_BNR_CD ASC, DATA_NO ASC, SIR_LINE_NO ASC ")
            Else
                '指定行№の仕入データのみ出力（仕入ロット№入力の場合はここに入ってくる）　ただしデータビューのソートに沿った並び
                drsWork = m_ds.Tables("GENKA").Select("JDATA_NO = '" & CStr(PI_JDataNo) & "'", _
                                                      "SIR_YMD ASC, DEN_BNR_CD ASC, DATA_NO ASC, SIR_LINE_NO ASC ")
            End If

            ' With no matching rows nothing is written and m_KeiJyuNo is left as it was.
            If drsWork.Length = 0 Then
                Return RTN_OK
            End If

            '開始行数を設定する（スプレッド１行目は見出し行のため)
            '元の行数を格納
            Dim nRowCount_Base As Integer = vSpsMain.RowCount
            '明細行数を取得
            nRowCount_New = PI_firstSpdRow + 1 + drsWork.Length - vSpsMain.RowCount
            '予め必要行数を確保しておく
            If nRowCount_New > 0 Then
                ' Rows are only appended at the end, so existing rows keep their indexes. Example:
                ' PI_firstSpdRow 3, four matching rows and a sheet of 5 rows give 3 + 1 + 4 - 5 =
                ' 3 added rows, 8 in all, with details in rows 4 to 7. If the sheet already
                ' reaches that far the value is zero or negative and nothing is added.
                vSpsMain.AddRows(vSpsMain.RowCount, nRowCount_New)
                '新規追加した行の書式を設定している
                vSpsMain.Cells(nRowCount_Base, 0, vSpsMain.RowCount - 1, vSpsMain.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If

            '明細データ数分ループ
            For I = 0 To drsWork.Length - 1
                ' Detail rows start one below PI_firstSpdRow, which the caller keeps for the
                ' heading row.
                nRowIdx = PI_firstSpdRow + 1 + I

                '非表示のデータ格納カラム
                vSpsMain.Cells(nRowIdx, 15).StyleName = C_STYLENAME_TEXT_RIGHT
                vSpsMain.Cells(nRowIdx, 14).StyleName = C_STYLENAME_SUR
                vSpsMain.Cells(nRowIdx, 16).StyleName = C_STYLENAME_KIN

                ' Columns 1 and 2 hold the slip kind code and slip number; spdMain_CellDoubleClick
                ' reads them back to choose and open the matching entry program.
                vSpsMain.Cells(nRowIdx, 1).Value = CStr(drsWork(I)("DEN_BNR_CD"))
                vSpsMain.Cells(nRowIdx, 2).Value = CStr(drsWork(I)("DATA_NO"))
                vSpsMain.Cells(nRowIdx, 9).Text = COM06_DayFmt(CStr(drsWork(I)("SIR_YMD")))   '伝票日付
                vSpsMain.Cells(nRowIdx, C_DSN_COLS_SUM).Value = CStr(drsWork(I)("SIRSK_RM"))                      '仕入先
                vSpsMain.Cells(nRowIdx, C_DSN_COLS_SUM_LINE_NO).Value = CStr(drsWork(I)("HIN_NM1"))               '品名（製品名）

                'データシートをもとに、スプレッドへデータ出力
                Select Case CStr(drsWork(I)("DEN_BNR_CD"))
                    ' Codes 1, 7, A and 4 get a label in column 12 and any other code leaves it
                    ' blank; the double-click handler routes the same codes 7, A and 4 to their
                    ' own programs.
                    Case "1"
                        vSpsMain.Cells(nRowIdx, 12).Value = "仕入"
                    Case "7"
                        vSpsMain.Cells(nRowIdx, 12).Value = "出庫"
                    Case "A"
                        vSpsMain.Cells(nRowIdx, 12).Value = "生産"
                    Case "4"
                        vSpsMain.Cells(nRowIdx, 12).Value = "受注"
                    Case Else
                        vSpsMain.Cells(nRowIdx, 12).Value = ""
                End Select
                vSpsMain.Cells(nRowIdx, C_DSN_COLS_MEI).Value = CStr(drsWork(I)("HIN_SYU_RM"))  '品種（原料名）
                ' CStr and CDec throw on a DBNull field; the catch then reports it, and rows
                ' already written stay on the sheet.
                vSpsMain.Cells(nRowIdx, 14).Value = CDec(drsWork(I)("SUR"))                '数量

                ' When TAX_PROC_FL is 2 the unit price gets a leading asterisk; the cell is set
                ' through Text, so it holds the formatted string rather than a number.
                If CInt(drsWork(I)("TAX_PROC_FL")) = 2 Then
                    vSpsMain.Cells(nRowIdx, 15).Text = "*" & Format(CDec(drsWork(I)("TANKA")), gstrFmtTankaSyosuDisp)
                Else
                    vSpsMain.Cells(nRowIdx, 15).Text = Format(CDec(drsWork(I)("TANKA")), gstrFmtTankaSyosuDisp)
                End If

                vSpsMain.Cells(nRowIdx, 16).Value = CDec(drsWork(I)("ZEIOFF"))             '出庫金額（税抜き）
                ' Adds to whatever SirKin already holds; nothing in this file clears it.
                m_KeiJyuNo.SirKin += CDec(drsWork(I)("ZEIOFF"))                                               '出庫金額(税抜き)

            Next

            vSpsMain = Nothing

            '行数を補正　変にデータが重複していると負の値を取る可能性がある　調査対象
            If nRowCount_New < 0 Then nRowCount_New = 0

            ' Returns the number of rows added, never negative. On an exception the function value
            ' stays -255. When no rows match, RTN_OK is returned and no rows are added.
            Return nRowCount_New
        Catch ex As Exception
            ' Besides the exception text, the message names the class and method taken from the
            ' current stack frame; every method here builds it the same way.
            wstrErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' 集計行描画　該当仕入データがない場合は１行目
    ''' </summary>
    Private Function ShowData_MeisaiKei(PI_All As Boolean) As Integer

        'ローカル変数
        Dim wstrErrMsg As String = ""
        ' Appends one total row at the end of the sheet from m_KeiTotal when PI_All is True, else
        ' from m_KeiJyuNo, and returns RTN_OK.
        Dim nRowCount As Integer = 0
        ShowData_MeisaiKei = -255
        Dim vMyKei As KeiStruct = Nothing


        Try
            Dim vSpsMain As FarPoint.Win.Spread.SheetView

            '集計データ取得
            If PI_All = True Then
                vMyKei = m_KeiTotal
            Else
                vMyKei = m_KeiJyuNo
            End If

            'シートをアクティブにする
            With spdMain
                vSpsMain = .ActiveSheet
                ' Always a new last row, so it lands right after whatever detail rows were written
                ' before the call.
                vSpsMain.AddRows(vSpsMain.RowCount, 1)
                nRowCount = vSpsMain.RowCount - 1
            End With

            '書式設定
            If PI_All = True Then
                '総合計行の背景は黄色
                vSpsMain.Rows(nRowCount).BackColor = gcolorGokeiBack
            Else
                vSpsMain.Rows(nRowCount).BackColor = gcolorLightBlue
            End If
            ' The whole row gets the text style first and then columns 8 and 16 are restyled for
            ' amounts; reversing the order would overwrite the amount styles.
            vSpsMain.Cells(nRowCount, 0, nRowCount, vSpsMain.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            vSpsMain.Cells(nRowCount, 8).StyleName = C_STYLENAME_KIN
            vSpsMain.Cells(nRowCount, 16).StyleName = C_STYLENAME_KIN

            If PI_All = True Then
                ' Column 3 marks the row type: 2 for the grand total, 1 for an order subtotal.
                vSpsMain.Cells(nRowCount, 3).Value = 2   '集計行
                vSpsMain.Cells(nRowCount, 4).Value = "総合計"   '行名
            Else
                vSpsMain.Cells(nRowCount, 3).Value = 1   '集計行
            End If

            '粗利額計算
            If vMyKei.JyuKin <> 0 Then
                ' Gross profit is JyuKin minus SirKin; the rate is only computed when JyuKin is
                ' non-zero, otherwise just the amount is shown. Example: JyuKin 10000 and SirKin
                ' 7345 give profit 2,655 and a ratio of 26.55 before it goes to COM07_RoundDecimal
                ' with 1 and Com07_RoundKbn.Down.
                vSpsMain.Cells(nRowCount, 5).Text = "粗利　" _
                & String.Format("{0:#,##0}", vMyKei.JyuKin - vMyKei.SirKin) _
                & "  率 " & CStr(COM07_RoundDecimal((((vMyKei.JyuKin - vMyKei.SirKin) / vMyKei.JyuKin) * 100), 1, Com07_RoundKbn.Down, False)) & "%"
            Else
                vSpsMain.Cells(nRowCount, 5).Text = "粗利　" _
                      & String.Format("{0:#,##0}", vMyKei.JyuKin - vMyKei.SirKin)
            End If

            ' Order amount goes to column 8 and purchase amount to column 16, the same column
            ' ShowData_MeisaiSir fills with each ZEIOFF.
            vSpsMain.Cells(nRowCount, 8).Value = vMyKei.JyuKin
            vSpsMain.Cells(nRowCount, 16).Value = vMyKei.SirKin

            vSpsMain = Nothing

            Return RTN_OK
        Catch ex As Exception
            wstrErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 指定行から指定行数分、罫線を施す
    ''' </summary>
    ''' <returns></returns>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, ByVal PI_RowCount As Integer) As Integer
        'ローカル変数
        Dim wstrErrMsg As String = ""
        ' Borders PI_RowCount rows starting at PI_TopRow across every column, returning RTN_OK.
        SpdWriteKeisen = -255

        Try
            Dim vSpsMain As FarPoint.Win.Spread.SheetView
            Dim Top As FarPoint.Win.ComplexBorderSide = Nothing
            Dim Left As FarPoint.Win.ComplexBorderSide = Nothing
            Dim Right As FarPoint.Win.ComplexBorderSide = Nothing
            Dim Bottom As FarPoint.Win.ComplexBorderSide = Nothing
            Dim outborder As FarPoint.Win.ComplexBorderSide = Nothing

            'シートをアクティブにする
            With spdMain
                vSpsMain = .ActiveSheet
            End With

            ' CellRange takes a start row and column followed by a row count and a column count,
            ' so the range covers all columns of the sheet.
            Dim m_cellRange As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 0, PI_RowCount, vSpsMain.ColumnCount)

            Left = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
            Right = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
            Bottom = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
            ' Top stays Nothing, so the outline is given only left, right and bottom sides.
            vSpsMain.SetOutlineBorder(m_cellRange, New FarPoint.Win.ComplexBorder(Left, Top, Right, Bottom))

            outborder = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
            ' Only the first side of this ComplexBorder is set, as a thin line; the other three
            ' are Nothing.
            vSpsMain.SetInsideBorder(m_cellRange, New FarPoint.Win.ComplexBorder(outborder, Nothing, Nothing, Nothing))

            vSpsMain = Nothing

            Return RTN_OK
        Catch ex As Exception
            wstrErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 画面モード制御
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        'ローカル変数
        Dim wstrErrMsg As String = ""

        ' F5 to F9 are out of use in all three handled modes; only Hyoji enables F10 and F11,
        ' shows spdMain and moves focus to it.
        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    'パネルは表示しない
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    '入力パネルは表示する
                    pnl1.Visible = True

                    'ファンクションキーの設定(すべて使用不可)
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '起動時のフォーカス設定は呼び出し元で行う
                Case MyMode.Hyoji


                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    '出力項目のスプレッドを表示
                    spdMain.Visible = True


                    '出力項目に表示
                    Me.ActiveControl = spdMain

                ' An unknown mode only builds an error message, which the Finally block shows; no
                ' controls change.
                Case Else
                    wstrErrMsg = "入力パラメータが不正です。" & vbNewLine _
                & "PI_Mode = " & CStr(PI_Mode) & "  " _
                & "SubChangeModeプロシージャ"
            End Select

            ' Assigned after the Select for every mode that does not throw, including one that
            ' only produced the error message.
            m_mode = PI_Mode

        Catch ex As Exception
            wstrErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' スプレッドダブルクリック
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick


        'ローカル変数の宣言
        Dim wstrErrMsg As String = ""               'エラーメッセージ
        ' The target program comes from the report type and the clicked cell; each branch checks
        ' view permission and a non-blank number cell before taking pgId, exeName and the path.
        Dim vHandle As IntPtr                       'ハンドル
        Dim vRet As Integer
        Dim strParam As String
        Dim strPgName As String
        Dim nJyutyu As Integer '受注№／仕入ロット№
        Dim strSyuseiKey As String
        Dim pgId As String
        Dim exeName As String
        Dim strProcPath As String = ""

        Try
            '引数の構成　（仕入ロット№、仕入№、常に事後修正）
            '仕入ロット№がある場合→ロット№の仕入に移動する。
            'ただし該当仕入行がない場合は仕入№の先頭行を設定
            '仕入ロット№がない場合（仕入№もありえない状況）→仕入№の先頭行に移動する

            Select Case m_Joken.Tyohyo
                ' For the total report types every row opens order entry, keyed by the number in
                ' column 0.
                Case TyohyoSyu.JyuNoGokei, TyohyoSyu.JyuLineNoGokei
                    '起動する画面は受注入力のみ、権限は閲覧もみる
                    If FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                        Exit Sub
                    End If



                    ' Exit Sub inside Try still runs the Finally block, which restores the form
                    ' and shows any message.
                    If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                        Exit Sub
                    End If

                    nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)

                    strPgName = "見積受注入力"
                    pgId = C_JYU_PGID
                    exeName = C_JYU_EXENAME
                    COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)

                Case Else
                    '明細部ダブルクリック（仕入ロット№、仕入№、仕入日、仕入先、行№、品名、品種、数量、単価、消費税明細抜き金額）
                    If e.Column < 9 Then
                        '8列であれば売上モード
                        If m_Joken.UriTiahi = True Then
                            ' Columns 0 to 8 open sales entry when m_Joken.UriTiahi is True and
                            ' order entry otherwise, both keyed by column 0.
                            If FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then
                                Exit Sub
                            End If


                            If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                                Exit Sub
                            End If

                            nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)

                            strPgName = "売上入力"
                            pgId = C_URI_PGID
                            exeName = C_URI_EXENAME
                            COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)
                        Else
                            '通常は受注入力
                            If FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                                Exit Sub
                            End If


                            If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                                Exit Sub
                            End If

                            nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)

                            strPgName = "見積受注入力"
                            pgId = C_JYU_PGID
                            exeName = C_JYU_EXENAME
                            COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)
                        End If
                    Else
                        'それ以外はなし難グの入出庫生産、受注なら受注入力へ遷移
                        'その他なし難グは仕入入力へ
                        Select Case spdMain.ActiveSheet.Cells(e.Row, 1).Text
                            ' Column 1 holds the slip kind code and column 2 the slip number: 7
                            ' opens stock in/out entry, A production entry, 4 order entry, and any
                            ' other code, including 1, purchase entry.
                            Case "7"
                                '入出庫入力
                                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Nsk) = False Then
                                    Exit Sub
                                End If

                                If spdMain.ActiveSheet.Cells(e.Row, 2).Text = "" Then
                                    Exit Sub
                                End If

                                ' CInt throws on non-numeric text; the catch turns that into a
                                ' message box.
                                nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 2).Text)

                                strPgName = "入出庫入力"
                                pgId = C_NSK_PGID
                                exeName = C_NSK_EXENAME
                                COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)
                            Case "A"
                                '生産入力
                                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Prd) = False Then
                                    Exit Sub
                                End If

                                If spdMain.ActiveSheet.Cells(e.Row, 2).Text = "" Then
                                    Exit Sub
                                End If

                                nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 2).Text)

                                strPgName = "生産入力"
                                pgId = C_PRD_PGID
                                exeName = C_PRD_EXENAME
                                COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)
                            Case "4"
                                '受注入力
                                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                                    Exit Sub
                                End If

                                If spdMain.ActiveSheet.Cells(e.Row, 2).Text = "" Then
                                    Exit Sub
                                End If

                                nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 2).Text)

                                strPgName = "受注入力"
                                pgId = C_JYU_PGID
                                exeName = C_JYU_EXENAME
                                COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)
                            Case Else
                                '仕入入力
                                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then
                                    Exit Sub
                                End If

                                If spdMain.ActiveSheet.Cells(e.Row, 2).Text = "" Then
                                    Exit Sub
                                End If

                                nJyutyu = CInt(spdMain.ActiveSheet.Cells(e.Row, 2).Text)

                                strPgName = "仕入入力"
                                pgId = C_SIR_PGID
                                exeName = C_SIR_EXENAME
                                COM05_PathBuild(gstrExeDirNm, exeName, strProcPath)
                        End Select
                    End If
            End Select

            ' The form is disabled with a wait cursor while launching; Finally restores both on
            ' every exit path.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '引数編集
            '事後修正で起動　起動元のプログラム名は呼び出し元に合わせて設定する

            strParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CStr(0) & " 即時修正 " _
                    & CStr(nJyutyu)
            'プログラム起動
            'まず起動チェックを行う
            vRet = FK01_FncCheckHyojiPG(pgId, vHandle, wstrErrMsg)

            ' A negative check result stops here, and the Finally shows wstrErrMsg only if the
            ' check filled it; a result of 15 gets its own message instead.
            If vRet < RTN_OK Then
                Exit Sub
            End If
            If vRet = 15 Then
                MessageBox.Show(strPgName & "は表示中です。先に閉じてください", "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'アクティブPGに追加

            strSyuseiKey = ""

            ' A positive non-OK result is reported as strSyuseiKey already running on another
            ' terminal; the Exit Sub lets Finally show that text.
            vRet = FK01_FncEntry_PGID(pgId, "", strSyuseiKey, wstrErrMsg, False)

            If vRet <> RTN_OK Then
                If vRet > 0 Then
                    wstrErrMsg = "他の端末で 『" & strSyuseiKey & "』 が起動されているため、" & vbNewLine _
                               & "この端末で 『" & strPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If


            'プロセスを開始
            If System.Diagnostics.Process.Start(strProcPath, strParam) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started; any earlier text
                ' is kept after the new message.
                wstrErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & wstrErrMsg
                Exit Sub
            End If


            '作成待チェック　ここから---------------------------------
            Dim nChkCount As Integer = 0
            ' Polls every 100 ms; 51 Inv results in a row, about five seconds, end the wait with
            ' no message, and any other non-OK result leaves the Sub.
            Do
                Thread.Sleep(100)
                ' ReadPgHandle shows its own errors and then clears wstrErrMsg through the ByRef
                ' parameter, so the Finally here does not show them again.
                vRet = ReadPgHandle(pgId, wstrErrMsg)
                Select Case vRet
                    Case RTN_OK
                        Exit Do
                    Case Com01Def.Com01Err.Inv
                        '見つからない場合　５秒権待つ
                        nChkCount += 1
                        If nChkCount > 50 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop
            '作成待チェック　ここまで---------------------------------

        Catch ex As Exception
            wstrErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name()
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 起動PGテーブルを読み込み、ハンドルを返す
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        'ローカル変数の宣言
        Dim ds As DataSet = Nothing
        ' Looks for a non-zero HWND in C14_ACTIVE_PG for the program id, this terminal and this
        ' company; returns RTN_OK, Inv, or -255 on a blank id, a read failure or an exception.
        Dim SQLtxt As String                'SQLをいれる箱
        ReadPgHandle = -255
        Dim RtnDB As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            ' Trimmed before the blank check, so an id of spaces counts as missing.
            PI_PgId = Trim$(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            'トランザクション内ではない

            'SQL文の作成
            SQLtxt = ""
            SQLtxt = SQLtxt & "SELECT HWND FROM C14_ACTIVE_PG "
            SQLtxt = SQLtxt & " WHERE"
            SQLtxt = SQLtxt & "   HWND <> 0 AND "
            ' Single quotes are doubled in each value placed into the SQL text.
            SQLtxt = SQLtxt & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            SQLtxt = SQLtxt & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            SQLtxt = SQLtxt & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            'データセットの初期化
            ds = New DataSet

            'データセットの生成
            'トランザクション無し
            RtnDB = gcnnMain.ExecuteAdapter(SQLtxt, ds, "")

            ' A negative ExecuteAdapter result is a read failure; Inv is passed back as it is,
            ' which makes the double-click handler keep polling.
            If RtnDB < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf RtnDB = Com01Def.Com01Err.Inv Then
                '読み込み不可
                Return Com01Def.Com01Err.Inv
            End If

            ' RTN_OK tells the caller the program has registered itself.
            Return RTN_OK
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Errors are shown here and PO_ErrMsg is cleared, so the caller gets an empty message
            ' together with -255.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Empty overrides: F5, F6, F8 and F9 are set out of use in every mode SubChangeMode handles.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub

End Class
