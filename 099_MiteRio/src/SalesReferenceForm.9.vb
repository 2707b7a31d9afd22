' Displays slip history entries one at a time in the spd1_Main grid, where the list m_Rireki is
' walked with first, previous, next and last buttons. Each HistoryEntry holds a slip header, its
' totals and its OrderDetail lines, and the shared index m_nRirekiPos selects the current entry
' for both the resize and fill steps. SetSpdFromList first calls SpdResizeRowCount so the grid has
' the current entry's line count times m_SpdInfo.DanSuu rows. It then copies each detail's fields
' into the cells that SheetFieldId locates through m_SpdInfo.Fld. The move buttons only change
' m_nRirekiPos and then call RefreshRireki, and any error text is gathered into a message shown in
' a warning box.
Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001
    'ビルド用

#Region "定数宣言（非公開）"
#End Region

#Region " メンバー変数の宣言 "

    ''' <summary>
    ''' One slip in the history list: header values, precomputed totals and the detail lines in Bd.
    ''' It is a value type, so changing an element read out of m_Rireki changes only the copy.
    ''' </summary>
    Private Structure HistoryEntry
        Dim KAISYA_CD As String
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim SETL_YMD As String
        Dim MON_SIMYMD As String
        Dim DEN_YMD As String
        Dim HAIT_YMD As String
        Dim TIKU_CD As String
        Dim TIKU_NM As String
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim GOTANTOU As String
        Dim JYU_NO As String
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TOKSK_TNO As String
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim KENMEI As String
        Dim NOUNYU_CD As String
        Dim NOUNYU_NM1 As String
        Dim NOUNYU_NM2 As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim ADR3 As String
        Dim ADR4 As String
        Dim TELNO As String
        Dim FAXNO As String
        Dim NOUNYU_GOTANTOU As String
        Dim SIME_YMD As String
        Dim KEIJO_FL As FKDef.genmKeijoFl
        Dim TEKI_CD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TUKA_CD As String
        Dim RATE As Decimal
        Dim SHIP_VIA As String
        Dim VESSEL_NAME_TITLE As String
        Dim VESSEL_NAME As String
        Dim MEMO As String
        Dim DEN_FL As Integer
        Dim TENSO_FL As FKDef.genmTensoFl
        Dim SEIQ_FL As Integer
        Dim IMPORT_FL As Integer
        Dim LOG_FL As FKDef.genmLogKbn
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer

        Dim ZEIOFF_Sum As Decimal           ' 抜き消費税額合計
        Dim ZEI_Sum As Decimal              ' 課税対象額　消費税額合計
        Dim IKKATUZEI_Sum As Decimal        ' 明細項目外の一括消費税額合計
        Dim ZEI_Denpyo As Decimal           ' 伝票計消費税額
        Dim KIN_Sum As Decimal              ' 金額合計
        Dim GENKA_Sum As Decimal            ' 原価金額
        Dim NEBIKI_Sum As Decimal           ' 値引
        Dim ArariGak As Decimal             ' 粗利額
        Dim ArariRit As Integer             ' 粗利額率
        Dim GokeiKin As Decimal             ' 伝票合計金額
        Dim Gaika_Sum As Decimal            ' 外貨金額合計

        ''' <summary>
        ''' Detail lines of this slip. SpdResizeRowCount multiplies its Count by DanSuu to size the
        ''' grid, so it must be a non-null list whenever this entry is current.
        ''' </summary>
        Dim Bd As List(Of OrderDetail)
    End Structure
#End Region

#Region " コントロール "

#End Region

#Region " コモンメソッド "
#Region "非公開メソッド"
    '-------------------------------------------------------------
    '　機能：伝票一覧からスプレッドに値を出力する。
    '　引数：（I）伝票一覧、（I）通貨コード 'ADD 2012.10.23  外貨対応
    '　戻値：０：正常終了、−１：エラー
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of OrderDetail), _
                                    ByVal PI_TukaCd As String, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Grid row where the current detail's block begins, which is the detail index times
        ' DanSuu.
        Dim PnTmp As Integer
        Dim IDX_Bd As Integer

        ' Stays -1 when the currency code is not found in _currencyList, and both digit counts
        ' below then stay 0.
        Dim nTukaIdx As Integer = -1 ''' ADD 2012.10.23  外貨対応
        Dim nTankaKeta As Integer = 0
        Dim nKinKeta As Integer = 0

        ' Returns -255 on any failure, including a failed resize, and only reaches 0 after every
        ' detail has been written.
        SetSpdFromList = -255
        Try
            PO_ErrMsg = ""

            ' Looks up the currency so the foreign unit price and amount cells can show that
            ' currency's decimal places. An unknown code leaves them at 0 places.
            nTukaIdx = MDL_FK25.FK25_GetTukaIdx(_currencyList, PI_TukaCd)
            If nTukaIdx >= 0 Then
                Dim WorkTuka As MDL_FK25.gtypFK25Tuka
                WorkTuka = _currencyList(nTukaIdx)
                nTankaKeta = WorkTuka.TANKA_KETA
                nKinKeta = WorkTuka.KIN_KETA
            End If

            '---------------------------
            'スプレッドの行数調整
            If Me.SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                ' PO_ErrMsg already carries the resize error, and the return value is still -255.
                Exit Function
            End If

            With m_SpdInfo
                ' The grid rows are sized from m_Rireki(m_nRirekiPos).Bd and not from PI_Bd, so
                ' PI_Bd must be no longer than the current entry's detail list or the cell writes
                ' run past the last row. An empty list writes nothing and returns 0.
                For IDX_Bd = 0 To PI_Bd.Count - 1
                    ' Each detail takes DanSuu grid rows, and a field's row is this base plus its
                    ' Dan offset. For example, with DanSuu 2, detail index 3 starts at row 6, and
                    ' a field with Dan 1 lands on row 7.
                    PnTmp = IDX_Bd * .DanSuu '1明細当たり何行？ spinfoで判制した行数を格納する変数DanSuu
                    ' The decimal places are set per cell before the value is written. These cells
                    ' are expected to be CurrencyCellType, and any other cell type makes the cast
                    ' throw, which ends the method with -255.
                    CType(Me.spd1_Main.Cells(PnTmp + .Fld(SheetFieldId.GAI_TANKA).Dan, .Fld(SheetFieldId.GAI_TANKA).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = nTankaKeta     ''ADD 2012.10.23   外貨対応
                    CType(Me.spd1_Main.Cells(PnTmp + .Fld(SheetFieldId.GAI_KIN).Dan, .Fld(SheetFieldId.GAI_KIN).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = nKinKeta       ''ADD 2012.10.23   外貨対応

                    ' The line number goes on the row header of the block's first row only.
                    Me.spd1_Main.RowHeader.Cells(PnTmp, 0).Value = PI_Bd(IDX_Bd).LINE_NO
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.JYU_NO).Dan, .Fld(SheetFieldId.JYU_NO).Retu, PI_Bd(IDX_Bd).JYU_NO, False)  'UPD 2011.02.11

                    Dim strTmp2 As String
                    strTmp2 = ""
                    ' A JLINE_NO of 0 is shown as a blank cell, not as "0".
                    If (PI_Bd(IDX_Bd).JLINE_NO = 0) Then
                        strTmp2 = ""
                    Else
                        strTmp2 = CType(PI_Bd(IDX_Bd).JLINE_NO, String).Trim
                    End If
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.JLINE_NO).Dan, .Fld(SheetFieldId.JLINE_NO).Retu, strTmp2, False)
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.DENKU_RM).Dan, .Fld(SheetFieldId.DENKU_RM).Retu, PI_Bd(IDX_Bd).DENKU_RM, False)

                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.HIN_CD).Dan, .Fld(SheetFieldId.HIN_CD).Retu, PI_Bd(IDX_Bd).HIN_CD, False)
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.HIN_NM1).Dan, .Fld(SheetFieldId.HIN_NM1).Retu, PI_Bd(IDX_Bd).HIN_NM1, False)
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.KIKAKU).Dan, .Fld(SheetFieldId.KIKAKU).Retu, PI_Bd(IDX_Bd).KIKAKU, False)
                    ' Warehouse cells are filled only when the warehouse option is enabled.
                    ' Otherwise those cells keep whatever they already hold.
                    If (FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari) Then
                        SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.SOUKO_CD).Dan, .Fld(SheetFieldId.SOUKO_CD).Retu, PI_Bd(IDX_Bd).SOUKO_CD, False)      ' UPD 2007.01.17 倉庫コードと文字列に変更
                        SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.SOUKO_RM).Dan, .Fld(SheetFieldId.SOUKO_RM).Retu, PI_Bd(IDX_Bd).SOUKO_RM, False)
                    End If
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.LOT_NO).Dan, .Fld(SheetFieldId.LOT_NO).Retu, PI_Bd(IDX_Bd).LOT_NO, False)          ' ADD 2010.11.17 LotNo項目追加対応
                    SpdComm.SetCellValue_Integer(spd1_Main, PnTmp + .Fld(SheetFieldId.LOT_RENBAN).Dan, .Fld(SheetFieldId.LOT_RENBAN).Retu, PI_Bd(IDX_Bd).LOT_RENBAN, False)          ' ADD 2011.08.15 LOT_RENBANを追加
                    SpdComm.SetCellValue_Date(spd1_Main, PnTmp + .Fld(SheetFieldId.SELL_BY_YMD).Dan, .Fld(SheetFieldId.SELL_BY_YMD).Retu, PI_Bd(IDX_Bd).SELL_BY_YMD, False)  'ADD 2007.10.23 ロット管理内容追加 2011.02.11

                    ' Units-per-case and case count are filled only when that option is enabled.
                    If (FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari) Then
                        SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.IRI_SUR).Dan, .Fld(SheetFieldId.IRI_SUR).Retu, PI_Bd(IDX_Bd).IRI_SUR, False)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.CASE_SUR).Dan, .Fld(SheetFieldId.CASE_SUR).Retu, PI_Bd(IDX_Bd).CASE_SUR, False)
                    End If
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.G_TANKA_FL).Dan, .Fld(SheetFieldId.G_TANKA_FL).Retu, PI_Bd(IDX_Bd).G_TANKA_FL, False)
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.TANKA_FL).Dan, .Fld(SheetFieldId.TANKA_FL).Retu, PI_Bd(IDX_Bd).TANKA_FL, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.JUR).Dan, .Fld(SheetFieldId.JUR).Retu, PI_Bd(IDX_Bd).JUR, False)
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.JUR_TANI_NM).Dan, .Fld(SheetFieldId.JUR_TANI_NM).Retu, PI_Bd(IDX_Bd).JUR_TANI_NM, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.SUR).Dan, .Fld(SheetFieldId.SUR).Retu, PI_Bd(IDX_Bd).SUR, False)

                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.TANI_NM).Dan, .Fld(SheetFieldId.TANI_NM).Retu, PI_Bd(IDX_Bd).TANI_NM, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.GENTANKA).Dan, .Fld(SheetFieldId.GENTANKA).Retu, PI_Bd(IDX_Bd).GENTANKA, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.GEN_ZEIOFF_MOTO).Dan, .Fld(SheetFieldId.GEN_ZEIOFF_MOTO).Retu, PI_Bd(IDX_Bd).GEN_ZEIOFF_MOTO, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.TANKA).Dan, .Fld(SheetFieldId.TANKA).Retu, PI_Bd(IDX_Bd).TANKA, False)
                    ' When the current slip's DEN_NO is 999999999, the amount column shows the
                    ' line's IKKATUZEI instead of KIN. The test reads the current history entry,
                    ' not PI_Bd.
                    If (m_Rireki(m_nRirekiPos).DEN_NO = 999999999) Then
                        SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.KIN).Dan, .Fld(SheetFieldId.KIN).Retu, PI_Bd(IDX_Bd).IKKATUZEI, False)
                    Else
                        SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.KIN).Dan, .Fld(SheetFieldId.KIN).Retu, PI_Bd(IDX_Bd).KIN, False)
                    End If
                    ''' ADD START 2012.10.23   外貨対応
                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.GAI_TANKA).Dan, .Fld(SheetFieldId.GAI_TANKA).Retu, PI_Bd(IDX_Bd).GAI_TANKA, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.GAI_KIN).Dan, .Fld(SheetFieldId.GAI_KIN).Retu, PI_Bd(IDX_Bd).GAI_KIN, False)
                    ''' ADD E N D   2012.10.23   外貨対応

                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.BIKOU).Dan, .Fld(SheetFieldId.BIKOU).Retu, PI_Bd(IDX_Bd).BIKOU, False)
                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.BIKOU2).Dan, .Fld(SheetFieldId.BIKOU2).Retu, PI_Bd(IDX_Bd).BIKOU2, False)      'ADD 2009.03.02


                    ' Integer flags become check boxes, and any non-zero value shows as checked.
                    SpdComm.SetCellValue_Boolean(spd1_Main, PnTmp + .Fld(SheetFieldId.CHECK_MK).Dan, .Fld(SheetFieldId.CHECK_MK).Retu, PI_Bd(IDX_Bd).CHECK_MK <> 0, False)

                    ''消費税付加対応
                    SpdComm.SetCellValue_Boolean(spd1_Main, PnTmp + .Fld(SheetFieldId.UGSF_FL).Dan, .Fld(SheetFieldId.UGSF_FL).Retu, PI_Bd(IDX_Bd).UGSF_FL <> 0, False)

                    SpdComm.SetCellValue_String(spd1_Main, PnTmp + .Fld(SheetFieldId.KAZEI_RM).Dan, .Fld(SheetFieldId.KAZEI_RM).Retu, PI_Bd(IDX_Bd).KAZEI_RM, False)

                    'UPD 2011.02.11 ------------------------------------------------ START
                    '---- CHG START 2009.03.21
                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.GEN_ZEIOFF_Haifugo).Dan, .Fld(SheetFieldId.GEN_ZEIOFF_Haifugo).Retu, PI_Bd(IDX_Bd).GEN_ZEIOFF_MOTO + PI_Bd(IDX_Bd).HAIFU_KIN, False)
                    '---- CHG END 2009.03.21

                    SpdComm.SetCellValue_Decimal(spd1_Main, PnTmp + .Fld(SheetFieldId.HAIFU_KIN).Dan, .Fld(SheetFieldId.HAIFU_KIN).Retu, PI_Bd(IDX_Bd).HAIFU_KIN, False)
                    'UPD 2011.02.11 ------------------------------------------------ END


                    If PI_Bd(IDX_Bd).DENKU_CD = "591" Then        'ADD 2011.02.11
                        ' Detail code "591" colours every row and displayed column of that
                        ' detail's block blue.
                        spd1_Main.Cells(PnTmp, 0, PnTmp + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                    Else
                        ' Setting black explicitly clears any blue left on reused rows by a
                        ' previously displayed slip.
                        spd1_Main.Cells(PnTmp, 0, PnTmp + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End If
                    '------------------------------------------------------
                Next


            End With

            SetSpdFromList = 0
        Catch ex As Exception
            ' Builds the error text from the exception message plus the declaring type and method
            ' name of frame 0.
            Dim sb As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sb.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sb.GetMethod().Name()
        End Try

    End Function
    '-------------------------------------------------------------
    ' 　機能：スプレッドの行数を格納すべき履歴の内容に変更する。
    '　引数：（O）エラーメッセージ
    '　戻値：0:正常終了、0以外:エラー
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 unless the row count is brought to the target without an exception.
        SpdResizeRowCount = -255
        Try
            PO_ErrMsg = ""
            Dim nSpdRowCount As Integer
            Dim nNewRowCount As Integer

            nSpdRowCount = Me.spd1_Main.RowCount
            ' Target rows are the detail count times DanSuu. For example, 3 details with DanSuu 2
            ' need 6 rows, and an empty detail list needs 0.
            nNewRowCount = m_Rireki(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu

            If nSpdRowCount > nNewRowCount Then
                ' Surplus rows are dropped from the end in one step.
                Me.spd1_Main.RowCount = nNewRowCount
            ElseIf nSpdRowCount < nNewRowCount Then
                With m_SpdInfo
                    ' Adds one detail block per pass at the current end of the grid. The loop ends
                    ' only when AddNewRow has grown RowCount to at least the target.
                    Do While nSpdRowCount < nNewRowCount
                        SpdComm2.AddNewRow(m_SpdInfo, Me.spd1_Main, nSpdRowCount, _
                                          SpdComm2.cellBorderType.Meisai_Top, Nothing)
                        With Me.spd1_Main
                            ' The first and second rows of each new block get the upper and lower
                            ' background colours, which assumes each block spans at least two
                            ' rows.
                            .Cells(nSpdRowCount, 0, nSpdRowCount, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                            .Cells(nSpdRowCount + 1, 0, nSpdRowCount + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                        End With
                        ' Re-reads the row count from the grid, so progress depends on how many
                        ' rows AddNewRow actually inserted.
                        nSpdRowCount = Me.spd1_Main.RowCount
                    Loop
                End With
            End If

            SpdResizeRowCount = 0

        Catch ex As Exception
            Dim sb As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                 sb.GetMethod().ReflectedType.ToString() & vbCrLf & _
                 sb.GetMethod().Name()
        End Try

    End Function
#End Region 'メソッド

#Region "■前、次、先頭、最後　ボタンイベント■"

    '----------------------------------------
    '　機能：左下矢印ボタン共通処理
    '　引数：（I）クリックされたボタン
    Private Sub SubMoveBtnSyori(ByVal PI_Button As System.Windows.Forms.Button)

        Dim Msg As String = ""
        Try
            ' Buttons are matched by Name. An unrecognised button leaves m_nRirekiPos unchanged
            ' and refreshes nothing.
            Select Case PI_Button.Name
                Case Me.btnMoveFirst.Name
                    ' Moving to the first entry is refused with a beep when the position is
                    ' already at 0.
                    If (m_nRirekiPos > 0) Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Me.btnMovePrevious.Name
                    If (m_nRirekiPos > 0) Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Me.btnMoveNext.Name
                    ' Moving forward is refused when the position is already on the last entry.
                    ' For example, with 5 entries and position 4 it beeps. With an empty list the
                    ' bound is -1, so it also beeps.
                    If (m_nRirekiPos < m_Rireki.Count - 1) Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Me.btnMoveLast.Name
                    If (m_nRirekiPos < m_Rireki.Count - 1) Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select

            ' Redisplay happens only after the position has really changed, because every refused
            ' move exits before this call.
            Call RefreshRireki(Msg)

        Catch ex As Exception
            Dim sb As StackFrame = New StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & _
             sb.GetMethod().ReflectedType.ToString() & vbCrLf & _
             sb.GetMethod().Name()

        Finally
            ' Any message, whether it came from RefreshRireki or from an exception here, is shown
            ' in a warning box titled with the screen name.
            If Msg <> "" Then
                MessageBox.Show(Msg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        End Try

    End Sub
#End Region

#End Region

#Region "キックモード"

    ''' <summary>
    ''' Result codes for a kicked task: 0 for success and 1 for error.
    ''' </summary>
    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    ''' <summary>
    ''' Only an Empty task type is defined, and Initialize uses it as the reset value.
    ''' </summary>
    Private Enum bgKickType As Integer
        Empty = 0
    End Enum

    ''' <summary>
    ''' Describes one task to kick: the target id, the executable path and command line, flags for
    ''' whether it was entered and kicked, and its error text.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        ''' <summary>
        ''' Returns every field to its empty state: the Empty type, blank strings and both flags
        ''' False. Because this is a structure, it must be called on the variable itself, not on a
        ''' copy.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub

    End Structure

#End Region

#Region "外部に開示するイベント"
    ''' <summary>
    ''' Signature for notifying that work on another thread has finished. The sender is passed
    ''' ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)    '別スレッドの処理が終わったことを知らせ
#End Region

#Region "列挙体"          '' Privateは不要
    ''' <summary>
    ''' Screen modes: 0 means initialisation failed, and RirekiDsp means a history entry is on
    ''' display.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        KeyInp = 1
        RirekiDsp = 2           ' 履歴で参照中
        QuickDsp = 3
    End Enum
    ''' <summary>
    ''' Index into m_SpdInfo.Fld for each grid field. Each value gives that field's Dan row offset
    ''' within a detail block and its Retu column.
    ''' </summary>
    Private Enum SheetFieldId As Integer
        JYU_NO = 0
        JLINE_NO
        DENKU_RM            ''## 2008.01.10
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_CD            ''# 2007.01.17  倉庫コードと文字列に変更
        SOUKO_RM
        LOT_NO              ' ADD 2010.11.17 LotNo項目追加
        LOT_RENBAN          ' ADD 2011.08.15 LOT_RENBANを追加
        SELL_BY_YMD         ''# 2007.09.02 ロット対応
        G_TANKA_FL
        TANKA_FL
        IRI_SUR
        CASE_SUR
        JUR
        JUR_TANI_NM
        SUR
        TANI_NM
        GAI_TANKA       '' 2012.10.22 
        GAI_KIN         '' 2012.10.22 
        GENTANKA        'ADD 2011.02.11
        GEN_ZEIOFF_MOTO        'ADD 2011.02.11
        TANKA
        KIN
        BIKOU
        BIKOU2
        CHECK_MK            '' 2007.05.16
        UGSF_FL             ''消費税付加対応
        KAZEI_RM
        GEN_ZEIOFF_Haifugo
        HAIFU_KIN           ' ADD 2011.02.11

        ''' <summary>
        ''' Equals the number of displayed fields listed above (32). Inserting a field before this
        ''' line raises this value and Count_All and shifts every later index.
        ''' </summary>
        Count_Dsp
        ''' <summary>
        ''' Shares its value with Count_Dsp, so Count_All takes the next value, 33.
        ''' </summary>
        Dummy = Count_Dsp

        Count_All

    End Enum
#End Region

#Region "構造体"
    ''' <summary>
    ''' One detail line of a slip, copied field by field into the grid by SetSpdFromList.
    ''' </summary>
    Private Structure OrderDetail
        Dim JYU_NO As String                    '' 2006.11.21
        ''' <summary>
        ''' 0 means no source line and is shown blank.
        ''' </summary>
        Dim JLINE_NO As Integer
        Dim LINE_NO As Integer
        ''' <summary>
        ''' The value "591" turns the line's grid block blue.
        ''' </summary>
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim HIN_CD As String
        Dim LOT_RENBAN As Integer           ' ADD 2011.08.15
        Dim LOT_NO As String        ' ADD 2010.11.17 LotNo項目追加対応
        Dim SELL_BY_YMD As String
        Dim G_TANKA_FL As String
        Dim TANKA_FL As String
        Dim IRI_SUR As Decimal
        Dim CASE_SUR As Decimal
        Dim JUR_TANI_NM As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim JUR As Decimal
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim GENTANKA As Decimal
        Dim TANKA As Decimal
        Dim GEN_ZEIOFF_MOTO As Decimal
        Dim KIN As Decimal
        Dim GAI_TANKA As Decimal ' 追加 2012.10.19  外貨対応
        Dim GAI_KIN As Decimal   ' 追加 2012.10.19  外貨対応
        Dim BIKOU As String
        Dim BIKOU2 As String
        ''' <summary>
        ''' Non-zero shows as a checked box.
        ''' </summary>
        Dim CHECK_MK As Integer
        Dim UGSF_FL As Integer                  ''消費税付加対応
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal

        Dim HAIFU_KIN As Decimal        ' ADD 2011.02.11
        ''' <summary>
        ''' Shown in the amount column instead of KIN only for the slip whose DEN_NO is 999999999.
        ''' </summary>
        Dim IKKATUZEI As Decimal        ' ADD 2011.02.11

    End Structure

#End Region


End Class
