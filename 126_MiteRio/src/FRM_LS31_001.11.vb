' Writes the subtotal and carry-forward rows of a purchase amount breakdown report into
' XlsxReport1, and switches the supplier code range inputs on or off. KeiStruct holds one running
' total, either for a slip or for a supplier. PrintRowKei reads m_denKei or m_sirKei and picks
' which tax, payment and balance cells to fill from the slip's data type, its Genkake_Fl and
' Shaden_Syu_Fl values and the m_Joken conditions. PrintRowKurikosi writes the opening balance row
' from m_sirKei. Both then draw ruled lines with PrintKeisen, move m_xlsOutRowCount down by
' m_Design_Rows, and return 0, or -255 with a message in PO_ErrMsg.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.ComponentModel
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

    '********************************************************************************
    '仕入金額内訳書
    '********************************************************************************

    ''' <summary>
    ''' 表示モード列挙
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' One subtotal, either for a slip or for a supplier. PrintRowKei reads the Sir* amounts for
    ''' Genkake_Fl 1, the Mae* amounts for Genkake_Fl 3 and the Gen* amounts for any other value.
    ''' Kai* balances come from START_ZAN and Mae* balances come from MAE_START_ZAN.
    ''' </summary>
    Public Structure KeiStruct
        Public DataType As String         ' データ種別 (1:仕入伝票 3:支払伝票)
        ''' <summary>
        ''' Nasi leaves the tax cell empty, DenUti prints the tax in parentheses, and any other
        ''' value prints it as a plain number.
        ''' </summary>
        Public TaxProcFl As FKDef.genmTaxProcFl ' 税処理区分
        Public DataNo As Integer
        Public DenNo As Integer
        Public KeiNm As String            ' 行ラベル名
        Public SirskCd As String         ' コード
        Public SirskNm1 As String
        Public SirskNm2 As String

        Public SirskRm As String
        Public SihskCd As String
        Public SirZei As Decimal
        Public SirKin As Decimal         ' 金額
        Public SirZeiOff As Decimal
        Public SirZeikomi As Decimal
        Public MaeZei As Decimal
        Public MaeKin As Decimal
        Public MaeZeiOff As Decimal
        Public MaeZeikomi As Decimal
        Public GenZei As Decimal
        Public GenKin As Decimal
        Public GenZeiOff As Decimal
        Public GenZeikomi As Decimal
        Public KesiYmd As String
        ''' <summary>
        ''' When set, PrintRowKei adds "他" after the formatted KesiYmd date.
        ''' </summary>
        Public ExistOtherKesiYmd As Boolean '他を含むか
        Public MiKesiKin As Decimal '未消込額
        Public KaiShaKin As Decimal
        Public MaeShaKin As Decimal
        Public MaeFuriShaKin As Decimal
        Public KaiStartZan As Decimal
        Public KaiCurrentZan As Decimal
        Public MaeStartZan As Decimal
        Public MaeCurrentZan As Decimal
        Public Genkake_Fl As Integer             ' 現掛区分
        Public Shaden_Syu_Fl As Integer
        Public LineSu As Integer

        ''' <summary>
        ''' Clears every field first, so any value not read from the row stays "" or 0. It then
        ''' fills the fields as a slip total (PI_IsDenKei True) or as a supplier total. The start
        ''' balances are set only when m_Joken.chkSirsk_Out is False; otherwise they stay 0.
        ''' </summary>
        Public Sub Initialize(ByVal PI_IsDenKei As Boolean, ByRef PI_dataRow As DataRow, ByVal PI_KaiStartZan As Decimal, ByVal PI_MaeStartZan As Decimal)
            DataType = ""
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
            MaeZei = 0
            MaeKin = 0
            MaeZeiOff = 0
            MaeZeikomi = 0
            GenZei = 0
            GenKin = 0
            GenZeiOff = 0
            GenZeikomi = 0
            KesiYmd = ""
            ExistOtherKesiYmd = False
            MiKesiKin = 0
            KaiShaKin = 0
            MaeShaKin = 0
            MaeFuriShaKin = 0
            KaiStartZan = 0
            KaiCurrentZan = 0
            MaeStartZan = 0
            MaeCurrentZan = 0
            Genkake_Fl = 0
            Shaden_Syu_Fl = 0
            LineSu = 0

            If PI_IsDenKei Then
                ' 伝票計の初期化
                If PI_dataRow IsNot Nothing Then
                    ' These columns are read only when a row is passed. Without a row, DataType
                    ' stays cleared and the label below falls to 支払伝票.
                    DataType = CStr(PI_dataRow("DATA_TYPE"))
                    TaxProcFl = CInt(PI_dataRow("TAX_PROC_FL"))
                    DataNo = CInt(PI_dataRow("DATA_NO"))
                    DenNo = CInt(PI_dataRow("DEN_NO"))
                    Genkake_Fl = CInt(PI_dataRow("GENKAKE_FL"))
                    Shaden_Syu_Fl = CInt(PI_dataRow("SHADEN_SYU_FL"))
                End If

                ' Only "1" gives the purchase slip label. Every other value gives the payment slip
                ' label.
                If DataType = "1" Then
                    KeiNm = "仕入伝票"
                Else
                    KeiNm = "支払伝票"
                End If

                ' A slip total takes its start balances from the caller's arguments. Its current
                ' balances are never set here and remain 0.
                If m_Joken.chkSirsk_Out = False Then
                    KaiStartZan = PI_KaiStartZan
                    MaeStartZan = PI_MaeStartZan
                End If

            Else
                ' 仕入先計の初期化
                If PI_dataRow IsNot Nothing Then
                    SirskCd = Trim(CStr(PI_dataRow("SIRSK_CD")))
                    TaxProcFl = CInt(PI_dataRow("TAX_PROC_FL"))
                    KeiNm = Trim(CStr(PI_dataRow("SIRSK_RM")))
                    SirskNm1 = Trim(CStr(PI_dataRow("SIRSK_NM1")))
                    SirskNm2 = Trim(CStr(PI_dataRow("SIRSK_NM2")))
                    SirskRm = Trim(CStr(PI_dataRow("SIRSK_RM")))
                    ' m_Joken.Taisyo decides which start balance columns are read. A column that
                    ' is not selected stays 0.
                    If m_Joken.chkSirsk_Out = False Then
                        If m_Joken.Taisyo = Taisyo.All Then
                            KaiStartZan = CDec(PI_dataRow("START_ZAN"))
                            MaeStartZan = CDec(PI_dataRow("MAE_START_ZAN"))
                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                            MaeStartZan = CDec(PI_dataRow("MAE_START_ZAN"))
                        Else
                            KaiStartZan = CDec(PI_dataRow("START_ZAN"))
                        End If
                    End If
                End If
                ' The running balances start from the start balances. For example, with
                ' Taisyo.All, START_ZAN 20,000 gives KaiCurrentZan 20,000. When chkSirsk_Out is
                ' set, both start at 0.
                If m_Joken.Taisyo = Taisyo.All Then
                    KaiCurrentZan = KaiStartZan
                    MaeCurrentZan = MaeStartZan
                ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                    MaeCurrentZan = MaeStartZan
                Else
                    KaiCurrentZan = KaiStartZan
                End If
            End If
        End Sub
    End Structure
    ''' <summary>
    ''' Members number from 0 in declaration order, so ListEnd equals the count of members before
    ''' it: 17 here and 16 in enmCol2.
    ''' </summary>
    Private Enum enmCol1
        DenYmd
        LineNo
        HinCd
        Kikaku
        LotRenban
        Jur
        JurTaniNm
        GTankaFlNm
        Zei
        Zeirit
        Blank2
        MaeZandaka
        Blank3_KesiYmd
        NounyuNm1
        Blank5
        DataType
        DataType2
        ListEnd

    End Enum
    Private Enum enmCol2
        DenNo
        DenkuRm
        HinNm
        Blank1
        LotNo
        Sur
        TaniNm
        Tanka
        SirKin
        SirZeikomi
        ShaKin
        KaiZandaka
        MiKesiKin
        Bikou
        CheckMk
        DataNo
        ListEnd

    End Enum
    ''' <summary>
    ''' PI_AllKei True prints the supplier total m_sirKei and makes the row bold. False prints the
    ''' slip total m_denKei, labelled with its DenNo.
    ''' </summary>
    Private Function PrintRowKei(PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 if an exception is caught or PrintKeisen fails. It becomes 0 only after the
        ' row counter moves on.
        PrintRowKei = -255
        Dim wKeiDtl As KeiStruct

        Try
            PO_ErrMsg = ""

            With XlsxReport1
                Call KaiPage(False, False)
                ' Read after KaiPage returns, so the row uses whatever counter value KaiPage
                ' leaves.
                Dim row As Integer = m_xlsOutRowCount
                If PI_AllKei Then
                    wKeiDtl = m_sirKei
                Else
                    wKeiDtl = m_denKei
                End If
                ' Tax and clearing-date cells belong to the purchase side. They are written only
                ' for supplier totals or for purchase slips (DataType "1").
                If PI_AllKei Or wKeiDtl.DataType = "1" Then
                    If PI_AllKei Then
                        If wKeiDtl.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                            If wKeiDtl.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                ' The supplier tax is SirZei - MaeZei + GenZei. For example, 1,000
                                ' - 200 + 50 gives 850, printed as "(850)" under DenUti.
                                .Cell("**仕入税", , row).Value = "(" & Format((wKeiDtl.SirZei - wKeiDtl.MaeZei + wKeiDtl.GenZei), "#,##0") & ")"
                            Else
                                .Cell("**仕入税", , row).Attr.Format = "#,##0"
                                .Cell("**仕入税", , row).Value = Format((wKeiDtl.SirZei - wKeiDtl.MaeZei + wKeiDtl.GenZei), "#,##0")
                            End If
                        End If
                    Else
                        ' A slip shows only the tax bucket that matches its Genkake_Fl: 1 uses
                        ' SirZei, 3 uses MaeZei, and any other value uses GenZei.
                        If wKeiDtl.Genkake_Fl = 1 Then
                            If wKeiDtl.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                                If wKeiDtl.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                    .Cell("**仕入税", , row).Value = "(" & Format((wKeiDtl.SirZei), "#,##0") & ")"
                                Else
                                    .Cell("**仕入税", , row).Attr.Format = "#,##0"
                                    .Cell("**仕入税", , row).Value = Format(wKeiDtl.SirZei, "#,##0")
                                End If
                            End If
                        ElseIf wKeiDtl.Genkake_Fl = 3 Then
                            If wKeiDtl.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                                If wKeiDtl.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                    .Cell("**仕入税", , row).Value = "(" & Format((wKeiDtl.MaeZei), "#,##0") & ")"
                                Else
                                    .Cell("**仕入税", , row).Attr.Format = "#,##0"
                                    .Cell("**仕入税", , row).Value = Format(wKeiDtl.MaeZei, "#,##0")
                                End If
                            End If
                        Else
                            If wKeiDtl.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                                If wKeiDtl.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                    .Cell("**仕入税", , row).Value = "(" & Format((wKeiDtl.GenZei), "#,##0") & ")"
                                Else
                                    .Cell("**仕入税", , row).Attr.Format = "#,##0"
                                    .Cell("**仕入税", , row).Value = Format(wKeiDtl.GenZei, "#,##0")
                                End If
                            End If
                        End If
                    End If
                    ' The clearing date appears only for Genkake_Fl 1. With ExistOtherKesiYmd it
                    ' reads as the date followed by "他".
                    If wKeiDtl.Genkake_Fl = 1 Then
                        If wKeiDtl.ExistOtherKesiYmd Then
                            .Cell("**消込支払日", , row).Value = Com06_DayFmt(wKeiDtl.KesiYmd) & "他"
                        Else
                            .Cell("**消込支払日", , row).Value = Com06_DayFmt(wKeiDtl.KesiYmd)
                        End If
                    End If
                End If
                If Not PI_AllKei Then
                    .Cell("**品名", , row).Value = "＊　" & wKeiDtl.KeiNm & " (" & wKeiDtl.DenNo & ")計　＊"
                Else
                    .Cell("**品名", , row).Value = "＊　" & wKeiDtl.KeiNm & "計　＊"

                End If
                If PI_AllKei Or wKeiDtl.DataType = "1" Then
                    ' 仕入金額
                    .Cell("**仕入金額", , row).Attr.Format = "#,##0"
                    .Cell("**仕入金額", , row).Value = wKeiDtl.SirKin
                    ' A zero unmatched amount leaves the cell blank instead of printing 0.
                    If wKeiDtl.MiKesiKin <> 0 Then
                        .Cell("**未消込額", , row).Attr.Format = "#,##0"
                        .Cell("**未消込額", , row).Value = wKeiDtl.MiKesiKin
                    End If
                    .Cell("**税込額", , row).Attr.Format = "#,##0"
                    ' Adds the three pre-tax amounts and the three tax amounts. For example,
                    ' SirZeiOff 10,000 plus SirZei 1,000, with the rest at 0, gives 11,000.
                    .Cell("**税込額", , row).Value = wKeiDtl.SirZeiOff + wKeiDtl.MaeZeiOff + wKeiDtl.GenZeiOff +
                                                    (wKeiDtl.SirZei + wKeiDtl.MaeZei + wKeiDtl.GenZei)
                End If
                If PI_AllKei Or wKeiDtl.DataType = "3" Then
                    ' 支払金額
                    .Cell("**支払額", , row).Attr.Format = "#,##0"
                    ' KaiShaKin is negated and MaeShaKin is added. For example, KaiShaKin -5,000
                    ' and MaeShaKin 0 give 5,000. The block below may overwrite this value.
                    .Cell("**支払額", , row).Value = wKeiDtl.KaiShaKin * -1 + wKeiDtl.MaeShaKin
                End If
                ' The condition is false only when GenkinSir is True and both KaikakeSir and
                ' MaeHaraiSir are False. In that case the payment value above stands.
                If m_Joken.GenkinSir = False OrElse m_Joken.KaikakeSir OrElse m_Joken.MaeHaraiSir Then
                    If PI_AllKei Or wKeiDtl.DataType = "3" Then
                        ' 支払金額
                        If wKeiDtl.Genkake_Fl = 1 Then
                            ' For Genkake_Fl 1 payments, Shaden_Syu_Fl 2 shows MaeFuriShaKin,
                            ' negated unless Taisyo is Mae. Shaden_Syu_Fl 0 shows -KaiShaKin. Any
                            ' other value keeps the value written above.
                            If wKeiDtl.Shaden_Syu_Fl = 2 Then
                                If m_Joken.Taisyo = Taisyo.Mae Then
                                    .Cell("**支払額", , row).Attr.Format = "#,##0"
                                    .Cell("**支払額", , row).Value = wKeiDtl.MaeFuriShaKin
                                ElseIf m_Joken.Taisyo = Taisyo.All Then
                                    ' 支払先別
                                    .Cell("**支払額", , row).Attr.Format = "#,##0"
                                    .Cell("**支払額", , row).Value = wKeiDtl.MaeFuriShaKin * -1
                                Else
                                    ' 現掛
                                    .Cell("**支払額", , row).Attr.Format = "#,##0"
                                    .Cell("**支払額", , row).Value = wKeiDtl.MaeFuriShaKin * -1
                                End If
                            ElseIf wKeiDtl.Shaden_Syu_Fl = 0 Then
                                ' 支払金額
                                .Cell("**支払額", , row).Attr.Format = "#,##0"
                                .Cell("**支払額", , row).Value = wKeiDtl.KaiShaKin * -1
                            End If

                        ElseIf wKeiDtl.Genkake_Fl = 3 Then
                            ' 支払金額
                            .Cell("**支払額", , row).Attr.Format = "#,##0"
                            .Cell("**支払額", , row).Value = wKeiDtl.MaeShaKin
                        Else
                            ' For other Genkake_Fl values, MaeFuriShaKin is subtracted except
                            ' under Taisyo.Mae, where it is added. For example, KaiShaKin -5,000,
                            ' MaeShaKin 1,000 and MaeFuriShaKin 300 give 5,700, or 6,300 under
                            ' Mae.
                            If m_Joken.Taisyo = Taisyo.All Then
                                ' 支払先別
                                .Cell("**支払額", , row).Attr.Format = "#,##0"
                                .Cell("**支払額", , row).Value = wKeiDtl.KaiShaKin * -1 + wKeiDtl.MaeShaKin - wKeiDtl.MaeFuriShaKin
                            ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                                ' 前払い仕入
                                .Cell("**支払額", , row).Attr.Format = "#,##0"
                                .Cell("**支払額", , row).Value = wKeiDtl.KaiShaKin * -1 + wKeiDtl.MaeShaKin + wKeiDtl.MaeFuriShaKin
                            Else
                                ' 現掛
                                .Cell("**支払額", , row).Attr.Format = "#,##0"
                                .Cell("**支払額", , row).Value = wKeiDtl.KaiShaKin * -1 + wKeiDtl.MaeShaKin - wKeiDtl.MaeFuriShaKin
                            End If
                        End If
                    End If
                End If
                If m_Joken.GenkinSir = False OrElse m_Joken.KaikakeSir OrElse m_Joken.MaeHaraiSir Then
                    ' Balances are skipped when chkSirsk_Out is set, because Initialize then
                    ' leaves the start balances at 0.
                    If Not m_Joken.chkSirsk_Out Then
                        If m_Joken.Taisyo = Taisyo.All Then
                            '残高
                            .Cell("**残高_買掛", , row).Attr.Format = "#,##0"
                            ' Built from the start balance, not KaiCurrentZan. For example, 20,000
                            ' + 11,000 + (-5,000) + 0 gives 26,000.
                            .Cell("**残高_買掛", , row).Value = wKeiDtl.KaiStartZan + wKeiDtl.SirZeikomi + wKeiDtl.KaiShaKin + wKeiDtl.MaeFuriShaKin
                            .Cell("**残高_前払", , row).Attr.Format = "#,##0"
                            .Cell("**残高_前払", , row).Value = wKeiDtl.MaeStartZan + wKeiDtl.MaeZeikomi + wKeiDtl.MaeShaKin + wKeiDtl.MaeFuriShaKin
                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                            '残高
                            .Cell("**残高_前払", , row).Attr.Format = "#,##0"
                            .Cell("**残高_前払", , row).Value = wKeiDtl.MaeStartZan + wKeiDtl.MaeZeikomi + wKeiDtl.MaeShaKin + wKeiDtl.MaeFuriShaKin
                        Else
                            '残高
                            .Cell("**残高_買掛", , row).Attr.Format = "#,##0"
                            .Cell("**残高_買掛", , row).Value = wKeiDtl.KaiStartZan + wKeiDtl.SirZeikomi + wKeiDtl.KaiShaKin + wKeiDtl.MaeFuriShaKin
                        End If
                    End If
                End If
                If PI_AllKei Then
                    ' Makes bold the m_Design_Rows-high block across columns 1 to m_Design_Cols.
                    ' It starts at m_Design_StartRow + m_xlsOutRowCount - 1, the same offset
                    ' PrintKeisen presumably rules. For example, start row 3, counter 10 and 2
                    ' design rows give rows 12 to 13.
                    .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                End If
            End With

            ' 罫線を出力
            If PrintKeisen() < 0 Then
                ' On failure the counter is not advanced and the function returns -255 with
                ' PO_ErrMsg still "".
                Exit Function
            End If
            ' Moves the counter past this row block so the next row is written below it.
            m_xlsOutRowCount += m_Design_Rows
            PrintRowKei = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class and PrintRowKei.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        End Try
    End Function
    ''' <summary>
    ''' Writes the 【繰越】 row from m_sirKei's start balances, choosing the columns by Taisyo in the
    ''' same way as PrintRowKei. It does not call KaiPage. When the GenkinSir condition is false,
    ''' the row gets no label or values, but ruled lines are still drawn and the counter still
    ''' advances.
    ''' </summary>
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        PrintRowKurikosi = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                ' Uses the current counter directly as the target row.
                Dim row As Integer = m_xlsOutRowCount

                If m_Joken.GenkinSir = False OrElse m_Joken.KaikakeSir OrElse m_Joken.MaeHaraiSir Then
                    If m_Joken.Taisyo = Taisyo.All Then
                        '残高
                        .Cell("**残高_前払", , row).Attr.Format = "#,##0"
                        ' The opening balance is KaiStartZan or MaeStartZan from the supplier
                        ' total, before any slip amounts are added.
                        .Cell("**残高_前払", , row).Value = m_sirKei.MaeStartZan
                        '繰越
                        .Cell("**品名", , row).Value = "　　　　　　　　　　　　　　【繰越】"
                        '残高
                        .Cell("**残高_買掛", , row).Attr.Format = "#,##0"
                        .Cell("**残高_買掛", , row).Value = m_sirKei.KaiStartZan
                    ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                        '残高
                        .Cell("**残高_前払", , row).Attr.Format = "#,##0"
                        .Cell("**残高_前払", , row).Value = m_sirKei.MaeStartZan
                        '繰越
                        .Cell("**品名", , row).Value = "　　　　　　　　　　　　　　【繰越】"
                    Else
                        '繰越
                        .Cell("**品名", , row).Value = "　　　　　　　　　　　　　　【繰越】"
                        '残高
                        .Cell("**残高_買掛", , row).Attr.Format = "#,##0"
                        .Cell("**残高_買掛", , row).Value = m_sirKei.KaiStartZan
                    End If
                End If
            End With

            ' 罫線を出力
            If PrintKeisen() < 0 Then
                ' As in PrintRowKei, a ruling failure returns -255 without moving the counter.
                Exit Function
            End If
            m_xlsOutRowCount += m_Design_Rows
            PrintRowKurikosi = 0

        Catch ex As Exception
            ' Reports this method's class and name after the exception message.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        End Try
    End Function
    ''' <summary>
    ''' Checking the box opens the supplier code range for editing. Unchecking it makes both codes
    ''' read-only and clears them and their name labels. The payee range stays enabled either way.
    ''' </summary>
    Private Sub chkSirsk_Out_SelectedKikanChanged(sender As Object, e As EventArgs) Handles chkSirsk_Out.CheckedChanged
        If chkSirsk_Out.Checked Then
            txtSihskCdFr.Enabled = True
            txtSihskCdTo.Enabled = True
            txtSirskCdFr.ReadOnly = False
            txtSirskCdTo.ReadOnly = False

        Else
            ' Both branches enable the payee range, so only the supplier code fields depend on the
            ' check state.
            txtSihskCdFr.Enabled = True
            txtSihskCdTo.Enabled = True
            txtSirskCdFr.ReadOnly = True
            ' The codes are cleared along with being locked, so an old range entered while the box
            ' was checked does not remain.
            txtSirskCdFr.Text = ""
            lblSirskRmFr.Text = ""
            txtSirskCdTo.ReadOnly = True
            txtSirskCdTo.Text = ""
            lblSirskRmTo.Text = ""
        End If

    End Sub
End Class
