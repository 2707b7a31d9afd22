' Adds to the FRM_D06_001 form the lookups behind its detail grid: a warehouse stock box, a lot
' stock box and a plain order-number picker. ShowZaikoBox and ShowLotZaikoBox read the item,
' warehouse and lot cells of one grid record in spd1_Main through the m_SpdInfo field layout,
' build argument data, and pass it to the FK13 and FK13Lot reference dialogs. Before its dialog,
' ShowLotZaikoBox calls CalcAllLotZaiko, which nets lot stock against this order's saved lines in
' m_JyuOld, the unchecked grid rows and other orders' reservations, depending on m_Mode. The two
' stock box methods return FK02.C_OK, C_DLG_CANCEL or -255, while ShowSansyoForJyuNo returns only
' FK02.C_OK or -255. The dialog methods show their own error messages, but CalcAllLotZaiko only
' hands its message back to the caller.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数：処理名称"
    ''' <summary>
    ''' Value the FK13 and FK13Lot dialogs return when closed with nothing chosen; the stock box
    ''' methods compare the dialog result with it and return it unchanged, so callers can tell a
    ''' cancel from the -255 error result.
    ''' </summary>
    Private Const C_DLG_CANCEL As Integer = 100           '参照画面の戻り値：選択無し（キャンセル）

#End Region

    '========================================================================================
    '　画面情報宣言
    '========================================================================================
    ' spdParameterキー情報

#Region "起動時に保持する値"
    '----------------------------------------------------------
    '起動時に保持する値
    '----------------------------------------------------------

    '許可情報を保存し、項目アクセス操作に利用する

    '変更前のデータ格納用

#End Region


#Region "倉庫ボックス"
    ''' <summary>
    ''' 倉庫ボックスを表示する
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッドの現在の行</param>
    ''' <param name="PI_CanSelect">選択ボタン表示フラグ</param>
    ''' <param name="PO_SelSouko"></param>
    ''' <returns>０　：正常
    ''' 　　　　１００：キャンセル
    ''' 　　　　−２５５：異常</returns>
    ''' <remarks></remarks>
    Private Function ShowZaikoBox(ByVal PI_FirstRow As Integer,
                           ByVal PI_CanSelect As Boolean,
                           ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer
        ' Stays -255 on every early Exit Try except the cancel case; it becomes FK02.C_OK only
        ' after the dialog itself returned FK02.C_OK.
        Dim RtnCode As Integer = -255
        Dim WW_Ret As Integer
        Dim WW_ErrMsg As String = ""
        Dim WW_Hin As String = ""
        Dim WW_Souko As String = ""
        Dim WW_JTMode As String = ""

        Dim WW_Data As FK13.gtypFK13ZaikoArg = New FK13.gtypFK13ZaikoArg
        Dim WW_NewData As FK13.gtypFK13ZaikoArg = New FK13.gtypFK13ZaikoArg
        Dim WK_FLG As Integer = -1

        Try

            ' Cleared first, so any early exit or exception leaves the caller with an empty
            ' selection rather than a stale one.
            PO_SelSouko.Initialize()

            ' PI_FirstRow is the first physical row of a grid record; each field's Dan adds a row
            ' offset within the record and Retu gives the column, so one record can span several
            ' rows.
            With m_SpdInfo
                'Spdから対象項目の値を取得 F 7
                WW_Hin = SpdComm.GetCellValue_String(spd1_Main,
                                                PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)
                'Spdから対象項目の値を取得 F 8
                WW_Souko = SpdComm.GetCellValue_String(spd1_Main,
                                                PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu)
                'Spdから対象項目の値を取得 F 11
                WW_JTMode = SpdComm.GetCellValue_Date(spd1_Main,
                                                PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)


                ' Fills WW_Data with the per-warehouse stock of the item as of
                ' m_KjnDate.ZaikoKjnYmd; a negative result ends the method with -255 and no
                ' dialog.
                WW_Ret = CalcAllZaiko(WW_Hin, m_KjnDate.ZaikoKjnYmd, WW_JTMode, WW_Data, WW_ErrMsg)
                If WW_Ret < 0 Then
                    Exit Try
                End If

                ' CanSelect decides whether the dialog offers selection, and InitSel_SOUKO_CD
                ' pre-selects the warehouse already on the row.
                WW_Data.CanSelect = PI_CanSelect
                WW_Data.InitSel_SOUKO_CD = WW_Souko


                ' WW_NewData carries the same header values as WW_Data, but its detail rows are
                ' only the warehouse lines with at least one nonzero quantity.
                WW_NewData.HIN_CD = WW_Data.HIN_CD
                WW_NewData.HIN_NM1 = WW_Data.HIN_NM1
                WW_NewData.Hin_JIGYOU_CD = WW_Data.Hin_JIGYOU_CD
                WW_NewData.Hin_JIGYOU_RM = WW_Data.Hin_JIGYOU_RM
                ' First pass only counts: WK_FLG starts at -1 and rises once per nonzero row, so
                ' it ends as the upper bound for the new array. Example: 5 rows of which 2 have
                ' any nonzero quantity leave WK_FLG = 1, giving an array of 2 slots.
                For i As Integer = 0 To WW_Data.Meisai.Count - 1

                    If WW_Data.Meisai(i).JituSur = 0 And
                        WW_Data.Meisai(i).JituJur = 0 And
                        WW_Data.Meisai(i).HtuZanSur = 0 And
                        WW_Data.Meisai(i).HtuZanJur = 0 And
                        WW_Data.Meisai(i).JyuZanSur = 0 And
                        WW_Data.Meisai(i).JyuZanJur = 0 And
                        WW_Data.Meisai(i).SyukkaSumiSur = 0 And
                        WW_Data.Meisai(i).SyukkaSumiJur = 0 And
                        WW_Data.Meisai(i).YukoSur = 0 And
                        WW_Data.Meisai(i).YukoJur = 0 And
                        WW_Data.Meisai(i).SouHtuZanSur = 0 And
                        WW_Data.Meisai(i).SouHtuZanJur = 0 Then
                    Else
                        WK_FLG += 1
                    End If
                Next

                ' With no nonzero rows WK_FLG is still -1, and ReDim to -1 gives an empty array;
                ' the dialog then gets the first source row alone so it never receives zero lines.
                ReDim WW_NewData.Meisai(WK_FLG)
                If WW_NewData.Meisai.Count = 0 Then
                    ReDim WW_NewData.Meisai(0)
                    WW_NewData.Meisai(0) = WW_Data.Meisai(0)
                Else
                    ' WK_FLG is reused as the write index from 0. This test must match the
                    ' counting pass field for field; if the two differ, the writes could run past
                    ' the array or leave empty slots.
                    WK_FLG = 0
                    For i As Integer = 0 To WW_Data.Meisai.Count - 1
                        If WW_Data.Meisai(i).JituSur = 0 And
                            WW_Data.Meisai(i).JituJur = 0 And
                            WW_Data.Meisai(i).HtuZanSur = 0 And
                            WW_Data.Meisai(i).HtuZanJur = 0 And
                            WW_Data.Meisai(i).JyuZanSur = 0 And
                            WW_Data.Meisai(i).JyuZanJur = 0 And
                            WW_Data.Meisai(i).SyukkaSumiSur = 0 And
                            WW_Data.Meisai(i).SyukkaSumiJur = 0 And
                            WW_Data.Meisai(i).YukoSur = 0 And
                            WW_Data.Meisai(i).YukoJur = 0 And
                            WW_Data.Meisai(i).SouHtuZanSur = 0 And
                            WW_Data.Meisai(i).SouHtuZanJur = 0 Then
                        Else
                            WW_NewData.Meisai(WK_FLG) = WW_Data.Meisai(i)
                            WK_FLG += 1
                        End If
                    Next
                End If
                ' Total is copied as is from WW_Data, not recalculated from the filtered rows.
                WW_NewData.Total = WW_Data.Total
                WW_NewData.CanSelect = WW_Data.CanSelect
                WW_NewData.InitSel_SOUKO_CD = WW_Data.InitSel_SOUKO_CD

                WW_Ret = FK13.ShowSansyo(Me, WW_NewData, PO_SelSouko)
                ' FK02.C_OK falls through to the success result below; cancel returns
                ' C_DLG_CANCEL; any other dialog result returns -255. Both non-OK paths clear the
                ' selection.
                Select Case WW_Ret
                    Case FK02.C_OK
                        '選択

                    Case C_DLG_CANCEL
                        '選択無し(キャンセル)
                        RtnCode = C_DLG_CANCEL
                        PO_SelSouko.Initialize()
                        Exit Try

                    Case Else
                        PO_SelSouko.Initialize()
                        Exit Try

                End Select

            End With

            RtnCode = FK02.C_OK

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the declaring type and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name

        Finally
            ' Any text left in WW_ErrMsg is shown once here, whether it came from the Catch or was
            ' set while gathering stock data.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCode
    End Function
#End Region


#Region "ロット在庫計算"
    ''' <summary>
    ''' ロット在庫計算
    ''' </summary>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalcAllLotZaiko(ByVal PI_HinCd As String,
                                     ByVal PI_SoukoCd As String,
                                     ByRef PO_LotLst As List(Of FK13Lot.gtypFK13LotMeisai),
                                     ByRef PO_ErrMsg As String) As Integer

        ' Builds the available quantity per lot. It starts from the lot stock, adds back this
        ' order's saved lines in update modes, subtracts unchecked grid rows and subtracts other
        ' orders' reservations. Returns FK02.C_OK, or -255 with PO_ErrMsg set. It shows no message
        ' itself.
        Dim RtnCode As Integer = -255
        ' Scratch copy reused through the whole method: a list entry is read into it, changed and
        ' stored back at the same index, so the list holds the change even when the element type
        ' is a structure.
        Dim WW_LotZaiko As FK13Lot.gtypFK13LotMeisai = New FK13Lot.gtypFK13LotMeisai
        ' Receives other orders' lot reservations for the same warehouse and item, subtracted near
        ' the end.
        Dim LotLstJyu As List(Of FK13Lot.gtypFK13LotMeisai) = New List(Of FK13Lot.gtypFK13LotMeisai)


        Try

            PO_ErrMsg = ""

            ' Only the arguments are trimmed; the grid cells and the m_JyuOld values they are
            ' compared with are used as read.
            PI_HinCd = PI_HinCd.Trim
            PI_SoukoCd = PI_SoukoCd.Trim


            ' Emptied first so the result replaces, rather than extends, whatever the caller
            ' passed in.
            PO_LotLst.Clear()

            '在庫のロット保有リスト取得
            If FK13Lot.GetAllLotZaiko(PI_SoukoCd, PI_HinCd, PO_LotLst, PO_ErrMsg) < 0 Then Exit Try

            ' In edit and delete modes this order's previously saved quantities are still counted
            ' as reserved in stock, so they are added back before the current grid is applied.
            Select Case m_Mode
                Case MyMode.Edit_2, MyMode.Delete_2

                    For X As Integer = 0 To m_JyuOld.Bd.Count - 1
                        ' Saved lines with LOT_RENBAN 0 carry no lot and are skipped, as are lines
                        ' for another warehouse or item.
                        If m_JyuOld.Bd(X).SOUKO_CD = PI_SoukoCd AndAlso
                           m_JyuOld.Bd(X).HIN_CD = PI_HinCd AndAlso
                           Not m_JyuOld.Bd(X).LOT_RENBAN = 0 Then

                            ' Only the first lot with a matching serial is adjusted; a saved line
                            ' whose lot is not in the stock list adds nothing.
                            For Y As Integer = 0 To PO_LotLst.Count - 1
                                If PO_LotLst(Y).LOT_RENBAN = m_JyuOld.Bd(X).LOT_RENBAN Then
                                    WW_LotZaiko = PO_LotLst(Y)
                                    WW_LotZaiko.YukoSur += m_JyuOld.Bd(X).SUR
                                    WW_LotZaiko.YukoJur += m_JyuOld.Bd(X).JUR
                                    PO_LotLst(Y) = WW_LotZaiko
                                    Exit For
                                End If
                            Next
                        End If
                    Next

            End Select

            ' Delete_2 gets the add-back above but no grid subtraction.
            Select Case m_Mode

                Case MyMode.Add_2, MyMode.Edit_2
                    ' Index of the last grid row. When row adding is allowed, the last DanSuu rows
                    ' form the blank entry record and are left out.
                    Dim LastRow As Integer = spd1_Main.RowCount - 1

                    If m_GamenKyoka.RowAdd Then
                        LastRow -= m_SpdInfo.DanSuu
                    End If


                    Dim WW_Chk As Boolean
                    Dim WW_Hin As String
                    Dim WW_Souko As String
                    Dim WW_LotNo As String = ""
                    Dim WW_Biko As String = ""
                    Dim WW_Biko2 As String = ""
                    Dim WW_LotRenban As String = ""
                    Dim WW_Sur As Decimal = 0
                    Dim WW_Jur As Decimal = 0

                    With m_SpdInfo

                        ' Steps one record at a time. Example: DanSuu = 2, RowCount = 8 and RowAdd
                        ' on give LastRow = 5, so RowBaseCnt runs 0, 2, 4 and rows 6 and 7 are not
                        ' read.
                        For RowBaseCnt As Integer = 0 To LastRow - .DanSuu + 1 Step .DanSuu

                            'Spdから対象項目の値を取得 F 1
                            WW_Chk = SpdComm.GetCellValue_Boolean(spd1_Main,
                                                               RowBaseCnt + .Fld(0).Dan, .Fld(0).Retu)

                            'Spdから対象項目の値を取得 F 7
                            WW_Hin = SpdComm.GetCellValue_String(spd1_Main,
                                                           RowBaseCnt + .Fld(3).Dan, .Fld(3).Retu)
                            'Spdから対象項目の値を取得 F 8
                            WW_Souko = SpdComm.GetCellValue_String(spd1_Main,
                                                           RowBaseCnt + .Fld(6).Dan, .Fld(6).Retu)
                            'Spdから対象項目の値を取得 F 9
                            WW_LotNo = SpdComm.GetCellValue_String(spd1_Main,
                                                           RowBaseCnt + .Fld(8).Dan, .Fld(8).Retu)
                            'Spdから対象項目の値を取得 F 10
                            WW_LotRenban = SpdComm.GetCellValue_String(spd1_Main,
                                                           RowBaseCnt + .Fld(9).Dan, .Fld(9).Retu)
                            'Spdから対象項目の値を取得 F 27
                            WW_Biko = SpdComm.GetCellValue_String(spd1_Main,
                                                           RowBaseCnt + .Fld(26).Dan, .Fld(26).Retu)
                            'Spdから対象項目の値を取得 F 28
                            WW_Biko2 = SpdComm.GetCellValue_String(spd1_Main,
                                                           RowBaseCnt + .Fld(27).Dan, .Fld(27).Retu)
                            'Spdから対象項目の値を取得 F 17
                            WW_Sur = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                           RowBaseCnt + .Fld(16).Dan, .Fld(16).Retu)
                            'Spdから対象項目の値を取得 F 18
                            WW_Jur = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                           RowBaseCnt + .Fld(17).Dan, .Fld(17).Retu)

                            ' Only rows whose check cell is False reduce the lot stock; checked
                            ' rows are ignored here.
                            If WW_Chk = False Then
                                Dim WW_Fnd_Idx As Integer = -1

                                ' Rows for another item or warehouse, or with a blank lot number,
                                ' do not touch the list.
                                If WW_Hin = PI_HinCd AndAlso
                                   WW_Souko = PI_SoukoCd AndAlso
                                    Not WW_LotNo.Trim = "" Then

                                    WW_Fnd_Idx = -1
                                    For LotIdx As Integer = 0 To PO_LotLst.Count - 1
                                        ' CInt throws on a non-numeric lot serial cell; the Catch
                                        ' then returns -255 with PO_ErrMsg set.
                                        If PO_LotLst(LotIdx).LOT_RENBAN = CInt(WW_LotRenban) Then
                                            WW_Fnd_Idx = LotIdx
                                            Exit For
                                        End If
                                    Next
                                    ' A lot already in stock is reduced. Example: YukoSur 100 with
                                    ' 40 entered on an unchecked row leaves 60.
                                    If WW_Fnd_Idx >= 0 Then
                                        WW_LotZaiko = PO_LotLst(WW_Fnd_Idx)
                                        WW_LotZaiko.YukoSur -= WW_Sur
                                        WW_LotZaiko.YukoJur -= WW_Jur
                                        PO_LotLst(WW_Fnd_Idx) = WW_LotZaiko
                                    Else
                                        '行追加
                                        WW_Fnd_Idx = PO_LotLst.Count
                                        ' Reset first because the scratch value still holds the
                                        ' previous entry's fields.
                                        WW_LotZaiko.Initialize()
                                        WW_LotZaiko.LOT_NO = WW_LotNo
                                        WW_LotZaiko.LOT_RENBAN = CInt(WW_LotRenban)
                                        WW_LotZaiko.BIKOU = WW_Biko
                                        WW_LotZaiko.BIKOU2 = WW_Biko2
                                        ' A lot known only from the grid is dated with the slip
                                        ' date box and given a zero unit cost.
                                        WW_LotZaiko.LOT_IN_YMD = txtDenYmd.Text
                                        WW_LotZaiko.LOT_GENTANKA = 0
                                        ' Negative because no stock exists for this lot yet; the
                                        ' row's quantity is pure usage.
                                        WW_LotZaiko.YukoSur = WW_Sur * -1
                                        WW_LotZaiko.YukoJur = WW_Jur * -1
                                        PO_LotLst.Add(WW_LotZaiko)

                                    End If
                                End If
                            End If
                        Next

                    End With
            End Select

            '他の受注割当のロット在庫を集計
            '自身以外の受注のロット在庫を控除する
            If FK13Lot.GetAllLotZaiko_JYU(PI_SoukoCd, PI_HinCd, LotLstJyu, PO_ErrMsg, "") < 0 Then Exit Try

            ' Each stock lot is reduced by the first reservation entry with the same serial. Lots
            ' that appear only among the reservations are not added to the result.
            For i As Integer = 0 To PO_LotLst.Count - 1
                Dim WW_Idx As Integer = -1
                Dim WW_Find_idx As Integer = -1

                For j As Integer = 0 To LotLstJyu.Count - 1
                    If PO_LotLst(i).LOT_RENBAN = LotLstJyu(j).LOT_RENBAN Then
                        WW_Find_idx = i
                        WW_Idx = j
                        Exit For
                    End If
                Next

                ' Example: lot stock 100, plus 30 saved on this order, minus 40 on an unchecked
                ' row, minus 25 reserved elsewhere gives YukoSur 65.
                If WW_Find_idx >= 0 Then
                    ''画面にないロットNoもここでセットされる
                    WW_LotZaiko = PO_LotLst(WW_Find_idx)
                    WW_LotZaiko.YukoSur -= LotLstJyu(WW_Idx).YukoSur
                    WW_LotZaiko.YukoJur -= LotLstJyu(WW_Idx).YukoJur
                    PO_LotLst(WW_Find_idx) = WW_LotZaiko
                End If
            Next

            RtnCode = FK02.C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message is only returned; the caller decides whether to show it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name

        End Try

        Return RtnCode

    End Function


#End Region

#Region "ロット在庫ボックス"
    ''' <summary>
    ''' ロット在庫ボックスを表示する
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_CanSelect">選択ボタン表示フラグ</param>
    ''' <param name="PO_SelLot"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowLotZaikoBox(ByVal PI_FirstRow As Integer,
                           ByVal PI_CanSelect As Boolean,
                           ByRef PO_SelLot As FK13Lot.gtypFK13SelLot,
                           ByVal PI_KeyDownF3 As Boolean) As Integer

        ' Shows the lot stock box for the row at PI_FirstRow. Returns FK02.C_OK with PO_SelLot set,
        ' C_DLG_CANCEL on cancel, and -255 with an empty selection otherwise.
        Dim RtnCode As Integer = -255
        Dim WW_Ret As Integer
        Dim WW_ErrMsg As String = ""
        Dim WW_Args As FK13Lot.gtypFK13LotZaikoArg

        Dim WW_sHin As String
        Dim WW_sHinNm1 As String
        Dim WW_sHinNm2 As String
        Dim WW_sSouko As String
        Dim WW_sSoukoRm As String
        Dim WW_sLotRenban As Integer

        Dim WW_JTMode As String = ""

        Try
            ' Both are reset first, so an early exit leaves an empty selection and the argument
            ' fields start empty.
            PO_SelLot.Initialize()

            WW_Args.Initialize()

            ' Item, names, warehouse and lot serial come from the record at PI_FirstRow; the mode
            ' cell read last picks the filter rule and the dialog mode below.
            With m_SpdInfo
                'Spdから対象項目の値を取得 F7
                WW_sHin = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)
                WW_Args.HIN_CD = WW_sHin
                'Spdから対象項目の値を取得
                WW_sHinNm1 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                WW_Args.HIN_NM1 = WW_sHinNm1
                'Spdから対象項目の値を取得
                WW_sHinNm2 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu)
                WW_Args.HIN_NM2 = WW_sHinNm2
                'Spdから対象項目の値を取得
                WW_sSouko = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu)
                WW_Args.SOUKO_CD = WW_sSouko
                'Spdから対象項目の値を取得
                WW_sSoukoRm = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                WW_Args.SOUKO_RM = WW_sSoukoRm
                'Spdから対象項目の値を取得
                WW_sLotRenban = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                'Spdから対象項目の値を取得
                WW_JTMode = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)


                ' The row's own lot serial is used twice: as the dialog's initial selection and,
                ' in the filter below, to keep the row's current lot visible.
                WW_Args.CanSelect = PI_CanSelect

                WW_Args.InitSel_LOT_RENBAN = WW_sLotRenban


                '在庫データ取得およびロット在庫計算
                WW_Ret = CalcAllLotZaiko(WW_Args.HIN_CD, WW_Args.SOUKO_CD, WW_Args.LotLst, WW_ErrMsg)
                ' CalcAllLotZaiko shows nothing itself; its message reaches the Finally block
                ' through WW_ErrMsg.
                If WW_Ret < 0 Then Exit Try

                ' Runs from the end because RemoveAt shifts later entries down; going backwards
                ' keeps every index not yet visited valid.
                For i As Integer = WW_Args.LotLst.Count - 1 To 0 Step -1

                    '前画面から呼ばれて
                    If PI_KeyDownF3 = False And
                        (gunyTANA_SUR_KBN <> genmTanaSurKbn.Jur AndAlso WW_Args.LotLst(i).JituSur > 0) Then
                        'ロット在庫のロット数を変えた場合の処理
                        '考え方は自ロットのデータはそのままにし、他ロットのデータは現在庫がある場合、
                        'ロット在庫データを表示する。
                        '倉庫ボックスからの呼出時

                        '自ロットのの更新のとき

                    Else
                        ' Lots with actual stock under the Jur quantity kind skip every removal
                        ' rule below and stay in the list.
                        If gunyTANA_SUR_KBN <> genmTanaSurKbn.Jur OrElse WW_Args.LotLst(i).JituJur <= 0 Then


                            ' Lots with serial 0, and the lot already set on this row, are kept
                            ' through Continue For; only other lots go on to the removal rules.
                            If Not WW_Args.LotLst(i).LOT_RENBAN = 0 AndAlso
                                 ((WW_sLotRenban = 0) OrElse
                                 (Not WW_Args.LotLst(i).LOT_RENBAN = WW_sLotRenban)) Then
                            Else
                                Continue For
                            End If
                            '同一行のときは自分自身なので
                            If PI_KeyDownF3 = True Then
                                'F3キーから呼ばれるとき
                                Dim WW_DATE1 As Date
                                ' Date.Parse throws when the slip date box cannot be formatted
                                ' into a date; the Catch then shows the message and returns -255.
                                WW_DATE1 = Date.Parse(Com06.Com06_DayFmt(txtDenYmd.Text))
                                Dim WW_YMD1 As String = ""
                                WW_DATE1 = WW_DATE1.AddDays(gunyNISSU_LOT_DISP * -1)
                                ' The cutoff is the slip date minus gunyNISSU_LOT_DISP days,
                                ' written as invariant yyyyMMdd so the plain string comparison
                                ' below orders like dates for 8-digit values.
                                WW_YMD1 = WW_DATE1.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

                                ' With F3, a lot is removed if it came in before the cutoff or if
                                ' it has actual stock on hand, in sury for other quantity kinds
                                ' and in jury for the Jur kind.
                                If WW_Args.LotLst(i).LOT_IN_YMD < WW_YMD1 Or
                                    ((gunyTANA_SUR_KBN <> genmTanaSurKbn.Jur AndAlso WW_Args.LotLst(i).JituSur > 0) OrElse
                                    (gunyTANA_SUR_KBN = genmTanaSurKbn.Jur AndAlso WW_Args.LotLst(i).JituJur > 0)) Then
                                    WW_Args.LotLst.RemoveAt(i)
                                End If
                            ElseIf WW_JTMode = "511" Or WW_JTMode = "521" Or WW_JTMode = "531" Then
                                '仕掛指図入庫、製造番号別在庫振替
                                Dim WW_DATE2 As Date
                                ' For row modes 511, 521 and 531 only the age test applies; recent
                                ' lots stay even with stock on hand.
                                WW_DATE2 = Date.Parse(Com06.Com06_DayFmt(txtDenYmd.Text))
                                Dim WW_YMD2 As String = ""
                                WW_DATE2 = WW_DATE2.AddDays(gunyNISSU_LOT_DISP * -1)
                                WW_YMD2 = WW_DATE2.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

                                If WW_Args.LotLst(i).LOT_IN_YMD < WW_YMD2 Then
                                    WW_Args.LotLst.RemoveAt(i)
                                End If
                            Else
                                ' In every other case a lot that reached this point is dropped,
                                ' leaving only serial 0 and the row's own lot.
                                WW_Args.LotLst.RemoveAt(i)
                            End If

                        End If
                    End If

                Next
                ' Totals are summed after filtering, so they cover only the lots the dialog will
                ' show.
                For i As Integer = 0 To WW_Args.LotLst.Count - 1
                    WW_Args.Total.YukoSur += WW_Args.LotLst(i).YukoSur
                    WW_Args.Total.YukoJur += WW_Args.LotLst(i).YukoJur
                    WW_Args.Total.JituSur += WW_Args.LotLst(i).JituSur
                    WW_Args.Total.JituJur += WW_Args.LotLst(i).JituJur
                Next

                ' The last argument picks the dialog mode: 1 for row modes 511, 521 and 531, 2
                ' when opened by F3, otherwise 0.
                If WW_JTMode = "511" Or WW_JTMode = "521" Or WW_JTMode = "531" Then
                    WW_Ret = FK13Lot.ShowSansyo(Me, WW_Args, PO_SelLot, 1)
                Else
                    If PI_KeyDownF3 Then
                        WW_Ret = FK13Lot.ShowSansyo(Me, WW_Args, PO_SelLot, 2)
                    Else
                        WW_Ret = FK13Lot.ShowSansyo(Me, WW_Args, PO_SelLot, 0)
                    End If
                End If
                ' Same result mapping as the warehouse box: FK02.C_OK keeps the selection, cancel
                ' returns C_DLG_CANCEL, anything else returns -255 with the selection cleared.
                Select Case WW_Ret
                    Case FK02.C_OK
                        '選択

                    Case C_DLG_CANCEL
                        '選択無し(キャンセル)
                        RtnCode = C_DLG_CANCEL
                        PO_SelLot.Initialize()
                        Exit Try

                    Case Else
                        PO_SelLot.Initialize()
                        Exit Try
                End Select

            End With

            RtnCode = FK02.C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name

        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCode
    End Function
#End Region

#Region "条件なし参照ボックス"
    Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd),
                                        ByRef PO_SelIdx As Integer) As Integer

        ' Lists the given orders for selection. Returns FK02.C_OK only when one is chosen, and -255
        ' on cancel as well as on error.
        Dim RtnCode As Integer = -255
        Dim WW_ErrMsg As String = ""
        Dim WW_ParamStyles As FK05.gtypFK05ColStyles
        Dim WW_DataList As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim WW_Data As FK05.gtypFK05Data

        Try

            ' Reset before the dialog; its value after a cancel depends on FK05.ShowSansyo.
            PO_SelIdx = 0

            'スタイル定義
            WW_ParamStyles.Initialize()
            ' The first three columns stay fixed while the rest scroll horizontally.
            WW_ParamStyles.FrozenColCnt = 3

            With WW_ParamStyles.Col_0
                .Title = "受注データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                ' Visible but zero wide, so the order data number travels with each row without
                ' taking screen space.
                .Width = 0
                .Visible = True
            End With
            With WW_ParamStyles.Col_1
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With WW_ParamStyles.Col_2
                .Title = "見積No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With WW_ParamStyles.Col_3
                .Title = "受注日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With WW_ParamStyles.Col_4
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With WW_ParamStyles.Col_5
                .Title = "納期"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With WW_ParamStyles.Col_6
                .Title = "得意先略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With WW_ParamStyles.Col_7
                .Title = "納入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With WW_ParamStyles.Col_8
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            'データ取得処理
            With WW_DataList
                'Listクリア
                .Clear()

                ' Rows are added in the same order as PI_DataLst, so positions in the two lists
                ' line up.
                For i As Integer = 0 To PI_DataLst.Count - 1

                    ' The same WW_Data value is refilled for each order; Initialize clears the
                    ' fields left by the previous one.
                    WW_Data.Initialize()

                    WW_Data.Fld_0 = CStr(PI_DataLst(i).JDATA_NO)  '受注データNo
                    WW_Data.Fld_1 = PI_DataLst(i).JYU_NO          '受注No
                    WW_Data.Fld_2 = PI_DataLst(i).MIT_NO          '見積No
                    WW_Data.Fld_3 = PI_DataLst(i).DEN_YMD         '受注日
                    ' Only 8-character dates are reformatted with slashes; any other length is
                    ' shown as stored.
                    If WW_Data.Fld_3.Length = 8 Then
                        WW_Data.Fld_3 = ToYMDFormat(WW_Data.Fld_3, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    WW_Data.Fld_4 = PI_DataLst(i).KENMEI        '件名
                    WW_Data.Fld_5 = PI_DataLst(i).NOUKI_YMD       '納期
                    If WW_Data.Fld_5.Length = 8 Then
                        WW_Data.Fld_5 = ToYMDFormat(WW_Data.Fld_5, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    WW_Data.Fld_6 = PI_DataLst(i).TOKSK_RM        '得意先略名
                    WW_Data.Fld_7 = PI_DataLst(i).NOUNYU_NM1      '納入先名１
                    WW_Data.Fld_8 = PI_DataLst(i).TAN_RM          '担当者略名

                    .Add(WW_Data)

                Next

            End With

            ' Any result other than FK02.C_OK, a cancel included, leaves RtnCode at -255.
            Select Case FK05.ShowSansyo(Me, "受注No", WW_ParamStyles, WW_DataList, PO_SelIdx)
                Case FK02.C_OK
                    '選択
                    RtnCode = FK02.C_OK
                    Exit Try

                Case Else
                    Exit Try

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name

        Finally
            ' Only an exception fills WW_ErrMsg here, so a cancel returns quietly without a
            ' message box.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCode
    End Function

#End Region


End Class
