' Lets the user edit a set of report conditions held in m_Joken and pick a printer before
' confirming. The constructor fills heading labels from FK01 and copies m_Joken into the controls
' through InitControl. It then loads the printer list and preselects a printer, preferring the one
' stored in the ini file under a section named after the form with "002" replaced by "001". OK
' (button or F5) copies the controls back into m_Joken through SetJoken, checks that a printer is
' chosen, saves its name to the same ini key and closes with DialogResult OK. Cancel (button or
' Escape) closes without writing m_Joken. Errors are collected into one message string and shown
' once in a Finally block.
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class FRM_LZ21_002
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponente の呼び出しの後で初期化を追加します。
        Dim ErrMsg As String = ""
        Dim wPrinter_Ini As String = ""
        Try
            ' Registers the form's keyboard shortcuts on GcShortcut1 before any control is filled.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '品区分名の表示
            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5

            '品
            lblHinBnr1.Text = FK01.gstrHIN_BNR1
            lblHinBnr2.Text = FK01.gstrHIN_BNR2
            lblHinBnr3.Text = FK01.gstrHIN_BNR3
            lblHinBnr4.Text = FK01.gstrHIN_BNR4
            lblHinBnr5.Text = FK01.gstrHIN_BNR5
            lblHinBnr6.Text = FK01.gstrHIN_BNR6

            txtHinKbn1.Text = ""
            txtHinKbn2.Text = ""
            txtHinKbn3.Text = ""
            txtHinKbn4.Text = ""
            txtHinKbn5.Text = ""

            txtHinBnrCd1.Text = ""
            txtHinBnrCd2.Text = ""
            txtHinBnrCd3.Text = ""
            txtHinBnrCd4.Text = ""
            txtHinBnrCd5.Text = ""
            txtHinBnrCd6.Text = ""

            ' The code name labels start empty, and InitControl then overwrites the blanked inputs
            ' from m_Joken.
            lblHinBnrNm1.Text = ""
            lblHinBnrNm2.Text = ""
            lblHinBnrNm3.Text = ""
            lblHinBnrNm4.Text = ""
            lblHinBnrNm5.Text = ""
            lblHinBnrNm6.Text = ""

            ' A negative result means InitControl caught an exception and put its text in ErrMsg.
            ' Exiting here skips the printer setup, and the Finally block still shows the message
            ' and sets Abort.
            If InitControl(ErrMsg) < 0 Then
                Exit Sub
            End If

            '合計出力するプリンターを取得
            Dim wPrinter_Default As String = "" 'FK04でデフォルトのプリンタ名称を取得
            Dim wPrinter_Com05 As String = "" 'Com05でプリンター名を取得
            Dim wPrinter As String 'IFで前回の印刷プリンタ
            ' The section name comes from this form's name, so FRM_LZ21_002 reads section
            ' FRM_LZ21_001, key ZenkaiPrinterName. The stored value is used only when the read
            ' returns 0 and the value is non-empty.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", wPrinter_Ini) = 0 And wPrinter_Ini <> "" Then
                wPrinter_Com05 = Trim(wPrinter_Ini) '前回使用プリンタをIFより取得
            End If
            ' The result decides the branch below: a non-empty name is searched for in the combo,
            ' and an empty one falls back to the default printer.
            wPrinter = Com02.Com02_CheckWanPrinter(wPrinter_Com05, "", False)
            'プリンタ一覧取得してcomboへセット
            Dim printerArray As String()
            ' wPrinter_Default is passed along with the list request and is later used as the
            ' fallback selection.
            printerArray = FK04.FK04_GetPrinter(wPrinter_Default)
            For i = 0 To printerArray.Length - 1
                cboPrinter.Items.Add(printerArray(i))
            Next

            '以下の条件を基に通常使用するプリンターを選択
            '1.ＩＦに前回使用プリンタが設定されている場合そのプリンター
            '2.以下の優先度で候補があるもの>
            '    ＩＦ>前回使用プリンタ>0>既定のプリンタ>その他のプリンタ
            If wPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, wPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, wPrinter_Default, True, 0, 1)
                ' If the default printer also gave no selection, the first listed printer is
                ' chosen, so the combo is not left unselected while printers exist. With an empty
                ' list nothing is selected, and OK will then ask for a printer.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If
            Me.ActiveControl = txtHinKbn1

        Catch ex As Exception
            ' Frame 0 is the running method, so the message ends with this class name and the
            ' method name, here the constructor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message _
                        & vbCrLf _
                        & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() _
                        & vbCrLf _
                        & st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The form is flagged Abort after any shown message, which covers both an
                ' exception here and a failed InitControl.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' キーイベント　フォーム
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LZ21_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while the active control's drop-down is open or the form is disabled,
        ' so they then neither close nor confirm the dialog.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then

            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    ' Shortcuts call the button handlers directly with Nothing arguments, which
                    ' those handlers never read.
                    btnCancel_Click(Nothing, Nothing)

                Case Keys.Return
                    ' Return is matched but only reads the active control's name, so it neither
                    ' confirms nor moves focus, and e.Handled stays False.
                    Dim ctrlNm As String = Me.ActiveControl.Name
                Case Keys.F5
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
            End Select
        End If

    End Sub
    ''' <summary>
    ''' OKボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim ErrMsg As String = ""

        Try

            ' m_Joken is overwritten before the printer check, so when that check fails the edited
            ' conditions are already stored even though the dialog stays open.
            If SetJoken(ErrMsg) < 0 Then
                Exit Sub
            End If

            'プリンターNoのチェック
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '選択したプリンター名をIFへ記録
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
            ' DialogResult OK is what distinguishes confirmation from Cancel; Close then ends the
            ' dialog.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message _
                        & vbCrLf _
                        & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() _
                        & vbCrLf _
                        & st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' キャンセルボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without calling SetJoken, so m_Joken keeps the values it had when the dialog
        ' opened.
        Me.Close()
    End Sub
    ''' <summary>
    ''' コントロール初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 unless every step completes, in which case it returns 0; the constructor
        ' only tests for a negative value.
        InitControl = -255

        Try
            With m_Joken
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5


                txtHinBnrCd1.Text = .HinBnrCd1
                ' Each code is checked right after its text is set, field by field, before the
                ' next code is filled.
                txtHinBnrCd1.CdCheck()
                txtHinBnrCd2.Text = .HinBnrCd2
                txtHinBnrCd2.CdCheck()
                txtHinBnrCd3.Text = .HinBnrCd3
                txtHinBnrCd3.CdCheck()
                txtHinBnrCd4.Text = .HinBnrCd4
                txtHinBnrCd4.CdCheck()
                txtHinBnrCd5.Text = .HinBnrCd5
                txtHinBnrCd5.CdCheck()
                txtHinBnrCd6.Text = .HinBnrCd6
                txtHinBnrCd6.CdCheck()

                ' KaiPage_Hinbnr values 1 to 6 select the matching radio button; any other value,
                ' such as 0 or 7, selects Off.
                Select Case .KaiPage_Hinbnr
                    Case 1
                        radHinBnrKaiPage_HinBnr1.Checked = True
                    Case 2
                        radHinBnrKaiPage_HinBnr2.Checked = True
                    Case 3
                        radHinBnrKaiPage_HinBnr3.Checked = True
                    Case 4
                        radHinBnrKaiPage_HinBnr4.Checked = True
                    Case 5
                        radHinBnrKaiPage_HinBnr5.Checked = True
                    Case 6
                        radHinBnrKaiPage_HinBnr6.Checked = True
                    Case Else
                        radHinBnrKaiPage_Off.Checked = True
                End Select

                chkJogai_AllZero.Checked = .Jogai_AllZero

                '表示設定
                If .Hyojo_Sur Then
                    ' Display flags appear as "〇" for True and "×" for False. SetJoken reads them
                    ' back by comparing with "〇", and the label Click handlers toggle them.
                    lblHyoji_Insu.Text = "〇"
                Else
                    lblHyoji_Insu.Text = "×"
                End If
                If .Hyojo_Jur Then
                    lblHyoji_Jur.Text = "〇"
                Else
                    lblHyoji_Jur.Text = "×"
                End If

            End With

            InitControl = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf _
                        & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() _
                        & vbCrLf _
                        & st.GetMethod().Name
        End Try

    End Function
    ''' <summary>
    ''' 情報
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Uses the same -255/0 return convention as InitControl, and OK stops on a negative value.
        SetJoken = -255

        Try

            With m_Joken
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text

                .HinBnrCd1 = txtHinBnrCd1.Text
                .HinBnrCd2 = txtHinBnrCd2.Text
                .HinBnrCd3 = txtHinBnrCd3.Text
                .HinBnrCd4 = txtHinBnrCd4.Text
                .HinBnrCd5 = txtHinBnrCd5.Text
                .HinBnrCd6 = txtHinBnrCd6.Text

                ' Select Case True takes the first checked radio button, and the stored number
                ' comes from that button's Tag. A round trip through InitControl restores the same
                ' button only if buttons 1 to 6 carry Tags 1 to 6. For example, radio 3 with Tag 3
                ' stores 3, which InitControl maps back to radio 3.
                Select Case True
                    Case radHinBnrKaiPage_HinBnr1.Checked
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr1.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr2.Checked
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr2.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr3.Checked
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr3.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr4.Checked
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr4.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr5.Checked
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr5.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr6.Checked
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr6.Tag, Integer)
                    Case Else
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_Off.Tag, Integer)
                End Select


                .Jogai_AllZero = chkJogai_AllZero.Checked

                '表示設定
                If lblHyoji_Insu.Text = "〇" Then
                    .Hyojo_Sur = True
                Else
                    .Hyojo_Sur = False
                End If
                If lblHyoji_Jur.Text = "〇" Then
                    .Hyojo_Jur = True
                Else
                    .Hyojo_Jur = False
                End If

            End With

            SetJoken = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf _
                        & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() _
                        & vbCrLf _
                        & st.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' Members take the values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum BnrStatus
        NotClear
        Clear
        ReadClear
    End Enum

    ''' <summary>
    ''' Clicking toggles between "〇" and "×", and text that is neither becomes "〇".
    ''' </summary>
    Private Sub lblHyoji_Insu_Click(sender As Object, e As EventArgs) Handles lblHyoji_Insu.Click
        If lblHyoji_Insu.Text = "〇" Then
            lblHyoji_Insu.Text = "×"
        Else
            lblHyoji_Insu.Text = "〇"
        End If
    End Sub

    ''' <summary>
    ''' Applies the same toggle to the second flag, which SetJoken reads into Hyojo_Jur.
    ''' </summary>
    Private Sub lblHyoji_Jur_Click(sender As Object, e As EventArgs) Handles lblHyoji_Jur.Click
        If lblHyoji_Jur.Text = "〇" Then
            lblHyoji_Jur.Text = "×"
        Else
            lblHyoji_Jur.Text = "〇"
        End If
    End Sub

End Class
