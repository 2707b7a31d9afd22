' Supports a slip entry form: it resets form state before new input, sets the date display format,
' checks the header for a new slip, and loads an existing slip for editing or deletion. Both check
' functions return 0 on success and otherwise leave rtn at -255, exiting through a GoTo to a label
' placed after the Try block. They share state through m_Sirsk (which GetSirskStruct fills),
' m_Target, m_ShaOld/m_ShaNew and the shared g_SirDenSelect. ErrCheck_Edit_1 only ever sets
' m_GamenKyoka flags to False, so whatever enabled state those flags start from is set elsewhere,
' such as by the Initialize call in HensuuClear_On_DataInput. Callers must read those flags as
' well as the return code, because a restricted slip still returns 0.
Imports MiteRio.CASTCommon

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Disable Warning BC42105 ' 関数は、すべてのコード パスに値を返しません
    ''' <summary>
    ''' Resets header controls, the grid cursor and editor, the detail rows, the working structures
    ''' and g_SirDenSelect. Any exception is shown in a message box and not rethrown.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        '新規入力の直前にのみ行う、変数クリアー

        Dim rno As String = ""
        Try
            Call SetChildCtrlEnabled(pnlHd, True)
            ' Modified tracking on both the header panel and the total panel is reset, so later
            ' change detection starts from this point.
            Call InitChildCtrlModified(pnlHd, pnlBd_Total)
            ' A value of -1 for both the row and the column means there is no current cell.
            m_curRow = -1
            m_curCol = -1
            ' The editor is hidden before its reference is dropped, so it does not stay drawn over
            ' the grid.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If
            ' Setting RowCount to 0 removes every detail row.
            spd1_Main.RowCount = 0

            m_GamenKyoka.Initialize()
            m_ShaNew.Initialize()
            m_BdTotal.Initialize()

            ' Clears the shared selection state: the supplier structure, the currency code, the
            ' selected list, the yen and foreign-currency totals, and the OK flag.
            With g_SirDenSelect
                .Sihsk.Initialize(False)
                .TUKA_CD = ""
                .SelLst.Clear()
                .SirGokei_Yen = 0
                .SirGokei_Gaika = 0
                .IsOkClick = False
            End With
            ' ReDim with an upper bound of 0 leaves a one-element array (index 0), not an empty
            ' one.
            ReDim m_DoujiSousai(0)
            m_bCopyAddExMode = False

            ' m_Sirsk is not reset above, so the date format follows the SIME_TYPE of whatever
            ' supplier was last loaded.
            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message names this class and
            ' method under the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            rno = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' rno is non-empty only after an exception, so the normal path shows no message.
            If rno <> "" Then
                MessageBox.Show(rno, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Enable Warning BC42105 ' 関数は、すべてのコード パスに値を返しません

    ''' <summary>
    ''' Both date boxes get the same pattern. The Syu closing type adds the abbreviated weekday in
    ''' parentheses after the day, and every other type shows year/month/day only.
    ''' </summary>
    Private Sub SetHdDateDisplayFormat(PI_SimeType As FKDef.genmSimeType)
        ' The fields are cleared first, so repeated calls replace the pattern instead of appending
        ' another one.
        Call txtDenYmd.DisplayFields.Clear()
        Call txtSimeYmd.DisplayFields.Clear()
        If PI_SimeType = FKDef.genmSimeType.Syu Then
            '集計型の場合は、曜日も表示する
            Call txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
            Call txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        Else
            Call txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd")
            Call txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd")
        End If
    End Sub


    ''' <summary>
    ''' Checks run in this order: slip number (only for manual numbering), supplier existence, use
    ''' flag, payment-destination mismatch, cash flag, then the overseas/slip-type rule. The first
    ''' failure or declined confirmation exits with -255. Some exits leave PO_ErrMsg empty because a
    ''' message box was already shown or the user answered No. On success, the supplier box is
    ''' rewritten from the master and g_SirDenSelect is filled.
    ''' </summary>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        '新規追加（伝票登録）時の画面入力項目のチェック、データ取得
        ' ヘッダ入力部の入力チェック、仕入先情報取得
        'IN
        '
        'OUT
        '   PO_FocusCtl     [  O]エラー項目にフォーカスを移す必要がある場合、そのコントロール
        '   PO_ErrMsg       [  O]エラー発生の場合、エラーメッセージ
        '戻り値
        '   0以外           エラー
        '   0               正常終了

        Dim rtn As Integer = -255   '戻り値
        Dim Ret As Integer
        Dim sLst As New List(Of CLS_D81_Sha.gtypShaHd)
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
            ' The return value is not examined, so the checks below run regardless of what this
            ' call reports.
            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' 新規入力時   伝票No必須 （既に使用済みならエラー）
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo ErrCheck_Add_1_Err
                End If

                '伝票Noの重複チェック
                With m_clsSha.m_Joken
                    ' The condition is reset first, and setting both From and To to the same text
                    ' turns the range search into an exact match.
                    Call .Initialize()
                    .DenNo_Fr = txtDenNo.Text       '完全一致検索
                    .DenNo_To = txtDenNo.Text
                End With

                ' The code treats 0 as one or more slips found with this number, 15 as none found,
                ' and any other code as a failure, exiting with whatever message the call left in
                ' PO_ErrMsg.
                Ret = m_clsSha.GetDenpyoLst(sLst, PO_ErrMsg, True)
                Select Case Ret
                    Case 0      '正常取得、1件以上見つかった　既に使用されている伝票Noの場合
                        ' Button2 is the default, so pressing Enter answers No. Declining exits
                        ' with focus on the slip number and no error message.
                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf &
                                           "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                           MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                            '<DefaultButton=2>　【いいえ】をデフォルトボタンにする
                            PO_FocusCtl = txtDenNo
                            GoTo ErrCheck_Add_1_Err
                        End If
                    Case 15     'データ無し　正常
                    Case Else
                        GoTo ErrCheck_Add_1_Err
                End Select
            End If

            '仕入先コード
            If txtSirskCd.Text = "" Then
                PO_FocusCtl = txtSirskCd
                PO_ErrMsg = "仕入先コードを入力して下さい。"
                GoTo ErrCheck_Add_1_Err
            End If
            ' All is passed so that suppliers marked as not in use are still found. That lets the
            ' SiyoOff check below give its specific message instead of a not-found one.
            Ret = GetSirskStruct(txtSirskCd.Text, MstDef.defFindSiyoKbn.All)
            If Ret <> 0 Then
                PO_FocusCtl = txtSirskCd
                ' Only code 15 gets a message here. Other non-zero codes keep whatever PO_ErrMsg
                ' already held.
                If Ret = 15 Then
                    PO_ErrMsg = "入力された仕入先コードは存在しません。"
                End If
                GoTo ErrCheck_Add_1_Err
            End If

            With m_Sirsk
                ' The trimmed master code is written back, and Modified is reset so the program's
                ' own write is not later taken as a user edit.
                txtSirskCd.Text = Trim(.CD)
                txtSirskCd.Modified = False
                lblSirskNm.Text = Trim(.NM1) & " " & Trim(.NM2)

                ' The reason is shown directly in a message box, so this exit returns -255 with an
                ' empty PO_ErrMsg and no focus control.
                If .SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then
                    MessageBox.Show("入力された支払先は使用区分が「使用しない」に設定されているため、新規伝票を作成できません。" & vbCrLf &
                                    "新規伝票を作成するには、仕入先登録で使用区分を変更して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo ErrCheck_Add_1_Err
                End If

                ' The trimmed codes are compared, so padding differences alone do not trigger the
                ' confirmation. Continuing applies the supplier as its own payee for this slip
                ' only.
                If (.CD.Trim <> .SIHSK_CD.Trim) Then
                    '入力された仕入先を仕入先自身として登録する場合

                    If MessageBox.Show("入力された支払先は仕入先登録時に支払先として設定されていません。" & vbCrLf & vbCrLf &
                                       "このまま続行した場合は、これから登録する伝票についてのみ、" & vbCrLf &
                                       "支払先を仕入先自身として扱います。" & vbCrLf &
                                       "（仕入先マスタの支払先は自動的に変更されません。）" & vbCrLf & vbCrLf &
                                       "このまま新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then

                        PO_FocusCtl = txtSirskCd
                        GoTo ErrCheck_Add_1_Err
                    End If
                End If

                ' For a cash supplier this is a warning only: answering Yes continues the check.
                If .GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                    If MessageBox.Show("この支払先は仕入先登録時に現金仕入に設定されているため、" & vbCrLf &
                                       "基本的には支払入力を行う必要はありません。" & vbCrLf & vbCrLf &
                                       "このまま新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        PO_FocusCtl = txtSirskCd
                        GoTo ErrCheck_Add_1_Err
                    End If
                End If

                ' m_Target.SHADEN_SYU_FL holds the slip type already chosen on screen. An overseas
                ' supplier allows only Normal.
                If (.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto) AndAlso (m_Target.SHADEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.Normal) Then
                    '外国人の支払先が対象で、支払伝区種類に「通常支払」以外が指定されている場合エラー
                    PO_ErrMsg = "この支払先は海外のため、支払伝区種類は通常支払のみ指定可能です。"
                    GoTo ErrCheck_Add_1_Err
                End If

                ' The selection state is filled only after every check has passed. The currency
                ' comes from the supplier master, and the earlier selections and totals are
                ' cleared.
                With g_SirDenSelect
                    .Sihsk = m_Sirsk
                    .TUKA_CD = m_Sirsk.TUKA_CD
                    .SelLst.Clear()
                    .SirGokei_Yen = 0
                    .SirGokei_Gaika = 0
                End With

            End With

            ' Reached only when no GoTo fired, so this is the sole way to return 0.
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

' The label sits after the Try block, so both the GoTo exits and the Catch path arrive here with
' rtn still -255. On the Catch path, PO_ErrMsg holds the exception text.
ErrCheck_Add_1_Err:

        Return rtn

    End Function

    ''' <summary>
    ''' Loads the slip identified by m_Target.DATA_NO into m_ShaOld, clones it to m_ShaNew and
    ''' refills the header. It then reloads the supplier, reads extra data for non-JPY slips and
    ''' logs the display. Finally it applies restrictions by mode. Hard failures (missing slip or
    ''' supplier, overseas/type conflict, negative read result) return -255. Date-range,
    ''' numbering-range, closing, transfer and use-flag problems only show a message and clear
    ''' m_GamenKyoka flags, and the function still returns 0.
    ''' </summary>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String, Optional PI_IsQuickEdit As Boolean = False) As Integer
        '修正時の支払ヘッダデータ取得とチェック
        'IN
        '   PI_IsQuickEdit  [I  o]True:簡易修正モード
        '
        'OUT
        '   PO_FocusCtl     [  O]エラー項目にフォーカスを移す必要がある場合、そのコントロール
        '   PO_ErrMsg       [  O]エラー発生の場合、エラーメッセージ
        '戻り値
        '   0以外           エラー
        '   0               正常終了

        Dim rtn As Integer = -255   '戻り値
        Dim Ret As Integer
        Dim IsSaibanError As Boolean
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' Quick edit identifies the slip by DATA_NO alone, so an empty slip number box is
            ' allowed there. The box is filled in below.
            If Not PI_IsQuickEdit Then
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo ErrCheck_Edit_1_Err
                End If
            End If

            '修正・削除前の支払ヘッダデータ取得
            Ret = m_clsSha.GetOneDenpyo(m_Target.DATA_NO, m_ShaOld, PO_ErrMsg, False)

            If Ret <> 0 Then
                PO_FocusCtl = txtDenNo
                ' Code 15 means the slip was not found. Quick edit words this as an
                ' already-deleted slip and includes the data number, while normal entry reports an
                ' unknown slip number.
                If Ret = 15 Then
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された支払伝票は既に削除されています。" & vbCrLf & "（支払データヘッダ　データNo[" & CStr(m_Target.DATA_NO) & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                GoTo ErrCheck_Edit_1_Err
            End If

            If PI_IsQuickEdit Then
                '簡易登録入力から呼ばれた場合、伝票Noを表示
                Me.txtDenNo.Text = CStr(m_ShaOld.DEN_NO)
                txtDenNo.Modified = False
            End If

            '更新用データにコピー
            m_ShaNew = m_ShaOld.Clone

            ' The stored slip's type replaces whatever m_Target held, so the overseas check below
            ' tests the saved value.
            m_Target.SHADEN_SYU_FL = m_ShaNew.SHADEN_SYU_FL

            With m_ShaNew
                txtSirskCd.Text = .SIRSK_CD
                txtSirskCd.Modified = False
                lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                Call Set_radShaDenSyuFl(.SHADEN_SYU_FL)
            End With

            '仕入先コード
            Ret = GetSirskStruct(m_ShaNew.SIRSK_CD, MstDef.defFindSiyoKbn.All)
            If Ret <> 0 Then
                '仕入先マスタに支払伝票の支払先が見つからない（仕入先が削除されたとか）
                '支払伝票はあるのに仕入先が削除？　異常事態
                PO_FocusCtl = txtDenNo
                If Ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf &
                                "指定伝票の仕入先コード（" & m_ShaNew.SIRSK_CD & "）が仕入先マスタから削除されているため、" & vbCrLf &
                                "処理を続行できません"
                End If
                GoTo ErrCheck_Edit_1_Err
            End If

            ' This is the same rule as for a new slip, but here it means the stored data is
            ' inconsistent, so processing stops instead of prompting.
            If (m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto) AndAlso (m_Target.SHADEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.Normal) Then
                '外国人の支払先が対象で、支払伝区種類に「通常支払」以外が指定されている場合異常で続行不可
                PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & "この支払先は海外であるにも関わらず、支払伝区種類が通常支払以外となっているため、本画面で処理続行できません。" & vbCrLf & "（支払伝票登録後に仕入先の国内/海外区分を変更した可能性があります。）" & vbCrLf & vbCrLf & "システム管理者に連絡して下さい。"
                GoTo ErrCheck_Edit_1_Err
            End If

            With g_SirDenSelect
                .Sihsk = m_Sirsk
                ' The currency comes from the slip, not from the supplier master, so a later
                ' change to the master currency does not affect this slip.
                .TUKA_CD = m_ShaNew.TUKA_CD
                .SelLst.Clear()
                .SirGokei_Yen = 0
                .SirGokei_Gaika = 0
            End With

            If g_SirDenSelect.TUKA_CD <> "JPY" Then
                ' Only negative results abort. Zero or any positive code, for example 15, lets
                ' loading continue.
                Ret = Read_D36_SIR_KESI(m_Target.DATA_NO, PO_ErrMsg)
                If Ret < 0 Then
                    GoTo ErrCheck_Edit_1_Err
                End If
            End If

            ' The log entry is written before the mode checks, so a display is logged even when
            ' editing is then blocked.
            FK01_WriteOpeLog("表示", "支払No: " & txtDenNo.Text & ", 支払先コード: " & txtSirskCd.Text & ", 伝票日付: " & m_ShaNew.DEN_YMD)

            ' In Edit_1/Edit_2, restrictions apply only when m_Kengen.Edit is set, and each one
            ' clears all five permission flags. The Case Else branch always checks, but clears
            ' only DbKousin. Every violated check shows its own message, so several can appear in
            ' turn.
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Edit_2
                    ' 修正、削除モード

                    If m_Kengen.Edit Then
                        '編集権限の場合、日付と採番、締め後のエラーチェック

                        '該当データの日付が入力可能日付範囲内かチェック
                        '入力制限に引っかかった場合、一覧にで右クリックした場合や、削除できないでチェックする
                        If Not Trim(gunyINP_MIN_YMD) = "" Then
                            If gunyINP_MIN_YMD > m_ShaNew.DEN_YMD Then
                                m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                                m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                                m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                                m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                                m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                ' In quick edit the form is shown before the message box so the
                                ' message appears over a visible form.
                                If PI_IsQuickEdit Then
                                    MyBase.Show()    'ShowDialogで表示していれば、ここでDB表示
                                End If
                                MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        If Not Trim(gunyINP_MAX_YMD) = "" Then
                            If m_ShaNew.DEN_YMD > gunyINP_MAX_YMD Then
                                m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                                m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                                m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                                m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                                m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                If PI_IsQuickEdit Then
                                    MyBase.Show()    'ShowDialogで表示していれば、ここでDB表示
                                End If
                                MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '入力対象採番区分の番号範囲内かチェック
                        '入力制限に引っかかった場合、一覧にで右クリックした場合や、削除できないでチェックする
                        IsSaibanError = False
                        ' MAX_NO 0 means no upper bound. Example: with MIN_NO 1000 and MAX_NO
                        ' 1999, DATA_NO 2000 is out of range; with MAX_NO 0, DATA_NO 5000 passes
                        ' and 999 fails.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_ShaNew.DATA_NO OrElse m_ShaNew.DATA_NO > m_Saiban.MAX_NO Then
                                IsSaibanError = True
                            End If
                        Else
                            'MIN_NO<=DataNoの場合、『DataNoが一覧のトップに来る(ソートされている)はず』という考えの元、
                            '採番の整合性チェックはしない。 DB項目に「MAX_NO」を追加
                            If m_Saiban.MIN_NO > m_ShaNew.DATA_NO Then
                                IsSaibanError = True
                            End If
                        End If
                        If IsSaibanError Then
                            m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                            m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                            m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                            m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                            m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                            If PI_IsQuickEdit Then
                                MyBase.Show()    'ShowDialogで表示していれば、ここでDB表示
                            End If
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '該当データが締め前かどうかチェック
                        If Trim(m_Sirsk.SHA_SIM_YMD) <> "" Then
                            Dim tgtsima As String = Com06.Com06_99toDD(m_Sirsk.SHA_SIM_YMD)
                            Dim dennoSim As String = Com06.Com06_99toDD(m_ShaNew.SIME_YMD)
                            Dim sTitle As String = Com06.ToYMDFormat(dennoSim, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            Select Case tgtsima
                                Case Is < dennoSim
                                    '締め日より前（No Action)
                                Case dennoSim
                                    '同じ
                                    If m_Sirsk.SHA_FL = 1 Then

                                        If Not (gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then '支払締め後の入力が「許可」でなく
                                            ' '編集を禁ずる
                                            m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                                            m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                                            m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                                            m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                                            m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                            If PI_IsQuickEdit Then
                                                MyBase.Show()
                                            End If
                                            If m_Sirsk.CHU_PRN_FL = genmChuPrnFl.Common Then
                                                MessageBox.Show(sTitle & "の支払締切済みです。" & vbCrLf & "修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            Else
                                                MessageBox.Show(sTitle & "の支払締切済み、支払書発行済みです。" & vbCrLf & "修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            End If
                                        End If

                                    Else
                                        If Not (gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then '支払締め後の入力が「許可」でなく
                                            '編集を禁ずる
                                            m_GamenKyoka.EditValue = False        '画面の入力を不許可モードにする
                                            m_GamenKyoka.RowAdd = False         '行追加を不許可モードにする
                                            m_GamenKyoka.RowDel = False         '行削除を不許可モードにする
                                            m_GamenKyoka.RowMov = False         'カーソルの移動を不許可モードにする
                                            m_GamenKyoka.DbKousin = False       'DB更新を不許可モードにする
                                            If PI_IsQuickEdit Then
                                                MyBase.Show()
                                            End If
                                            If m_Sirsk.CHU_PRN_FL = genmChuPrnFl.Common Then
                                                MessageBox.Show(sTitle & "の支払締切済みですので修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            Else
                                                MessageBox.Show(sTitle & "の支払締切済みですので修正できません。" & vbCrLf & "支払書は未発行です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            End If

                                        End If
                                    End If
                                ' The supplier has closed beyond this slip's period, so the plain
                                ' closed message is used regardless of the print flag.
                                Case Else
                                    '上記以外
                                    If Not (gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then '支払締め後の入力が「許可」でなく
                                        '編集を禁ずる
                                        m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                                        m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                                        m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                                        m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                                        m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                        If PI_IsQuickEdit Then
                                            MyBase.Show()
                                        End If
                                        MessageBox.Show(sTitle & "の支払締切済みです。" & vbCrLf & "修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    End If
                            End Select

                        End If

                        '該当データが転数済みかどうかチェック
                        If m_ShaNew.TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso Not (gunyTENKIKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then
                            m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                            m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                            m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                            m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                            m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                            If PI_IsQuickEdit Then
                                MyBase.Show()    'ShowDialogで表示していれば、ここでDB表示
                            End If
                            MessageBox.Show("指定されたデータは転記済みのため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        ' A supplier marked not in use blocks editing of its existing slips as
                        ' well as new ones.
                        If m_Sirsk.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then
                            m_GamenKyoka.EditValue = False          '画面の入力を不許可モードにする
                            m_GamenKyoka.RowAdd = False             '行追加を不許可モードにする
                            m_GamenKyoka.RowDel = False             '行削除を不許可モードにする
                            m_GamenKyoka.RowMov = False             'カーソルの移動を不許可モードにする
                            m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                            If PI_IsQuickEdit Then
                                MyBase.Show()    'ShowDialogで表示していれば、ここでDB表示
                            End If
                            MessageBox.Show("指定されたデータは、支払先の使用区分が「使用しない」に設定されているため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    End If

                ' Unlike the edit branch, this path does not consult m_Kengen.Edit. It disables
                ' only DB update, leaving screen editing flags untouched.
                Case Else
                    ' 削除モード
                    '該当データの日付が入力可能日付範囲内かチェック

                    If Not Trim(gunyINP_MIN_YMD) = "" Then
                        ' Same string date comparison as in the edit branch, but only DbKousin is
                        ' cleared and the message says deletion.
                        If gunyINP_MIN_YMD > m_ShaNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    If Not Trim(gunyINP_MAX_YMD) = "" Then
                        If m_ShaNew.DEN_YMD > gunyINP_MAX_YMD Then
                            m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If


                    '入力対象採番区分の番号範囲内かチェック
                    '入力制限に引っかかった場合、一覧にで右クリックした場合や、削除できないでチェックする
                    IsSaibanError = False
                    ' Same range rule as above: MAX_NO 0 removes the upper bound and leaves only
                    ' the MIN_NO check.
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO > m_ShaNew.DATA_NO OrElse m_ShaNew.DATA_NO > m_Saiban.MAX_NO Then
                            IsSaibanError = True
                        End If
                    Else
                        'MEMO:MIN_NO<=DataNoの場合、『DataNoが一覧のトップに来る(ソートされている)はず』という考えの元、
                        '採番の整合性チェックはしない。 DB項目に「MAX_NO」を追加
                        If m_Saiban.MIN_NO > m_ShaNew.DATA_NO Then
                            IsSaibanError = True
                        End If
                    End If
                    If IsSaibanError Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '該当データが締め前かどうかチェック
                    If Trim(m_Sirsk.SHA_SIM_YMD) <> "" Then
                        ' Same three-way closing comparison as in the edit branch, with delete
                        ' wording. In this branch the form is not shown first.
                        Dim tgtsima As String = Com06.Com06_99toDD(m_Sirsk.SHA_SIM_YMD)
                        Dim dennoSim As String = Com06.Com06_99toDD(m_ShaNew.SIME_YMD)
                        Dim sTitle As String = Com06.ToYMDFormat(dennoSim, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        Select Case tgtsima
                            Case Is < dennoSim
                                'No Action
                            Case dennoSim
                                ' The same SHA_FL and CHU_PRN_FL combinations as the edit branch
                                ' choose between the issued, not-issued and plain closed messages.
                                If m_Sirsk.SHA_FL = 1 Then
                                    '締め後の入力が「許可」でなかった場合
                                    If Not (gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then
                                        ' '編集を禁ずる
                                        m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                        If m_Sirsk.CHU_PRN_FL = genmChuPrnFl.Common Then
                                            MessageBox.Show(sTitle & "の支払締切済みです。" & vbCrLf & "削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Else
                                            MessageBox.Show(sTitle & "の支払締切済み、支払書発行済みです。" & vbCrLf & "削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End If
                                    End If
                                Else
                                    '締め後の入力が「許可」でなかった場合
                                    If Not (gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then
                                        '削除を禁ずる
                                        m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                        If m_Sirsk.CHU_PRN_FL = genmChuPrnFl.Common Then
                                            MessageBox.Show(sTitle & "の支払締切済みですので削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Else
                                            MessageBox.Show(sTitle & "の支払締切済みですので削除できません。" & vbCrLf & "支払書は未発行です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End If
                                    End If
                                End If
                            Case Else
                                If Not (gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then '支払締め後の入力が「許可」でなかった場合
                                    '削除を禁ずる
                                    m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                                    MessageBox.Show(sTitle & "の支払締切済みです。" & vbCrLf & "削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                        End Select

                    End If

                    '該当データが転送済みかどうかチェック
                    If m_ShaNew.TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso Not (gunyTENKIKYOKA_KBN = FKDef.genmKyokaKbn.Ari) Then
                        m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                        MessageBox.Show("指定されたデータは転記済みのため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    ' This is the only restriction in the delete branch that shows the form first
                    ' in quick edit.
                    If m_Sirsk.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then
                        m_GamenKyoka.DbKousin = False           'DB更新を不許可モードにする
                        If PI_IsQuickEdit Then
                            MyBase.Show()    'ShowDialogで表示していれば、ここでDB表示
                        End If
                        MessageBox.Show("指定されたデータは、支払先の使用区分が「使用しない」に設定されているため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

            End Select

            '---------------------------------------------------
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

' Both the GoTo exits and the Catch path arrive here with rtn still -255. On the Catch path,
' PO_ErrMsg holds the exception text with this class and method name.
ErrCheck_Edit_1_Err:

        Return rtn

    End Function

End Class
