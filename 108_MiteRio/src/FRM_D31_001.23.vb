' Computes per-lot stock for one item in one warehouse and runs the pick-list dialogs of this
' form. CalcAllLotZaiko starts from the stored lot balances and subtracts the lines of the slip
' held in m_SirOld. It then adds the lots entered in the spd1_Main grid and takes the quantities
' from FK13Lot.GetAllLotZaiko_JYU off the Yuko figures; which of these steps run depends on
' m_Mode. ShowLotZaikoBox reads one grid record, runs that calculation, filters the result and
' hands it with totals to the FK13Lot dialog. ShowSansyoForDenNo and ShowSansyoForHtuNo turn
' header lists into FK05 list rows and return the chosen index. Each function starts its result at
' -255, sets 0 only at the end of a successful path, and jumps to Exit_Function on failure.
Option Explicit On

Imports System.Math

Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '　定数定義(ブレークポイントコントロール、ヘッダーパネル、フッターパネル)
    '-------------------------------------------------------------------------------

    'SPD情報
    'モード
    '画面許可情報


    '----------------------------------------------------------------------
    '　機能：全ロット残高の計算
    '　引数：PI_HinCd  -  (INP)品目コード
    '       ：PI_SoukoCd  -  (INP)倉庫コード
    '　　　：PO_LotLst - (OUT)ロット一覧
    '　　　：PO_ErrMsg - (OUT)エラーメッセージ
    '　戻値：=0:正常、<0:エラー、>0:警告
    '----------------------------------------------------------------------
    Private Function CalcAllLotZaiko(ByVal PI_HinCd As String _
                                        , ByVal PI_SoukoCd As String _
                                        , ByRef PO_LotLst As List(Of FK13Lot.gtypFK13LotMeisai) _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' The result stays -255 unless every step succeeds, because neither the GoTo jumps nor the
        ' Catch path changes it, so callers test for a negative value.
        CalcAllLotZaiko = -255

        Dim rtn As Integer
        Dim wLot As FK13Lot.gtypFK13LotMeisai = New FK13Lot.gtypFK13LotMeisai
        Dim wChkJyu As New List(Of FK13Lot.gtypFK13LotMeisai)

        Try

            PO_ErrMsg = ""

            ' Both codes are trimmed before they are compared with the m_SirOld detail codes and
            ' the grid cell values below. The list is cleared so no entries from an earlier call
            ' survive.
            PI_HinCd = PI_HinCd.Trim
            PI_SoukoCd = PI_SoukoCd.Trim
            PO_LotLst.Clear()

            'ロット在庫取得
            rtn = FK13Lot.GetAllLotZaiko(PI_SoukoCd, PI_HinCd, PO_LotLst, PO_ErrMsg)
            ' A negative library result leaves the function with -255 and whatever message the
            ' library put in PO_ErrMsg.
            If rtn < 0 Then GoTo Exit_Function

            '仕入入力・修正＝既存受払分控除       より　新規入力を生かすための処理
            Select Case m_Mode
                ' In these modes each line of the held slip m_SirOld with the same warehouse, the
                ' same item and a nonzero lot serial is subtracted from the first lot with that
                ' serial. Of these modes, only QuickEditWithAutoUnload also runs the grid pass
                ' below.
                Case MyMode.Edit_1, MyMode.Add_1, MyMode.Add_2, MyMode.QuickEditWithAutoUnload
                    Dim i, j As Integer
                    For i = 0 To m_SirOld.Bd.Count - 1
                        If m_SirOld.Bd(i).SOUKO_CD = PI_SoukoCd AndAlso m_SirOld.Bd(i).HIN_CD = PI_HinCd AndAlso _
                                m_SirOld.Bd(i).LOT_RENBAN <> 0 Then
                            For j = 0 To PO_LotLst.Count - 1
                                If PO_LotLst(j).LOT_RENBAN = m_SirOld.Bd(i).LOT_RENBAN Then
                                    ' The lot is changed in wLot and stored back at index j. Exit
                                    ' For means only the first lot with a matching serial is
                                    ' adjusted.
                                    wLot = PO_LotLst(j)
                                    ' Both the Jitu and the Yuko figures drop by the line's SUR
                                    ' and JUR. For example, Jitu 10 and Yuko 8 with SUR 3 become 7
                                    ' and 5.
                                    wLot.JituSur -= m_SirOld.Bd(i).SUR
                                    wLot.JituJur -= m_SirOld.Bd(i).JUR
                                    wLot.YukoSur -= m_SirOld.Bd(i).SUR
                                    wLot.YukoJur -= m_SirOld.Bd(i).JUR
                                    PO_LotLst(j) = wLot
                                    Exit For
                                End If
                            Next
                        End If
                    Next
            End Select

            Select Case m_Mode
                Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                    ' The grid holds one record per block of DanSuu rows. When RowAdd is allowed,
                    ' the final block is taken off the scan range.
                    Dim sLastRow As Integer = spd1_Main.RowCount - 1
                    If m_GamenKyoka.RowAdd = True Then
                        sLastRow -= m_SpdInfo.DanSuu
                    End If

                    With m_SpdInfo
                        Dim i, s1Dan As Integer
                        Dim s1_State As Boolean
                        Dim s2_HinCd, s3_SoukoCd, s5_LotRenban As String
                        Dim s6_LotNo, s7_LotRm1, s8_LotRm2, s9_SellByYmd, s10_LotYmd As String
                        Dim s11_Sur, s12_Jur, s13_Gentanka As Decimal

                        ' Example: DanSuu 2, RowCount 10 and RowAdd on give sLastRow 7, so s1Dan
                        ' runs 0, 2, 4, 6 and rows 8 and 9 are not read. Each field is read from
                        ' its block start plus the field's Dan offset, in column Retu.
                        For s1Dan = 0 To sLastRow - .DanSuu + 1 Step .DanSuu

                            s1_State = GetCellValue_Boolean(spd1_Main, s1Dan + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                            s2_HinCd = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                            s3_SoukoCd = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                            s6_LotNo = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.LOT_NO).Dan, .Fld(fldId.LOT_NO).Retu)
                            s5_LotRenban = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.LOT_RENBAN).Dan, .Fld(fldId.LOT_RENBAN).Retu)
                            s9_SellByYmd = GetCellValue_Date(spd1_Main, s1Dan + .Fld(fldId.SELL_BY_YMD).Dan, .Fld(fldId.SELL_BY_YMD).Retu)
                            s10_LotYmd = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.LOT_IN_YMD).Dan, .Fld(fldId.LOT_IN_YMD).Retu)
                            s7_LotRm1 = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)
                            s8_LotRm2 = GetCellValue_String(spd1_Main, s1Dan + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu)
                            s11_Sur = GetCellValue_Decimal(spd1_Main, s1Dan + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                            s12_Jur = GetCellValue_Decimal(spd1_Main, s1Dan + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                            s13_Gentanka = GetCellValue_Decimal(spd1_Main, s1Dan + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)

                            ' Records with DelChk ticked are skipped. Only records for this item
                            ' and warehouse with a non-blank lot number are counted.
                            If s1_State = False Then
                                If s2_HinCd = PI_HinCd AndAlso s3_SoukoCd = PI_SoukoCd AndAlso s6_LotNo.Trim <> "" Then
                                    Dim wIdx As Integer = -1
                                    ' A non-numeric serial leaves wIdx at -1, so the record is
                                    ' treated as a new lot with serial 0.
                                    If IsNumeric(s5_LotRenban) Then
                                        Dim wRenban As Integer = CInt(s5_LotRenban)
                                        For i = 0 To PO_LotLst.Count - 1
                                            If PO_LotLst(i).LOT_RENBAN = wRenban Then
                                                wIdx = i
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' An existing lot gains the grid quantities on both its Yuko
                                    ' and Jitu figures.
                                    If wIdx >= 0 Then
                                        'ロット既存

                                        wLot = PO_LotLst(wIdx)

                                        wLot.YukoSur += s11_Sur
                                        wLot.YukoJur += s12_Jur

                                        wLot.JituSur += s11_Sur
                                        wLot.JituJur += s12_Jur
                                        PO_LotLst(wIdx) = wLot

                                    Else
                                        'ロット新規
                                        wIdx = PO_LotLst.Count

                                        ' wLot is reset so fields from a previous record or from
                                        ' an earlier adjusted lot do not carry into the new entry.
                                        wLot.Initialize()

                                        wLot.LOT_NO = s6_LotNo
                                        If IsNumeric(s5_LotRenban) Then
                                            wLot.LOT_RENBAN = CInt(s5_LotRenban)
                                        Else
                                            wLot.LOT_RENBAN = 0
                                        End If
                                        wLot.SELL_BY_YMD = s9_SellByYmd

                                        wLot.BIKOU = s7_LotRm1
                                        wLot.BIKOU2 = s8_LotRm2

                                        ' The lot date comes from the slip date box txtDenYmd
                                        ' rather than from the grid cell read into s10_LotYmd.
                                        wLot.LOT_IN_YMD = txtDenYmd.Text
                                        wLot.LOT_GENTANKA = s13_Gentanka

                                        wLot.YukoSur = s11_Sur
                                        wLot.YukoJur = s12_Jur

                                        wLot.JituSur = s11_Sur
                                        wLot.JituJur = s12_Jur

                                        ' Because appended lots are searched by later records, a
                                        ' later record with the same numeric serial adds onto this
                                        ' entry. Records with non-numeric serials each get an
                                        ' entry of their own.
                                        PO_LotLst.Add(wLot)
                                    End If
                                End If
                            End If
                        Next
                    End With

            End Select

            '発注残数量引き当て
            rtn = FK13Lot.GetAllLotZaiko_JYU(PI_SoukoCd, PI_HinCd, wChkJyu, PO_ErrMsg, "")
            ' wChkJyu receives per-lot quantities that are taken off the Yuko figures next. A
            ' negative result exits with -255 and the library's message.
            If rtn < 0 Then GoTo Exit_Function


            Dim k, m As Integer
            '出庫指図分控除
            For k = 0 To PO_LotLst.Count - 1
                Dim wIdx As Integer = -1
                Dim wRenban As Integer = -1
                ' Despite its name, wRenban ends up holding the lot index k, while wIdx holds the
                ' wChkJyu index. Only the first wChkJyu entry with the same serial is used for
                ' each lot.
                For m = 0 To wChkJyu.Count - 1
                    If PO_LotLst(k).LOT_RENBAN = wChkJyu(m).LOT_RENBAN Then
                        wRenban = k
                        wIdx = m
                        Exit For
                    End If
                Next
                If wRenban >= 0 Then
                    wLot = PO_LotLst(wRenban)

                    ' Only the Yuko figures are reduced, so Jitu keeps the value computed above.
                    ' For example, Yuko 7 with a wChkJyu Yuko of 3 becomes 4.
                    wLot.YukoSur -= wChkJyu(wIdx).YukoSur
                    wLot.YukoJur -= wChkJyu(wIdx).YukoJur

                    PO_LotLst(wRenban) = wLot
                End If
            Next

            CalcAllLotZaiko = 0

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()   '現在のスタックフレーム
            ' Frame 0 of a fresh StackTrace is this method's own frame, so the message names
            ' CalcAllLotZaiko and its class. The result stays -255.
            Dim sf As StackFrame = st.GetFrame(0)   '現在のメソッドを呼び出したメソッドについての情報を表すスタックフレクーム
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Exit_Function:

        ' This point is reached by the GoTo after a failed library call, by normal fall-through
        ' and after the Catch.
        Return CalcAllLotZaiko

    End Function

    ''' <summary>
    ''' Opens the lot stock dialog for the grid record whose block starts at PI_FirstRow and returns
    ''' the chosen lot in PO_SelLot. It returns 0 when a lot is chosen and 100 when the dialog
    ''' returns 100. Otherwise it returns -255 with the selection cleared.
    ''' </summary>
    Private Function ShowLotZaikoBox(ByVal PI_FirstRow As Integer _
                                      , ByVal PI_CanSelect As Boolean _
                                      , ByRef PO_SelLot As FK13Lot.gtypFK13SelLot) As Integer

        Dim rtn As Integer

        ShowLotZaikoBox = -255

        Dim sErrMsg As String = ""

        Dim MSTemp As New FK13Lot.gtypFK13LotZaikoArg

        Dim s_NOU_LOT_RENBAN As String

        Try

            PO_SelLot.Initialize()

            MSTemp.Initialize()

            With m_SpdInfo


                ' The item, its names, the warehouse and the lot serial already on the record are
                ' read with the same block-start-plus-Dan addressing that CalcAllLotZaiko uses.
                ' HIN_NM2 is taken from the KIKAKU field.
                MSTemp.HIN_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                MSTemp.HIN_NM1 = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                MSTemp.HIN_NM2 = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)
                MSTemp.SOUKO_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                MSTemp.SOUKO_RM = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu)
                s_NOU_LOT_RENBAN = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.LOT_RENBAN).Dan, .Fld(fldId.LOT_RENBAN).Retu)

            End With


            MSTemp.CanSelect = PI_CanSelect
            ' A numeric serial on the record becomes the dialog's initial selection; otherwise
            ' InitSel_LOT_RENBAN keeps the value set by Initialize.
            If IsNumeric(s_NOU_LOT_RENBAN) Then MSTemp.InitSel_LOT_RENBAN = CInt(s_NOU_LOT_RENBAN)
            ' On failure the message lands in sErrMsg. The GoTo still passes through Finally,
            ' which shows it.
            rtn = CalcAllLotZaiko(MSTemp.HIN_CD, MSTemp.SOUKO_CD, MSTemp.LotLst, sErrMsg)
            If rtn < 0 Then GoTo Exit_Function


            Dim i As Integer

            ' The loop walks backwards so RemoveAt does not shift entries that are still to be
            ' visited. Lots with Jitu at or below zero are dropped unless their serial is 0 or
            ' equals the record's own serial, which keeps the lot already on the row selectable.
            For i = MSTemp.LotLst.Count - 1 To 0 Step -1
                If MSTemp.LotLst(i).JituSur <= 0 AndAlso MSTemp.LotLst(i).LOT_RENBAN <> 0 Then
                    If IsNumeric(s_NOU_LOT_RENBAN) = False OrElse MSTemp.LotLst(i).LOT_RENBAN <> CInt(s_NOU_LOT_RENBAN) Then
                        MSTemp.LotLst.RemoveAt(i)
                    End If
                End If
            Next

            ' Totals are added onto Total as set by Initialize, after filtering, so they cover
            ' only the lots passed to the dialog.
            For i = 0 To MSTemp.LotLst.Count - 1

                MSTemp.Total.YukoSur += MSTemp.LotLst(i).YukoSur
                MSTemp.Total.YukoJur += MSTemp.LotLst(i).YukoJur

                MSTemp.Total.JituSur += MSTemp.LotLst(i).JituSur
                MSTemp.Total.JituJur += MSTemp.LotLst(i).JituJur
            Next


            ' Any nonzero dialog result clears PO_SelLot. The value 100 is passed up as it is, and
            ' every other value leaves -255 with no message.
            rtn = FK13Lot.ShowSansyo(Me, MSTemp, PO_SelLot, 0)
            If rtn <> 0 Then
                If rtn = 100 Then
                    ShowLotZaikoBox = 100
                End If
                PO_SelLot.Initialize()
                GoTo Exit_Function
            End If


            ShowLotZaikoBox = 0


        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()   '現在のスタックフレーム
            Dim sf As StackFrame = st.GetFrame(0)   '現在のメソッドを呼び出したメソッドについての情報を表すスタックフレクーム
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' The message is shown here once, whether it came from CalcAllLotZaiko or from the
            ' Catch.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

    End Function

    '----------------------------------------------------------------------
    '機能：伝票No参照（データリストを表示し、データNoを返す）
    '----------------------------------------------------------------------
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of CLS_D31_Sir.gtypSirHd), ByRef PO_SelIdx As Integer) As Integer

        ' Returns 0 only when FK05.ShowSansyo returns 0. PO_SelIdx starts at 0 and then holds
        ' whatever that dialog sets.
        ShowSansyoForDenNo = -255

        Dim sErrMsg As String = ""

        Dim ColStyle As New FK05.gtypFK05ColStyles
        Dim lstData As New List(Of FK05.gtypFK05Data)
        Dim lstD As FK05.gtypFK05Data


        Try


            PO_SelIdx = 0


            ColStyle.Initialize()
            ' The first three columns are passed as frozen, which keeps the number and date
            ' columns fixed in the FK05 list.
            ColStyle.FrozenColCnt = 3

            ' Col_0 carries DATA_NO at width 0, so every row keeps it while it takes no screen
            ' width.
            With ColStyle.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With ColStyle.Col_1
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With ColStyle.Col_2
                .Title = "仕入日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With ColStyle.Col_3
                .Title = "計上"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            ' HTU_NO and JYU_NO are still filled into Fld_4 and Fld_5 even though these two
            ' columns are not visible.
            With ColStyle.Col_4
                .Title = "発注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False
            End With

            With ColStyle.Col_5
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False
            End With

            With ColStyle.Col_6
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With

            With ColStyle.Col_7
                .Title = "仕入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With ColStyle.Col_8
                .Title = "直送先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With lstData
                .Clear()
                Dim i As Integer
                For i = 0 To PI_DataLst.Count - 1
                    ' lstD is reset for each header so no field of the previous row carries over
                    ' before it is added.
                    lstD.Initialize()
                    lstD.Fld_0 = PI_DataLst(i).DATA_NO
                    lstD.Fld_1 = PI_DataLst(i).DEN_NO
                    lstD.Fld_2 = PI_DataLst(i).DEN_YMD
                    ' Only dates exactly 8 characters long are converted to the slash form. Other
                    ' lengths, including empty strings, are shown unchanged.
                    If lstD.Fld_2.Length = 8 Then
                        lstD.Fld_2 = Com06.ToYMDFormat(lstD.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' The KEIJO_FL column shows ■ when the flag equals genmKeijoFl.Sumi and □ for
                    ' any other value.
                    If PI_DataLst(i).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                        lstD.Fld_3 = "■"
                    Else
                        lstD.Fld_3 = "□"
                    End If
                    lstD.Fld_4 = PI_DataLst(i).HTU_NO
                    lstD.Fld_5 = PI_DataLst(i).JYU_NO
                    lstD.Fld_6 = PI_DataLst(i).KENMEI
                    lstD.Fld_7 = PI_DataLst(i).SIRSK_NM1
                    lstD.Fld_8 = PI_DataLst(i).CHOKUSO_NM1

                    .Add(lstD)
                Next
            End With
            ' A nonzero dialog result leaves the result at -255 without a message, because sErrMsg
            ' is set only in the Catch.
            If FK05.ShowSansyo(Me, "伝票No", ColStyle, lstData, PO_SelIdx) <> 0 Then GoTo Exit_Function


            ShowSansyoForDenNo = 0


        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()   '現在のスタックフレーム
            Dim sf As StackFrame = st.GetFrame(0)   '現在のメソッドを呼び出したメソッドについての情報を表すスタックフレクーム
            ' As in CalcAllLotZaiko, frame 0 is this method itself. The text is shown by the
            ' Finally block.
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

    End Function


    '----------------------------------------------------------------------
    '機能：発注No参照（データリストを表示し、データNoを返す）
    '----------------------------------------------------------------------
    Private Function ShowSansyoForHtuNo(ByVal PI_DataLst As List(Of CLS_D21_Htu.gtypHtuHd), ByRef PO_SelIdx As Integer) As Integer

        ' Follows the same flow as ShowSansyoForDenNo, but for order headers. It returns 0 only
        ' when the FK05 dialog returns 0.
        ShowSansyoForHtuNo = -255

        Dim sErrMsg As String = ""

        Dim ColStyle As New FK05.gtypFK05ColStyles
        Dim lstData As New List(Of FK05.gtypFK05Data)
        Dim lstD As FK05.gtypFK05Data


        Try


            PO_SelIdx = 0


            ColStyle.Initialize()
            ' Four columns are frozen here: the hidden HDATA_NO column, the two numbers and the
            ' order date.
            ColStyle.FrozenColCnt = 4

            ' Col_0 holds HDATA_NO at width 0; every other column is visible in this list.
            With ColStyle.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With ColStyle.Col_1
                .Title = "発注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With ColStyle.Col_2
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With ColStyle.Col_3
                .Title = "発注日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With ColStyle.Col_4
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With

            With ColStyle.Col_5
                .Title = "納入期日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With ColStyle.Col_6
                .Title = "仕入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With ColStyle.Col_7
                .Title = "直送先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With ColStyle.Col_8
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With lstData
                .Clear()
                Dim i As Integer
                For i = 0 To PI_DataLst.Count - 1
                    lstD.Initialize()
                    lstD.Fld_0 = PI_DataLst(i).HDATA_NO
                    lstD.Fld_1 = PI_DataLst(i).HTU_NO
                    lstD.Fld_2 = PI_DataLst(i).JYU_NO
                    lstD.Fld_3 = PI_DataLst(i).DEN_YMD
                    ' Both DEN_YMD and NOUKI_YMD are reformatted only when they are exactly 8
                    ' characters long.
                    If lstD.Fld_3.Length = 8 Then
                        lstD.Fld_3 = Com06.ToYMDFormat(lstD.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    lstD.Fld_4 = PI_DataLst(i).KENMEI
                    lstD.Fld_5 = PI_DataLst(i).NOUKI_YMD
                    If lstD.Fld_5.Length = 8 Then
                        lstD.Fld_5 = Com06.ToYMDFormat(lstD.Fld_5, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    lstD.Fld_6 = PI_DataLst(i).SIRSK_NM1
                    lstD.Fld_7 = PI_DataLst(i).CHOKUSO_NM1
                    lstD.Fld_8 = PI_DataLst(i).TAN_RM

                    .Add(lstD)
                Next
            End With
            ' A nonzero dialog result returns -255 with no message box.
            If FK05.ShowSansyo(Me, "発注No", ColStyle, lstData, PO_SelIdx) <> 0 Then GoTo Exit_Function


            ShowSansyoForHtuNo = 0


        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()   '現在のスタックフレーム
            Dim sf As StackFrame = st.GetFrame(0)   '現在のメソッドを呼び出したメソッドについての情報を表すスタックフレクーム
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' The message box appears only for an exception caught above.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

    End Function


End Class
