' Runs a step-by-step wizard that creates a new company's data. SubF11Syori moves forward and
' SubF10Syori moves back through the panel steps held in m_MngPnel; each step shows one of four
' panels, sets the F10/F11 buttons and moves focus. When the step reaches 4 or any other value
' outside the panel cases, SubF11Syori asks for confirmation, calls SetKaisyaData, and puts the
' previous step back if it is still 4. FncErrCheck checks the name, closing date, code and
' copy-master dependencies, and sends the user back to the panel that failed. Each handler catches
' exceptions and shows at most one message box in Finally.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

Imports MiteRio.CtlDef
Imports CompanyRepository

Partial Public Class CompanyAddForm
    Inherits FRM_COM01_001

    '表示中のパネルステップ

    '複写元会社未選択のためチェックを外した時True（複写元会社選択時に再チェックする）


#Region " Private Sub 項目初期化 "
    ''-------------------------------------------------------------------------------
    ''　処理概要：　パネル内全項目クリア
    ''　機能説明：　(InitContainer)
    ''  備　　考：　　なし
    ''-------------------------------------------------------------------------------
    Private Sub InitContainer(ByRef PI_Container As Control)
        ' An empty message means success; the Finally block shows a box only when an error has put
        ' text here.
        Dim strErrMessage As String = ""

        Try
            ' Clears the control tree depth first, so an empty field inside a nested panel is
            ' reset by the same pass.
            For Each ctls As Control In PI_Container.Controls
                Select Case True
                    Case TypeOf ctls Is GcTextBox
                        DirectCast(ctls, GcTextBox).Text = ""
                        DirectCast(ctls, GcTextBox).ReadOnly = False
                        DirectCast(ctls, GcTextBox).TabStop = True

                    Case TypeOf ctls Is GcNumber
                        DirectCast(ctls, GcNumber).Value = 0
                        DirectCast(ctls, GcNumber).ReadOnly = False
                        DirectCast(ctls, GcNumber).TabStop = True

                    Case TypeOf ctls Is GcDateTime
                        DirectCast(ctls, GcDateTime).Text = ""
                        DirectCast(ctls, GcDateTime).ReadOnly = False
                        DirectCast(ctls, GcDateTime).TabStop = True

                    Case TypeOf ctls Is GcComboBox
                        ' An empty combo gets -1 because index 0 does not exist; with two or more
                        ' items the first entry is selected.
                        If DirectCast(ctls, GcComboBox).Items.Count > 0 Then
                            DirectCast(ctls, GcComboBox).SelectedIndex = 0
                        Else
                            DirectCast(ctls, GcComboBox).SelectedIndex = -1
                        End If
                        DirectCast(ctls, GcComboBox).ReadOnly = False
                        DirectCast(ctls, GcComboBox).TabStop = True

                    ' Only Panel and GroupBox are searched again. Controls inside other container
                    ' types keep their values.
                    Case TypeOf ctls Is System.Windows.Forms.Panel, TypeOf ctls Is System.Windows.Forms.GroupBox
                        InitContainer(ctls)

                End Select
            Next

        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this method, so the message ends with this
            ' class and method name, e.g. "...CompanyAddForm" then "InitContainer".
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf _
                  & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                  & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "会社データ新規追加",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region


    Private Sub FRM_C01_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMessage As String = ""

        Try

            'DBの排他制御用
            Dim RtnCode As Integer = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMessage)

            ' A negative result skips the shortcut setup. Any message the call left in
            ' strErrMessage is still shown by Finally.
            If RtnCode < 0 Then
                Exit Sub
            End If

            'ショートカットの設定，ファンクションボタン等の設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {""}, True)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf _
                  & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                  & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "会社データ新規追加",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_C01_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every FormClosing event, so the end-of-operation log is written even if another
        ' handler later cancels the close.
        FK01.FK01_WriteOpeLog("終了", "")
    End Sub

    Private Sub FRM_C01_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '二重入力チェック
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            '処理をキャンセル
            Exit Sub
        End If

        '画面がDisableならreturn
        If Me.Enabled = False Then Exit Sub

    End Sub


#Region "F5処理（使用しない）"
    '------------------------------------------------------------------------------
    '　処理概要：　F5処理（使用しない）
    '  機能説明：　F5が押された時の処理
    '　備    考：  なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        '使用しない
    End Sub
#End Region

#Region "F6処理（使用しない）"
    '------------------------------------------------------------------------------
    '　処理概要：　F6処理（使用しない）
    '  機能説明：　F6が押された時の処理
    '　備    考：  なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        '使用しない
    End Sub
#End Region

#Region "F7処理（使用しない）"
    '------------------------------------------------------------------------------
    '　処理概要：　F7処理（使用しない）
    '  機能説明：　F7が押された時の処理
    '　備    考：  なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()
        '使用しない
    End Sub
#End Region

#Region "F8処理（使用しない）"
    '------------------------------------------------------------------------------
    '　処理概要：　F8処理（使用しない）
    '  機能説明：　F8が押された時の処理
    '　備    考：  なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()
        '使用しない
    End Sub
#End Region

#Region "F9処理（使用しない）"
    '------------------------------------------------------------------------------
    '　処理概要：　F9処理（使用しない）
    '  機能説明：　F9が押された時の処理
    '　備    考：  なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
        '使用しない
    End Sub
#End Region

    Protected Overrides Sub SubF10Syori()
        Dim strErrMessage As String = ""

        Try

            'パネルステップを戻す
            m_MngPnel = CType(m_MngPnel - 1, PnlStep)
            ' The step has already been decremented. A value that matches no case leaves the
            ' panels as they are, which is why the first panel disables F10.
            Select Case m_MngPnel

                Case PnlStep.SetKaisya      '会社情報入力パネル
                    btnF10.Enabled = False
                    ' Every back step resets F11 to "次へ", so the "作成開始" label set on the last
                    ' panel never survives going back.
                    btnF11.Text = "次へ"
                    CompanyPanel.Visible = True
                    SalesDatePanel.Visible = False
                    CopyCompanyPanel.Visible = False
                    pnlCopyMst.Visible = False
                    Me.ActiveControl = txtNm

                Case PnlStep.SetYMD     '決算月日入力パネル
                    btnF10.Enabled = True
                    btnF11.Text = "次へ"
                    CompanyPanel.Visible = False
                    SalesDatePanel.Visible = True
                    CopyCompanyPanel.Visible = False
                    pnlCopyMst.Visible = False
                    ' Going back to the closing-date panel focuses IntroductionDate, while moving
                    ' forward to it focuses txtKessanMd.
                    Me.ActiveControl = IntroductionDate

                Case PnlStep.SetCopyKaisya     '複製会社選択パネル
                    btnF10.Enabled = True
                    btnF11.Text = "次へ"
                    CompanyPanel.Visible = False
                    SalesDatePanel.Visible = False
                    CopyCompanyPanel.Visible = True
                    pnlCopyMst.Visible = False
                    Me.ActiveControl = cboCopyKaisya

                Case PnlStep.SetCopyMst     '複製マスタ選択パネル
                    btnF10.Enabled = True
                    btnF11.Text = "次へ"
                    CompanyPanel.Visible = False
                    SalesDatePanel.Visible = False
                    CopyCompanyPanel.Visible = False
                    pnlCopyMst.Visible = True
                    Me.ActiveControl = CopyMstCheck1

            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf _
                  & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                  & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "会社データ新規追加",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()
        Dim strErrMessage As String = ""

        Try
            Select Case True

                Case Else
                    '表示中のパネルステップを保持
                    Dim wkPrevPnel As PnlStep = m_MngPnel
                    'パネルステップを進める
                    m_MngPnel = CType(m_MngPnel + 1, PnlStep)
                    ' When the button already reads "作成開始", the step is forced to 4 instead of the
                    ' next panel. For example, on the closing-date panel with no copy sources, the
                    ' copy panels are skipped and the flow goes straight to the confirmation
                    ' branch.
                    If btnF11.Text = "作成開始" Then
                        m_MngPnel = CType(4, PnlStep)
                    End If

                    ' Each panel case sets F10, the F11 label, the visibility of all four panels
                    ' and the focus. A new step must set all of these, or panels from the previous
                    ' step stay visible.
                    Select Case m_MngPnel

                        Case PnlStep.SetKaisya       '会社情報入力パネル
                            btnF10.Enabled = False
                            btnF11.Text = "次へ"
                            CompanyPanel.Visible = True
                            SalesDatePanel.Visible = False
                            CopyCompanyPanel.Visible = False
                            pnlCopyMst.Visible = False
                            Me.ActiveControl = txtNm

                        Case PnlStep.SetYMD     '決算月日入力パネル
                            btnF10.Enabled = True
                            ' A copy-source list with more than one item means the copy panels are
                            ' offered. With 0 or 1 items, the next press of F11 starts creation
                            ' directly.
                            If cboCopyKaisya.Items.Count > 1 Then
                                btnF11.Text = "次へ"
                            Else
                                btnF11.Text = "作成開始"
                            End If
                            CompanyPanel.Visible = False
                            SalesDatePanel.Visible = True
                            CopyCompanyPanel.Visible = False
                            pnlCopyMst.Visible = False
                            Me.ActiveControl = txtKessanMd

                        Case PnlStep.SetCopyKaisya     '複製会社選択パネル
                            btnF10.Enabled = True
                            btnF11.Text = "次へ"
                            CompanyPanel.Visible = False
                            SalesDatePanel.Visible = False
                            CopyCompanyPanel.Visible = True
                            pnlCopyMst.Visible = False
                            Me.ActiveControl = cboCopyKaisya

                        Case PnlStep.SetCopyMst     '複製マスタ選択パネル
                            btnF10.Enabled = True
                            btnF11.Text = "作成開始"
                            CompanyPanel.Visible = False
                            SalesDatePanel.Visible = False
                            CopyCompanyPanel.Visible = False
                            pnlCopyMst.Visible = True
                            Me.ActiveControl = CopyMstCheck1
                            '複写元会社選択　チェックボックスを操作可能にする
                            If cboCopyKaisya.Text <> "" Then
                                Dim wkctl1 As System.Windows.Forms.Control
                                For Each wkctl1 In pnlCopyMst.Controls
                                    If TypeName(wkctl1) = "Ctl_ColorCheck" Then
                                        Dim wkChk1 As CheckBox = DirectCast(wkctl1, CheckBox)
                                        ' The flag is true only after an earlier visit without a
                                        ' copy source unchecked everything. Choosing a source
                                        ' afterwards re-checks every box that has a caption, not
                                        ' the user's earlier selection.
                                        If m_CopyMstCheckedFl = True AndAlso wkChk1.Text <> "" Then
                                            wkChk1.Checked = True
                                        End If
                                        wkChk1.Enabled = True
                                    End If
                                Next
                                ' The flag is cleared so that later visits with a source keep
                                ' whatever the user has checked or unchecked.
                                m_CopyMstCheckedFl = False
                            End If
                            '複写元会社未選択　すべてのチェックボックスをチェック外す＆操作不可
                            If cboCopyKaisya.Text = "" Then
                                Dim wkctl1 As System.Windows.Forms.Control
                                For Each wkctl1 In pnlCopyMst.Controls
                                    If TypeName(wkctl1) = "Ctl_ColorCheck" Then
                                        Dim wkChk1 As CheckBox = DirectCast(wkctl1, CheckBox)
                                        wkChk1.Checked = False
                                        wkChk1.Enabled = False
                                    End If
                                Next
                                ' Records that the unchecking was automatic, so the branch above
                                ' can restore the boxes once a source is chosen.
                                m_CopyMstCheckedFl = True
                            End If


                        ' Reached when the step matches no panel, in practice the forced value 4.
                        ' The default button is No, so pressing Enter cancels creation.
                        Case Else
                            If MessageBox.Show("会社名：" & txtNm.Text & vbCrLf _
                                               & "決算日：" & txtKessanMd.Text & vbCrLf & vbCrLf _
                                               & "会社データを作成します。" & vbCrLf _
                                               & "よろしいですか？",
                                                "会社データ新規追加", MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) =
                                                DialogResult.Yes Then
                                'データ作成開始
                                If SetKaisyaData(strErrMessage) = 0 Then
                                    ' The new code is read from MDL_C01_Main.m_NewKaisyaCd, which
                                    ' SetKaisyaData is expected to have filled when it returns 0.
                                    ' A non-zero result shows only what it left in strErrMessage.
                                    MessageBox.Show("【" & MDL_C01_Main.m_NewKaisyaCd & ":" & txtNm.Text & "】の会社データを追加しました。" & vbCrLf &
                                                    "再度ふくろうを起動してください。",
                                                "会社データ新規追加", MessageBoxButtons.OK,
                                                MessageBoxIcon.Information)
                                    SubF12Syori()
                                End If
                            End If
                            '作成しなかった時は表示中のパネルステップに戻す
                            If m_MngPnel = CType(4, PnlStep) Then
                                ' If the step is still 4, the previous step is restored so the
                                ' panel on screen and m_MngPnel agree. The next F11 press then
                                ' advances again from that panel, not from 5.
                                m_MngPnel = wkPrevPnel
                            End If

                    End Select

            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf _
                  & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                  & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "会社データ新規追加",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#Region " Private Function 入力項目チェック "
    ''-------------------------------------------------------------------------------
    ''　処理概要：　入力項目チェック
    ''　機能説明：　(FncErrCheck)
    ''  備　　考：　　なし
    ''-------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        Dim strErrMessage As String = ""
        Dim wkRtnCode As Integer = -255
        Dim wkckRTCode As Integer
        Dim typKaisya As New CompanyRepository.CompanyRecord

        Try
            '会社名　必須項目チェック　※規定項目
            If Trim(txtNm.Text) = "" Then
                ' Each failed check sets the message, shows the panel to fix, sets m_MngPnel and
                ' leaves through Exit Try. wkRtnCode then keeps -255, and Finally displays the
                ' message.
                strErrMessage = "会社名を入力して下さい。"
                Me.ActiveControl = txtNm
                btnF10.Enabled = False
                btnF11.Text = "次へ"
                CompanyPanel.Visible = True
                CopyCompanyPanel.Visible = False
                SalesDatePanel.Visible = False
                pnlCopyMst.Visible = False
                m_MngPnel = PnlStep.SetKaisya
                Exit Try
            Else
                ' A blank reading field is filled from the name, so later steps always have a
                ' value here once the name passes.
                If Trim(txtRm.Text) = "" Then   'フリガナ省略時
                    txtRm.Text = Trim(txtNm.Text)
                End If
            End If

            '決算月日　設定項目チェック　※規定項目
            Dim wkKessanMd As String
            ' Month and day markers are stripped before the checks, e.g. "3月31日" becomes "331" and
            ' "12月30日" becomes "1230".
            wkKessanMd = Trim(txtKessanMd.Text).Replace("月", "").Replace("日", "").Trim
            If wkKessanMd = "" Then
                strErrMessage = "決算月日を入力して下さい"
            Else
                ' Any value ending in 29 is refused, e.g. "229" from "2月29日" or "1029".
                If wkKessanMd.EndsWith("29") = True Then
                    strErrMessage = "29日の決算日は指定できません"
                ElseIf wkKessanMd.EndsWith("30") = True AndAlso Com06.Com06_DDto99("2000" & wkKessanMd).EndsWith("99") = False Then
                    strErrMessage = txtKessanMd.Text & "は月末日ではありません。月末日を指定してください"
                End If
            End If

            '決算月日エラー時
            If strErrMessage <> "" Then
                ' Closing-date errors restore the same F11 label rule as the forward move to this
                ' panel, so the skip-or-continue behaviour stays consistent.
                Me.ActiveControl = txtKessanMd
                btnF10.Enabled = True
                If cboCopyKaisya.Items.Count > 1 Then
                    btnF11.Text = "次へ"
                Else
                    btnF11.Text = "作成開始"
                End If
                CompanyPanel.Visible = False
                CopyCompanyPanel.Visible = False
                SalesDatePanel.Visible = True
                pnlCopyMst.Visible = False
                m_MngPnel = PnlStep.SetYMD
                Exit Try
            End If

            '会社ｺｰﾄﾞ　システム使用ｺｰﾄﾞチェック
            If Trim(txtCd.Text) = "9999" Then
                ' The code 9999 is refused before the duplicate search, and the user is sent back
                ' to the first panel with txtCd focused.
                strErrMessage = "会社ｺｰﾄﾞ：9999　は" & vbCrLf _
                           & "システムで使用しているｺｰﾄﾞのため指定できません。"
                Me.ActiveControl = txtCd
                btnF10.Enabled = False
                btnF11.Text = "次へ"
                CompanyPanel.Visible = True
                CopyCompanyPanel.Visible = False
                SalesDatePanel.Visible = False
                pnlCopyMst.Visible = False
                m_MngPnel = PnlStep.SetKaisya
                Exit Try
            End If

            '会社マスタ重複データチェック
            '※重複データ無ければ戻り値＝15。重複データ有ならｺｰﾄﾞを加算して再検索
            Do
                ' Repeats the lookup until it returns 15. Each other non-negative result adds 1
                ' and pads to four digits, e.g. "0012" becomes "0013", so txtCd silently changes
                ' to the first free code found. A negative result stops with the lookup's message,
                ' and non-numeric text makes CInt throw into the Catch block.
                wkckRTCode = CompanyData.GetOneKaisya(txtCd.Text, typKaisya, strErrMessage)
                If wkckRTCode < 0 Then
                    'エラー時処理無し
                    m_MngPnel = PnlStep.SetKaisya
                    Exit Try
                ElseIf wkckRTCode = 15 Then
                    Exit Do
                Else
                    'ｺｰﾄﾞを加算
                    txtCd.Text = (CInt(txtCd.Text) + 1).ToString("0000")
                End If
            Loop

            '複製マスタ有の時
            For Each wkCtl1 As Control In pnlCopyMst.Controls
                ' Dependency check: every checked copy box whose Tag lists prerequisite tables
                ' requires those tables' boxes to be checked too.
                If TypeName(wkCtl1) = "Ctl_ColorCheck" Then
                    Dim wkChk1 As CheckBox = DirectCast(wkCtl1, CheckBox)
                    If wkChk1.Checked = True Then
                        '前提マスタ検索
                        Dim wkCopyMst As MDL_C01_Main.typeCopyMst
                        ' A box with no Tag gets a new default typeCopyMst, so it is treated as
                        ' having no listed prerequisites.
                        If wkChk1.Tag Is Nothing Then
                            wkCopyMst = New MDL_C01_Main.typeCopyMst
                        Else
                            wkCopyMst = DirectCast(wkChk1.Tag, MDL_C01_Main.typeCopyMst)
                        End If
                        If wkCopyMst.sErrCheckTbl <> "" Then
                            ' Runs the same full scan once per comma-separated entry. The first
                            ' unchecked prerequisite ends validation with a message naming both
                            ' boxes.
                            For i As Integer = 0 To UBound(Split(wkCopyMst.sErrCheckTbl, ","))
                                For Each wkCtl2 As Control In pnlCopyMst.Controls
                                    If TypeName(wkCtl2) = "Ctl_ColorCheck" AndAlso wkCtl2.Text <> "" Then
                                        Dim wkChk2 As CheckBox = DirectCast(wkCtl2, CheckBox)
                                        Dim wkCheckTbl As String = wkCtl2.Text
                                        ' Matching uses IndexOf on the whole comma list, so any
                                        ' box whose caption appears anywhere inside sErrCheckTbl
                                        ' counts as required, even as part of a longer entry.
                                        If wkCopyMst.sErrCheckTbl.IndexOf(wkCheckTbl) <> -1 Then
                                            If wkChk2.Checked = False Then
                                                strErrMessage = wkCtl1.Text & "がチェックONの場合は、" & wkChk2.Text & "もチェックONにしてください"
                                                m_MngPnel = PnlStep.SetCopyMst
                                                Exit Try
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                End If
            Next

            ' Reached only when every check above passed. This is the only path that returns 0.
            wkRtnCode = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf _
                  & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                  & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                ' The form is re-enabled before the message so the user can fix the field that has
                ' just received focus.
                Me.Enabled = True
                MessageBox.Show(strErrMessage, "会社データ新規追加",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Returns 0 on success or -255 after any validation failure or exception.
        FncErrCheck = wkRtnCode
    End Function
#End Region


End Class
