' Applies a newly chosen denku code to one multi-row record of the spread spd1_Main, whose first
' sheet row is PI_FirstRow and whose fields sit at the row offset Dan and column Retu given by
' m_SpdInfo.Fld. The record's quantity and price cells are read, re-signed by the SUR_FUGO and
' TANKA_FUGO factors of the matching m_Denku entry, and written back. A Select Case on the code
' then clears dependent cells: lot, warehouse and date cells in varying measure for the 51x–53x
' codes, and almost the whole record for any other code. The adjusted values feed AutoCalc_Genka
' and then AutoCalc_Kin or AutoCalc_GaiKin, chosen by m_Target.TUKA_CD, and each call is followed
' by its own SpdInput_On_ handler. Last, the record is colored, its cell states are refreshed, a
' blank record may be appended after the last one for codes 590 and 591, and totals are refreshed
' unless the caller passes False; errors end in a message box instead of propagating.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports LornefenFkF


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region " 電区有次行表示"

    '-----------------------------------------------------------------------------------------------
    '生産情報入力　電区一覧表（有次行）表示
    '-----------------------------------------------------------------------------------------------
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' strErrMsg doubles as the error flag: it stays empty unless the Catch block fills it, and
        ' the Finally block shows a message box only when it is non-empty.
        Dim strErrMsg As String = ""
        Dim idx As Integer
        Dim strDENKU_CD As String
        Dim strNAFUDA_CD As String
        ' decIRISU starts at 0 and is read from CASE_SUR only when gunyUSE_IRISU_CASE is Ari, so
        ' with that option off all three AutoCalc calls below receive an IRISU of 0.
        Dim decIRISU As Decimal = 0

        Dim strKNR_CD_MOTO As String = "P"   '初期設定
        Dim strZAI_CD_MOTO As String = "P"   '初期設定

        Dim decSUR As Decimal
        Dim decTANKA As Decimal
        Dim decKIN As Decimal
        Dim intLOT_FL As genmLotFl
        Dim decLOT_SUR As Decimal
        Dim intZAI_YOHI As genmZaikoYouhi
        Dim intGENKA_HOU As genmGenkaHou = genmGenkaHou.Lot

        Dim decCOMMIS_TNK As Decimal
        Dim decGAI_TANKA As Decimal = 0


        ' Filled by the AutoCalc_ calls below and written straight into GEN_ZEIOFF_MOTO, KIN and
        ' GAI_KIN respectively.
        Dim decGENKA_CALC As Decimal
        Dim decKIN_CALC As Decimal
        Dim decGAI_KIN_CALC As Decimal

        Try
            ' Every cell address in this method is PI_FirstRow plus the field's Dan, with the
            ' field's Retu as column, so PI_FirstRow must be the first sheet row of a record, not
            ' any row inside it.
            strDENKU_CD = CType(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu), String)
            ' idx picks the m_Denku entry whose SUR_FUGO and TANKA_FUGO set the signs below; an
            ' exception from this lookup or from indexing m_Denku(idx) reaches the Catch block
            ' before anything has been written to the sheet.
            idx = FK07_GetDenkuIdx(m_Denku, strDENKU_CD)
            ' Whether this JYU_NO value is empty decides which clearing branch the 510–533 codes
            ' take further down.
            strNAFUDA_CD = CType(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JYU_NO).Dan, m_SpdInfo.Fld(fldId.JYU_NO).Retu), String)

            If FK01.gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then

                ' Read only under the option, so the CASE_SUR cell is never touched when
                ' gunyUSE_IRISU_CASE is not Ari.
                decIRISU = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, m_SpdInfo.Fld(fldId.CASE_SUR).Retu), Decimal)
            End If

            ' G_TANKA_FL feeds AutoCalc_Genka as strZAI_CD_MOTO and TANKA_FL feeds the amount
            ' calculation as strKNR_CD_MOTO; both replace the "P" defaults set above.
            strZAI_CD_MOTO = CType(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu), String)
            strKNR_CD_MOTO = CType(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA_FL).Dan, m_SpdInfo.Fld(fldId.TANKA_FL).Retu), String)
            ' JUR becomes the quantity decSUR and SUR becomes decCOMMIS_TNK; the field and
            ' variable names differ, so keep these pairings when editing the write-backs below.
            decSUR = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu), Decimal)
            decCOMMIS_TNK = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu), Decimal)
            ' GENTANKA feeds AutoCalc_Genka, TANKA feeds AutoCalc_Kin and GAI_TANKA feeds
            ' AutoCalc_GaiKin, each through the local read here.
            decTANKA = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu), Decimal)
            decKIN = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu), Decimal)
            decGAI_TANKA = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu), Decimal)

            ' The integer cell values are cast straight to their enums; intLOT_FL and intGENKA_HOU
            ' are the ones passed on to AutoCalc_Genka.
            intLOT_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu), genmLotFl)
            decLOT_SUR = CType(SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan, m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu), Decimal)
            intZAI_YOHI = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Dan, m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Retu), genmZaikoYouhi)
            intGENKA_HOU = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan, m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu), genmGenkaHou)


            ' Checked again because decIRISU came from the sheet only under the same condition;
            ' with the option off CASE_SUR is neither read nor written.
            If FK01.gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then

                ' The magnitude is kept and the sign comes from the denku entry: a CASE_SUR of 3
                ' or -3 becomes -3 when SUR_FUGO is -1 and 3 when it is 1, so switching codes back
                ' and forth never compounds signs.
                decIRISU = System.Math.Abs(decIRISU) * CType(m_Denku(idx).SUR_FUGO, Decimal)

                ' Each re-signed value is written back at once, so the sheet already shows it even
                ' if a later step fails.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, m_SpdInfo.Fld(fldId.CASE_SUR).Retu, decIRISU)

            End If

            ' JUR, SUR and CASE_SUR follow SUR_FUGO, while the three price cells below follow
            ' TANKA_FUGO, so a denku can negate quantities and prices independently.
            decSUR = System.Math.Abs(decSUR) * CType(m_Denku(idx).SUR_FUGO, Decimal)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu, decSUR)

            decCOMMIS_TNK = System.Math.Abs(decCOMMIS_TNK) * CType(m_Denku(idx).SUR_FUGO, Decimal)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, decCOMMIS_TNK)

            ' For example, a GENTANKA of 150 or -150 is stored as -150 when TANKA_FUGO is -1.
            decTANKA = System.Math.Abs(decTANKA) * CType(m_Denku(idx).TANKA_FUGO, Decimal)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, decTANKA)

            decKIN = System.Math.Abs(decKIN) * CType(m_Denku(idx).TANKA_FUGO, Decimal)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, decKIN)

            ' GAI_TANKA is re-signed whatever m_Target.TUKA_CD is, although it only enters a
            ' calculation below when the currency is not "JPY".
            decGAI_TANKA = System.Math.Abs(decGAI_TANKA) * CType(m_Denku(idx).TANKA_FUGO, Decimal)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, decGAI_TANKA)

            '電区別処理
            Select Case strDENKU_CD
                '単価先単位（製品）
                Case "510", "520", "530", "511", "521", "531"

                    '表示行をクリア
                    If strNAFUDA_CD = "" Then
                        '有次行表示用
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        ' For these six codes LOT_IN_YMD is the only cell cleared, and only when
                        ' JYU_NO is empty; with a JYU_NO the record keeps all its values.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    End If

                ' With an empty JYU_NO only LOT_IN_YMD is cleared; with a JYU_NO the warehouse,
                ' lot and SELL_BY_YMD cells and the cost price cells GENTANKA and GEN_ZEIOFF_MOTO
                ' are reset and DelChk is unticked.
                Case "512", "522", "532"

                    '表示行をクリア
                    If strNAFUDA_CD = "" Then
                        '有次行表示用
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    Else
                        ' Warehouse cells are cleared only when gunyUSE_SOUKO is Ari; otherwise
                        ' they keep their values.
                        If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            '倉庫
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan _
                                                                        , m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan _
                                                                        , m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Dan _
                                                                        , m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Retu, "")
                        End If

                        '工程CD
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        '工程連番
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)

                        '日付
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SELL_BY_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.SELL_BY_YMD).Retu, "")

                        '委託倉庫(有次行)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)

                        ' The local is zeroed together with the cell because AutoCalc_Genka reads
                        ' decTANKA, not the sheet, so GEN_ZEIOFF_MOTO is later computed from a
                        ' unit price of 0.
                        decTANKA = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan _
                                                                    , m_SpdInfo.Fld(fldId.GENTANKA).Retu, decTANKA)
                        ' This zero is replaced by the AutoCalc_Genka result after the Select Case
                        ' unless an exception comes first.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO).Dan _
                                                                    , m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO).Retu, Decimal.Zero)

                        '生地リール専用
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan _
                                                    , m_SpdInfo.Fld(fldId.DelChk).Retu, False)
                    End If

                ' Identical to the 512/522/532 branch, so the two must be changed together to keep
                ' these codes behaving alike.
                Case "513", "523", "533"

                    '表示行をクリア
                    If strNAFUDA_CD = "" Then
                        '有次行表示用
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    Else
                        If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            '倉庫
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan _
                                                                        , m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan _
                                                                        , m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Dan _
                                                                        , m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Retu, "")
                        End If

                        '工程情報入力
                        '工程CD
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        '工程連番
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)

                        '日付
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SELL_BY_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.SELL_BY_YMD).Retu, "")

                        '委託倉庫(有次行)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                                    , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)

                        decTANKA = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan _
                                                                    , m_SpdInfo.Fld(fldId.GENTANKA).Retu, decTANKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO).Dan _
                                                                    , m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO).Retu, Decimal.Zero)

                        '生地リール専用
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan _
                                                    , m_SpdInfo.Fld(fldId.DelChk).Retu, False)
                    End If

                ' Any code not listed above, including 590 and 591 which get extra handling
                ' further down, empties the record: JYU_NO, warehouse, lot, date, quantity, unit,
                ' price, amount, remark and item flag cells are cleared or zeroed.
                Case Else
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JYU_NO).Dan _
                                                            , m_SpdInfo.Fld(fldId.JYU_NO).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")

                    ' Same rule as in the branches above: warehouse cells exist in this reset only
                    ' when gunyUSE_SOUKO is Ari.
                    If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        '倉庫
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan _
                                                                    , m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Dan _
                                                                    , m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Retu, "")
                    End If

                    '工程CD
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    '工程連番
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                                , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)


                    '日付
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SELL_BY_YMD).Dan _
                                                                , m_SpdInfo.Fld(fldId.SELL_BY_YMD).Retu, "")

                    '委託倉庫(有次行)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                                , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")

                    ' IRI_SUR and CASE_SUR are reset only under the IRISU option, and decIRISU is
                    ' zeroed with CASE_SUR so the calculations below see 0.
                    If FK01.gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IRI_SUR).Dan _
                                                                , m_SpdInfo.Fld(fldId.IRI_SUR).Retu, Decimal.Zero)

                        decIRISU = 0

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan _
                                                    , m_SpdInfo.Fld(fldId.CASE_SUR).Retu, decIRISU)
                    End If

                    ' Both flag locals go back to "P", the value they start with, and that is what
                    ' AutoCalc_Genka and the amount calculation receive for this record.
                    strZAI_CD_MOTO = "P"
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA_FL).Dan _
                                            , m_SpdInfo.Fld(fldId.TANKA_FL).Retu, strZAI_CD_MOTO)
                    strKNR_CD_MOTO = "P"
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA_FL).Dan _
                                            , m_SpdInfo.Fld(fldId.TANKA_FL).Retu, strKNR_CD_MOTO)

                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)

                    ' decSUR, decCOMMIS_TNK, decTANKA, decKIN and decGAI_TANKA are zeroed along
                    ' with their cells because the AutoCalc calls read these locals; missing one
                    ' would carry the old re-signed value into the new amounts.
                    decSUR = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan _
                                                            , m_SpdInfo.Fld(fldId.JUR).Retu, decSUR)
                    '単位
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANI_NM).Dan _
                                                            , m_SpdInfo.Fld(fldId.TANI_NM).Retu, "")
                    '##202509手数料修正2次
                    decCOMMIS_TNK = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan _
                                                            , m_SpdInfo.Fld(fldId.SUR).Retu, decCOMMIS_TNK)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")

                    decTANKA = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan _
                                                            , m_SpdInfo.Fld(fldId.GENTANKA).Retu, decTANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO).Dan _
                                                            , m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO).Retu, Decimal.Zero)

                    decKIN = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan _
                                                            , m_SpdInfo.Fld(fldId.TANKA).Retu, decKIN)
                    ' KIN and GAI_KIN are both zeroed here, and only the one matching the currency
                    ' is recomputed below, so the other stays 0.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan _
                                                            , m_SpdInfo.Fld(fldId.KIN).Retu, Decimal.Zero)

                    decGAI_TANKA = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan _
                                                            , m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, decGAI_TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_KIN).Dan _
                                                            , m_SpdInfo.Fld(fldId.GAI_KIN).Retu, Decimal.Zero)

                    '生地リール専用
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    ' DelChk is unticked so an emptied record does not stay marked.
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan _
                                                , m_SpdInfo.Fld(fldId.DelChk).Retu, False)

                    '発注行連番
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    ' BIKOU is cleared only in this branch; the 51x–53x codes never touch it.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.BIKOU).Dan _
                                                            , m_SpdInfo.Fld(fldId.BIKOU).Retu, "")
                    '委託単価連番
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                                            , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan _
                                            , m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, Decimal.Zero)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan _
                                            , m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, Decimal.Zero)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan _
                                            , m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                            , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, 0)

                    'LOT管理
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_NO).Dan _
                                            , m_SpdInfo.Fld(fldId.LOT_NO).Retu, "")
                    ' Item flags return to neutral values: Hin_LOT_FL to Normal, which also
                    ' reaches AutoCalc_Genka through intLOT_FL, Hin_ZAIKO_YOUHI to NotNeed and
                    ' Hin_GENKA_HOU to 0.
                    intLOT_FL = genmLotFl.Normal
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan _
                                            , m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu, intLOT_FL)
                    decLOT_SUR = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan _
                                            , m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, decLOT_SUR)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan _
                                            , m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, Decimal.Zero)
                    intZAI_YOHI = genmZaikoYouhi.NotNeed
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Dan _
                                            , m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Retu, intZAI_YOHI)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan _
                                            , m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu, 0)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan _
                                            , m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, Decimal.Zero)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan _
                                            , m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, Decimal.Zero)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan _
                                            , m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, Decimal.Zero)

            End Select

            '金額計算
            With m_SpdInfo
                '原価計算   ##202508手数料対応
                AutoCalc_Genka(decSUR, strZAI_CD_MOTO, decIRISU, intLOT_FL, decCOMMIS_TNK, decTANKA, intGENKA_HOU, m_Toksk.KNG_HSU_FL, decGENKA_CALC)
                ' decGENKA_CALC replaces whatever GEN_ZEIOFF_MOTO held, including zeros written
                ' above; SpdInput_On_Genka then runs with False as its second argument, and totals
                ' are refreshed only at the end of this method.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GEN_ZEIOFF_MOTO).Dan _
                                                          , .Fld(fldId.GEN_ZEIOFF_MOTO).Retu, decGENKA_CALC)
                ' 原価計算後
                SpdInput_On_Genka(PI_FirstRow, False)


                '外貨ならない
                If m_Target.TUKA_CD = "JPY" Then
                    '金額計算
                    AutoCalc_Kin(decSUR, strKNR_CD_MOTO, decIRISU, decCOMMIS_TNK, decKIN, m_Toksk.KNG_HSU_FL, decKIN_CALC)

                    ' For "JPY" the amount comes from decKIN, the re-signed TANKA, and goes to
                    ' KIN; GAI_KIN is not recomputed on this path and keeps its earlier value
                    ' unless the Case Else branch zeroed it.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan _
                                                            , .Fld(fldId.KIN).Retu, decKIN_CALC)
                    '金額計算後
                    SpdInput_On_Kin(PI_FirstRow, False)
                Else

                    '外貨金額計算
                    AutoCalc_GaiKin(decSUR, strKNR_CD_MOTO, decIRISU, decCOMMIS_TNK, decGAI_TANKA, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, decGAI_KIN_CALC)

                    ' For any other currency the amount comes from decGAI_TANKA and
                    ' m_Target.GAI_KIN_KETA and goes to GAI_KIN; this method writes KIN on this
                    ' path only through the Case Else zero.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan _
                                          , .Fld(fldId.GAI_KIN).Retu, decGAI_KIN_CALC)

                    '外貨金額計算後
                    SpdInput_On_GaiKin(PI_FirstRow, False)

                End If
            End With

            '品名色 ##202502金額電区
            If strDENKU_CD = "591" Then

                ' Code 591 colors every sheet row of the record across the displayed columns blue,
                ' e.g. with DanSuu 3 and PI_FirstRow 9 rows 9 to 11 change.
                spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Blue
            Else
                ' Every other code sets the same range back to black, so changing away from 591
                ' needs no separate color reset.
                spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Black
            End If

            ' Called only after all values and the color for the record are written.
            SpdSetCellState_OneLine(PI_FirstRow)




            ' True only for the last record when row adding is allowed: with 20 sheet rows and
            ' DanSuu 2, that record starts at row 18.
            If m_GamenKyoka.RowAdd _
               AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                If strDENKU_CD = "590" _
                OrElse strDENKU_CD = "591" Then
                    ' When row deletion is allowed, DelChk on this record is unlocked and made
                    ' editable before the new record is appended, so it can be marked for
                    ' deletion.
                    If m_GamenKyoka.RowDel Then
                        spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan _
                                                        , m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan _
                                                        , m_SpdInfo.Fld(fldId.DelChk).Retu, True)
                    End If


                    ' Passing the current RowCount appends the new record after the last one;
                    ' SpdReNumber then runs over the enlarged sheet.
                    SpdAddNewRow(spd1_Main.RowCount)
                    SpdReNumber()
                End If
            End If

            ' PI_RefreshTotal defaults to True; passing False leaves the totals untouched by this
            ' call.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception

            '最後に発生したエラーを取得
            Dim objSt As New StackTrace()
            ' A StackTrace built inside the Catch starts at the current method, so frame 0 names
            ' this method and its class, not the method where the exception was thrown.
            Dim objSf As StackFrame = objSt.GetFrame(0)

            ' The message is ex.Message, a blank line, the class and the method name; the
            ' exception is not rethrown, so the caller carries on and cells written before the
            ' failure keep their new values.
            strErrMsg = ex.Message & vbCrLf _
                        & vbCrLf _
                        & objSf.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & objSf.GetMethod().Name

        Finally

            If strErrMsg <> "" Then
                ' Shown from Finally with C_GAMEN_NAME as caption and an exclamation icon; on
                ' success strErrMsg is still empty and nothing appears.
                MessageBox.Show(strErrMsg, C_GAMEN_NAME _
                          , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

End Class
