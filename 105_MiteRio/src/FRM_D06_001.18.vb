' Recomputes the detail lines of a slip grid when the slip date or delivery date changes.
' ResetKjnDate derives the tax, exchange-rate, cost and stock reference dates from those two dates
' and compares each with the copy kept in m_PreVal. Only for the dates that moved does it call
' ResetZeirit_AllLine, update the rate and call ResetGaiTankaAndGaiKin_AllLine, or call
' ResetGenTnk_AllLine. Both row functions walk spd1_Main in blocks of m_SpdInfo.DanSuu rows, one
' block per detail line, and return how many lines with an unchecked DelChk cell changed.
' ResetKjnDate uses that count to decide whether to call RefreshTotal. Errors in each procedure
' are shown in a message box rather than rethrown.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数定義域"
#End Region
#Region "変数定義域"
#End Region

#Region "任意のタイミングでの、税率、発生仮単価、戻し率の計算基準日初期設定"
    '----------------------------------------------------------------------------------------
    ' 機能      : 任意のタイミングでの、税率、発生仮単価、戻し率の計算基準日初期設定
    '----------------------------------------------------------------------------------------
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_NoukiYmd As String,
                             Optional ByVal PI_ResetZeirit_AllLine As Boolean = True,
                             Optional ByVal PI_ResetGaiTankaAndGaiKin_AllLine As Boolean = True,
                             Optional ByVal PI_ResetGentnk_AllLine As Boolean = True,
                             Optional ByVal PI_ResetMeiNouki_AllLine As Boolean = False)
        ' Stays empty unless the Catch fills it, and the Finally block shows a message only when
        ' it is non-empty, so this procedure never rethrows.
        Dim RtnMsg As String = ""
        Dim FlgReCalclateOver1 As Boolean = False   '全明細行→課税に合わせた再計算を実施した場合True

        Try
            ' Trimming first makes whitespace-only dates count as empty, so the fallbacks below
            ' apply to them.
            PI_DenYmd = PI_DenYmd.Trim
            PI_NoukiYmd = PI_NoukiYmd.Trim

            '全明細行→税率参照用基準日の再設定
            With m_KjnDate
                ' The tax date uses the delivery date first, then the slip date, then the system
                ' date at startup; a blank delivery date and a blank slip date give StartUpSysYmd.
                If PI_NoukiYmd <> "" Then
                    .TaxKjnYmd = PI_NoukiYmd
                ElseIf PI_DenYmd = "" Then
                    .TaxKjnYmd = .StartUpSysYmd
                Else
                    .TaxKjnYmd = PI_DenYmd
                End If

                '全明細行→外貨通貨レートの参照用基準日の再設定
                If PI_DenYmd <> "" Then
                    ' The rate and cost dates ignore the delivery date and use the slip date, else
                    ' the startup system date.
                    .RateKjnYmd = PI_DenYmd
                Else
                    .RateKjnYmd = .StartUpSysYmd
                End If

                '全明細行→原価参照用基準日の再設定
                If PI_DenYmd <> "" Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If

                '全明細行→在庫参照用基準日の再設定
                If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd AndAlso PI_NoukiYmd <> "" Then
                    .ZaikoKjnYmd = PI_NoukiYmd
                ElseIf PI_DenYmd <> "" Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If

            End With

            '全明細行→課税参照
            If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd OrElse PI_ResetMeiNouki_AllLine = True Then
                m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                If PI_ResetZeirit_AllLine = True Then
                    If PI_ResetMeiNouki_AllLine Then
                        ' Passing the delivery date makes ResetZeirit_AllLine use it for every
                        ' line and write it into the delivery-date cells of qualifying lines.
                        If ResetZeirit_AllLine(m_KjnDate.TaxKjnYmd, PI_NoukiYmd) > 0 Then FlgReCalclateOver1 = True
                    Else
                        If ResetZeirit_AllLine(m_KjnDate.TaxKjnYmd) > 0 Then FlgReCalclateOver1 = True
                    End If
                End If
            End If

            '全明細行→レート
            If m_PreVal.RateKjnYmd <> m_KjnDate.RateKjnYmd Then
                m_PreVal.RateKjnYmd = m_KjnDate.RateKjnYmd

                ' Yen slips skip the rate lookup, but the rate date above is still cached.
                If m_Target.TUKA_CD <> "JPY" Then
                    Dim SysRate As Decimal = MDL_FK25.FK25_GetRate(m_Target.TUKA_CD, m_KjnDate.RateKjnYmd)
                    ' Parsed as (txtRate.Value = SysRate) = False, meaning the rate box differs
                    ' from the system rate for the new date.
                    If txtRate.Value = SysRate = False Then
                        txtRate.Value = SysRate
                        txtRate.Modified = False

                        If PI_ResetGaiTankaAndGaiKin_AllLine Then     '外貨の再計算
                            ' Foreign prices are recomputed with the new rate. This path does not
                            ' set FlgReCalclateOver1, so on its own it does not trigger
                            ' RefreshTotal.
                            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, False)
                        End If
                    End If
                End If
            End If

            '全明細行→原価
            If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd

                If PI_ResetGentnk_AllLine Then
                    If ResetGenTnk_AllLine(m_KjnDate.GenkaKjnYmd) > 0 Then FlgReCalclateOver1 = True
                End If
            End If

            ' Totals are refreshed once, after all tax and cost changes, rather than once per
            ' line.
            If FlgReCalclateOver1 Then RefreshTotal(-1)

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message names this class and
            ' method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If RtnMsg <> "" Then MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
#Region "全明細行→課税内容の再設定"
    '----------------------------------------------------------------------------------------
    ' 機能      : 全明細行→課税内容の再設定
    '----------------------------------------------------------------------------------------
    Private Function ResetZeirit_AllLine(ByVal PI_TaxKjnYmd As String, Optional ByVal PI_NoukiYmd As String = Nothing) As Integer
        ' Counts lines whose tax rate changed and whose DelChk cell is unchecked. Because the
        ' Return follows the Try block, an exception still returns the count reached so far.
        Dim Result As Integer = 0
        Dim RtnMsg As String = ""
        Dim RowIdx As Integer
        Dim RowMax As Integer
        Dim FlgMeisaiKind As Boolean
        Dim Denku As String
        Dim RetuMei As String = ""          '20160714 要望一覧№26対応
        Dim Nouki As String = ""
        Dim ZeiKJN As String = ""
        Dim ZEI_CD As Integer = 0
        Dim DenZouKbn As Integer
        Dim NonyusakiCD As String = ""
        Dim FlgNewVal_Over1 As Boolean

        Try
            RowMax = spd1_Main.RowCount - 1
            ' When adding rows is allowed, the last DanSuu rows form the blank entry line and are
            ' left out.
            If m_GamenKyoka.RowAdd Then RowMax -= m_SpdInfo.DanSuu

            With m_SpdInfo
                ' RowIdx is the first row of each detail block. For example, with RowCount 9,
                ' DanSuu 3 and RowAdd on, RowMax is 5 and the loop runs 0 To 3 Step 3, visiting
                ' blocks at rows 0 and 3 and skipping rows 6 to 8.
                For RowIdx = 0 To (RowMax - m_SpdInfo.DanSuu + 1) Step m_SpdInfo.DanSuu
                    FlgMeisaiKind = GetCellValue_Boolean(spd1_Main, RowIdx + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    NonyusakiCD = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)      '20160714 要望一覧№26追加
                    DenZouKbn = GetCellValue_Integer(spd1_Main, RowIdx + .Fld(fldId.SyukkaCnt).Dan, .Fld(fldId.SyukkaCnt).Retu)      ' 追加

                    Denku = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    RetuMei = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)      '20160714 要望一覧№26追加
                    Nouki = ""
                    Nouki = GetCellValue_Date(spd1_Main, RowIdx + .Fld(fldId.NOUKI_YMD).Dan, .Fld(fldId.NOUKI_YMD).Retu)
                    ' A supplied delivery date overrides each line's own date. An explicitly
                    ' passed empty string also overrides it, and the line then falls back to
                    ' PI_TaxKjnYmd below.
                    If IsNothing(PI_NoukiYmd) = False Then Nouki = Trim(PI_NoukiYmd)

                    If Nouki <> "" Then
                        ZeiKJN = Nouki
                    Else
                        ZeiKJN = PI_TaxKjnYmd
                    End If

                    ' The rate is looked up in m_KazeiAll by the line's KAZEI_CD and that line's
                    ' reference date, so lines with different delivery dates can get different
                    ' rates.
                    ZEI_CD = MDL_FK14.FK14_GetZeirit(m_KazeiAll, RetuMei, ZeiKJN)

                    ' The forced delivery date is written back only for lines with SyukkaCnt 0, a
                    ' non-empty HIN_CD and one of the six listed DENKU_CD codes. Other lines still
                    ' get a rate computed from it but keep their own delivery date.
                    If IsNothing(PI_NoukiYmd) = False AndAlso
                        DenZouKbn = 0 AndAlso
                        Denku <> "" Then

                        If (NonyusakiCD = "410" OrElse NonyusakiCD = "420" OrElse NonyusakiCD = "430" OrElse NonyusakiCD = "413" OrElse NonyusakiCD = "423" OrElse NonyusakiCD = "433") Then
                            SetCellValue_Date(spd1_Main, RowIdx + .Fld(fldId.NOUKI_YMD).Dan, .Fld(fldId.NOUKI_YMD).Retu, PI_NoukiYmd, False)
                        End If
                    End If

                    ' FlgNewVal_Over1 is read after this write and decides whether the line's cost
                    ' and amount are recomputed and counted.
                    SetCellValue_Integer(spd1_Main, RowIdx + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, ZEI_CD, FlgNewVal_Over1)
                    If FlgNewVal_Over1 Then
                        SpdInput_On_Genka(RowIdx, False)
                        SpdInput_On_Kin(RowIdx, False)

                        If FlgMeisaiKind = False Then Result += 1
                    End If
                Next
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If RtnMsg <> "" Then MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return Result
    End Function
#End Region
#Region "全明細行→原価に合わせた再計算（すべて）"
    '----------------------------------------------------------------------------------------
    ' 機能      : 全明細行→原価に合わせた再計算（すべて）
    '----------------------------------------------------------------------------------------
    Private Function ResetGenTnk_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer
        ' Counts lines whose cost unit price changed and whose DelChk cell is unchecked. As above,
        ' an exception returns the partial count.
        Dim Result As Integer = 0
        Dim RtnMsg As String = ""
        Dim RowIdx As Integer
        Dim RowMax As Integer
        Dim FlgMeisaiKind As Boolean
        Dim NonyusakiCD As String
        Dim DenkuIdx As Integer
        Dim Denku As String
        Dim SpdVal_GenTnkKeisanHou As FKDef.genmGenkaHou
        Dim SpdVal_LastZaikoTanka As Decimal = 0.0
        Dim SpdVal_Gentanka_Sir As String = "P"
        Dim FlgNewVal_Over1 As Boolean

        Try
            RowMax = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then RowMax -= m_SpdInfo.DanSuu

            With m_SpdInfo
                ' Uses the same block walk as ResetZeirit_AllLine: one iteration per detail line,
                ' with the blank entry block excluded when rows can be added.
                For RowIdx = 0 To (RowMax - m_SpdInfo.DanSuu + 1) Step m_SpdInfo.DanSuu
                    FlgMeisaiKind = GetCellValue_Boolean(spd1_Main, RowIdx + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    Dim SpdVal_DenZouKbn As Integer = GetCellValue_Integer(spd1_Main, RowIdx + .Fld(fldId.SyukkaCnt).Dan, .Fld(fldId.SyukkaCnt).Retu)      ' 追加
                    NonyusakiCD = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    ' The index of the line's DENKU_CD in m_Denku supplies the price sign used
                    ' below.
                    DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, NonyusakiCD)
                    Denku = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        Dim SoukoCD As String = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                    End If

                    Dim SpdVal_RyouLotNo As Decimal = GetCellValue_Decimal(spd1_Main, RowIdx + .Fld(fldId.LOT_RENBAN).Dan, .Fld(fldId.LOT_RENBAN).Retu)
                    SpdVal_Gentanka_Sir = GetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)
                    SpdVal_GenTnkKeisanHou = CType(GetCellValue_Integer(spd1_Main, RowIdx + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu), FKDef.genmGenkaHou)
                    Dim SoukoZaikoTanka As Decimal = GetCellValue_Decimal(spd1_Main, RowIdx + .Fld(fldId.GenTnk_ZaikoTnk).Dan, .Fld(fldId.GenTnk_ZaikoTnk).Retu)

                    '滞留入力以外
                    If SpdVal_DenZouKbn = 0 AndAlso
                        Denku <> "" AndAlso
                        SpdVal_GenTnkKeisanHou <> 0 Then

                        ' For these four costing methods, the current GENTANKA cell is taken as
                        ' the starting value.
                        If SpdVal_GenTnkKeisanHou = FKDef.genmGenkaHou.LastSir OrElse
                            SpdVal_GenTnkKeisanHou = FKDef.genmGenkaHou.MonthAvg OrElse
                            SpdVal_GenTnkKeisanHou = FKDef.genmGenkaHou.SoukoMovingAvg OrElse
                            SpdVal_GenTnkKeisanHou = FKDef.genmGenkaHou.Lot Then

                            SpdVal_LastZaikoTanka = GetCellValue_Decimal(spd1_Main, RowIdx + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                        End If

                        '仕入れ系
                        If NonyusakiCD = "410" OrElse NonyusakiCD = "420" OrElse NonyusakiCD = "430" Then
                            SetCellValue_String(spd1_Main, RowIdx + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu, SpdVal_Gentanka_Sir, False)
                            ' The magnitude is kept and the sign is taken from TANKA_FUGO. For
                            ' example, 120 with a TANKA_FUGO of -1 becomes -120, and -120 with 1
                            ' becomes 120.
                            SpdVal_LastZaikoTanka = Math.Abs(SpdVal_LastZaikoTanka) * CInt(m_Denku(DenkuIdx).TANKA_FUGO)
                            SetCellValue_Decimal(spd1_Main, RowIdx + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, SpdVal_LastZaikoTanka, FlgNewVal_Over1)
                            If FlgNewVal_Over1 Then
                                ' Only a changed cost triggers the per-line cost recalculation and
                                ' the count.
                                SpdInput_On_GenTanka(RowIdx, False)
                                If FlgMeisaiKind = False Then Result += 1
                            End If
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If RtnMsg <> "" Then MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' ResetKjnDate only tests this result for being greater than zero.
        Return Result
    End Function
#End Region
End Class
