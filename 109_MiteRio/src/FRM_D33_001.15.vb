' Checks an import/export expense allocation entry before saving, then turns its product and tax
' rows into purchase detail lines. ErrCheck_2 works in a fixed order: header fields, then the
' target purchase or sales slip, then product codes, allocation gaps, tax amounts and finally each
' grid row's allocation amounts. It stops at the first failure and reports the control, cell and
' message. UpdateBdList rebuilds m_SirNew.Bd by matching lines of m_SirOld.Bd on LINE_NO and
' marking each as Add, Upd or Del, so m_SirOld must already hold the stored slip. Both methods
' read the shared gusrFK02_Hin, which FK02_Search_Hin fills just before it is used.
Option Strict Off
Option Explicit On

Imports LornefenCom05.Com05
Imports FarPoint.Win.Spread

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    '固定値

    '================================================================================================================
    '  メンバー定数定義
    '================================================================================================================

    '部品上共通定数

    '-- 入力モード --

    ''' <summary>
    ''' Validates the whole entry before saving. Returns C_NORMAL, or C_ERROR with the control,
    ''' grid cell and message to show. Several checks ask the user to confirm, and answering No
    ''' returns C_ERROR with an empty message.
    ''' </summary>
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) _
    As Integer

        ' rtn starts as C_ERROR, so every GoTo PROC_EXIT before the last step returns an error.
        ' Only running through every check reaches the line that sets C_NORMAL.
        Dim rtn = C_ERROR
        Dim g_intRet As Integer
        Dim g_alDen As New List(Of CLS_D31_Sir.gtypSirHd)
        Dim i As Integer
        Dim UtiDen As CLS_D31_Sir.gtypSirHd = New CLS_D31_Sir.gtypSirHd
        Dim typUriDen As New CLS_D11_Uri.gtypUriHd

        Try
            ' A row and column of -1 mean no grid cell is involved. Only the per-row amount checks
            ' near the end set real values.
            PO_FocusCtl = Nothing : PO_ErrRow = -1 : PO_ErrCol = -1
            PO_ErrMsg = ""

            '運用情報取得（最新のデータを取得する為）
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            'ヘッダーチェック

            '仕入先名
            If Trim(txtSirskNm1.Text) = "" Then
                ' A name made only of spaces counts as empty because the text is trimmed.
                PO_FocusCtl = txtSirskNm1 : PO_ErrMsg = "仕入先名を入力して下さい。" : GoTo PROC_EXIT
            End If

            '伝票No　新採番方法の時のみ必須
            If m_Mode = MyMode.Add_2 AndAlso m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' The slip number must be typed only when adding with the manual numbering method
                ' (Nyuryoku). In other modes or methods this whole block is skipped.
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo : PO_ErrMsg = "伝票Noを入力して下さい。" : GoTo PROC_EXIT
                ElseIf CInt(txtDenNo.Text) = 999999999 Then
                    PO_FocusCtl = txtDenNo : PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & _
                                                        "他の番号を入力して下さい。" : GoTo PROC_EXIT
                Else
                    '仕入DBをコードから検索（削除データ含む）
                    With m_clsSir.m_Joken
                        ' Initialize clears conditions left on the shared m_clsSir.m_Joken from
                        ' earlier searches. Setting From and To to the same value selects exactly
                        ' one slip number.
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text : .DenNo_To = txtDenNo.Text
                    End With
                    ' C_NORMAL means the number is already taken, and C_NOTHING means it is free.
                    ' Any other code is a lookup failure whose message GetDenpyoLst has left in
                    ' PO_ErrMsg.
                    g_intRet = m_clsSir.GetDenpyoLst(g_alDen, PO_ErrMsg, True)
                    Select Case g_intRet
                        Case C_NORMAL                       'OK
                            ' A duplicate number is allowed only on an explicit Yes. Button2 (No)
                            ' is the default, so pressing Enter declines.
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                               "この伝票Noで新規伝票の登録を続行しますか？", _
                                               C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question, _
                                               MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                                ' Declining sets no new message, so the caller gets only the focus
                                ' target.
                                PO_FocusCtl = txtDenNo
                                GoTo PROC_EXIT
                            End If
                        Case C_NOTHING              'Result≠All データは存在しない
                        Case Else
                            '---DBアクセスエラー
                            GoTo PROC_EXIT
                    End Select
                End If
            End If

            '計上FLがOFF
            If chkKeijoFl.Checked = False Then
                ' The empty Yes branch means saving continues by falling through. No returns an
                ' error with focus on the checkbox.
                If MessageBox.Show("計上チェックOFFです。そのまま登録しますか？" _
                                    , C_GAMEN_NAME _
                                    , System.Windows.Forms.MessageBoxButtons.YesNo _
                                    , System.Windows.Forms.MessageBoxIcon.Question _
                                    , System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Else
                    PO_FocusCtl = chkKeijoFl
                    GoTo PROC_EXIT
                End If
            End If

            '仕入日チェック
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then
                ' In edit and delete modes, the stored slip date m_SirOld.DEN_YMD must itself lie
                ' inside the allowed input window. A blank bound is treated as no limit.
                If Trim(gunyINP_MIN_YMD) <> "" Then

                    ' The dates are compared as strings, so the order is right only when both hold
                    ' the same fixed-width digit form.
                    If gunyINP_MIN_YMD > m_SirOld.DEN_YMD Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの仕入日が入力可能年月日自(" & _
                                    ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & _
                                    ")より前のため、変更・削除できません"
                        GoTo PROC_EXIT
                    End If
                End If


                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If m_SirOld.DEN_YMD > gunyINP_MAX_YMD Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの仕入日が入力可能年月日至(" & _
                                    ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & _
                                    ")を超えているため、変更・削除できません"
                        GoTo PROC_EXIT
                    End If
                End If

            End If


            ' A Value of Nothing means no date was entered. This is checked before the string
            ' comparisons below use the field's Text.
            If txtDenYmd.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd : PO_ErrMsg = "仕入日を入力して下さい。" : GoTo PROC_EXIT
            End If

            ' The same input window now applies to the newly entered date, in every mode.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > txtDenYmd.Text Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "仕入日には、入力可能年月日自(" & _
                                ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以降の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If


            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtDenYmd.Text > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "仕入日には、入力可能年月日至(" & _
                                                ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & _
                                                ")以下の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            '支払締日
            If txtSimeYmd.Value Is Nothing Then
                PO_FocusCtl = txtSimeYmd : PO_ErrMsg = "支払締日を入力して下さい。" : GoTo PROC_EXIT

                '-- 仕入日>支払締日
            ElseIf txtSimeYmd.Text < txtDenYmd.Text Then
                ' Only a closing date earlier than the slip date is rejected here; equal dates
                ' pass. After that, FK01_CheckSimeYmd applies its own rules using m_SimeYmdChkArgs
                ' and m_sKaisyuCd.
                PO_FocusCtl = txtSimeYmd : PO_ErrMsg = "支払締日には仕入日以降の日付を入力して下さい。" : GoTo PROC_EXIT
            Else
                ' Any result other than C_NORMAL keeps the message set by FK01_CheckSimeYmd.
                g_intRet = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, m_sKaisyuCd, "", PO_ErrMsg)
                If g_intRet <> C_NORMAL Then
                    PO_FocusCtl = txtSimeYmd : GoTo PROC_EXIT
                End If
            End If

            '担当者
            If Trim(txtTanCd.Text) = "" Then
                ' The staff code is only checked for being blank here.
                PO_FocusCtl = txtTanCd : PO_ErrMsg = "担当者を入力して下さい。" : GoTo PROC_EXIT
            End If

            ' The radio button picks the allocation target: a purchase slip (m_Target.SIR_DATA_NO)
            ' when checked, otherwise a sales slip (URI_DATA_NO). A data number of 0 means no slip
            ' has been chosen.
            If radHaifu_Sir.Checked Then
                If m_Target.SIR_DATA_NO = 0 Then
                    PO_FocusCtl = txtSirDenNo : PO_ErrMsg = "仕入伝票Noを入力して下さい。" : GoTo PROC_EXIT
                Else

                    '仕入DBを番号Ｆｒ～Ｔｏで検索
                    With m_clsSir.m_Joken
                        ' The search conditions are reset and narrowed to this one data number
                        ' before the slip is read into UtiDen.
                        .Initialize()
                        .DataNo_Fr = m_Target.SIR_DATA_NO : .DataNo_To = m_Target.SIR_DATA_NO
                    End With
                    g_intRet = m_clsSir.GetOneDenpyo(m_Target.SIR_DATA_NO, UtiDen, PO_ErrMsg, True)
                    Select Case g_intRet
                        Case C_NORMAL                       'OK
                        Case C_NOTHING              'Result≠All データは存在しない
                            PO_FocusCtl = txtSirDenNo : PO_ErrMsg = "指定された仕入伝票Noは存在していません。"
                            GoTo PROC_EXIT
                        Case Else
                            '---DBアクセスエラー
                            GoTo PROC_EXIT
                    End Select

                    '仕入日のチェック
                    If Trim(UtiDen.DEN_YMD) > Trim(txtDenYmd.Text) Then
                        ' A target slip dated later than this entry only triggers a warning. Both
                        ' dates are trimmed and compared as text.
                        If MessageBox.Show("配賦先仕入伝票の仕入日のほうが新しい日付になっています。" & vbCrLf & _
                                           "このまま続行してもよろしいですか？" & vbCrLf & _
                                            "配賦先仕入日【" & Com06_DayFmt(Trim(UtiDen.DEN_YMD)) & "】", _
                                            C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            'OK
                        Else
                            ' Declining here moves focus to the posting checkbox, not to a date
                            ' field.
                            PO_FocusCtl = chkKeijoFl : GoTo PROC_EXIT
                        End If

                    End If
                End If
            Else
                ' For a sales target, only whether the slip exists decides the outcome. The
                ' fetched typUriDen is not read later in this method.
                If m_Target.URI_DATA_NO = 0 Then
                    PO_FocusCtl = txtSirDenNo : PO_ErrMsg = "売上伝票Noを入力して下さい。" : GoTo PROC_EXIT
                Else
                    '売上DBを番号Ｆｒ～Ｔｏで検索
                    With m_clsUri.m_Joken
                        .Initialize()
                        .DataNo_Fr = m_Target.URI_DATA_NO : .DataNo_To = m_Target.URI_DATA_NO
                    End With
                    '売上データを取得する
                    g_intRet = m_clsUri.GetOneDenpyo(m_Target.URI_DATA_NO, typUriDen, PO_ErrMsg, True)
                    ' As with the purchase lookup, codes other than C_NORMAL and C_NOTHING leave
                    ' the lookup's own message in PO_ErrMsg.
                    Select Case g_intRet
                        Case C_NORMAL                       'OK
                        Case C_NOTHING              'Result≠All データは存在しない
                            PO_FocusCtl = txtSirDenNo : PO_ErrMsg = "指定された売上伝票Noは存在していません。"
                            GoTo PROC_EXIT
                        Case Else
                            '---DBアクセスエラー
                            GoTo PROC_EXIT
                    End Select
                End If
            End If
            'スプレッドチェック
            '商品が上から詰めて入力されてるか？
            '商品あり＝在庫管理：不要/通常商品/諸経費区分：OFF
            For i = m_Ctrl_HinCdList.Count - 1 To 0 Step -1
                '商品
                If i <> 0 AndAlso (m_Ctrl_HinCdList(i).Text.Trim <> "" AndAlso m_Ctrl_HinCdList(i - 1).Text.Trim = "") Then
                    ' The loop runs from the last product field up to the first. A filled field
                    ' whose upper neighbour is blank breaks the packed-from-top rule. For example,
                    ' field 0 blank and field 1 filled fails at i=1. i=0 has no neighbour, which
                    ' is why it is skipped.
                    PO_FocusCtl = m_Ctrl_HinCdList(i) : PO_ErrMsg = "輸入経費（輸出経費）の商品は上から詰めて指定してください。"
                    GoTo PROC_EXIT
                End If

                ' FK02_Search_Hin fills the shared gusrFK02_Hin, and all three checks below read
                ' it, so they must come after this call. A nonzero stock-control, lot or overhead
                ' flag rejects the product.
                If (m_Ctrl_HinCdList(i).Text.Trim <> "") Then
                    '商品検索
                    FK02_Search_Hin(m_Ctrl_HinCdList(i).Text, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)

                    '在庫管理＝不要？
                    If gusrFK02_Hin.ZAIKO_YOUHI <> 0 Then
                        PO_FocusCtl = m_Ctrl_HinCdList(i) : PO_ErrMsg = "輸入経費（輸出経費）の商品には在庫管理＝不要の商品を指定してください。"
                        GoTo PROC_EXIT
                    End If

                    'ロット区分＝通常商品？
                    If gusrFK02_Hin.LOT_FL <> 0 Then
                        PO_FocusCtl = m_Ctrl_HinCdList(i) : PO_ErrMsg = "輸入経費（輸出経費）の商品にはロット区分＝通常商品の商品を指定してください。"
                        GoTo PROC_EXIT
                    End If

                    '諸経費区分＝OFF？
                    If gusrFK02_Hin.SYOKEIHI_FL <> 0 Then
                        PO_FocusCtl = m_Ctrl_HinCdList(i) : PO_ErrMsg = "輸入経費（輸出経費）の商品には諸経費区分がOFFの商品を指定してください。"
                        GoTo PROC_EXIT
                    End If
                End If

            Next i

            '配賦差額チェック
            If lblHaifuGap_Keihi.Text <> "0" Or _
            lblHaifuGap_Kanzei.Text <> "0" Or _
            lblHaifuGap_Sonota.Text <> "0" Then
                ' The three gap labels are compared as displayed text with "0". Each must show
                ' exactly 0 to pass.
                PO_FocusCtl = txtSirDenNo : PO_ErrMsg = "配賦金額に差額が生じています。差額を0になるよう調整して下さい。"
                GoTo PROC_EXIT
            End If

            If spd1_Main.RowCount = 0 Then
                ' An empty grid means the target slip has no detail rows to spread the expenses
                ' over.
                PO_FocusCtl = txtSirDenNo : PO_ErrMsg = "指定された仕入伝票Noは配賦対象の明細がないか、もしくは伝票削除されています。"
                GoTo PROC_EXIT
            End If

            If lblKeihiKanzei.Text = "0" AndAlso lblKeihiSyokeihi.Text = "0" AndAlso lblKeihiSonota.Text = "0" Then
                ' At least one of the three expense totals (customs, overhead, other) must be
                ' nonzero.
                PO_FocusCtl = txtHinCd_1 : PO_ErrMsg = "諸掛の商品と金額を入力してください。"
                GoTo PROC_EXIT
            End If

            '消費税額がある場合は税区分で税率は0でないことを確認
            '消費税額がないときにメッセージ表示
            If txtZei.Value.Value <> 0 AndAlso FK14_GetZeirit(m_KazeiAll, cboKazei.SelectedItem.Tag, txtDenYmd.Text) = 0 Then
                ' A nonzero tax amount paired with a tax category whose rate on the slip date is 0
                ' is rejected. AndAlso skips the rate lookup when the amount is zero. The second
                ' and third tax fields follow the same rule with their own combo boxes.
                PO_FocusCtl = cboKazei : PO_ErrMsg = "税率が0になる税区分は選択できません。"
                GoTo PROC_EXIT
            End If
            If txtZei2.Value.Value <> 0 AndAlso FK14_GetZeirit(m_KazeiAll, cboKazei2.SelectedItem.Tag, txtDenYmd.Text) = 0 Then
                PO_FocusCtl = cboKazei2 : PO_ErrMsg = "税率が0になる税区分は選択できません。"
                GoTo PROC_EXIT
            End If
            If txtZei3.Value.Value <> 0 AndAlso FK14_GetZeirit(m_KazeiAll, cboKazei3.SelectedItem.Tag, txtDenYmd.Text) = 0 Then
                PO_FocusCtl = cboKazei3 : PO_ErrMsg = "税率が0になる税区分は選択できません。"
                GoTo PROC_EXIT
            End If

            ' The nested Ifs ask for confirmation only when all three tax amounts are zero.
            If txtZei.Value.Value = 0 Then
                If txtZei2.Value.Value = 0 Then
                    If txtZei3.Value.Value = 0 Then
                        If MessageBox.Show("消費税額が入力されていませんが、" & vbCrLf & _
                                           "このまま続行してもよろしいですか？" _
                                            , C_GAMEN_NAME _
                                            , MessageBoxButtons.YesNo _
                                            , MessageBoxIcon.Question _
                                            , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        Else
                            PO_FocusCtl = txtZei : GoTo PROC_EXIT
                        End If
                    End If
                End If
            End If

            '金額チェック
            For i = 0 To (spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1) Step m_SpdInfo.DanSuu
                '関税金額：商品が入力されている場合は配賦金額（関税）が必須
                If lblKeihiKanzei.Text.Trim <> "0" Then
                    ' i steps one record block of DanSuu grid rows at a time. For example,
                    ' RowCount 6 and DanSuu 2 give i = 0, 2, 4. Fld(n).Dan is the row offset
                    ' inside the block and Fld(n).Retu is the column. A row is checked for customs
                    ' allocation only while the customs total is not "0".
                    If SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu) = 0 Then
                        PO_ErrRow = i + m_SpdInfo.Fld(5).Dan : PO_ErrCol = m_SpdInfo.Fld(5).Retu
                        ' The form is enabled and the editor opened on the empty cell, so the user
                        ' sees which row the question means. Afterwards the form is set back to
                        ' disabled and the message cleared.
                        Me.Enabled = True : HideEditor(False) : spd1.Focus() : ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                        g_intRet = MessageBox.Show("配賦(関税)が入力されていない行がありますが、" & vbCrLf & _
                                                   "このまま続行してもよろしいですか？", _
                                                   C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Me.Enabled = False : PO_ErrMsg = ""
                        ' On Yes, the row and column are reset so a later return does not point at
                        ' this cell. Every empty cell prompts on its own, and the first No ends
                        ' the check.
                        If g_intRet = System.Windows.Forms.DialogResult.Yes Then
                            PO_ErrRow = -1 : PO_ErrCol = -1
                        Else
                            GoTo PROC_EXIT
                        End If
                    End If
                End If

                '諸経費金額：商品が入力されている場合は配賦金額（諸経費）必須
                If lblKeihiSyokeihi.Text.Trim <> "0" Then
                    If SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu) = 0 Then
                        ' The same prompt-per-row flow applies to the overhead allocation column
                        ' (Fld(6)) while the overhead total is not "0".
                        PO_ErrRow = i + m_SpdInfo.Fld(6).Dan : PO_ErrCol = m_SpdInfo.Fld(6).Retu
                        Me.Enabled = True : HideEditor(False) : spd1.Focus() : ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                        g_intRet = MessageBox.Show("配賦(諸経費)が入力されていない行がありますが、" & vbCrLf & _
                                                   "このまま続行してもよろしいですか？", _
                                                   C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Me.Enabled = False : PO_ErrMsg = ""
                        If g_intRet = System.Windows.Forms.DialogResult.Yes Then
                            PO_ErrRow = -1 : PO_ErrCol = -1
                        Else
                            GoTo PROC_EXIT
                        End If
                    End If

                End If

                'その他金額：商品が入力されている場合は配賦金額（その他）必須
                If lblKeihiSonota.Text.Trim <> "0" Then
                    If SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu) = 0 Then
                        ' The same flow applies to the other-expense column (Fld(7)) while that
                        ' total is not "0".
                        PO_ErrRow = i + m_SpdInfo.Fld(7).Dan : PO_ErrCol = m_SpdInfo.Fld(7).Retu
                        Me.Enabled = True : HideEditor(False) : spd1.Focus() : ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                        g_intRet = MessageBox.Show("配賦(その他)が入力されていない行がありますが、" & vbCrLf & _
                                                   "このまま続行してもよろしいですか？", _
                                                   C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Me.Enabled = False : PO_ErrMsg = ""
                        If g_intRet = System.Windows.Forms.DialogResult.Yes Then
                            PO_ErrRow = -1 : PO_ErrCol = -1
                        Else
                            GoTo PROC_EXIT
                        End If
                    End If

                End If

            Next i

            ' Reaching this point means every check passed or was confirmed, so the message is
            ' cleared and success returned.
            PO_ErrMsg = ""
            rtn = C_NORMAL

        Catch ex As Exception
            ' A new StackTrace's frame 0 is this method, so the message gets the exception text,
            ' the declaring type and the method name. rtn is still C_ERROR.
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        End Try

' Every early exit jumps here with rtn still C_ERROR.
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入力内容を明細行オブジェクトへ設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>C_NORMAL   : 正常
    ''' C_ERROR      : エラー
    ''' </returns>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer

        ' rtn becomes C_NORMAL only after both loops finish. An exception leaves C_ERROR with the
        ' message built in the Catch.
        Dim rtn As Integer = C_ERROR

        Dim gsrSirBdNew As New CLS_D31_Sir.gtypSirBd

        Dim iMeiSeq_MAX As Integer = 0          '明細通番の最大値

        Try

            PO_ErrMsg = ""

            '-- 仕入明細通番の最大値を求める --
            For i As Integer = 0 To m_SirOld.Bd.Count - 1
                If m_SirOld.Bd(i).MEI_SEQ > iMeiSeq_MAX Then iMeiSeq_MAX = m_SirOld.Bd(i).MEI_SEQ
            Next

            '-- スプレッド行⇒仕入明細行オブジェクトへＭＯＶＥ --
            m_SirNew.Bd.Clear()

            ' m_SirNew.Bd was just cleared, so each call rebuilds it from scratch. Each product
            ' field i maps to LINE_NO i+1.
            For i As Integer = 0 To m_Ctrl_HinCdList.Count - 1
                ' A freshly initialized line is used unless the stored slip already has a line
                ' with LINE_NO i+1, which then takes its place.
                gsrSirBdNew = New CLS_D31_Sir.gtypSirBd
                gsrSirBdNew.Initialize()

                '-- 同一行が既に存在していればそのオブジェクトをコピー --

                For j As Integer = 0 To m_SirOld.Bd.Count - 1
                    If m_SirOld.Bd(j).LINE_NO = (i + 1) Then
                        gsrSirBdNew = m_SirOld.Bd(j)
                        Exit For
                    End If
                Next

                ' A blank product field turns a stored line into a Del entry. When no stored line
                ' matched (MEI_SEQ 0), nothing is added at all.
                If m_Ctrl_HinCdList(i).Text.Trim = "" Then
                    If gsrSirBdNew.MEI_SEQ <> 0 Then    'データが存在すれば削除
                        gsrSirBdNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Del
                        m_SirNew.Bd.Add(gsrSirBdNew)
                    End If
                Else

                    '-- 商品マスターを取得 --
                    FK02_Search_Hin(m_Ctrl_HinCdList(i).Text, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)

                    ' MEI_SEQ 0 is treated as a line not yet stored (Add); any other value means
                    ' an update of the matched stored line.
                    If gsrSirBdNew.MEI_SEQ = 0 Then     '既存データがない場合(新規追加)
                        gsrSirBdNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

                    Else
                        gsrSirBdNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd  '更新指示フラグセット(更新)
                    End If

                    ' Only new lines take the next number from the counter; stored lines keep
                    ' their MEI_SEQ.
                    If gsrSirBdNew.MEI_SEQ = 0 Then
                        '-- 新たな明細通番をセット --
                        iMeiSeq_MAX += 1
                        gsrSirBdNew.MEI_SEQ = iMeiSeq_MAX
                    End If

                    gsrSirBdNew.LINE_NO = i + 1                          '行通番

                    '-- 伝票区分（条件による）
                    Select Case m_Target.GENKAKE_FL
                        ' The slip class code depends only on m_Target.GENKAKE_FL. Any value other
                        ' than Cash or Mae falls to the Else code.
                        Case FKDef.genmGenKakeFl.Cash
                            gsrSirBdNew.DENKU_CD = "120"    ' 現売
                        Case FKDef.genmGenKakeFl.Mae
                            gsrSirBdNew.DENKU_CD = "130"    ' 前売
                        Case Else
                            gsrSirBdNew.DENKU_CD = "110"    ' 掛売
                    End Select

                    '-- その他共通項目をセット --
                    gsrSirBdNew.HIN_CD = m_Ctrl_HinCdList(i).Text.Trim
                    gsrSirBdNew.HIN_NM1 = m_Ctrl_HinNm1List(i).Text.Trim
                    gsrSirBdNew.KIKAKU = m_Ctrl_KikakuList(i).Text.Trim
                    gsrSirBdNew.HIN_SYU_CD = ""
                    ' gusrFK02_Hin here comes from the FK02_Search_Hin call just above for this
                    ' same product.
                    gsrSirBdNew.KAZEI_CD = gusrFK02_Hin.KAZEI_SIRCD      '課税区分コード(仕入)
                    ' The rate is looked up for the product's purchase tax category at the slip
                    ' date. It therefore depends on txtDenYmd when this method runs.
                    gsrSirBdNew.ZEIRIT = FK14_GetZeirit(m_KazeiAll, _
                                                        gsrSirBdNew.KAZEI_CD, _
                                                        txtDenYmd.Text)  '税率：仕入日での処理

                    ' A product line carries its whole amount in KIN and ZEIOFF, with every
                    ' separate tax field set to 0. GAI_KIN copies the same amount.
                    gsrSirBdNew.KIN = m_Ctrl_KinList(i).Value  '金額
                    gsrSirBdNew.ZEIOFF = gsrSirBdNew.KIN        '内消費税額
                    gsrSirBdNew.ZEI = 0                         '外税額
                    gsrSirBdNew.IKKATUZEI = 0                   '一括税額
                    gsrSirBdNew.GAI_TANKA = 0                   '外貨単価
                    gsrSirBdNew.GAI_KIN = gsrSirBdNew.ZEIOFF     '外貨金額(円)

                    ' Select Case True takes the first checked radio in order: customs, then
                    ' overhead. When neither is checked, the line counts as Sonota.
                    Select Case True
                        Case m_Ctrl_RadioKanzeiList(i).Checked
                            gsrSirBdNew.TRADE_COST_FL = FKDef.genmTradeCostFl.Kanzei
                        Case m_Ctrl_RadioSyokeihiList(i).Checked
                            gsrSirBdNew.TRADE_COST_FL = FKDef.genmTradeCostFl.Syokeihi
                        Case Else
                            gsrSirBdNew.TRADE_COST_FL = FKDef.genmTradeCostFl.Sonota
                    End Select

                    gsrSirBdNew.INPMAN = gstrInpMan       '入力者
                    m_SirNew.Bd.Add(gsrSirBdNew)
                End If

            Next

            ' Tax lines come after the product lines, one per tax amount field, at LINE_NO
            ' gunyTAX_LAST_LINE_NO + i. For example, fields 0 to 2 land on the base number, base+1
            ' and base+2.
            For i As Integer = 0 To m_Ctrl_ZeiKinList.Count - 1
                gsrSirBdNew = New CLS_D31_Sir.gtypSirBd
                gsrSirBdNew.Initialize()

                '-- 同一行が既に存在していればそのオブジェクトをコピー --
                For j As Integer = 0 To m_SirOld.Bd.Count - 1
                    ' Stored tax lines are matched by the same offset line number, so each tax
                    ' field keeps its own stored line between saves.
                    If m_SirOld.Bd(j).LINE_NO = (gunyTAX_LAST_LINE_NO + i) Then
                        gsrSirBdNew = m_SirOld.Bd(j)
                        Exit For
                    End If
                Next

                ' A zero tax amount deletes a stored tax line and adds nothing when none was
                ' stored.
                If m_Ctrl_ZeiKinList(i).Value = 0 Then
                    If gsrSirBdNew.MEI_SEQ <> 0 Then    'データが存在すれば削除
                        gsrSirBdNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Del
                        m_SirNew.Bd.Add(gsrSirBdNew)
                    End If
                Else
                    If gsrSirBdNew.MEI_SEQ = 0 Then     '既存データがない場合(新規追加)
                        gsrSirBdNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

                    Else
                        gsrSirBdNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd  '更新指示フラグセット(更新)

                    End If

                    ' The same iMeiSeq_MAX counter continues from the product loop, so sequence
                    ' numbers stay unique across both kinds of line.
                    If gsrSirBdNew.MEI_SEQ = 0 Then
                        '-- 新たな明細通番をセット --
                        iMeiSeq_MAX += 1
                        gsrSirBdNew.MEI_SEQ = iMeiSeq_MAX
                    End If

                    gsrSirBdNew.LINE_NO = (gunyTAX_LAST_LINE_NO + i)     '行通番

                    '-- 伝票区分（条件による）
                    Select Case m_Target.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            gsrSirBdNew.DENKU_CD = "975"    ' 現売
                        Case FKDef.genmGenKakeFl.Mae
                            gsrSirBdNew.DENKU_CD = "985"    ' 前売
                        Case Else
                            gsrSirBdNew.DENKU_CD = "965"    ' 掛売
                    End Select

                    '-- その他共通項目をセット --
                    gsrSirBdNew.HIN_CD = gunyZEI_CD
                    ' Tax lines use the fixed tax product code gunyZEI_CD and the name constant,
                    ' not a product field.
                    gsrSirBdNew.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI

                    gsrSirBdNew.HIN_SYU_CD = m_sHinSyuCd_Zei
                    ' Under Option Strict Off, SelectedItem.Tag is bound late and assigned as the
                    ' tax category code without a cast.
                    gsrSirBdNew.KAZEI_CD = m_Ctrl_KazeiKbnList(i).SelectedItem.Tag  '課税区分コード(仕入)
                    gsrSirBdNew.ZEIRIT = FK14_GetZeirit(m_KazeiAll, _
                                                        gsrSirBdNew.KAZEI_CD, _
                                                        txtDenYmd.Text)  '税率：仕入日での処理

                    ' A tax line puts its whole amount into ZEI, IKKATUZEI and KAIK_IKKATUZEI,
                    ' with ZEIOFF and MIHA_IKKATUZEI at 0. So GAI_KIN = 0 + IKKATUZEI. For
                    ' example, 800 gives KIN 800, ZEI 800 and GAI_KIN 800.
                    gsrSirBdNew.KIN = m_Ctrl_ZeiKinList(i).Value        '金額
                    gsrSirBdNew.ZEIOFF = 0                              '内消費税額
                    gsrSirBdNew.ZEI = m_Ctrl_ZeiKinList(i).Value        '外税額
                    gsrSirBdNew.IKKATUZEI = gsrSirBdNew.ZEI  '一括消費税額
                    gsrSirBdNew.KAIK_IKKATUZEI = gsrSirBdNew.IKKATUZEI  '売上一括消費税額
                    gsrSirBdNew.MIHA_IKKATUZEI = 0  '未払一括消費税額
                    gsrSirBdNew.GAI_TANKA = 0                           '外貨単価
                    gsrSirBdNew.GAI_KIN = (gsrSirBdNew.ZEIOFF + gsrSirBdNew.IKKATUZEI)  '外貨金額(円)
                    gsrSirBdNew.INPMAN = gstrInpMan       '入力者
                    m_SirNew.Bd.Add(gsrSirBdNew)
                End If
            Next

            ' Success is returned only after both loops have filled m_SirNew.Bd.
            rtn = C_NORMAL
            Return rtn

        Catch ex As Exception
            ' The message is built the same way as in ErrCheck_2, naming this method from stack
            ' frame 0. m_SirNew.Bd may then hold only part of the lines.
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
            Return rtn
        End Try

    End Function

End Class
