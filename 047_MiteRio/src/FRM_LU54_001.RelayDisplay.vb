' Fills relay-slip detail rows into the main grid, draws Excel-like borders over it, and switches
' the function-key buttons by screen mode. ShowData_MeisaiRelay filters the RELAY table in m_ds by
' base data number, base line number and slip class code. It grows the sheet when needed and
' writes each match into the column group that belongs to that class, returning how many rows it
' added. SpdWriteKeisen borders a row range across every column and puts dash-dot dividers at
' columns 12, 22, 32, 41 and 51, which are the slip-number columns of those groups. SubChangeMode
' sets button states and records the mode in m_mode; all three methods show exceptions in a
' warning box titled C_XLS_SHEET_NM_MEI instead of rethrowing.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports VBReport.CellReport
Imports VBReport.Document
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    '★定数定義

    ''' <summary>
    ''' 指定されたデータ№の明細行を表示
    ''' </summary>
    ''' <param name="PI_DataNo">(INP)データ№</param>
    ''' <param name="PI_LineNo">(INP)行番号</param>
    ''' <param name="PI_firstSpdRow">(INP)表示を始める行(最初の１行目)</param>
    ''' <param name="PI_DenBnrCd">(INP)伝票分類コード</param>
    ''' <returns>0:明細行なしまたは全てのデータを描画(行数は増えていない)
    '''         0より大きい:データを描画する為に増やした行数</returns>
    Private Function ShowData_MeisaiRelay(ByVal PI_DataNo As Integer, ByVal PI_LineNo As Integer, ByVal PI_firstSpdRow As Integer, ByVal PI_DenBnrCd As String) As Integer
        '********************************
        ' 定数・変数定義
        '********************************
        Dim strMsg As String = ""                                        'エラーメッセージ
        ' Holds the RELAY rows matching the base slip line and class, sorted by the Select call
        ' below.
        Dim drWork() As DataRow = Nothing
        Dim tmpSpdRow As Integer = 0                                     'スプレッド操作に使用(行INDEX)
        Dim addRowCnt As Integer                                         'スプレッドの描画に必要な行数
        ' Stays -255 when an exception is caught, because the Catch block never assigns it, so
        ' callers get -255 on failure, 0 when nothing needed adding, and a positive row count
        ' otherwise.
        Dim ret_AddRowsCount As Integer = -255                           '関数の戻り値に使用
        '********************************
        ' メイン処理
        '********************************
        Try
            'データが存在する場合、データを１行づつスプレッドに描画
            With spdMain.ActiveSheet
                ' Every value is compared as a quoted string, and rows whose Relay_DATA_NO is '0'
                ' are excluded. Matches are ordered by relay slip date, then data number, line
                ' number and class, and that order fixes which sheet row each one lands on.
                drWork = m_ds.Tables("RELAY").Select("Kijun_DATA_NO = '" & PI_DataNo & "' AND Kijun_LINE_NO = '" & PI_LineNo & "' AND DEN_BNR_CD = '" & PI_DenBnrCd & "' AND Relay_DATA_NO <> '0'", "Relay_DEN_YMD ASC, Relay_DATA_NO ASC, Relay_LINE_NO ASC ,DEN_BNR_CD ASC")

                '行が存在しない場合
                If drWork.Length = 0 Then
                    ret_AddRowsCount = 0
                    GoTo EndProc
                End If

                '描画するために行を増やす
                Dim intSpdRowAddBackup As Integer
                ' RowCount is saved before AddRows so that the styling below touches only the
                ' newly created rows.
                intSpdRowAddBackup = .RowCount
                ' Rows needed minus rows present. For example, with PI_firstSpdRow 10, three
                ' matches and 12 existing rows, the result is 1, so row 12 is added and rows 10 to
                ' 12 exist. With 20 existing rows the result is -7, nothing is added, and it is
                ' clamped to 0 later.
                addRowCnt = PI_firstSpdRow + drWork.Length - .RowCount
                If addRowCnt > 0 Then
                    'EXCELの操作に使用した行を除く最後の行に明細行を追加(空白行を作る)
                    .AddRows(.RowCount, addRowCnt)
                    ' The plain text style goes onto every column of the new rows first, so the
                    ' narrower styles below can overwrite it; reversing the order would lose them.
                    .Cells(intSpdRowAddBackup, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    ' Right-aligned style for the slip-number and line-number column pairs of the
                    ' five groups (12–13, 22–23, 32–33, 41–42, 51–52).
                    .Cells(intSpdRowAddBackup, 12, .RowCount - 1, 13).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRowAddBackup, 22, .RowCount - 1, 23).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRowAddBackup, 32, .RowCount - 1, 33).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRowAddBackup, 41, .RowCount - 1, 42).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRowAddBackup, 51, .RowCount - 1, 52).StyleName = C_STYLENAME_TEXT_RIGHT

                    ' Quantity column of each group; class "0" has no lot column, so from that
                    ' group on the offsets shift by one (37, 47, 57).
                    .Cells(intSpdRowAddBackup, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_SUR   '数量
                    .Cells(intSpdRowAddBackup, 28, .RowCount - 1, 28).StyleName = C_STYLENAME_SUR   '数量
                    .Cells(intSpdRowAddBackup, 37, .RowCount - 1, 37).StyleName = C_STYLENAME_SUR   '数量
                    .Cells(intSpdRowAddBackup, 47, .RowCount - 1, 47).StyleName = C_STYLENAME_SUR   '数量
                    .Cells(intSpdRowAddBackup, 57, .RowCount - 1, 57).StyleName = C_STYLENAME_SUR   '数量

                    ' Unit-price column of each group, one to the right of quantity.
                    .Cells(intSpdRowAddBackup, 19, .RowCount - 1, 19).StyleName = C_STYLENAME_TANKA    '単価
                    .Cells(intSpdRowAddBackup, 29, .RowCount - 1, 29).StyleName = C_STYLENAME_TANKA    '単価
                    .Cells(intSpdRowAddBackup, 38, .RowCount - 1, 38).StyleName = C_STYLENAME_TANKA    '単価
                    .Cells(intSpdRowAddBackup, 48, .RowCount - 1, 48).StyleName = C_STYLENAME_TANKA    '単価
                    .Cells(intSpdRowAddBackup, 58, .RowCount - 1, 58).StyleName = C_STYLENAME_TANKA    '単価

                    ' Amount column of each group, closing that group's columns.
                    .Cells(intSpdRowAddBackup, 20, .RowCount - 1, 20).StyleName = C_STYLENAME_KIN   '金額
                    .Cells(intSpdRowAddBackup, 30, .RowCount - 1, 30).StyleName = C_STYLENAME_KIN   '金額
                    .Cells(intSpdRowAddBackup, 39, .RowCount - 1, 39).StyleName = C_STYLENAME_KIN   '金額
                    .Cells(intSpdRowAddBackup, 49, .RowCount - 1, 49).StyleName = C_STYLENAME_KIN   '金額
                    .Cells(intSpdRowAddBackup, 59, .RowCount - 1, 59).StyleName = C_STYLENAME_KIN   '金額

                End If

                'データを明細に描画
                For i As Integer = 0 To drWork.Length - 1
                    ' Match i goes to PI_firstSpdRow + i. Only the columns of one class group are
                    ' written, so calls for other classes can fill the same rows side by side
                    ' without overwriting each other.
                    tmpSpdRow = PI_firstSpdRow + i

                    ' The class code selects the column group: "4" uses columns 11–20, "5" 21–30,
                    ' "0" 31–39, "1" 40–49 and "A" 50–59. Any other code writes nothing, although
                    ' rows may already have been added above.
                    If PI_DenBnrCd = "4" Then
                        '★ 委託先伝票情報
                        .Cells(tmpSpdRow, 11).Value = CStr(drWork(i)("Relay_DATA_NO"))      'データNo.----------------------------------
                        ' Trim strips padding from the slip number; no further formatting is
                        ' applied.
                        .Cells(tmpSpdRow, 12).Value = CStr(drWork(i)("Relay_DEN_NO")).Trim  '伝票番号 (整形せず)
                        ' The slip date is shown in the column after the line number, formatted by
                        ' Com06_DayFmt.
                        .Cells(tmpSpdRow, 14).Text = Com06_DayFmt(CStr(drWork(i)("Relay_DEN_YMD")))
                        '行 ("0"だった場合は非表示
                        If CStr(drWork(i)("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(tmpSpdRow, 13).Text = ""
                        Else
                            ' The raw field object is assigned to Text, which relies on Option
                            ' Strict Off for the implicit conversion.
                            .Cells(tmpSpdRow, 13).Text = drWork(i)("Relay_LINE_NO")
                        End If
                        .Cells(tmpSpdRow, 15).Text = drWork(i)("Relay_TOKSIR_RM")           '摘要
                        .Cells(tmpSpdRow, 16).Text = drWork(i)("Relay_HIN_NM1")            '品名
                        .Cells(tmpSpdRow, 17).Value = CStr(drWork(i)("Relay_LOT_NO"))      'ロットNo.
                        .Cells(tmpSpdRow, 18).Value = CStr(drWork(i)("Relay_SUR"))         '数量
                        .Cells(tmpSpdRow, 19).Value = CStr(drWork(i)("Relay_TANKA"))       '単価
                        .Cells(tmpSpdRow, 20).Value = CStr(drWork(i)("Relay_KIN"))         '金額

                    ElseIf PI_DenBnrCd = "5" Then
                        '★ 内部処理伝票情報
                        .Cells(tmpSpdRow, 21).Value = CStr(drWork(i)("Relay_DATA_NO"))      'データNo.----------------------------------
                        .Cells(tmpSpdRow, 22).Value = CStr(drWork(i)("Relay_DEN_NO")).Trim  '伝票番号 (整形せず)
                        .Cells(tmpSpdRow, 24).Text = Com06_DayFmt(CStr(drWork(i)("Relay_DEN_YMD")))
                        '行 ("0"だった場合は非表示
                        If CStr(drWork(i)("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(tmpSpdRow, 23).Text = ""
                        Else
                            .Cells(tmpSpdRow, 23).Text = drWork(i)("Relay_LINE_NO")
                        End If
                        .Cells(tmpSpdRow, 25).Text = drWork(i)("Relay_TOKSIR_RM")           '摘要
                        .Cells(tmpSpdRow, 26).Text = drWork(i)("Relay_HIN_NM1")            '品名
                        .Cells(tmpSpdRow, 27).Value = CStr(drWork(i)("Relay_LOT_NO"))      'ロットNo.
                        .Cells(tmpSpdRow, 28).Value = CStr(drWork(i)("Relay_SUR"))         '数量
                        .Cells(tmpSpdRow, 29).Value = CStr(drWork(i)("Relay_TANKA"))       '単価
                        .Cells(tmpSpdRow, 30).Value = CStr(drWork(i)("Relay_KIN"))         '金額

                    ElseIf PI_DenBnrCd = "0" Then
                        '★ 仕入伝票情報
                        .Cells(tmpSpdRow, 31).Value = CStr(drWork(i)("Relay_DATA_NO"))      'データNo.----------------------------------
                        .Cells(tmpSpdRow, 32).Value = CStr(drWork(i)("Relay_DEN_NO")).Trim  '伝票番号 (整形せず)
                        .Cells(tmpSpdRow, 34).Text = Com06_DayFmt(CStr(drWork(i)("Relay_DEN_YMD")))
                        '行 ("0"だった場合は非表示
                        If CStr(drWork(i)("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(tmpSpdRow, 33).Text = ""
                        Else
                            .Cells(tmpSpdRow, 33).Text = drWork(i)("Relay_LINE_NO")
                        End If
                        .Cells(tmpSpdRow, 35).Text = drWork(i)("Relay_TOKSIR_RM")           '摘要
                        .Cells(tmpSpdRow, 36).Text = drWork(i)("Relay_HIN_NM1")            '品名
                        '  ロットNo. は 仕入伝票には無い
                        .Cells(tmpSpdRow, 37).Value = CStr(drWork(i)("Relay_SUR"))         '数量
                        .Cells(tmpSpdRow, 38).Value = CStr(drWork(i)("Relay_TANKA"))       '単価
                        .Cells(tmpSpdRow, 39).Value = CStr(drWork(i)("Relay_KIN"))         '金額

                    ElseIf PI_DenBnrCd = "1" Then
                        '★ 売上伝票情報
                        .Cells(tmpSpdRow, 40).Value = CStr(drWork(i)("Relay_DATA_NO"))      'データNo.----------------------------------
                        .Cells(tmpSpdRow, 41).Value = CStr(drWork(i)("Relay_DEN_NO")).Trim  '伝票番号 (整形せず)
                        .Cells(tmpSpdRow, 43).Text = Com06_DayFmt(CStr(drWork(i)("Relay_DEN_YMD")))
                        ' Same blank-for-"0" rule as the other groups, applied to column 42.
                        If CStr(drWork(i)("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(tmpSpdRow, 42).Text = ""
                        Else
                            .Cells(tmpSpdRow, 42).Text = drWork(i)("Relay_LINE_NO")
                        End If
                        .Cells(tmpSpdRow, 44).Text = drWork(i)("Relay_TOKSIR_RM")           '摘要
                        .Cells(tmpSpdRow, 45).Text = drWork(i)("Relay_HIN_NM1")            '品名
                        .Cells(tmpSpdRow, 46).Value = CStr(drWork(i)("Relay_LOT_NO"))      'ロットNo.
                        .Cells(tmpSpdRow, 47).Value = CStr(drWork(i)("Relay_SUR"))         '数量
                        .Cells(tmpSpdRow, 48).Value = CStr(drWork(i)("Relay_TANKA"))       '単価
                        .Cells(tmpSpdRow, 49).Value = CStr(drWork(i)("Relay_KIN"))         '金額

                    ElseIf PI_DenBnrCd = "A" Then
                        '★ 売上（売掛）伝票情報
                        .Cells(tmpSpdRow, 50).Value = CStr(drWork(i)("Relay_DATA_NO"))      'データNo.----------------------------------
                        .Cells(tmpSpdRow, 51).Value = CStr(drWork(i)("Relay_DEN_NO")).Trim  '伝票番号 (整形せず)
                        .Cells(tmpSpdRow, 53).Text = Com06_DayFmt(CStr(drWork(i)("Relay_DEN_YMD")))
                        ' Same blank-for-"0" rule, applied to column 52 of the last group.
                        If CStr(drWork(i)("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(tmpSpdRow, 52).Text = ""
                        Else
                            .Cells(tmpSpdRow, 52).Text = drWork(i)("Relay_LINE_NO")
                        End If
                        .Cells(tmpSpdRow, 54).Text = drWork(i)("Relay_TOKSIR_RM")           '摘要
                        .Cells(tmpSpdRow, 55).Text = drWork(i)("Relay_HIN_NM1")            '品名
                        .Cells(tmpSpdRow, 56).Value = CStr(drWork(i)("Relay_LOT_NO"))      'ロットNo.
                        .Cells(tmpSpdRow, 57).Value = CStr(drWork(i)("Relay_SUR"))         '数量
                        .Cells(tmpSpdRow, 58).Value = CStr(drWork(i)("Relay_TANKA"))       '単価
                        .Cells(tmpSpdRow, 59).Value = CStr(drWork(i)("Relay_KIN"))         '金額

                    End If
                Next

            End With

            ' A negative value only means the existing rows were already enough, so it is reported
            ' as 0 added rows.
            If addRowCnt < 0 Then
                addRowCnt = 0
            End If
            ret_AddRowsCount = addRowCnt

        Catch ex As Exception
            ' Frame 0 of a trace created here is this method, so the message names this class and
            ' this method.
            Dim ST As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & ST.GetFrame(0).GetMethod.Name   ' 例外情報のメッセージ文字列を作る
        Finally
            ' strMsg is set only in the Catch block, so the warning appears only after an
            ' exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
' Reached both by the early exit for no matches and by normal completion.
EndProc:
        ' 関数の戻り値を返す
        Return ret_AddRowsCount
    End Function

    ''' <summary>
    ''' シートにexcel風の罫線を描く
    ''' </summary>
    ''' <param name="PI_TopRow">(INP)罫線開始行(表示をスタートする行index)</param>
    ''' <param name="PI_RowCount">(INP)罫線を描く行数</param>
    ''' <returns>0:正常終了, 0以外:異常終了</returns>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, ByVal PI_RowCount As Integer) As Integer
        '********************************
        ' 定数・変数定義
        '********************************
        Dim strMsg As String = ""               'エラーメッセージ
        ' keisenN is never assigned, so Nothing is what gets passed for every border side it
        ' fills.
        Dim keisenL As ComplexBorderSide = Nothing            '罫線設定用変数
        Dim keisenM As ComplexBorderSide = Nothing            '罫線設定用変数中
        Dim keisenS As ComplexBorderSide = Nothing            '罫線設定用変数
        Dim keisenN As ComplexBorderSide = Nothing            '罫線設定用変数なし
        ' Becomes 0 only if every border call completes; after an exception it stays -255.
        Dim ret As Integer = -255               '関数の戻り値に使用

        Try
            ' The main range starts at PI_TopRow, spans PI_RowCount rows, and covers all columns
            ' of the sheet.
            With spdMain.ActiveSheet
                'excel風の罫線を描く
                '罫線を描く範囲を定義(始行、始列、行数、列数)
                Dim CdrMain As New CellRange(PI_TopRow, 0, PI_RowCount, .ColumnCount)

                '外枠
                keisenL = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                ' The outline uses double lines in the first, third and fourth side positions and
                ' keisenN in the second.
                keisenM = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                keisenS = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                .SetOutlineBorder(CdrMain, New ComplexBorder(keisenL, keisenN, keisenM, keisenS))
                ' keisenM is reused as a thin line only after the outline has already been applied
                ' with the double version.
                keisenM = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                '内枠(細線)
                .SetInsideBorder(CdrMain, New ComplexBorder(keisenM, keisenN, keisenN, keisenN))

                '伝票ブロックの区切り線
                Dim CdrMainPart As New CellRange(PI_TopRow, 12, PI_RowCount, 1)
                keisenL = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDotLine)
                .SetOutlineBorder(CdrMainPart, New ComplexBorder(keisenL, keisenN, keisenN, keisenS))

                ' Divider for the second group's slip-number column.
                CdrMainPart = New CellRange(PI_TopRow, 22, PI_RowCount, 1)
                keisenL = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDotLine)
                .SetOutlineBorder(CdrMainPart, New ComplexBorder(keisenL, keisenN, keisenN, keisenS))

                ' Divider for the third group's slip-number column.
                CdrMainPart = New CellRange(PI_TopRow, 32, PI_RowCount, 1)
                keisenL = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDotLine)
                .SetOutlineBorder(CdrMainPart, New ComplexBorder(keisenL, keisenN, keisenN, keisenS))

                ' Divider for the fourth group, which sits one column left because the third group
                ' has no lot column.
                CdrMainPart = New CellRange(PI_TopRow, 41, PI_RowCount, 1)
                keisenL = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDotLine)
                .SetOutlineBorder(CdrMainPart, New ComplexBorder(keisenL, keisenN, keisenN, keisenS))

                ' Divider for the last group's slip-number column.
                CdrMainPart = New CellRange(PI_TopRow, 51, PI_RowCount, 1)
                keisenL = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDotLine)
                .SetOutlineBorder(CdrMainPart, New ComplexBorder(keisenL, keisenN, keisenN, keisenS))

            End With

            ret = 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & ST.GetFrame(0).GetMethod.Name   ' 例外情報のメッセージ文字列を作る
        Finally
            If strMsg <> "" Then
                ' Shown only after an exception, in which case the caller receives -255.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' モード変更時初期処理
    ''' </summary>
    ''' <param name="PI_Mode">(INP)処理モード</param>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        '********************************
        ' 定数・変数定義
        '********************************
        Dim strMsg As String = ""               'エラーメッセージ
        '********************************
        ' メイン処理
        '********************************
        Try
            ' InitErr hides pnl1 and disables F5–F11. Init shows pnl1 with the same keys disabled.
            ' Hyoji leaves pnl1 alone, disables F5–F10, enables F11, then shows spdMain and gives
            ' it focus.
            Select Case PI_Mode
                Case MyMode.InitErr         '初期エラー

                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init            '初期起動モード

                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' pnl1's visibility is not changed here, so it keeps whatever the previous mode
                ' set.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    ' Focus moves to the grid only after it has been made visible.
                    Me.ActiveControl = spdMain

                ' An unrecognised mode builds an error message that the Finally block shows as a
                ' warning.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbNewLine & _
                             "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' Runs for every mode that raises no exception, including an unrecognised one after
            ' its message has been prepared.
            m_mode = PI_Mode


        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            ' The message names this method, because frame 0 of the new trace is SubChangeMode
            ' itself.
            strMsg = ex.Message & vbNewLine & vbNewLine & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & ST.GetFrame(0).GetMethod.Name   ' 例外情報のメッセージ文字列を作る
        Finally
            If strMsg <> "" Then
                ' Covers both the invalid-mode message and exceptions; the method returns nothing,
                ' so callers get no failure signal.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

End Class
