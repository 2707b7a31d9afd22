' Fills the main spread sheet with one slip detail record per call, writing each record across two
' sheet rows (an upper and a lower row) that AddSpdRow has just appended. Purchase lines
' (DATA_TYPE "1") show item, quantities, unit price, tax and amounts, and any other DATA_TYPE is
' shown as a journal line with its SHA_KIN amount. The options in m_Joken choose which tax figure,
' remark and balance columns appear. m_denKei carries per-slip state such as the line count and
' the starting balances. On a slip's last line in Meisai mode, the balances in column 11 are built
' from the m_denKei totals plus this row's amounts.
Option Explicit On
Option Strict On

Imports MiteRio.MDL_LS31_Main

Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------------------
    '   クラス定数宣言
    '---------------------------------------------------------------------------------------
    '消し残し用

    '-------------------------------------------------------------------------------
    '   クラスメンバー
    '-------------------------------------------------------------------------------

    '***********************************************************************************
    '   機能        :明細行の追加処理
    '
    '   引数        :PI_row             :1伝票分データ行
    '               :PO_ErrMsg          :ErrMSG
    '
    '   戻り値      :0       = 正常
    '               :0以外   = エラー
    '
    '   機能説明    :
    '
    '   備考        :
    '
    '***********************************************************************************
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step finishes; the early exit after a failed
        ' AddSpdRow and the Catch path both leave it at that value, so callers can test for any
        ' nonzero result.
        AddRowMeisai = -255

        ' Shout and Shain start at 0 on each call, and GENKAKE_FL decides which one is filled
        ' below; the other stays 0 in the balance sums.
        Dim Shout As Decimal
        Dim Shain As Decimal
        Dim iCurrentRow As Integer

        Try

            PO_ErrMsg = ""

            ' A negative result from AddSpdRow jumps straight to the exit label, with its message
            ' already in PO_ErrMsg and the return value still -255.
            With spdMain.ActiveSheet

                '行の追加
                If Me.AddSpdRow(PO_ErrMsg) < 0 Then GoTo AddRowMeisai_Exit

                ' The record's two rows are the last two of the sheet, so iCurrentRow is the upper
                ' one and iCurrentRow + 1 the lower one; with 10 rows after the append, rows 8 and
                ' 9 are written.
                iCurrentRow = .RowCount - 2

                ' LineSu counts records added for the current slip; only when it becomes 1 do the
                ' date (upper row) and DEN_NO (lower row) go into column 0, so later lines of the
                ' same slip leave column 0 empty.
                m_denKei.LineSu += 1

                ' DATA_TYPE "1" rows get the full purchase layout; every other value takes the
                ' shorter journal layout in the Else branch.
                If CStr(PI_row("DATA_TYPE")) = "1" Then

                    '画面表示
                    If m_denKei.LineSu = 1 Then
                        .Cells(iCurrentRow, 0).Text = Com06_DayFmt(CStr(PI_row("DEN_YMD")))
                    End If

                    .Cells(iCurrentRow, 1).Value = PI_row("LINE_NO")
                    .Cells(iCurrentRow, 2).Text = CStr(PI_row("HIN_CD"))

                    ' A LOT_RENBAN of 0 leaves column 4 of the upper row empty.
                    If CInt(PI_row("LOT_RENBAN")) <> 0 Then
                        .Cells(iCurrentRow, 4).Value = CStr(PI_row("LOT_RENBAN"))
                    End If

                    .Cells(iCurrentRow, 5).Value = PI_row("JUR")

                    .Cells(iCurrentRow, 6).Value = PI_row("JUR_TANI_NM")

                    ' For line numbers at or above gunyTAX_LAST_LINE_NO column 7 stays blank;
                    ' below it G_TANKA_FL picks the label, "K" giving 重量 and any other value 数量.
                    If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                        .Cells(iCurrentRow, 7).Value = ""
                    Else
                        Dim s_TK As String
                        s_TK = CStr(PI_row("G_TANKA_FL"))
                        If s_TK = "K" Then
                            .Cells(iCurrentRow, 7).Value = "重量"
                        Else
                            .Cells(iCurrentRow, 7).Value = "数量"
                        End If

                    End If

                    ' Column 9 joins SIR_KAZEI_RM and the rate: a rate of 10 gives the label
                    ' followed by " 10%", while a rate of 0 leaves just the label and a trailing
                    ' space.
                    .Cells(iCurrentRow, 9).Value = CStr(PI_row.Item("SIR_KAZEI_RM")) & " " & _
                     If(CInt(PI_row("SIR_ZEIRIT")) = 0, "", CStr(PI_row("SIR_ZEIRIT")) & "%")

                    ' Only LINE_NO 1 gets this upper remark: CHOKUSO_NM1 when Bikou_Up is 0,
                    ' otherwise the trimmed SIRSK_CD and SIRSK_RM joined by a space.
                    If m_Joken.Bikou_Up = 0 Then
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cells(iCurrentRow, C_DSN_COLS_KESINASI_ZANNASI).Text = CStr(PI_row("CHOKUSO_NM1"))
                        End If
                    Else
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cells(iCurrentRow, C_DSN_COLS_KESINASI_ZANNASI).Text = Trim(CStr(PI_row("SIRSK_CD"))) & " " & Trim(CStr(PI_row("SIRSK_RM")))
                        End If
                    End If

                    ' Column C_DSN_COLS_KESIARI keeps DATA_TYPE in the upper row and DATA_NO in
                    ' the lower row, so both values stay with the record on the sheet.
                    .Cells(iCurrentRow, C_DSN_COLS_KESIARI).Value = PI_row("DATA_TYPE")
                    .Cells(iCurrentRow, 16).Value = PI_row("SIR_DEN_TYPE_FL")                 '補正伝票区分

                    If m_denKei.LineSu = 1 Then
                        .Cells(iCurrentRow + 1, 0).Text = CStr(PI_row("DEN_NO"))
                    End If
                    .Cells(iCurrentRow + 1, 1).Text = CStr(PI_row("DENKU_RM"))

                    .Cells(iCurrentRow + 1, 2).Text = CStr(PI_row("HIN_NM1"))
                    .Cells(iCurrentRow + 1, 4).Value = CStr(PI_row("LOT_NO")).Trim

                    .Cells(iCurrentRow + 1, 5).Value = PI_row("SUR")

                    .Cells(iCurrentRow + 1, 6).Text = CStr(PI_row("TANI_NM"))

                    .Cells(iCurrentRow + 1, 7).Value = PI_row("TANKA")

                    ' TAX_PROC_FL 2 or 9 shows only the line amount in the lower row and no tax.
                    ' Otherwise ZeiSyutuHou decides: 0 puts the formatted SIR_IKKATUZEI in the
                    ' upper row for line numbers at or above gunyTAX_LAST_LINE_NO, and SIR_KIN in
                    ' the lower row for the rest.
                    Select Case CInt(PI_row("TAX_PROC_FL"))
                        Case 2, 9
                            .Cells(iCurrentRow + 1, 8).Value = PI_row("SIR_KIN")
                        Case Else
                            Select Case CInt(m_Joken.ZeiSyutuHou)
                                Case 0
                                    '＜計算税額を表示＞を選択時
                                    If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                                        .Cells(iCurrentRow, 8).Value = Format(PI_row("SIR_IKKATUZEI"), "#,##0")
                                    Else
                                        .Cells(iCurrentRow + 1, 8).Value = PI_row("SIR_KIN")
                                    End If
                                ' Any other ZeiSyutuHou shows the formatted SIR_ZEI in the upper
                                ' row; lines below gunyTAX_LAST_LINE_NO also get SIR_KIN in the
                                ' lower row, and lines at or above it show only the tax, whatever
                                ' TAX_PROC_FL holds.
                                Case Else
                                    '＜入力１行毎計算税額を表示＞時
                                    If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                                        If CInt(PI_row("TAX_PROC_FL")) = 0 Then
                                            .Cells(iCurrentRow, 8).Value = Format(PI_row("SIR_ZEI"), "#,##0")
                                        Else
                                            .Cells(iCurrentRow, 8).Value = Format(PI_row("SIR_ZEI"), "#,##0")
                                        End If
                                    Else
                                        .Cells(iCurrentRow, 8).Value = Format(PI_row("SIR_ZEI"), "#,##0")
                                        .Cells(iCurrentRow + 1, 8).Value = PI_row("SIR_KIN")
                                    End If
                            End Select
                    End Select

                    ' When Genkake_Fl is 1, column 12 of the lower row shows KESI_TAISYO minus
                    ' KESI_KIN only if the difference is nonzero; 1000 and 400 show 600, while
                    ' equal values leave the cell empty.
                    If m_denKei.Genkake_Fl = 1 Then
                        If CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) <> 0 Then
                            .Cells(iCurrentRow + 1, 12).Value = CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN"))
                        End If
                    End If

                    '消し残し用
                    .Cells(iCurrentRow + 1, C_DSN_COLS_KESINASI_ZANNASI).Text = CStr(PI_row("BIKOU"))   '摘要

                    'チェックマーク
                    If CInt(PI_row("CHECK_MK")) = 1 Then
                        ' Only a CHECK_MK of 1 puts the mark in column 14; any other value leaves
                        ' the cell blank.
                        .Cells(iCurrentRow + 1, 14).Text = "○"
                    End If

                    .Cells(iCurrentRow + 1, C_DSN_COLS_KESIARI).Value = PI_row("DATA_NO")         '訂正区分
                Else
                    '仕訳明細行
                    If m_denKei.LineSu = 1 Then
                        .Cells(iCurrentRow, 0).Text = Com06_DayFmt(CStr(PI_row("DEN_YMD")))
                    End If

                    .Cells(iCurrentRow, 1).Value = PI_row("LINE_NO")

                    .Cells(iCurrentRow, 2).Text = CStr(PI_row("HIN_CD"))


                    .Cells(iCurrentRow, 3).Text = CStr(PI_row("KIKAKU"))
                    '訂正区分
                    .Cells(iCurrentRow, C_DSN_COLS_KESIARI).Value = PI_row("DATA_TYPE")

                    If m_denKei.LineSu = 1 Then
                        .Cells(iCurrentRow + 1, 0).Text = CStr(PI_row("DEN_NO"))
                    End If

                    .Cells(iCurrentRow + 1, 1).Text = CStr(PI_row("DENKU_RM"))

                    .Cells(iCurrentRow + 1, 2).Text = CStr(PI_row("HIN_NM1"))

                    ' SHA_KIN goes in column 10 of the lower row. With SHADEN_SYU_FL 2 its sign is
                    ' flipped when Taisyo is Mae (500 becomes -500), and kept but drawn in blue
                    ' when Taisyo is All.
                    If m_Joken.Taisyo = Taisyo.Mae And CInt(PI_row("SHADEN_SYU_FL")) = 2 Then
                        .Cells(iCurrentRow + 1, 10).Value = CDec(PI_row("SHA_KIN")) * (-1)
                    ElseIf m_Joken.Taisyo = Taisyo.All And CInt(PI_row("SHADEN_SYU_FL")) = 2 Then
                        .Cells(iCurrentRow + 1, 10).ForeColor = Color.Blue
                        .Cells(iCurrentRow + 1, 10).Value = PI_row("SHA_KIN")
                    Else
                        .Cells(iCurrentRow + 1, 10).Value = PI_row("SHA_KIN")
                    End If

                    .Cells(iCurrentRow + 1, C_DSN_COLS_KESINASI_ZANNASI).Text = CStr(PI_row("BIKOU"))   '摘要

                    'チェックマーク
                    If CInt(PI_row("CHECK_MK")) = 1 Then
                        .Cells(iCurrentRow + 1, 14).Text = "○"
                    End If

                    .Cells(iCurrentRow + 1, C_DSN_COLS_KESIARI).Value = PI_row("DATA_NO")         '訂正区分
                End If

                ' Balances are written only in Meisai mode, only on the row whose LAST_LINE is
                ' "1", and only when chkSirsk_Out is off.
                If m_Joken.DenKei = DenpyoKei.Meisai Then

                    'L-S28_伝票別サマリデータの計算形と同じにする。
                    If CStr(PI_row("LAST_LINE")) = "1" Then
                        ' GENKAKE_FL 1 fills Shout and 3 fills Shain, each as SIR_ZEIOFF plus the
                        ' tax picked by ZeiSyutuHou: SIR_IKKATUZEI when it is 0, SIR_ZEI
                        ' otherwise. For 500 and 50 the sum is 550.
                        If CInt(PI_row("GENKAKE_FL")) = 1 Then
                            If m_Joken.ZeiSyutuHou = 0 Then
                                Shout = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_IKKATUZEI"))
                            Else
                                Shout = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_ZEI"))
                            End If

                        ElseIf CInt(PI_row("GENKAKE_FL")) = 3 Then
                            If m_Joken.ZeiSyutuHou = 0 Then
                                Shain = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_IKKATUZEI"))
                            Else
                                Shain = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_ZEI"))
                            End If
                        End If

                        If Not m_Joken.chkSirsk_Out Then

                            ' With Taisyo All both balances are written: the Kai balance in the
                            ' lower row of column 11, signed by KAIK_FUGO, and the Mae balance in
                            ' the upper row, signed by MHAR_FUGO. A sign of 1 adds Shout or Shain
                            ' and SHA_KIN, -1 subtracts them, and any other value shows only the
                            ' starting balance. KaiStartZan 1000, SirZeikomi 200, KaiShaKin 0,
                            ' Shout 550 and SHA_KIN 0 give 1750 for 1 and 650 for -1.
                            If m_Joken.Taisyo = Taisyo.All Then
                                If CInt(PI_row("KAIK_FUGO")) = 1 Then
                                    .Cells(iCurrentRow + 1, 11).Value = _
                                        m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin + Shout + CDec(PI_row("SHA_KIN"))

                                    'Shain自体は常にプラス表示なので符号確認してから計算
                                    If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                        .Cells(iCurrentRow, 11).Value = _
                                            m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + _
                                            Shain + CDec(PI_row("SHA_KIN"))

                                    ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                        .Cells(iCurrentRow, 11).Value = _
                                            m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - _
                                            Shain - CDec(PI_row("SHA_KIN"))

                                    Else
                                        .Cells(iCurrentRow, 11).Value = m_denKei.MaeStartZan
                                    End If

                                ElseIf CInt(PI_row("KAIK_FUGO")) = -1 Then
                                    .Cells(iCurrentRow + 1, 11).Value = _
                                        m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin - _
                                        Shout - CDec(PI_row("SHA_KIN"))

                                    'Shain自体は常にプラス表示なので符号確認してから計算
                                    If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                        .Cells(iCurrentRow, 11).Value = _
                                            m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + Shain + _
                                            CDec(PI_row("SHA_KIN"))

                                    ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                        .Cells(iCurrentRow, 11).Value = _
                                            m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - _
                                            Shain - CDec(PI_row("SHA_KIN"))

                                    Else
                                        .Cells(iCurrentRow, 11).Value = m_denKei.MaeStartZan
                                    End If

                                Else
                                    .Cells(iCurrentRow + 1, 11).Value = m_denKei.KaiStartZan

                                    'Shain自体は常にプラス表示なので符号確認してから計算
                                    If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                        .Cells(iCurrentRow, 11).Value = _
                                            m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + Shain + _
                                            CDec(PI_row("SHA_KIN"))

                                    ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                        .Cells(iCurrentRow, 11).Value = _
                                            m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - _
                                            Shain - CDec(PI_row("SHA_KIN"))

                                    Else
                                        .Cells(iCurrentRow, 11).Value = m_denKei.MaeStartZan
                                    End If

                                End If

                            ElseIf m_Joken.Taisyo = 0 Then
                                'Shain自体は常にプラス表示なので符号確認してから計算
                                If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                    ' When Taisyo equals 0, only the Mae balance in the upper row
                                    ' is written, and column 11 of the lower row stays empty.
                                    .Cells(iCurrentRow, 11).Value = _
                                        m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + Shain + _
                                        CDec(PI_row("SHA_KIN"))

                                ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                    .Cells(iCurrentRow, 11).Value = _
                                        m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - _
                                        Shain - CDec(PI_row("SHA_KIN"))
                                Else
                                    .Cells(iCurrentRow, 11).Value = m_denKei.MaeStartZan
                                End If

                            Else
                                ' Any other Taisyo writes only the Kai balance in the lower row,
                                ' leaving column 11 of the upper row empty.
                                If CInt(PI_row("KAIK_FUGO")) = 1 Then
                                    .Cells(iCurrentRow + 1, 11).Value = _
                                        m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin + Shout _
                                        + CDec(PI_row("SHA_KIN"))

                                ElseIf CInt(PI_row("KAIK_FUGO")) = -1 Then
                                    .Cells(iCurrentRow + 1, 11).Value = _
                                        m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin - Shout _
                                        - CDec(PI_row("SHA_KIN"))

                                Else
                                    .Cells(iCurrentRow + 1, 11).Value = m_denKei.KaiStartZan

                                End If
                            End If
                        End If
                    End If

                End If

            End With

            ' Reaching this point means every cell write finished, so the result becomes 0.
            AddRowMeisai = 0

        Catch e As System.Exception
            ' Frame 0 of a new stack trace is this method, so the message holds the exception
            ' text, a blank line, the class name and the method name; the result stays -255.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = e.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        End Try

' The failed-append jump and normal flow both end here, and nothing is removed, so rows already
' appended stay on the sheet even after an error.
AddRowMeisai_Exit:

    End Function


End Class
