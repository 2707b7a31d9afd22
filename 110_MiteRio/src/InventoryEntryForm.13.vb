' Opens the form's two lookup dialogs and reports the outcome as an integer code plus a ByRef
' result. ShowLotZaikoBox reads the item from a grid record and the warehouse from the header or
' the record. It calculates lot stock, drops lots with no stock, sums the totals and shows the lot
' dialog. ShowSansyoForDenNo turns slip headers into rows for a generic search dialog and returns
' the chosen index. Both catch exceptions, build a message with the type and method name, and show
' any message as a warning in Finally.
Option Explicit On

Imports LornefenSpdCls.SpdComm2
Imports System.Diagnostics
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FKCOM.FK05
Imports FKCOM.FK08
Imports FKCOM.FK10
Imports FKCOM.FK13


Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 when a lot is chosen, 100 when the dialog returns 100, and -255 otherwise,
    ''' including a CalcAllLotZaiko failure or an exception. PI_FirstRow is the record's first sheet
    ''' row; each field's row is that plus its Dan, and its column is Retu.
    ''' </summary>
    Private Function ShowLotZaikoBox(ByVal PI_FirstRow As Integer, ByVal PI_CanSelect As Boolean, ByRef PO_SelLot As FK13Lot.gtypFK13SelLot, ByVal PI_KeyDownF3 As Boolean) As Integer

        ShowLotZaikoBox = -255
        Dim RtnCode As Integer
        Dim Msg As String = ""
        Dim WRK_LOT_RENBAN As String
        Dim TmpArg As New FK13Lot.gtypFK13LotZaikoArg
        Dim Idx As Integer
        Dim FirstDate As Date
        Dim WRK_LOT_IN_YMD As String
        Dim frm As Form

        Try
            ' Cleared before anything can fail, so every early exit leaves the caller an empty
            ' selection.
            PO_SelLot.Initialize()

            TmpArg.Initialize()

            TmpArg.HIN_CD = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu)
            TmpArg.HIN_NM1 = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu)
            TmpArg.HIN_NM2 = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)

            WRK_LOT_RENBAN = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu)

            ' Only index 1 takes the receiving warehouse; every other index falls to the issuing
            ' warehouse.
            If cboSyoriKbn.SelectedIndex = 1 Then '1:入庫
                TmpArg.SOUKO_CD = txtNyuSoukoCd.Text.Trim
                TmpArg.SOUKO_RM = lblNyuSoukoRm.Text
            Else
                TmpArg.SOUKO_CD = txtSyuSoukoCd.Text.Trim
                TmpArg.SOUKO_RM = lblSyuSoukoRm.Text
            End If

            TmpArg.CanSelect = PI_CanSelect

            ' A numeric lot number in the record becomes the dialog's initial selection and is
            ' protected from the filtering below; a non-numeric one leaves the value from
            ' Initialize.
            If IsNumeric(WRK_LOT_RENBAN) Then
                TmpArg.InitSel_LOT_RENBAN = CInt(WRK_LOT_RENBAN)
            End If

            ' For index 4 the record's own warehouse fields 5 and 6 override the header choice
            ' made above.
            If cboSyoriKbn.SelectedIndex = 4 Then '4:倉移動

                TmpArg.SOUKO_CD = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)
                TmpArg.SOUKO_RM = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu)

            End If

            ' A negative code exits with -255; any text placed in Msg is still shown by Finally.
            RtnCode = CalcAllLotZaiko(TmpArg.HIN_CD, TmpArg.SOUKO_CD, TmpArg.LotLst, Msg)
            If RtnCode < 0 Then
                GoTo Exit_Function
            End If

            ' Walks backwards so RemoveAt does not shift entries that have not been visited yet.
            For Idx = TmpArg.LotLst.Count - 1 To 0 Step -1

                ' True when the quantity that counts is zero or less: JituJur when
                ' gunyTANA_SUR_KBN is Jur, otherwise JituSur. Lots with stock are always kept.
                If ((FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur) OrElse (TmpArg.LotLst(Idx).JituSur <= 0)) AndAlso ((FK01.gunyTANA_SUR_KBN <> FKDef.genmTanaSurKbn.Jur) OrElse (TmpArg.LotLst(Idx).JituJur <= 0)) Then

                    ' Lot number 0 and the lot already in the record are never removed.
                    If TmpArg.LotLst(Idx).LOT_RENBAN <> 0 Then

                        If Not IsNumeric(WRK_LOT_RENBAN) OrElse TmpArg.LotLst(Idx).LOT_RENBAN <> CInt(WRK_LOT_RENBAN) Then

                            ' With F3, an empty lot survives only if its in-date falls inside the
                            ' window; without F3, every other empty lot is dropped.
                            If PI_KeyDownF3 Then

                                ' A slip date that Date.Parse cannot read throws and ends in
                                ' Catch.
                                FirstDate = Date.Parse(Com06.Com06_DayFmt(txtDenYmd.Text))
                                WRK_LOT_IN_YMD = ""
                                ' Cutoff is the slip date minus gunyNISSU_LOT_DISP days; with 30
                                ' days, a slip dated the 31st of a month gives the 1st of that
                                ' month.
                                FirstDate = FirstDate.AddDays(FK01.gunyNISSU_LOT_DISP * -1)
                                WRK_LOT_IN_YMD = FirstDate.ToString("yyyyMMdd")

                                ' yyyyMMdd strings sort in date order, so a plain string
                                ' comparison selects lots that came in before the cutoff.
                                If (TmpArg.LotLst(Idx).LOT_IN_YMD < WRK_LOT_IN_YMD) Or _
                                   (((FK01.gunyTANA_SUR_KBN <> FKDef.genmTanaSurKbn.Jur) AndAlso (TmpArg.LotLst(Idx).JituSur > 0)) OrElse _
                                   ((FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur) AndAlso (TmpArg.LotLst(Idx).JituJur > 0))) Then
                                    TmpArg.LotLst.RemoveAt(Idx)
                                End If

                            Else
                                TmpArg.LotLst.RemoveAt(Idx)
                            End If

                        End If

                    End If

                End If

            Next

            ' Totals cover only the lots left after filtering and add onto whatever Initialize
            ' set.
            For Idx = 0 To TmpArg.LotLst.Count - 1

                TmpArg.Total.YukoSur += TmpArg.LotLst(Idx).YukoSur
                TmpArg.Total.YukoJur += TmpArg.LotLst(Idx).YukoJur
                TmpArg.Total.JituSur += TmpArg.LotLst(Idx).JituSur
                TmpArg.Total.JituJur += TmpArg.LotLst(Idx).JituJur


            Next

            ' The same filtered list goes to both calls; F3 only changes the dialog title to Kako.
            If PI_KeyDownF3 Then
                frm = Me
                RtnCode = FK13Lot.ShowSansyo(frm, TmpArg, PO_SelLot, FK13Lot.genmGamenTitle.Kako)
            Else
                frm = Me
                RtnCode = FK13Lot.ShowSansyo(frm, TmpArg, PO_SelLot, FK13Lot.genmGamenTitle.Normal)
            End If

            ' Only 100 is passed through; any other nonzero result keeps -255 and clears the
            ' selection again.
            If RtnCode <> 0 Then
                If RtnCode = 100 Then
                    ShowLotZaikoBox = 100
                End If
                PO_SelLot.Initialize()
                GoTo Exit_Function
            End If

            ShowLotZaikoBox = 0

        Catch ex As Exception

            ' Frame 0 is this method, so the message names this class and function.
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)

            Msg = ex.Message & vbNewLine & vbNewLine _
            & sf.GetMethod.ReflectedType.ToString & vbNewLine _
            & sf.GetMethod.Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

Exit_Function:

    End Function


#Region "伝票 in out 入力"

    ''' <summary>
    ''' Returns 0 only when the dialog returns 0, with PO_SelIdx as set by it. ArgDataLst keeps
    ''' PI_DataLst's order, so the index points into PI_DataLst.
    ''' </summary>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of StockMovementSlips.MovementHeader), ByRef PO_SelIdx As Integer) As Integer

        Dim RtnCode As Integer = -255
        Dim Msg As String = ""
        Dim TmpColStyles As New gtypFK05ColStyles
        Dim ArgDataLst As New List(Of gtypFK05Data)
        Dim TmpData As New gtypFK05Data
        Dim Idx As Integer

        Try

            PO_SelIdx = 0

            TmpColStyles.Initialize()

            With TmpColStyles
                ' The first four columns stay fixed while the rest scroll.
                .FrozenColCnt = 4
                With .Col_0
                    .Title = "データNo"
                    .HAlign = CellHorizontalAlignment.Right
                    ' Width 0 gives the data number no visible space while its value still travels
                    ' with each row.
                    .Width = 0
                    .Visible = True
                End With
                With .Col_1
                    .Title = "伝票No"
                    .HAlign = CellHorizontalAlignment.Right
                    .Width = 75
                    .Visible = True
                End With
                With .Col_2
                    .Title = "入出庫日"
                    .HAlign = CellHorizontalAlignment.Center
                    .Width = 90
                    .Visible = True
                End With
                With .Col_3
                    .Title = "伝区"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 50
                    .Visible = True
                End With
                With .Col_4
                    .Title = "入庫倉庫"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 85
                    .Visible = True
                End With
                With .Col_5
                    .Title = "出庫倉庫"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 85
                    .Visible = True
                End With
                With .Col_6
                    .Title = "担当者略名"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 85
                    .Visible = True
                End With
                With .Col_7
                    .Title = "摘要１"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 150
                    .Visible = True
                End With
            End With

            With ArgDataLst
                .Clear()
                For Idx = 0 To PI_DataLst.Count - 1
                    ' Reset for each slip so no field carries over from the previous row.
                    TmpData.Initialize()

                    TmpData.Fld_0 = CStr(PI_DataLst(Idx).DATA_NO)
                    TmpData.Fld_1 = CStr(PI_DataLst(Idx).DEN_NO)

                    TmpData.Fld_2 = PI_DataLst(Idx).DEN_YMD

                    ' Only 8-character dates get slashes; other lengths are shown as stored.
                    If TmpData.Fld_2.Length = 8 Then
                        TmpData.Fld_2 = Com06.ToYMDFormat(TmpData.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    TmpData.Fld_3 = PI_DataLst(Idx).DENKU_RM
                    TmpData.Fld_4 = PI_DataLst(Idx).NYUSOUKO_RM
                    TmpData.Fld_5 = PI_DataLst(Idx).SYUSOUKO_RM
                    TmpData.Fld_6 = PI_DataLst(Idx).TAN_RM
                    TmpData.Fld_7 = PI_DataLst(Idx).TEKI_NM1

                    .Add(TmpData)
                Next
            End With

            ' Any nonzero dialog result exits with -255 and no message.
            If FK05.ShowSansyo(Me, "伝票No", TmpColStyles, ArgDataLst, PO_SelIdx) <> 0 Then
                GoTo Exit_Function
            End If

            RtnCode = 0

        Catch ex As Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)

            Msg = ex.Message & vbNewLine & vbNewLine _
            & sf.GetMethod.ReflectedType.ToString & vbNewLine _
            & sf.GetMethod.Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

Exit_Function:
        ' Reached both by GoTo and by normal flow, returning whatever RtnCode holds at that point.
        Return RtnCode

    End Function


#End Region

End Class
