' Keeps a detail row of the inventory entry spreadsheet consistent after the user edits one of its
' cells. Each handler reads the row's cells, derives new values and writes them back. A record
' spans sheet rows starting at PI_FirstRow, and every field is addressed as PI_FirstRow plus its
' Dan offset, in column Retu, taken from m_SpdInfo. Edits cascade: a new pack or case count
' recalculates the quantity, a changed quantity recalculates weight and amount, and a lot or
' price-source change resets the unit price and then the amount, with RefreshTotal run at the end
' of most chains. Every handler catches its own exceptions and shows them in a message box titled
' C_GAMEN_NAME, so none reach the caller.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------------
    '定数定義
    '------------------------------------------------------------------------------------------------------------
    '画面名


    '------------------------------------------------------------------------------------------------------------
    '変数定義
    '------------------------------------------------------------------------------------------------------------

    '電区

    '用済みロットNo選択時に選択されたロット項目積み込み用


    '------------------------------------------------------------------------------------------------------------
    'その他関数
    '------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' スプレッド入力系イベント：ロットNo検証後
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PO_bIsUpdCell"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_LotNo(ByVal PI_FirstRow As Integer, ByRef PO_bIsUpdCell As Boolean)
        ' After a lot number is validated, rewrites the row's lot and sell-by date and, outside
        ' receiving, its cost fields. PO_bIsUpdCell is handed to the lot and sell-by writes, so
        ' what those writes report goes back to the caller. The local bIsUpdCell watches only the
        ' unit price write and decides whether the amount is recalculated here.
        Dim strWk As String = ""
        Dim bIsUpdCell As Boolean = False
        Dim strLotNo As String
        Dim strWkLotNo As String
        Dim strWkSellByYmd As String
        Dim decGenTanka As Decimal
        Dim strTanniKbn As String
        Dim strSyoriKbn As String = ""
        Dim strHinCd As String

        Try

            '電区
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                ' The row's DENKU_CD code is read first because, together with the processing-type
                ' combo, it decides which branch runs.
                strSyoriKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With


            ' Receiving branch: processing type index 1, or index 4 when the row's code is "711".
            ' Here the typed lot value is only normalised, and no cost is copied into the row.
            If (cboSyoriKbn.SelectedIndex = 1 Or _
                (cboSyoriKbn.SelectedIndex = 4 And strSyoriKbn = "711") = True) Then
                '入庫
                With m_SpdInfo.Fld(fldId.HIN_CD)
                    strHinCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                    strWkLotNo = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                    ' The sell-by date is read into a string and written back with
                    ' SetCellValue_Date even when nothing about it changes.
                    strWkSellByYmd = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                strLotNo = strWkLotNo


                ' With no item code, the lot and sell-by cells are blanked. Otherwise a
                ' non-numeric lot is replaced by the "(自動採番)" marker. For example, "12" is kept,
                ' while "" and "A1" both become the marker, since IsNumeric is False for them.
                If strHinCd.Trim() = "" Then
                    strLotNo = ""
                    strWkSellByYmd = ""
                Else
                    If IsNumeric(strLotNo) = False Then
                        strLotNo = "(自動採番)"
                    End If
                End If


                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, strLotNo, PO_bIsUpdCell)
                End With
                With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, strWkSellByYmd, PO_bIsUpdCell)
                End With

            Else


                ' Non-receiving branch: the lot's values come from m_MeisaiInput_LotNo, and the
                ' G_TANKA_FL cell decides whether the per-weight or the per-unit cost is taken.
                With m_SpdInfo.Fld(fldId.HIN_CD)
                    strHinCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With m_SpdInfo.Fld(fldId.G_TANKA_FL)
                    strTanniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' A row without an item code gets an empty lot, a zero price and an empty sell-by
                ' date, which clears those cells when they are written below.
                If strHinCd.Trim() = "" Then
                    strLotNo = ""
                    decGenTanka = 0
                    strWkSellByYmd = ""
                Else

                    ' Lot number, cost and sell-by date all come from m_MeisaiInput_LotNo, so it
                    ' must already hold the chosen lot when this method runs.
                    strLotNo = m_MeisaiInput_LotNo.LOT_RENBAN

                    ' Unit type "K" selects the lot's per-weight cost, LOT_GENTANKA_JYU; any other
                    ' value, including an empty cell, selects LOT_GENTANKA.
                    If strTanniKbn = "K" Then
                        decGenTanka = m_MeisaiInput_LotNo.LOT_GENTANKA_JYU
                    Else
                        decGenTanka = m_MeisaiInput_LotNo.LOT_GENTANKA
                    End If

                    strWkSellByYmd = m_MeisaiInput_LotNo.SELL_BY_YMD

                End If


                ' As in the receiving branch, the lot and sell-by writes report through
                ' PO_bIsUpdCell rather than the local flag.
                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, strLotNo, PO_bIsUpdCell)
                End With

                With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, strWkSellByYmd, PO_bIsUpdCell)
                End With

                '原単価
                With m_SpdInfo.Fld(fldId.TANKA)
                    ' Only this write is tracked by bIsUpdCell, so the amount is recomputed only
                    ' when the unit price cell changed.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decGenTanka, bIsUpdCell)
                End With
                '規格
                With m_SpdInfo.Fld(fldId.KIKAKU)
                    ' KIKAKU, TANI_NM and LOT_IN_YMD are copied from m_MeisaiInput_LotNo even when
                    ' the item code is blank, because these writes sit outside the item-code
                    ' check.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_MeisaiInput_LotNo.KIKAKU)
                End With
                '単位名
                With m_SpdInfo.Fld(fldId.TANI_NM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_MeisaiInput_LotNo.TANI_NM)
                End With
                '入庫日
                With m_SpdInfo.Fld(fldId.LOT_IN_YMD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_MeisaiInput_LotNo.LOT_IN_YMD)
                End With

                '原単価が変わった場合は金額を再計算
                If bIsUpdCell = True Then
                    ' SpdInput_On_Tanka recomputes KIN from the new price and, with its default
                    ' argument, also refreshes the totals.
                    SpdInput_On_Tanka(PI_FirstRow)
                End If
            End If

        Catch ex As Exception
            ' A fresh StackTrace taken here has this method as frame 0, so the message names the
            ' current class and method. The exception is not rethrown.
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The message is shown from Finally only when strWk is non-empty, so a normal run
            ' shows nothing.
            If strWk <> "" Then
                MessageBox.Show(strWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    ' スプレッド入力系イベント：入数,数量変更時
    '-------------------------------------------------------------------
    Private Sub SpdInput_On_IriSur_CaseSur(ByVal PI_FirstRow As Integer,
                                    Optional ByVal PI_RefreshTotal As Boolean = True,
                                    Optional ByVal PI_RefreshGenZaiko As Boolean = True)

        ' Recomputes SUR from the pack count and the case count, then passes the change on to the
        ' quantity handler.
        Dim strWk As String = ""
        Dim bIsUpdCell As Boolean = False

        Dim IriSuu As Decimal   '入数
        Dim CaseSuu As Decimal  'ケース数
        Dim MazeSuu As Decimal  '総数（数量）

        Try
            '入数
            With m_SpdInfo.Fld(fldId.IRI_SUR)
                IriSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'ケース数
            With m_SpdInfo.Fld(fldId.CASE_SUR)
                CaseSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '総数（数量）
            AutoCalc_Sur(IriSuu, CaseSuu, MazeSuu)
            ' AutoCalc_Sur has filled MazeSuu from the two counts, and this write reports through
            ' bIsUpdCell whether SUR changed.
            With m_SpdInfo.Fld(fldId.SUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, MazeSuu, bIsUpdCell)
            End With

            If bIsUpdCell = True Then
                ' Only a changed quantity cascades on to weight, amount and totals.
                ' PI_RefreshTotal is forwarded, so False here also suppresses the totals refresh
                ' inside SpdInput_On_Sur.
                SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strWk <> "" Then
                MessageBox.Show(strWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    ' スプレッド入力系イベント：数量変更時
    '-------------------------------------------------------------------
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer,
                                Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Recomputes the weight from the new quantity, then the amount, and refreshes the totals
        ' unless PI_RefreshTotal is False.
        Dim strWk As String = ""

        Dim strTaniKbn As String    '単位区分
        Dim decSur As Decimal       '数量
        Dim decTnkHsuu As Decimal   '単価_小数点以下桁数
        Dim kngHsuFl As FKDef.genmKngHsuFl  '金額端数処理区分
        Dim decJyuuRyou As Decimal          '重量
        Dim decGTanka As Decimal            '原単価

        Try

            '単位区分
            With m_SpdInfo.Fld(fldId.G_TANKA_FL)
                strTaniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '数量
            With m_SpdInfo.Fld(fldId.SUR)
                decSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '単価_小数点以下桁数
            decTnkHsuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Dan, m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Retu)
            '金額端数処理区分
            kngHsuFl = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL).Dan, m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL).Retu))
            '原単価
            With m_SpdInfo.Fld(fldId.TANKA)
                decGTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '重量更新
            Dim Kin As Decimal
            ' The weight is derived and written before the amount because AutoCalc_Kin also
            ' receives the weight. This way the amount uses the freshly derived value rather than
            ' the JUR cell's previous one. The Hin_TANI_JUR cell read above is AutoCalc_Jur's
            ' first input.
            AutoCalc_Jur(decTnkHsuu, decSur, decJyuuRyou)
            With m_SpdInfo.Fld(fldId.JUR)
                ' Change tracking is not needed for this write, so a literal False is passed in
                ' place of a flag.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu, decJyuuRyou, False)
            End With

            '金額更新（単価*数量）
            AutoCalc_Kin(strTaniKbn, decSur, decJyuuRyou, decGTanka, kngHsuFl, Kin)
            With m_SpdInfo.Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, Kin, False)
            End With

            ' Totals refresh whether or not KIN changed, unlike SpdInput_On_Tanka, which refreshes
            ' only on a real change.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strWk <> "" Then
                MessageBox.Show(strWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '-------------------------------------------------------------------
    ' スプレッド入力系イベント：重量変更時
    '-------------------------------------------------------------------
    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer,
                                Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Handles a typed weight. The quantity is left as it is, and only the amount is
        ' recalculated from the typed weight, followed by the totals unless PI_RefreshTotal is
        ' False.
        Dim strWk As String = ""

        Dim strTaniKbn As String    '単位区分
        Dim decSur As Decimal       '数量
        Dim decTanka As Decimal     '単価
        Dim decTnkHsuu As Decimal   '単価_小数点以下桁数
        Dim kngHsuFl As FKDef.genmKngHsuFl  '金額端数処理区分
        Dim decJyuuRyou As Decimal          '重量

        Try
            '単位区分
            With m_SpdInfo.Fld(fldId.G_TANKA_FL)
                strTaniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '重量
            With m_SpdInfo.Fld(fldId.JUR)
                decJyuuRyou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '数量
            With m_SpdInfo.Fld(fldId.SUR)
                decSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '単価_小数点以下桁数
            decTnkHsuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Dan, m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Retu)
            '金額端数処理区分
            kngHsuFl = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL).Dan, m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL).Retu))
            '単価
            With m_SpdInfo.Fld(fldId.TANKA)
                decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '金額更新（単価*数量）
            Dim Kin As Decimal
            ' Quantity and weight both go to AutoCalc_Kin along with the unit type, so the same
            ' call serves per-unit and per-weight rows.
            AutoCalc_Kin(strTaniKbn, decSur, decJyuuRyou, decTanka, kngHsuFl, Kin)
            With m_SpdInfo.Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Kin, False)
            End With

            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strWk <> "" Then
                MessageBox.Show(strWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' スプレッド入力系イベント：原単価課税区分 
    ''' </summary>
    ''' <param name="PI_FirstRow">先頭行index（新規行の先頭index）</param>
    ''' <param name="PI_HinStruct">課税区分目的の品名マスタ項目</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_GTankaFl(ByVal PI_FirstRow As Integer,
                             ByVal PI_HinStruct As FK02.gtypHin_Rec)

        ' Re-prices the row when its price source changes. The unit price is chosen from
        ' PI_HinStruct or from stock lots, depending on the row's lot flag and cost method. The
        ' amount is then recomputed from the row's quantity and weight. Totals are not refreshed
        ' here.
        Dim strWk As String = ""
        Dim bIsUpdCell As Boolean = False

        Dim strDenkuCd As String
        Dim strWkTorihiki As String
        Dim intWkLotRenban As Integer  '連番
        Dim decTnk As Decimal       '単価
        Dim decKin As Decimal       '標準原価単価
        Dim strTanniKbn As String = "P"    '単位区分
        Dim strGenkaHou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot  '原価方法
        Dim strKngHsuFl As FKDef.genmKngHsuFl '金額端数処理区分
        Dim decJuryoutanka As Decimal  '在庫単価
        Dim l_taisyosouko As String = ""

        Try


            With m_SpdInfo

                ' Index 1 is receiving, so lots are looked up in the incoming warehouse; every
                ' other processing type uses the outgoing warehouse.
                If cboSyoriKbn.SelectedIndex = 1 Then
                    '入庫
                    l_taisyosouko = Trim(txtNyuSoukoCd.Text)
                Else
                    l_taisyosouko = Trim(txtSyuSoukoCd.Text)
                End If


                Dim lotfl As FKDef.genmLotFl

                '電区名を取得するための電区区分を取得する
                With m_SpdInfo.Fld(fldId.DENKU_CD)
                    strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                'IndexNoを取得
                Call FK07.FK07_GetDenkuIdx(m_Denku, strDenkuCd)

                '商品CD
                With m_SpdInfo.Fld(fldId.HIN_CD)
                    strWkTorihiki = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                'LOT連番
                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                    ' The lot number is matched against each lot's LOT_RENBAN below, and a value
                    ' of zero skips the lot lookup entirely.
                    intWkLotRenban = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '入数
                Dim decIriSu As Decimal
                With m_SpdInfo.Fld(fldId.IRI_SUR)
                    decIriSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                'ケース数
                Dim decCaseSu As Decimal
                With m_SpdInfo.Fld(fldId.CASE_SUR)
                    decCaseSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量・重量
                Dim decLotKariSu As Decimal = 0
                Dim decLotKariJuuryou As Decimal = 0

                With m_SpdInfo.Fld(fldId.SUR)
                    ' Quantity and weight are read once here. They feed the amount calculation,
                    ' and the quantity is written back unchanged at the end.
                    decLotKariSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(fldId.JUR)
                    decLotKariJuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '単位区分
                With m_SpdInfo.Fld(fldId.G_TANKA_FL)
                    strTanniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '単価
                With m_SpdInfo.Fld(fldId.TANKA)
                    decTnk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '原価方法(LOT原価区分)(変更時に変わる可能性があるため再取得)
                With m_SpdInfo.Fld(fldId.Hin_GENKA_HOU)
                    ' The cost method, rounding type and lot flag are read from the row's own
                    ' cells rather than from PI_HinStruct. With the unit type, they select one of
                    ' the three pricing branches below.
                    strGenkaHou = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu))
                End With

                '金額端数処理区分 
                With m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL)
                    strKngHsuFl = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu))
                End With

                'Lot区分
                With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                    lotfl = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu))
                End With

                'LOT区分がLOTであり、LOT連番がBlankでも０でもないならば、単価にLOT.原単価、重量単価にLOT.原重量単価をセットする。
                If lotfl = FKDef.genmLotFl.Normal And strGenkaHou = FKDef.genmGenkaHou.StandardCost Then
                    If strTanniKbn = "K" Then
                        decKin = PI_HinStruct.HGEN_JUR_TNK_NUKI
                    Else
                        decKin = PI_HinStruct.HGEN_TNK_NUKI
                    End If
                    With m_SpdInfo.Fld(fldId.GenTnk_Standard)
                        ' The standard cost is also written to the GenTnk_Standard field. The stock-cost
                        ' branch writes to GenTnk_Zaiko instead, so each column holds only its own
                        ' method's cost.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKin, False)
                    End With
                    ' decTnk now replaces the TANKA value read earlier; each of the three branches
                    ' does the same with its own source.
                    decTnk = decKin

                ElseIf lotfl = FKDef.genmLotFl.Normal And (strGenkaHou = FKDef.genmGenkaHou.LastSir Or strGenkaHou = FKDef.genmGenkaHou.MonthAvg Or strGenkaHou = FKDef.genmGenkaHou.SoukoMovingAvg) Then
                    ' The LastSir, MonthAvg and SoukoMovingAvg methods share this branch. It
                    ' prices from the item's stock cost, per weight for "K" and per unit
                    ' otherwise.
                    If strTanniKbn = "K" Then
                        decJuryoutanka = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                    Else
                        decJuryoutanka = PI_HinStruct.ZAIKO_TNK_NUKI
                    End If
                    With m_SpdInfo.Fld(fldId.GenTnk_Zaiko)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decJuryoutanka, False)
                    End With
                    decTnk = decJuryoutanka
                ElseIf lotfl = FKDef.genmLotFl.Lot AndAlso Not intWkLotRenban = 0 Then
                    Dim zaiukoArg As FK13Lot.gtypFK13LotZaikoArg
                    zaiukoArg = New FK13Lot.gtypFK13LotZaikoArg
                    zaiukoArg.Initialize()
                    ' strWk is handed to the lot lookup. Whatever it holds when the method ends is
                    ' shown by the Finally block, even if no exception occurred.
                    FK13Lot.GetAllLotZaiko(l_taisyosouko, strWkTorihiki, zaiukoArg.LotLst, strWk)
                    Dim index_lot As Integer = -1
                    ' The search stops at the first lot whose LOT_RENBAN equals the row's. For
                    ' lots 3, 5 and 7 with row lot 5, index_lot becomes 1; row lot 9 leaves it at
                    ' -1.
                    For i As Integer = 0 To zaiukoArg.LotLst.Count - 1
                        If zaiukoArg.LotLst.Item(i).LOT_RENBAN = intWkLotRenban Then
                            index_lot = i
                            Exit For
                        End If
                    Next

                    If index_lot = -1 Then
                        ' A lot no longer in the list keeps the row's unit price.
                    ElseIf strTanniKbn = "K" Then
                        ' "K" rows take the lot's per-weight cost, and all others take its
                        ' per-unit cost.
                        decTnk = zaiukoArg.LotLst.Item(index_lot).LOT_GENTANKA_JYU
                    Else
                        decTnk = zaiukoArg.LotLst.Item(index_lot).LOT_GENTANKA
                    End If
                End If


                '原価方法(LOT原価区分)(変更時に変わる可能性があるため再取得)
                With m_SpdInfo.Fld(fldId.Hin_GENKA_HOU)
                    strGenkaHou = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu))
                End With

                '金額(単位区分,数量,重量,単価,金額端数処理区分)
                Dim kin As Decimal
                ' The amount combines the price chosen above with the quantity and weight read
                ' earlier, so values already typed into the row are respected.
                AutoCalc_Kin(strTanniKbn, decLotKariSu, decLotKariJuuryou, decTnk, strKngHsuFl, kin)


                '数量
                With m_SpdInfo.Fld(fldId.SUR)
                    ' SUR is written back with the same value that was read, so it is left as it
                    ' was.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decLotKariSu, False)
                End With
                '単価
                With m_SpdInfo.Fld(fldId.TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTnk, False)
                End With
                '金額
                With m_SpdInfo.Fld(fldId.KIN)
                    ' Nothing after this write looks at bIsUpdCell, and RefreshTotal is not
                    ' called, so totals stay as they were until another handler refreshes them.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, kin, bIsUpdCell)
                End With


            End With

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strWk <> "" Then
                MessageBox.Show(strWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    ' スプレッド入力系イベント：単価変更時
    '-------------------------------------------------------------------
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer,
                                  Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Recomputes KIN after a price change. Totals are refreshed only when the amount cell
        ' changed and PI_RefreshTotal is True.
        Dim strWk As String = ""
        Dim bIsUpdCell As Boolean = False

        Dim strTaniKbn As String    '単位区分
        Dim kngHsuFl As FKDef.genmKngHsuFl  '金額端数処理区分
        Dim decTanka As Decimal     '単価
        Dim decSur As Decimal       '数量
        Dim decJuuryou As Decimal   ' 重量

        Try

            '単位区分
            With m_SpdInfo.Fld(fldId.G_TANKA_FL)
                strTaniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '重量
            With m_SpdInfo.Fld(fldId.JUR)
                decJuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '数量
            With m_SpdInfo.Fld(fldId.SUR)
                decSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '単価
            With m_SpdInfo.Fld(fldId.TANKA)
                decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '金額端数処理区分
            kngHsuFl = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL).Dan, m_SpdInfo.Fld(fldId.Hin_KNG_HSU_FL).Retu))

            '金額更新（単価*数量）
            Dim Kin As Decimal
            ' Both quantity and weight are passed, so the unit type read from G_TANKA_FL alone
            ' decides which of them AutoCalc_Kin prices against.
            AutoCalc_Kin(strTaniKbn, decSur, decJuuryou, decTanka, kngHsuFl, Kin)
            With m_SpdInfo.Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Kin, bIsUpdCell)
            End With

            ' If the new amount equals the old one, for example after a price edit from 100 to
            ' 100, the flag stays False and the totals are left alone.
            If bIsUpdCell = True Then
                If PI_RefreshTotal Then
                    Call RefreshTotal(PI_FirstRow)
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strWk <> "" Then
                MessageBox.Show(strWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
