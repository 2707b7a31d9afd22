' Recalculates one line of the main spread when a line cell changes, and writes the derived values
' back into that line. Each field of a line is read or written at the row PI_FirstRow plus that
' field's Dan offset, in the field's Retu column, through the GetCellValue_/SetCellValue_ helpers
' and the m_SpdInfo field table. The handlers form a chain: case counts lead to a quantity, the
' quantity leads to a weight, and the weight leads to an amount. A unit-price flag leads to a unit
' price through the price handlers. m_Target.TUKA_CD picks the path: "JPY" works on TANKA/KIN, and
' any other code works on GAI_TANKA/GAI_KIN. Each handler catches its own exceptions and shows
' them in a warning box titled C_GAMEN_NAME instead of rethrowing.
Partial Public Class FRM_D21_001

    Inherits MiteRio.FRM_COM01_001

    '//=========================================================================
    '//　定数
    '//=========================================================================

    '//=========================================================================
    '//　変数（フォーム固有）
    '//=========================================================================

    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' RT holds the error text built in Catch. An empty value means the method succeeded, and
        ' Finally shows a message box only when RT is non-empty.
        Dim RT As String = ""

        ' Clears the product-related cells of one line. A line can span several spread rows: with
        ' PI_FirstRow 10, a field whose Dan is 1 is written to row 11.
        Try

            '//===================================================================
            '//　  商品コードクリア時用
            '//===================================================================
            With m_SpdInfo

                ' Name and spec text are blanked first. Numeric cells further down are set to
                ' Decimal.Zero or 0 rather than left empty.
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "")
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")

                ' Cleared only when FK01.gunyUSE_SOUKO is Ari; otherwise SOUKO_CD, SOUKO_RM and
                ' Sou_JIGYOU_CD keep their values.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then

                    Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "")
                    Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "")

                    Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_JIGYOU_CD).Dan, .Fld(fldId.Sou_JIGYOU_CD).Retu, "")

                End If

                ' HIN_CD itself is blanked together with its dependent cells. The line therefore
                ' ends with no product and no leftover data from the previous product.
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, "")

                ' IRI_SUR and CASE_SUR are zeroed only when FK01.gunyUSE_IRISU_CASE is Ari; otherwise
                ' they keep their values.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu, Decimal.Zero)
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu, Decimal.Zero)
                End If

                ' Weight, quantity, unit prices, amounts and tax values are reset directly with
                ' SetCellValue_*. None of the quantity or amount handlers below is called from
                ' here.
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu, Decimal.Zero)
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.JUR_TANI_NM).Dan, .Fld(fldId.JUR_TANI_NM).Retu, "")
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, Decimal.Zero)
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, "")
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, Decimal.Zero)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, Decimal.Zero)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu, Decimal.Zero)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, Decimal.Zero)
                ' Hin_SYOKEIHI_FL, Hin_ZAIKO_YOUHI and ZEIRIT are integer cells and are reset to
                ' 0. The neighbouring price and tax cells are decimal.
                Call SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_SYOKEIHI_FL).Dan, .Fld(fldId.Hin_SYOKEIHI_FL).Retu, 0)
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, "")
                Call SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, 0)
                Call SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, 0)
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, "")
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, "")
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, Decimal.Zero)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, Decimal.Zero)
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, "")
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, "")
                ' Hin_TANI_JUR is the factor that SpdInput_On_Sur passes to AutoCalc_Jur. After
                ' this reset, a later quantity entry on the line feeds a zero factor into the
                ' weight calculation until a product is set again.
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, Decimal.Zero)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIRI_SUR).Dan, .Fld(fldId.Hin_HIRI_SUR).Retu, Decimal.Zero)

            End With

            '//===================================================================
            '//   空白行の自動計算用フラグをオンにする
            '//===================================================================
            Call SpdSetCellState_OneLine(PI_FirstRow)

            ' Passing False skips RefreshTotal here and leaves the totals to the caller.
            If PI_RefreshTotal Then

                '//-----------------------------------------------------------------------
                '//   税種別・外貨税額、内貨税額、外貨金額、内貨金額合計計算
                '//-----------------------------------------------------------------------
                Call RefreshTotal(PI_FirstRow)

            End If

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RT = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally

            ' RT is only set in Catch, so the warning box appears only after a failure and never
            ' on the normal path.
            If RT <> "" Then
                MessageBox.Show(RT, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '//--------------------------------------------------------------------------------
    '//　入数・ケース数イベント
    '//--------------------------------------------------------------------------------
    Private Sub SpdInput_On_IriSur_CaseSur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)

        ' Derives the quantity from the IRI_SUR and CASE_SUR cells and passes a changed quantity on to
        ' SpdInput_On_Sur.
        Dim RT As String = ""

        ' Val_D2 and Val_D3 hold the IRI_SUR and CASE_SUR cells. Val_D4 receives the quantity that
        ' AutoCalc_Sur derives from them.
        Dim Val_D2 As Decimal = Nothing
        Dim Val_D3 As Decimal = Nothing
        Dim Val_D4 As Decimal = Nothing

        ' SetCellValue_Decimal sets Changed_D4 to report whether it altered the SUR cell. That
        ' result decides whether the chain goes on.
        Dim Changed_D4 As Boolean = Nothing

        Try

            With m_SpdInfo
                Val_D2 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)
                Val_D3 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)
                ' AutoCalc_Sur takes the per-case count and the case count and returns the
                ' quantity in Val_D4. The result is written to SUR before the change check below.
                AutoCalc_Sur(Val_D2, Val_D3, Val_D4)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, Val_D4, Changed_D4)

                ' When the derived quantity equals the value already in SUR, neither
                ' SpdInput_On_Sur nor RefreshTotal runs, even with PI_RefreshTotal True.
                ' PI_RefreshTotal is passed through unchanged to the quantity handler.
                If Changed_D4 Then Call SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)

            End With

        Catch ex As Exception

            ' The stack-frame lookup names this method in the message, as in the other handlers.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RT = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally

            If RT <> "" Then
                MessageBox.Show(RT, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '//-------------------------------------------------------------------------
    '//　数量イベント
    '//-------------------------------------------------------------------------
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Quantity handler. It derives the weight from Hin_TANI_JUR and quantity, then derives the
        ' line amount in yen or foreign currency from weight, quantity and unit price.
        Dim RT As String = ""
        ' Val_D12 is quantity, Val_D13 weight, Val_D38 the Hin_TANI_JUR factor, Val_D18 and
        ' Val_D19 the yen unit price and amount, and Val_D16 and Val_D17 the foreign unit price
        ' and amount.
        Dim Val_D12 As Decimal = Nothing
        Dim Val_D18 As Decimal = Nothing
        Dim Val_D38 As Decimal = Nothing
        Dim Val_D19 As Decimal = Nothing
        Dim Val_D13 As Decimal = Nothing
        Dim Val_D16 As Decimal = Nothing
        Dim Val_D17 As Decimal = Nothing

        Try

            '//------------------------------------------------------------
            '//　数量イベント
            '//------------------------------------------------------------
            With m_SpdInfo

                '//-----------------------------------------
                '//　伝票区分コード取得
                '//-----------------------------------------
                Dim CD_DenKbn As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '//-----------------------------------------
                '//　原単価区分取得
                '//-----------------------------------------
                Dim CD_SIRE_SAKI As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)

                '//-----------------------------------------
                '//　商品コード取得
                '//-----------------------------------------
                Dim CD_HIN_CD As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                ' CASE_SUR is read into Val_D11 alongside the other line cells.
                Dim Val_D11 As Decimal = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)

                '//----------------------------------------------------------------
                '// 数量
                '//----------------------------------------------------------------
                Val_D12 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                ' All inputs for the weight and amount steps are read from the row before anything
                ' is written. Only JUR and one of KIN or GAI_KIN are written back afterwards.
                Val_D38 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                Val_D18 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)    '//原単価
                Val_D16 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu)    '//外貨単価
                Val_D13 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)

                '//----------------------------------------------------------------
                '// 重量
                '//----------------------------------------------------------------
                AutoCalc_Jur(Val_D38, Val_D12, Val_D13)
                ' Val_D13 now holds the weight from AutoCalc_Jur, and the amount calculation below
                ' takes Val_D13. The weight therefore has to be derived before the amount, and the
                ' JUR cell is updated here to match.
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu, Val_D13)

                '//----------------------------------------------------------------
                '// 金額
                '//----------------------------------------------------------------
                If m_Target.TUKA_CD = "JPY" Then
                    ' Yen path. AutoCalc_Kin works from weight, product code, quantity, yen unit
                    ' price and m_Sirsk.KNG_HSU_FL, and returns the amount in Val_D19. That amount
                    ' goes into KIN, and SpdInput_On_Kin is then called with False as its second
                    ' argument.
                    AutoCalc_Kin(Val_D13, CD_HIN_CD, Val_D12, Val_D18, m_Sirsk.KNG_HSU_FL, Val_D19)
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, Val_D19)
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    ' Foreign path, taken for any TUKA_CD other than "JPY". AutoCalc_GaiKin also
                    ' receives m_Target.GAI_KIN_KETA and returns Val_D17 for GAI_KIN, which is
                    ' followed by SpdInput_On_GaiKin. KIN is not touched on this path, and GAI_KIN
                    ' is not touched on the yen path.
                    AutoCalc_GaiKin(Val_D13, CD_HIN_CD, Val_D12, Val_D16, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, Val_D17)
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, Val_D17)
                    Call SpdInput_On_GaiKin(PI_FirstRow, False)
                End If

            End With

            ' The amount handlers above were called with False, and RefreshTotal runs once here
            ' when the caller asked for it. A caller such as SpdInput_On_IriSur_CaseSur controls
            ' this through the PI_RefreshTotal it passes on.
            If PI_RefreshTotal Then

                '//-----------------------------------------------------------------------
                '//   税種別・外貨税額、内貨税額、外貨金額、内貨金額合計計算
                '//-----------------------------------------------------------------------
                Call RefreshTotal(PI_FirstRow)

            End If

        Catch ex As Exception

            ' Builds the warning text from the exception message and the current method's class
            ' and name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RT = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally

            If RT <> "" Then
                MessageBox.Show(RT, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '//--------------------------------------------------------------------------------
    '//　重量イベント
    '//--------------------------------------------------------------------------------
    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Weight handler. Unlike SpdInput_On_Sur, it takes the JUR cell as it stands and does not
        ' derive it from Hin_TANI_JUR. A weight typed by hand is kept, and only the amount is
        ' recomputed from it.
        Dim RT As String = ""

        Dim Val_D12 As Decimal = Nothing
        Dim Val_D18 As Decimal = Nothing
        Dim Val_D19 As Decimal = Nothing
        Dim Val_D13 As Decimal = Nothing
        Dim Val_D16 As Decimal = Nothing
        Dim Val_D17 As Decimal = Nothing

        Try

            '//------------------------------------------------------------
            '//　重量イベント
            '//------------------------------------------------------------
            With m_SpdInfo

                '//-----------------------------------------
                '//　伝票区分コード取得
                '//-----------------------------------------
                Dim CD_DenKbn As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '//-----------------------------------------
                '//　原単価区分取得
                '//-----------------------------------------
                Dim CD_SIRE_SAKI As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)

                '//-----------------------------------------
                '//　商品コード取得
                '//-----------------------------------------
                Dim CD_HIN_CD As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                ' CASE_SUR is read into Val_D11 here as well, before quantity and prices.
                Dim Val_D11 As Decimal = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)

                '//-----------------------------------------
                '//　数量
                '//-----------------------------------------
                Val_D12 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                Dim Val_D38 As Decimal = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)

                '//-----------------------------------------
                '//　単価
                '//-----------------------------------------
                Val_D18 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                ' Both the yen and the foreign unit price are read, but only the one matching
                ' m_Target.TUKA_CD feeds the amount below.
                Val_D16 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu)

                '//-----------------------------------------
                '//　重量
                '//-----------------------------------------
                Val_D13 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)

                '//----------------------------------------------------------------
                '// 金額
                '//----------------------------------------------------------------
                If m_Target.TUKA_CD = "JPY" Then
                    ' Same yen amount step as in SpdInput_On_Sur, fed with the weight read from
                    ' JUR. KIN is recomputed, then SpdInput_On_Kin runs with False.
                    AutoCalc_Kin(Val_D13, CD_HIN_CD, Val_D12, Val_D18, m_Sirsk.KNG_HSU_FL, Val_D19)
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, Val_D19)
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    ' Foreign amount step, fed with the JUR weight and rounded with
                    ' m_Target.GAI_KIN_KETA into GAI_KIN before SpdInput_On_GaiKin runs with
                    ' False.
                    AutoCalc_GaiKin(Val_D13, CD_HIN_CD, Val_D12, Val_D16, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, Val_D17)
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, Val_D17)
                    Call SpdInput_On_GaiKin(PI_FirstRow, False)
                End If

            End With

            ' Totals are refreshed once, after the amount has been written, and only when
            ' PI_RefreshTotal is True.
            If PI_RefreshTotal Then

                '//-----------------------------------------------------------------------
                '//   税種別・外貨税額、内貨税額、外貨金額、内貨金額合計計算
                '//-----------------------------------------------------------------------
                Call RefreshTotal(PI_FirstRow)

            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RT = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally

            If RT <> "" Then
                MessageBox.Show(RT, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '//-------------------------------------------------------------------------
    '//　原単価手入力Y/Nイベント
    '//-------------------------------------------------------------------------
    Private Sub SpdInput_On_GTankaFl(ByVal PI_FirstRow As Integer, Optional ByVal PI_GetTanka As Boolean = True, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' The price handler collects errors in RT and reports them in Finally, as the other
        ' handlers do.
        Dim RT As String = ""

        Try

            Dim Val_D18 As Decimal
            Dim Val_D16 As Decimal

            With m_SpdInfo

                '//-----------------------------------------
                '//　伝票区分コード取得
                '//-----------------------------------------
                Dim CD_DenKbn As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                ' DenkuIdx locates the row's DENKU_CD in m_DenkuHtu. Its TANKA_FUGO entry sets the
                ' sign of a looked-up unit price further down.
                Dim DenkuIdx As Integer = FK07.FK07_GetDenkuIdx(Me.m_DenkuHtu, CD_DenKbn)

                '//-----------------------------------------
                '//　原単価区分取得
                '//-----------------------------------------
                Dim CD_SIRE_SAKI As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)

                '//-----------------------------------------
                '//　商品コード取得
                '//-----------------------------------------
                Dim CD_HIN_CD As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                ' The current cell prices are read first. With PI_GetTanka False they are written
                ' back unchanged, and the price handler still runs on them.
                Val_D18 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)    '//原単価
                Val_D16 = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu)    '//外貨単価

                '//---------------------------------------------------
                '//　単価取得
                '//---------------------------------------------------
                If PI_GetTanka Then
                    ' With PI_GetTanka True, FK08 looks up the price for the product and the
                    ' G_TANKA_FL value, and the foreign lookup also receives the currency code and
                    ' m_Target.GAI_TANKA_KETA. The result is made positive with Math.Abs and then
                    ' multiplied by TANKA_FUGO. For example, a lookup of 120 with a TANKA_FUGO of
                    ' -1 stores -120, and a lookup of -120 with a TANKA_FUGO of 1 stores 120.
                    If m_Target.TUKA_CD = "JPY" Then

                        '//---------------------------------------------------
                        '//　原単価（内貨）
                        '//---------------------------------------------------
                        FK08.GetSirTnk(Me.m_FK08SirTnkArg, CD_HIN_CD, CD_SIRE_SAKI, Val_D18, FKDef.genmKakerituYouhi.NotNeed)

                        '//---------------------------------------------------
                        '//  「赤・通常伝区分」にて、単価＊(-1)
                        '//---------------------------------------------------
                        Val_D18 = System.Math.Abs(Val_D18) * Me.m_DenkuHtu(DenkuIdx).TANKA_FUGO
                    Else

                        '//---------------------------------------------------
                        '//　原単価（外貨）
                        '//---------------------------------------------------
                        FK08.GetSirTnk_Gai(Me.m_FK08SirTnkArg, CD_HIN_CD, CD_SIRE_SAKI, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, Val_D16, FKDef.genmKakerituYouhi.NotNeed)

                        '//---------------------------------------------------
                        '//  「赤・通常伝区分」にて、単価＊(-1)
                        '//---------------------------------------------------
                        Val_D16 = System.Math.Abs(Val_D16) * Me.m_DenkuHtu(DenkuIdx).TANKA_FUGO
                    End If
                End If

                '//---------------------------------------------------
                '//　単価表示
                '//---------------------------------------------------
                If m_Target.TUKA_CD = "JPY" Then
                    ' Only the price for the current currency is written back. SpdInput_On_Tanka
                    ' is called with True as its second argument, so the follow-up work on this
                    ' line is left to that handler.
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, Val_D18)
                    Call SpdInput_On_Tanka(PI_FirstRow, True)
                Else
                    ' The foreign price goes into GAI_TANKA, followed by SpdInput_On_GaiTanka with
                    ' True. The yen TANKA cell is left as it was.
                    Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu, Val_D16)
                    Call SpdInput_On_GaiTanka(PI_FirstRow, True)
                End If

            End With

        Catch ex As Exception

            ' Frame 0 identifies this handler in the error text shown by Finally.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RT = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally

            If RT <> "" Then
                ' Failures are shown as a warning and the handler returns normally, so callers
                ' further up the chain carry on after the box is closed.
                MessageBox.Show(RT, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

End Class
