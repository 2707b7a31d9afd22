' Runs an entry screen that shows help text for the focused control or grid cell and moves the
' form through its entry modes. The mode 1 methods (Add_1, Edit_1) clear the key area and pick
' where focus goes. The mode 2 methods (Add_2, Edit_2, QuickEdit_2) validate the key, fill the
' header from m_SirNew, load the grid and totals, and only then call SubChangeMode. QuickEdit_2
' passes through mode 1 itself, taking a data number as its argument. Each mode method collects an
' error text in strMsg and shows it from Finally, after the focus has been placed.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    '****************************************************************************
    '*【機能】　次に入力すべきコントロールを設定する
    '*【戻値】　無し
    '****************************************************************************
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                Optional ByVal PI_Row As Integer = -1, _
                Optional ByVal PI_Col As Integer = -1)
        ' Receives the grid field id from GetSpdFldIdx and is used only in the Case Else branch,
        ' so it stays 0 for every named control.
        Dim intGetField As Integer
        ' The label is cleared first so that any case with no text leaves it blank instead of
        ' keeping the previous control's help. This covers F10, F11, the total column and any
        ' unmatched grid field.
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の輸出入経費伝票の伝票Noを入力します"
            Case txtSirskCd.Name
                lblSetumei.Text = "【仕入先コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            ' Controls are matched by their Name string, so two boxes that share one message are
            ' listed in one Case.
            Case txtSirskNm1.Name, txtSirskNm2.Name
                lblSetumei.Text = "【仕入先名１～２】仕入先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"
            Case chkKeijoFl.Name
                lblSetumei.Text = "【仕入計上】チェックONで仕入として計上されます"
            Case txtDenYmd.Name
                lblSetumei.Text = "【仕入日】必須項目です"
            Case txtSimeYmd.Name
                lblSetumei.Text = "【支払締日】仕入日に応じて自動設定されます。必須項目です"
            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により仕入先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm1.Name, txtTekiNm2.Name
                lblSetumei.Text = "【摘要１～２】摘要コード入力時にマスタの内容で自動設定されます"
            Case pnlGenkakeFl.Name
                lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case txtSirDenNo.Name
                lblSetumei.Text = "【仕入伝票No】配賦対象の仕入伝票の伝票Noを入力します"
            Case btnSaihaifu.Name
                lblSetumei.Text = "【再配賦】明細の配賦金額を自動再計算します（重量での按分計算となります）"
            Case txtZei.Name, _
                    txtZei2.Name, _
                    txtZei3.Name
                lblSetumei.Text = "【消費税】消費税額を入力します"
            Case cboKazei.Name, _
                    cboKazei2.Name, _
                    cboKazei3.Name
                lblSetumei.Text = "【税区分】税区分を指定します。"
            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。" & _
                                "最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            ' This empty branch leaves the label blank for F10 and F11.
            Case btnF10.Name, _
                 btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                ' Any name not listed above is treated as the grid. PI_Row and PI_Col are looked
                ' up in m_SpdInfo to find which field sits under that cell. These two arguments
                ' are read only here and are ignored for the named controls.
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intGetField, 0)
                Select Case intGetField
                    ' The allocation total column gets no help text, so the label stays empty.
                    Case fldId.HAIFU_KIN_GOKEI
                    Case fldId.DENKU_RM, fldId.HIN_CD, fldId.HIN_NM1, fldId.KIKAKU, fldId.KIN, fldId.LOT_NO, fldId.LOT_RENBAN, fldId.JUR, fldId.SUR
                        ' These read-only detail columns share one message, and only the title
                        ' inside the brackets changes. For example, fldId.JUR gives
                        ' "【重量】指定した配賦先伝票の明細情報です".
                        Dim strTitle As String = ""
                        Select Case intGetField
                            Case fldId.DENKU_RM : strTitle = "伝区"
                            Case fldId.HIN_CD : strTitle = "商品コード"
                            Case fldId.HIN_NM1 : strTitle = "品名"
                            ' The title for the KIKAKU column comes from the shared FK01 setting
                            ' instead of fixed text.
                            Case fldId.KIKAKU : strTitle = FK01.gstrKIKAKU_TITLE
                            Case fldId.LOT_NO : strTitle = "LOTNO"
                            Case fldId.LOT_RENBAN : strTitle = "LOT連番"
                            Case fldId.JUR : strTitle = "重量"
                            Case fldId.SUR : strTitle = "数量"
                            Case fldId.KIN : strTitle = "金額"
                        End Select
                        lblSetumei.Text = "【" & strTitle & "】指定した配賦先伝票の明細情報です"
                    Case fldId.HAIFU_KIN_KANZEI
                        lblSetumei.Text = "【配賦(関税)】再配賦ボタンをクリックすると関税が金額按分で配賦されます。手入力できます。"
                    Case fldId.HAIFU_KIN_SYOKEIHI
                        lblSetumei.Text = "【配賦(諸経費)】再配賦ボタンをクリックすると諸経費が金額按分で配賦されます。手入力できます。"
                    Case fldId.HAIFU_KIN_SONOTA
                        lblSetumei.Text = "【配賦(その他)】再配賦ボタンをクリックするとその他が金額按分で配賦されます。手入力できます。"
                End Select
        End Select
    End Sub
    '****************************************************************************
    '*【機能】　画面モードを入力(1)に設定する
    '*【戻値】　無し
    '****************************************************************************
    Private Sub SubModeAdd_1()
        Dim strMsg As String = "" '「終了時のエラー処理」で使用するので初期化必須
        ' Stays empty when slip numbers are typed by hand. Otherwise it holds the number returned
        ' in m_Saiban.DEN_NO.
        Dim strNextDenNo As String = ""
        ' The Try block only chooses the focus target, and the Finally block moves focus to it.
        ' This lets focus still be placed after Exit Try or an exception.
        Dim cntlDest As System.Windows.Forms.Control = Nothing
        Try

            ' A True return is treated as failure. Exit Try skips the reset and the mode change,
            ' and Finally shows whatever text is in strMsg.
            If FK01.FK01_GetSaiban(False, _
                        "1", _
                        m_KjnDate.DefaultDenYmd, _
                        m_Saiban.SAIBANHOU, _
                        m_Saiban.DATA_NO, _
                        m_Saiban.DEN_NO, _
                        strMsg, _
                        m_Saiban.MIN_NO, _
                        m_Saiban.MAX_NO) Then
                '********************* 終了*********************
                Exit Try
                '************************************************
            End If
            ' With the Nyuryoku numbering method the user types the number, so the box is left
            ' empty and focused. With any other method the number is filled in, and focus skips to
            ' the radio button that is currently checked.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                strNextDenNo = ""
                cntlDest = txtDenNo
            Else
                strNextDenNo = m_Saiban.DEN_NO
                If radHaifu_Sir.Checked Then
                    cntlDest = radHaifu_Sir
                Else
                    cntlDest = radHaifu_Uri
                End If
            End If


            ' Clears the target key, supplier, closing-date arguments and payee so that nothing
            ' from the previous slip carries into the new one. SubModeEdit_1 repeats the same
            ' reset.
            m_Target.Initialize()
            With txtDenNo
                .Text = strNextDenNo
                ' Modified is reset after the Text is assigned, so the box starts in the unedited
                ' state.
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

            ' The mode switch comes last, after all key state has been reset.
            Call SubChangeMode(MyMode.Add_1) '画面モード変更

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name.
            Dim stkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                stkFrame.GetMethod.Name
        Finally
            ' This inner Try swallows errors from Show and Focus so that the message box below is
            ' still reached.
            Try
                Call Me.Show()
                ' Falls back to the next control inside pnlKey when no target was chosen or the
                ' target is disabled.
                If cntlDest Is Nothing = False AndAlso cntlDest.Enabled = True Then
                    cntlDest.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                cntlDest = Nothing
            Catch ex As Exception

            End Try
            ' This is the only place the message is shown, and it runs after focus has been set.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '****************************************************************************
    '*【機能】　画面モードを修正(1)又は削除(1)に設定する
    '*【戻値】　無し
    '****************************************************************************
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)
        Dim strMsg As String = "" '「終了時のエラー処理」で使用するので初期化必須
        Dim cntlDest As System.Windows.Forms.Control = Nothing
        Try
            ' The key area is reset only when entering from a mode other than Edit_1 or Delete_1.
            ' Switching from Edit_1 to Delete_1 therefore keeps the slip number and supplier
            ' already entered.
            If m_Mode <> MyMode.Edit_1 AndAlso _
                m_Mode <> MyMode.Delete_1 Then
                m_Target.Initialize()
                With txtDenNo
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
            End If
            ' Focus always goes to the slip number, because an existing slip is chosen by its
            ' number in both edit and delete.
            cntlDest = txtDenNo
            Call SubChangeMode(PI_Mode) '画面モード変更

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                stkFrame.GetMethod.Name
        Finally
            Try
                Call Me.Show()
                If cntlDest Is Nothing = False AndAlso cntlDest.Enabled = True Then
                    cntlDest.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                cntlDest = Nothing
            Catch ex As Exception

            End Try
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '****************************************************************************
    '*【機能】　画面モードを入力(2)に設定する
    '*【戻値】　無し
    '****************************************************************************
    Private Sub SubModeAdd_2()
        Dim strMsg As String = "" '「終了時のエラー処理」で使用するので初期化必須
        Dim cntlDest As System.Windows.Forms.Control = Nothing
        Dim strSimeYmd As String = ""
        Try
            ' The form is disabled while loading to block input, and Finally sets Enabled back to
            ' True on every path.
            Me.Enabled = False
            ' This clears the holders for the old slip and its allocation data, because a new slip
            ' has none.
            Call HensuuClear_On_DataInput()
            m_SirOld.Initialize()
            m_HaifusakiOld.Initialize()
            m_HaifusakiOld_Uri.Initialize()

            'エラーチェック(1)
            If ErrCheck_Add_1(cntlDest, strMsg) Then
                '********************* 終了*****************************
                Exit Try
                '*****************************************************
            End If

            ' The date display format follows the closing type of the supplier read during the key
            ' check.
            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
            With m_SirNew
                ' The checked radio button decides the slip type: radHaifu_Sir gives ImportCost,
                ' and anything else gives ExportCost.
                If radHaifu_Sir.Checked Then
                    .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost
                Else
                    .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ExportCost
                End If
                .KEIJO_FL = FKDef.genmKeijoFl.Sumi
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                ' The closing date is derived from the default slip date, the supplier's closing
                ' type and the closing-date arguments, and is returned in strSimeYmd.
                Call FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Sirsk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, strSimeYmd)
                .SIME_YMD = strSimeYmd
                ' The operator setting decides the initial person in charge: either the logged-in
                ' user or the supplier's sales contact.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If
                .GOTANTOU = m_Sirsk.GOTANTOU.Trim
                .TIKU_CD = m_Sirsk.TIKU_CD
                .TUKA_CD = m_Sirsk.TUKA_CD
                ' The rate starts at 1 for every new slip.
                .RATE = 1
            End With


            ' Copies m_SirNew into the header controls. A True return stops before the grid and
            ' the mode change.
            If SetHd_FromStruct(m_SirNew, strMsg) Then
                '********************* 終了*****************************
                Exit Try
                '*****************************************************
            End If
            Call GetMeisaiHaifuKin()

            ' A new slip starts with no detail rows, so totals are recomputed from an empty grid.
            spd1_Main.Rows.Count = 0
            Call RefreshTotal()

            Call SubChangeMode(MyMode.Add_2) '画面モード変更

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                stkFrame.GetMethod.Name
        Finally
            Enabled = True
            Try
                If cntlDest Is Nothing = False AndAlso cntlDest.Enabled = True Then
                    cntlDest.Focus()
                Else
                    ' Mode 2 works in the header, so the fallback focus searches pnlHd instead of
                    ' pnlKey.
                    Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                cntlDest = Nothing
            Catch ex As Exception

            End Try
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '****************************************************************************
    '*【機能】　画面モードを修正(2)又は削除(2)に設定する
    '*【戻値】　無し
    '****************************************************************************
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        Dim intErrChk As Integer
        Dim strMsg As String = "" '「終了時のエラー処理」で使用するので初期化必須
        Dim cntlDest As System.Windows.Forms.Control = Nothing
        Try
            Me.Enabled = False
            Call HensuuClear_On_DataInput()
            m_SirOld.Initialize()
            m_HaifusakiOld.Initialize()
            m_HaifusakiOld_Uri.Initialize()

            ' And binds tighter than Or, so this reads (Edit_2 and no edit right) or Delete_2.
            ' Both sides are always evaluated. For example, Delete_2 with the edit right granted
            ' still sets EditValue to False.
            If PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False Or _
               PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False
                End With
            End If
            ' A nonzero result stops the load, and cntlDest and strMsg are passed in so the check
            ' can affect focus and the message. QuickEdit_2 calls the same check with True instead
            ' of False.
            intErrChk = ErrCheck_Edit_1(cntlDest, strMsg, False)
            Select Case intErrChk
                Case 0
                Case Else
                    '********************* 終了*****************************
                    Exit Try
                    '*****************************************************
            End Select

            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
            intErrChk = SetHd_FromStruct(m_SirNew, strMsg)
            Select Case intErrChk
                Case 0
                Case Else
                    '********************* 終了*****************************
                    Exit Try
                    '*****************************************************
            End Select

            Call GetMeisaiHaifuKin()

            ' The grid is filled from the purchase-side list or the sales-side list, matching the
            ' checked allocation radio button.
            If radHaifu_Sir.Checked Then
                intErrChk = SetSpdFromList(m_HaifusakiOld.Bd, strMsg)
            Else
                intErrChk = SetSpdFromList_Uri(m_HaifusakiOld_Uri.Bd, strMsg)
            End If
            Select Case intErrChk
                Case 0
                Case Else
                    '********************* 終了*****************************
                    Exit Try
                    '*****************************************************
            End Select

            ' Totals are recomputed only after the grid holds the loaded rows.
            Call RefreshTotal()

            Call SubChangeMode(PI_Mode) '画面モード変更

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                stkFrame.GetMethod.Name
        Finally
            Enabled = True
            Try
                If cntlDest Is Nothing = False AndAlso cntlDest.Enabled = True Then
                    cntlDest.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                cntlDest = Nothing
            Catch ex As Exception

            End Try
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '****************************************************************************
    '*【機能】　前伝票になった場合の画面モードを修正(2)又は削除(2)に設定する
    '*【戻値】　無し
    '****************************************************************************
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, ByVal PI_Mode As MyMode)
        Dim intErrChk As Integer
        Dim strMsg As String = "" '「終了時のエラー処理」で使用するので初期化必須
        Dim cntlDest As System.Windows.Forms.Control = Nothing
        Dim blnOK As Boolean = False
        Try
            Me.Enabled = False
            Call HensuuClear_On_DataInput()
            m_SirOld.Initialize()
            m_HaifusakiOld.Initialize()
            m_HaifusakiOld_Uri.Initialize()

            '画面モード(1)へ移行 ------------------------------------:
            Select Case PI_Mode
                ' First moves to the matching mode 1, as the normal flow would. The slip is then
                ' identified by the DATA_NO argument instead of a typed number.
                Case MyMode.Edit_2
                    Call SubChangeMode(MyMode.Edit_1)
                Case Else
                    Call SubChangeMode(MyMode.Delete_1)
            End Select
            m_Target.DATA_NO = PI_DataNo
            ' Edit without the edit right turns off both value editing and database update. Delete
            ' always turns off value editing and allows the update only with the delete right.
            Select Case PI_Mode
                Case MyMode.Edit_2
                    If m_Kengen.Edit = False Then
                        With m_GamenKyoka
                            .EditValue = False
                            .DbKousin = False
                        End With
                    End If
                Case Else
                    With m_GamenKyoka
                        .EditValue = False
                        .DbKousin = m_Kengen.Delete
                    End With
            End Select

            ' The form is shown before the check runs, so it is visible even when it was opened
            ' straight into this mode.
            If Me.Visible = False Then
                Call Me.Show()
            End If

            intErrChk = ErrCheck_Edit_1(cntlDest, strMsg, True)
            Select Case intErrChk
                Case 0
                Case Else
                    '********************* 終了*****************************
                    Exit Try
                    '*****************************************************
            End Select

            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
            intErrChk = SetHd_FromStruct(m_SirNew, strMsg)
            Select Case intErrChk
                Case 0
                Case Else
                    '********************* 終了*****************************
                    Exit Try
                    '*****************************************************
            End Select


            Call GetMeisaiHaifuKin()

            If radHaifu_Sir.Checked Then
                intErrChk = SetSpdFromList(m_HaifusakiOld.Bd, strMsg)
            Else
                intErrChk = SetSpdFromList_Uri(m_HaifusakiOld_Uri.Bd, strMsg)
            End If
            Select Case intErrChk
                Case 0
                Case Else
                    '********************* 終了*****************************
                    Exit Try
                    '*****************************************************
            End Select

            Call RefreshTotal()

            Call SubChangeMode(PI_Mode) '画面モード変更

            ' Set only after every step has succeeded. Finally branches on it, so an error code or
            ' an exception both take the failure path.
            blnOK = True


        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                stkFrame.GetMethod.Name
        Finally
            If blnOK = True Then
                Enabled = True
                Call Me.Show()
                Try
                    If cntlDest Is Nothing = False AndAlso cntlDest.Enabled = True Then
                        cntlDest.Focus()
                    Else
                        Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                    End If
                    cntlDest = Nothing
                Catch ex As Exception

                End Try
            Else
                ' On failure the screen goes to InitErr and focus goes to btnF12, the exit button
                ' according to its help text.
                Call SubChangeMode(MyMode.InitErr) '画面モード変更
                Enabled = True
                Call Me.Show()
                Try
                    btnF12.Focus()
                Catch ex As Exception
                End Try
                ' Makes sure the form is visible before the message box is raised over it.
                If Me.Visible = False Then
                    Call Me.Show()
                End If
                ' Only the failure path shows strMsg. The success path above shows no message.
                If strMsg <> "" Then
                    System.Windows.Forms.MessageBox.Show(strMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If
        End Try
    End Sub

End Class
