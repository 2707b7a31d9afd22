' Loads an existing purchase slip for the edit or delete screen, shows its header values, and
' decides which screen operations stay allowed. ErrCheck_Edit_1 reads the slip by m_Target.DATA_NO
' into m_SirOld and works on a Clone in m_SirNew. It copies key fields into m_Target, fetches the
' supplier through GetSirskStruct and fills m_FK08SirTnkArg for later price lookups. It then runs
' a chain of checks: input date range, numbering range, the 999999999 slip number, payment
' closing, posting and supplier use class. Each check only clears flags in m_GamenKyoka and shows
' a message, so several warnings can appear in one call while the function still returns 0.
' SetRadGenkakeFl and SetNumericLabelText are display helpers for the cash/credit radio buttons
' and for numeric labels.
Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '****************************************
    '* 定数定義部
    '****************************************

    '****************************************
    '* 構造体定義部
    '****************************************

    '************************************************************************************************
    '*　機能：入力チェック(２項目チェック用)
    '*　引数：I/PO_FocusCtl ： エラーがあった場合にフォーカスを設定するコントロールオブジェクトを返す
    '　　　：I/PO_ErrMsg  ： エラーがあった場合にエラーメッセージを返す
    '*　戻値：チェック結果（0:OK／0以外:NG）
    '************************************************************************************************
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control _
                                   , ByRef PO_ErrMsg As String _
                                   , Optional ByVal PI_IsQuickEdit As Boolean = False _
                                   ) As Integer
        ' The result starts at -255 and becomes 0 only on the last line of the Try, so every early
        ' Exit Function and every caught exception hands the caller a non-zero code.
        ErrCheck_Edit_1 = -255
        ' Holds the status codes from GetOneDenpyo, GetSirskStruct and PullOutTaxInfoFromBdList;
        ' for the first two, 15 is handled as a record that was not found.
        Dim RtnSts As Integer
        Try
            '[初期化]
            PO_FocusCtl = Nothing
            ' Both outputs are cleared first, so a leftover control or message from an earlier
            ' call cannot reach the caller; the message may still take whatever
            ' FK01_GetUnyoInfoComm writes into it.
            PO_ErrMsg = ""

            '--------------------------
            '[基本情報],[会社情報] 取得
            '--------------------------
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '--------------------------------------------
            'キー情報チェック
            '--------------------------------------------
            If PI_IsQuickEdit = False AndAlso txtDenNo.Text = "" Then
                ' Outside quick edit the slip number box must be filled. In quick edit the slip is
                ' found by m_Target.DATA_NO alone, so an empty box is allowed and is filled from
                ' the loaded slip further down.
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Function
            End If

            '--------------------
            '仕入DB読込み
            '--------------------
            RtnSts = m_clsSir.GetOneDenpyo(m_Target.DATA_NO, m_SirOld, PO_ErrMsg, False)
            ' The read goes by m_Target.DATA_NO, not by the text in txtDenNo, so the caller must
            ' set that key first. On any failure the focus goes to the slip number box.
            If RtnSts <> 0 Then
                PO_FocusCtl = txtDenNo
                ' Status 15 is worded by path: quick edit reports the slip as already deleted and
                ' names its DATA_NO, while the typed path reports an unknown slip number.
                If RtnSts = 15 Then
                    If PI_IsQuickEdit = True Then
                        PO_ErrMsg = "指定された仕入伝票は既に削除されています。" & vbCrLf & _
                                     "（仕入データヘッダ　データNo[" & m_Target.DATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                    Exit Function
                Else
                    ' Other failures return with whatever message GetOneDenpyo left in PO_ErrMsg.
                    Exit Function
                End If
            End If

            ' In quick edit the box is filled from the loaded slip; clearing Modified keeps this
            ' assignment from looking like a user edit.
            If PI_IsQuickEdit = True Then
                txtDenNo.Text = m_SirOld.DEN_NO
                txtDenNo.Modified = False
            End If


            ' Everything after this reads and shows m_SirNew, the clone, while m_SirOld stays as
            ' the record read from the database.
            m_SirNew = m_SirOld.Clone()

            '---処理対象データNo更新---
            With m_Target
                ' m_Target takes the header keys and flags from the slip. Its TAX_PROC_FL is the
                ' slip's own tax handling, which is compared with the supplier master below and
                ' drives the price tax type.
                .HDATA_NO = m_SirNew.HDATA_NO
                .JDATA_NO = m_SirNew.JDATA_NO
                .GENKAKE_FL = m_SirNew.GENKAKE_FL
                .TAX_PROC_FL = m_SirNew.TAX_PROC_FL
                .MEMO = m_SirNew.MEMO
            End With

            '----------------------------------------
            '    '画面表示(マスタ情報以外)
            '----------------------------------------
            With m_SirNew
                ' Each code box is filled and then marked unmodified, so text set by the program
                ' is not taken for typing; the two name boxes are display-only here.
                txtHtuNo.Text = .HTU_NO
                txtHtuNo.Modified = False
                txtJyuNo.Text = .JYU_NO
                txtJyuNo.Modified = False
                txtSirskCd.Text = .SIRSK_CD
                txtSirskCd.Modified = False
                txtSirskNm1.Text = .SIRSK_NM1
                txtSirskNm2.Text = .SIRSK_NM2

                '----税処理区分----
                '画面表示　税処理区分
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

            End With

            '----------------------------------------
            '    各種マスター情報取得
            'Form_Initialize()に持って行きたいがuifクラスの初期化が出来ないので、ここで実施

            '-----------------
            '仕入先情報の取得
            '------------------
            '指定された仕入先の存在チェック
            RtnSts = GetSirskStruct(m_SirNew.SIRSK_CD, m_SirNew.SIHSK_CD, MstDef.defFindSiyoKbn.All)
            ' GetSirskStruct gets both the supplier and payee codes with the find-all use class.
            ' The checks below read m_Sirsk and m_Sihsk, so they rely on what this lookup leaves
            ' there. Status 15 gets a system error text; any other failure returns without a
            ' message set here.
            If RtnSts <> 0 Then
                PO_FocusCtl = txtDenNo
                If RtnSts = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "指定伝票の仕入先コード（" & m_SirNew.SIRSK_CD & "）が仕入先マスタから削除されているため、" & vbCrLf & _
                                "処理を続行できません"
                End If
                Exit Function
            End If
            ' When the supplier's tax handling differs from the slip's, only an information box
            ' appears; the slip keeps its own TAX_PROC_FL and loading goes on.
            If m_Sirsk.TAX_PROC_FL <> m_Target.TAX_PROC_FL Then

                Dim sMstGenmTaxProcFl As String
                ' The master code is turned into a label; any code other than the four named ones
                ' is shown as non-taxable.
                Select Case m_Sirsk.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        sMstGenmTaxProcFl = "支払時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        sMstGenmTaxProcFl = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        sMstGenmTaxProcFl = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        sMstGenmTaxProcFl = "明細毎外税"
                    Case Else
                        sMstGenmTaxProcFl = "不課税"
                End Select
                Dim sDenGenmTaxProcFl As String
                ' The slip's code uses the same mapping, so the message compares like with like.
                ' For example, slip DenUti against master DenSoto shows 伝票毎内税 and 伝票毎外税.
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        sDenGenmTaxProcFl = "支払時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        sDenGenmTaxProcFl = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        sDenGenmTaxProcFl = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        sDenGenmTaxProcFl = "明細毎外税"
                    Case Else
                        sDenGenmTaxProcFl = "不課税"
                End Select
                ' The box only has OK, so it cannot stop the load.
                MessageBox.Show("【注意】" & vbCrLf & _
                                "この伝票の税処理区分は " & sDenGenmTaxProcFl & " ですが、" & vbCrLf & _
                                "仕入先の税処理区分は " & sMstGenmTaxProcFl & " に変更されています。" _
                                , C_GAMEN_NAME, MessageBoxButtons.OK _
                                , MessageBoxIcon.Information _
                                )

            End If

            '----------------------------------------
            '商品単価取得キー情報設定
            '---------------------------------------
            With m_FK08SirTnkArg
                ' Price lookup keys come from the supplier master, except the tax type, which
                ' follows the slip. Only a per-slip inclusive slip gives Komi; every other value,
                ' including non-taxable, gives Nuki.
                .SIRSK_CD = m_Sirsk.CD
                .TKA_SYURUI = m_Sirsk.TKA_SYURUI        '単価種類
                .TKA_KAKE_RATE = m_Sirsk.TKA_KAKE_RATE  '掛け率区分
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL
                .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                ' The purchase price class comes from gunySIRHIN_TANKA_KBN rather than from
                ' m_Sirsk.
                .SIRHIN_TANKA_KBN = gunySIRHIN_TANKA_KBN
            End With


            '年月日、事業所、消費税の再設定
            ResetKjnDate(m_SirNew.DEN_YMD, False, True)

            '----------------------------------------
            '消費税関連
            '消費税情報取得
            '----------------------------------------
            If m_SirNew.DEN_NO <> 999999999 Then
                ' Tax details are gathered from the detail rows only for ordinary slips, and slip
                ' number 999999999 skips this step. A failure returns non-zero, with focus on the
                ' slip number box and the message from PullOutTaxInfoFromBdList.
                RtnSts = PullOutTaxInfoFromBdList(PO_ErrMsg)
                If RtnSts <> 0 Then
                    PO_FocusCtl = txtDenNo
                    Exit Function
                End If
            End If

            '********************
            '操作ログ出力
            '********************
            FK01_WriteOpeLog("表示", "仕入No: " & Me.txtDenNo.Text & ", 仕入先コード: " & Me.txtSirskCd.Text & ", 伝票日付: " & m_SirNew.DEN_YMD)


            '--------------------
            '更新
            '--------------------
            With Me
                ' Edit_1 and Edit_2 run the edit checks, which clear value editing, row operations
                ' and database update. Every other mode takes Case Else, whose messages speak of
                ' deletion and which clears only DbKousin. The operation log above is written
                ' before any of these checks.
                Select Case m_Mode
                    Case MyMode.Edit_1, MyMode.Edit_2
                        ' Without edit permission none of the edit checks run, so m_GamenKyoka is
                        ' left as the caller had it.
                        If m_Kengen.Edit = True Then
                            '----------------------------------------------
                            '入力可能年月日範囲外なら、画面からの操作は「不可」
                            '----------------------------------------------
                            If Trim(gunyINP_MIN_YMD) <> "" Then
                                '＊入力可能年月日自<>未設定の時
                                If gunyINP_MIN_YMD > m_SirNew.DEN_YMD Then
                                    '＊入力可能年月日自>当該データ.伝票日付　なら
                                    ' "指定されたデータは、入力可能年月日自(XXXX/XX/XX)未満のため、修正できません。" と、アラート
                                    '＊更新,追加,削除禁止
                                    With m_GamenKyoka
                                        ' This method only ever sets these flags to False, so a
                                        ' later check can never lift a restriction that an earlier
                                        ' one set.
                                        .EditValue = False
                                        .RowAdd = False 'add 2009/03/06
                                        .RowDel = False 'add 2009/03/06
                                        .RowMov = False 'add 2009/03/16
                                        .DbKousin = False
                                    End With
                                    If PI_IsQuickEdit = True Then
                                        ' In quick edit the form is shown first, so it is already
                                        ' visible when the modal message box opens.
                                        Show()
                                    End If
                                    MessageBox.Show _
                                        ("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。" _
                                         , C_GAMEN_NAME, MessageBoxButtons.OK _
                                         , MessageBoxIcon.Exclamation _
                                         )
                                End If
                            End If

                            ' The upper bound works the same way: a blank setting means no limit,
                            ' and a slip date after it blocks editing. The values are compared as
                            ' stored, so both sides must use the same date text layout for the
                            ' order to hold.
                            If Trim(gunyINP_MAX_YMD) <> "" Then
                                '＊入力可能年月日至<>未設定の時
                                If m_SirNew.DEN_YMD > gunyINP_MAX_YMD Then
                                    '＊当該データ.伝票日付>入力可能年月日至　なら
                                    ' "指定されたデータは、入力可能年月日至(XXXX/XX/XX)超のため、修正できません。" と、アラート
                                    '＊更新,追加,削除禁止
                                    With m_GamenKyoka
                                        .EditValue = False
                                        .RowAdd = False 'add 2009/03/06
                                        .RowDel = False 'add 2009/03/06
                                        .RowMov = False 'add 2009/03/16
                                        .DbKousin = False
                                    End With
                                    If PI_IsQuickEdit = True Then
                                        Show()
                                    End If
                                    MessageBox.Show _
                                        ("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。" _
                                         , C_GAMEN_NAME, MessageBoxButtons.OK _
                                         , MessageBoxIcon.Exclamation _
                                         )
                                End If
                            End If

                            '----------------------------------------------
                            '採番範囲外なら、「消費税データ」設定を確認して、Delをダフルにするかを決定
                            '----------------------------------------------
                            Dim isOutOfRange As Boolean = False
                            ' A MAX_NO of 0 is treated as no upper bound, so only MIN_NO applies.
                            ' Example: MIN_NO 1000 with MAX_NO 1999 rejects DATA_NO 2500, while
                            ' MIN_NO 1000 with MAX_NO 0 accepts it. DATA_NO 900 is rejected in
                            ' both cases.
                            If Not m_Saiban.MAX_NO = 0 Then
                                '最大採番値(変更日時点)0以外
                                If (m_Saiban.MIN_NO > m_SirNew.DATA_NO OrElse m_SirNew.DATA_NO > m_Saiban.MAX_NO) Then
                                    isOutOfRange = True
                                End If
                            Else
                                '最大採番値(変更日時点)0

                                If m_Saiban.MIN_NO > m_SirNew.DATA_NO Then
                                    isOutOfRange = True
                                End If
                            End If
                            ' Data outside the numbering range blocks all changes; the message
                            ' says these ranges keep separate sites from overlapping.
                            If isOutOfRange Then
                                '＊更新,追加,削除禁止
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False 'add 2009/03/06
                                    .RowDel = False 'add 2009/03/06
                                    .RowMov = False 'add 2009/03/16
                                    .DbKousin = False
                                End With
                                If PI_IsQuickEdit = True Then
                                    Show()
                                End If
                                MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & _
                                                "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                                "　拠点間で採番範囲が重複しないように設定されています。）" _
                                                , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                , MessageBoxIcon.Exclamation _
                                                )
                            End If

                            ' For slip number 999999999, row adding, deleting and moving are
                            ' always turned off. Value editing and update stay allowed unless
                            ' gunyUSE_ZEIDENPYU is 0; then the message calls the slip a
                            ' payment-time lump-sum tax slip and blocks those too.
                            If m_SirNew.DEN_NO = 999999999 Then
                                With m_GamenKyoka
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                End With
                                If gunyUSE_ZEIDENPYU = 0 Then
                                    '支払時一括消費税データ。処理しない。
                                    With m_GamenKyoka
                                        .EditValue = False
                                        .DbKousin = False
                                    End With
                                    If PI_IsQuickEdit = True Then
                                        Show()
                                    End If
                                    MessageBox.Show("指定されたデータは支払時一括消費税データです。" & vbCrLf & _
                                                    "現在の運用設定では、この画面で修正することはできません。" _
                                                    , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                    , MessageBoxIcon.Exclamation _
                                                    )
                                End If
                            End If

                            '----------------------------------------------------------------
                            '支払締処理
                            '----------------------------------------------------------------
                            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                                ' Both closing dates pass through Com06_99toDD before they are
                                ' compared, and the slip's closing date is formatted once for all
                                ' the messages below.
                                Dim ShaSimYMD_dd As String = Com06.Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                                Dim SimeYMD_dd As String = Com06.Com06_99toDD(m_SirNew.SIME_YMD)
                                Dim sSimeDate As String = Com06.ToYMDFormat(SimeYMD_dd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                                ' The cases compare the payee's in-house closing date with the
                                ' slip's closing date. A smaller payee date leaves the slip open.
                                ' An equal date depends on SHA_FL and the printed flag. A larger
                                ' date means the slip's period is already closed.
                                Select Case ShaSimYMD_dd
                                    Case Is < SimeYMD_dd '仕入伝票の締日より、仕入先.社内支払締日の方が小さい場合
                                        '支払済処理は実施中
                                    Case Is = SimeYMD_dd
                                        ' SHA_FL 1 and any other value lead to the same
                                        ' restriction and differ only in message text; in each
                                        ' blocked case a gunySIHAKYOKA_KBN of Ari lets the edit go
                                        ' through.
                                        If m_Sihsk.SHA_FL = 1 Then
                                            '支払済処理実施中
                                            If gunySIHAKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                                '更新,追加,削除禁止
                                                With m_GamenKyoka
                                                    .EditValue = False  '2008/01/04 add
                                                    .RowAdd = False
                                                    .RowDel = False
                                                    .RowMov = False
                                                    .DbKousin = False
                                                End With
                                                If PI_IsQuickEdit = True Then
                                                    Show()
                                                End If
                                                ' CHU_PRN_FL 0 picks the shorter text; any other
                                                ' value picks the text that also mentions the
                                                ' printed statement.
                                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                                    '支払書未発行
                                                    MessageBox.Show(sSimeDate & "の支払締切済みです。" & vbCrLf & "修正できません。" _
                                                               , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                               , MessageBoxIcon.Exclamation _
                                                               )

                                                Else
                                                    '支払書発行済
                                                    MessageBox.Show(sSimeDate & "の支払締切済み、支払書発行済みです。" & vbCrLf & "修正できません。" _
                                                               , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                               , MessageBoxIcon.Exclamation _
                                                               )
                                                End If
                                            End If
                                        Else
                                            '支払済処理未実施
                                            If gunySIHAKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                                '更新,追加,削除禁止
                                                With m_GamenKyoka
                                                    .EditValue = False  '2008/01/04 add
                                                    .RowAdd = False
                                                    .RowDel = False
                                                    .RowMov = False
                                                    .DbKousin = False
                                                End With
                                                If PI_IsQuickEdit = True Then
                                                    Show()
                                                End If
                                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                                    '支払書未発行
                                                    MessageBox.Show(sSimeDate & "の支払締切済みですので修正できません。" _
                                                               , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                               , MessageBoxIcon.Exclamation _
                                                               )
                                                Else
                                                    '支払書発行済
                                                    MessageBox.Show(sSimeDate & "の支払締切済みですので修正できません。" & vbCrLf & _
                                                                    "支払書は未発行です。" _
                                                               , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                               , MessageBoxIcon.Exclamation _
                                                               )
                                                End If
                                            End If
                                        End If
                                    ' The payee's closing date is later than the slip's, so the
                                    ' slip lies in a closed period and is blocked unless
                                    ' gunySIHAKYOKA_KBN is Ari.
                                    Case Else
                                        If gunySIHAKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then 'add 2008/01/07
                                            '更新,追加,削除禁止
                                            With m_GamenKyoka
                                                .EditValue = False  '2008/01/04 add
                                                .RowAdd = False
                                                .RowDel = False
                                                .RowMov = False
                                                .DbKousin = False
                                            End With
                                            If PI_IsQuickEdit = True Then
                                                Show()
                                            End If
                                            MessageBox.Show(sSimeDate & "の支払締切済みです。" & vbCrLf & "修正できません。" _
                                                       , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                       , MessageBoxIcon.Exclamation _
                                                       )
                                        End If
                                End Select
                            End If

                            '---転記処理済みなら入力不可---------
                            If m_SirNew.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                                ' A posted slip is blocked unless gunyTENKIKYOKA_KBN is Ari.
                                If gunyTENKIKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                    '更新,追加,削除禁止
                                    With m_GamenKyoka
                                        .EditValue = False  '2008/01/04 add
                                        .RowAdd = False
                                        .RowDel = False
                                        .RowMov = False
                                        .DbKousin = False
                                    End With
                                    If PI_IsQuickEdit = True Then
                                        Show()
                                    End If
                                    MessageBox.Show _
                                        ("指定されたデータは転記済みのため、修正できません。" _
                                         , C_GAMEN_NAME, MessageBoxButtons.OK _
                                         , MessageBoxIcon.Exclamation _
                                         )
                                End If
                            End If

                            'MST使用区分2007/12/26 追加
                            If m_Sirsk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                '更新,追加,削除禁止
                                With m_GamenKyoka
                                    ' Any use class other than SiyoOn blocks changes, even though
                                    ' the lookup above found the supplier with the find-all
                                    ' option.
                                    .EditValue = False  '2008/01/04 add
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With
                                '2008/01/16 追加
                                If PI_IsQuickEdit = True Then
                                    Show()
                                End If
                                MessageBox.Show _
                                     ("指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、修正できません。" _
                                      , C_GAMEN_NAME, MessageBoxButtons.OK _
                                      , MessageBoxIcon.Exclamation _
                                      )

                            End If

                        End If
                    ' This path runs the same date, numbering, tax slip, closing, posting and use
                    ' checks in the same order as editing, plus a lot check, without testing
                    ' m_Kengen.Edit. Each hit clears only DbKousin and shows a delete message.
                    Case Else
                        '----------------------------------------------
                        '入力可能年月日範囲外なら、削除は「不可」
                        '----------------------------------------------
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            '入力可能年月日自<>未設定の時
                            If gunyINP_MIN_YMD > m_SirNew.DEN_YMD Then
                                '入力可能年月日自>当該データ.伝票日付　なら
                                ' "指定されたデータは、入力可能年月日自(XXXX/XX/XX)未満のため、削除できません。" と、アラート
                                '削除禁止
                                m_GamenKyoka.DbKousin = False
                                ' Only DbKousin is cleared here, so the other m_GamenKyoka flags
                                ' keep whatever they held before.
                                MessageBox.Show _
                                    ("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。" _
                                     , C_GAMEN_NAME, MessageBoxButtons.OK _
                                     , MessageBoxIcon.Exclamation _
                                     )

                            End If
                        End If
                        ' The upper bound follows the same rule as in the edit branch, where a
                        ' blank setting means no limit.
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            '入力可能年月日至<>未設定の時
                            If m_SirNew.DEN_YMD > gunyINP_MAX_YMD Then
                                '当該データ.伝票日付>入力可能年月日至　なら
                                ' "指定されたデータは、入力可能年月日至(XXXX/XX/XX)超のため、削除できません。" と、アラート
                                '削除禁止
                                m_GamenKyoka.DbKousin = False
                                MessageBox.Show _
                                    ("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。" _
                                     , C_GAMEN_NAME, MessageBoxButtons.OK _
                                     , MessageBoxIcon.Exclamation _
                                     )

                            End If
                        End If
                        '----------------------------------------------
                        '採番範囲外なら、「消費税データ」設定を確認して、Delをダフルにするかを決定
                        '----------------------------------------------
                        Dim isOutOfRange As Boolean = False
                        ' This is the same range rule as for modification, on the slip's own
                        ' DATA_NO.
                        If Not m_Saiban.MAX_NO = 0 Then
                            '最大採番値(変更日時点)0以外
                            If (m_Saiban.MIN_NO > m_SirNew.DATA_NO OrElse m_SirNew.DATA_NO > m_Saiban.MAX_NO) Then
                                isOutOfRange = True
                            End If
                        Else
                            '最大採番値(変更日時点)0
                            If m_Saiban.MIN_NO > m_SirNew.DATA_NO Then
                                isOutOfRange = True
                            End If
                        End If
                        ' Data outside the numbering range cannot be deleted; the row and value
                        ' flags are untouched.
                        If isOutOfRange Then
                            '削除禁止
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & _
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                            "　拠点間で採番範囲が重複しないように設定されています。）" _
                                            , C_GAMEN_NAME, MessageBoxButtons.OK _
                                            , MessageBoxIcon.Exclamation _
                                            )
                        End If
                        ' Unlike the edit branch, the row flags are not changed here; only a
                        ' gunyUSE_ZEIDENPYU of 0 blocks deleting this slip.
                        If m_SirNew.DEN_NO = 999999999 Then
                            If gunyUSE_ZEIDENPYU = 0 Then
                                '支払時一括消費税データ。処理しない。
                                '削除禁止
                                m_GamenKyoka.DbKousin = False
                                MessageBox.Show("指定されたデータは支払時一括消費税データです。" & vbCrLf & _
                                                "現在の運用設定では、この画面で削除することはできません。" _
                                                , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                , MessageBoxIcon.Exclamation _
                                                )
                            End If
                        End If
                        ' Each detail row's three lot counters are summed, and any row with a
                        ' non-zero sum blocks the delete. Example: counts 0, 2 and 0 give 2, so
                        ' the delete is refused. An empty Bd skips the loop.
                        For i As Integer = 0 To m_SirNew.Bd.Count - 1
                            If m_SirNew.Bd(i).LotUriCnt + m_SirNew.Bd(i).LotNskCnt + m_SirNew.Bd(i).LotPrdCnt <> 0 Then
                                '出庫済みのロット商品の明細があったら、削除出来ない
                                m_GamenKyoka.DbKousin = False
                                MessageBox.Show("出庫済みのロット商品の明細が含まれているため、この仕入伝票を削除することはできません。" _
                                            , C_GAMEN_NAME, MessageBoxButtons.OK _
                                            , MessageBoxIcon.Exclamation _
                                            )
                                ' Leaving at the first matching row shows the message once,
                                ' however many rows match.
                                Exit For
                            End If
                        Next
                        '----------------------------------------------------------------
                        '支払締処理
                        '----------------------------------------------------------------
                        If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                            ' The closing date comparison is the same as in the edit branch, with
                            ' delete wording.
                            Dim ShaSimYMD_dd As String = Com06.Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                            Dim SimeYMD_dd As String = Com06.Com06_99toDD(m_SirNew.SIME_YMD)
                            Dim sSimeDate As String = Com06.ToYMDFormat(SimeYMD_dd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            Select Case ShaSimYMD_dd
                                Case Is < SimeYMD_dd '仕入伝票の締日より、仕入先.社内支払締日の方が小さい場合
                                    '支払済処理は実施中
                                Case Is = SimeYMD_dd
                                    If m_Sihsk.SHA_FL = 1 Then
                                        '支払済処理実施中
                                        If gunySIHAKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                            '削除禁止
                                            m_GamenKyoka.DbKousin = False
                                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                                '支払書未発行
                                                MessageBox.Show(sSimeDate & "の支払締切済みです。" & vbCrLf & "削除できません。" _
                                                           , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                           , MessageBoxIcon.Exclamation _
                                                           )

                                            Else
                                                '支払書発行済
                                                MessageBox.Show(sSimeDate & "の支払締切済み、支払書発行済みです。" & vbCrLf & "削除できません。" _
                                                           , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                           , MessageBoxIcon.Exclamation _
                                                           )
                                            End If

                                        End If
                                    Else
                                        '支払済処理未実施
                                        If gunySIHAKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                            '更新,追加,削除禁止
                                            m_GamenKyoka.DbKousin = False
                                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                                '支払書未発行
                                                MessageBox.Show(sSimeDate & "の支払締切済みですので削除できません。" _
                                                           , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                           , MessageBoxIcon.Exclamation _
                                                           )
                                            Else
                                                '支払書発行済
                                                MessageBox.Show(sSimeDate & "の支払締切済みですので削除できません。" & vbCrLf & _
                                                                "支払書は未発行です。" _
                                                           , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                           , MessageBoxIcon.Exclamation _
                                                           )
                                            End If
                                        End If
                                    End If
                                ' A later payee closing date blocks the delete unless
                                ' gunySIHAKYOKA_KBN is Ari.
                                Case Else

                                    If gunySIHAKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then 'add 2008/01/07
                                        '更新,追加,削除禁止
                                        m_GamenKyoka.DbKousin = False
                                        MessageBox.Show(sSimeDate & "の支払締切済みです。" & vbCrLf & "削除できません。" _
                                                   , C_GAMEN_NAME, MessageBoxButtons.OK _
                                                   , MessageBoxIcon.Exclamation _
                                                   )
                                    End If
                            End Select
                        End If

                        '削除を許可しない
                        If m_SirNew.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                            ' A posted slip cannot be deleted unless gunyTENKIKYOKA_KBN is Ari.
                            If gunyTENKIKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                '更新,追加,削除禁止
                                m_GamenKyoka.DbKousin = False
                                MessageBox.Show _
                                    ("指定されたデータは転記済みのため、削除できません。" _
                                     , C_GAMEN_NAME, MessageBoxButtons.OK _
                                     , MessageBoxIcon.Exclamation _
                                     )
                            End If
                        End If

                        'MST使用区分2007/12/26 追加
                        If m_Sirsk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            '更新,追加,削除禁止
                            m_GamenKyoka.DbKousin = False
                            '2008/01/16 追加
                            If PI_IsQuickEdit = True Then
                                ' As in the edit checks, quick edit shows the form before this
                                ' message.
                                Show()
                            End If
                            MessageBox.Show _
                                 ("指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、削除できません。" _
                                  , C_GAMEN_NAME, MessageBoxButtons.OK _
                                  , MessageBoxIcon.Exclamation _
                                  )
                        End If
                End Select
            End With

            ' This is reached only when every load step succeeded. Restrictions found by the
            ' checks do not change the result; they are carried by m_GamenKyoka.
            ErrCheck_Edit_1 = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message adds the reflected type and
            ' the method name to the exception text. The result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                                & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '****************************************
    '* 機能：現金掛前払区分のラジオボタンをセットする
    '* 引数：
    '*   PI_GenkakeFl   ： 設定する現金掛前払区分
    '* 戻値：
    '****************************************
    Private Sub SetRadGenkakeFl(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)
        '---各区分のラジオボタンを設定する
        Select Case PI_GenkakeFl
            ' Cash and Mae select their own buttons; any other value selects the Kake button.
            Case FKDef.genmGenKakeFl.Cash
                radGenkakeFl_Cash.Checked = True
            Case FKDef.genmGenKakeFl.Mae
                radGenkakeFl_Mae.Checked = True
            Case Else
                radGenkakeFl_Kake.Checked = True
        End Select
        '---現金ボタンタブ無効化
        If m_IsSkip_GenkakeFl Then
            ' When m_IsSkip_GenkakeFl is set, all three buttons leave the Tab order; nothing here
            ' turns TabStop back on when the flag is False.
            radGenkakeFl_Kake.TabStop = False
            radGenkakeFl_Cash.TabStop = False
            radGenkakeFl_Mae.TabStop = False
        End If
    End Sub
    '************************************************************************************************
    '*　機能：整数用ラベルテキスト設定
    '*　引数：I/PO_Label ： 設定するラベルコントロール
    '*　　　：I/PI_Value ： ラベルへ設定する数値(整数)
    '*　戻値：
    '************************************************************************************************
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' A Nothing label is ignored without error.
        If PI_Label IsNot Nothing Then
            With PI_Label

                ' IsNumeric is tested first so CDec never gets non-numeric input. Only negative
                ' numbers turn red; zero, positive and non-numeric values are shown in black.
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < Decimal.Zero Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                ' The text is cleared first, so a non-numeric value leaves the label empty.
                .Text = ""
                If IsNumeric(PI_Value) Then
                    ' The foreign-currency total label is matched by control Name and gets
                    ' GAI_KIN_KETA decimal places. For example, GAI_KIN_KETA 2 builds the pattern
                    ' #,##0.00, so 1234.5 shows as 1,234.50.
                    If PI_Label.Name = lblGokeiGaika.Name Then
                        If m_Target.GAI_KIN_KETA = 0 Then
                            .Text = Format(CDec(PI_Value), "#,##0")
                        Else
                            .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, m_Target.GAI_KIN_KETA))
                        End If
                    Else
                        ' All other labels use a whole-number pattern with thousands separators,
                        ' for example 1234567 becomes 1,234,567, so no fractional part is shown.
                        .Text = Format(CDec(PI_Value), "#,##0")
                    End If
                End If
            End With
        End If
    End Sub
End Class
