' Builds the rows of a ledger report in XlsxReport1 (detail lines, total lines and a carry-forward
' line) from DataRows, and sets cell borders on the spdMain grid. KeiStruct holds running totals.
' The slip total m_denKei and the grand total m_sirKei supply the figures that the row writers
' print, and m_Joken supplies the output conditions. Each row writer fills named cells at row
' m_xlsOutRowCount, calls PrintKeisen and then advances m_xlsOutRowCount by m_Design_Rows, so the
' rows are laid out in call order. The writers return 0 on success and -255 on failure, with the
' exception text in PO_ErrMsg. A checkbox handler decides whether the supplier code range can be
' typed in.
Option Strict Off
Option Explicit On

Imports FKBase.ConstManager
Imports FKCtl.CtlFKBaseAps1

Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

#Region "データ構造体"
    ''' <summary>
    ''' Running-total record printed by PrintRowKei, either as m_denKei or as m_sirKei. LineSu
    ''' counts the detail lines already written for the current slip, and PrintRowMeisai uses it to
    ''' decide when to repeat the slip date and number.
    ''' </summary>
    Public Structure KeiStruct
        Public DataType As String
        Public TaxProcFl As FKDef.genmTaxProcFl
        Public DataNo As Integer
        Public DenNo As Integer
        Public KeiNm As String
        Public SirskCd As String
        Public SirskNm1 As String
        Public SirskNm2 As String
        Public SirskRm As String
        Public SihskCd As String
        Public SirZei As Decimal
        Public SirKin As Decimal
        Public SirZeiOff As Decimal
        Public SirZeikomi As Decimal
        Public KesiYmd As String
        ''' <summary>
        ''' When True, PrintRowKei appends 他 after the clearing date, so the row shows that other
        ''' clearing dates exist.
        ''' </summary>
        Public ExistOtherKesiYmd As Boolean
        Public MiKesiKin As Decimal
        Public KaiShaKin As Decimal
        Public MaeFuriShaKin As Decimal
        Public MihaStartZan As Decimal
        Public MihaCurrentZan As Decimal
        Public Genkake_Fl As Integer
        Public Shaden_Syu_Fl As Integer
        Public LineSu As Integer
        ''' <summary>
        ''' Resets every field to zero or empty and then fills some of them from PI_dataRow. With
        ''' PI_IsDenKei True it reads the slip columns and takes the opening balance from
        ''' PI_MihaStartZan. With PI_IsDenKei False it reads the supplier columns and takes the
        ''' balance from MIHA_START_ZAN. If the row is Nothing, the defaults stay. In slip mode
        ''' DataType then stays "", so KeiNm becomes 支払伝票.
        ''' </summary>
        Public Sub Initialize(ByVal PI_IsDenKei As Boolean, ByRef PI_dataRow As DataRow,
                              ByVal PI_MihaStartZan As Decimal)

            DataType = ""
            ' Default used when no row is given or a row does not supply it.
            TaxProcFl = FKDef.genmTaxProcFl.SeiqSoto
            DataNo = 0
            DenNo = 0
            KeiNm = ""
            SirskCd = ""
            SirskNm1 = ""
            SirskNm2 = ""
            SirskRm = ""
            SihskCd = ""
            SirZei = 0
            SirKin = 0
            SirZeiOff = 0
            SirZeikomi = 0
            KesiYmd = ""
            ExistOtherKesiYmd = False
            MiKesiKin = 0
            KaiShaKin = 0
            MaeFuriShaKin = 0
            MihaStartZan = 0
            MihaCurrentZan = 0
            Genkake_Fl = 0
            Shaden_Syu_Fl = 0
            LineSu = 0

            If PI_IsDenKei Then
                If PI_dataRow IsNot Nothing Then
                    ' With Option Strict Off these are implicit conversions from Object. A DBNull
                    ' value raises an InvalidCastException, and this Sub does not catch it.
                    DataType = PI_dataRow("DATA_TYPE")
                    TaxProcFl = PI_dataRow("TAX_PROC_FL")
                    DataNo = PI_dataRow("DATA_NO")
                    DenNo = PI_dataRow("DEN_NO")
                    Genkake_Fl = PI_dataRow("GENKAKE_FL")
                    Shaden_Syu_Fl = PI_dataRow("SHADEN_SYU_FL")
                End If

                ' Only "1" gives the purchase label. Every other value, including "" and the "3"
                ' that PrintRowKei treats as a payment, gives the payment label.
                If DataType = "1" Then
                    KeiNm = "仕入伝票"
                Else
                    KeiNm = "支払伝票"
                End If

                '全体入力の場合は、取引先別計を出すので、MihaStartZanに前日繰越額を取得しない。
                If Not m_Joken.chkSirsk_Out Then
                    MihaStartZan = PI_MihaStartZan
                End If
            Else
                If PI_dataRow IsNot Nothing Then
                    ' SIRSK_RM feeds both KeiNm and SirskRm, so a supplier total row is labelled
                    ' with the supplier's short name.
                    SirskCd = Trim$(PI_dataRow("SIRSK_CD"))
                    TaxProcFl = PI_dataRow("TAX_PROC_FL")
                    KeiNm = Trim$(PI_dataRow("SIRSK_RM"))
                    SirskNm1 = Trim$(PI_dataRow("SIRSK_NM1"))
                    SirskNm2 = Trim$(PI_dataRow("SIRSK_NM2"))
                    SirskRm = Trim$(PI_dataRow("SIRSK_RM"))

                    '全体入力の場合は、取引先別計を出すので、MihaStartZanに前日繰越額を取得しない。
                    If Not m_Joken.chkSirsk_Out Then
                        MihaStartZan = PI_dataRow("MIHA_START_ZAN")
                    End If
                End If
            End If
            ' The current balance starts equal to the opening balance. That is 0 whenever
            ' chkSirsk_Out is checked or no row supplied a balance.
            MihaCurrentZan = MihaStartZan

        End Sub
    End Structure

#End Region

#Region "メンバー変数"

#End Region

    ''' <summary>
    ''' 列挙定数：動作モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' 列挙定数：XLS列No1
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCol1
        ' 列１ ===================================
        DenYmd = 0          ' 伝票日付
        ''' <summary>
        ''' Members count up from 0, so ListEnd is 15 and equals the number of columns in the first
        ''' design row.
        ''' </summary>
        LineNo              ' 行No
        HinCd               ' 商品コード
        Kikaku              ' 規格　・　型番
        IriSur              ' 入数
        HinSyuRm            ' 商品種別略名（内消区分）
        CaseSur             ' ケース数量
        Zei                 ' 税
        Zeirit              ' 税率
        Blank2_KesiYmd
        Blank3
        Blank4
        NounyuNm1
        Blank5
        DataType
        ListEnd
    End Enum
    ''' <summary>
    ''' 列挙定数：XLS列No2
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCol2
        ''' <summary>
        ''' Counting up from 0 here also makes ListEnd 15, the number of columns in the second
        ''' design row.
        ''' </summary>
        DenNo = 0           '伝票No
        DenkuRm             '伝区
        HinNm               '品名
        Blank1
        Sur                 '数量
        TaniNm              '単位
        Tanka               '単価
        SirKin              '仕入金額
        SirZeikomi          '仕入(税込額)
        MiKesiKin
        ShaKin              '支払額
        MihaZandaka         '残高
        Bikou                '備考
        CheckMk              'マーク
        DataNo
        ListEnd
    End Enum

    ''' <summary>
    ''' Spread明細行罫線設定
    ''' </summary>
    ''' <param name="PI_Kei">計行色設定                  （  True: 計行（黄色）, False: 通常（白））</param>
    ''' <param name="PI_TopRow">罫線設定開始行          （0からスタート）</param>
    ''' <param name="PI_LeftCol">罫線設定開始列         （0からスタート）</param>
    ''' <param name="PI_RowCount">罫線設定行数          （行数に応じて）</param>
    ''' <param name="PI_ColCoount">罫線設定列数         （列数に応じて）</param>
    ''' <param name="PI_LineTop">外枠罫線をセット       （Top:    True: 細線, False: なし）</param>
    ''' <param name="PI_LineBottom">外枠罫線をセット    （Bottom: True: 細線, False: なし）</param>
    ''' <param name="PI_LineLeft">外枠罫線をセット      （Left:   True: 細線, False: なし）</param>
    ''' <param name="PI_LineRight">外枠罫線をセット     （Right:  True: 細線, False: なし）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean,
                                    ByVal PI_TopRow As Integer,
                                    ByVal PI_LeftCol As Integer,
                                    ByVal PI_RowCount As Integer,
                                    ByVal PI_ColCoount As Integer,
                                    ByVal PI_LineTop As Boolean,
                                    ByVal PI_LineLeft As Boolean,
                                    ByVal PI_LineRight As Boolean,
                                    ByVal PI_LineBottom As Boolean
                                    ) As Integer
        '戻り値 0:成功,0以外:失敗

        Dim RtnCode As Integer = -255       '戻り値
        ' RtnCode starts at -255 and becomes 0 only after both borders are applied. ErrMsg is set
        ' only in Catch, and Finally shows it in a warning box, so the caller gets -255 after the
        ' user has already seen the message. Callers pass arguments in signature order (top, left,
        ' right, bottom), which differs from the order of the param tags above.
        Dim ErrMsg As String = ""       'エラーメッセージ
        Try
            'セルフォーマット設定
            '罫線パターン作成
            Dim bordsideT As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bordsideL As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bordsideR As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bordsideB As FarPoint.Win.ComplexBorderSide = Nothing
            ' Borders go to whichever sheet is active at call time. Row and column arguments are
            ' zero-based, and the range spans PI_RowCount by PI_ColCoount cells.
            With Me.spdMain.ActiveSheet
                '罫線設定範囲作成
                '外枠の罫線派手に、内枠は細く（ほとんどの場合この設定のはず）
                Dim selCell As FarPoint.Win.Spread.Model.CellRange = New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
                '外枠罫線設定
                If PI_LineTop Then
                    ' Total rows (PI_Kei True) use the style C_DSN_COLS_KESINASI_ZANNASI for the
                    ' top and bottom edges. Other rows use style 1 on top and style 6 on the
                    ' bottom. Left and right edges use style 6 in both cases.
                    If PI_Kei Then
                        bordsideT = New FarPoint.Win.ComplexBorderSide(C_DSN_COLS_KESINASI_ZANNASI)
                    Else
                        bordsideT = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))    '細線
                    End If
                End If
                If PI_LineLeft Then
                    bordsideL = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineRight Then
                    bordsideR = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineBottom Then
                    If PI_Kei Then
                        bordsideB = New FarPoint.Win.ComplexBorderSide(C_DSN_COLS_KESINASI_ZANNASI)
                    Else
                        bordsideB = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If
                ' Sides whose flag is False stay Nothing, so that edge of the range gets no
                ' outline line.
                .SetOutlineBorder(selCell, New FarPoint.Win.ComplexBorder(bordsideL, bordsideT, bordsideR, bordsideB))
                '内枠罫線設定
                Dim bordside1 As FarPoint.Win.ComplexBorderSide = Nothing
                bordside1 = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))    '細線
                ' Only the first side argument is set for the inner grid lines; the other three
                ' are Nothing.
                .SetInsideBorder(selCell, New FarPoint.Win.ComplexBorder(bordside1, Nothing, Nothing, Nothing))
            End With
            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method itself, so the message names this class
            ' and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' Xls出力出力行処理  行１＆行２（伝票明細行）
    ''' </summary>
    ''' <param name="PI_row">データテーブルのデータ行Object</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function PrintRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Writes one slip detail line. DATA_TYPE "1" takes the purchase branch and any other value
        ' takes the payment branch. In detail mode the last line of a slip also gets the balance.
        ' If PrintKeisen returns a negative value, control jumps to exit_function with RtnCode
        ' still -255 and m_xlsOutRowCount not advanced. On an exception the message goes to
        ' PO_ErrMsg and is not shown here.
        Dim RtnCode As Integer = -255       '戻り値
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1
                Dim kaiPageFlg As Boolean
                ' The print row is read only after KaiPage returns, so any position KaiPage leaves
                ' is the one used. The returned flag marks the first line after a page break.
                kaiPageFlg = KaiPage(False, False)
                Dim CurrentPrintRow As Integer = m_xlsOutRowCount
                '行数カウント
                m_denKei.LineSu += 1

                '------------------------------------------------------------------
                If CStr(PI_row("DATA_TYPE")) = "1" Then    '仕入
                    ' LineSu is 1 on the slip's first line. For a three-line slip on one page, the
                    ' date appears only on the first line. If a page break falls after line two,
                    ' the date appears again on line three.
                    If m_denKei.LineSu = 1 Or kaiPageFlg Then
                        .Cell("**伝票日付", 0, CurrentPrintRow).Value = Com06_DayFmt(PI_row("DEN_YMD"))
                    End If

                    .Cell("**行No", 0, CurrentPrintRow).Value = CStr(PI_row("LINE_NO"))
                    .Cell("**商品コード", 0, CurrentPrintRow).Value = CStr(PI_row("HIN_CD"))
                    .Cell("**規格・型番", 0, CurrentPrintRow).Value = CStr(PI_row("KIKAKU"))

                    '商品種別略名
                    .Cell("**商品種別略名", 0, CurrentPrintRow).Value = CStr(PI_row("HIN_SYU_RM"))
                    '課税区分
                    .Cell("**課税区分", 0, CurrentPrintRow).Value = CStr(PI_row("SIR_KAZEI_RM")) & " " & If(CInt(PI_row("SIR_ZEIRIT")) = 0, "", CStr(PI_row("SIR_ZEIRIT")) & "%")

                    '行No =1 の時のみ
                    If m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki Then
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cell("**直送先名１", 0, CurrentPrintRow).Value = CStr(PI_row("CHOKUSO_NM1"))
                        End If
                    Else
                        If CInt(PI_row("LINE_NO")) = 1 Then   '表題行の時のみ
                            .Cell("**直送先名１", 0, CurrentPrintRow).Value = Trim(PI_row("SIRSK_CD")) & " " & Trim(PI_row("SIRSK_RM"))
                        End If
                    End If

                    '2行目
                    If m_denKei.LineSu = 1 Or kaiPageFlg Then
                        .Cell("**伝票No", 0, CurrentPrintRow).Value = CStr(PI_row("DEN_NO"))
                    End If
                    .Cell("**伝区", 0, CurrentPrintRow).Value = CStr(PI_row("DENKU_RM"))
                    .Cell("**品名", 0, CurrentPrintRow).Value = CStr(PI_row("HIN_NM1"))
                    ' The format is set before the value so the quantity shows with the configured
                    ' decimal places.
                    .Cell("**数量", 0, CurrentPrintRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    .Cell("**数量", 0, CurrentPrintRow).Value = PI_row("SUR")
                    .Cell("**単位名", 0, CurrentPrintRow).Value = CStr(PI_row("TANI_NM"))
                    .Cell("**単価", 0, CurrentPrintRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**単価", 0, CurrentPrintRow).Value = PI_row("TANKA")
                    ' For tax flags 2 and 9 only the amount is printed and the tax cell stays
                    ' empty. Otherwise the result depends on the tax method. Per-slip calculation
                    ' puts the lump tax on the tax line and the amount on other lines. Any other
                    ' method puts SIR_ZEI on the tax line and both tax and amount on other lines.
                    If CInt(PI_row("TAX_PROC_FL")) = 2 Or CInt(PI_row("TAX_PROC_FL")) = 9 Then          'LornefenNET修正
                        '内税（商品ごと）、内税（伝票毎）
                        '仕入金額
                        .Cell("**仕入金額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                        .Cell("**仕入金額", 0, CurrentPrintRow).Value = CDec(PI_row("SIR_KIN"))
                    ElseIf m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                        ' A line whose LINE_NO equals gunyTAX_LAST_LINE_NO is the slip's tax line,
                        ' so it shows SIR_IKKATUZEI in place of an amount.
                        If CDbl(PI_row("LINE_NO")) = FK01.gunyTAX_LAST_LINE_NO Then  'LornefenNET修正
                            '仕入税
                            .Cell("**仕入税", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            .Cell("**仕入税", 0, CurrentPrintRow).Value = PI_row("SIR_IKKATUZEI")
                        Else
                            '仕入金額
                            .Cell("**仕入金額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            .Cell("**仕入金額", 0, CurrentPrintRow).Value = CDec(PI_row("SIR_KIN"))
                        End If
                    Else
                        If CDbl(PI_row("LINE_NO")) = FK01.gunyTAX_LAST_LINE_NO Then  'LornefenNET修正
                            '仕入税
                            .Cell("**仕入税", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            '外税の時の仕入税
                            If CInt(PI_row("TAX_PROC_FL")) = 0 Then
                                .Cell("**仕入税", 0, CurrentPrintRow).Value = PI_row("SIR_ZEI")
                            Else
                                .Cell("**仕入税", 0, CurrentPrintRow).Value = PI_row("SIR_ZEI")
                            End If
                        Else
                            '仕入税
                            .Cell("**仕入税", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            .Cell("**仕入税", 0, CurrentPrintRow).Value = PI_row("SIR_ZEI")
                            '仕入金額
                            .Cell("**仕入金額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            .Cell("**仕入金額", 0, CurrentPrintRow).Value = CDec(PI_row("SIR_KIN"))
                        End If
                    End If
                    ' The value is printed only when the current slip total has Genkake_Fl 1 and
                    ' the line is not fully cleared. For example, KESI_TAISYO 10000 and KESI_KIN
                    ' 6000 print 4000. m_denKei must already be initialized for this slip before
                    ' its first line.
                    If m_denKei.Genkake_Fl = 1 AndAlso CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) <> 0 Then
                        .Cell("**未消込額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                        .Cell("**未消込額", 0, CurrentPrintRow).Value = CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN"))
                    End If
                    .Cell("**備考", 0, CurrentPrintRow).Value = CStr(PI_row("BIKOU"))
                    ' Only a CHECK_MK of 1 prints the ○ mark; other values leave the cell blank.
                    If CInt(PI_row("CHECK_MK")) = 1 Then
                        .Cell("**マーク", 0, CurrentPrintRow).Value = "○"
                    End If

                Else    '支払
                    ' Payment lines apply the same first-line rule for date and slip number, have
                    ' no tax or purchase amount, and put SHA_KIN in the payment column.
                    If m_denKei.LineSu = 1 Or kaiPageFlg Then
                        .Cell("**伝票日付", 0, CurrentPrintRow).Value = Com06_DayFmt(PI_row("DEN_YMD"))
                    End If
                    .Cell("**行No", 0, CurrentPrintRow).Value = CStr(PI_row("LINE_NO"))
                    .Cell("**商品コード", 0, CurrentPrintRow).Value = CStr(PI_row("HIN_CD"))
                    .Cell("**規格・型番", 0, CurrentPrintRow).Value = CStr(PI_row("KIKAKU"))
                    If m_denKei.LineSu = 1 Or kaiPageFlg Then
                        .Cell("**伝票No", 0, CurrentPrintRow).Value = CStr(PI_row("DEN_NO"))
                    End If
                    .Cell("**伝区", 0, CurrentPrintRow).Value = CStr(PI_row("DENKU_RM"))
                    .Cell("**品名", 0, CurrentPrintRow).Value = CStr(PI_row("HIN_NM1"))
                    .Cell("**支払額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                    .Cell("**支払額", 0, CurrentPrintRow).Value = PI_row("SHA_KIN")

                    .Cell("**備考", 0, CurrentPrintRow).Value = CStr(PI_row("BIKOU"))
                    If CInt(PI_row("CHECK_MK")) = 1 Then
                        .Cell("**マーク", 0, CurrentPrintRow).Value = "○"
                    End If
                End If

                ' The balance is written only in detail mode, only on the row flagged LAST_LINE
                ' "1", and only when chkSirsk_Out is unchecked. No number format is set on this
                ' cell here, unlike in PrintRowKei.
                If m_Joken.DenKei = DenpyoKei.Meisai Then
                    If CStr(PI_row("LAST_LINE")) = "1" Then
                        '税込額 = 仕入税 + 仕入税課税
                        Dim sirZei As Decimal
                        ' The tax-inclusive part is SIR_ZEIOFF plus the lump tax under per-slip
                        ' calculation, and SIR_ZEIOFF plus SIR_ZEI otherwise.
                        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                            sirZei = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_IKKATUZEI"))
                        Else
                            sirZei = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_ZEI"))
                        End If

                        If Not m_Joken.chkSirsk_Out Then    '全体出力
                            ' KAIK_FUGO sets the sign. Take start 50000, SirZeikomi 0, KaiShaKin
                            ' 0, sirZei 11000 and SHA_KIN 0: a sign of 1 gives 61000, -1 gives
                            ' 39000, and any other value shows 50000.
                            If CInt(PI_row("KAIK_FUGO")) = 1 Then '加算
                                .Cell("**残高_未払", 0, CurrentPrintRow).Value = m_denKei.MihaStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin + sirZei + CDec(PI_row("SHA_KIN"))
                            ElseIf CInt(PI_row("KAIK_FUGO")) = -1 Then
                                .Cell("**残高_未払", 0, CurrentPrintRow).Value = m_denKei.MihaStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin - sirZei - CDec(PI_row("SHA_KIN"))
                            Else
                                .Cell("**残高_未払", 0, CurrentPrintRow).Value = m_denKei.MihaStartZan
                            End If
                        End If
                    End If
                End If

            End With

            '罫線書き込み
            If PrintKeisen() < 0 Then GoTo exit_function

            '次行加算
            m_xlsOutRowCount += m_Design_Rows

            ' Reached only after the borders are written and the row counter is advanced.
            RtnCode = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' An exception before the advance leaves m_xlsOutRowCount unchanged, so the next row
            ' is written over this one.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

exit_function:

        PrintRowMeisai = RtnCode

    End Function

    ''' <summary>
    ''' Xls出力出力行処理  計行
    ''' </summary>
    ''' <param name="PI_AllKei">True:全体計 False:取引先別計</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintRowKei(ByVal PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Writes one total line. PI_AllKei True copies m_sirKei and False copies m_denKei into
        ' Kei. The structure assignment copies the value, so nothing written here changes the
        ' stored totals. The purchase figures show for the grand total or when DataType is "1".
        ' The payment figures show for the grand total or when DataType is "3". Failure handling
        ' and row advance match PrintRowMeisai.
        Dim RtnCode As Integer = -255       '戻り値

        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1
                ' The page-break flag is ignored here, but the print row is read only after
                ' KaiPage runs.
                KaiPage(False, False)
                Dim CurrentPrintRow As Integer = m_xlsOutRowCount

                Dim Kei As KeiStruct
                If PI_AllKei Then
                    Kei = m_sirKei
                Else
                    Kei = m_denKei
                End If

                If PI_AllKei Or Kei.DataType = "1" Then '仕入
                    '仕入税(内税（伝票毎）の場合、小計に仕入税を表示)

                    'LornefenNET修正　m_denKeiのと同じ処理にするため修正 START------------ 
                    '計行表示は仕入だけ
                    If PI_AllKei = True Then    '全体計

                        ' Tax flag Nasi leaves the tax cell empty. DenUti writes text in
                        ' parentheses, for example SirZei 1234 becomes "(1,234)". Any other flag
                        ' writes the formatted figure. The other branch applies the same rule.
                        If Kei.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                            If Kei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                .Cell("**仕入税", 0, CurrentPrintRow).Value = "(" & Format(Kei.SirZei, "#,##0") & ")"
                            Else
                                .Cell("**仕入税", 0, CurrentPrintRow).Attr.Format = "#,##0"
                                .Cell("**仕入税", 0, CurrentPrintRow).Value = Format(Kei.SirZei, "#,##0")
                            End If
                        End If

                    Else    '取引先別計

                        If Kei.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                            If Kei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                .Cell("**仕入税", 0, CurrentPrintRow).Value = "(" & Format(Kei.SirZei, "#,##0") & ")"
                            Else
                                .Cell("**仕入税", 0, CurrentPrintRow).Attr.Format = "#,##0"
                                .Cell("**仕入税", 0, CurrentPrintRow).Value = Format(Kei.SirZei, "#,##0")
                            End If
                        End If

                    End If
                    'LornefenNET修正　m_denKeiのと同じ処理にするため修正　END--------------
                    If Kei.Genkake_Fl = 1 Then
                        ' The clearing date is shown only for Genkake_Fl 1 and is formatted by
                        ' Com06_DayFmt, with 他 appended when other dates exist.
                        If Kei.ExistOtherKesiYmd Then
                            .Cell("**消込支払日", 0, CurrentPrintRow).Value = Com06_DayFmt(Kei.KesiYmd) & "他"
                        Else
                            .Cell("**消込支払日", 0, CurrentPrintRow).Value = Com06_DayFmt(Kei.KesiYmd)
                        End If
                    End If

                End If

                '計行品名　全体
                If PI_AllKei = False Then
                    .Cell("**品名", 0, CurrentPrintRow).Value = "＊　" & Kei.KeiNm & " (" & Kei.DenNo & ")" & "計　＊"
                Else
                    .Cell("**品名", 0, CurrentPrintRow).Value = "＊　" & Kei.KeiNm & "計　＊"
                End If

                '仕入金額
                If PI_AllKei Or Kei.DataType = "1" Then '仕入
                    .Cell("**仕入金額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                    .Cell("**仕入金額", 0, CurrentPrintRow).Value = Kei.SirKin

                    '小計行　本日未消込額

                    If Kei.MiKesiKin = 0 Then

                    Else
                        ' A zero MiKesiKin leaves the cell blank.
                        .Cell("**未消込額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                        .Cell("**未消込額", 0, CurrentPrintRow).Value = Kei.MiKesiKin
                    End If

                    .Cell("**税込額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                    ' Tax-inclusive total is SirZeiOff plus SirZei; for example 10000 plus 1000
                    ' prints 11000.
                    .Cell("**税込額", 0, CurrentPrintRow).Value = Kei.SirZeiOff + Kei.SirZei
                End If


                '支払額
                If PI_AllKei Or Kei.DataType = "3" Then '支払
                    ' Payments are printed negated, so a KaiShaKin of -30000 prints as 30000,
                    ' while the balance below adds KaiShaKin as stored.
                    .Cell("**支払額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                    .Cell("**支払額", 0, CurrentPrintRow).Value = Kei.KaiShaKin * -1
                End If

                '前日振込は[支払額]項目に転記
                If PI_AllKei Or Kei.DataType = "3" Then '支払
                    ' This can overwrite the payment cell just written. Genkake_Fl 1 with
                    ' Shaden_Syu_Fl 2 shows the negated MaeFuriShaKin. Other Genkake_Fl values
                    ' with Shaden_Syu_Fl 0 rewrite the same KaiShaKin figure. Every other
                    ' combination keeps the first value.
                    If Kei.Genkake_Fl = 1 Then
                        If Kei.Shaden_Syu_Fl = 2 Then
                            .Cell("**支払額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            .Cell("**支払額", 0, CurrentPrintRow).Value = Kei.MaeFuriShaKin * -1
                        End If
                    Else
                        If Kei.Shaden_Syu_Fl = 0 Then
                            .Cell("**支払額", 0, CurrentPrintRow).Attr.Format = "#,##0"
                            .Cell("**支払額", 0, CurrentPrintRow).Value = Kei.KaiShaKin * -1
                        End If
                    End If
                End If

                If Not m_Joken.chkSirsk_Out Then    '全体出力
                    '残高
                    .Cell("**残高_未払", 0, CurrentPrintRow).Attr.Format = "#,##0"
                    ' Example: start 50000, SirZeikomi 11000, KaiShaKin -30000 and MaeFuriShaKin 0
                    ' give 31000.
                    .Cell("**残高_未払", 0, CurrentPrintRow).Value = Kei.MihaStartZan + Kei.SirZeikomi + Kei.KaiShaKin + Kei.MaeFuriShaKin
                End If

                If PI_AllKei Then
                    With Me.XlsxReport1
                        ' This runs before the row counter advances, so it covers the row just
                        ' written. For example, m_Design_StartRow 5, m_xlsOutRowCount 20 and
                        ' m_Design_Rows 2 make toPos 24 and fromPos 25, bolded across columns 1 to
                        ' m_Design_Cols.
                        Dim toPos As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        Dim fromPos As Integer = toPos + (m_Design_Rows - 1)
                        .Pos(1, toPos, m_Design_Cols, fromPos).Attr.FontStyle = FontStyle.Bold
                    End With
                End If

            End With

            '罫線書き込み
            If PrintKeisen() < 0 Then GoTo exit_function

            '次行加算
            m_xlsOutRowCount += m_Design_Rows

            RtnCode = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

exit_function:

        PrintRowKei = RtnCode
    End Function

    ''' <summary>
    ''' Xls出力出力行処理　繰越行
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        ' Writes the carry-forward line: a label and m_sirKei's opening balance. Unlike the other
        ' two row writers, it does not call KaiPage first. Failure handling and row advance match
        ' them.
        Dim RtnCode As Integer = -255       '戻り値

        Try
            PO_ErrMsg = ""
            Dim CurrentPrintRow As Integer
            With Me.XlsxReport1
                CurrentPrintRow = m_xlsOutRowCount

                ' The leading full-width spaces push the label to the right within the name cell.
                .Cell("**品名", 0, CurrentPrintRow).Value = "　　　　　　　　　　　　　　【繰越】"
                .Cell("**残高_未払", 0, CurrentPrintRow).Attr.Format = "#,##0"
                ' m_sirKei must hold the opening balance before this runs. When chkSirsk_Out is
                ' checked, Initialize leaves that balance at 0.
                .Cell("**残高_未払", 0, CurrentPrintRow).Value = m_sirKei.MihaStartZan

            End With

            '罫線書き込み
            If PrintKeisen() < 0 Then GoTo exit_function
            '次行加算
            m_xlsOutRowCount += m_Design_Rows

            RtnCode = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

exit_function:

        PrintRowKurikosi = RtnCode
    End Function

    ''' <summary>
    ''' 取引先別出力チェックに応じて入力項目使用可制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkSirsk_Out_SelectedKikanChanged(sender As Object, e As EventArgs) Handles chkSirsk_Out.CheckedChanged
        ' Checked makes the supplier code range editable. Unchecked makes it read-only and clears
        ' both codes and their name labels, so an old range is not left behind. The payee code
        ' range fields are enabled in both states.
        If chkSirsk_Out.Checked Then
            txtSihskCdFr.Enabled = True
            txtSihskCdTo.Enabled = True
            txtSirskCdFr.ReadOnly = False

            txtSirskCdTo.ReadOnly = False

        Else
            txtSihskCdFr.Enabled = True
            txtSihskCdTo.Enabled = True

            txtSirskCdFr.ReadOnly = True
            txtSirskCdFr.Text = ""
            lblSirskRmFr.Text = ""

            txtSirskCdTo.ReadOnly = True
            txtSirskCdTo.Text = ""
            lblSirskRmTo.Text = ""
        End If

    End Sub

End Class
