' Recalculates the unit prices and amounts on the detail grid, and prepares the detail lines of a
' copied purchase slip (m_SirNew.Bd) for reuse: line tax is recomputed and added to per-rate
' totals, tax lines are taken out, slip-type codes are remapped, header supplier fields are
' refreshed and copy-specific keys are cleared. Rows whose LINE_NO is at or above
' gunyTAX_LAST_LINE_NO count as tax lines throughout; the other lines are rewritten in place by
' reading an element, changing it and storing it back at the same index. The Function methods that
' take PO_ErrMsg start at -255 and set 0 only as the last step of their Try, so any Exit Try or
' exception leaves -255 together with the message. They share m_SirNew, m_Target, m_Sirsk and
' m_TaxLineOldData, and the grid method instead reports failures itself with a message box.
Option Explicit On

Imports LornefenCtl

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "定数"

#End Region

#Region "SPREAD共通"

#End Region

#Region "内部変数"

#End Region

#Region "伝票レイアウトに係る処理"
#Region "消費税に係る処理"
    ''' <summary>
    ''' 編集中の伝票の更新日に適用される取引先掛定数から取り込んだ定数を適用して全行の外貨単価/額を再計算する
    ''' </summary>
    ''' <param name="PI_Rate"></param>
    ''' <param name="PI_IsTukaChanged"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ResetGaiTankaAndGaiKin_AllLine(ByVal PI_Rate As Decimal, ByVal PI_IsTukaChanged As Boolean) As Integer
        ' An empty strErrMsg means success; only the Catch fills it, and the Finally shows it to
        ' the user, so this method never passes an error back to its caller and always returns 0.
        Dim strErrMsg As String = ""
        Dim strSiyou As String
        Dim strDen As String
        Dim blnKanri As Boolean
        Dim intDenIdx As Integer
        Dim decTanka As Decimal
        Dim decGaiTanka As Decimal
        Try
            ' Each record spans DanSuu grid rows. When row adding is allowed the last DanSuu rows
            ' are the blank entry record and are left out; e.g. RowCount 10, DanSuu 2 gives
            ' intLast = 9 - 2 = 7.
            Dim intLast = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                intLast = intLast - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The decimal places are taken from the target's currency settings and set only
                ' when the currency has just changed, on the cell at record 0's row offset.
                If PI_IsTukaChanged Then
                    ' 親修正時のため行単位の書式再設定
                    With .Fld(fldId.GAI_TANKA)
                        CType(spd1_Main.Cells(0 + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA
                    End With
                    With .Fld(fldId.GAI_KIN)
                        CType(spd1_Main.Cells(0 + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA
                    End With
                End If
            End With
            With m_SpdInfo
                ' intRow is the first grid row of each record, and every field cell is found at
                ' intRow + .Dan in column .Retu; with intLast 7 and DanSuu 2 the loop visits rows
                ' 0, 2, 4 and 6.
                For intRow = 0 To intLast - .DanSuu + 1 Step .DanSuu
                    '仕入残更新？　（ユーザーオーバーライドによる固定）
                    With .Fld(fldId.DelChk)
                        ' This checkbox value is used only at the end of the loop, to decide
                        ' whether the record is recoloured.
                        blnKanri = SpdComm.GetCellValue_Boolean(spd1_Main, intRow + .Dan, .Retu)
                    End With
                    '伝区
                    With .Fld(fldId.DENKU_CD)
                        ' The slip-type code of the record picks the m_DenkuSir entry whose
                        ' TANKA_FUGO gives the sign of a newly fetched price.
                        strDen = SpdComm.GetCellValue_String(spd1_Main, intRow + .Dan, .Retu)
                    End With
                    'インデックス
                    intDenIdx = FK07_GetDenkuIdx(m_DenkuSir, strDen)
                    '仕入品番
                    With .Fld(fldId.HIN_CD)
                        strSiyou = SpdComm.GetCellValue_String(spd1_Main, intRow + .Dan, .Retu)
                    End With
                    Dim strFAC As String
                    With .Fld(fldId.G_TANKA_FL)
                        ' G_TANKA_FL is passed to the price lookups together with the product
                        ' code.
                        strFAC = SpdComm.GetCellValue_String(spd1_Main, intRow + .Dan, .Retu)
                    End With

                    ' A yen slip works on the TANKA column and any other currency works on
                    ' GAI_TANKA. A new price is fetched only when the currency changed; otherwise
                    ' the price already in the cell is kept and only the input handler is run
                    ' again.
                    If m_Target.TUKA_CD = "JPY" Then
                        If PI_IsTukaChanged = True Then
                            '円単価
                            FK08.GetSirTnk(m_FK08SirTnkArg, strSiyou, strFAC, decTanka, FKDef.genmKakerituYouhi.NotNeed)
                            ' The sign of the looked-up price is dropped and replaced by
                            ' multiplying by TANKA_FUGO, e.g. a lookup result of -150 with
                            ' TANKA_FUGO 1 becomes 150, and with -1 it becomes -150.
                            decTanka = Math.Abs(decTanka) * m_DenkuSir(intDenIdx).TANKA_FUGO
                            SpdComm.SetCellValue_Decimal(spd1_Main, intRow + .Fld(fldId.TANKA).Dan,
                                                                     .Fld(fldId.TANKA).Retu, decTanka, False)
                        End If

                        ' Called for every record, whether or not its price was just replaced.
                        SpdInput_On_Tanka(intRow, False)
                    Else
                        If PI_IsTukaChanged = True Then
                            '外貨単価
                            FK08.GetSirTnk_Gai(m_FK08SirTnkArg, strSiyou, strFAC, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, decGaiTanka, FKDef.genmKakerituYouhi.NotNeed)
                            ' Same sign rule as the yen price. The lookup also receives the target
                            ' currency and its decimal places.
                            decGaiTanka = Math.Abs(decGaiTanka) * m_DenkuSir(intDenIdx).TANKA_FUGO
                            SpdComm.SetCellValue_Decimal(spd1_Main, intRow + .Fld(fldId.GAI_TANKA).Dan,
                                                                     .Fld(fldId.GAI_TANKA).Retu, decGaiTanka, False)
                        End If

                        SpdInput_On_GaiTanka(intRow, False)
                    End If

                    ' Recolouring happens only after a currency change, and only for records whose
                    ' checkbox is off.
                    If PI_IsTukaChanged = True _
                        AndAlso blnKanri = False Then
                        '仕入残管理しない商品の色付け
                        SpdSetCellState_OneLine(intRow)
                    End If
                Next
            End With
            ' Totals are refreshed once after every record has been processed, and the grid is
            ' redrawn only when cell formats were changed above.
            RefreshTotal(-1)
            If PI_IsTukaChanged = True Then
                spd1.Refresh()
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and the method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' 複写元データからモードに応じて税関連情報を取り込む(税込み編集→税込み訂正/複写追加/他請求を同時処理)
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        ' Tax lines are noted by MEI_SEQ here. The removal loop below looks lines up by that key
        ' rather than by position.
        Dim intRtn As Integer = -255
        Dim typBd As New CLS_D31_Sir.gtypSirBd
        Dim listTaxSeq As New List(Of Integer)
        Dim intIdx As Integer

        Try
            PO_ErrMsg = ""

            '行単位
            For intIdx = 0 To m_SirNew.Bd.Count - 1
                typBd = m_SirNew.Bd(intIdx)

                ' A non-tax line gets its ZEIOFF and ZEI recomputed from KIN using the target's
                ' tax handling and the supplier's tax rounding. It is then added to the per-rate
                ' totals and stored back into the list.
                If typBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    'リストに追加
                    listTaxSeq.Add(typBd.MEI_SEQ)
                Else
                    '再計算
                    AutoCalc_LineZei(typBd.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, typBd.ZEIRIT, typBd.ZEIOFF, typBd.ZEI)
                    AddToTotalByZeirit(typBd.DENKU_CD, typBd.KAZEI_CD, typBd.KAZEI_RM, typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI)
                End If

                '取得した情報を転記
                m_SirNew.Bd(intIdx) = typBd
            Next

            'リストに該当する行が存在したとき・・・現在は該当行が存在するなら全てTrue
            If listTaxSeq.Count > 0 Then
                '行コピーにより退避した明細データを現在の仕入伝票データから削除
                For intIdx = 0 To listTaxSeq.Count - 1

                    ' For each saved MEI_SEQ the list is searched from the end. The first match is
                    ' moved into m_TaxLineOldData and then removed, and Exit For stops the search,
                    ' so each saved entry removes at most one line even if MEI_SEQ values repeat.
                    For intT_idx As Integer = m_SirNew.Bd.Count - 1 To 0 Step -1
                        Dim typT_BdList As New CLS_D31_Sir.gtypSirBd
                        typT_BdList = m_SirNew.Bd(intT_idx)

                        '現在の仕入明細の中から連番一致するものを調べる
                        If typT_BdList.MEI_SEQ = listTaxSeq(intIdx) Then
                            '退避
                            m_TaxLineOldData.Add(typT_BdList)
                            'm_TaxLineOldDataにBD情報を入れた後なので問題なし
                            m_SirNew.Bd.RemoveAt(intT_idx)
                            Exit For

                        End If
                    Next

                Next

            End If


            ' The slip-level tax is recalculated here only when the target tax handling is DenUti.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                CalcDenpyoZei(False)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 得意先処理区分・税処理区分の変更時に関連項目を更新する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>他請求モードでは更新しずらい項目、他請求では更新しない項目</remarks>
    Private Function ReplaceHdFields_ForSirskChanging(ByRef PO_ErrMsg As String) As Integer
        ' Header fields are overwritten from m_Sirsk one after another, so a failure partway
        ' leaves the earlier fields already changed.
        Dim intRtn As Integer = -255
        Dim strSimeYmd As String = ""

        Try
            '仕入先コード
            With m_SirNew
                .SIRSK_CD = m_Sirsk.CD.Trim
                .SIRSK_NM1 = m_Sirsk.NM1.Trim
                .SIRSK_NM2 = m_Sirsk.NM2.Trim
                .SIRSK_RM = m_Sirsk.RM.Trim
                .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL
                .CNTER_Sir = m_Sirsk.CNTER

                ' SIME_YMD changes only when the closing-date calculation returns 0; otherwise the
                ' slip keeps its previous closing date.
                If FK01_CalcSimeYmd(.DEN_YMD, m_Sirsk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, strSimeYmd) _
                                = 0 Then
                    .SIME_YMD = strSimeYmd
                End If

                ' The person in charge comes either from the logged-in user or from the supplier's
                ' EIG_TNT_CD, depending on FK01.gunyINP_TAN_KBN.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    'm_Sirsk.EIG_TNT_CD(仕入先管理から)
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If
                ' If the staff lookup fails the method returns -255, and this path writes no
                ' message into PO_ErrMsg itself.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then Exit Try
                ' The department and business-unit fields all come from the staff record found for
                ' TAN_CD.
                m_Tanto = FK02.gusrFK02_Tanto
                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM
                .GOTANTOU = m_Sirsk.GOTANTOU.Trim

                .TIKU_CD = Trim(m_Sirsk.TIKU_CD)
                .TIKU_NM = Trim(m_Sirsk.TIKU_NM)

                ' The slip currency follows the supplier, which is what makes a later
                ' currency-change price reload on the grid relevant.
                .TUKA_CD = m_Sirsk.TUKA_CD

                ' Memo, file path and project are emptied rather than carried over.
                .MEMO = ""
                .FILE_PATH = ""
                .PROJ_CD = ""

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 現金訂正または前全訂正のとき伝区コードを置き換える
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer

        ' Each line's DENKU_CD is rewritten according to m_Target.GENKAKE_FL, and the code's name
        ' and price-update flag are then refreshed to match.
        Dim intRtn As Integer = -255
        Dim typBd As New CLS_D31_Sir.gtypSirBd
        Dim intIdx As Integer
        Dim blnUpdTran As Boolean
        Dim intDenIdx As Integer

        Try
            For intIdx = 0 To m_SirNew.Bd.Count - 1

                typBd = m_SirNew.Bd(intIdx)
                blnUpdTran = False

                ' Codes come in groups of three that share a last digit. Within a group Cash
                ' selects the 12x code, Mae the 13x code and any other value the 11x code; e.g.
                ' "131" with Cash becomes "121".
                Select Case typBd.DENKU_CD
                    Case "110", "120", "130"
                        'ユーザー任意伝区
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                typBd.DENKU_CD = "120"
                            Case FKDef.genmGenKakeFl.Mae
                                typBd.DENKU_CD = "130"
                            Case Else
                                typBd.DENKU_CD = "110"
                        End Select
                    Case "111", "121", "131"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                typBd.DENKU_CD = "121"
                            Case FKDef.genmGenKakeFl.Mae
                                typBd.DENKU_CD = "131"
                            Case Else
                                typBd.DENKU_CD = "111"
                        End Select
                    Case "112", "122", "132"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                typBd.DENKU_CD = "122"
                            Case FKDef.genmGenKakeFl.Mae
                                typBd.DENKU_CD = "132"
                            Case Else
                                typBd.DENKU_CD = "112"
                        End Select
                    Case "113", "123", "133"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                typBd.DENKU_CD = "123"
                            Case FKDef.genmGenKakeFl.Mae
                                typBd.DENKU_CD = "133"
                            Case Else
                                typBd.DENKU_CD = "113"
                        End Select
                    ' These codes keep their value, but blnUpdTran stays False, so their name and
                    ' flag are still reloaded from the master below.
                    Case "114", "190", "191"
                        'UPD_TRANの例外・返品は伝区を置き換えない

                    Case "965", "975", "985"
                        ''値引
                        '純仕入で作った値引（発注訂正）や他から返品費用で作られた値引（発注訂正）
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                typBd.DENKU_CD = "975"
                            Case FKDef.genmGenKakeFl.Mae
                                typBd.DENKU_CD = "985"
                            Case Else
                                typBd.DENKU_CD = "965"
                        End Select

                        blnUpdTran = True

                    ' Any other code stops the whole pass. Lines before it have already been
                    ' rewritten in m_SirNew.Bd, and the method returns -255.
                    Case Else
                        'ユーザ任意伝区（登録時にチェック済み）と仮伝区（ありえないので例外処理）
                        PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                    & "複写元の伝票の明細に予期しない伝区「" & typBd.DENKU_CD & "」が設定されています。"
                        Exit Try
                End Select

                If blnUpdTran = False Then
                    '伝区マスタ再取得
                    intDenIdx = FK07_GetDenkuIdx(m_DenkuSir, typBd.DENKU_CD)
                    ' A code missing from m_DenkuSir also stops the pass with -255.
                    If intDenIdx = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                    & "伝区マスタに伝区コード＝" & typBd.DENKU_CD & "のレコードがありません。"
                        Exit Try
                    End If
                    typBd.DENKU_RM = m_DenkuSir(intDenIdx).DENKU_RM
                    typBd.TANKA_UPD_FL = m_DenkuSir(intDenIdx).TANKA_UPD_FL
                Else
                    '伝票マスタの摘要と行値引更新区分をクリア
                    typBd.DENKU_RM = ""
                    typBd.TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi
                End If

                '取得した情報を転記
                m_SirNew.Bd(intIdx) = typBd

            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 後付訂正時に新しい税区分と行金額・その他の仕入計を再計算する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReCalcKinFields_ForTaxProcFlChanging(ByRef PO_ErrMsg As String) As Integer

        ' Unlike the two copy methods, tax lines are noted by index here and removed without being
        ' saved to m_TaxLineOldData. The slip-level tax is then always recalculated after the
        ' loop, whatever the tax handling.
        Dim intRtn As Integer = -255
        Dim typBd As New CLS_D31_Sir.gtypSirBd
        Dim listTaxSeq As New List(Of Integer)
        Dim intIdx As Integer
        Dim decZeiOff As Decimal
        Dim decZei As Decimal

        Try
            PO_ErrMsg = ""

            '行単位
            For intIdx = 0 To m_SirNew.Bd.Count - 1
                typBd = m_SirNew.Bd(intIdx)

                If typBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    '税行なら退避
                    listTaxSeq.Add(intIdx)
                Else

                    '税区分の置き換え
                    If m_SirOld.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi _
                        AndAlso m_SirNew.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                        AndAlso typBd.KAZEI_CD = "Q9" Then
                        'Q9で入力した伝票の後税化伝票の税区分への変更の為のもの
                        typBd.KAZEI_CD = typBd.Hin_KAZEI_SIRCD
                    End If
                    If m_SirOld.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                        AndAlso m_SirNew.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                        '後付＝Ｎ変更
                        typBd.KAZEI_CD = "Q9"
                    End If

                    ' The category name is read from m_KazeiSir, and the rate is looked up for the
                    ' tax reference date m_KjnDate.TaxKjnYmd.
                    typBd.KAZEI_RM = m_KazeiSir(FK07_GetKazeiIdx(m_KazeiSir, typBd.KAZEI_CD)).KAZEI_RM
                    typBd.ZEIRIT = FK14_GetZeirit(m_KazeiAll, typBd.KAZEI_CD, m_KjnDate.TaxKjnYmd)


                    ' When the handling moves away from DenUti, the unit price has its tax
                    ' stripped: TANKA is treated as tax-inclusive and replaced by its ex-tax part.
                    ' When it moves to DenUti, the reverse is done and TANKA becomes ex-tax plus
                    ' tax.
                    If g_CopySetting.Old_TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti _
                       AndAlso m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                        '外税→後付（内税はそのまま）
                        COM07_CalcZeiOff(typBd.TANKA, typBd.ZEIRIT, Com07.Com07_Zeikbn.Uti, m_Sirsk.TAX_HSU_FL, decZeiOff, decZei)

                        '税込み単価であることに注意
                        typBd.TANKA = decZeiOff
                    ElseIf g_CopySetting.Old_TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti _
                       AndAlso m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then

                        '内税→後付（外税はそのまま）
                        COM07_CalcZeiOff(typBd.TANKA, typBd.ZEIRIT, Com07.Com07_Zeikbn.Soto, m_Sirsk.TAX_HSU_FL, decZeiOff, decZei)

                        '税込み単価であることに注意
                        typBd.TANKA = decZeiOff + decZei
                    End If

                    '行金額を再計算
                    If typBd.G_TANKA_FL = "K" Then
                        '個建単価
                        typBd.KIN = COM07_RoundDecimal(typBd.JUR * typBd.TANKA, 0, m_Sirsk.KNG_HSU_FL, True)
                    Else
                        '枚数建単価
                        typBd.KIN = COM07_RoundDecimal(typBd.SUR * typBd.TANKA, 0, m_Sirsk.KNG_HSU_FL, True)
                    End If
                    '再計算
                    AutoCalc_LineZei(typBd.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, typBd.ZEIRIT, typBd.ZEIOFF, typBd.ZEI)
                    '請求書発行時にaddToTotalする計算に用いるため
                    typBd.IKKATUZEI = 0

                    ' Each recalculated line is added into the per-rate totals.
                    AddToTotalByZeirit(typBd.DENKU_CD, typBd.KAZEI_CD, typBd.KAZEI_RM, typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI)

                    ' The allocation unit price is ZEIOFF divided by SUR for "P" and by JUR
                    ' otherwise, rounded to gKetaTANKA_SYOSU_DISP places; e.g. ZEIOFF 3000 over
                    ' SUR 4 gives 750. A zero quantity yields 0 instead of a division.
                    If typBd.G_TANKA_FL = "P" Then
                        If typBd.SUR <> 0 Then
                            typBd.HAIFU_TANKA = COM07_RoundDecimal(typBd.ZEIOFF / typBd.SUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                        Else
                            typBd.HAIFU_TANKA = 0
                        End If
                    Else
                        If typBd.JUR <> 0 Then
                            typBd.JUR_HAIFU_TANKA = COM07_RoundDecimal(typBd.ZEIOFF / typBd.JUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                        Else
                            typBd.JUR_HAIFU_TANKA = 0
                        End If
                    End If

                End If
                ' Tax lines are stored back unchanged before their later removal.
                m_SirNew.Bd(intIdx) = typBd
            Next
            'リストに該当する行が存在したとき・・・現在は該当行が無いなら一つも入ってない
            If listTaxSeq.Count > 0 Then
                '現在の仕入伝票明細データを後ろから繰って消去していく
                For intIdx = listTaxSeq.Count - 1 To 0 Step -1
                    'index()を逆算で取得して一つづつ除去
                    m_SirNew.Bd.RemoveAt(listTaxSeq(intIdx))
                Next
            End If

            'これなしだとDBに反映されない
            CalcDenpyoZei(False)

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 複写追加時複写元データから税関連情報を取込み行はクリアする。
    ''' </summary>
    ''' <param name="PO_ExistTaxLine"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>※引数ありVarの変数を戻り値代りに用いる</remarks>
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' PO_ExistTaxLine reports to the caller whether any tax line was found and removed.
        Dim intRtn As Integer = -255
        Dim typBd As New CLS_D31_Sir.gtypSirBd
        Dim listTaxIdx As New List(Of Integer)
        Dim intIdx As Integer

        Try
            PO_ExistTaxLine = False
            PO_ErrMsg = ""

            '行単位
            For intIdx = 0 To m_SirNew.Bd.Count - 1
                typBd = m_SirNew.Bd(intIdx)

                ' The index is recorded instead of MEI_SEQ, so the removal below needs no search.
                If typBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    'リストに追加
                    listTaxIdx.Add(intIdx)
                Else
                    '再計算
                    AutoCalc_LineZei(typBd.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, typBd.ZEIRIT, typBd.ZEIOFF, typBd.ZEI)
                    AddToTotalByZeirit(typBd.DENKU_CD, typBd.KAZEI_CD, typBd.KAZEI_RM, typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI)
                    ' Same allocation rule as in the tax-handling recalculation: divide by SUR for
                    ' "P", otherwise by JUR, and use 0 when the quantity is 0.
                    If typBd.G_TANKA_FL = "P" Then
                        If typBd.SUR <> 0 Then
                            typBd.HAIFU_TANKA = COM07_RoundDecimal(typBd.ZEIOFF / typBd.SUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                        Else
                            typBd.HAIFU_TANKA = 0
                        End If
                    Else
                        If typBd.JUR <> 0 Then
                            typBd.JUR_HAIFU_TANKA = COM07_RoundDecimal(typBd.ZEIOFF / typBd.JUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                        Else
                            typBd.JUR_HAIFU_TANKA = 0
                        End If
                    End If
                End If

                m_SirNew.Bd(intIdx) = typBd
            Next

            'リストに該当する行が存在したとき・・・
            If listTaxIdx.Count > 0 Then
                'True
                PO_ExistTaxLine = True

                '行コピーにより仕入伝票行を消去しなおかつ行データは使用しないのでm_TaxLineOldDataに移し替える
                For intIdx = listTaxIdx.Count - 1 To 0 Step -1
                    Dim typTaxBd As New CLS_D31_Sir.gtypSirBd
                    'listに格納されている値は(全部見ているのだから)最終行を手頭にすべてのindex値であり
                    '後から属する行から取っていけば最終行以前までの全ての行が消去に含まれる。
                    'つまり入っている値を逆算で取り出せば良い
                    typTaxBd = m_SirNew.Bd(listTaxIdx(intIdx))
                    m_TaxLineOldData.Add(typTaxBd)
                    m_SirNew.Bd.RemoveAt(listTaxIdx(intIdx))
                Next

            End If


            ' As in the edit path, the slip-level tax is recalculated only for DenUti.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                CalcDenpyoZei(False)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 複写追加時は、再利用できない伝票番号等を初期化する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        ' Quantities, prices, amounts and tax fields are left as copied. Only the keys, links to
        ' other slips, lot data, audit dates and arrival results are reset.
        Dim intRtn As Integer = -255
        Dim typBd As New CLS_D31_Sir.gtypSirBd
        Dim intIdx As Integer

        Try
            PO_ErrMsg = ""

            For intIdx = 0 To m_SirNew.Bd.Count - 1
                typBd = m_SirNew.Bd(intIdx)

                With typBd
                    ' The line's own sequence and the order, receipt, sales and billing link
                    ' numbers are zeroed so the copy is not tied to the source slip's records.
                    .MEI_SEQ = 0
                    .HDATA_NO = 0
                    .HTU_NO = ""
                    ' The counters are set to -1 rather than 0, unlike the other numeric keys.
                    .CNTER_Htu = -1
                    .HMEI_SEQ = 0
                    .HLINE_NO = 0
                    .JDATA_NO = 0
                    .JYU_NO = ""
                    .JMEI_SEQ = 0
                    .JLINE_NO = 0
                    .UDATA_NO = 0
                    .UMEI_SEQ = 0
                    .SEI_DATA_NO = 0
                    .LOT_RENBAN = 0
                    .LOT_NO = ""
                    .SELL_BY_YMD = ""
                    ' Allocation amounts are zeroed; for non-tax lines the copy-add tax method
                    ' computes HAIFU_TANKA and JUR_HAIFU_TANKA from ZEIOFF again.
                    .HAIFU_KIN = 0
                    .HAIFU_TANKA = 0
                    .JUR_HAIFU_TANKA = 0
                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = ""
                    .CNTER = -1
                    .HMeiNoukiYmd = ""
                    .HtuSur = 0
                    .HtuJur = 0
                    .HtuKin = 0
                    ' Arrival status goes back to Mi, and counts of arrivals recorded elsewhere
                    ' are zeroed.
                    .NYUUKA_FL = FKDef.genmNyuukaFl.Mi
                    .NyuukaCnt_Other = 0
                    .NyuukaSur_Other = 0
                    .NyuukaJur_Other = 0
                    .NyuukaKin_Other = 0
                    ' Lot usage counts and the lot entry date are reset along with LOT_NO and
                    ' LOT_RENBAN above.
                    .LotUriCnt = 0
                    .LotNskCnt = 0
                    .LotPrdCnt = 0
                    .LOT_IN_YMD = ""
                End With

                m_SirNew.Bd(intIdx) = typBd
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn
    End Function

#End Region

#End Region

End Class
