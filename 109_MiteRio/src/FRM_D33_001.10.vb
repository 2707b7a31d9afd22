' Loads an existing import/export expense slip for edit or delete, decides whether the change may
' go ahead, and supplies helpers for the cash/credit radio buttons, signed number labels, a
' direct-delivery lookup and a slip picker. ErrCheck_Edit_1 reads the slip by m_Target.DATA_NO
' into m_SirOld and clones it into m_SirNew. It then fills the header controls, copies link
' numbers into m_Target, and loads the supplier and any linked allocation slips. Date-window,
' numbering-range, payment-closing and posting checks follow without aborting: a failing check
' shows a warning and clears flags in m_GamenKyoka, so the method can still return Ok with editing
' or updating switched off. The three functions start from -255 and set Com01Err.Ok only on
' success.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------
    '     定数定義
    '------------------------------------------------------------------------------------------------


    '------------------------------------------------------------------------------------------------
    '     変数定義
    '------------------------------------------------------------------------------------------------


#Region " 初期起動時処理 "

    ''' <summary>
    ''' 起動時処理　正常終了の場合に 0 を返す
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーコード　０の場合は正常終了</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Edit_1( _
                             ByRef PO_FocusCtl As Control, _
                             ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_IsQuickEdit As Boolean = False _
                         ) As Integer
        Dim WW_Ret As Integer
        ' WW_OK becomes True when the slip's data number lies outside the numbering range, and
        ' WW_SanNo walks the detail rows in the delete-mode lot check.
        Dim WW_OK As Boolean
        Dim WW_SanNo As Integer

        ' -255 is the generic failure code. The exception handler leaves it in place and only
        ' fills PO_ErrMsg.
        ErrCheck_Edit_1 = -255
        Try
            ' Both outputs are reset first so that a caller never sees a focus control or message
            ' left over from an earlier call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' The return value is not checked. The call comes before every check below that reads
            ' the guny* globals.
            FK01_GetUnyoInfoComm(PO_ErrMsg)


            ' Both modes look up m_Target.DATA_NO further down. Outside quick edit, the
            ' slip-number box only has to be non-empty.
            If PI_IsQuickEdit = False AndAlso _
               txtDenNo.Text = "" Then
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Try
            End If

            WW_Ret = m_clsSir.GetOneDenpyo(m_Target.DATA_NO, m_SirOld, PO_ErrMsg, False)
            ' Any non-Ok result moves focus to the slip-number box. Only an Inv result replaces
            ' the message. Other failures keep whatever GetOneDenpyo wrote into PO_ErrMsg.
            If WW_Ret <> Com01Def.Com01Err.Ok Then
                PO_FocusCtl = Me.txtDenNo
                If WW_Ret = Com01Def.Com01Err.Inv Then
                    If PI_IsQuickEdit = True Then
                        PO_ErrMsg = "指定された輸出入経費伝票は既に削除されています。" & vbCrLf & _
                                        "（仕入データヘッダ　データNo[" & CStr(m_Target.DATA_NO) & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                Exit Try
            End If

            ' In quick edit the box shows the loaded slip's number, and clearing Modified marks
            ' that text as not typed by the user.
            If PI_IsQuickEdit = True Then
                '----- 指定された番号を取得できた場合は伝票Noを表示
                Me.txtDenNo.Text = CStr(m_SirOld.DEN_NO)
                txtDenNo.Modified = False
            End If

            '旧データを新データに複製する
            m_SirNew = m_SirOld.Clone

            ' At most 11 detail rows are allowed. A slip with 11 rows passes, but one with 12
            ' stops here with a system error before any screen field is filled.
            If m_SirNew.Bd.Count > 11 Then
                PO_ErrMsg = "システムエラーです。" & vbCrLf & "（輸出入経費伝票の明細行数が11件より多くなっています。）"
                Exit Try
            End If

            ' m_Target takes the loaded slip's cash/credit flag, memo and linked purchase and
            ' sales data numbers. The two numbers decide which allocation slips are read below.
            With m_Target
                .GENKAKE_FL = m_SirNew.GENKAKE_FL
                .MEMO = m_SirNew.MEMO
                .SIR_DATA_NO = m_SirNew.SIR_DATA_NO
                .URI_DATA_NO = m_SirNew.URI_DATA_NO
            End With

            With m_SirNew
                Me.txtSirskCd.Text = .SIRSK_CD
                ' Clearing Modified keeps the code just loaded from counting as a user change.
                txtSirskCd.Modified = False
                Me.txtSirskNm1.Text = .SIRSK_NM1
                Me.txtSirskNm2.Text = .SIRSK_NM2

                ' Only the ImportCost slip type selects radHaifu_Sir. Every other type selects
                ' radHaifu_Uri.
                If .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                    Me.radHaifu_Sir.Checked = True
                Else
                Me.radHaifu_Uri.Checked = True
                End If

                '仕入先マスタを読む
                WW_Ret = GetSirskStruct(m_SirNew.SIRSK_CD, m_SirNew.SIHSK_CD, MstDef.defFindSiyoKbn.SiyoOn)

                ' The supplier is looked up with the in-use filter. Inv means the code is gone
                ' from the master and gets a specific message. Any other non-Ok result exits with
                ' the message already set.
                If WW_Ret <> Com01Def.Com01Err.Ok Then
                    PO_FocusCtl = Me.txtDenNo
                    If WW_Ret = Com01Def.Com01Err.Inv Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "指定伝票の仕入先コード（" & m_SirNew.SIRSK_CD & "）が仕入先マスタから削除されているため、" & vbCrLf & _
                                "処理を続行できません"
                    End If
                    Exit Try
                End If

                '配賦先伝票があれば読む
                If m_Target.SIR_DATA_NO <> 0 Then
                    ' The linked purchase slip is read into m_HaifusakiOld only when its number is
                    ' non-zero. Here only a negative result aborts, while the main slip load
                    ' rejects every non-Ok result.
                    WW_Ret = m_clsSir.GetOneDenpyo(m_Target.SIR_DATA_NO, m_HaifusakiOld, PO_ErrMsg, False)
                    If WW_Ret < 0 Then
                        Exit Try
                    End If
                End If
                ' The linked sales slip works the same way through m_clsUri and goes into
                ' m_HaifusakiOld_Uri.
                If m_Target.URI_DATA_NO <> 0 Then
                    WW_Ret = m_clsUri.GetOneDenpyo(m_Target.URI_DATA_NO, m_HaifusakiOld_Uri, PO_ErrMsg, False)
                    If WW_Ret < 0 Then
                        Exit Try
                    End If
                End If
                '操作ログ出力
                FK01_WriteOpeLog("表示", "仕入No: " & Me.txtDenNo.Text & ", " & _
                                        "仕入先コード: " & Me.txtSirskCd.Text & ", " & _
                                        "伝票日付: " & m_SirNew.DEN_YMD)
            End With

            ' Edit_1 and Edit_2 take the edit checks, and every other mode is handled as delete.
            ' No check exits early, so a slip that fails several checks shows several warnings in
            ' a row.
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Edit_2       '修正モード
                    '--------------------------------------------------------------
                    '     修正モードの場合
                    '--------------------------------------------------------------
                    If m_Kengen.Edit Then
                        '----------------------------------------
                        '     運用管理情報・時限キー情報チェック
                        '----------------------------------------
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            ' Dates are compared as strings, which orders them correctly only when
                            ' both sides use the same fixed-width digit form. A slip dated before
                            ' the lower bound gets editing and updating switched off.
                            If gunyINP_MIN_YMD > m_SirNew.DEN_YMD Then
                                m_GamenKyoka.EditValue = False
                                m_GamenKyoka.DbKousin = False
                                ' In quick edit the form is made visible before the modal warning
                                ' appears over it.
                                If PI_IsQuickEdit = True Then Me.Show()
                                MessageBox.Show _
                                        ("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                            End If
                        End If
                        ' This is the upper-bound twin of the check above. A slip dated after the
                        ' limit is locked the same way.
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            If m_SirNew.DEN_YMD > gunyINP_MAX_YMD Then
                                m_GamenKyoka.EditValue = False
                                m_GamenKyoka.DbKousin = False
                                If PI_IsQuickEdit = True Then Me.Show()
                                MessageBox.Show _
                                        ("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                            End If
                        End If

                        '採番範囲外チェック
                        WW_OK = False
                        ' A MAX_NO of zero means there is no upper bound. With MIN 1000 and MAX
                        ' 1999, data number 2050 is out of range. With MAX 0, 2050 passes and only
                        ' numbers below 1000 fail.
                        If m_Saiban.MAX_NO <> 0 Then
                            '     範囲チェックが必要
                            If m_Saiban.MIN_NO > m_SirNew.DATA_NO OrElse _
                               m_SirNew.DATA_NO > m_Saiban.MAX_NO Then
                                WW_OK = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_SirNew.DATA_NO Then
                                WW_OK = True
                            End If
                        End If

                        ' In edit mode an out-of-range number clears both EditValue and DbKousin.
                        If WW_OK = True Then
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.DbKousin = False
                            If PI_IsQuickEdit = True Then Me.Show()
                            MessageBox.Show _
                                    ("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & _
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                        "　拠点間で採番範囲が重複しないように設定されています。）", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        End If

                        '----------------------------------------
                        '     支払締チェック
                        '----------------------------------------
                        If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                            ' Both closing dates pass through Com06_99toDD before being compared
                            ' as strings. The slip's closing date is also formatted with slashes
                            ' for the messages.
                            Dim WW_Sha_Sim_Ymd As String = Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                            Dim WW_Sime_YMD As String = Com06_99toDD(m_SirNew.SIME_YMD)
                            Dim WW_Msg_Sim_YMD As String = ToYMDFormat(WW_Sime_YMD, FORMAT_DATE_TYPE.SLASH_YMD)

                            ' If the payee's last closing date is earlier than the slip's closing
                            ' date, the slip is not closed yet and nothing happens. Equal dates
                            ' and later dates both lock the slip unless gunySIHAKYOKA_KBN is Ari.
                            Select Case WW_Sha_Sim_Ymd
                                Case Is < WW_Sime_YMD
                                    '修正対象なし
                                Case WW_Sime_YMD
                                    ' A SHA_FL of 1 and any other value lock the same flags and
                                    ' differ only in message wording. CHU_PRN_FL chooses between
                                    ' the two texts in each branch.
                                    If m_Sihsk.SHA_FL = 1 Then
                                        If gunySIHAKYOKA_KBN <> genmKyokaKbn.Ari Then
                                            m_GamenKyoka.EditValue = False
                                            m_GamenKyoka.DbKousin = False
                                            If PI_IsQuickEdit = True Then Me.Show()
                                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                                MessageBox.Show _
                                                (WW_Msg_Sim_YMD & "の支払締切済みです。" & vbCrLf & _
                                                    "修正できません。", _
                                                    C_GAMEN_NAME, _
                                                    MessageBoxButtons.OK, _
                                                    MessageBoxIcon.Warning)

                                            Else
                                                MessageBox.Show _
                                                (WW_Msg_Sim_YMD & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                    "修正できません。", _
                                                    C_GAMEN_NAME, _
                                                    MessageBoxButtons.OK, _
                                                    MessageBoxIcon.Warning)
                                            End If
                                        End If
                                    Else
                                        If gunySIHAKYOKA_KBN <> genmKyokaKbn.Ari Then
                                            m_GamenKyoka.EditValue = False
                                            m_GamenKyoka.DbKousin = False
                                            If PI_IsQuickEdit = True Then Me.Show()
                                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                                MessageBox.Show _
                                       (WW_Msg_Sim_YMD & "の支払締切済みですので修正できません。", _
                                           C_GAMEN_NAME, _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Warning)
                                            Else
                                                MessageBox.Show _
                                       (WW_Msg_Sim_YMD & "の支払締切済みですので修正できません。" & vbCrLf & _
                                           "支払書は未発行です。", _
                                           C_GAMEN_NAME, _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Warning)
                                            End If
                                        End If
                                    End If
                                ' This branch covers a payee closing date later than the slip's
                                ' own closing date.
                                Case Else
                                    If gunySIHAKYOKA_KBN <> genmKyokaKbn.Ari Then
                                        m_GamenKyoka.EditValue = False
                                        m_GamenKyoka.DbKousin = False
                                        If PI_IsQuickEdit = True Then Me.Show()
                                        MessageBox.Show _
                                        (WW_Msg_Sim_YMD & "の支払締切済みです。" & vbCrLf & _
                                        "修正できません。", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                                    End If
                            End Select
                        End If

                        '----------------------------------------
                        '     転記済チェック
                        '----------------------------------------
                        If m_SirNew.TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso gunyTENKIKYOKA_KBN <> genmKyokaKbn.Ari Then
                            ' A posted slip is locked unless gunyTENKIKYOKA_KBN is Ari.
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.DbKousin = False
                            If PI_IsQuickEdit = True Then Me.Show()
                            MessageBox.Show _
                            ("指定されたデータは転記済みのため、修正できません。", _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                        End If
                    End If

                ' Delete mode runs the same checks without the m_Kengen.Edit gate. It clears only
                ' DbKousin, never calls Me.Show, and adds a lot-shipment check on the detail rows.
                Case Else      '削除モード
                    '--------------------------------------------------------------
                    '     削除モードの場合
                    '--------------------------------------------------------------
                    '----------------------------------------
                    '     運用管理情報・時限キー情報チェック
                    '----------------------------------------
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        ' The same lexical date comparison applies here, but a failure blocks only
                        ' the database update.
                        If gunyINP_MIN_YMD > m_SirNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show _
                                    ("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        End If
                    End If
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If m_SirNew.DEN_YMD > gunyINP_MAX_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show _
                                    ("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        End If
                    End If

                    '採番範囲外チェック
                    WW_OK = False
                    ' Delete mode tests the slip's own DATA_NO against the numbering range, as edit
                    ' mode does.
                    If m_Saiban.MAX_NO <> 0 Then
                        '     範囲チェックが必要
                        If m_Saiban.MIN_NO > m_SirNew.DATA_NO OrElse _
                           m_SirNew.DATA_NO > m_Saiban.MAX_NO Then
                            WW_OK = True
                        End If
                    Else
                        If m_Saiban.MIN_NO > m_SirNew.DATA_NO Then
                            WW_OK = True
                        End If
                    End If

                    ' In delete mode an out-of-range number blocks only the update, and the slip
                    ' stays displayed.
                    If WW_OK = True Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show _
                                ("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & _
                                    "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                    "　拠点間で採番範囲が重複しないように設定されています。）", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                    End If

                    '出庫済みのLot商品が含まれている場合
                    For WW_SanNo = 0 To m_SirNew.Bd.Count - 1
                        ' A row blocks deletion when its three lot counts add up to something
                        ' other than zero. For example, counts 0, 1 and 0 sum to 1 and block it.
                        If m_SirNew.Bd(WW_SanNo).LotUriCnt + _
                           m_SirNew.Bd(WW_SanNo).LotNskCnt + _
                           m_SirNew.Bd(WW_SanNo).LotPrdCnt <> 0 Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show _
                                    ("出庫済みのロット商品の明細が含まれているため、この仕入伝票を削除することはできません。", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

                            ' The loop stops at the first blocking row, so only one warning
                            ' appears however many rows qualify.
                            Exit For
                        End If
                    Next

                    '----------------------------------------
                    '     支払締チェック
                    '----------------------------------------
                    If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                        ' The closing dates are prepared exactly as in edit mode.
                        Dim WW_Sha_Sim_Ymd As String = Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                        Dim WW_Sime_YMD As String = Com06_99toDD(m_SirNew.SIME_YMD)
                        Dim WW_Msg_Sim_YMD As String = ToYMDFormat(WW_Sime_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                        ' The classification matches edit mode: an earlier payee closing date
                        ' passes, and equal or later dates block deletion unless gunySIHAKYOKA_KBN
                        ' is Ari.
                        Select Case WW_Sha_Sim_Ymd
                            Case Is < WW_Sime_YMD
                                '修正対象なし
                            Case WW_Sime_YMD
                                ' As in edit mode, SHA_FL and CHU_PRN_FL only choose the message
                                ' text. Each branch clears the same flag.
                                If m_Sihsk.SHA_FL = 1 Then
                                    If gunySIHAKYOKA_KBN <> genmKyokaKbn.Ari Then
                                        m_GamenKyoka.DbKousin = False
                                        If m_Sihsk.CHU_PRN_FL = 0 Then
                                            MessageBox.Show _
                                                (WW_Msg_Sim_YMD & "の支払締切済みです。" & vbCrLf & _
                                                "削除できません。", _
                                                C_GAMEN_NAME, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Warning)
                                        Else
                                            MessageBox.Show _
                                                (WW_Msg_Sim_YMD & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                "削除できません。", _
                                                C_GAMEN_NAME, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Warning)
                                        End If
                                    End If
                                Else
                                    If gunySIHAKYOKA_KBN <> genmKyokaKbn.Ari Then
                                        m_GamenKyoka.DbKousin = False
                                        If m_Sihsk.CHU_PRN_FL = 0 Then
                                            MessageBox.Show _
                                       (WW_Msg_Sim_YMD & "の支払締切済みですので削除できません。", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                                        Else
                                            MessageBox.Show _
                                       (WW_Msg_Sim_YMD & "の支払締切済みですので削除できません。" & vbCrLf & _
                                            "支払書は未発行です。", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                                        End If
                                    End If
                                End If
                            ' A payee closing date later than the slip's closing date blocks
                            ' deletion.
                            Case Else
                                If gunySIHAKYOKA_KBN <> genmKyokaKbn.Ari Then
                                    m_GamenKyoka.DbKousin = False
                                    MessageBox.Show _
                                    (WW_Msg_Sim_YMD & "の支払締切済みです。" & vbCrLf & _
                                    "削除できません。", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                                End If
                        End Select
                    End If

                    '----------------------------------------
                    '     転記済チェック
                    '----------------------------------------
                    If m_SirNew.TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso gunyTENKIKYOKA_KBN <> genmKyokaKbn.Ari Then
                        ' A posted slip cannot be deleted unless gunyTENKIKYOKA_KBN is Ari.
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show _
                        ("指定されたデータは転記済みのため、削除できません。", _
                            C_GAMEN_NAME, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
                    End If
            End Select

            ' Reaching this line returns Com01Err.Ok even when a check above has cleared EditValue or
            ' DbKousin. Any Exit Try before this line leaves the result at -255.
            ErrCheck_Edit_1 = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names its type and
            ' method under the exception text. The return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' ラジオボタン現金掛区分設定処理
    ''' </summary>
    ''' <param name="PI_GenkakeFl"></param>
    ''' <remarks></remarks>
    Private Sub SetRadGenkakeFl(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)
        ' Cash and Mae select their own buttons. Every other value, including Kake, falls to the
        ' credit button.
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Cash
                Me.radGenkakeFl_Cash.Checked = True
            Case FKDef.genmGenKakeFl.Mae
                Me.radGenkakeFl_Mae.Checked = True
            Case Else
                Me.radGenkakeFl_Kake.Checked = True
        End Select
        ' When the skip flag is set, all three buttons leave the tab order. When it is False,
        ' TabStop is left as it was.
        If m_IsSkip_GenkakeFl = True Then
            Me.radGenkakeFl_Kake.TabStop = False
            Me.radGenkakeFl_Cash.TabStop = False
            Me.radGenkakeFl_Mae.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' Label項目にマイナス符号がある場合は赤文字設定する
    ''' </summary>
    ''' <param name="PI_Label">対象Labelコントロール</param>
    ''' <param name="PI_Value">表示内容（数値項目のみ）</param>
    ''' <remarks></remarks>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        Dim WW_STR As String

        ' A missing label makes the call do nothing.
        If IsNothing(PI_Label) Then Exit Sub

        With PI_Label
            '数字の場合はマイナス値なら赤
            If IsNumeric(PI_Value) AndAlso _
                CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            '書式
            .Text = ""
            If IsNumeric(PI_Value) Then
                WW_STR = PI_Label.Name
                ' The format adds thousands separators and drops decimals. For example, 1234567
                ' shows as 1,234,567, and -500 shows as -500 in red.
                .Text = Format(CDec(PI_Value), "#,##0")
            End If
        End With
    End Sub

#End Region

    '------------------------------------------------------------------------------------------------
    '     直送先処理
    '       　仕入先+頻度の 直送先 を取得
    '------------------------------------------------------------------------------------------------
#Region "仕入先データの取得：(仕入先+頻度) 直送先取得"

    ''' <summary>
    ''' 直送先情報の取得（(仕入先+頻度) 直送先取得）
    ''' </summary>
    ''' <param name="PI_SirskCd"></param>
    ''' <param name="PO_Chokuso"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetChokusosaki_HindoMax(
                           ByVal PI_SirskCd As String,
                           ByRef PO_Chokuso As FK02.gtypChokuso_Rec,
                           ByRef PO_ErrMsg As String) As Integer

        Dim WW_SQLstr As String
        Dim WW_Dset As DataSet = Nothing
        Dim WW_Ret As Com01Def.Com01Err
        Dim WW_Tbl As DataTable
        Dim WW_Row As DataRow

        ' The result stays -255 on an exception or on any non-Inv failure.
        GetChokusosaki_HindoMax = -255
        Try
            PO_ErrMsg = ""

            '------------------------------------------------------------------------------------------------
            '  戻り値初期化
            PO_Chokuso.SIRSK_CD = ""
            ' Every output field is blanked first, so a failed lookup leaves empty strings rather
            ' than values from an earlier record.
            PO_Chokuso.CHOKUSO_CD = ""
            PO_Chokuso.CHOKUSO_NM1 = ""
            PO_Chokuso.CHOKUSO_NM2 = ""
            PO_Chokuso.CHOKUSO_RM = ""
            PO_Chokuso.POST_NO = ""
            PO_Chokuso.ADR1 = ""
            PO_Chokuso.ADR2 = ""
            PO_Chokuso.ADR3 = ""
            PO_Chokuso.ADR4 = ""
            PO_Chokuso.TELNO = ""
            PO_Chokuso.FAXNO = ""
            PO_Chokuso.JIGYOU_CD = ""

            '------------------------------------------------------------------------------------------------
            '   仕入先+頻度の 直送先 を取得
            '------------------------------------------------------------------------------------------------
            'SQL文の設定
            WW_SQLstr = ""
            ' TOP 1 together with the ORDER BY picks the direct-delivery entry with the highest
            ' HINDO. If codes A, B and C have HINDO 5, 9 and 9, B is returned because ties go to
            ' the lower code.
            WW_SQLstr = WW_SQLstr & "SELECT TOP 1"
            WW_SQLstr = WW_SQLstr & " CS.SIRSK_CD, CS.CHOKUSO_CD,"
            WW_SQLstr = WW_SQLstr & " CS.CHOKUSO_KM, CS.CHOKUSO_NM1, CS.CHOKUSO_NM2, CS.CHOKUSO_RM,"
            WW_SQLstr = WW_SQLstr & " CS.POST_NO, CS.ADR1, CS.ADR2, CS.ADR3, CS.ADR4, CS.TELNO, CS.FAXNO,"
            WW_SQLstr = WW_SQLstr & " CS.JIGYOU_CD "
            WW_SQLstr = WW_SQLstr & "FROM"
            WW_SQLstr = WW_SQLstr & " M34_CHOKUSOSAKI AS CS "
            '-------------- where --------------------------------
            WW_SQLstr = WW_SQLstr & "WHERE"
            ' The code is trimmed and its single quotes are doubled so that it stays inside the
            ' SQL string literal.
            WW_SQLstr = WW_SQLstr & " CS.SIRSK_CD = '" & Replace(Trim(PI_SirskCd), "'", "''") & "' AND"
            ' Only rows with SIYO_KBN 1 are considered.
            WW_SQLstr = WW_SQLstr & " CS.SIYO_KBN = " & 1 & " AND"             '使用区分
            ' Results are limited to the current company code, quoted the same way.
            WW_SQLstr = WW_SQLstr & " CS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "      '会社コード
            '-------------- order by -----------------------------
            WW_SQLstr = WW_SQLstr & "ORDER BY"
            WW_SQLstr = WW_SQLstr & " CS.HINDO DESC, CS.CHOKUSO_CD ASC "

            WW_Dset = New DataSet

            'SQL実行 (抽出結果 --> DataSet)
            WW_Ret = gcnnMain.ExecuteAdapter(WW_SQLstr, WW_Dset, "")
            ' An Inv result returns Com01Err.Inv with an empty message. Any other failure sets a
            ' message and returns -255.
            If WW_Ret <> Com01Def.Com01Err.Ok Then
                If WW_Ret = Com01Def.Com01Err.Inv Then
                    GetChokusosaki_HindoMax = Com01Def.Com01Err.Inv
                Else
                    PO_ErrMsg = "直送先マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Only the first row of the first table is read. With TOP 1 the query returns at most
            ' one row.
            WW_Tbl = WW_Dset.Tables(0)
            WW_Row = WW_Tbl.Rows(0)

            ' Each column goes through CType to String and Trim. A DBNull value would make CType
            ' throw, which ends in the Catch with -255 and a message.
            PO_Chokuso.SIRSK_CD = Trim(CType(WW_Row("SIRSK_CD"), String))
            PO_Chokuso.CHOKUSO_CD = Trim(CType(WW_Row("CHOKUSO_CD"), String))
            PO_Chokuso.CHOKUSO_NM1 = Trim(CType(WW_Row("CHOKUSO_NM1"), String))
            PO_Chokuso.CHOKUSO_NM2 = Trim(CType(WW_Row("CHOKUSO_NM2"), String))
            PO_Chokuso.CHOKUSO_RM = Trim(CType(WW_Row("CHOKUSO_RM"), String))

            PO_Chokuso.POST_NO = Trim(CType(WW_Row("POST_NO"), String))
            PO_Chokuso.ADR1 = Trim(CType(WW_Row("ADR1"), String))
            PO_Chokuso.ADR2 = Trim(CType(WW_Row("ADR2"), String))
            PO_Chokuso.ADR3 = Trim(CType(WW_Row("ADR3"), String))
            PO_Chokuso.ADR4 = Trim(CType(WW_Row("ADR4"), String))
            PO_Chokuso.TELNO = Trim(CType(WW_Row("TELNO"), String))
            PO_Chokuso.FAXNO = Trim(CType(WW_Row("FAXNO"), String))
            PO_Chokuso.JIGYOU_CD = Trim(CType(WW_Row("JIGYOU_CD"), String))

            ' Ok is returned only after all twelve output fields have been copied.
            GetChokusosaki_HindoMax = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' The message is built the same way as elsewhere in this class: the exception text
            ' plus this method's type and name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' The inner Try swallows any error from Dispose, so cleanup can never replace the
            ' result or the message.
            Try
                If Not IsNothing(WW_Dset) Then
                    WW_Dset.Dispose()
                    WW_Dset = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

#End Region

    '------------------------------------------------------------------------------------------------
    '     照会対応
    '------------------------------------------------------------------------------------------------
#Region "伝票NoによるFK05の呼び出し"

    ''' <summary>
    ''' 伝票NoによるFK05の呼び出し
    ''' </summary>
    ''' <param name="PI_DataLst"></param>
    ''' <param name="PO_SelIdx"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowSansyoForDenNo(
                            ByVal PI_DataLst As List(Of CLS_D31_Sir.gtypSirHd),
                            ByRef PO_SelIdx As Integer
                       ) As Integer
        Dim WW_ErrMsg As String = ""
        Dim WW_Rec As FK05.gtypFK05ColStyles
        Dim WW_Recs As New List(Of FK05.gtypFK05Data)
        Dim WW_Dat As FK05.gtypFK05Data

        ' Any path that does not reach the end returns -255.
        ShowSansyoForDenNo = -255
        WW_Dat = New FK05.gtypFK05Data
        Try
            ' The selection index starts at 0 before the dialog is shown.
            PO_SelIdx = 0

            '行データ作成
            WW_Rec.Initialize()
            With WW_Rec
                ' The first three columns stay frozen when the grid scrolls horizontally.
                .FrozenColCnt = 3
                ' Col_0 holds the data number at zero width. It is in each row but not seen, and
                ' the order and receipt number columns are hidden with Visible set to False.
                .Col_0.Title = "データNo" : .Col_0.HAlign = CellHorizontalAlignment.Right : .Col_0.Width = 0 : .Col_0.Visible = True
                .Col_1.Title = "伝票No" : .Col_1.HAlign = CellHorizontalAlignment.Right : .Col_1.Width = 70 : .Col_1.Visible = True
                .Col_2.Title = "仕入日" : .Col_2.HAlign = CellHorizontalAlignment.Center : .Col_2.Width = 80 : .Col_2.Visible = True
                .Col_3.Title = "計上" : .Col_3.HAlign = CellHorizontalAlignment.Center : .Col_3.Width = 40 : .Col_3.Visible = True
                .Col_4.Title = "発注No" : .Col_4.HAlign = CellHorizontalAlignment.Right : .Col_4.Width = 70 : .Col_4.Visible = False
                .Col_5.Title = "受注No" : .Col_5.HAlign = CellHorizontalAlignment.Right : .Col_5.Width = 70 : .Col_5.Visible = False
                .Col_6.Title = "件名" : .Col_6.HAlign = CellHorizontalAlignment.Left : .Col_6.Width = 200 : .Col_6.Visible = True
                .Col_7.Title = "仕入先名１" : .Col_7.HAlign = CellHorizontalAlignment.Left : .Col_7.Width = 120 : .Col_7.Visible = True
                .Col_8.Title = "直送先名１" : .Col_8.HAlign = CellHorizontalAlignment.Left : .Col_8.Width = 120 : .Col_8.Visible = True
            End With

            WW_Recs.Clear()
            ' One row is built per slip header, in list order, and WW_Dat is re-initialized before
            ' each row's fields are set.
            For WW_RecCnt As Integer = 0 To PI_DataLst.Count - 1
                WW_Dat.Initialize()

                WW_Dat.Fld_0 = CStr(PI_DataLst(WW_RecCnt).DATA_NO)
                WW_Dat.Fld_1 = CStr(PI_DataLst(WW_RecCnt).DEN_NO)

                WW_Dat.Fld_2 = PI_DataLst(WW_RecCnt).DEN_YMD
                ' Only an eight-character date gets slashes. Any other length is shown exactly as
                ' stored.
                If WW_Dat.Fld_2.Length = 8 Then
                    WW_Dat.Fld_2 = ToYMDFormat(WW_Dat.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                ' A booked slip shows a filled square, and every other KEIJO_FL value shows an
                ' empty one.
                If PI_DataLst(WW_RecCnt).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                    WW_Dat.Fld_3 = "■"
                Else
                    WW_Dat.Fld_3 = "□"
                End If

                WW_Dat.Fld_4 = PI_DataLst(WW_RecCnt).HTU_NO
                WW_Dat.Fld_5 = PI_DataLst(WW_RecCnt).JYU_NO
                WW_Dat.Fld_6 = PI_DataLst(WW_RecCnt).KENMEI
                WW_Dat.Fld_7 = PI_DataLst(WW_RecCnt).SIRSK_NM1
                WW_Dat.Fld_8 = PI_DataLst(WW_RecCnt).CHOKUSO_NM1

                WW_Recs.Add(WW_Dat)
            Next WW_RecCnt
            ' A non-Ok result from the dialog returns -255 without a message, because WW_ErrMsg is
            ' still empty.
            If FK05.ShowSansyo(Me, "伝票No", WW_Rec, WW_Recs, PO_SelIdx) <> Com01Def.Com01Err.Ok Then
                Exit Try
            End If

            ShowSansyoForDenNo = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                            sf.GetMethod.Name
        Finally
            ' The message box appears only when the Catch has filled WW_ErrMsg, that is, only for
            ' exceptions.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

End Class
