' Validation routines for the deposit slip entry form decide whether a slip may be created,
' edited, deleted or built from a payment, and tell the user why not. ErrCheck_Add_1,
' ErrCheck_Edit_1 and ErrCheck_DoujiSousai_1 each report success as 0 and fill PO_ErrMsg (and, in
' the first two, the control to focus). On failure they jump to the Ret label, so the -255 default
' is returned unless a more specific code was set. All three look up the billing customer with
' GetTokskStruct, read it from m_Toksk, and reset the shared g_UriDenSelect work area before any
' sales slips are chosen. In edit mode Read_D16_URI_KESI refills that work area from the clearing
' rows stored for the deposit, and rule failures lower the m_GamenKyoka flags to leave the form
' read-only instead of failing. The remaining helpers turn an account type into a label and set
' lblTougetuKaisyu.
Option Explicit On

Imports System.Text

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '----------------------------------------------
    '　Const
    '----------------------------------------------



#Region "各種クラスファンクション(表示、入力値チェック、更新処理など)"

#Region "ErrCheckファンクション"

    '----------------------------------------------
    '　ErrCheckファンクション（新規作成モード）
    '　[引数]　PO_FocusCtl　：　フォーカス設定すべきコントロール（出力）
    '　[戻値]　 0　：　エラー無し
    '　　　　　 0以外　：　エラー
    '----------------------------------------------
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control _
                             , ByRef PO_ErrMsg As String) As Integer
        ' RtnValue starts at -255 and is set to 0 only after every check passes. Each GoTo Ret
        ' before that returns -255, with PO_ErrMsg and PO_FocusCtl telling the caller what to
        ' show.
        Const FUNCTION_NAME As String = "ErrCheck_Add_1"
        Dim RtnValue As Integer = -255


        Try
            ' Both outputs are reset first, so a caller reusing its variables never sees a control
            ' or message left over from an earlier call.
            PO_FocusCtl = Nothing   'フォーカス設定すべきコントロールをヌリ
            PO_ErrMsg = ""          'エラーメッセージをクリア

            '運用情報取得
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' The slip number is checked here only when m_Saiban says numbers are typed by the
            ' user. For other numbering methods this method does not validate txtDenNo.
            With m_Saiban
                If (.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then '採番方法が「入力」の場合

                    '該当伝票番号データがあるかチェック
                    If txtDenNo.Text = "" Then
                        PO_FocusCtl = txtDenNo
                        PO_ErrMsg = "伝票Noを入力して下さい。"
                        GoTo Ret
                    End If
                    ' Setting both DenNo_Fr and DenNo_To to the typed number turns the range
                    ' search into an exact-match lookup. Initialize is called first so only the
                    ' number range is set.
                    With _depositData.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                    End With
                    ' The header list passed in is thrown away; only the return code matters. 0
                    ' means a slip with this number exists, and Com01Err.Inv means none was found.
                    ' Any other code fails with PO_ErrMsg as it stands after the call.
                    Dim rtn As Integer = _depositData.GetDenpyoLst(New List(Of ReceiptDataAccess.ReceiptHeader), PO_ErrMsg, True)
                    Select Case rtn
                        Case 0  '該当データあり
                            ' A duplicate number is allowed only if the user confirms. The default
                            ' button is No, so pressing Enter cancels; focus then returns to
                            ' txtDenNo and no message is set.
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf _
                                             & "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                'OK，処理続行
                            Else
                                PO_FocusCtl = txtDenNo
                                GoTo Ret
                            End If
                        Case Com01Def.Com01Err.Inv  '該当データなし-->OK処理続行
                        Case Else   'エラー
                            GoTo Ret
                    End Select
                End If
            End With
            With _depositData
                '得意先コードのチェック
                If txtTokskCd.Text = "" Then
                    PO_FocusCtl = txtTokskCd
                    PO_ErrMsg = "得意先コードを入力して下さい。"
                    GoTo Ret
                End If

                '存在チェック(登録データのチェック時=>使用区分を問わず)
                Dim rtn As Integer = GetTokskStruct(txtTokskCd.Text, MstDef.defFindSiyoKbn.All)
                ' Any non-zero result fails with focus on the customer code. Only Com01Err.Inv
                ' gets the not-found message here; other codes keep PO_ErrMsg as it stands after
                ' GetTokskStruct.
                If rtn <> 0 Then
                    PO_FocusCtl = txtTokskCd
                    If rtn = Com01Def.Com01Err.Inv Then
                        PO_ErrMsg = "入力された得意先コードは存在しません。"
                    End If
                    GoTo Ret
                End If
                With m_Toksk
                    ' The box is rewritten with the trimmed master code and Modified is cleared,
                    ' so the display matches the record now held in m_Toksk. The name label joins
                    ' NM1 and NM2 with a space.
                    txtTokskCd.Text = Trim(.CD)
                    txtTokskCd.Modified = False
                    lblTokskNm.Text = Trim(.NM1) & " " & Trim(.NM2)

                    '使用区分チェック
                    If .SIYO_KBN = 0 Then
                        ' This block and the foreign-customer check below fail without setting
                        ' PO_FocusCtl. Here PO_ErrMsg also stays empty, because the message box
                        ' has already told the user.
                        MessageBox.Show("入力された請求先は使用区分が「使用しない」に設定されているため、新規伝票を作成できません。" & vbCrLf _
                                      & "新規伝票を作成するには、得意先登録で使用区分を変更して下さい。", C_GAMEN_NAME _
                                      , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        GoTo Ret
                    End If
                    '請求先・得意先自身が異なった場合にはプロンプト
                    If .CD.Trim <> .SEQSK_CD.Trim Then
                        ' When the customer's own code differs from its SEQSK_CD, the user must
                        ' confirm treating the customer itself as the billing party, for this slip
                        ' only. Any answer but Yes fails with focus on the code.
                        If MessageBox.Show("入力された請求先は得意先登録時に請求先として設定されていません。" & vbCrLf & vbCrLf _
                                         & "このまま続行した場合は、これから登録する伝票についてのみ、" & vbCrLf _
                                         & "請求先を得意先自身として扱います。" & vbCrLf _
                                         & "（得意先マスタの請求先は自動的に変更されません。）" & vbCrLf & vbCrLf _
                                         & "このまま新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question) <> DialogResult.Yes Then
                            PO_FocusCtl = txtTokskCd
                            GoTo Ret
                        End If
                    End If
                    '現金売上ケースではプロンプト
                    If .GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                        ' For a customer whose GENKAKE_FL is Cash, the user is warned that deposit
                        ' entry is normally unnecessary and must confirm to go on.
                        If MessageBox.Show("この請求先は得意先登録時に現金売上に設定されているため、" & vbCrLf _
                                         & "基本的には入金入力を行う必要はありません。" & vbCrLf & vbCrLf _
                                         & "このまま新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question) <> DialogResult.Yes Then
                            PO_FocusCtl = txtTokskCd
                            GoTo Ret
                        End If
                    End If

                    '国内/海外区分チェック
                    If .GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then  '海外の場合
                        '入金伝票作成可能なのは通常入金のみ
                        If m_Target.NYUDEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.Normal Then
                            ' For a foreign customer (GAIKOKU_FL Soto), m_Target.NYUDEN_SYU_FL
                            ' must already be Normal, so the slip type has to be chosen before
                            ' this check runs.
                            PO_ErrMsg = "この請求先は海外のため、入金伝区種類は通常入金のみ指定可能です。"
                            GoTo Ret
                        End If
                    End If

                End With

                '売上伝票選択ワーク初期化
                With g_UriDenSelect
                    ' The sales-slip selection work area is reset for the new customer. The
                    ' billing customer and currency come from m_Toksk, and the selected list and
                    ' both totals start empty, so no selection from a previous slip carries over.
                    .Seqsk = m_Toksk
                    .TUKA_CD = m_Toksk.TUKA_CD
                    .SelLst.Clear()

                    .UriGokei_Yen = 0
                    .UriGokei_Gaika = 0
                End With


            End With

            ' Reached only when no check jumped to Ret, so 0 means every rule passed and every
            ' prompt was answered Yes.
            RtnValue = 0    '正常終了

        Catch ex As Exception
            ' GetFrame(0) of a stack trace created here is this method's own frame. The message
            ' therefore names this class and method, not the place where the exception was thrown,
            ' and RtnValue stays -255.
            Dim stFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFr.GetMethod.ReflectedType.ToString + vbCrLf + stFr.GetMethod.Name
        End Try

Ret:
        Return RtnValue

    End Function

    '----------------------------------------------
    '　ErrCheckファンクション（データ修正モード）
    '　[引数]　PO_FocusCtl　：　フォーカス設定すべきコントロール（出力）
    '　[戻値]　 0　：　エラー無し
    '　　　　　 0以外　：　エラー
    '----------------------------------------------
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control _
                             , ByRef PO_ErrMsg As String, Optional PI_IsQuickEdit As Boolean = False) As Integer

        ' Returns 0 both when editing may go ahead and when the slip is only shown read-only;
        ' failures that stop the load return -255. PI_IsQuickEdit means the slip is identified by
        ' m_Target.DATA_NO rather than by the typed number.
        Const FUNCTION_NAME As String = "ErrCheck_Edit_1"
        Dim RtnValue As Integer = -255

        Try
            PO_FocusCtl = Nothing   'フォーカス設定すべきコントロールをヌリ
            PO_ErrMsg = ""          'エラーメッセージをクリア

            '運用情報取得
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' In quick-edit mode txtDenNo may still be empty, so the typed-number check is
            ' skipped. The slip number is filled in after the record is read.
            If (Not PI_IsQuickEdit) Then    '専用メニュー対応(2009/07/06)
                '該当伝票番号チェック
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo Ret
                End If
            End If

            With _depositData
                '該当伝票番号データがあるかチェック
                Dim rtn As Integer
                ' The slip is read by m_Target.DATA_NO into m_NykOld. Com01Err.Inv means it no
                ' longer exists; the message names the data number in quick-edit mode and refers
                ' to the typed number otherwise.
                rtn = .GetOneDenpyo(m_Target.DATA_NO, m_NykOld, PO_ErrMsg, False)
                If rtn <> 0 Then
                    PO_FocusCtl = txtDenNo
                    If rtn = Com01Def.Com01Err.Inv Then
                        If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                            PO_ErrMsg = "指定された入金伝票は既に削除されています。" & vbCrLf _
                                      & "（入金データヘッダ　データNo[" & m_Target.DATA_NO & "]）"
                        Else
                            PO_ErrMsg = "入力された伝票Noは存在しません。"
                        End If
                    End If
                    GoTo Ret
                End If

                If PI_IsQuickEdit Then
                    txtDenNo.Text = m_NykOld.DEN_NO
                    txtDenNo.Modified = False
                End If

                '伝票マスター読込
                m_NykNew = m_NykOld.Clone
                ' m_NykNew is set from m_NykOld.Clone, and the saved slip type is put into
                ' m_Target. The foreign-customer check below therefore tests the stored value, not
                ' a choice made on the form.
                m_Target.NYUDEN_SYU_FL = m_NykNew.NYUDEN_SYU_FL

                With m_NykNew
                    'データ入れ
                    txtTokskCd.Text = .TOKSK_CD
                    txtTokskCd.Modified = False
                    lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                    Set_radNyuDenSyuFl(.NYUDEN_SYU_FL)

                    ' The stored customer code is looked up again with every usage category
                    ' allowed. If it is gone from the master, the slip cannot be processed; this
                    ' is reported as a system error with focus on txtDenNo.
                    rtn = GetTokskStruct(m_NykNew.TOKSK_CD, MstDef.defFindSiyoKbn.All)
                    If rtn <> 0 Then
                        PO_FocusCtl = txtDenNo
                        If rtn = Com01Def.Com01Err.Inv Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf _
                                      & "指定伝票の得意先コード（" & m_NykNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf _
                                      & "処理を続行できません"
                        End If
                        GoTo Ret
                    End If

                    '国内/海外区分チェック
                    If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto AndAlso _
                       m_Target.NYUDEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.Normal Then
                        ' A foreign customer with a non-Normal slip type stops the load, because
                        ' ErrCheck_Add_1 allows only Normal for foreign customers. The message
                        ' suggests the customer's flag was changed after the slip was saved.
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf _
                                  & "この請求先は海外であるにも関わらず、入金伝区種類が通常入金以外となっているため、" _
                                  & "本画面で処理続行できません。" & vbCrLf _
                                  & "（入金伝票登録後に得意先の国内/海外区分を変更した可能性があります。）" & vbCrLf & vbCrLf _
                                  & "システム管理者に連絡して下さい。"
                        GoTo Ret
                    End If

                    '売上伝票選択ワーク初期化
                    With g_UriDenSelect
                        ' Unlike new-slip mode, the currency comes from the saved slip
                        ' (m_NykNew.TUKA_CD), not from the customer master. The list and totals
                        ' are emptied because Read_D16_URI_KESI only appends to them.
                        .Seqsk = m_Toksk
                        .TUKA_CD = m_NykNew.TUKA_CD
                        .SelLst.Clear()

                        .UriGokei_Yen = 0
                        .UriGokei_Gaika = 0
                    End With

                    '売上消込データの取込
                    If g_UriDenSelect.TUKA_CD <> "JPY" Then
                        ' Stored clearing rows are loaded only for non-JPY slips; for JPY the
                        ' selection stays empty. Only a negative result aborts, so a positive code
                        ' from Read_D16_URI_KESI lets the load continue.
                        rtn = Read_D16_URI_KESI(m_Target.DATA_NO, PO_ErrMsg)
                        If rtn < 0 Then GoTo Ret
                    End If

                    '入金振替情報取込（子伝票検索）
                    With _depositData.m_Joken
                        ' Child slips are found by searching for slips whose FuriOyaDataNo is this
                        ' slip's data number. The list is cleared first, and its count later
                        ' decides whether the slip is locked as already transferred.
                        .Initialize()
                        .FuriOyaDataNo = m_Target.DATA_NO
                    End With
                    m_furikaeList.Clear()
                    rtn = _depositData.GetDenpyoLst(m_furikaeList, PO_ErrMsg, True)
                    If rtn < 0 Then GoTo Ret

                    'もし請求確定済みならメッセージを表示し、全てのボタンをEnabled=False
                    If Trim(m_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                        '請求確定年月日が入金日より後(同日含む)なら書込禁止
                        Dim strShimeYMD As String = Com06.Com06_99toDD(m_Toksk.SEIQ_KAKUTEI_YMD)
                        ' Both dates pass through Com06_99toDD, and the results are compared as
                        ' plain strings.
                        Dim strShimeYMD_DD As String = Com06.Com06_99toDD((m_NykNew.SIME_YMD))
                        Dim strShimeYMD_SL As String = Com06.ToYMDFormat(strShimeYMD_DD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        ' When the customer's billing confirmation date is on or after the slip's
                        ' closing date, every permission flag is lowered and the method returns 0.
                        ' The slip is displayed but cannot be changed, and both the operation log
                        ' and the checks below are skipped.
                        If strShimeYMD >= strShimeYMD_DD Then
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.RowAdd = False
                            m_GamenKyoka.RowDel = False
                            m_GamenKyoka.RowMov = False
                            m_GamenKyoka.DbKousin = False

                            ' In quick-edit mode Me.Show is called before each warning, so the
                            ' form is on screen when the message box appears.
                            If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                                Me.Show()
                            End If
                            MessageBox.Show(strShimeYMD_SL & "の請求確定済みのため、変更できません。", C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            RtnValue = 0
                            GoTo Ret
                        End If
                    End If
                End With

            End With

            'ログへの書込み
            FK01.FK01_WriteOpeLog("表示" _
                                 , "入金No: " & txtDenNo.Text _
                                   & ", 請求先コード: " & txtTokskCd.Text _
                                   & ", 伝票日付: " & m_NykNew.DEN_YMD)

#Region "変更時書込チェック&「権限範囲」＆「画面書込許可」チェック"

            ' From here no check returns early. Each failing rule lowers permission flags and
            ' shows its own message, so several messages can appear in a row and the method still
            ' returns 0.
            Select Case m_Mode
                ' Edit modes run the checks below only when m_Kengen.Edit is set. Each failure
                ' clears all five m_GamenKyoka flags, so values, rows and the database all become
                ' unchangeable.
                Case MyMode.EditSingle, MyMode.EditMulti  '変更モード

                    '-------------------------------
                    ''権限範囲 &「画面書込許可」チェック
                    '-------------------------------
                    If m_Kengen.Edit Then '書込許可の場合
                        '入力可能年月日自のチェック
                        If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                            ' An empty gunyINP_MIN_YMD or gunyINP_MAX_YMD means that bound is not
                            ' applied. Otherwise DEN_YMD must lie within the bounds, compared as
                            ' strings, and a date outside them locks the slip.
                            If FK01.gunyINP_MIN_YMD > m_NykNew.DEN_YMD Then
                                m_GamenKyoka.EditValue = False
                                m_GamenKyoka.RowAdd = False
                                m_GamenKyoka.RowDel = False
                                m_GamenKyoka.RowMov = False
                                m_GamenKyoka.DbKousin = False

                                If PI_IsQuickEdit Then '専用メニュー対応(2009/07/06)
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、" _
                                                & "修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '入力可能年月日至のチェック
                        If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                            If m_NykNew.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                                m_GamenKyoka.EditValue = False
                                m_GamenKyoka.RowAdd = False
                                m_GamenKyoka.RowDel = False
                                m_GamenKyoka.RowMov = False
                                m_GamenKyoka.DbKousin = False

                                If PI_IsQuickEdit Then '専用メニュー対応(2009/07/06)
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、" _
                                                & "修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '採番範囲外チェック
                        Dim bSaiban As Boolean = False
                        ' A MAX_NO of 0 means the numbering range has no upper bound, so only
                        ' MIN_NO is tested. For example, with MIN_NO 1000 and MAX_NO 1999, data
                        ' number 2500 is out of range; with MAX_NO 0 the same number passes.
                        If m_Saiban.MAX_NO <> 0 Then
                            If (m_Saiban.MIN_NO > m_NykNew.DATA_NO) OrElse (m_NykNew.DATA_NO > m_Saiban.MAX_NO) Then
                                bSaiban = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_NykNew.DATA_NO Then
                                bSaiban = True
                            End If
                        End If

                        If bSaiban Then
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.RowAdd = False
                            m_GamenKyoka.RowDel = False
                            m_GamenKyoka.RowMov = False
                            m_GamenKyoka.DbKousin = False

                            If PI_IsQuickEdit Then   '専用メニュー対応(2009/07/06)
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf _
                                            & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf _
                                            & "　拠点間で採番範囲が重複しないように設定されています。）" _
                                            , C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '転記済みデータの書込禁止
                        With m_NykNew
                            ' A slip whose TENSO_FL is Sumi is locked unless
                            ' FK01.gunyTENKIKYOKA_KBN is Ari.
                            If .TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso _
                               FK01.gunyTENKIKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                                m_GamenKyoka.EditValue = False
                                m_GamenKyoka.RowAdd = False
                                m_GamenKyoka.RowDel = False
                                m_GamenKyoka.RowMov = False
                                m_GamenKyoka.DbKousin = False

                                If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは転記済みのため、修正できません。" _
                                               , C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End With

                        '請求先の使用区分チェック
                        If m_Toksk.SIYO_KBN = 0 Then  '使用しない?
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.RowAdd = False
                            m_GamenKyoka.RowDel = False
                            m_GamenKyoka.RowMov = False
                            m_GamenKyoka.DbKousin = False

                            If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、請求先の使用区分が「使用しない」に設定されているため、" _
                                            & "修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End If

                        '入金振替処理で作成された伝票は、修正できません。
                        If m_NykOld.FURI_OYA_DATA_NO <> 0 Then
                            ' A slip created by the transfer process has a non-zero
                            ' FURI_OYA_DATA_NO, read from m_NykOld, and cannot be edited here.
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.RowAdd = False
                            m_GamenKyoka.RowDel = False
                            m_GamenKyoka.RowMov = False
                            m_GamenKyoka.DbKousin = False

                            If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは入金振替処理で作成された伝票のため、修正できません", C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '入金振替処理済みの伝票を修正すると整合性が崩れるため、修正できません。
                        If m_furikaeList.Count <> 0 Then
                            ' A parent slip that already has transfer children in m_furikaeList is
                            ' locked too, because changing it would break consistency with those
                            ' children.
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.RowAdd = False
                            m_GamenKyoka.RowDel = False
                            m_GamenKyoka.RowMov = False
                            m_GamenKyoka.DbKousin = False

                            If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは入金振替処理済みのため、修正できません", C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    End If
                ' Delete mode runs its checks whatever m_Kengen says and lowers only DbKousin. The
                ' slip stays displayed while the database update is blocked, each failing rule
                ' shows its own message, and the result is still 0.
                Case Else   '削除モード

                    '-------------------------------
                    ''「権限範囲」チェック
                    '-------------------------------
                    '入力可能年月日自のチェック
                    If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                        If FK01.gunyINP_MIN_YMD > m_NykNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、" _
                                            & "削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '入力可能年月日至のチェック
                    If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                        If m_NykNew.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、" _
                                            & "削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '採番範囲外チェック
                    Dim bSaiban As Boolean = False
                    ' Same numbering-range rule as in edit mode: a MAX_NO of 0 leaves only the
                    ' lower bound MIN_NO.
                    If m_Saiban.MAX_NO <> 0 Then
                        If (m_Saiban.MIN_NO > m_NykNew.DATA_NO) OrElse (m_NykNew.DATA_NO > m_Saiban.MAX_NO) Then
                            bSaiban = True
                        End If
                    Else
                        If m_Saiban.MIN_NO > m_NykNew.DATA_NO Then
                            bSaiban = True
                        End If
                    End If
                    If bSaiban Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf _
                                        & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf _
                                        & "　拠点間で採番範囲が重複しないように設定されています。）" _
                                        , C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '転記済みデータの削除禁止
                    With m_NykNew
                        If .TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso _
                           FK01.gunyTENKIKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは転記済みのため、削除できません。" _
                                           , C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End With

                    '請求先の使用区分チェック
                    If m_Toksk.SIYO_KBN = 0 Then  '使用しない?
                        m_GamenKyoka.DbKousin = False
                        If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                            Me.Show()
                        End If
                        MessageBox.Show("指定されたデータは、請求先の使用区分が「使用しない」に設定されているため、" _
                                        & "削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If

                    '入金振替処理で作成された伝票は、削除できません。
                    If m_NykOld.FURI_OYA_DATA_NO <> 0 Then
                        m_GamenKyoka.DbKousin = False
                        If PI_IsQuickEdit Then  '専用メニュー対応(2009/07/06)
                            Me.Show()
                        End If
                        MessageBox.Show("指定されたデータは入金振替処理で作成された伝票のため、削除できません", C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If


            End Select

#End Region

            ' A result of 0 covers both an editable slip and one left read-only by the flags
            ' above. Callers tell them apart through m_GamenKyoka.
            RtnValue = 0    '正常終了
        Catch ex As Exception
            Dim stFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFr.GetMethod.ReflectedType.ToString + vbCrLf + stFr.GetMethod.Name
        End Try

Ret:
        Return RtnValue

    End Function

    ''----------------------------------------------
    ''　ErrCheckファンクション（同時相殺追加モード）
    ''　[戻値]　 0　：　エラー無し
    ''　　　　　 0以外　：　エラー
    ''----------------------------------------------
    Private Function ErrCheck_DoujiSousai_1(ByVal PI_ShaDataNo As Integer, ByVal PI_TokskCd As String _
                                       , ByRef PO_ErrMsg As String) As Integer
        ' Prepares a new deposit slip from a saved payment for the given customer. The result is
        ' 0, Com01Err.Inv when the customer or payment data has disappeared, or the -255 default
        ' for other failures.
        Const FUNCTION_NAME As String = "ErrCheck_DoujiSousai_1"
        Dim RtnValue As Integer = -255

        Dim rtn As Integer
        Dim udtSha As CLS_D81_Sha.gtypShaHd = Nothing

        Try
            PO_ErrMsg = ""          'エラーメッセージをクリア

            '伝票番号
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then  '採番方法が「入力」以外なら
                ' Unless numbers are typed by the user, the number held in m_Saiban.DEN_NO is
                ' shown in txtDenNo with Modified cleared.
                txtDenNo.Text = m_Saiban.DEN_NO
                txtDenNo.Modified = False
            End If

            '請求先コード
            rtn = GetTokskStruct(PI_TokskCd, MstDef.defFindSiyoKbn.All)
            ' Only Com01Err.Inv is passed back as the result, with its own message. Other codes go
            ' to Ret with -255 and PO_ErrMsg as it stands after the lookup.
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    RtnValue = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "この得意先のマスタデータが削除されています。"
                End If
                GoTo Ret
            End If
            With m_Toksk
                txtTokskCd.Text = Trim(.CD)
                txtTokskCd.Modified = False
                lblTokskNm.Text = Trim(.NM1) & " " & Trim(.NM2)

                '使用区分チェック
                If .SIYO_KBN = 0 Then
                    ' As in ErrCheck_Add_1, a customer whose SIYO_KBN is 0 fails through the
                    ' message box alone, so PO_ErrMsg stays empty and -255 is returned.
                    MessageBox.Show("入力された請求先は使用区分が「使用しない」に設定されているため、新規伝票を作成できません。" & vbCrLf _
                                  & "新規伝票を作成するには、得意先登録で使用区分を変更して下さい。", C_GAMEN_NAME _
                                  , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo Ret
                End If

                '入出金伝区種類設定
                m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal  '新規作成モードなので、固定値(0)を設定-->画面表示
                ' A slip built from a payment is set to the Normal type, and the radio buttons are
                ' updated to match.
                Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)

                '売上伝票選択ワーク初期化
                With g_UriDenSelect
                    ' The selection work area is reset from the customer master, as in new-slip
                    ' mode, before the payment data is read.
                    .Seqsk = m_Toksk
                    .TUKA_CD = m_Toksk.TUKA_CD
                    .SelLst.Clear()

                    .UriGokei_Yen = 0
                    .UriGokei_Gaika = 0
                End With

            End With
            '****************************************
            '新規作成用のデータセットクラスに、支払クラスから入金クラスへのデータセットを行う
            '****************************************
            '支払の単体を読込
            rtn = _paymentManager.GetOneDenpyo(PI_ShaDataNo, udtSha, PO_ErrMsg, False)
            ' The payment is read again by PI_ShaDataNo into udtSha. Com01Err.Inv means it was
            ' deleted after being saved, on this or another terminal.
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    RtnValue = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "支払データ登録後に同時相殺処理をするまでの間に、他端末もしくは自端末で" & vbCrLf _
                              & "当該の支払データが削除されました。"
                End If
                GoTo Ret
            End If

            '読み込んだ情報を入金クラスフィールドにセット
            rtn = MakeNykData_From_ShaData(udtSha, m_NykNew, PO_ErrMsg, PI_TokskCd)
            ' MakeNykData_From_ShaData fills m_NykNew from the payment for PI_TokskCd.
            ' Com01Err.Inv means no payment lines for that customer remain.
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    RtnValue = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "支払データ登録後に同時相殺処理をするまでの間に、他端末もしくは自端末で" & vbCrLf _
                              & "得意先コード＝ " & PI_TokskCd & " の支払明細が全て削除されました。"
                End If
                GoTo Ret
            End If

            RtnValue = 0    '正常終了
        Catch ex As Exception
            Dim stFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFr.GetMethod.ReflectedType.ToString + vbCrLf + stFr.GetMethod.Name
        End Try

Ret:
        Return RtnValue
    End Function

    ''' <summary>
    ''' Appends to g_UriDenSelect one entry for each sales slip with lines cleared by deposit
    ''' PI_NykDataNo, and adds their amounts to the yen and foreign totals. It never clears the list
    ''' or totals, so callers reset the work area first, as ErrCheck_Edit_1 does.
    ''' </summary>
    Private Function Read_D16_URI_KESI(ByVal PI_NykDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "Read_D16_URI_KESI"
        Dim RtnValue As Integer = -255

        Dim rtn As Com01Def.Com01Err
        Dim strSQL As New StringBuilder
        Dim udtDs As DataSet = Nothing
        Dim dr As DataRow
        Dim udtSel As New MDL_Main.typUriDen

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            ' The query joins sales headers, their lines and this deposit's clearing rows, then
            ' sums per header. The yen amount is ZEIOFF plus IKKATUZEI per line, and the foreign
            ' amount is GAI_KIN. For example, two cleared lines of 1000+100 and 500+50 give
            ' DENPYO_KIN_YEN 1650.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D11.DATA_NO, D11.CNTER, ")
            strSQL.AppendLine(" SUM(D12.ZEIOFF + D12.IKKATUZEI) AS DENPYO_KIN_YEN, ")
            strSQL.AppendLine(" SUM(D12.GAI_KIN) AS DENPYO_KIN_GAIKA ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS D11 ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            strSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN D16_URI_KESI AS D16 ON ")
            strSQL.AppendLine("  (D12.KAISYA_CD = D16.KAISYA_CD AND ")
            strSQL.AppendLine("   D12.DATA_NO = D16.DATA_NO AND ")
            strSQL.AppendLine("   D12.MEI_SEQ = D16.MEI_SEQ AND ")
            ' Placing the deposit number in the join condition keeps only sales lines cleared by
            ' this deposit. The number is an Integer, so it is inserted as digits.
            strSQL.AppendLine("   D16.NYUKN_DATA_NO = " & PI_NykDataNo & ") ")
            strSQL.AppendLine("WHERE ")
            ' The company code is written as a string literal, with any single quotes doubled.
            strSQL.AppendLine(" D12.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D11.DATA_NO, D11.CNTER ")

            udtDs = New DataSet
            ' Com01Err.Inv from ExecuteAdapter is returned as the result with no message. Any
            ' other non-zero code fails with a read-error message. The Finally block still runs on
            ' the jump to Ret.
            rtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, udtDs, "")
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    RtnValue = Com01Def.Com01Err.Inv
                Else
                    PO_ErrMsg = "売上消込データの読み込みに失敗しました。"
                End If
                GoTo Ret
            End If


            ' Each result row becomes one selection entry holding the slip's DATA_NO and CNTER. An
            ' empty result leaves the work area unchanged and returns 0.
            For i As Integer = 0 To udtDs.Tables(0).Rows.Count - 1
                dr = udtDs.Tables(0).Rows(i)

                With g_UriDenSelect
                    udtSel.Initialize()
                    udtSel.DATA_NO = CInt(dr.Item("DATA_NO"))
                    udtSel.CNTER = CInt(dr.Item("CNTER"))
                    .SelLst.Add(udtSel)

                    ' The totals accumulate across rows, so after the loop they include every
                    ' cleared slip's amount.
                    .UriGokei_Yen += CDec(dr.Item("DENPYO_KIN_YEN"))
                    .UriGokei_Gaika += CDec(dr.Item("DENPYO_KIN_GAIKA"))
                End With

            Next

            RtnValue = 0
        Catch ex As Exception
            Dim stFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFr.GetMethod.ReflectedType.ToString + vbCrLf + stFr.GetMethod.Name
        Finally
            ' The DataSet is disposed on every path, including the early jump to Ret. Any error
            ' during disposal is ignored, so it cannot replace the result.
            Try
                If udtDs IsNot Nothing Then
                    udtDs.Dispose()
                    udtDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

Ret:
        Return RtnValue
    End Function

#End Region

    ''' <summary>
    ''' Maps an account type to its display label. Any value other than Futu or Toza yields an empty
    ''' string.
    ''' </summary>
    Private Function GetKozaSyuNm(ByVal PI_KozaSyu As FKDef.genmKozaSyu) As String
        Select Case PI_KozaSyu
            Case FKDef.genmKozaSyu.Futu
                Return "普通"
            Case FKDef.genmKozaSyu.Toza
                Return "当座"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Sets lblTougetuKaisyu from the amount of other slips, adding this slip's amount for every
    ''' type except Maeuke. For example, with 30000 from others and 5000 on this slip, Maeuke shows
    ''' 30000 and all other types show 35000.
    ''' </summary>
    Private Sub SetTougetuKaisyuLabelText(ByVal PI_NyuDenSyuFl As FKDef.genmNyuShaDenSyuFl _
                                             , ByVal PI_TougetuKaisyu_Other As Decimal _
                                             , ByVal PI_MyDenpyoKin As Decimal)

        Select Case PI_NyuDenSyuFl
            Case FKDef.genmNyuShaDenSyuFl.Maeuke
                SetNumericLabelText(lblTougetuKaisyu, PI_TougetuKaisyu_Other)
            Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                SetNumericLabelText(lblTougetuKaisyu, PI_TougetuKaisyu_Other + PI_MyDenpyoKin)
            Case Else
                SetNumericLabelText(lblTougetuKaisyu, PI_TougetuKaisyu_Other + PI_MyDenpyoKin)
        End Select
        Exit Sub

    End Sub


#End Region

End Class
