' Edits a numbering setup made of a header and a list of child records, each with a year number
' and twelve month numbers shown in a spread, and saves it to the database on a background worker.
' A save runs SubDataUpdate, which copies the edited spread rows into m_SaiNew (ReadSpdToList),
' asks the user to confirm changes that can make later slip numbers non-continuous (ErrCheck_2),
' fills the header and starts bgwKousin. The worker calls UpdateOneMst and maps its return code
' into m_BgKousin. On completion, the AfterBgwKousin event leads to SubAfterKousinBtn, which
' re-enables the form, restores focus and shows any message. m_BgKousin is the state shared across
' these steps, and a failure before the worker starts goes straight to SubAfterKousinBtn with an
' error result.
Imports FarPoint.Win.Spread      'FpSpread関連
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_C03_001
    Inherits FRM_COM01_001

#Region "コントロール"
#End Region

#Region "モジュール内定数"
    '---------------------------------------------------------------------------
    'モジュール内定数
    '---------------------------------------------------------------------------
#End Region

#Region "モジュール内型宣言"
    '---------------------------------------------------------------------------
    'モジュール内型宣言
    '---------------------------------------------------------------------------
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' SubAfterKousinBtn switches back to KeyInp after an update that ended Ok or Warikomi.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0     '初期化失敗
        KeyInp          'キー入力
        DataInp         'データ入力
    End Enum

    '明細項目中の画面表示項目
    Private Enum fldId
        'NrmCtl.Tagで設定するものも含む
        SETL_YMD
        NEN_NO
        TUKI_NO_1
        TUKI_NO_2
        TUKI_NO_3
        TUKI_NO_4
        TUKI_NO_5
        TUKI_NO_6
        TUKI_NO_7
        TUKI_NO_8
        TUKI_NO_9
        TUKI_NO_10
        TUKI_NO_11
        TUKI_NO_12
        ''' <summary>
        ''' SETL_YMD is 0, NEN_NO is 1 and TUKI_NO_1 to TUKI_NO_12 are 2 to 13, so Count_Dsp is 14,
        ''' the number of displayed fields. HenkoFlg below reuses 14 and Count_All becomes 15,
        ''' counting the change-flag column as well.
        ''' </summary>
        Count_Dsp
        'NrmCtl.Tagで設定しないもの
        HenkoFlg = Count_Dsp
        'ここまで
        Count_All
    End Enum
    ''' <summary>
    ''' Selects the work done in bgwKousin_DoWork, which handles only DataUpdate; Empty, the value
    ''' after Initialize, does nothing there.
    ''' </summary>
    Private Enum bgKousinType
        Empty = 0
        DataInsert = 1
        DataUpdate = 2
        DataDelete = 3
    End Enum
    ''' <summary>
    ''' In SubAfterKousinBtn, Ok and Warikomi get the same follow-up (back to key input), while Err
    ''' leaves the mode unchanged.
    ''' </summary>
    Private Enum bgKousinResult
        Ok = 0          '更新成功
        Warikomi        '割込発生
        Err             'エラー
    End Enum
    '更新中情報
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        ''' <summary>
        ''' When FocusRow is not -1, SubAfterKousinBtn reopens the spread editor at
        ''' FocusRow/FocusCol and ignores FocusCtl.
        ''' </summary>
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        ''' <summary>
        ''' Called before every run. Result starts as Err, so a path that never records a result
        ''' counts as a failure, and FocusRow -1 means there is no spread cell to reopen.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            Result = bgKousinResult.Err
            ErrMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    '画面毎の状態による制限
    Private Structure typGamenKyoka
        Dim EditValue As Boolean      '値変更可能か否か
        Dim DbKousin As Boolean     'DB更新いきてるか否か
        ''' <summary>
        ''' Both permissions start allowed.
        ''' </summary>
        Public Sub Initialize()
            EditValue = True
            DbKousin = True
        End Sub
    End Structure

    Private Structure typKengen
        'Enable/Disableとしていたが、画面制御遅すぎ
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure
#End Region

#Region "モジュール内変数宣言"
    '---------------------------------------------------------------------------
    'モジュール内変数
    '---------------------------------------------------------------------------

#End Region

#Region "スプレッドセル状態設定"

    ''' <summary>
    ''' Sets which numbering columns are editable on every spread row, by numbering method: Tuki
    ''' locks the year and opens the months, Nen opens the year and locks the months, and any other
    ''' method locks both. The months are set as one column range from TUKI_NO_1's column to
    ''' TUKI_NO_12's, so the twelve month columns must sit next to each other. Errors are shown in a
    ''' message box instead of being thrown.
    ''' </summary>
    Private Sub SpdSetCellState_AllLine(ByVal PI_SaibanHou As FKDef.genmSaibanHou)

        Dim strErrMsg As String = ""

        Try

            ' With no rows, the end row RowCount - 1 would be -1. Leaving here keeps strErrMsg
            ' empty, so no message is shown.
            If spd1_Main.RowCount = 0 Then
                Exit Try
            End If

            With m_SpdInfo
                Select Case PI_SaibanHou
                    Case FKDef.genmSaibanHou.Tuki
                        '年度：入力不可
                        With .Fld(fldId.NEN_NO)
                            SpdComm.SetCellState(spd1_Main, 0, .Retu, spd1_Main.RowCount - 1, .Retu, SpdComm.genmCellState.UnEditable_NoSkip)
                        End With
                        '月：入力可
                        SpdComm.SetCellState(spd1_Main, 0, .Fld(fldId.TUKI_NO_1).Retu, spd1_Main.RowCount - 1, .Fld(fldId.TUKI_NO_12).Retu, SpdComm.genmCellState.Editable_NoSkip)

                    Case FKDef.genmSaibanHou.Nen
                        '年度：入力可
                        With .Fld(fldId.NEN_NO)
                            SpdComm.SetCellState(spd1_Main, 0, .Retu, spd1_Main.RowCount - 1, .Retu, SpdComm.genmCellState.Editable_NoSkip)
                        End With
                        '月：入力不可
                        SpdComm.SetCellState(spd1_Main, 0, .Fld(fldId.TUKI_NO_1).Retu, spd1_Main.RowCount - 1, .Fld(fldId.TUKI_NO_12).Retu, SpdComm.genmCellState.UnEditable_NoSkip)

                    ' Methods other than Tuki and Nen leave both the year and the month cells
                    ' read-only in the grid.
                    Case Else
                        '年度：入力不可
                        With .Fld(fldId.NEN_NO)
                            SpdComm.SetCellState(spd1_Main, 0, .Retu, spd1_Main.RowCount - 1, .Retu, SpdComm.genmCellState.UnEditable_NoSkip)
                        End With
                        '月：入力不可
                        SpdComm.SetCellState(spd1_Main, 0, .Fld(fldId.TUKI_NO_1).Retu, spd1_Main.RowCount - 1, .Fld(fldId.TUKI_NO_12).Retu, SpdComm.genmCellState.UnEditable_NoSkip)
                End Select
            End With

        Catch ex As Exception
            ' The error text is the exception message, a blank line, then the declaring type and
            ' name of the current method, taken from frame 0 of a new stack trace. The same
            ' pattern is used in every method below.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "データ更新処理"

    ''' <summary>
    ''' Save flow. It first commits any open cell editor via CellUpdateFromEditor so that
    ''' ReadSpdToList sees the typed value, then disables the form, reads, checks, fills the header
    ''' and starts the worker. After RunWorkerAsync, AfterKousinOk keeps the Finally idle and
    ''' follow-up comes from the completion event. Every earlier exit, including a user cancel,
    ''' reaches the Finally, whose SubAfterKousinBtn call re-enables the form.
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim strErrMsg As String = ""
        Dim strKakuninMsg As String = ""

        Dim FocusCtl As Control = Nothing
        Dim FocusRow As Integer = -1
        Dim FocusCol As Integer = -1

        Dim AfterKousinOk As Boolean = False

        Try

            'ボタンLeave発生
            CellUpdateFromEditor(btnF5)

            'データ表示処理中は編集不能
            Me.Enabled = False


            '■■■Spread上の情報をListに設定■■■
            If ReadSpdToList(strErrMsg) <> 0 Then
                ' ReadSpdToList has put its exception text in strErrMsg, which the Finally stores
                ' in m_BgKousin.ErrMsg for display.
                Exit Try
            End If

            '■■■整合性チェック２（連番として正しいかどうか）■■■
            If ErrCheck_2(FocusCtl, FocusRow, FocusCol, strErrMsg) <> 0 Then
                ' Also taken when the user answers No in ErrCheck_2. strErrMsg stays empty and
                ' FocusCtl names the control to revisit, so focus returns there with no message.
                Exit Try
            End If

            '■■■整合性チェック３（確認）■■■
            With m_SaiNew
                ' The header's method and number come from the screen only here, after ErrCheck_2
                ' has compared the screen against m_SaiOld.
                .SAIBANHOU = CInt(cboSaibanhou.SelectedItem.Tag)
                .EIQ_NO = Convert.ToInt32(txtEiqNo.Value.Value)

                .MNT_YMD = ""
                .INPMAN = gstrInpMan
                .KousinSiji = CLS_C03_Saiban.enmKouSiji.Upd

                '変更箇所があれば確認
                If strKakuninMsg <> "" Then
                    If MessageBox.Show(strKakuninMsg & _
                                        "この内容で更新してもよろしいですか？", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2) _
                        = System.Windows.Forms.DialogResult.Yes Then
                        '処理続行
                    Else
                        '処理中止
                        Exit Try
                    End If
                End If

            End With

            '■■■更新処理実行（別Thread開始）■■■
            With m_BgKousin
                ' Clears the result, message and focus target from any previous run before the
                ' worker reads TaskType.
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                ' RunWorkerAsync returns at once; the form stays disabled until the completion
                ' path reaches SubAfterKousinBtn.
                bgwKousin.RunWorkerAsync()
            End With
            'この後後処理はAfterBgwKousinで実行
            AfterKousinOk = True

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Runs on every path that did not start the worker, including exceptions, so the form
            ' is never left disabled.
            If Not AfterKousinOk Then
                With m_BgKousin
                    'Atomでないため異常時後処理からここへ
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = FocusRow
                    .FocusCol = FocusCol
                    .FocusCtl = FocusCtl

                    ' With Result Err, SubAfterKousinBtn skips the mode change but still
                    ' re-enables the form, moves focus to the stored control and shows ErrMsg if
                    ' it is not empty.
                    SubAfterKousinBtn()

                End With
            End If
        End Try

    End Sub

#End Region

#Region "READ SPD TO LIST"

    ''' <summary>
    ''' For each child record in m_SaiNew.Ko, reads its change checkbox. A checked record takes its
    ''' year and month numbers from the spread, the current INPMAN, an empty MNT_YMD, CNTER -1 and
    ''' Upd. An unchecked record is replaced by the m_SaiOld record at the same index, marked Skip,
    ''' so m_SaiOld.Ko needs an entry for each index. Returns 0 on success; on an exception it
    ''' returns -255 with the text in PO_ErrMsg.
    ''' </summary>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ReadSpdToList = -255
        Dim iSpdRow As Integer

        Dim stcTmpKo As New CLS_C03_Saiban.gtypSaibanKo

        Try

            PO_ErrMsg = ""

            '--------------------------------------------------------------------------------
            '   SPD→明細にセット
            '--------------------------------------------------------------------------------
            'FpSpreadの情報をListに展開する

            Dim noGyo As Integer = spd1_Main.RowCount - 1

            With m_SpdInfo

                For noKo As Integer = 0 To m_SaiNew.Ko.Count - 1
                    ' Each record spans DanSuu spread rows, and each field sits at row offset .Dan
                    ' within that block, in column .Retu. For example, with DanSuu 2, record 3
                    ' starts at row 6, and a field with Dan 1 is read from row 7.
                    iSpdRow = noKo * .DanSuu

                    '変更内容チェックボックス
                    Dim bHenko As Boolean
                    With .Fld(fldId.HenkoFlg)
                        bHenko = SpdComm.GetCellValue_Boolean(spd1_Main, iSpdRow + .Dan, .Retu)
                    End With

                    stcTmpKo = m_SaiNew.Ko(noKo)

                    ' Only records whose change flag is ticked are read back from the spread.
                    If bHenko Then
                        '内容変更あり
                        '--------------------------------------------------
                        With .Fld(fldId.NEN_NO)
                            stcTmpKo.NEN_NO = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_1)
                            stcTmpKo.TUKI_NO_1 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_2)
                            stcTmpKo.TUKI_NO_2 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_3)
                            stcTmpKo.TUKI_NO_3 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_4)
                            stcTmpKo.TUKI_NO_4 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_5)
                            stcTmpKo.TUKI_NO_5 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_6)
                            stcTmpKo.TUKI_NO_6 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_7)
                            stcTmpKo.TUKI_NO_7 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_8)
                            stcTmpKo.TUKI_NO_8 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_9)
                            stcTmpKo.TUKI_NO_9 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_10)
                            stcTmpKo.TUKI_NO_10 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_11)
                            stcTmpKo.TUKI_NO_11 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.TUKI_NO_12)
                            stcTmpKo.TUKI_NO_12 = SpdComm.GetCellValue_Integer(spd1_Main, iSpdRow + .Dan, .Retu)
                        End With

                        stcTmpKo.MNT_YMD = ""
                        stcTmpKo.INPMAN = gstrInpMan
                        stcTmpKo.CNTER = -1

                        '更新区分
                        stcTmpKo.KousinSiji = CLS_C03_Saiban.enmKouSiji.Upd

                    Else
                        '内容変更なし
                        '---------------------------------------------------
                        stcTmpKo = m_SaiOld.Ko(noKo)

                        ' The old values replace anything held in m_SaiNew for this record, and
                        ' the record is marked Skip instead of Upd.
                        stcTmpKo.KousinSiji = CLS_C03_Saiban.enmKouSiji.Skip
                    End If

                    ' Written back at the same index, so m_SaiNew.Ko keeps its order and count.
                    m_SaiNew.Ko(noKo) = stcTmpKo
                Next

            End With

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name

        End Try


    End Function

    ''' <summary>
    ''' Asks for confirmation only and does not validate values; returns 0 to proceed. When the user
    ''' answers No, it returns -255 with PO_ErrMsg empty and PO_FocusCtl set, and
    ''' PO_ErrRow/PO_ErrCol stay -1, so the caller stops quietly and focuses that control. An
    ''' exception also gives -255, with its text.
    ''' </summary>
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, _
                                ByRef PO_ErrRow As Integer, _
                                ByRef PO_ErrCol As Integer, _
                                ByRef PO_ErrMsg As String) As Integer

        ErrCheck_2 = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""


            ' Compares the saved method in m_SaiOld with the combo. m_SaiNew.SAIBANHOU is the
            ' value it holds before SubDataUpdate assigns the combo's selection. If Nyuryoku is on
            ' either side, this warning is skipped and the Select below runs instead.
            If m_SaiOld.SAIBANHOU <> CInt(cboSaibanhou.SelectedItem.Tag) AndAlso _
               m_SaiOld.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku AndAlso _
               m_SaiNew.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then

                If MessageBox.Show("採番方法を変更すると以後の伝票Noが不連続になる場合があります。" & vbCrLf & _
                                    "よろしいですか？", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2) _
                    = System.Windows.Forms.DialogResult.Yes Then
                Else
                    PO_FocusCtl = cboSaibanhou
                    Exit Try
                End If

            Else

                ' With the method unchanged, a warning appears only when the values used by the
                ' selected method differ. Methods with no case here pass without a question.
                Select Case CType(cboSaibanhou.SelectedItem.Tag, FKDef.genmSaibanHou)
                    Case FKDef.genmSaibanHou.EikyuRenban
                        If m_SaiOld.EIQ_NO <> Convert.ToInt32(txtEiqNo.Value.Value) Then
                            If MessageBox.Show("永久連番を変更すると以後の伝票Noが不連続になります。" & vbCrLf & _
                                                "よろしいですか？", _
                                                C_GAMEN_NAME, _
                                                MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question, _
                                                MessageBoxDefaultButton.Button2) _
                                = System.Windows.Forms.DialogResult.Yes Then
                            Else
                                PO_FocusCtl = txtEiqNo
                                Exit Try
                            End If
                        End If

                    Case FKDef.genmSaibanHou.Nen
                        ' Compares each record's year number with the old record at the same
                        ' index. One Yes covers every record (Exit For), so the user is asked at
                        ' most once.
                        For noKo As Integer = 0 To m_SaiNew.Ko.Count - 1
                            If m_SaiOld.Ko(noKo).NEN_NO <> m_SaiNew.Ko(noKo).NEN_NO Then
                                If MessageBox.Show("年次連番を変更すると以後の伝票Noが不連続になります。" & vbCrLf & _
                                                    "よろしいですか？", _
                                                    C_GAMEN_NAME, _
                                                    MessageBoxButtons.YesNo, _
                                                    MessageBoxIcon.Question, _
                                                    MessageBoxDefaultButton.Button2) _
                                    = System.Windows.Forms.DialogResult.Yes Then
                                    Exit For
                                Else
                                    ' Focus goes back to the spread control so the year or month
                                    ' numbers can be corrected.
                                    PO_FocusCtl = spd1
                                    Exit Try
                                End If
                            End If
                        Next

                    Case FKDef.genmSaibanHou.Tuki
                        For noKo As Integer = 0 To m_SaiNew.Ko.Count - 1
                            ' A difference in any one of the twelve month numbers counts as a
                            ' change.
                            If m_SaiOld.Ko(noKo).TUKI_NO_1 <> m_SaiNew.Ko(noKo).TUKI_NO_1 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_2 <> m_SaiNew.Ko(noKo).TUKI_NO_2 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_3 <> m_SaiNew.Ko(noKo).TUKI_NO_3 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_4 <> m_SaiNew.Ko(noKo).TUKI_NO_4 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_5 <> m_SaiNew.Ko(noKo).TUKI_NO_5 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_6 <> m_SaiNew.Ko(noKo).TUKI_NO_6 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_7 <> m_SaiNew.Ko(noKo).TUKI_NO_7 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_8 <> m_SaiNew.Ko(noKo).TUKI_NO_8 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_9 <> m_SaiNew.Ko(noKo).TUKI_NO_9 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_10 <> m_SaiNew.Ko(noKo).TUKI_NO_10 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_11 <> m_SaiNew.Ko(noKo).TUKI_NO_11 OrElse _
                               m_SaiOld.Ko(noKo).TUKI_NO_12 <> m_SaiNew.Ko(noKo).TUKI_NO_12 Then
                                If MessageBox.Show("月次連番を変更すると以後の伝票Noが不連続になります。" & vbCrLf & _
                                                    "よろしいですか？", _
                                                    C_GAMEN_NAME, _
                                                    MessageBoxButtons.YesNo, _
                                                    MessageBoxIcon.Question, _
                                                    MessageBoxDefaultButton.Button2) _
                                    = System.Windows.Forms.DialogResult.Yes Then
                                    Exit For
                                Else
                                    PO_FocusCtl = spd1
                                    Exit Try
                                End If
                            End If
                        Next

                End Select

            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        End Try


    End Function

#End Region

#Region "キネックス更新中処理（別Thread実行中）"

    ''' <summary>
    ''' Runs on the worker thread and touches no controls, only m_SaiNew, m_clsSaiban and
    ''' m_BgKousin. UpdateOneMst's return code 0 maps to Ok, -150 and -100 map to Warikomi, and any
    ''' other code maps to Err. It is given m_BgKousin.ErrMsg as its third argument, the text
    ''' SubAfterKousinBtn later shows.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim iRtn As Integer

        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataUpdate

                iRtn = m_clsSaiban.UpdateOneMst(m_SaiNew, True, m_BgKousin.ErrMsg)
                Select Case iRtn
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok

                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi


                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

        End Select

    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' In a Windows Forms app, RunWorkerCompleted arrives on the thread that started the worker, so
    ''' the raised AfterBgwKousin handlers can work with controls.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        RaiseEvent_AfterBgwKousin()

    End Sub

    ''' <summary>
    ''' Only supplies a generic message when the result is not Ok and ErrMsg is empty; for example,
    ''' a -100 return with no text becomes Warikomi and shows that message. AfterKousinOk is never
    ''' set True here, so the Finally always hands over to SubAfterKousinBtn.
    ''' </summary>
    Private Sub FRM_C03_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim AfterKousinOk As Boolean = False

        Try

            '■■■共通エラーチェック■■■
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim strErrMsg As String = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If Not AfterKousinOk Then
                'Atomでないため異常時後処理からここへ
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shared tail for success, conflict and failure. For a DataUpdate that ended Ok or Warikomi,
    ''' it returns to KeyInp and aims focus at cboDenBnr; Err leaves the mode alone. Whatever
    ''' happens in the Try, the Finally brings the form to the top, shows and enables it, restores
    ''' focus and shows messages.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim strErrMsg As String = ""

        Try

            '■■■各処理毎の後処理■■■
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataUpdate
                            'モードを元に戻す
                            SubChangeMode(MyMode.KeyInp)

                            ' Replaces any earlier focus target; FocusRow is still -1 from
                            ' Initialize, so this control gets focus if it is enabled.
                            m_BgKousin.FocusCtl = cboDenBnr
                        Case Else
                    End Select
                Case Else
            End Select


        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            '各処理共通の後処理（キネックス状態を元に戻す）
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")

            MyBase.Show()

            ' Reverses Me.Enabled = False from SubDataUpdate, and comes before the focus code so
            ' that the Focus calls can succeed.
            Me.Enabled = True

            '後処理としてフォーカスをセットしようとしたコントロールへフォーカス
            Try
                ' A spread cell was recorded: the current editor is closed, the spread is focused
                ' and the editor is reopened at the stored row and column.
                If m_BgKousin.FocusRow <> -1 Then
                    '   スプレッドの場合
                    'LeaveEx
                    HideEditor(False)
                    spd1.Focus()
                    'EnterEx
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)

                ElseIf m_BgKousin.FocusCtl IsNot Nothing Then
                    ' A disabled target is skipped, leaving focus where it is.
                    If m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                ' Cleared so the next run does not reuse this control reference.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' The background or validation message is shown first, then any exception raised in
            ' this method.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region
End Class
