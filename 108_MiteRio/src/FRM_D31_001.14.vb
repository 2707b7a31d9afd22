' Starts four screen modes of a slip-entry form: add with keys only, edit or delete with keys
' only, add with details, and edit or delete with all fields. The key-only routines clear the
' target, the key text boxes, the supplier-related state and the tax combo, pick a focus control,
' and then call SubChangeMode. The detail routines run a key check, fill m_SirNew, copy it to the
' header, the detail grid and the footer, recompute totals, and call SubChangeMode last. Every
' routine collects failures in WW_ERRMSG, and its Finally block sets focus and then shows any
' message as a warning box.
Imports FarPoint.Win.Spread
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Imports System.Collections.Generic


Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    ' 権限フラグ（画面権限設定時に参照／立ちがあるものは、対応する画面項目にアクセスできない）
    ' 内部更新可許可を表すフラグ（画面項目のアクセスが制限されていることとは無関係）
    ' 対象伝票を表す変数。全てのデータモードで使われ、データモードが解除されても引き継がれる

    ' ***************************************
    ' 伝票ヘッダーのデータ構造は共通なので流用
    ' ***************************************

    ' ***************************************
    ' 採番時にセットした仮伝票番号の後始末用
    ' ***************************************
    ' 採番した内容（仮伝票／確定伝票の別など）
    ' 画面に表示されている伝区をコントロールに置き換えたコレクション

    ' 入力時の日付に関する項目をまとめた構造体の変数


    ''' <summary>
    ''' 追加モード1開始
    ''' </summary>
    Private Sub SubModeAdd_1()
        ' Holds either the message returned by the numbering call or the text of a caught
        ' exception; Finally shows a warning box only when it is non-empty.
        Dim WW_ERRMSG As String = ""
        Dim strDenNo As String = ""
        Dim objNextFocus As System.Windows.Forms.Control = Nothing


        Try
            Dim bSaiban As Boolean = False
            Dim iSaiban As Int32
            ' 新規追加時も、更新するテーブルから採番を受ける必要あり（データの登録は、ここでは行わない）
            With m_Saiban
                ' The numbering request fills m_Saiban with the method, data number, slip number
                ' and number range. A nonzero return leaves before any screen field is cleared, so
                ' the previous contents stay visible, and Finally still shows the form, sets focus
                ' and displays WW_ERRMSG.
                If FK01.FK01_GetSaiban(False, "1", m_KjnDate.DefaultDenYmd, _
                        .SAIBANHOU, .DATA_NO, .DEN_NO, WW_ERRMSG,  _
                        .MIN_NO, .MAX_NO) <> 0 Then
                    Exit Sub
                End If
            End With
            ' 新規追加時に、フッダーの伝票番号をどのようにセットするか決定
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' 手入力：初期値クリア
                strDenNo = ""
                ' 次のフォーカス位置を決定
                objNextFocus = txtDenNo
            Else
                ' 自動採番：自動採番される番号をセットし、更新不可（変更PGで対象を特定する場合を考え、クリアはしない）
                ' →データモードが何であっても、初期値クリアしておく（データモードが解除された時に、正しい採番済の番号がセットされるので、残っても大丈夫な筈だが。。）
                strDenNo = m_Saiban.DEN_NO
                ' 次のフォーカス位置を決定
                If txtHtuNo.TabStop Then
                    ' With automatic numbering the slip number is not typed, so focus goes to the
                    ' first of txtHtuNo or txtJyuNo that is a tab stop, and otherwise to
                    ' txtSirskCd.
                    objNextFocus = txtHtuNo
                ElseIf txtJyuNo.TabStop Then
                    objNextFocus = txtJyuNo
                Else
                    objNextFocus = txtSirskCd
                End If
            End If

            '------------------
            ' 今回対象を初期化
            '------------------
            m_Target.Initialize()
            ' 新規追加時は、今回の伝票番号を初期化
            With txtDenNo
                ' Setting Modified back to False after assigning Text marks these values as not
                ' user-edited, so any check on Modified sees them as untouched.
                .Text = strDenNo
                .Modified = False
            End With

            With txtHtuNo
                .Text = ""
                .Modified = False
            End With
            With txtJyuNo
                .Text = ""
                .Modified = False
            End With

            With txtSirskCd
                .Text = ""
                .Modified = False
            End With

            ' The supplier record, the closing-date check arguments, the payment-side record and
            ' m_sKaisyuCd are reset together, so nothing from the previous slip carries into the
            ' new one.
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Sihsk.Initialize(False)
            m_sKaisyuCd = ""
            txtSirskNm1.Text = ""
            txtSirskNm2.Text = ""
            ' 課税区分コントロールの表示を初期化
            Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)


            ' 画面をモードに応じた表示にする
            Call SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            ' トラップしたエラー内容を保持
            Dim objStTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with the declaring
            ' type and the method name, for example FRM_D31_001 and SubModeAdd_1.
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)
            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + objStFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStFrame.GetMethod().Name
        Finally
            ' The inner Try keeps a failure in Show or Focus from skipping the message box below.
            Try
                ' Showメソッドってどんな挙動をもたらしているか不明なので…
                MyBase.Show()

                ' フォーカスセット
                If objNextFocus IsNot Nothing _
                        AndAlso objNextFocus.Enabled Then
                    ' Focus is given only to an enabled control; otherwise the fallback walks
                    ' pnlKey for the first focusable item.
                    objNextFocus.Focus()
                Else
                    ' 対象のフィールドが無い場合、KEY項目の先頭項目にフォーカスをセットする
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                objNextFocus = Nothing

            Catch ex As Exception
                ' ここのエラーは重要ではないので処理なし
            End Try
            ' Runs on every exit path, including the early Exit Sub after a failed numbering call,
            ' because Exit Sub inside Try still passes through Finally.
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, C_GAMEN_NAME, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 修正／削除モード（キーのみ）開始
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    Private Sub SubModeEdit_1(PI_Mode As MyMode)

        Dim WW_ERRMSG As String = ""

        '変更・削除・複写時に使用
        Dim objFocusCont As System.Windows.Forms.Control = Nothing

        ' The target is cleared only when arriving from a mode other than Edit_1 or Delete_1. For
        ' example, switching from Edit_1 to Delete_1 keeps the slip number already typed in
        ' txtDenNo.
        Try
            ' 前の画面モードがキーのみモード（修正／削除1）以外ならば、対象を初期化（対象をクリアした上で、ここでフォーカスのあるコントロールは変わるかも知れない）
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                ' 変更・削除・複写時は、フッダーの伝票番号を初期化
                m_Target.Initialize()
                With txtDenNo
                    .Text = ""
                    .Modified = False
                End With

                With txtHtuNo
                    .Text = ""
                    .Modified = False
                End With

                With txtJyuNo
                    .Text = ""
                    .Modified = False
                End With
                With txtSirskCd
                    .Text = ""
                    .Modified = False
                End With
                m_Sirsk.Initialize(False)
                m_SimeYmdChkArgs.Initialize()
                m_Sihsk.Initialize(False)
                m_sKaisyuCd = ""
                txtSirskNm1.Text = ""
                txtSirskNm2.Text = ""
                ' 課税区分コントロールの表示を初期化
                Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)


            End If
            ' Key-only edit and delete always start at the slip number, whether or not the fields
            ' above were cleared.
            objFocusCont = txtDenNo

            ' 画面をモードに応じた表示にする
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' トラップしたエラー内容を保持
            Dim objStTrace As New System.Diagnostics.StackTrace()
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)
            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + objStFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStFrame.GetMethod().Name

        Finally
            Try
                ' Showメソッドってどんな挙動をもたらしているか不明なので…
                MyBase.Show()

                ' フォーカスセット
                If objFocusCont IsNot Nothing _
                        AndAlso objFocusCont.Enabled Then
                    objFocusCont.Focus()
                Else
                    ' 対象のフィールドが無い場合、KEY項目の先頭項目にフォーカスをセットする
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                objFocusCont = Nothing

            Catch ex As Exception
                ' ここのエラーは重要ではないので処理なし
            End Try
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, C_GAMEN_NAME, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 追加モード（明細行）開始
    ''' </summary>
    Private Sub SubModeAdd_2()
        Dim WW_ERRMSG As String = ""
        Dim objFocusCont As System.Windows.Forms.Control = Nothing
        Dim W_DEF_SIME_YMD As String = ""


        ' The form stays disabled while data is loaded and is re-enabled in Finally on every path,
        ' including each Exit Sub below.
        Try

            ' 現状変更モード
            Me.Enabled = False

            ' 項目クリア
            HensuuClear_On_DataInput()

            ' 旧伝票（更新時の前処理用）を初期化
            m_SirOld.Initialize()

            ' When the key check returns nonzero, the routine stops here; Finally then focuses
            ' objFocusCont if one was set and shows WW_ERRMSG.
            If ErrCheck_Add_1(objFocusCont, WW_ERRMSG) <> 0 Then
                Exit Sub
            End If

            ' ヘッダー部
            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)

            ' 今回の伝票
            With m_SirNew

                ' A new slip starts with KEIJO_FL set to Sumi, and its date comes from
                ' m_KjnDate.DefaultDenYmd.
                .KEIJO_FL = FKDef.genmKeijoFl.Sumi

                ' 伝票日付
                .DEN_YMD = m_KjnDate.DefaultDenYmd

                ' 締め日付
                Call FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Sirsk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, W_DEF_SIME_YMD)
                ' The closing date is derived from the slip date, the supplier's SIME_TYPE and the
                ' check arguments, then copied from the output variable W_DEF_SIME_YMD.
                .SIME_YMD = W_DEF_SIME_YMD

                ' Staff, area and currency defaults are applied only when the target has no
                ' HDATA_NO; otherwise the values already held in m_SirNew are kept.
                If m_Target.HDATA_NO = 0 Then
                    ' 共通システムオプション．入力時担当者区分に応じて、担当者初期値をセット
                    If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                        ' The option decides between the logged-in user and the supplier's staff
                        ' code, which is trimmed of blanks.
                        .TAN_CD = FK01.gstrInpMan
                    Else
                        .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                    End If


                    .GOTANTOU = (m_Sirsk.GOTANTOU).Trim()
                    .TIKU_CD = m_Sirsk.TIKU_CD
                    .TUKA_CD = m_Sirsk.TUKA_CD

                End If
                ' 通貨レート
                If .TUKA_CD = "JPY" Then
                    ' A currency of "JPY" gets a fixed rate of 1; any other currency is looked up
                    ' by currency code and slip date. When HDATA_NO is nonzero, TUKA_CD is
                    ' whatever m_SirNew already held.
                    .RATE = 1
                Else
                    .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If


            End With

            ' ************************************************
            ' 今回伝票から画面へセットして解除
            ' ************************************************
            ' ヘッダー部
            If SetHd_FromStruct(m_SirNew, WW_ERRMSG) <> 0 Then
              Exit Sub
            End If

            ' In both branches the checkbox is unchecked and disabled; only its visibility depends
            ' on the web report option.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            ' 今回対象のデータモードで使用する伝区コンボを表示
            Call ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
            ' 初期選択伝区をセット
            Select Case m_Target.GENKAKE_FL
                ' The initial slip-type index follows GENKAKE_FL: Cash looks up "120", Mae looks
                ' up "130", and any other value looks up "110" in m_DenkuSir.
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "120")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "130")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "110")
            End Select

            ' 明細行のデータモード切替
            '   データ発生元切替
            With m_SpdInfo.Fld(1)
                ' The data-source column is shown only for a nonzero HDATA_NO; for example,
                ' HDATA_NO = 0 hides it.
                spd1_Main.Columns(.Retu).Visible = (m_Target.HDATA_NO <> 0)
            End With
            '   内容をセット
            If SetSpdFromList(m_SirNew.Bd, WW_ERRMSG) <> 0 Then
                ' The grid is filled from the detail list m_SirNew.Bd before the footer, so the
                ' footer and RefreshTotal(-1) below work on the loaded rows.
                Exit Sub
            End If
            'フッダー部
            If SetFooterPropaties(WW_ERRMSG) <> 0 Then
                Exit Sub
            End If

            ' 合計金額再計算
            Call RefreshTotal(-1)

            ' キー項目以外の更新を許可
            Call SubChangeMode(MyMode.Add_2)


        Catch ex As Exception
            ' トラップしたエラー内容を保持
            Dim objStTrace As New System.Diagnostics.StackTrace()
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)
            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + objStFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStFrame.GetMethod().Name

        Finally
            ' Enabled is restored before focus is set, because a control on a disabled form cannot
            ' take focus.
            Me.Enabled = True
            Try
                ' フォーカスセット
                If objFocusCont IsNot Nothing _
                        AndAlso objFocusCont.Enabled Then
                    objFocusCont.Focus()
                Else
                    ' 対象のフィールドが無い場合、ヘッダーの先頭項目にフォーカスをセットする
                    Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                objFocusCont = Nothing
            Catch ex As Exception
                ' ここのエラーは重要ではないので処理なし
            End Try
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, C_GAMEN_NAME, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 修正／削除モード（全項目）開始
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    Private Sub SubModeEdit_2(PI_Mode As MyMode)
        Dim WW_ERRMSG As String = ""
        Dim objFocusCont As System.Windows.Forms.Control = Nothing

        Try

            ' 現状変更モード
            Me.Enabled = False

            ' 項目クリア
            HensuuClear_On_DataInput()

            ' 旧伝票（更新時の前処理用）を初期化
            m_SirOld.Initialize()


            ' 修正権限／削除権限（画面権限）設定
            If (PI_Mode = MyMode.Edit_2 And Not m_Kengen.Edit) _
                Or PI_Mode = MyMode.Delete_2 Then
                ' Value edits, row add, row delete and row move are all revoked for Delete_2, and
                ' for Edit_2 when m_Kengen.Edit is off. For example, Delete_2 revokes them even
                ' when edit permission is granted.
                m_GamenKyoka.EditValue = False
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            ' When the key check returns nonzero, the routine stops here; Finally then focuses
            ' objFocusCont if one was set and shows WW_ERRMSG.
            If ErrCheck_Edit_1(objFocusCont, WW_ERRMSG, False) <> 0 Then
                Exit Sub
            End If

            ' ヘッダー部
            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)

            ' 今回の伝票
            If SetHd_FromStruct(m_SirNew, WW_ERRMSG) <> 0 Then
                Exit Sub
            End If

            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
                With m_SirNew
                    ' Connecting, reading the storage settings and querying the record each stop
                    ' the routine on a nonzero return, leaving WW_ERRMSG for Finally to show.
                    If MDL_FK30_WebReport.ConnectToWebReportDB(WW_ERRMSG) <> 0 Then
                        Exit Sub
                    End If
                    If MDL_FK30_WebReport.GetWRAzureInfo(WW_ERRMSG) <> 0 Then
                        Exit Sub
                    End If

                    Dim ds As New DataSet
                    ' The query is made with direction "in", this program's id and name, and the
                    ' slip DATA_NO converted to a string; the rows come back in ds.
                    If MDL_FK30_WebReport.GetWRChoboInfo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, CStr(.DATA_NO), MDL_FK30_WebReport.m_PgTableInfo.PG_NM, ds, WW_ERRMSG, "1", "") <> 0 Then
                        Exit Sub
                    End If

                    ' Only the first row is read. When it has a non-blank CHOBO_ID, the label
                    ' shows DW_FILE_NM and its Tag holds a file-share path built from the storage
                    ' user, the contract id, "in", the program id and UP_FILE_NM. Otherwise both
                    ' Text and Tag take the slip's FILE_PATH.
                    If ds.Tables(0).Rows.Count() <> 0 AndAlso CStr(ds.Tables(0).Rows(0)("CHOBO_ID")).Trim <> "" Then
                        Dim AzureFileName As String = "https://" & MDL_FK30_WebReport.m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & FK01.gunyWR_KEIYAKU_ID & "/in/" & MDL_FK30_WebReport.m_PgTableInfo.PG_ID & "/" & CStr(ds.Tables(0).Rows(0)("UP_FILE_NM")).Trim
                        lblFilePath.Text = CStr(ds.Tables(0).Rows(0)("DW_FILE_NM")).Trim
                        lblFilePath.Tag = AzureFileName
                    Else
                        lblFilePath.Text = .FILE_PATH
                        lblFilePath.Tag = .FILE_PATH
                    End If

                End With
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            ' 今回対象のデータモードで使用する伝区コンボを表示
            Call ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
            ' 初期選択伝区をセット
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "120")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "130")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "110")
            End Select

            ' 明細行のデータモード切替
            '   データ発生元切替
            With m_SpdInfo.Fld(1)
                spd1_Main.Columns(.Retu).Visible = (m_Target.HDATA_NO <> 0)
            End With
            '   内容をセット
            If SetSpdFromList(m_SirNew.Bd, WW_ERRMSG) <> 0 Then
                Exit Sub
            End If

            ' フッダー部
            If SetFooterPropaties(WW_ERRMSG) <> 0 Then
                Exit Sub
            End If

            ' For this slip number the total label is the sum of the detail rows' IKKATUZEI
            ' instead of the RefreshTotal result. For example, rows of 100 and 50 show 150.
            If m_SirNew.DEN_NO = 999999999 Then
                Dim väluebetrag As Decimal = 0
                For count As Integer = 0 To m_SirNew.Bd.Count() - 1
                    väluebetrag += m_SirNew.Bd(count).IKKATUZEI
                Next
                SetNumericLabelText(lblGokeiKin, väluebetrag)
            Else
                ' 合計金額再計算
                Call RefreshTotal(-1)
            End If


            ' For DenSoto and DenMeisaiSoto tax handling with saved tax lines, txtZeiSum is
            ' rebuilt as the sum of their IKKATUZEI, and Uwagaki_TotalByZeirit runs once per
            ' index. For example, saved values of 80 and 20 give 100.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                If m_TaxLineOldData.Count > 0 Then

                    With txtZeiSum
                        .Value = 0
                        For i As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(i).IKKATUZEI
                            Call Uwagaki_TotalByZeirit(i)
                        Next
                        ' Setting Modified to True marks the rebuilt tax sum as changed before its
                        ' validation runs.
                        .Modified = True
                    End With

                    ' The Validating handler is called directly with Nothing as the event
                    ' arguments, so the rebuilt sum goes through the same validation as a user
                    ' edit before the mode switch.
                    Call txtZeiSum_Validating(txtZeiSum, Nothing)
                End If
            End If

            ' キー項目以外の更新を許可
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' トラップしたエラー内容を保持
            Dim objStTrace As New System.Diagnostics.StackTrace()
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)
            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + objStFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStFrame.GetMethod().Name

        Finally
            ' Enabled is restored before focus is set, because a control on a disabled form cannot
            ' take focus.
            Me.Enabled = True
            Try
                ' フォーカスセット
                If objFocusCont IsNot Nothing _
                        AndAlso objFocusCont.Enabled Then
                    objFocusCont.Focus()
                Else
                    ' 対象のフィールドが無い場合、ヘッダーの先頭項目にフォーカスをセットする
                    Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                objFocusCont = Nothing
            Catch ex As Exception
                ' ここのエラーは重要ではないので処理なし
            End Try
            ' Shows the message from a failed check, a failed load or a caught exception, after
            ' focus has been placed.
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, C_GAMEN_NAME, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


End Class
