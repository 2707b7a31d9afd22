' Confirms and starts deletion of the slip shown on the form, and copies the form's header
' controls and detail spread into the working record m_JyuNew. SubDataDelete asks the user to
' confirm and queues simultaneous-order delete requests for detail rows already in m_JyuNew.Bd. It
' then fills m_BgKousin and starts bgwKousin. Whenever it exits before that start, its Finally
' block fills m_BgKousin with an error result and calls SubAfterKousinBtn itself.
' ReadHdControlsToStruct fills the header of m_JyuNew, and ReadSpdToList rebuilds m_JyuNew.Bd from
' spd1_Main, starting each existing line from the m_JyuOld.Bd row with the same JMEI_SEQ. Both
' functions return 0 on success and -255 otherwise, with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports GrapeCity.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '================================================================================
    ' ローカル変数
    '================================================================================

    '画面モード
    '画面表示制御

    '権限によるアクセス制限のための許可フラグ

    '処理対象データ

    '売上・発注双方で伝票を扱う得意先である場合の、
    '発注伝票の方の画面も起動が必要かどうか
    'それぞれの発注伝票作業の情報

    '明細の即伝処理の種類

    '別スレッドでの更新処理の情報

    'フィールドの位置情報(課税区分の選択制御フィールドのアクセス時に使用)

    '================================================================================
    ' フォームのコントロール定義
    '================================================================================
#Region " フォームで使用しているコントロールの宣言 "

#End Region

    ''' <summary>
    ''' 削除ボタン押下時の処理
    ''' </summary>
    ''' <remarks>削除要求された伝票の内容をチェックし、DBも更新する</remarks>
    Private Sub SubDataDelete()
        Dim strMsg As String
        Dim strErrMsg As String
        Const C_SUBNAME = "txtDelete_Click"
        Dim YesNoRet As Integer

        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control

        Dim bExecKekka As Boolean

        strMsg = ""
        strErrMsg = ""

        ' The focus values stay at -1, -1 and Nothing throughout this method; only the failure
        ' path in Finally passes them on, through m_BgKousin.
        FocusRow = -1
        FocusCol = -1
        FocusCtl = Nothing

        ' bExecKekka becomes True only after the background update has been started, so every
        ' earlier exit leaves it False and makes Finally report an error result.
        bExecKekka = False

        Try
            '明細が発注確定レベルかどうか
            m_nSokudenType = enmSokudenType.None
            m_nSokudenType_Gai = enmSokudenType_Gai.None

            '同時発注処理フラグ
            m_bLetDoujiHtu = False
            ' ReDim (0) leaves an array of length 1, so the Length > 1 check further down is true
            ' only when at least one request was stored after this reset.
            ReDim m_DoujiHtuSiji(0)

            ' The form is disabled before the dialog, and this method does not set Enabled back on
            ' any path, including the Finally path.
            Me.Enabled = False
            FK01.FK01_WriteOpeLog("削除",
                            "受注No: " & txtJyuNo.Text &
                            ", 得意先コード: " & txtTokskCd.Text &
                            ", 伝票日付: " & txtDenYmd.Text.Trim)


            '更新区分を立てておき、作業用データクラスを作る
            '(別スレッドでクラスを参照するため、クラスオブジェクトは先に作成しておかなければ
            'ならない)
            m_JyuOld.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del

            ' With YesNo buttons, Button2 is No, so pressing Enter declines the deletion.
            YesNoRet = MessageBox.Show(strMsg & "この伝票を削除してもよろしいですか？",
                                            C_GAMEN_NAME, MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question,
                                            MessageBoxDefaultButton.Button2)

            If YesNoRet = DialogResult.Yes Then '伝票削除を許諾した場合
            Else
                ' Exit Sub inside the Try still runs Finally, so declining reaches
                ' SubAfterKousinBtn with Result Err and an empty ErrMsg.
                Exit Sub
            End If

            '同時発注処理が必要な場合、その実行要求を各々格納する
            If gunyJYU_USE_DOJIHTU = FKDef.genmKyokaKbn.Ari Then
                ' Requests are queued only when the simultaneous-order option is Ari and the
                ' permission value m_nKyokaKbn_HtuInp allows deletion; otherwise the delete goes
                ' ahead with no requests.
                If FK01.FK01_Kengen_CanDelete(Me.m_nKyokaKbn_HtuInp) Then
                    ' The loop reads m_JyuNew.Bd as it currently stands, not m_JyuOld.Bd. Only
                    ' rows whose RelayHtuMeiCnt is above 0 get a Delete request, keyed by JDATA_NO
                    ' and the row's JMEI_SEQ.
                    For i As Integer = 0 To m_JyuNew.Bd.Count - 1

                        '作業用発注データの内容を得る（どの行コマンドにも）
                        If m_JyuNew.Bd(i).RelayHtuMeiCnt > 0 Then
                            '発注データの該当明細行の作業情報を格納する
                            If Me.AddToDoujiHtuSijiArray_AsEditOrDelete(
                                                                    m_JyuNew.JDATA_NO, m_JyuNew.Bd(i).JMEI_SEQ,
                                                                    enmDoujiHtuType.Delete,
                                                                    strErrMsg) <> 0 Then

                                ' A nonzero return aborts the delete, and the strErrMsg filled by
                                ' AddToDoujiHtuSijiArray_AsEditOrDelete reaches SubAfterKousinBtn
                                ' through m_BgKousin.ErrMsg in Finally.
                                Exit Sub
                            End If

                        End If
                    Next
                Else
                    '処理なし
                End If
            Else
                '処理なし
            End If

            '同時発注処理が必要な場合、フラグを立てておく
            If Me.m_DoujiHtuSiji.Length > 1 Then
                ' m_bLetDoujiHtu was cleared at the start, so it ends up True only when this run
                ' queued at least one request.
                Me.m_bLetDoujiHtu = True
            End If


            '別スレッドに各種情報(今日の日付等)を渡す
            With m_BgKousin
                ' Initialize runs first, so no result, message or focus left over from an earlier
                ' update carries into this run. Only TaskType and the server-clock MntYmd are set
                ' on top of it.
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            'キック情報のうち、待ちかどうか以外をセットしておく
            Me.m_BgKick_WithWait.Initialize()

            ' The method does not wait for the update. Once it is started, bExecKekka is set, and
            ' Finally leaves m_BgKousin untouched.
            bgwKousin.RunWorkerAsync()

            bExecKekka = True

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' SubDataDelete and its class rather than the place the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If bExecKekka Then
                '何もしない
            Else
                '更新処理が実行されなかった場合
                With m_BgKousin
                    ' Every path that did not start the worker lands here. m_BgKousin is reset and
                    ' filled with Err, the collected message and the focus values, and
                    ' SubAfterKousinBtn is then called directly on this thread.
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = FocusRow
                    .FocusCol = FocusCol
                    .FocusCtl = FocusCtl
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面の内容を伝票レコード構造体に反映するメソッド
    ''' </summary>
    ''' <param name="PO_ErrMsg">[Out]エラー内容</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        Const C_SUBNAME = "ReadHdControlsToStruct"
        Dim intRtn As Integer
        Dim intKessanRtn As Integer

        Try
            PO_ErrMsg = ""
            ' -255 is the failure value that every Exit Try and every exception leaves in place;
            ' only the assignment after the With block turns it into 0.
            intRtn = -255
            '------------------------------------------------------------
            '画面制御単位に、あらかじめ分けたデータ項目ごとに読み込む
            '------------------------------------------------------------

            'データ操作時に使う値をすべて退避する
            With m_JyuNew

                ' Fields written before the fiscal-period check stay written in m_JyuNew when that
                ' check fails, so a nonzero return can leave the header partly updated.
                .KAISYA_CD = gstrKaiCd
                .MDATA_NO = Me.m_Target.MDATA_NO
                .MIT_NO = txtMitNo.Text

                '決算期を求める
                intKessanRtn = FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                ' FK01_CalcKessanYmd is given the slip-date text and SETL_YMD. A result of 0
                ' continues, -100 sets the message about dates older than the oldest registered
                ' fiscal period, and any other value fails with an empty PO_ErrMsg.
                If intKessanRtn = 0 Then
                    '処理なし
                ElseIf intKessanRtn = -100 Then
                    'DBの決算期が登録されていない場合
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" &
                                vbCrLf & "受注日に入力することはできません。"
                    Exit Try
                Else
                    Exit Try
                End If

                ' Both dates are stored as the raw control text; nothing here checks their format.
                .DEN_YMD = txtDenYmd.Text
                .NOUKI_YMD = txtNoukiYmd.Text

                .TIKU_CD = txtTikuCd.Text
                .TOKSK_CD = txtTokskCd.Text
                .TOKSK_NM1 = txtTokskNm1.Text
                .TOKSK_NM2 = txtTokskNm2.Text
                .GOTANTOU = txtGotantou.Text

                ' GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SHIP_VIA, VESSEL_NAME and MEMO come from
                ' m_Target rather than from controls, so they carry whatever m_Target currently
                ' holds.
                .GENKAKE_FL = Me.m_Target.GENKAKE_FL
                .TAX_PROC_FL = Me.m_Target.TAX_PROC_FL
                .TOKSK_TNO = txtTokskTno.Text

                .TAN_CD = txtTanCd.Text
                ' The section and business-unit codes come from the cached staff record m_Tanto,
                ' not from txtTanCd, so they match the typed staff code only as far as m_Tanto was
                ' loaded for that code.
                .BUKA_CD = Me.m_Tanto.BUKA_CD
                .JIGYOU_CD = Me.m_Tanto.JIGYOU_CD
                .KENMEI = txtKenmei.Text
                .NOUNYU_CD = txtNounyuCd.Text
                .NOUNYU_NM1 = txtNounyuNm1.Text
                .NOUNYU_NM2 = txtNounyuNm2.Text
                .POST_NO = txtPostNo.Text
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text
                .ADR3 = txtAdr3.Text
                .ADR4 = txtAdr4.Text
                .TELNO = txtTelNo.Text
                .FAXNO = txtFaxNo.Text
                .NOUNYU_GOTANTOU = txtNounyuGotantou.Text
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text

                .TUKA_CD = Me.m_Target.TUKA_CD
                .RATE = txtRate.Value.Value
                .SHIP_VIA = Me.m_Target.SHIP_VIA

                ' The vessel title comes from the combo box only when the customer's GAIKOKU_FL is
                ' Soto. For every other customer it is blanked, and any text left in the combo is
                ' dropped.
                If Me.m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    .VESSEL_NAME_TITLE = Me.cboVesselNameTitle.Text
                Else
                    .VESSEL_NAME_TITLE = ""
                End If
                .VESSEL_NAME = Me.m_Target.VESSEL_NAME

                .MEMO = Me.m_Target.MEMO

                ' With the web report option Ari and the upload box checked, only the file name is
                ' kept, so a label of a\b\c.pdf is stored as c.pdf. Otherwise the whole trimmed
                ' label text is stored.
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso Me.chkDenchoUpload.Checked Then
                    .FILE_PATH = System.IO.Path.GetFileName(Me.lblFilePath.Text.Trim)
                Else
                    .FILE_PATH = Me.lblFilePath.Text.Trim
                End If
                ' Both flags are reset to 0 on every read, whatever the loaded record held.
                .DEN_FL = 0
                .DEN_GAI_FL = 0

                .INPMAN = FK01.gstrInpMan
                ' The rounding flags come from the customer cache m_Toksk, the same source used
                ' for TOKSK_RM below.
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL

                .TIKU_NM = Me.lblTikuNm.Text
                .TOKSK_RM = Me.m_Toksk.RM
                .TAN_RM = Me.lblTanRm.Text
                .JIGYOU_RM = Me.lblJigyouRm.Text

                ' Only Add_2 and Edit_2 are handled. In any other mode, JDATA_NO, JYU_NO,
                ' CNTER_Tok and KousinSiji keep the values m_JyuNew already had.
                Select Case m_Mode
                    Case MyMode.Add_2

                        ' A new slip starts with JDATA_NO 0 and the number typed in txtJyuNo, and
                        ' CNTER_Tok is copied from the customer record.
                        .JDATA_NO = 0
                        .JYU_NO = txtJyuNo.Text
                        .CNTER_Tok = m_Toksk.CNTER

                        .KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

                    Case MyMode.Edit_2

                        ' Editing keeps the keys of the loaded record m_JyuOld, so text changed in
                        ' txtJyuNo does not reach JYU_NO.
                        .JDATA_NO = Me.m_JyuOld.JDATA_NO
                        .JYU_NO = Me.m_JyuOld.JYU_NO

                        .KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd

                End Select

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' As in SubDataDelete, frame 0 is this function, so the message names
            ' ReadHdControlsToStruct and not the throw site.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 明細リストを明細SPREADから読み込む関数
    ''' </summary>
    ''' <param name="PO_ErrMsg">[Out]エラー内容</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        Const C_SUBNAME = "ReadSpdToList"
        Dim n As Integer
        Dim intRtn As Integer
        Dim i As Integer
        Dim intJmeiSeq As Integer
        Dim intFindIdx As Integer
        ' This flag is reused for two fields: the delete check in Fld(0) and the check mark in
        ' Fld(30).
        Dim pw_blnBeforeUpd As Boolean

        Dim udt As CLS_D06_Jyu.gtypJyuBd

        udt = Nothing
        Try
            PO_ErrMsg = ""
            ' -255 stays on any failure. Bd is cleared just below, before any row is read, so a
            ' failure part way through leaves m_JyuNew.Bd holding only the records read before it.
            intRtn = -255

            '保持している明細情報クリア
            m_JyuNew.Bd.Clear()

            'Spread読み込み終了行（スクロールバー制御用ダミー行を除外）
            n = spd1_Main.RowCount - 1
            ' n starts as the last row index. When row adding is allowed, the last DanSuu rows are
            ' excluded, so n ends up as the last row of the final real record.
            If Me.m_GamenKyoka.RowAdd Then
                n = n - m_SpdInfo.DanSuu
            End If

            '各行の情報を取得しBodyRecオブジェクトへ格納
            With m_SpdInfo
                ' Each record spans DanSuu rows, and i is a record's first row. For example, with
                ' RowCount 10, DanSuu 2 and row adding allowed, n = 7 and i_max = 6, so i runs 0,
                ' 2, 4, 6. Without row adding, n = 9 and i_max = 8, giving five records.
                Dim i_max As Integer = n - .DanSuu + 1
                For i = 0 To i_max Step .DanSuu

                    ' Every field is read at row i + .Dan and column .Retu, where .Dan is the
                    ' field's row offset inside the record. Fld(34) holds JMEI_SEQ: 0 marks a line
                    ' added on screen, and any other value must match a line in m_JyuOld.Bd.
                    With .Fld(34)
                        intJmeiSeq = SpdComm.GetCellValue_Integer(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With

                    '情報構造体の初期化(読込時。現在のリスト内容をコピーする)
                    If intJmeiSeq = 0 Then
                        ' New lines start from Initialize, while existing lines start from the
                        ' matching loaded row, so any field not read below keeps that starting
                        ' value.
                        udt.Initialize()
                    Else
                        '読込時リスト内のフィールドを検索する
                        intFindIdx = -1
                        ' This is a linear search in which the first row with an equal JMEI_SEQ
                        ' wins.
                        For k = 0 To Me.m_JyuOld.Bd.Count - 1
                            If Me.m_JyuOld.Bd(k).JMEI_SEQ = intJmeiSeq Then
                                intFindIdx = k
                                Exit For
                            End If
                        Next
                        ' A nonzero JMEI_SEQ that is absent from m_JyuOld.Bd aborts the whole read
                        ' with -255, and the message names the missing sequence.
                        If intFindIdx = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & _
                                        vbCrLf & "明細SEQ＝" & CStr(intJmeiSeq) & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Try
                        Else
                            udt = Me.m_JyuOld.Bd(intFindIdx)
                        End If
                    End If


                    With .Fld(0)
                        pw_blnBeforeUpd = SpdComm.GetCellValue_Boolean(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With
                    udt.DelChk = pw_blnBeforeUpd

                    ' The line number comes from the row header of row i, the record's first row,
                    ' rather than from a field cell; a header that is not numeric gives 0.
                    Dim strLINE_NO As FarPoint.Win.Spread.Cell = spd1_Main.RowHeader.Cells(i, 0)
                    If IsNumeric(strLINE_NO.Value) Then
                        udt.LINE_NO = CInt(strLINE_NO.Value)
                    Else
                        udt.LINE_NO = 0
                    End If
                    strLINE_NO = Nothing

                    With .Fld(35)
                        udt.MDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main,
                                                                            i + .Dan, .Retu)
                    End With
                    With .Fld(36)
                        udt.MIT_NO = SpdComm.GetCellValue_String(spd1_Main,
                                                                          i + .Dan, .Retu)
                    End With
                    With .Fld(37)
                        udt.MMEI_SEQ_for_JyuSumiFlUpd = SpdComm.GetCellValue_Integer(spd1_Main,
                                                                                     i + .Dan, .Retu)
                    End With

                    With .Fld(38)
                        udt.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main,
                                                                         i + .Dan, .Retu)
                    End With
                    With .Fld(1)
                        udt.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main,
                                                                         i + .Dan, .Retu)
                    End With
                    FK07.FK07_GetDenkuIdx(Me.m_DenkuUriAll, udt.DENKU_CD)

                    With .Fld(45)
                        udt.SYUKKA_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main,
                                                                        i + .Dan, .Retu), FKDef.genmSyukkaFl)
                    End With
                    With .Fld(3)
                        udt.HIN_CD = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With

                    With .Fld(4)
                        udt.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main,
                                                                          i + .Dan, .Retu)
                    End With

                    With .Fld(5)
                        udt.KIKAKU = SpdComm.GetCellValue_String(spd1_Main,
                                                                      i + .Dan, .Retu)
                    End With

                    ' Warehouse fields are read only when the warehouse option is Ari; otherwise
                    ' they keep the value set by Initialize or taken from the loaded row.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        With .Fld(6)
                            udt.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main,
                                                                    i + .Dan, .Retu)
                        End With
                        With .Fld(7)
                            udt.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main,
                                                                    i + .Dan, .Retu)
                        End With
                        With .Fld(39)
                            udt.Sou_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main,
                                                                    i + .Dan, .Retu)
                        End With
                    End If

                    With .Fld(8)
                        udt.LOT_NO = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With
                    With .Fld(9)
                        udt.LOT_RENBAN = SpdComm.GetCellValue_Integer(spd1_Main,
                                                                                i + .Dan, .Retu)
                    End With

                    With .Fld(11)
                        udt.SELL_BY_YMD = SpdComm.GetCellValue_Date(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With

                    With .Fld(57)
                        udt.LOT_IN_YMD = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With

                    With .Fld(10)
                        udt.NOUKI_YMD = SpdComm.GetCellValue_Date(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With

                    ' Pack and case quantities follow the same rule: they are read only under the
                    ' IRISU_CASE option and otherwise keep their starting value.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        With .Fld(14)
                            udt.IRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                            i + .Dan, .Retu)
                        End With
                        With .Fld(15)
                            udt.CASE_SUR = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                            i + .Dan, .Retu)
                        End With
                    End If


                    With .Fld(12)
                        udt.G_TANKA_FL = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With
                    With .Fld(13)
                        udt.TANKA_FL = SpdComm.GetCellValue_String(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With

                    With .Fld(17)
                        udt.JUR = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With
                    With .Fld(16)
                        udt.SUR = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With
                    With .Fld(19)
                        udt.TANI_NM = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With

                    With .Fld(22)
                        udt.GENTANKA = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With
                    With .Fld(23)
                        udt.GEN_ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With
                    With .Fld(24)
                        udt.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With
                    With .Fld(25)
                        udt.KIN = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                                    i + .Dan, .Retu)
                    End With

                    With .Fld(20)
                        udt.GAI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With
                    With .Fld(21)
                        udt.GAI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With

                    With .Fld(26)
                        udt.BIKOU = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With
                    With .Fld(27)
                        udt.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With

                    With .Fld(28)
                        udt.SIRSK_CD = SpdComm.GetCellValue_String(spd1_Main,
                                                                         i + .Dan, .Retu)
                    End With
                    With .Fld(29)
                        udt.SIRSK_RM = SpdComm.GetCellValue_String(spd1_Main,
                                                                         i + .Dan, .Retu)
                    End With

                    With .Fld(30)
                        pw_blnBeforeUpd = SpdComm.GetCellValue_Boolean(spd1_Main,
                                                                        i + .Dan, .Retu)
                    End With
                    ' The check-mark box maps to CHECK_MK 1 when checked and 0 when not.
                    If pw_blnBeforeUpd = True Then
                        udt.CHECK_MK = 1
                    Else
                        udt.CHECK_MK = 0
                    End If


                    With .Fld(40)
                        udt.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main,
                                                                            i + .Dan, .Retu)
                    End With
                    With .Fld(31)
                        udt.KAZEI_RM = SpdComm.GetCellValue_String(spd1_Main,
                                                                    i + .Dan, .Retu)
                    End With
                    With .Fld(41)
                        udt.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main,
                                                                i + .Dan, .Retu)
                    End With
                    With .Fld(43)
                        udt.ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                 i + .Dan, .Retu)
                    End With
                    With .Fld(44)
                        udt.ZEI = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                 i + .Dan, .Retu)
                    End With

                    ' IKKATUZEI is zeroed on every line, whether new or loaded.
                    udt.IKKATUZEI = 0

                    With .Fld(32)
                        udt.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With
                    With .Fld(33)
                        udt.HIN_SYU_BNR = CType(SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu), FKDef.genmHinSyuBnr)
                    End With

                    With .Fld(47)
                        udt.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With
                    With .Fld(48)
                        udt.Hin_LOT_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu), FKDef.genmLotFl)
                    End With
                    With .Fld(49)
                        udt.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                    End With
                    With .Fld(50)
                        udt.Hin_HIRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                    End With
                    With .Fld(51)
                        udt.Hin_ZAIKO_YOUHI = CType(SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu), FKDef.genmZaikoYouhi)
                    End With
                    With .Fld(52)
                        udt.Hin_GENKA_HOU = CType(SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu), FKDef.genmGenkaHou)
                    End With

                    ' TANI_JUR is overwritten with the item-master unit quantity read from
                    ' Fld(49), whatever the loaded row held.
                    udt.TANI_JUR = udt.Hin_TANI_JUR

                    udt.INPMAN = FK01.gstrInpMan
                    ' CNTER is set to -1 on every line, replacing any value copied from
                    ' m_JyuOld.Bd.
                    udt.CNTER = -1

                    ' JMEI_SEQ 0 with the delete check gives Skip, meaning a line added and
                    ' deleted before saving. JMEI_SEQ 0 without it gives Add. A nonzero JMEI_SEQ
                    ' with the check gives Del, and without it gives Upd.
                    If intJmeiSeq = 0 Then
                        If udt.DelChk Then
                            udt.KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip
                        Else
                            udt.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                        End If
                    Else
                        If udt.DelChk Then
                            udt.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                        Else
                            udt.KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd
                        End If
                    End If
                    ' Every record is appended in spread order, Skip lines included, so
                    ' m_JyuNew.Bd gets one entry per record read.
                    m_JyuNew.Bd.Add(udt)

                Next
            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn

    End Function

End Class
