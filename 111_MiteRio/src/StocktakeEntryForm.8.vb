' Saves a stocktake as one slip that holds only the rows whose difference quantity or weight is
' nonzero. SubDataInsert drives the save on the UI thread: it copies grid input into m_Meisai,
' checks the header, fills the m_NskNew header and its detail list, then starts bgwKousin, which
' inserts m_NskNew through _logic. The shared fields m_BgKousin and m_BgKick carry the task type,
' result, messages and focus target between the UI steps, the worker threads and
' SubAfterKousinBtn. A failure before the worker starts and the completion of either worker both
' end in SubAfterKousinBtn, the one place that re-enables the form, restores focus and shows the
' collected messages.
Option Explicit On
Option Infer Off

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class StocktakeEntryForm           '棚卸入力
    Inherits FRM_COM01_001

#Region "ローカル変数(画面の状態に関する変数など)"

#End Region

#Region "データベース他の操作:SubDataInsert(),SubDataUpdate(),SubDataDelete(),"

    ''' <summary>
    ''' データ追加・更新処理
    ''' </summary>
    Private Sub SubDataInsert()
        Dim strErrMsg As String = ""
        Dim FocusCtl As System.Windows.Forms.Control = Nothing
        Dim ErrCell_Row As Integer = -1
        Dim ErrCell_Col As Integer = -1
        ' Once this is True, the Finally block leaves the error path alone, because bgwKousin's
        ' completion handler will call SubAfterKousinBtn instead.
        Dim IsStartBgwKousin As Boolean = False

        Try

            CellUpdateFromEditor(btnF5)

            ' The form stays disabled until SubAfterKousinBtn's Finally block re-enables it, so
            ' every exit from this save has to reach that method.
            Me.Enabled = False

            FK01.FK01_WriteOpeLog("更新", _
                                    "棚卸日: " & txtDenYmd.Text & _
                                    ", 倉庫コード: " & txtSoukoCd.Text)

            'ｽﾌﾟﾚｯﾄﾞの入力内容を構造体に読込む
            If ReadSpdToMeisaiList(strErrMsg) <> STC_OK Then Exit Sub

            ' Each step returns STC_OK or leaves through Exit Sub. Exit Sub still runs the Finally
            ' block, which posts an Err result that carries whatever message and focus target the
            ' failing step set.
            If ValidateHeaderInput(FocusCtl, ErrCell_Row, ErrCell_Col, strErrMsg) <> STC_OK Then Exit Sub

            If ReadHdControlsToStruct(strErrMsg) <> STC_OK Then Exit Sub
            If MakeBdList(strErrMsg) <> STC_OK Then Exit Sub

            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = gcnnMain.GetSvrTime(False) '日付は登録時のシステム日付を採用。
            End With

            ' SubAfterKousinBtn adds m_BgKick.ErrMsg to its final message box, so this is reset
            ' before each save.
            m_BgKick.Initialize()
            ' DoWork runs on a pool thread. If RunWorkerAsync throws, IsStartBgwKousin stays False
            ' and the Catch and Finally report the failure.
            bgwKousin.RunWorkerAsync()
            IsStartBgwKousin = True

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names this class and method
            ' after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' Runs only when the worker was not started. It rebuilds m_BgKousin as a failed insert
            ' with the focus target, then calls SubAfterKousinBtn directly to restore the form.
            If IsStartBgwKousin = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = ErrCell_Row
                    .FocusCol = ErrCell_Col
                    .FocusCtl = FocusCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面からデータ情報を読込む処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadSpdToMeisaiList(ByRef PO_ErrMsg As String) As Integer
        ' Copies only the user-editable cells (counted and difference quantity and weight,
        ' remarks, check mark) into m_Meisai. Every other field of each entry stays as it was
        ' loaded.
        Dim RtnCode As Integer = STC_FAIL
        Dim ri As Integer
        Dim wMeisai As New typMeisai
        Dim intDan As Integer
        Try
            PO_ErrMsg = ""
            ' Each entry spans m_SpdInfo.DanSuu grid rows. For example, with RowCount 6 and DanSuu
            ' 2, ri takes 0, 2 and 4, giving entries 0, 1 and 2. DanSuu must be positive, and
            ' m_Meisai needs an entry for every block.
            For ri = 0 To spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu
                intDan = CInt(ri \ m_SpdInfo.DanSuu)
                ' The entry is copied out, changed and written back at the end of the loop, so the
                ' change sticks whether the element is a value or a reference type.
                wMeisai = m_Meisai(intDan)

                ' Fld(n).Dan is the row offset inside the block and .Retu is the column, so each
                ' field is read from row ri + Dan.
                With m_SpdInfo.Fld(7)
                    wMeisai.TANA_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, ri + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(8)
                    wMeisai.GAP_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, ri + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(10)
                    wMeisai.TANA_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, ri + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(11)
                    wMeisai.GAP_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, ri + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(13)
                    wMeisai.BIKOU = SpdComm.GetCellValue_String(spd1_Main, ri + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(14)
                    wMeisai.CHECK_MK = SpdComm.GetCellValue_Boolean(spd1_Main, ri + .Dan, .Retu)
                End With

                m_Meisai(intDan) = wMeisai
            Next

            RtnCode = STC_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 入力チェック処理
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラ－時フォーカス移動先コントロ－ル</param>
    ''' <param name="PO_ErrRow">エラ－対象スプレッド行</param>
    ''' <param name="PO_ErrCol">エラ－対象スプレッド列</param>
    ''' <param name="PO_ErrMsg">エラ－時メッセ－ジ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidateHeaderInput(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Returns STC_OK only when every header check passes. On failure, PO_FocusCtl names the
        ' control to focus. The error row and column stay -1 because only header controls are
        ' checked here.
        Dim RtnCode As Integer = STC_FAIL
        Dim intRtn As Integer
        Dim listDenpyo As New List(Of StockMovementSlips.MovementHeader)

        Try

            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            ' Reloads the input date limits that are read on the next lines.
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' The dates are compared as plain strings, which orders them correctly only when both
            ' sides use the same fixed-width digit format. An empty limit switches that bound off.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > txtDenYmd.Text Then
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "棚卸日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            ")以降の日付のみ入力可能です。"
                ' Jumping to the label skips the STC_OK assignment, so RtnCode stays STC_FAIL.
                GoTo ErrCheck_Exit
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso txtDenYmd.Text > FK01.gunyINP_MAX_YMD Then
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "棚卸日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            ")以下の日付のみ入力可能です。"
                GoTo ErrCheck_Exit
            End If

            '   伝票Noが入力制の場合の入力チェック
            If m_Mode = MyMode.AddDetail AndAlso _
               m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo ErrCheck_Exit
                Else
                    ' Setting the from and to bounds to the same number makes GetDenpyoLst test
                    ' whether that one slip number already exists.
                    With _logic.m_Joken
                        .Initialize()
                        .DenNo_Fr = Me.txtDenNo.Text
                        .DenNo_To = Me.txtDenNo.Text
                    End With
                    intRtn = _logic.GetDenpyoLst(listDenpyo, PO_ErrMsg, True)
                    Select Case intRtn

                        Case StockMovementSlips.enmGetDenRtn.Exist_Den
                            ' The default button is No. If the user does not confirm, no message
                            ' is set, so SubAfterKousinBtn only returns focus to txtDenNo.
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbNewLine & _
                                               "この伝票Noで新規伝票の登録を続行しますか？", _
                                               C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question, _
                                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                PO_FocusCtl = Me.txtDenNo
                                GoTo ErrCheck_Exit
                            End If

                        Case StockMovementSlips.enmGetDenRtn.NotExist_Den

                        ' Any other return code fails the check. PO_ErrMsg keeps whatever
                        ' GetDenpyoLst wrote to it.
                        Case Else  '内部ｴﾗｰ
                            GoTo ErrCheck_Exit
                    End Select
                End If
            End If

            '   担当者入力チェック
            If Trim(Me.txtTanCd.Text) = "" Then
                PO_FocusCtl = Me.txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                GoTo ErrCheck_Exit
            End If

            '   その他入力チェックは全てＢＧの中に入れますのでここは退避処理へ
            RtnCode = STC_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

' Reached both by the GoTo jumps and by falling through after the Catch. RtnCode is STC_OK only
' when the checks finished.
ErrCheck_Exit:

        Return RtnCode

    End Function

    ''' <summary>
    ''' ヘッダ部の入力内容を構造体へ読込む処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' Needs m_Souko, m_Tanto and m_DenkuNskAll to be loaded already. Their warehouse,
        ' department and business values are copied into the header.
        Dim RtnCode As Integer = STC_FAIL

        Try
            PO_ErrMsg = ""

            With m_NskNew
                .KAISYA_CD = gstrKaiCd
                '   伝票データ
                .DATA_NO = 0                                        'データNo
                ' The settlement date and the month-closing date are both derived from the slip
                ' date through FK01.
                FK01.FK01_CalcKessanYmd(Me.txtDenYmd.Text, .SETL_YMD)   '決算年月日
                FK01.FK01_CalcMonSimYmd(Me.txtDenYmd.Text, .MON_SIMYMD) '月締め年月日
                .DEN_YMD = Me.txtDenYmd.Text                        '伝票年月日
                ' Only the issuing warehouse side is filled. The incoming and transfer warehouse
                ' fields are left blank.
                .OUT_YMD = Me.txtDenYmd.Text                        '出庫年月日
                .IN_YMD = ""                                        '入庫年月日
                ' CInt throws on an empty or non-numeric slip number. The Catch turns that into
                ' STC_FAIL with the exception message.
                .DEN_NO = CInt(Me.txtDenNo.Text)                    '伝票NO 
                .DENKU_CD = "713"                                   '伝区コード(棚卸伝票)
                .NYUSOUKO_CD = ""                                   '入庫倉庫コード
                .SYUSOUKO_CD = m_Souko.SOUKO_CD                     '出庫倉庫コード
                .IDOSOUKO_CD = ""                                   '移送倉庫コード
                .TAN_CD = Me.txtTanCd.Text                          '担当者コード
                .BUKA_CD = m_Tanto.BUKA_CD                          '部課コード (担当者マスタより)
                .JIGYOU_CD = m_Tanto.JIGYOU_CD                      '事業コード （担当者マスタより)
                .TEKI_CD = Me.txtTekiCd.Text                        '摘要コード
                .TEKI_NM1 = Me.txtTekiNm1.Text                      '摘要名
                .TEKI_NM2 = Me.txtTekiNm2.Text                      '摘要名
                .DENH_FL = 0                                        'かんたん発行フラグ
                .INPMAN = gstrInpMan                                '入力者
                .KousinSiji = StockMovementSlips.UpdateAction.Add   '登録指示（排他制御）

                'その他の情報を取得
                .DENKU_RM = Me.m_DenkuNskAll(FK07.FK07_GetDenkuIdx(Me.m_DenkuNskAll, .DENKU_CD)).DENKU_RM  '伝区略名
                .NYUSOUKO_RM = ""
                .NYUSOUKO_JIGYOU_CD = ""
                .SYUSOUKO_RM = m_Souko.SOUKO_RM
                .SYUSOUKO_JIGYOU_CD = m_Souko.JIGYOU_CD
                .IDOSOUKO_RM = ""
                ' The short names come from the labels already on screen rather than from a fresh
                ' lookup.
                .TAN_RM = Me.lblTanRm.Text
                .JIGYOU_RM = Me._businessNameLabel.Text
            End With

            RtnCode = STC_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 棚卸伝票を構成する明細データのリストを作成する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeBdList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = STC_FAIL
        Dim wNskMeisai As New StockMovementSlips.MovementLine
        Dim wMeiSeq As Integer = 0
        Dim strGTanFl As String = "P"
        Try
            PO_ErrMsg = ""
            ' Cleared first so that a repeated save attempt does not add the same lines twice.
            m_NskNew.Bd.Clear()
            For i As Integer = 0 To m_Meisai.Count - 1
                If m_Meisai(i).GAP_SUR <> 0 OrElse m_Meisai(i).GAP_JUR <> 0 Then    '差異数量が0でない場合にのみ設定
                    wMeiSeq += 1
                    ' One working line is reused for every row, so Initialize resets it before it
                    ' is filled.
                    wNskMeisai.Initialize()
                    wNskMeisai.MEI_SEQ = wMeiSeq    '明細連番
                    wNskMeisai.LINE_NO = wMeiSeq    '行NO(伝票での表示順)
                    wNskMeisai.DENKU_CD = "713"                  '伝区コード(棚卸伝票)
                    wNskMeisai.JDATA_NO = 0                          '受注データNo
                    wNskMeisai.JYU_NO = ""                      '受注NO
                    wNskMeisai.HIN_CD = m_Meisai(i).HIN_CD      '品コード
                    wNskMeisai.HIN_NM1 = m_Meisai(i).HIN_NM1    '品名称
                    wNskMeisai.KIKAKU = m_Meisai(i).KIKAKU      '規格
                    '   LOT品フラグチェックONの時のみ以下設定する
                    If LotRadio.Checked = True Then
                        wNskMeisai.LOT_NO = m_Meisai(i).LOT_NO              'Lot№
                        wNskMeisai.LOT_RENBAN = m_Meisai(i).LOT_RENBAN      'Lot連番
                    End If

                    wNskMeisai.HIN_SYU_CD = m_Meisai(i).HIN_SYU_CD
                    wNskMeisai.BIKOU = m_Meisai(i).BIKOU          '備考
                    wNskMeisai.KAZEI_CD = ""                   '課税区分コード
                    wNskMeisai.IRI_SUR = CDec(0)            '入数
                    wNskMeisai.CASE_SUR = CDec(0)            'ケース数
                    wNskMeisai.TANI_JUR = m_Meisai(i).Hin_TANI_JUR
                    ' SUR and JUR hold the difference amounts, not the counted amounts.
                    wNskMeisai.SUR = m_Meisai(i).GAP_SUR                     '数量
                    wNskMeisai.TANI_NM = m_Meisai(i).TANI_NM                    '単位名称
                    wNskMeisai.JUR = m_Meisai(i).GAP_JUR               '重量
                    ' The product's price flag is the default. The Lot case below can replace it
                    ' with the lot's own flag.
                    strGTanFl = m_Meisai(i).Hin_G_TANKA_FL

                    wNskMeisai.TANI_JUR = m_Meisai(i).Hin_TANI_JUR  '単位重量

                    '原価算出方法
                    Select Case m_Meisai(i).Hin_GENKA_HOU
                        Case genmGenkaHou.LastSir           '最終仕入単価
                            ' Uses the last purchase price, without tax, as of the slip date. A
                            ' price of 0 falls back to the product's standard cost on the next
                            ' lines.
                            If GetLastSirTnk(wNskMeisai.HIN_CD, genmTaxProcFl.Nasi, 0, strGTanFl, _
                                             Me.txtDenYmd.Text, _
                                             wNskMeisai.TANKA, PO_ErrMsg) <> STC_OK Then
                                GoTo MakeBdList_Exit
                            End If

                            If wNskMeisai.TANKA = 0 Then wNskMeisai.TANKA = m_Meisai(i).Hin_HGEN_TNK_NUKI

                        Case genmGenkaHou.SoukoMovingAvg    '倉庫移動平均

                            ' Works out the warehouse moving average from the ledger quantity, the
                            ' ledger weight and the cumulative tax-exclusive amount. A failure
                            ' stops the whole list build.
                            If CalcSoukoAvgTnk(strGTanFl, m_Meisai(i).TYOUBO_SUR, m_Meisai(i).TYOUBO_JUR, m_Meisai(i).R31_RUIKEI_ZEIOFF, _
                                                wNskMeisai.TANKA, PO_ErrMsg) = STC_FAIL Then
                                GoTo MakeBdList_Exit
                            End If

                            If wNskMeisai.TANKA = 0 Then wNskMeisai.TANKA = m_Meisai(i).Hin_HGEN_TNK_NUKI

                        Case genmGenkaHou.Lot               'ロット品の場合
                            ' A lot flagged "K" is priced by weight. Any other flag is priced per
                            ' piece and forced to "P".
                            If m_Meisai(i).LOT_G_TANKA_FL = "K" Then
                                wNskMeisai.TANKA = m_Meisai(i).LOT_GENTANKA_JUR
                                strGTanFl = "K"
                            Else
                                wNskMeisai.TANKA = m_Meisai(i).LOT_GENTANKA_SUR
                                strGTanFl = "P"
                            End If

                        Case Else
                            wNskMeisai.TANKA = m_Meisai(i).Hin_HGEN_TNK_NUKI

                    End Select

                    wNskMeisai.G_TANKA_FL = strGTanFl

                    ' The amount is rounded to whole units with the product's rounding class. For
                    ' example, SUR -3 at TANKA 120.5 gives -361.5 before rounding.
                    If wNskMeisai.G_TANKA_FL = "K" Then                      'Ｇ単価フラグが'Ｋ'の場合は重量ベースで金額算出
                        wNskMeisai.KIN = Com07.COM07_RoundDecimal(wNskMeisai.JUR * wNskMeisai.TANKA, 0, _
                                                            CType(m_Meisai(i).Hin_KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                    Else
                        wNskMeisai.KIN = Com07.COM07_RoundDecimal(wNskMeisai.SUR * wNskMeisai.TANKA, 0, _
                                                            CType(m_Meisai(i).Hin_KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                    End If

                    ' The tax-exclusive amount equals the amount and the tax is left at 0.
                    wNskMeisai.ZEIOFF = wNskMeisai.KIN
                    wNskMeisai.ZEI = CDec(0)
                    If m_Meisai(i).CHECK_MK = True Then
                        wNskMeisai.CHECK_MK = 1
                    Else
                        wNskMeisai.CHECK_MK = 0
                    End If

                    '   ｸ゛ﾚｰｽ'４'対応
                    If wNskMeisai.G_TANKA_FL = "K" Then
                        wNskMeisai.TANKA_JUR = wNskMeisai.TANKA

                        If wNskMeisai.SUR = 0 Then
                            wNskMeisai.TANKA = CDec(0)
                        Else
                            wNskMeisai.TANKA = wNskMeisai.KIN / wNskMeisai.SUR
                        End If

                        wNskMeisai.TANKA = Com07.COM07_RoundDecimal(wNskMeisai.TANKA, FK01.gKetaTANKA_SYOSU_CALC, _
                                                                    CType(m_Meisai(i).Hin_KNG_HSU_FL, Com07.Com07_RoundKbn), False)

                        '   ｸ゛ﾚｰｽ'５'対応
                    Else
                        If wNskMeisai.JUR = 0 Then
                            wNskMeisai.TANKA_JUR = CDec(0)
                        Else
                            wNskMeisai.TANKA_JUR = wNskMeisai.KIN / wNskMeisai.JUR
                        End If

                        wNskMeisai.TANKA_JUR = Com07.COM07_RoundDecimal(wNskMeisai.TANKA_JUR, FK01.gKetaTANKA_SYOSU_CALC, _
                                                                        CType(m_Meisai(i).Hin_KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                    End If
                    wNskMeisai.INPMAN = gstrInpMan
                    wNskMeisai.CNTER = -1
                    wNskMeisai.KousinSiji = StockMovementSlips.UpdateAction.Add
                    m_NskNew.Bd.Add(wNskMeisai)

                End If

            Next

            ' When every difference is 0 there is nothing to save. The message comes back through
            ' SubDataInsert's Finally block as an error.
            If m_NskNew.Bd.Count = 0 Then
                PO_ErrMsg = "全ての行の差異数量が0の場合は、更新処理は不要です。"
                GoTo MakeBdList_Exit
            End If

            RtnCode = STC_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

MakeBdList_Exit:
        Return RtnCode
    End Function

#End Region

#Region "バックグラウンド処理"


    ''' <summary>
    ''' 登録、更新、削除処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        ' Runs on the worker thread. It reads m_NskNew and writes only m_BgKousin's result fields
        ' and messages. Any TaskType other than DataInsert does nothing here.
        Dim intRtn As Integer
        With m_BgKousin
            Select Case .TaskType

                Case bgKousinType.DataInsert
                    intRtn = _logic.InsertOneDenpyo(m_NskNew, .MntYmd, _
                                                      True, .ErrMsg, .DenNoMsg, .SaiWrnMsg)

                    ' Both warning codes count as success with a warning. SubAfterKousinBtn then
                    ' resets the screen but skips the date and slip-number advance that a plain Ok
                    ' gets.
                    Select Case intRtn
                        Case StockMovementSlips.enmInsOneRtn.WanningOut, _
                             StockMovementSlips.enmInsOneRtn.WanningDenNo  '伝票貼付時の再仕訳警告(正常系です)
                            .Result = bgKousinResult.Warikomi

                        Case StockMovementSlips.enmInsOneRtn.INS_OK
                            .Result = bgKousinResult.Ok

                        Case Else
                            .Result = bgKousinResult.Err
                    End Select
            End Select
        End With
    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the thread that started the worker, here the UI thread, so
    ''' the follow-up can show dialogs and touch controls.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        RaiseEvent_AfterBgwKousin()
    End Sub

    ''' <summary>
    ''' 登録、更新、削除処理の終了後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub StocktakeEntryForm_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        ' IsStartBgwKick is never set to True, so the Finally block always calls
        ' SubAfterKousinBtn, including after the Exit Sub.
        Dim strErrMsg As String = ""
        Dim IsStartBgwKick As Boolean = False
        Try

            ' The warning messages from the insert are shown before the final screen handling,
            ' even when the save succeeded.
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Makes sure a failed result always has text to show in SubAfterKousinBtn.
            If m_BgKousin.Result <> bgKousinResult.Ok AndAlso _
                m_BgKousin.Result <> bgKousinResult.Warikomi AndAlso _
                m_BgKousin.ErrMsg = "" Then
                m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
            End If

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' Exception text is appended to m_BgKick.ErrMsg after a blank line, and
                ' SubAfterKousinBtn shows the combined text.
                If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg += vbNewLine & vbNewLine
                m_BgKick.ErrMsg += strErrMsg
            End If

            If IsStartBgwKick = False Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 対象画面の表示中チェック
    ''' </summary>
    ''' <param name="PI_TargetPgId">対象プログラムID</param>
    ''' <param name="PI_TargetPgNm">対象画面名</param>
    ''' <param name="PI_SyoriNm">処理名</param>
    ''' <param name="PO_ErrMsg">エラー時メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns STC_OK only when FK01_FncCheckHyojiPG reports STC_OK. A result of 15 brings the
        ' target window to the front and asks the user to close it. OK checks again and Cancel
        ' ends with STC_FAIL. Any other result, or a negative return from FK01_FncToTopGamen, also
        ' ends with STC_FAIL.
        Dim hWnd As IntPtr
        Dim RtnCode As Integer = STC_FAIL
        Dim intRtn As Integer
        Try
            PO_ErrMsg = ""
            Do
                intRtn = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                If intRtn = STC_OK Then
                    RtnCode = STC_OK
                    Exit Do
                End If

                '表示中以外はエラー
                If intRtn <> 15 Then Exit Do

                If FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then Exit Do

                If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbNewLine & _
                                   PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", _
                                   C_GAMEN_NAME, _
                                   MessageBoxButtons.OKCancel, _
                                   MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                    Exit Do
                End If
            Loop

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 外部プログラム起動処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        ' Starts the program in m_BgKick and blocks this worker thread until it exits. IsKickOk is
        ' True only while the program runs, and after a normal exit both flags are False.
        Dim strErrMsg As String = ""
        Dim prc As Process = Nothing
        Try
            Dim strCmdLine As String = m_BgKick.ExeCmdLine
            prc = Process.Start(m_BgKick.ExeFullPath, strCmdLine)
            m_BgKick.IsKickOk = True
            prc.WaitForExit()
            m_BgKick.IsKickOk = False
            m_BgKick.IsEntryOk = False

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' The process handle is released whether or not starting or waiting failed. Errors are
            ' appended to m_BgKick.ErrMsg for SubAfterKousinBtn.
            If prc IsNot Nothing Then prc.Dispose()
            If strErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg += vbNewLine & vbNewLine
                m_BgKick.ErrMsg += strErrMsg
            End If
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub

    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    ''' <summary>
    ''' 外部プログラム起動の終了後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub StocktakeEntryForm_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        ' After a normal exit, bgwKick_DoWork has already set IsEntryOk to False. So the clean-up
        ' branch runs only when the flags were left with IsEntryOk True and IsKickOk False by some
        ' other path.
        Dim strErrMsg As String = ""
        Dim IsStartBgwKick As Boolean = False
        Try

            If m_BgKick.IsEntryOk = True AndAlso m_BgKick.IsKickOk = False Then
                m_BgKick.IsKickOk = False
                m_BgKick.IsEntryOk = False
                FK01.FK01_FncClear_PGID(m_BgKick.TagerPdId, strErrMsg)
                If strErrMsg <> "" Then
                    If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg += vbNewLine & vbNewLine
                    m_BgKick.ErrMsg += strErrMsg
                    ' Cleared after it is moved into m_BgKick.ErrMsg, so the Finally block does
                    ' not append it a second time.
                    strErrMsg = ""
                End If
            End If

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg += vbNewLine & vbNewLine
                m_BgKick.ErrMsg += strErrMsg
            End If

            ' IsStartBgwKick is never set to True here, so SubAfterKousinBtn always runs.
            If IsStartBgwKick = False Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 更新処理終了後の画面制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubAfterKousinBtn()
        ' After an Ok or warning insert, the screen returns to key-entry mode with focus on the
        ' warehouse code. A failed result leaves the mode unchanged so the input can be corrected.
        ' Only a plain Ok keeps the stocktake date as the new default and, when numbering is not
        ' manual, advances DEN_NO.
        Dim strErrMsg As String = ""
        Try
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            SubChangeMode(MyMode.AddKey)
                            ' This overrides any earlier focus target, so after a save the cursor
                            ' always lands on the warehouse code.
                            m_BgKousin.FocusCtl = txtSoukoCd
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                '追加の場合、棚卸日を更新し、伝票Noを+1
                                m_sTanaYmd_Def = txtDenYmd.Text
                                ' The label shows the formatted DisplayText, while m_sTanaYmd_Def
                                ' keeps the raw text.
                                lblZenTanaYmd.Text = txtDenYmd.DisplayText
                                With m_Saiban
                                    If .SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                        .DEN_NO += 1
                                    End If
                                End With
                            End If
                    End Select
            End Select

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' Runs even after an exception, so the form always comes back to the front, visible
            ' and enabled.
            FK01.FK01_FncToTopGamen(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            Try
                ' A FocusRow other than -1 means a grid cell is the target. The editor is hidden
                ' before the grid takes focus and reopened at that row and column.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    Spread.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf m_BgKousin.FocusCtl IsNot Nothing AndAlso m_BgKousin.FocusCtl.Enabled Then
                    m_BgKousin.FocusCtl.Focus()
                End If
                ' Focus errors are swallowed by the inner Try so the message boxes below still
                ' appear. The control reference is cleared so it is not reused.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Messages from m_BgKick come first, then this method's own exception text, separated
            ' by a blank line.
            If strErrMsg = "" Then
                strErrMsg = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                strErrMsg = m_BgKick.ErrMsg & vbNewLine & vbNewLine & strErrMsg
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

End Class
