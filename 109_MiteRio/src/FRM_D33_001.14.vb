' Handles deleting the displayed purchase slip and copies the header controls and the spread's
' allocation rows into the new-record structure m_SirNew. SubDataDelete builds a warning text from
' m_SirOld and m_Sihsk, asks for confirmation, fills m_BgKousin and starts bgwKousin in the
' background. Whenever it ends before the worker starts, it writes an error result into m_BgKousin
' itself and calls SubAfterKousinBtn, so the same post-processing runs either way.
' ReadHdControlsToStruct fills the header fields and picks the update instruction from m_Mode, and
' ReadSpdToMotoHd turns the spread rows into comma-separated strings. Both functions return 0 on
' success and -255 otherwise.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001  'フォームの継承

    '==================================================================================================================================
    '===  定数定義
    '==================================================================================================================================

    '-------------------------------------------------------------------------------
    '機能：定数定義
    '-------------------------------------------------------------------------------

    '==================================================================================================================================
    '===  変数定義
    '==================================================================================================================================

    '*** 各種状態モード ***

    ' BGの更新結果情報
    ' BG更新から即座に起動する起動停止要求送信情報

    '==================================================================================================================================
    '===  コントロール
    '==================================================================================================================================


    '=======================================================================================
    '   データクリア処理 - SubDataDelete
    '=======================================================================================

    ''' <summary>データクリア処理
    ''' </summary>
    Private Sub SubDataDelete()

        ' Stays empty unless the Catch fills it, and is handed to m_BgKousin.ErrMsg in Finally.
        Dim strErrMsg As String = ""
        ' Collects warning paragraphs, each ended by a blank line, which appear ahead of the final
        ' question; when none apply, the user sees only the plain confirmation.
        Dim strKakuninMsg As String = ""

        ' ctl, intRow and intCol never change in this method, so the error result in Finally
        ' always points focus at Nothing, row -1 and column -1.
        Dim ctl As Control = Nothing
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1

        ' Becomes True only after RunWorkerAsync has been called; every earlier exit, including
        ' the user answering No, leaves it False so Finally posts a result directly.
        Dim allOK As Boolean = False

        Try

            '実行種別設定
            m_nSokudenType = enmSokudenType.None

            '操作を行わせないようにする
            Me.Enabled = False

            ' The log entry is written before the confirmation, so a deletion the user later
            ' cancels is logged too.
            FK01.FK01_WriteOpeLog("削除", "仕入No: " & txtDenNo.Text & _
                                       ", 仕入先コード: " & txtSirskCd.Text & _
                                       ", 伝票日付: " & txtDenYmd.Text.Trim)

            '-----------------------------------------------------------------------------------
            '   構造体設定
            '-----------------------------------------------------------------------------------
            '更新前レコード情報 m_SirOld の更新指示に削除を指定する。
            m_SirOld.KousinSiji = CLS_D31_Sir.enmKouSiji.Del


            '==========================================================================
            '       入力内容チェック
            '==========================================================================
            '入荷伝票発行済みですので、通常は削除すべきではありません。
            '-----------------------------------------------------------------------------------
            If (m_SirOld.DEN_FL = 1) Then
                ' A printed slip only adds a warning here; deletion is still allowed if the user
                ' confirms.
                strKakuninMsg &= "入荷伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf
                strKakuninMsg &= vbCrLf
            End If

            '-----------------------------------------------------------------------------------
            '   支払締レコード存在時
            '-----------------------------------------------------------------------------------
            If (Trim(m_Sihsk.SHA_SIM_YMD) <> "") Then
                ' Both closing dates go through the same Com06_99toDD conversion, and the Select
                ' Case below compares them as strings.
                Dim strSimeYmd_Sir As String = Com06.Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                Dim strSimeYmd_Den As String = Com06.Com06_99toDD(m_SirOld.SIME_YMD)
                ' The slip's closing date in slash form is the date shown in every warning of this
                ' block.
                Dim strKKAUimeYmd As String = Com06.ToYMDFormat(strSimeYmd_Den, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' Three outcomes: a payee closing earlier than the slip's closing adds nothing; an
                ' equal date warns based on SHA_FL; a later date also warns. All warnings need
                ' gunySIHAKYOKA_KBN to be Ari.
                Select Case strSimeYmd_Sir
                    Case Is < strSimeYmd_Den
                        ' 支払書なし
                    Case strSimeYmd_Den
                        ' With SHA_FL = 1, a nonzero CHU_PRN_FL switches to the wording that also
                        ' asks for the payment document to be issued again.
                        If (m_Sihsk.SHA_FL = 1) Then
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    strKakuninMsg &= strKKAUimeYmd & "の支払締切済みです。" & vbCrLf
                                    strKakuninMsg &= "（[はい]を押下した場合は、再度" & strKKAUimeYmd & "の支払締切処理を行って下さい。）" & vbCrLf
                                    strKakuninMsg &= vbCrLf
                                Else
                                    strKakuninMsg &= strKKAUimeYmd & "の支払締切済み、支払書発行済みです。" & vbCrLf
                                    strKakuninMsg &= "（[はい]を押下した場合は、再度" & strKKAUimeYmd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                    strKakuninMsg &= vbCrLf
                                End If
                            End If
                        Else
                            ' With SHA_FL other than 1, both messages ask only for the closing to
                            ' be redone; a nonzero CHU_PRN_FL just changes the wording to say no
                            ' document was issued.
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    strKakuninMsg &= strKKAUimeYmd & "の支払締切済みです。" & vbCrLf
                                    strKakuninMsg &= "（[はい]を押下した場合は、再度" & strKKAUimeYmd & "の支払締切処理を行って下さい。）" & vbCrLf
                                    strKakuninMsg &= vbCrLf
                                Else
                                    strKakuninMsg &= strKKAUimeYmd & "の支払締切済み、支払書未発行です。" & vbCrLf
                                    strKakuninMsg &= "（[はい]を押下した場合は、再度" & strKKAUimeYmd & "の支払締切処理を行って下さい。）" & vbCrLf
                                    strKakuninMsg &= vbCrLf
                                End If
                            End If
                        End If
                    ' The payee's closing is later than the slip's. A nonzero CHU_PRN_FL adds the
                    ' request to reissue the payment document.
                    Case Else
                        ' エラー
                        If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                strKakuninMsg &= strKKAUimeYmd & "の支払締切済みです。" & vbCrLf
                                strKakuninMsg &= "（[はい]を押下した場合は、再度" & strKKAUimeYmd & "の支払締切処理を行って下さい。）" & vbCrLf
                                strKakuninMsg &= vbCrLf
                            Else
                                strKakuninMsg &= strKKAUimeYmd & "の支払締切済みです。" & vbCrLf
                                strKakuninMsg &= "（[はい]を押下した場合は、再度" & strKKAUimeYmd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                strKakuninMsg &= vbCrLf
                            End If
                        End If
                End Select
            End If

            '転記済みのデータを削除しようとしています。
            '（[はい]を選択した場合は削除前赤伝を発行します。）
            '-----------------------------------------------------------------------------------
            '   転記区分が転記済みの時アラート表示
            '-----------------------------------------------------------------------------------
            If (m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi) Then
                ' Shown when the slip was already transferred. The hint depends on
                ' gunyAKAKUROTENKI_KBN: with Ari a reversing slip is issued; otherwise the user is
                ' asked to delete the accounting data.
                strKakuninMsg &= "転記済みのデータを削除しようとしています。" & vbCrLf
                If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                    strKakuninMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    strKakuninMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If
                strKakuninMsg &= vbCrLf
            End If

            '-----------------------------------------------------------------------------------
            '伝票削除確認
            '-----------------------------------------------------------------------------------
            If (MessageBox.Show(strKakuninMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes) Then
                ' No is the default button. Exit Sub still runs Finally, so a cancel returns
                ' through SubAfterKousinBtn with an Err result and an empty ErrMsg.
                Exit Sub
            End If

            '================================================================================================================
            '   BG による常駐プロセスに対する変更内容通知・更新実行要求センド処理
            '================================================================================================================
            '  1. m_BgKousinへ種別として「削除」とレコード最終変更日時を設定
            m_BgKousin.Initialize()
            ' Initialize clears the previous run's values before the task type and the server time
            ' are set. The timestamp is taken from the server, not from the local clock.
            With m_BgKousin
                .TaskType = bgKousinType.DataDelete
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)  'サーバー日時取得
            End With
            '  2. 送信要求情報を初期化
            m_BgKick_WithWait.Initialize()

            ' BW起動
            bgwKousin.RunWorkerAsync()

            ' Set only after the worker was started, so Finally does not also post a direct
            ' result.
            allOK = True

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created here is this method itself, so the message names
            ' this class and SubDataDelete rather than where the exception was thrown.
            Dim stkTrace As New StackTrace()
            Dim stkFrm As StackFrame = stkTrace.GetFrame(0)

            ' The exception text comes first, then a blank line, then the class and method names,
            ' each on its own line.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod.ReflectedType.ToString & vbCrLf & stkFrm.GetMethod.Name
        Finally
            ' Covers both an exception and the No answer.
            If allOK = False Then
                ' エラー発生時は、直接、結果情報をセットする。
                With m_BgKousin
                    ' Initialize drops any values set in step 1 before the Err result is written.
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete

                    ' Result Err together with ErrMsg is what SubAfterKousinBtn receives on this
                    ' path.
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intRow
                    .FocusCol = intCol
                    .FocusCtl = ctl
                End With
                ' 更新ボタン押下後の後処理
                SubAfterKousinBtn()
            End If
        End Try


    End Sub


    '==================================================================================================================================
    '===  関数
    '==================================================================================================================================

    '=======================================================================================
    '   入力コントロールの値をトランに読み込む - FUNCTION ReadHdControlsToStruct
    '=======================================================================================

    ''' <summary>入力コントロールの値をトランに読み込む
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>結果。0=正常、0以外＝異常。</returns>
    ''' <remarks>
    ''' ヘッダー関連の情報を更新対象レコード構造体 m_SirNew に設定する。
    ''' </remarks>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step completes, so Exit Try and exceptions both return it.
        Dim intRtn As Integer = -255

        Try

            ' Cleared first, so a failure without a message returns an empty string rather than an
            ' older value.
            PO_ErrMsg = ""

            Dim intResult As Integer '結果

            '-----------------------------------------------------------------------------------
            '   ヘッダ部入力項目キー設定
            '-----------------------------------------------------------------------------------
            '   会社コード
            m_SirNew.KAISYA_CD = FK01.gstrKaiCd


            '-----------------------------------------------------------------------------------
            '   締年月日＆締月を求める
            '-----------------------------------------------------------------------------------
            '   決算期
            intResult = FK01.FK01_CalcKessanYmd(txtDenYmd.Text, m_SirNew.SETL_YMD)
            ' Any nonzero result from FK01_CalcKessanYmd stops the method. Only -100 gets a
            ' message; other codes return -255 with PO_ErrMsg empty, so callers must not rely on
            ' the text alone.
            If intResult <> 0 Then
                If intResult = -100 Then    ' -100：決算情報取得失敗（決算情報なし）
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" + vbCrLf + _
                                "仕入日に入力することはできません。"
                End If
                ' Leaves m_SirNew partly filled: KAISYA_CD is set and the remaining fields keep
                ' earlier values.
                Exit Try
            End If


            '-----------------------------------------------------------------------------------
            '   締月
            '-----------------------------------------------------------------------------------
            FK01.FK01_CalcMonSimYmd(txtDenYmd.Text, m_SirNew.MON_SIMYMD)


            '-----------------------------------------------------------------------------------
            '   仕入伝票日付
            '-----------------------------------------------------------------------------------
            m_SirNew.DEN_YMD = txtDenYmd.Text


            '-----------------------------------------------------------------------------------
            '   配達日付
            '-----------------------------------------------------------------------------------
            m_SirNew.HAIT_YMD = m_SirNew.DEN_YMD


            '-----------------------------------------------------------------------------------
            '   支払先コード
            '-----------------------------------------------------------------------------------
            m_SirNew.SIHSK_CD = m_Sihsk.CD.Trim


            '-----------------------------------------------------------------------------------
            '   仕入先コード
            '-----------------------------------------------------------------------------------
            m_SirNew.SIRSK_CD = txtSirskCd.Text


            '-----------------------------------------------------------------------------------
            '   仕入先名１・２
            '-----------------------------------------------------------------------------------
            m_SirNew.SIRSK_NM1 = txtSirskNm1.Text
            ' Names are taken from the text boxes, while the short name SIRSK_RM further down
            ' comes from m_Sirsk, so the two can differ.
            m_SirNew.SIRSK_NM2 = txtSirskNm2.Text


            '-----------------------------------------------------------------------------------
            '   原掛区分
            '-----------------------------------------------------------------------------------
            m_SirNew.GENKAKE_FL = m_Target.GENKAKE_FL


            '-----------------------------------------------------------------------------------
            '   外税
            '-----------------------------------------------------------------------------------
            m_SirNew.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto

            '-----------------------------------------------------------------------------------
            '   担当者コード＆部課コード＆事業所コード
            '-----------------------------------------------------------------------------------
            m_SirNew.TAN_CD = txtTanCd.Text
            ' Department and office come from m_Tanto, not from controls, so m_Tanto must match
            ' txtTanCd before this runs.
            m_SirNew.BUKA_CD = m_Tanto.BUKA_CD
            m_SirNew.JIGYOU_CD = m_Tanto.JIGYOU_CD

            '-----------------------------------------------------------------------------------
            '   締日付
            '-----------------------------------------------------------------------------------
            m_SirNew.SIME_YMD = Com06.Com06_DDto99(txtSimeYmd.Text)


            '-----------------------------------------------------------------------------------
            '   計上フラグ
            '-----------------------------------------------------------------------------------
            If chkKeijoFl.Checked Then
                ' The checkbox maps straight to Sumi or Mi; no other value is written.
                m_SirNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi
            Else
                m_SirNew.KEIJO_FL = FKDef.genmKeijoFl.Mi
            End If


            '-----------------------------------------------------------------------------------
            '   摘要コード
            '-----------------------------------------------------------------------------------
            m_SirNew.TEKI_CD = txtTekiCd.Text


            '-----------------------------------------------------------------------------------
            '   摘要名１・２
            '-----------------------------------------------------------------------------------
            m_SirNew.TEKI_NM1 = txtTekiNm1.Text
            m_SirNew.TEKI_NM2 = txtTekiNm2.Text


            '-----------------------------------------------------------------------------------
            '   仕入データ区分
            '-----------------------------------------------------------------------------------
            If radHaifu_Sir.Checked Then
                ' Import cost fills the SIR_ pair, and CInt on txtSirDenNo throws for empty or
                ' non-numeric text. The Catch then returns -255 with the exception message.
                m_SirNew.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost
                m_SirNew.SIR_DATA_NO = m_Target.SIR_DATA_NO 'データ連番
                m_SirNew.SIR_DEN_NO = CInt(txtSirDenNo.Text) '仕入伝票№
            Else
                ' Export cost fills the URI_ pair instead. The SIR_ pair is not touched and keeps
                ' whatever m_SirNew held.
                m_SirNew.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ExportCost
                m_SirNew.URI_DATA_NO = m_Target.URI_DATA_NO 'データ連番
                m_SirNew.URI_DEN_NO = CInt(txtSirDenNo.Text) '売上伝票№
            End If


            '-----------------------------------------------------------------------------------
            '   メモ
            '-----------------------------------------------------------------------------------
            m_SirNew.MEMO = m_Target.MEMO


            '-----------------------------------------------------------------------------------
            '   伝票発行フラグ
            '-----------------------------------------------------------------------------------
            m_SirNew.DEN_FL = 0


            '-----------------------------------------------------------------------------------
            '   入力者コード
            '-----------------------------------------------------------------------------------
            m_SirNew.INPMAN = FK01.gstrInpMan


            '-----------------------------------------------------------------------------------
            '   金額端数処理区分
            '-----------------------------------------------------------------------------------
            m_SirNew.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL


            '-----------------------------------------------------------------------------------
            '   税額端数処理区分
            '-----------------------------------------------------------------------------------
            m_SirNew.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL


            '-----------------------------------------------------------------------------------
            '   仕入先略称
            '-----------------------------------------------------------------------------------
            m_SirNew.SIRSK_RM = m_Sirsk.RM


            '-----------------------------------------------------------------------------------
            '   担当者名
            '-----------------------------------------------------------------------------------
            m_SirNew.TAN_RM = lblTanRm.Text


            '-----------------------------------------------------------------------------------
            '   事業所名
            '-----------------------------------------------------------------------------------
            m_SirNew.JIGYOU_RM = lblJigyouRm.Text


            '-----------------------------------------------------------------------------------
            '   データ連番＆伝票№＆転送フラグ
            '-----------------------------------------------------------------------------------
            Select Case m_Mode
                ' A new slip gets DATA_NO 0, the number typed in txtDenNo, transfer flag Mi and
                ' the Add instruction.
                Case MyMode.Add_2   '追加モード
                    m_SirNew.DATA_NO = 0
                    m_SirNew.DEN_NO = CInt(txtDenNo.Text)
                    m_SirNew.TENSO_FL = FKDef.genmTensoFl.Mi
                    m_SirNew.SIH_FL = 0
                    m_SirNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
                ' Editing keeps DATA_NO and DEN_NO from m_SirOld. For example, an old flag of Sumi
                ' becomes Henko when gunyAKAKUROTENKI_KBN is Ari, but stays Sumi when it is not.
                Case MyMode.Edit_2  '修正モード
                    m_SirNew.DATA_NO = m_SirOld.DATA_NO
                    m_SirNew.DEN_NO = m_SirOld.DEN_NO
                    ' 会計赤黒作成区分がありの場合
                    If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                        m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi) Then
                        ' 転記済のデータを修正した場合は、「再転記用」で更新する。
                        m_SirNew.TENSO_FL = FKDef.genmTensoFl.Henko
                    Else
                        ' Any other old flag is carried over unchanged.
                        m_SirNew.TENSO_FL = m_SirOld.TENSO_FL
                    End If
                    m_SirNew.SIH_FL = 0
                    m_SirNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd
            End Select

            ' Any m_Mode other than Add_2 or Edit_2 skips the Select Case yet still returns 0,
            ' leaving DATA_NO, DEN_NO, TENSO_FL and KousinSiji as they were.
            intRtn = 0

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrm As StackFrame = stkTrace.GetFrame(0)
            ' Built the same way as in SubDataDelete, with this method's name in the last line.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod.ReflectedType.ToString & vbCrLf & stkFrm.GetMethod.Name
        End Try

        Return intRtn

    End Function


    '=======================================================================================
    '   スペッドの値をトランに読み込む - FUNCTION ReadSpdToMotoHd
    '---------------------------------------------------------------------------------------
    '   機能：スペッドシートの配賦明細を構造体 m_SirNew へ読み込む
    '=======================================================================================

    ''' <summary>スペッドの値をトランレコードに読み込む
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>結果</returns>
    ''' <remarks>
    ''' スプレッドからテーブル更新に使用するセル列の情報は m_SpdInfo.Fld に定義されている。
    ''' </remarks>
    Private Function ReadSpdToMotoHd(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if reading any cell throws.
        Dim R_intRtn As Integer = -255 'リターン値


        Try

            PO_ErrMsg = "" 'エラーメッセージを初期化

            '以下、グローバル変数m_SirNewの項目をスペッドシート情報から設定
            '・配賦明細情報（カンマ区切りテキストデータ）

            Dim intLastDataRow As Integer   'スペッドの最終行番号
            Dim i As Integer                'スペッドの行参照用インデックス
            ' Row index where the last record block starts; each record spans m_SpdInfo.DanSuu
            ' rows.
            Dim x As Integer                'スペッドの明細部の最終開始行
            Dim intHAIFU_MEI_SEQ As Integer
            Dim decHAIFU_MEI_KANZEI As Decimal
            Dim decHAIFU_MEI_KEIHI As Decimal
            ' Each of the three amounts holds one record's value before it is appended to its
            ' string.
            Dim decHAIFU_MEI_SONOTA As Decimal

            'スペッドの最終行番号を取得
            intLastDataRow = Me.spd1_Main.RowCount - 1
            'バッファをクリア
            m_SirNew.HAIFU_MEI_SEQ = ""
            ' All four strings are reset so repeated calls do not append to an earlier result.
            m_SirNew.HAIFU_MEI_KANZEI = ""
            m_SirNew.HAIFU_MEI_KEIHI = ""
            m_SirNew.HAIFU_MEI_SONOTA = ""

            ' For example, RowCount 6 and DanSuu 2 give last row 5 and x = 4, so the loop reads
            ' blocks starting at rows 0, 2 and 4. With no rows, x is negative and all four strings
            ' stay empty.
            x = intLastDataRow - m_SpdInfo.DanSuu + 1

            ' Fld(n).Dan is the row offset inside a block and Fld(n).Retu its column. Fields 13,
            ' 5, 6 and 7 hold the sequence and the customs, expense and other amounts.
            For i = 0 To x Step m_SpdInfo.DanSuu

                '配賦明細SEQ
                intHAIFU_MEI_SEQ = SpdComm.GetCellValue_Integer(Me.spd1_Main, _
                                                                 i + m_SpdInfo.Fld(13).Dan, _
                                                                 m_SpdInfo.Fld(13).Retu)

                'スペッドから金額を取得
                '   配賦明細金額（関税）
                decHAIFU_MEI_KANZEI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, _
                                                                i + m_SpdInfo.Fld(5).Dan, _
                                                                m_SpdInfo.Fld(5).Retu)
                '差額がある場合は初行に足しこむ
                If i = 0 AndAlso m_nHaifuGap_Kanzei <> 0 Then decHAIFU_MEI_KANZEI += m_nHaifuGap_Kanzei
                '   配賦明細金額（経費）
                decHAIFU_MEI_KEIHI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, _
                                                                i + m_SpdInfo.Fld(6).Dan, _
                                                                m_SpdInfo.Fld(6).Retu)
                '差額がある場合は初行に足しこむ
                If i = 0 AndAlso m_nHaifuGap_Keihi <> 0 Then decHAIFU_MEI_KEIHI += m_nHaifuGap_Keihi
                '   配賦明細金額（その他）
                decHAIFU_MEI_SONOTA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, _
                                                                    i + m_SpdInfo.Fld(7).Dan, _
                                                                    m_SpdInfo.Fld(7).Retu)
                '差額がある場合は初行に足しこむ
                If i = 0 AndAlso m_nHaifuGap_Sonota <> 0 Then decHAIFU_MEI_SONOTA += m_nHaifuGap_Sonota

                ' The comma goes before every value except the first block. For example, sequences
                ' 1, 2 and 3 give "1,2,3". The three gap fields were added only to the first
                ' block's amounts, so each column's total includes the gap.
                m_SirNew.HAIFU_MEI_SEQ &= If(i = 0, "", ",") & CStr(intHAIFU_MEI_SEQ)
                m_SirNew.HAIFU_MEI_KANZEI &= If(i = 0, "", ",") & CStr(decHAIFU_MEI_KANZEI)
                m_SirNew.HAIFU_MEI_KEIHI &= If(i = 0, "", ",") & CStr(decHAIFU_MEI_KEIHI)
                m_SirNew.HAIFU_MEI_SONOTA &= If(i = 0, "", ",") & CStr(decHAIFU_MEI_SONOTA)

            Next

            ' Reached only after every block was read, and the four strings keep the same number
            ' of entries in the same order.
            R_intRtn = 0

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrm As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod.ReflectedType.ToString & vbCrLf & stkFrm.GetMethod.Name
        End Try

        ' 0 means the four strings are complete; -255 means reading stopped, with PO_ErrMsg
        ' holding the exception text.
        Return R_intRtn

    End Function

End Class
