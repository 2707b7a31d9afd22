' Controls the entry grid of a payment slip screen. It sets which cells of an added record can be
' edited, numbers the record headers, totals the amounts and starts the insert of new data. The
' grid stores each record across m_SpdInfo.DanSuu rows, so every method steps through the first
' row of each record and reaches a field through its .Dan row offset and .Retu column. SpdReNumber
' and RefreshTotal walk the records in the same way: both leave out the last DanSuu rows when row
' adding is allowed, and both pass over records whose delete check is set. SubDataInsert
' validates, copies the grid and header data, checks the supplier's payment closing date and sets
' the simultaneous posting and offset flags before it starts the bgwKousin background worker; on
' any earlier exit it reports an error result through SubAfterKousinBtn instead.
Imports JPN = System.Globalization.JapaneseCalendar
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "定数宣言エリア"
    '画面名
    '合計額オーバーフロー（保存不可）
    Private Const C_ERR_MAXOVER As Integer = -100
#End Region

#Region "変数定義エリア"

    '個別権限情報

    '以下BD用スキーマ

    '一連の更新処理に必要な情報

    '一連の更新処理後，待つ必要のある監視処理に必要な情報
    '（レコードの更新，読み直しなど＝一連の更新処理，待つ必要がない処理＝帳票発行など）

    '当月支払

#End Region

#Region "コントロール"
#End Region


#Region "初期処理"

#End Region

#Region "スプレッド処理"

    '-------------------------------------------------------------------------------
    ' スプレッドセルのステータスを設定(追加処理を行った時にセルの入力制限をかける)
    '-------------------------------------------------------------------------------
    ' PI_FirstRow;追加する一行目 PI_IsDoujiSousai;同時相殺
    '-------------------------------------------------------------------------------
    Private Sub SpdSetCellState_OneLine(PI_FirstRow As Integer, Optional PI_IsDoujiSousai As Boolean = False)

        ' This stays empty unless an exception is caught, because the Finally block shows a
        ' warning only when it holds text.
        Dim strErrAt As String
        strErrAt = ""

        Try

            With m_SpdInfo

                Dim strZeiKbn As String

                ' The slip category is read once from the record's first row plus the field's row
                ' offset. An empty or unlisted value falls to Case Else below.
                With .Fld(fldId.DENKU_CD)
                    strZeiKbn = GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' In the simultaneous-offset first row only the remarks and the mark stay
                ' editable. All amount, code and bill fields are locked, and the slip category read
                ' above is not used.
                If PI_IsDoujiSousai = True Then
                    '同時相殺(その他支払1行目)

                    With .Fld(fldId.DENKU_RM)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.KOZA_NM)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.TEG_NO)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.FUR_YMD)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.TEG_YMD)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.KIN)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.MIHA_KIN)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.BIKOU)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    With .Fld(fldId.TOKSK_RM)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With .Fld(fldId.CHECK_MK)
                        ' The mark is unlocked directly on the cell and also marked editable.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                Else

                    'その他支払複数行対応(2行目以降と同時相殺(その他支払追加行))

                    With .Fld(fldId.KIN)
                        ' Outside the offset first row, the amount is always editable, whatever
                        ' the slip category.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    With .Fld(fldId.MIHA_KIN)
                        ' Category 311 locks the unpaid amount even though it is otherwise handled
                        ' like the other account codes.
                        If strZeiKbn = "311" Then
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        Else
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End If
                    End With

                    With .Fld(fldId.BIKOU)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    With .Fld(fldId.CHECK_MK)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    ' The account, bill and offset-customer fields are opened by slip category.
                    ' Only 318 lets the offset customer be chosen, and only 314 and 384 unlock the
                    ' bill number and the two bill dates.
                    Select Case strZeiKbn
                        Case "314", "384"
                            '手形
                            With .Fld(fldId.DENKU_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.KOZA_NM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.TEG_NO)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.FUR_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.TEG_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.TOKSK_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                        ' Account categories open the slip category remark and the account name
                        ' but lock the bill fields and the offset customer. Category 311 is listed
                        ' here too, so it differs only in the unpaid amount locked above.
                        Case "313", "310", "311", "383", "380", "381"
                            '口座
                            With .Fld(fldId.DENKU_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.KOZA_NM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.TEG_NO)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.FUR_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TOKSK_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                        Case "318"
                            '相殺
                            With .Fld(fldId.DENKU_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.KOZA_NM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_NO)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.FUR_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TOKSK_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                        ' Category 389 locks every category-dependent field, which leaves only the
                        ' amount, the unpaid amount, the remarks and the mark editable.
                        Case "389"
                            '対象外
                            With .Fld(fldId.DENKU_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.KOZA_NM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_NO)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.FUR_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TOKSK_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                        ' Unknown categories get the same layout as 318, except that the offset
                        ' customer stays locked.
                        Case Else
                            With .Fld(fldId.DENKU_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With

                            With .Fld(fldId.KOZA_NM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_NO)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.FUR_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TEG_YMD)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                            With .Fld(fldId.TOKSK_RM)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With

                    End Select

                End If

            End With

        Catch ex As System.Exception
            ' The warning is built from the exception message plus the class and method name taken
            ' from frame 0 of a new stack trace, which is this method itself.
            strErrAt = ex.Message + vbCrLf + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrAt <> "" Then
                MessageBox.Show(strErrAt, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　再採番
    '-------------------------------------------------------------------------------
    Private Sub SpdReNumber()

        Dim strErrAt As String
        Dim intTarget_CurRow, intTarget_Bottom, intSeq As Integer

        strErrAt = ""
        intSeq = 0

        Try

            ' The last grid row index is the starting bound. When m_GamenKyoka.RowAdd is set, the
            ' last DanSuu rows are also excluded, so the final record never gets a number.
            intTarget_Bottom = spd1_Main.RowCount - 1

            If m_GamenKyoka.RowAdd = True Then
                intTarget_Bottom = intTarget_Bottom - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo

                ' Only the first row of each record is visited. With DanSuu 2, RowCount 8 and row
                ' adding allowed, the bottom is 7 - 2 = 5 and the loop end is 5 - 2 + 1 = 4, so
                ' rows 0, 2 and 4 are numbered and rows 6 and 7 are not.
                For intTarget_CurRow = 0 To intTarget_Bottom - .DanSuu + 1 Step .DanSuu

                    ' A record with its delete check set gets a blank header and does not advance
                    ' the counter, so the remaining records are numbered 1, 2, 3 and so on without
                    ' gaps.
                    If GetCellValue_Boolean(spd1_Main, intTarget_CurRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                        '欄外に行数を入力
                        spd1_Main.RowHeader.Cells(intTarget_CurRow, 0).Value = ""
                    Else
                        intSeq = intSeq + 1
                        ' The number is written only to header column 0 of the record's first row.
                        spd1_Main.RowHeader.Cells(intTarget_CurRow, 0).Value = intSeq

                    End If

                Next
            End With

        Catch ex As System.Exception
            strErrAt = ex.Message + vbCrLf + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrAt <> "" Then
                MessageBox.Show(strErrAt, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 工程合計額計算
    ''' </summary>
    ''' <param name="PI_FirstRow">オーバーフロー発生時にゼロクリアを行う先頭行</param>
    ''' <returns>0 正常終了
    ''' -100: オーバーフローのため保存不可, PI_FirstRow > -1の時はゼロクリア再計算済み</returns>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer

        ' The result stays -255 when an exception other than OverflowException is caught, because
        ' that Catch only builds a message. Callers then receive neither C_OK nor C_ERR_MAXOVER.
        RefreshTotal = -255

        Dim strErrAt As String = ""
        Dim intTarget_CurRow, intBottom As Integer
        Dim strWk As String
        Dim decShohinKin, decMihaKin As Decimal

        Try
            ' The totals are cleared first, so each call recomputes them from the grid instead of
            ' adding to earlier sums.
            m_BdTotal.Initialize()

            intBottom = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                intBottom = intBottom - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The records are walked as in SpdReNumber: first rows only, without the last
                ' DanSuu rows when row adding is allowed.
                For intTarget_CurRow = 0 To intBottom - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                    If GetCellValue_Boolean(spd1_Main, intTarget_CurRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                        Continue For
                    End If

                    strWk = GetCellValue_String(spd1_Main, intTarget_CurRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    decShohinKin = GetCellValue_Decimal(spd1_Main, intTarget_CurRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    decMihaKin = GetCellValue_Decimal(spd1_Main, intTarget_CurRow + .Fld(fldId.MIHA_KIN).Dan, .Fld(fldId.MIHA_KIN).Retu)

                    With m_BdTotal
                        ' Every record not marked for deletion is counted, including categories
                        ' 311 and 381, but those two categories add nothing to either sum. For
                        ' example, records of 1,000 in category 310 and 500 in category 311 give a
                        ' KIN of 1,000 and a LineCnt of 2.
                        .LineCnt += 1
                        If strWk <> "311" AndAlso strWk <> "381" Then
                            .KIN += decShohinKin
                            .MIHA_KIN += decMihaKin
                        End If
                    End With

                Next intTarget_CurRow
            End With

            With m_BdTotal
                ' The label shows only the KIN sum. MIHA_KIN is totalled here but is neither shown
                ' nor range-checked in this method.
                SetNumericLabelText(lblGokeiKin, .KIN)

                '当月支払
                SetTougetuSiharaiLabelText(m_Target.SHADEN_SYU_FL, m_nTougetuSiharai, .KIN)

                Dim blnJudge As Boolean = True
                ' Only totals from -99,999,999,999 to 99,999,999,999 inclusive pass. For example,
                ' 60,000,000,000 plus 50,000,000,000 gives 110,000,000,000, which makes the result
                ' C_ERR_MAXOVER. Both labels are updated before this check, so they already show
                ' the out-of-range total.
                If -99999999999D <= .KIN AndAlso .KIN <= 99999999999D Then
                    blnJudge = False
                End If

                If blnJudge = True Then
                    RefreshTotal = C_ERR_MAXOVER
                Else
                    RefreshTotal = C_OK
                End If
            End With

        Catch oex As OverflowException
            ' An overflow while summing is also treated as too large. No message is built here
            ' because the Finally block supplies it; in this case the labels were not updated.
            RefreshTotal = C_ERR_MAXOVER

        Catch ex As System.Exception
            strErrAt = ex.Message + vbCrLf + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' On overflow, the fixed message replaces any other text. When a first row is given,
            ' that record's amounts are zeroed and the totals are recomputed with -1, which
            ' prevents a second clear. The nested call's result is discarded, so this call still
            ' returns C_ERR_MAXOVER. If the recomputed total is still out of range, the nested
            ' call shows its own warning before this one.
            If RefreshTotal = C_ERR_MAXOVER Then
                strErrAt = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal(-1)
                End If
            End If

            If strErrAt <> "" Then
                MessageBox.Show(strErrAt, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' オーバーフロー対応，備考以外全てのセルをゼロクリア
    ''' </summary>
    ''' <param name="PI_FirstRow">開始行</param>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        ' Zero is written to the amount and the unpaid amount of the record that starts at
        ' PI_FirstRow, each at its own row offset. The record's other fields are left unchanged.
        With m_SpdInfo

            '商品金額
            '消費税額
            With .Fld(fldId.KIN)
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
            End With

            With .Fld(fldId.MIHA_KIN)
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
            End With


        End With

    End Sub

#End Region


#Region "処理処理(サブルーチン)"

    '-------------------------------------------------------------------------------
    ' 新規入力データの追加処理
    '-------------------------------------------------------------------------------
    ' PI_IsDoujiSousai;同時相殺
    '-------------------------------------------------------------------------------
    Private Sub SubDataInsert(Optional PI_IsDoujiSousai As Boolean = False)

        Dim strMsg, strErrAt As String
        Dim objNextFocusCtl As Control
        Dim intNextFocusRow, intNextFocusCol As Integer
        ' This is set only after the background worker has been started. While it is False, the
        ' Finally block treats the run as failed and reports it through SubAfterKousinBtn.
        Dim blnInProgress As Boolean

        strMsg = ""
        strErrAt = ""
        objNextFocusCtl = Nothing
        intNextFocusRow = -1
        intNextFocusCol = -1
        blnInProgress = False

        Try


            '同時起案用
            m_bLetDoujiKsi = False

            '同時相殺フラグ
            m_nLetDoujiSousai = False

            CellUpdateFromEditor(btnF5)

            ' The form is disabled before logging and checking, and this method never re-enables
            ' it. Every exit therefore goes through either the background run or
            ' SubAfterKousinBtn.
            Me.Enabled = False

            FK01_WriteOpeLog("追加", "支払先コード: " & txtSirskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            '自動行削除が必要ならば、実行する
            If PI_IsDoujiSousai = False AndAlso m_Target.SHADEN_SYU_FL <> genmNyuShaDenSyuFl.MaeFuri Then
                ' Automatic row deletion is skipped for a simultaneous-offset insert and when the
                ' slip type is MaeFuri. A failure leaves its message in strErrAt and takes the
                ' error path.
                If SpdAutoDelChk(strErrAt) <> C_OK Then
                    Exit Sub
                End If
            End If

            'SPD→リスト、ヘッダー見出し→スキーマは変更されたかもしれないのでエラーチェック前に
            'さっさと保存しておく
            If ReadSpdToList(strErrAt) <> C_OK Then
                ' Each failing step exits with its message already in strErrAt, and the Finally
                ' block turns that message into an error result.
                Exit Sub
            End If

            'エラーチェック
            If ErrCheck_2(objNextFocusCtl, intNextFocusRow, _
                          intNextFocusCol, strErrAt) <> C_OK Then
                ' ErrCheck_2 also fills in the control, row and column to focus, which the Finally
                ' block passes on through m_BgKousin.
                Exit Sub
            End If

            'ヘッダー見出し→ＢＤスキーマに保存する
            If ReadHdControlsToStruct(strErrAt) <> C_OK Then
                Exit Sub
            End If

            ' The grid list, the header structure and the BD list are all filled before the
            ' closing-date check below, so they have been filled even when the insert is then
            ' refused or cancelled.
            If UpdateBdList(strErrAt) <> C_OK Then
                Exit Sub
            End If

            '===========================================================================
            '条件により確認メッセージ
            '===========================================================================

            If Trim(m_Sirsk.SHA_SIM_YMD) <> "" Then
                Dim strUnSimeYmd As String
                ' The supplier's stored closing date is converted by Com06_99toDD and compared as
                ' text, not as a date, with the closing date entered on screen.
                strUnSimeYmd = Com06_99toDD(m_Sirsk.SHA_SIM_YMD)
                Dim strInputYmd As String
                Dim strTxtYmd As String
                strInputYmd = txtSimeYmd.Text
                strTxtYmd = txtSimeYmd.DisplayText
                ' Nothing is checked when the stored closing date is earlier than the input. When
                ' the dates are equal, SHA_FL picks the wording; when the stored date is later,
                ' the general wording is used. In every case, with release permission (Ari) a
                ' warning is appended to strMsg for confirmation; without it, strErrAt is set and
                ' the insert stops.
                Select Case strUnSimeYmd
                    Case Is >= strInputYmd
                        If strUnSimeYmd = strInputYmd Then
                            ' SHA_FL 1 and the other values differ only in message text, not in
                            ' whether the insert can go ahead.
                            If m_Sirsk.SHA_FL = 1 Then
                                '処理日付で締済の場合かつ社員支払の場合

                                If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then
                                    '支払締解除可の場合

                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        '支払締切のみの場合
                                        strMsg &= strTxtYmd & "の支払締切済みです。" & vbCrLf & _
                                        "（[はい]を押下した場合は、再度" & strTxtYmd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf

                                    Else
                                        '支払書発行後支払締切の場合
                                        strMsg &= strTxtYmd & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & strTxtYmd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf

                                    End If

                                Else
                                    '支払締解除不可の場合
                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        '支払締切のみの場合
                                        strErrAt = strTxtYmd & "の支払締切済みです。" & vbCrLf & _
                                                 "登録できません。"
                                    Else
                                        '支払書発行後支払締切の場合
                                        strErrAt = strTxtYmd & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                 "登録できません。"
                                    End If

                                    Exit Sub

                                End If
                            Else
                                '処理日付で締済の場合かつ手形期日指定、手形期日指定以外の手形支払の場合

                                If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then
                                    '支払締解除可の場合

                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        '支払締切のみの場合
                                        strMsg &= strTxtYmd & "の支払締切済みです。" & vbCrLf & _
                                        "（[はい]を押下した場合は、再度" & strTxtYmd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf

                                    Else
                                        '支払書未発行の場合
                                        strMsg &= strTxtYmd & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & strTxtYmd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf

                                    End If

                                Else
                                    '支払締解除不可の場合
                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        '支払締切のみの場合
                                        strErrAt = strTxtYmd & "の支払締切済みですので登録できません。"
                                    Else
                                        '支払書発行後支払締切の場合
                                        strErrAt = strTxtYmd & "の支払締切済みですので登録できません。" & vbCrLf & _
                                                 "支払書は未発行です。"
                                    End If
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' In this branch, the stored closing date is later than the date
                            ' entered.
                            If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then
                                '支払締解除可の場合

                                If m_Sirsk.CHU_PRN_FL = 0 Then
                                    '支払締切のみの場合
                                    strMsg &= strTxtYmd & "の支払締切済みです。" & vbCrLf & _
                                    "（[はい]を押下した場合は、再度" & strTxtYmd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf

                                Else
                                    '支払書発行後支払締切の場合
                                    strMsg &= strTxtYmd & "の支払締切済みです。" & vbCrLf & _
                                        "（[はい]を押下した場合は、再度" & strTxtYmd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf

                                End If

                            Else
                                '支払締解除不可の場合
                                strErrAt = strTxtYmd & "の支払締切済みです。" & vbCrLf & _
                                         "登録できません。"
                                Exit Sub

                            End If
                        End If

                End Select
            End If

            'メッセージ出力を要する場合
            If strMsg <> "" Then
                ' The default button is No. Answering No exits with strErrAt still empty, so the
                ' Finally block still sends an error result, only with an empty message.
                If MessageBox.Show(strMsg & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '同時起票を行う
            If m_Target.SHADEN_SYU_FL <> genmNyuShaDenSyuFl.Maeuke Then
                ' Simultaneous posting is flagged only when the slip type is not Maeuke,
                ' GAIKOKU_FL is 0, gunyUSE_SHA_KESI is Ari and the user has usage permission for
                ' m_nKyokaKbn_ShaKsi.
                Select Case m_Sirsk.GAIKOKU_FL
                    Case 0

                        Select Case gunyUSE_SHA_KESI
                            Case genmKyokaKbn.Ari

                                If FK01_Kengen_CanUse(m_nKyokaKbn_ShaKsi) = True Then
                                    m_bLetDoujiKsi = True
                                End If

                        End Select

                End Select
            End If

            '同時相殺を行う
            m_nLetDoujiSousai = False

            ' An insert that is itself a simultaneous offset never requests another one. Otherwise
            ' the offset needs add permission for m_nKyokaKbn_NykInp and more than one entry in
            ' m_DoujiSousai.
            If PI_IsDoujiSousai = False Then
                If FK01_Kengen_CanAdd(m_nKyokaKbn_NykInp) = True AndAlso m_DoujiSousai.Length > 1 Then
                    '相殺対象がある場合のみ相殺可能
                    m_nLetDoujiSousai = True
                End If
            End If

            With m_BgKousin
                .Initialize()

                If PI_IsDoujiSousai = False Then
                    ' The task type separates a plain insert from a simultaneous-offset insert.
                    ' MntYmd is taken from the server's time, not the local clock.
                    .TaskType = bgKousinType.DataInsert
                Else
                    .TaskType = bgKousinType.DataInsert_DoujiSousai
                End If

                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()     'ＢＧ処理呼び出し

            ' This is set only after RunWorkerAsync returns, so an exception thrown while starting
            ' the worker still takes the error path.
            blnInProgress = True            'ＢＧ処理に進んだら、後処理はＢＧ処理内で行わせる

        Catch ex As System.Exception
            strErrAt = ex.Message + vbCrLf + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The error result carries the same task type the background run would have used, plus
            ' the message and the focus target from ErrCheck_2. The focus values stay -1 and
            ' Nothing when that check was not reached.
            If blnInProgress = False Then
                'エラー終了
                With m_BgKousin
                    .Initialize()
                    If PI_IsDoujiSousai = False Then
                        .TaskType = bgKousinType.DataInsert
                    Else
                        .TaskType = bgKousinType.DataInsert_DoujiSousai
                    End If

                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrAt
                    .FocusRow = intNextFocusRow
                    .FocusCol = intNextFocusCol
                    .FocusCtl = objNextFocusCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

#End Region


#Region "ベース画面用関数およびサブルーチンのオーバーライド"

#End Region

End Class
