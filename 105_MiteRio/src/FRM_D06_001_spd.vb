' Keeps the derived cells of one order-detail record in the main Spread grid in line after a
' single input changes. Each handler reads that record's cells, recomputes what depends on the
' input and writes the results back. Every cell is addressed through m_SpdInfo.Fld(n): Dan is a
' row offset from the record's first row and Retu is the column, so one record can span several
' grid rows. The quantity handler always recomputes cost and sales amount. The count and date
' handlers continue only when the flag passed to their write comes back True. Nested
' recalculations either get False and leave RefreshTotal to their caller, or get the caller's own
' flag, and each handler shows its own exceptions in a message box instead of propagating them.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors

Imports GrapeCity.Framework.InputMan.v34
Imports FarPoint.Win.Spread

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001
    '----------------------------------------------------------------------------
    'プログラム概要：受注明細入力スプレッドコード
    '作成　　　日 2022/09/01
    '----------------------------------------------------------------------------

    '============================================================================
    'フォームローカル変数
    '============================================================================

    'スプレッドシート情報

    '対象データ種別

    'トクスクレコード

    '電区構造体配列

    '税率構造体配列

    '各種前提日付管理構造体

    ''' <summary>
    ''' Spread入力関連：品目コードがクリアされたとき（スプレッドイベントではなく、必要に応じコードから呼ぶ）
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Resets every item-dependent cell of the record whose first grid row is PI_FirstRow, then
        ' reapplies the row's cell states and, unless told not to, recalculates totals. ErrMsg
        ' stays empty unless the Catch fills it, and Finally shows a message only then, so a
        ' failure is reported here and never reaches the caller.
        Dim ErrMsg As String = ""

        Try
            ' The With blocks only shorten access to m_SpdInfo; the m_SpdInfo.Fld(57) written out
            ' in full below refers to the same object.
            With m_SpdInfo '短縮入力＆高速化
                ' Each target cell is at row PI_FirstRow + Dan and column Retu; for example a
                ' field with Dan 1 in a record starting at row 6 is written to row 7, column Retu.
                With .Fld(4)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                With .Fld(5)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                ' Fields 6, 7 and 39 are cleared only when gunyUSE_SOUKO equals Ari; otherwise
                ' they keep their current values.
                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    With .Fld(6)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With

                    With .Fld(7)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With

                    With .Fld(39)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                End If

                With .Fld(8)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                ' Each field is reset through the setter matching its kind: zero for Integer and
                ' Decimal cells, an empty string for text and date cells.
                With .Fld(9)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(11)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With m_SpdInfo.Fld(57)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(10)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                ' Fields 14 and 15 are zeroed only when gunyUSE_IRISU_CASE equals Ari, the same
                ' setting under which SpdInput_On_Jur reads Fld(15).
                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    With .Fld(14)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                    End With
                    With .Fld(15)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                    End With
                End If

                ' Fields 12 and 13 get "P" rather than blank, the same value SpdInput_On_Jur gives
                ' its two locals before reading these cells.
                With .Fld(12)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "P", False) '初期値
                End With
                With .Fld(13)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "P", False) '初期値
                End With

                With .Fld(17)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(18)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                With .Fld(16)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(19)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(22)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(23)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(24)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(25)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(20)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(21)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(28)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(29)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                ' Fld(40) is read by SpdInput_On_MeiNoukiYmd as the tax category, so a rate lookup
                ' after this clearing receives an empty category.
                With .Fld(40)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(31)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                ' Fld(41) is the cell into which SpdInput_On_MeiNoukiYmd writes the looked-up tax
                ' rate; here it goes back to 0.
                With .Fld(41)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(42)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(43)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(44)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                With .Fld(32)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(33)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                With .Fld(47)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(48)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(49)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(50)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(51)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(52)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(53)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(54)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(55)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
            End With

            ' Runs after all values are cleared and receives only the row index, so whatever it
            ' reads from the record is the emptied state, not the old item's values.
            SpdSetCellState_OneLine(PI_FirstRow)


            ' Passing False lets a caller skip the total refresh here and run RefreshTotal itself
            ' once.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If


        Catch ex As Exception
            ' GetFrame(0) of a StackTrace built here is this method's own frame, so the message
            ' gives the exception text, a blank line, then this class and handler name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       st.GetMethod().ReflectedType.ToString & vbCrLf &
                       st.GetMethod().Name
        Finally
            ' Finally runs whether or not an exception occurred; an empty ErrMsg means success and
            ' nothing is shown.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Spread入力関連：倉庫コード入力時
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Warehouse code handler: refreshes m_Denku from the record's Fld(38) code, then reapplies
        ' the row's cell states. It writes no cell values and does not call RefreshTotal.
        Dim ErrMsg As String = ""

        Try
            With m_SpdInfo '短縮入力＆高速化
                Dim sDenku As String

                With .Fld(38)
                    sDenku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                ' FK07_GetDenkuIdx is called here for its effect on m_Denku; its return value is
                ' not used.
                FK07.FK07_GetDenkuIdx(m_Denku, sDenku) '有データ中につき念のためm_Denku更新

                With .Fld(6)
                    Dim sHinkmei_CD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(3)
                    Dim sHatTuKaCD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(14)
                    Dim dIRISU As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(12)
                    Dim sSIIRE_KBN As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(52)
                    Dim iLOT_FL As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(53)
                    Dim dZEI_RITU As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

            End With
            ' Reapplying the cell states is the only step after the m_Denku refresh.
            SpdSetCellState_OneLine(PI_FirstRow)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       st.GetMethod().ReflectedType.ToString & vbCrLf &
                       st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Spread入力関連：納期日入力時
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_MeiNoukiYmd(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Delivery date handler: derives the tax rate for the record from its tax category and
        ' date and stores it in Fld(41). bRecalc starts False and only the Fld(41) write can
        ' change it; while it stays False, no cost, amount or total recalculation happens.
        Dim ErrMsg As String = ""
        Dim bRecalc As Boolean = False

        Try
            With m_SpdInfo '短縮入力＆高速化
                Dim sNYMD As String
                Dim sZEI_KBN As String
                Dim sTmp_NYMD As String
                Dim iZEI_RITU As Integer

                With .Fld(10)
                    sNYMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(40)
                    sZEI_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' A blank delivery date falls back to m_KjnDate.TaxKjnYmd, so a rate is still
                ' looked up. With Fld(10) empty, the rate for the Fld(40) category is taken on
                ' TaxKjnYmd.
                If sNYMD <> "" Then
                    sTmp_NYMD = sNYMD
                Else
                    sTmp_NYMD = m_KjnDate.TaxKjnYmd
                End If

                ' FK14_GetZeirit picks the rate from m_KazeiAll for the category and date; it is
                ' kept as an Integer to match the Integer cell Fld(41).
                iZEI_RITU = MDL_FK14.FK14_GetZeirit(m_KazeiAll, sZEI_KBN, sTmp_NYMD) '消費税率取得

                With .Fld(41)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, iZEI_RITU, bRecalc)
                End With

                ' Cost is recalculated before amount, and both get False so neither refreshes
                ' totals; the single RefreshTotal below follows them.
                If bRecalc Then
                    SpdInput_On_Genka(PI_FirstRow, False)
                    SpdInput_On_Kin(PI_FirstRow, False)

                End If
            End With
            ' Totals are refreshed only when a recalculation happened and the caller asked for it.
            If bRecalc Then
                If PI_RefreshTotal Then
                    RefreshTotal(PI_FirstRow)
                End If
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       st.GetMethod().ReflectedType.ToString & vbCrLf &
                       st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Spread入力関連：入数（ケース入数）入力時
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_IriSur_CaseSur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Count handler: derives a value from Fld(14) and Fld(15), writes it to Fld(16) and, when
        ' that write reports a change, continues into SpdInput_On_Sur.
        Dim ErrMsg As String = ""
        Dim bRecalc As Boolean = False
        Dim dIRISU As Decimal
        Dim dCASE_IRISU As Decimal
        Dim dSUR As Decimal

        Try
            With m_SpdInfo '短縮入力＆高速化
                With .Fld(14)
                    dIRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(15)
                    dCASE_IRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' AutoCalc_Sur takes the two counts and leaves its result in dSUR, which is what
                ' goes into Fld(16).
                AutoCalc_Sur(dIRISU, dCASE_IRISU, dSUR)

                With .Fld(16)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, dSUR, bRecalc)
                End With

                ' SpdInput_On_Sur receives this handler's own PI_RefreshTotal, so any total
                ' refresh is left to it; when bRecalc stays False nothing further is recomputed.
                If bRecalc Then
                    SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       st.GetMethod().ReflectedType.ToString & vbCrLf &
                       st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Spread入力関連：受注数入力時
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Order quantity handler: recomputes the record's cost and sales amount from the quantity
        ' and the cells they depend on, then refreshes totals if asked. Unlike the date and count
        ' handlers, it recalculates every time, with no change flag.
        Dim ErrMsg As String = ""
        Dim dJUT As Decimal
        Dim dGenkaTanka As Decimal
        Dim dUriTankaFROM_GAIKA As Decimal
        Dim dGaikaKin As Decimal
        Dim dTenkaTanka As Decimal
        Dim dUriageKIngaku As Decimal
        ' dIRISU stays 0 unless gunyUSE_IRISU_CASE equals Ari, in which case it is read from
        ' Fld(15); the calculations below receive it either way.
        Dim dIRISU As Decimal = 0
        ' The initial values "P" and Lot are replaced by the unconditional cell reads below before
        ' any calculation uses them.
        Dim sUriTankaSiageHouhou As String = "P"
        Dim sSIIRE_KBN As String = "P"
        Dim iLOT_FL As FKDef.genmLotFl
        Dim iGenkaSiageHouhou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim dUriTk_Price As Decimal
        Dim dGaikaUriageKingaku As Decimal

        Try
            With m_SpdInfo '短縮入力＆高速化
                With .Fld(38)
                    Dim sDenku As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(3)
                    Dim sHatTuKaCD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(17)
                    dJUT = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(48)
                    ' CType to an enum does not check the value, so an integer outside the enum's
                    ' members reaches AutoCalc_Genka unchanged.
                    iLOT_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), FKDef.genmLotFl)
                End With
                With .Fld(12)
                    sSIIRE_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(13)
                    sUriTankaSiageHouhou = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    With .Fld(15)
                        dIRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With

                End If
                With .Fld(16)
                    dGenkaTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(22)
                    dUriTankaFROM_GAIKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(24)
                    dGaikaKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(20)
                    dUriTk_Price = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(52)
                    iGenkaSiageHouhou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), FKDef.genmGenkaHou)
                End With

                ' AutoCalc_Genka combines the quantity, Fld(12), the count, Fld(48), Fld(16),
                ' Fld(22), Fld(52) and m_Toksk.KNG_HSU_FL into dTenkaTanka.
                AutoCalc_Genka(dJUT, sSIIRE_KBN, dIRISU, iLOT_FL, dGenkaTanka, dUriTankaFROM_GAIKA, iGenkaSiageHouhou, m_Toksk.KNG_HSU_FL, dTenkaTanka)

                ' Fld(23) is written with False as the last argument, so no follow-up here depends
                ' on a change flag.
                With .Fld(23)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, dTenkaTanka, False)
                End With

                ' SpdInput_On_Genka is called after Fld(23) is written and receives only the row
                ' index, so any read it makes of that cell sees the new value. False keeps it from
                ' refreshing totals.
                SpdInput_On_Genka(PI_FirstRow, False) '原価一式計算処理

                ' m_Target.TUKA_CD chooses the sales path. "JPY" computes the domestic amount into
                ' Fld(25) and calls SpdInput_On_Kin; any other code, including an empty one,
                ' computes a foreign amount into Fld(21) and calls SpdInput_On_GaiKin.
                If m_Target.TUKA_CD = "JPY" Then
                    '（国内売上）
                    '売上一式計算
                    AutoCalc_Kin(dJUT, sUriTankaSiageHouhou, dIRISU, dGenkaTanka, dGaikaKin, m_Toksk.KNG_HSU_FL, dUriageKIngaku)

                    With .Fld(25)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, dUriageKIngaku, False)
                    End With
                    SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    ' The foreign path passes Fld(20) and m_Target.GAI_KIN_KETA where the domestic
                    ' one passes Fld(24); both pass dGenkaTanka, the value read from Fld(16).
                    AutoCalc_GaiKin(dJUT, sUriTankaSiageHouhou, dIRISU, dGenkaTanka, dUriTk_Price, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, dGaikaUriageKingaku)

                    With .Fld(21)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, dGaikaUriageKingaku, False)
                    End With
                    ' Like the other nested calls in this handler it gets False, so the refresh
                    ' below is the only one per quantity entry.
                    SpdInput_On_GaiKin(PI_FirstRow, False)

                End If
            End With

            ' The refresh follows either sales path and runs at most once, only when the caller
            ' asked for it.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' An exception stops the recalculation where it occurred; cells written before it keep
            ' their new values and the rest stay as they were.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       st.GetMethod().ReflectedType.ToString & vbCrLf &
                       st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

End Class
