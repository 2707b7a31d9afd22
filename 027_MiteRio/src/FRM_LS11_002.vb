' Runs the print-condition dialog for the payment list. On construction it copies the shared
' condition values in m_Joken into the input controls and fills the printer combo. On OK it writes
' the controls back into m_Joken and stores the chosen printer name in the program INI file.
' InitControl and SetJoken are mirror images, so a field or exclusion option added to one must be
' added to the other. Each helper returns 0 on success, or keeps -255 when it catches an exception
' and passes the text back through its ByRef message argument for the caller to show.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.Editors

Public Class FRM_LS11_002

#Region "フォーム処理"
    ''' <summary>
    ''' Startup order matters: labels first, then the saved conditions, then the printers. If any
    ''' step fails, the Finally block shows the message and sets DialogResult to Abort, so the
    ''' caller can tell the dialog did not start properly.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        Try
            'ショートカットキーの設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '仕入先区分名の表示
            Me.lblSirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            Me.lblSirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            Me.lblSirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            Me.lblSirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            Me.lblSirskKbnNm5.Text = FK01.gstrSIRSK_KBN5

            '初期表示
            If InitControl(strErrMsg) < 0 Then
                Exit Sub
            End If

            'プリンタ情報取得
            If InitPrinter(strErrMsg) < 0 Then
                Exit Sub
            End If

            'フォーカスの設定
            Me.ActiveControl = Me.txtSirskBnr

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' GetFrame(0) of a new StackTrace is the current method, so the text reads as the
            ' exception message, a blank line, the class type, then .ctor for this constructor.
            strErrMsg = ex.Message & String.Concat(New String() {ControlChars.CrLf, ControlChars.CrLf, sf.GetMethod.ReflectedType.ToString, ControlChars.CrLf, sf.GetMethod.Name})
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   機能      : フォームのKeyDownイベントを捕捉する
    '             : Escキーを処理します。
    '
    '   返り値    : なし
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Sub FRM_LS11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        '選択中のコントロールのドロップ状態のチェック
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        ' Keys are ignored while the active control has an open dropdown, so Escape can close the
        ' list instead of the dialog. They are also ignored while the form is disabled.
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' The click handlers are called directly with Nothing arguments; neither reads
                ' sender or e, so Escape behaves exactly like Cancel and F5 like OK.
                Call btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)

        End Select
    End Sub

    '-------------------------------------------------------------------------------
    '   機能      : OKボタンclick
    '
    '   返り値    : なし
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""

        Try
            '入力チェック
            txtSirskBnr.CdCheck()
            ' CdCheck runs on both code boxes before their text is read into the conditions,
            ' matching the check done when the dialog opens.
            txtTanCd.CdCheck()

            '条件取得＆設定
            If SetJoken(strErrMsg) < 0 Then
                ' If SetJoken fails, the dialog stays open and the Finally block shows its
                ' message; no printer name is saved.
                Exit Sub
            End If

            'プリンタ保存
            If Me.cboPrinter.SelectedItem IsNot Nothing Then
                ' The INI section is the form name with 002 replaced by 001, so FRM_LS11_002
                ' writes section FRM_LS11_001. InitPrinter reads the same section and key, so the
                ' printer chosen here is preselected next time.
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
            End If

            ' This is reached only after the conditions and the printer name (when a printer is
            ' selected) are stored. An exception from either leaves the dialog open.
            Me.DialogResult = DialogResult.OK
            Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & String.Concat(New String() {ControlChars.CrLf, ControlChars.CrLf, sf.GetMethod.ReflectedType.ToString, ControlChars.CrLf, sf.GetMethod.Name})
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '   機能      : キャンセルボタンclick
    '
    '   返り値    : なし
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' No DialogResult is set here, so a modal dialog closed this way reports Cancel rather
        ' than OK.
        Me.Close()
    End Sub

    '-------------------------------------------------------------------------------
    '   機能      : グリッド表示荒エラーチェック
    '
    '   返り値    : 0=処理継続, 0<>=エラーのため処理終了
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Only clears the message and returns 0; -255 remains only if an exception is caught.
        ErrCheck = -255

        Try
            PO_ErrMsg = ""

            ErrCheck = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & String.Concat(New String() {ControlChars.CrLf, ControlChars.CrLf, sf.GetMethod.ReflectedType.ToString, ControlChars.CrLf, sf.GetMethod.Name})
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '   機能      : 初期表示(Printer)
    '
    '   返り値    : 0=処理継続, 0<>=エラーのため処理終了
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        InitPrinter = -255

        Dim strIni As String = ""

        Try
            Dim strSelect As String = ""
            Dim strSQL As String = ""
            ' The read must return 0 and give a non-empty value; otherwise strSelect stays empty
            ' and the lookup below runs with an empty name.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strIni) = 0 And strIni <> "" Then
                strSelect = Trim(strIni)
            End If

            'INIで指定されているのは完全なプリンタ名かもしれないし
            '指定されているプリンタ名の途中までの可能性もある
            'INIにプリンタ名が設定されていた場合、該当するプリンタ名を取得する
            Dim strWanPrinter As String = Com02.Com02_CheckWanPrinter(strSelect, "", False)

            '過去にPRINTERの印刷を行っていれば登録があります
            '無ければ本体管理名称マスタに登録されているものを表示します
            Dim arrPrinter() As String = FK04.FK04_GetPrinter(strSQL)
            ' Each printer name is added as both the display text and the value.
            For ii As Integer = 0 To arrPrinter.Length - 1
                Me.cboPrinter.AddList(arrPrinter(ii), arrPrinter(ii))
            Next
            ' A printer resolved from the INI wins. Otherwise the selection is looked up using
            ' strSQL as it stands after the FK04_GetPrinter call.
            If strWanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(CObj(Me.cboPrinter), strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(CObj(Me.cboPrinter), strSQL, True, 0, 1)
                ' The fallback to the first entry applies only on this branch, so an empty printer
                ' list leaves nothing selected and OK then skips saving a printer.
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then Me.cboPrinter.SelectedIndex = 0
            End If
            InitPrinter = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & String.Concat(New String() {ControlChars.CrLf, ControlChars.CrLf, sf.GetMethod.ReflectedType.ToString, ControlChars.CrLf, sf.GetMethod.Name})
        End Try

        ' Returns 0 on success, or -255 after a caught exception with PO_ErrMsg filled.
        Return InitPrinter
    End Function

    '-------------------------------------------------------------------------------
    '   機能      : 初期表示
    '
    '   返り値    : 0=処理継続, 0<>=エラーのため処理終了
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every assignment below succeeds.
        InitControl = -255

        Try
            With m_Joken
                Me.txtSirskBnr.Text = .SirskBnrCd1
                Me.txtSirskBnr.CdCheck()
                Me.txtTanCd.Text = .TanCd
                Me.txtTanCd.CdCheck()
                Me.txtSirskKbn1.Text = .SirskKbn1
                Me.txtSirskKbn2.Text = .SirskKbn2
                Me.txtSirskKbn3.Text = .SirskKbn3
                Me.txtSirskKbn4.Text = .SirskKbn4
                Me.txtSirskKbn5.Text = .SirskKbn5

                '除外項目
                Select Case .Jogai
                    ' The enum value Sir_Pay_Zan_Zero maps to the radio named
                    ' radJogai_Sir_Syk_Zan_Zero, and SetJoken uses the same pairs in reverse. Any
                    ' value outside these four cases, including None, checks radJogai_None.
                    Case MDL_FK26_SIHA.enmFk26Jogai.Sir_Pay_Zan_Zero
                        Me.radJogai_Sir_Syk_Zan_Zero.Checked = True
                    Case MDL_FK26_SIHA.enmFk26Jogai.Sir_Zan_Zero
                        Me.radJogai_Sir_Zan_Zero.Checked = True
                    Case MDL_FK26_SIHA.enmFk26Jogai.Sir_Zero
                        Me.radJogai_Sir_Zero.Checked = True
                    Case MDL_FK26_SIHA.enmFk26Jogai.Zan_Zero
                        Me.radJogai_Zan_Zero.Checked = True
                    Case Else
                        Me.radJogai_None.Checked = True
                End Select
            End With

            InitControl = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & String.Concat(New String() {ControlChars.CrLf, ControlChars.CrLf, sf.GetMethod.ReflectedType.ToString, ControlChars.CrLf, sf.GetMethod.Name})
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '   機能      : 条件取得＆設定
    '
    '   返り値    : 0=処理継続, 0<>=エラーのため処理終了
    '
    '   機能説明  : 
    '
    '   備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255

        Try
            With m_Joken
                ' Text is trimmed before storing, so a code made only of spaces is saved as an
                ' empty string and comes back empty when the dialog reopens.
                .SirskBnrCd1 = Me.txtSirskBnr.Text.Trim
                .TanCd = Me.txtTanCd.Text.Trim()
                .SirskKbn1 = Me.txtSirskKbn1.Text.Trim()
                .SirskKbn2 = Me.txtSirskKbn2.Text.Trim()
                .SirskKbn3 = Me.txtSirskKbn3.Text.Trim()
                .SirskKbn4 = Me.txtSirskKbn4.Text.Trim()
                .SirskKbn5 = Me.txtSirskKbn5.Text.Trim()

                '除外項目
                Select Case True
                    ' Select Case True takes the first checked radio in this order. If none is
                    ' checked, the exclusion becomes None.
                    Case Me.radJogai_Sir_Syk_Zan_Zero.Checked
                        .Jogai = MDL_FK26_SIHA.enmFk26Jogai.Sir_Pay_Zan_Zero
                    Case Me.radJogai_Sir_Zan_Zero.Checked
                        .Jogai = MDL_FK26_SIHA.enmFk26Jogai.Sir_Zan_Zero
                    Case Me.radJogai_Sir_Zero.Checked
                        .Jogai = MDL_FK26_SIHA.enmFk26Jogai.Sir_Zero
                    Case Me.radJogai_Zan_Zero.Checked
                        .Jogai = MDL_FK26_SIHA.enmFk26Jogai.Zan_Zero
                    Case Else
                        .Jogai = MDL_FK26_SIHA.enmFk26Jogai.None
                End Select

            End With

            ' 0 is reached only after all fields are written. On an exception, earlier fields of
            ' m_Joken may already hold the new values.
            SetJoken = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & String.Concat(New String() {ControlChars.CrLf, ControlChars.CrLf, sf.GetMethod.ReflectedType.ToString, ControlChars.CrLf, sf.GetMethod.Name})
        End Try

    End Function

#End Region


End Class
