' Validates customer master entry, both row by row in the spdMaster grid and for the
' single-customer edit fields. Three row checks each read an accounting-link code from column 113,
' 114 or 115. Each asks m_clsToksk whether another customer already uses that code, and otherwise
' searches the caller's list of checked rows for the same code on a different row, letting the
' user accept a duplicate. Those row checks write the current row and code into m_targetHjo before
' FindIndex runs, because FindSameHjoIdx compares every list entry against that shared field.
' FncErrCheckKobetu tests the edit fields one after another and stops at the first failure. Every
' method returns 0 only when it reaches the end of its Try block, and -255 otherwise, with any
' message shown from Finally.
Option Explicit On
Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001
    ''' <summary>
    ''' 弥生補助（摘要）チェック・未使用登録
    ''' </summary>
    ''' <param name="PI_RowIdx">行番号</param>
    ''' <param name="PI_HjoList">チェック済み行情報リスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        ' Any text here when the Try ends is shown as an error by Finally, whether it was set by
        ' the Catch block or left by the master check it is passed to.
        Dim strMsgErr As String = ""
        Dim intRtn As Integer
        Dim strUseToksk As String = ""
        Dim targetIdx As Integer
        ' Stays -255 on every early Exit Try, including when the user answers No, so the caller
        ' sees a failure; only the end of the With block sets 0.
        Dim FncRtn As Integer = -255            '戻り値用

        Try

            With spdMaster.ActiveSheet
                ' m_targetHjo is a form field rather than a local because FindSameHjoIdx reads it
                ' as the FindIndex predicate; it must hold this row's index and code before the
                ' list search runs.
                m_targetHjo = New hjoCheck      '初期化
                ' The code comes from column 113, while the customer code passed alongside it
                ' comes from column m_cdCol of the same row.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 113).Text    '対象行のデータを取得
                m_targetHjo.rowIdx = PI_RowIdx

                '弥生回収方法チェック
                intRtn = MDL_M32_Main.m_clsToksk.FncCheckYayoiHjo(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                                m_targetHjo.hjoCd, strUseToksk, strMsgErr)

                ' -100 means the master check found the code under another customer, whose name
                ' comes back in strUseToksk; any other negative value fails the check, and
                ' non-negative values go on to the on-screen duplicate search.
                If intRtn = -100 Then
                    '既に存在する得意先の弥生補助と同じ
                    Me.Enabled = True
                    ' The form is enabled and the grid focused only while the question is open;
                    ' after Yes the editor is hidden and the form disabled again, while No leaves
                    ' it enabled and returns -255.
                    Me.ActiveControl = spdMaster
                    '確認メッセージ
                    ShowEditor(PI_RowIdx, 113)
                    ' Button2 is the default, so pressing Enter answers No and the row fails.
                    If MessageBox.Show("弥生補助「" & Me.m_targetHjo.hjoCd & "」は他の得意先「" & strUseToksk _
                                       & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                       , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    Else
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                ElseIf intRtn < 0 Then
                    Exit Try
                Else
                    '同じ画面上で既に使用された中に同じコードがないかチェック
                    targetIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' FindIndex returns the first entry that has a different rowIdx and an equal
                    ' hjoCd, so this row's own entry never matches. Example: the list holds {row
                    ' 3, "A01"} and row 7 also has "A01"; checking row 7 gives index 0, and the
                    ' prompt names row 3 by the text of its columns 2 and 6. An empty code matches
                    ' other empty codes in the same way. PI_HjoList is only read here, so its
                    ' entries must already be in it.
                    If targetIdx <> -1 Then
                        '既に上の行で同じ得意先が存在する場合
                        strUseToksk = .Cells(PI_HjoList(targetIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(targetIdx).rowIdx, 6).Text
                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        '確認メッセージ
                        ShowEditor(PI_RowIdx, 113)
                        If MessageBox.Show("弥生補助「" & Me.m_targetHjo.hjoCd & "」は他の得意先「" & strUseToksk _
                                           & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                           , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Try
                        Else
                            HideEditor(True)
                            Me.Enabled = False
                        End If
                    End If
                End If

            End With

            ' Reached after a Yes or when no duplicate exists, so a pass may still carry a
            ' duplicate the user accepted.
            FncRtn = 0              '正常終了

        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is this method's own frame, so the message
            ' names this class and method.
            Dim st As New System.Diagnostics.StackTrace()               'メソッドの呼び出し元をたどれるようにする
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)    '直接の呼び出し元のスタックフレームをみる
            strMsgErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' Runs on both the normal and the exception path, so an exception and a message left
            ' by the master check are shown in the same OK dialog before the return value is
            ' handed back.
            If strMsgErr <> "" Then
                MessageBox.Show(strMsgErr, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn

    End Function

    ''' <summary>
    ''' 行番号比較
    ''' </summary>
    ''' <param name="item"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FindSameHjoIdx(ByVal item As MiteRio.CustomerEntryForm.hjoCheck) As Boolean
        '行が異なる、コードが同じ
        Return (item.rowIdx <> Me.m_targetHjo.rowIdx) And (item.hjoCd = Me.m_targetHjo.hjoCd)
    End Function


    ''' <summary>
    ''' 奉行取引先チェック・未使用登録
    ''' </summary>
    ''' <param name="PI_RowIdx">行番号</param>
    ''' <param name="PI_HjoList">チェック済み行情報リスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        ' Same flow as the Yayoi row check, but on column 114 through FncCheckBugyoTorisk; it
        ' overwrites the same m_targetHjo field.
        Dim strMsgErr As String = ""
        Dim intRtn As Integer
        Dim strUseToksk As String = ""
        Dim targetIdx As Integer
        Dim FncRtn As Integer = -255            '戻り値用

        Try

            With spdMaster.ActiveSheet
                m_targetHjo = New hjoCheck      '初期化
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 114).Text    '対象行のデータを取得
                m_targetHjo.rowIdx = PI_RowIdx

                '奉行取引先チェック
                intRtn = MDL_M32_Main.m_clsToksk.FncCheckBugyoTorisk(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                                    m_targetHjo.hjoCd, strUseToksk, strMsgErr)

                ' -100 is a duplicate under another customer and triggers the confirmation; other
                ' negative values fail without a prompt.
                If intRtn = -100 Then
                    '既に存在する得意先の奉行補助と同じ
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    '確認メッセージ
                    ShowEditor(PI_RowIdx, 114)
                    If MessageBox.Show("奉行取引先「" & Me.m_targetHjo.hjoCd & "」は他の得意先「" & strUseToksk _
                                       & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                       , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    Else
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                ElseIf intRtn < 0 Then
                    Exit Try
                Else
                    '同じ画面上で既に使用された中に同じコードがないかチェック
                    targetIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' The predicate compares codes without regard to column, so the list passed in
                    ' should hold only codes taken from column 114 for this check.
                    If targetIdx <> -1 Then
                        '既に上の行で同じ得意先が存在する場合
                        strUseToksk = .Cells(PI_HjoList(targetIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(targetIdx).rowIdx, 6).Text
                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        '確認メッセージ
                        ShowEditor(PI_RowIdx, 114)
                        If MessageBox.Show("奉行取引先「" & Me.m_targetHjo.hjoCd & "」は他の得意先「" & strUseToksk _
                                           & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                           , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Try
                        Else
                            HideEditor(True)
                            Me.Enabled = False
                        End If
                    End If
                End If

            End With

            ' Reached after a Yes or when no duplicate exists.
            FncRtn = 0              '正常終了

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()               'メソッドの呼び出し元をたどれるようにする
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)    '直接の呼び出し元のスタックフレームをみる
            strMsgErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strMsgErr <> "" Then
                MessageBox.Show(strMsgErr, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn

    End Function


    ''' <summary>
    ''' 大蔵大臣補助チェック・未使用登録
    ''' </summary>
    ''' <param name="PI_RowIdx">行番号</param>
    ''' <param name="PI_HjoList">チェック済み行情報リスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        ' Same flow as the other two row checks, on column 115 through FncCheckDaijinHjo.
        Dim strMsgErr As String = ""
        Dim intRtn As Integer
        Dim strUseToksk As String = ""
        Dim targetIdx As Integer
        Dim FncRtn As Integer = -255            '戻り値用

        Try

            With spdMaster.ActiveSheet
                m_targetHjo = New hjoCheck      '初期化
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 115).Text    '対象行のデータを取得
                m_targetHjo.rowIdx = PI_RowIdx

                '大蔵大臣補助チェック
                intRtn = MDL_M32_Main.m_clsToksk.FncCheckDaijinHjo(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                                    m_targetHjo.hjoCd, strUseToksk, strMsgErr)

                ' -100 is a duplicate under another customer; other negative values fail without a
                ' prompt.
                If intRtn = -100 Then
                    '既に存在する得意先の大蔵大臣補助と同じ
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    '確認メッセージ
                    ShowEditor(PI_RowIdx, 115)
                    If MessageBox.Show("大蔵大臣補助「" & Me.m_targetHjo.hjoCd & "」は他の得意先「" & strUseToksk _
                                       & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                       , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    Else
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                ElseIf intRtn < 0 Then
                    Exit Try
                Else
                    '同じ画面上で既に使用された中に同じコードがないかチェック
                    targetIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' As in the other row checks, the list should hold only column 115 codes,
                    ' because FindSameHjoIdx compares hjoCd alone.
                    If targetIdx <> -1 Then
                        '既に上の行で同じ得意先が存在する場合
                        strUseToksk = .Cells(PI_HjoList(targetIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(targetIdx).rowIdx, 6).Text
                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        '確認メッセージ
                        ShowEditor(PI_RowIdx, 115)
                        If MessageBox.Show("大蔵大臣補助「" & Me.m_targetHjo.hjoCd & "」は他の得意先「" & strUseToksk _
                                           & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                           , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Try
                        Else
                            HideEditor(True)
                            Me.Enabled = False
                        End If
                    End If
                End If

            End With

            ' Reached after a Yes or when no duplicate exists.
            FncRtn = 0              '正常終了

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()               'メソッドの呼び出し元をたどれるようにする
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)    '直接の呼び出し元のスタックフレームをみる
            strMsgErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strMsgErr <> "" Then
                MessageBox.Show(strMsgErr, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn

    End Function


    ''' <summary>
    ''' 個別チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckKobetu() As Integer
        ' The checks run in a fixed order, and the first failing one sets strMsgErr and focus and
        ' then leaves through Exit Try, so the order decides which field the user is sent to
        ' first.
        Dim intRtn As Integer
        Dim strMsgErr As String = ""
        ' A separate CLS_M32_Toksk on gcnnMain serves only the existence lookup; every other check
        ' goes through m_clsToksk.
        Dim cls As New CLS_M32_Toksk(gcnnMain)
        ' Stays -255 unless the last line of the Try block is reached.
        Dim intRtnKobetu As Integer = -255

        Try

            '新規登録の場合、既に登録されていないかチェック
            If (lblMode.Text = "新規") Then
                ' In new mode, a return of 0 means the code was found under any usage state
                ' (defFindSiyoKbn.All), which blocks registration; a negative value is a lookup
                ' failure, and other values let the check continue.
                intRtn = cls.GetOneToksk(txtCd.Text, strMsgErr, MstDef.defFindSiyoKbn.All)
                If intRtn < 0 Then
                    Exit Try

                ElseIf intRtn = 0 Then
                    strMsgErr = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                "画面に同じｺｰﾄﾞの得意先が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = txtCd
                    Exit Try
                End If

                ' -100 from CheckCd_Lower gets a fixed message about a code that differs only in
                ' letter case; other negative values keep whatever strMsgErr holds.
                intRtn = m_clsToksk.CheckCd_Lower(txtCd.Text, strMsgErr)
                If intRtn < 0 Then
                    If intRtn = -100 Then
                        strMsgErr = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If
                    Exit Try
                End If
            End If

            '子得意先使用チェック（新規登録時も）
            If (lblMode.Text = "修正") Then
                ' Applies only in edit mode, when the stored record is a parent (OYA_FL = Oya) but
                ' the parent box is now cleared; -100 means other customers name this one as their
                ' billing target, and their names are listed in the message.
                If (ParentAccountCheck.Checked = False) And (m_clsToksk.myData.OYA_FL = genmOyaFl.Oya) Then
                    Dim strParentNms As String = ""
                    intRtn = m_clsToksk.FncCheckOyaSiyo(txtCd.Text, strParentNms, strMsgErr)
                    If intRtn < 0 Then
                        If intRtn = -100 Then
                            strMsgErr = "この得意先は" & vbCrLf & strParentNms & vbCrLf & "で請求先に指定されています" & vbCrLf & _
                                        "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                            Me.ActiveControl = ParentAccountCheck
                        End If
                        Exit Try
                    End If
                End If
            End If

            'エラーチェック
            If (Trim(txtNm1.Text) = "") Then
                strMsgErr = "得意先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Try
            End If
            If (Trim(txtRm.Text) = "") Then
                strMsgErr = "得意先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Try
            End If
            ' Unlike its neighbours, the sales-rep code is not trimmed, so a value made only of
            ' spaces passes here.
            If (txtEigTntCd.Text = "") Then
                strMsgErr = "営業担当者を入力して下さい。"
                Me.ActiveControl = txtEigTntCd
                Exit Try
            End If
            If Trim(txtTukaCd.Text) = "" Then
                strMsgErr = "通貨を入力して下さい。"
                Me.ActiveControl = txtTukaCd
                Exit Try
            End If

            ' A parent bills itself, so its billing code is overwritten with its own code; a
            ' non-parent must name a different, non-empty customer code.
            If (ParentAccountCheck.Checked = True) Then
                SequenceCodeBox.Text = txtCd.Text
            Else
                If (SequenceCodeBox.Text = "") Then
                    strMsgErr = "請求先を指定してください。"
                    Me.ActiveControl = SequenceCodeBox
                    Exit Try
                ElseIf txtCd.Text = SequenceCodeBox.Text Then
                    strMsgErr = "この得意先を請求先として使用する場合は「" & ParentAccountCheck.Text & "」をチェックONしてください" & vbCrLf & _
                                "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                    Me.ActiveControl = ParentAccountCheck
                    Exit Try

                End If
            End If

            ' This only warns. Answering No sends focus to the closing-type radio or the tax
            ' combo, and the method fails with no message because strMsgErr stays empty.
            If radGaikoku_Yes.Checked = True Then                                                               '海外がYes
                If radSimeTudo.Checked = False OrElse CInt(cboTaxProcFl.SelectedItem.Tag) <> 9 Then                 '都度以外or外税（0）のとき
                    If MessageBox.Show("この得意先は海外の設定ですが「税処理区分＝税計算なし」「締切形式＝都度」になっていません。よろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        If radSimeTudo.Checked = False Then
                            If radSimeTuki.Checked = True Then
                                Me.ActiveControl = radSimeTuki
                            Else
                                Me.ActiveControl = radSimeSyu
                            End If
                        Else
                            Me.ActiveControl = cboTaxProcFl
                        End If
                        Exit Try
                    End If
                End If
            End If

            ' Per-transaction closing with a tax item Tag of 0 is rejected outright, unlike the
            ' overseas case, which only asks.
            If radSimeTudo.Checked = True And CInt(cboTaxProcFl.SelectedItem.Tag) = 0 Then                        '都度請求かつ税処理区分が「請求時外税」
                strMsgErr = "都度請求の場合、税処理区分で請求時外税は選択できません"
                Me.ActiveControl = cboTaxProcFl
                Exit Try
            End If


            '親の場合
            If (ParentAccountCheck.Checked = True) Then
                ' Closing days must rise strictly, and "0" in day 2 or day 3 marks it as unused.
                ' Example: 10, 20, 0 passes; 20, 10, 0 fails; 20, 0, 15 fails because Max(20, 0) =
                ' 20 is not below 15.
                If radSimeTuki.Checked = True Then
                    '月締の場合
                    If (cboSimeYmd2.Text <> "0" And CInt(cboSimeYmd1.Text) >= CInt(cboSimeYmd2.Text)) _
                        Or (cboSimeYmd3.Text <> "0" And Math.Max(CInt(cboSimeYmd1.Text), CInt(cboSimeYmd2.Text)) >= CInt(cboSimeYmd3.Text)) Then

                        strMsgErr = "締日は　締日1＜締日2＜締日3　でなければいけません"
                        Me.ActiveControl = cboSimeYmd1
                        Exit Try
                    End If
                ElseIf radSimeSyu.Checked = True Then
                    '週間締めの場合はチェックは不要
                End If

                ' The remaining parent checks split on closing type: monthly or weekly closing
                ' needs a collection code for each closing, and any other type needs a single code
                ' in AllCollectorCodeBox.
                If radSimeTuki.Checked = True Or radSimeSyu.Checked = True Then

                    '月締/週間締の場合回収方法（月）が指定されていれば決算日（日）も指定されていること
                    '                                回収方法（日）が指定されていれば決算日（月）も指定されていること
                    If cboChuketM.SelectedIndex <> 0 Then
                        If cboChuketD.SelectedIndex = 0 Then
                            strMsgErr = "中間決算日を指定してください"
                            Me.ActiveControl = cboChuketD
                            Exit Try
                        End If
                    Else
                        '日付に（なし）が指定されていて月が回収方法が設定されると日付は同じだけ登録されるの対応
                        cboChuketD.SelectedIndex = 0
                    End If

                    If cboHonketM.SelectedIndex <> 0 Then
                        If cboHonketD.SelectedIndex = 0 Then
                            strMsgErr = "本決算日を指定してください"
                            Me.ActiveControl = cboHonketD
                            Exit Try
                        End If
                    Else
                        cboHonketD.SelectedIndex = 0
                    End If

                    '回収方法に「なし」が選択されていると月日コードだけ入り「なし」と解釈されてしまうのが判断できないので「」(なし)も判断できるようにする
                    If cboChuketM.SelectedIndex <> 0 And cboHonketM.SelectedIndex <> 0 Then
                        If cboChuketM.SelectedIndex = cboHonketM.SelectedIndex Then
                            strMsgErr = "中間決算と本決算の月が同じです。別の月を指定してください"
                            Me.ActiveControl = cboChuketM
                            Exit Try
                        End If
                    End If

                    ' Each used closing needs its own collection code. Because the intermediate
                    ' day is reset whenever its month is none, testing that day is equivalent to
                    ' testing its month.
                    If (radSimeTuki.Checked = True Or radSimeSyu.Checked = True) And txtKaisyuCd1.Text = "" Then
                        strMsgErr = "締日１の回収方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd1
                        Exit Try
                    End If
                    If cboSimeYmd2.SelectedIndex <> 0 And txtKaisyuCd2.Text = "" Then
                        strMsgErr = "締日２の回収方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd2
                        Exit Try
                    End If
                    If cboSimeYmd3.SelectedIndex <> 0 And txtKaisyuCd3.Text = "" Then
                        strMsgErr = "締日３の回収方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd3
                        Exit Try
                    End If
                    If cboChuketD.SelectedIndex <> 0 And txtChuketKaisyuCd.Text = "" Then
                        strMsgErr = "中間決算の回収方法を指定してください"
                        Me.ActiveControl = txtChuketKaisyuCd
                        Exit Try
                    End If
                    If cboHonketM.SelectedIndex <> 0 And txtHonketKaisyuCd.Text = "" Then
                        strMsgErr = "本決算の回収方法を指定してください"
                        Me.ActiveControl = txtHonketKaisyuCd
                        Exit Try
                    End If
                Else
                    If AllCollectorCodeBox.Text = "" Then
                        strMsgErr = "回収方法を指定してください"
                        Me.ActiveControl = AllCollectorCodeBox
                        Exit Try
                    End If
                End If

                ' Shared by the three accounting-link checks; each call may overwrite it with the
                ' name of the customer already using its code.
                Dim strUseToksk As String = ""

                'キャプチャでFromから直接キーインした場合はValidatorが発生しないのでチェックのタイミングを逃してしまう
                '弥生回収方法チェック    'KOBETU_CHECK側で行わないとキャプチャ出来ないのでここで行う
                If m_canUseYayoi = True And Trim(AccountingRemarkBox.Text) <> "" Then
                    intRtn = m_clsToksk.FncCheckYayoiHjo(txtCd.Text, AccountingRemarkBox.Text, strUseToksk, strMsgErr)
                    If intRtn = -100 Then
                        If MessageBox.Show("弥生補助「" & Me.AccountingRemarkBox.Text & "」は他の得意先「" & strUseToksk _
                                           & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                           ) = DialogResult.No Then
                            Me.ActiveControl = AccountingRemarkBox
                            Exit Try
                        End If
                    ElseIf intRtn < 0 Then
                        Exit Try
                    End If
                End If

                '奉行取引先チェック
                If m_canUseBugyo_i = True And Trim(txtBugyoTorisk.Text) <> "" Then
                    intRtn = m_clsToksk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, strUseToksk, strMsgErr)
                    If intRtn = -100 Then
                        If MessageBox.Show("奉行取引先「" & Me.txtBugyoTorisk.Text & "」は他の得意先「" & strUseToksk _
                                           & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                           ) = DialogResult.No Then
                            Me.ActiveControl = txtBugyoTorisk
                            Exit Try
                        End If
                    ElseIf intRtn < 0 Then
                        Exit Try
                    End If
                End If

                '大蔵大臣補助チェック
                If m_canUseDaijin = True And Trim(ProxyRemarkBox.Text) <> "" Then
                    intRtn = m_clsToksk.FncCheckDaijinHjo(txtCd.Text, ProxyRemarkBox.Text, strUseToksk, strMsgErr)
                    If intRtn = -100 Then
                        If MessageBox.Show("大蔵大臣補助「" & Me.ProxyRemarkBox.Text & "」は他の得意先「" & strUseToksk _
                                           & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                           ) = DialogResult.No Then
                            Me.ActiveControl = ProxyRemarkBox
                            Exit Try
                        End If
                    ElseIf intRtn < 0 Then
                        Exit Try
                    End If

                End If

                ' Both credit end dates are compared as trimmed text, so the order holds only when
                ' both use the same fixed-width format. A temporary end on or after the normal end
                ' is rejected.
                If Trim(Me.txtYsn_t_day.Text) <> "" AndAlso Trim(Me.txtYsn_r_day.Text) <> "" Then
                    If Trim(Me.txtYsn_t_day.Text) <= Trim(Me.txtYsn_r_day.Text) Then         '一番目が二番目日付より小さいか等しいか➔NG
                        strMsgErr = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                        Me.ActiveControl = txtYsn_r_day
                        Exit Try
                    End If
                End If

                'If 自動引落使用する
                If Me.AutoDebitRequiredCheck.Checked Then
                    '自動引落口座を「取引口座」とする
                    If (Me.radJidoHikiKozaFl_KozaCd.Checked) Then
                        'If 自動引落口座の「口座コード」が入力されていない
                        If (Me.AccountCodeBox.Text.Trim() = "") Then
                            ' Debiting through the trading account needs only the account code.
                            strMsgErr = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                            Me.ActiveControl = AccountCodeBox
                            Exit Try
                        End If
                        '自動引落口座を「得意先ごとに登録」とする
                    Else
                        ' A per-customer debit account needs all six bank fields filled, followed
                        ' by trimmed lengths of exactly 4, 3 and 7 characters for the bank, branch
                        ' and account number.
                        If (Me.txtJidoBankCd.Text.Trim() = "") OrElse (Me.txtJidoBankNm.Text.Trim() = "") OrElse (Me.txtJidoSitenCd.Text.Trim() = "") OrElse (Me.txtJidoSitenNm.Text.Trim() = "") OrElse (Me.txtJidoKozaNo.Text.Trim() = "") OrElse (Me.txtJidoMeigi.Text.Trim() = "") Then
                            strMsgErr = "引落口座の情報が抜けています。引落銀行コード～引落口座名義まで全て指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Try
                        End If

                        If (Me.txtJidoBankCd.Text.Trim().Length <> 4) Then
                            strMsgErr = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Try
                        End If

                        If (Me.txtJidoSitenCd.Text.Trim().Length <> 3) Then
                            strMsgErr = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                            Me.ActiveControl = txtJidoSitenCd
                            Exit Try
                        End If

                        If (Me.txtJidoKozaNo.Text.Trim().Length <> 7) Then
                            strMsgErr = "引落口座の口座番号は" & 7 & "桁を指定してください"
                            Me.ActiveControl = txtJidoKozaNo
                            Exit Try
                        End If
                    End If

                    '締日・決算月に回収方法の指定がある場合は回収種別が「口振」かどうかチェック
                    '  振替依頼する場合、回収方法の指定は自動引落で使える（及び、使われる）もの に限る
                    'for 引落日付(コンボ)
                    For i As Integer = 0 To 5
                        'for 各回収方法
                        Dim ctl As Control = Nothing

                        ' Cases 0 to 4 pair each closing day or settlement month with its
                        ' collection-code box and skip unused ones (a day of "0" or blank month
                        ' text); case 5 checks AllCollectorCodeBox only for per-transaction
                        ' closing. CInt on non-numeric day text throws and lands in Catch.
                        Select Case i
                            Case 0
                                If CInt(cboSimeYmd1.Text) = 0 Then
                                    Continue For
                                Else
                                    ctl = Me.txtKaisyuCd1
                                End If

                            Case 1
                                If CInt(cboSimeYmd2.Text) = 0 Then
                                    Continue For
                                Else
                                    ctl = Me.txtKaisyuCd2
                                End If

                            Case 2
                                If CInt(cboSimeYmd3.Text) = 0 Then
                                    Continue For
                                Else
                                    ctl = Me.txtKaisyuCd3
                                End If

                            Case 3
                                If cboChuketM.Text.Trim() = "" Then
                                    Continue For
                                Else
                                    ctl = Me.txtChuketKaisyuCd
                                End If

                            Case 4
                                If cboHonketM.Text.Trim() = "" Then
                                    Continue For
                                Else
                                    ctl = Me.txtHonketKaisyuCd
                                End If

                            Case 5
                                'If 締日・決算月指定なしの場合
                                If (Me.radSimeTudo.Checked = True) Then
                                    ctl = Me.AllCollectorCodeBox
                                Else
                                    Continue For
                                End If
                        End Select

                        '回収方法チェック時の読込回収方法リストに使用回収方法がなかった時は同じキーでSELECT
                        ' チェック処理で使用回収方法マスタチェックは行っているので成功した 且つ 自動引落用なら読込リストに使用回収方法がなかった時のみ
                        Dim lst As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                        ' Each code is looked up again. A nonzero return fails, more than one row
                        ' is rejected, and the single row's first collection type must be Koufuri.
                        ' A zero return with an empty list makes lst(0) throw, which the Catch
                        ' block reports.
                        intRtn = m_clsKaisyu.GetKaisyu(lst, strMsgErr, ctl.Text.Trim(), 0D)

                        If intRtn <> 0 Then
                            strMsgErr = "回収方法マスタのチェックに失敗しました"
                            Me.ActiveControl = ctl
                            Exit Try
                        Else
                            If lst.Count > 1 Then
                                strMsgErr = "振替依頼する得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                                Me.ActiveControl = ctl
                                Exit Try


                            ElseIf lst(0).KAISYU_SYU_FL_1 <> genmKaisyuSyuFl.Koufuri Then
                                strMsgErr = "振替依頼する得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                Me.ActiveControl = ctl
                                Exit Try
                            End If
                        End If

                    Next
                End If
            End If

            ' Reached only after every applicable check has passed or its warning has been
            ' accepted.
            intRtnKobetu = 0


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()               'メソッドの呼び出し元をたどれるようにする
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)    '直接の呼び出し元のスタックフレームをみる
            strMsgErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsgErr <> "" Then
                ' The form is re-enabled before the error is shown so the user can correct the
                ' focused field; a No answer to a warning leaves strMsgErr empty and skips this
                ' block.
                Me.Enabled = True
                MessageBox.Show(strMsgErr, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' 0 lets the caller continue, and -255 covers both errors and declined warnings.
        Return intRtnKobetu
    End Function

End Class
