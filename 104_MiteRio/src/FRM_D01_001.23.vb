' Part of a form class that keeps one record of a multi-row grid (spd1_Main) consistent after a
' cell is edited. Each cell is found by adding a field's Dan row offset from m_SpdInfo to the
' record's first row and using its Retu column, so every handler takes that first row. The
' handlers clear the cells that depend on the product, derive the piece quantity from the case
' count and IRI_SUR, and recompute cost and sales amounts. Recalculation cascades into other
' SpdInput_On_* handlers with refresh turned off, so RefreshTotal runs once, at the end of the
' outermost call. Each handler catches its own exceptions and shows them in a message box instead
' of rethrowing.
Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    '　定数宣言

    '　構造体

    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty on success; the Finally block shows a message only when Catch has filled
        ' this, so a failure is reported to the user and never reaches the caller.
        Dim wk_ErrMsg As String = ""

        Try

            ' Every address below is PI_FirstRow plus the field's Dan offset, so PI_FirstRow must
            ' be the top row of the record's block or the wrong cells are written.
            With m_SpdInfo

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, "", False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "", False)
                ' The warehouse cells are touched only when the warehouse option is Ari; otherwise
                ' they keep whatever they held.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_JIGYOU_CD).Dan, .Fld(fldId.Sou_JIGYOU_CD).Retu, "", False)
                End If

                ' The same case/IRI_SUR option gates the IRI_SUR read in SpdInput_On_Jur, so when
                ' it is off that method works with a zero value instead.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu, 0, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu, 0, False)
                End If

                ' Both calculation-type flags return to "P", the same value SpdInput_On_Jur starts
                ' from before reading them.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu, "P", False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA_FL).Dan, .Fld(fldId.TANKA_FL).Retu, "P", False)
                ' Numeric cells are set to zero rather than blank, so later decimal reads of this
                ' row, such as those in SpdInput_On_Jur, get 0.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, 0, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, "", False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GEN_ZEIOFF).Dan, .Fld(fldId.GEN_ZEIOFF).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, Decimal.Zero, False)             '外貨金額

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "", False)


                ' The foreign unit price is cleared with the string setter to "", while GAI_KIN
                ' above gets a decimal zero.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu, "", False)                      '外貨単価
                ' SpdInput_On_Jur reads these two integers back as the lot flag and the cost
                ' method, so both return to 0 here.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_LOT_FL).Dan, .Fld(fldId.Hin_LOT_FL).Retu, 0, False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, 0, False)


                ' Runs after every value is written, so the row's cell state is set from the
                ' cleared contents.
                SpdSetCellState_OneLine(PI_FirstRow)
            End With

            ' Chained callers pass False so the total is refreshed once, by the outermost handler.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name,
            ' wherever in the Try the exception came from.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wk_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If wk_ErrMsg <> "" Then
                MessageBox.Show(wk_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim wk_ErrMsg As String = ""

        Dim wk_Denku As String
        Dim wk_DenKubun As String
        Dim wk_HinCd As String                          '品名コード
        Dim wk_UriCase As Decimal                       '売上数量（ケース数）

        Try

            With m_SpdInfo

                ' The row's DENKU_CD value is looked up with FK07_GetDenkuIdx against m_DenkuMit.
                wk_Denku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)       '電区取得
                FK07.FK07_GetDenkuIdx(m_DenkuMit, wk_Denku)

                ' The SOUKO_CD cell is read into wk_DenKubun; the product code and case count come
                ' from the same row.
                wk_DenKubun = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)  '倉庫コード
                wk_HinCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)          '品名コード
                wk_UriCase = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)   '売上数量（ケース数）

                '金額計算区分を取得
                Dim wk_TanKbn As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)         '数量１単位
                ' The cost method is stored as an integer cell and read with the integer getter,
                ' as SpdInput_On_Jur does.
                Dim wk_GenHou As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)               '原価方法

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wk_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If wk_ErrMsg <> "" Then
                MessageBox.Show(wk_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub SpdInput_On_IriSur_CaseSur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim wk_ErrMsg As String = ""

        Dim wk_UriIris As Decimal       '入数
        Dim wk_UriCase As Decimal       '売上数量（ケース数）
        Dim wk_UriSur As Decimal        '売上数量（バラ数）
        Dim wk_SetText As Boolean = False

        Try

            With m_SpdInfo

                ' Both inputs are read from the current row; a blank cell reaches AutoCalc_Sur as
                ' whatever GetCellValue_Decimal returns for it.
                wk_UriCase = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)       '売上数量（ケース数）
                wk_UriIris = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)          '入数

                ' wk_UriSur gets its value only through this call's third argument, and that value
                ' is then written to SUR.
                AutoCalc_Sur(wk_UriCase, wk_UriIris, wk_UriSur)

                '売上数量（バラ数）を設定
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, wk_UriSur, wk_SetText)
                ' SpdInput_On_Sur runs, passing on the caller's refresh flag, only when wk_SetText
                ' is True; the same variable is the setter's last argument.
                If wk_SetText Then
                    Call SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wk_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If wk_ErrMsg <> "" Then
                MessageBox.Show(wk_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim wk_ErrMsg As String = ""

        Dim wk_UriSur As Decimal        '売上数量（バラ数）
        Dim wk_UriTan As Decimal        '売上単価
        Dim wk_Kingaku As Decimal       '金額
        Dim wk_GenTan As Decimal        '原単価
        Dim wk_GenKin As Decimal        '原価金額
        Dim wk_Kin As Decimal            '売上金額
        Dim wk_DenkuKin As Decimal         '電区金額
        Dim wk_GaiKinF As Decimal       '端数処理後売上外貨金額
        Dim wk_LotFl As FKDef.genmLotFl
        ' Lot is only the starting value; it is replaced below by the row's Hin_GENKA_HOU cell.
        Dim wk_GenHou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim wk_GeGonTanka As Decimal = 0.0

        ' Replaced below by the TANKA_FL cell; this value feeds the sales and foreign-amount
        ' calculations.
        Dim wk_DeTkTp_H As String = "P"      '汎用単価計算区分「P」

        ' Replaced below by the G_TANKA_FL cell; this value feeds only the cost calculation.
        Dim wk_DeKnTp_H As String = "P"      '汎用金額計算区分「P」

        Try

            With m_SpdInfo

                Dim wk_DenkuTank As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)       '電区
                Dim wk_HinCd As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)           '品名コード
                wk_UriSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)                            '売上数量（バラ数）
                wk_LotFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_LOT_FL).Dan, .Fld(fldId.Hin_LOT_FL).Retu)               'ロットフラグ
                wk_DeKnTp_H = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)       '数量１単位
                wk_DeTkTp_H = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA_FL).Dan, .Fld(fldId.TANKA_FL).Retu)       '数量２単位
                ' With the option off, wk_GeGonTanka stays 0.0 and that zero goes into all three
                ' AutoCalc calls below.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    wk_GeGonTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)          '入数
                End If
                wk_UriTan = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)                            '売上単価
                wk_GenTan = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)        '原単価（汎用保存）
                ' ZEIOFF and KIN are read before anything is written, so wk_DenkuKin and
                ' wk_Kingaku hold the row's previous amounts.
                wk_DenkuKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)         '電区金額
                wk_Kingaku = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)         '金額
                wk_GenHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)        '原価方法

                '原価金額計算
                AutoCalc_Genka(wk_UriSur, wk_DeKnTp_H, wk_GeGonTanka, wk_LotFl, wk_UriTan, wk_GenTan, wk_GenHou, m_Toksk.KNG_HSU_FL, wk_GenKin)
                ' The cost amount must be in GEN_ZEIOFF before SpdInput_On_Genka runs, because
                ' that handler recalculates from the stored value; False stops it refreshing the
                ' total itself.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GEN_ZEIOFF).Dan, .Fld(fldId.GEN_ZEIOFF).Retu, wk_GenKin, False)

                '変更後の原価金額で再計算
                Call SpdInput_On_Genka(PI_FirstRow, False)

                ' The currency code picks the branch: only "JPY" computes the yen amount into KIN;
                ' any other code, including empty, takes the foreign-currency path.
                If m_Target.TUKA_CD = "JPY" Then
                    '売上金額計算
                    AutoCalc_Kin(wk_UriSur, wk_DeTkTp_H, wk_GeGonTanka, wk_UriTan, wk_DenkuKin, m_Toksk.KNG_HSU_FL, wk_Kin)
                    ' KIN is written first, and SpdInput_On_Kin is then called with refresh off so
                    ' it works from the new amount.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, wk_Kin, False)
                    Call SpdInput_On_Kin(PI_FirstRow, False)

                Else

                    '外貨金額計算
                    AutoCalc_GaiKin(wk_UriSur, wk_DeTkTp_H, wk_GeGonTanka, wk_UriTan, wk_Kingaku, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, wk_GaiKinF)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, wk_GaiKinF, False)

                    ' As in the yen branch, the dependent handler runs after the cell is written
                    ' and does not refresh the total.
                    Call SpdInput_On_GaiKin(PI_FirstRow, False)
                End If
            End With

            ' After the nested handlers have all run with refresh off, the total is refreshed once
            ' here if the caller asked for it.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' An exception anywhere above, including before the total refresh, is reported here,
            ' and the cells already written keep their new values.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wk_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If wk_ErrMsg <> "" Then
                MessageBox.Show(wk_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
