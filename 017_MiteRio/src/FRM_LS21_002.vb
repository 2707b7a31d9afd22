' A condition dialog titled 支払状況一覧表 that loads its controls from the shared condition record
' MDL_LS21_Main.m_Joken and writes them back on execute, so the caller reads the chosen conditions
' from that record after the dialog closes. The constructor fills the controls, then builds the
' printer list and preselects the printer saved on the last run. The execute button, or F5, copies
' the controls back into the record, requires a printer, saves it to the INI file and closes with
' DialogResult OK. Every routine turns an exception into a message naming this class and method
' instead of letting it propagate.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Input.Native

Imports VBReport
Imports VBReport.Document
Imports VBReport.Execute
Imports VBReport.Format
Imports VBReport.CellReport
Imports VBReport.Viewer


Public Class FRM_LS21_002

    '------------------------------
    '　フォームの初期表示
    '------------------------------
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' A non-empty strErrmsg is the only failure signal here: the Finally block then shows it
        ' and sets DialogResult to Abort, whether it came from InitControl or from the Catch
        ' below.
        Dim strErrmsg As String = ""

        Dim strPrinterDef As String = "", strPrinterIniVal As String = ""
        Try

            'コントロールイベントの設定
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1)

            '仕入先分類ラベル
            Me.lblSirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            Me.lblSirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            Me.lblSirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            Me.lblSirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            Me.lbSirkskKbnNm5.Text = FK01.gstrSIRSK_KBN5

            'コントロールの初期化（データセット前）
            If Me.InitControl(strErrmsg) < 0 Then Exit Try


            'プリンタ設定 --------------start---------------------
            Dim strDefaultPrinter As String = ""
            Dim strIniPrinter As String = "", strWanPrinter As String = "", strWkPrinter As String = ""

            'INIファイルの設定を取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinterDef) = 0 And strPrinterDef <> "" Then
                strPrinterIniVal = Trim(strPrinterDef)
            End If

            '現在指定されているプリンタ
            strIniPrinter = strPrinterIniVal

            'プリンタの確認
            strWanPrinter = Com02.Com02_CheckWanPrinter(strIniPrinter, strWkPrinter, False)

            ' strDefaultPrinter is passed in here and is read below as the fallback selection.
            Dim strPrinters() As String = FK04.FK04_GetPrinter(strDefaultPrinter)
            For iLp As Integer = 0 To strPrinters.Length - 1
                'プリンタの設定
                cboPrinter.AddList(strPrinters(iLp), strPrinters(iLp))
            Next

            'コンボボックスのアイテム選択
            If strWanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWanPrinter)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefaultPrinter)
                ' If the fallback name is not in the list, the first item is chosen. An empty list
                ' leaves nothing selected, which the printer check in btnOk_Click then reports.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            'フォーカス制御
            Me.ActiveControl = txtTanCd

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' GetFrame(0) of a StackTrace created here is the current method, so the message names
            ' this class and the constructor.
            strErrmsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "支払状況一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '終了
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    'キーイベント
    Private Sub FRM_LS21_002_KeyDown(
            sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
            Handles MyBase.KeyDown

        ' Keys are ignored while a custom control's drop-down is open or the form is disabled, so
        ' Escape or F5 can't close or execute the dialog at those times.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True OrElse Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Escape
                '終了
                '########################################################################################
                '２重起動していると計算が表示されない問題
                e.Handled = True
                '########################################################################################
                Call btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                '実行
                '########################################################################################
                '２重起動していると計算が表示されない問題
                e.Handled = True
                '########################################################################################
                Call btnOk_Click(Nothing, Nothing)

            Case Else

        End Select

    End Sub


    '------------------------------
    '　実行ボタン押下時処理
    '------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""
        Try

            'データセット
            If Me.SetJoken(strErrMsg) < 0 Then Exit Try

            'プリンタ必須
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "支払状況一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If


            'プリンタ設定のINIファイルへの保存
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)


            '戻り値
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Call Me.Close()


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払状況一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    '------------------------------
    '　キャンセルボタン押下時処理
    '------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        '終了
        Call Me.Close()

    End Sub


    '-----------------------------------------------------------------------
    '機能：初期条件設定
    '引数：I/L PO_ErrMsg    : エラーメッセージ
    '　　：
    '戻値：0      ： 成功
    '　　：-255   ： 失敗
    '-----------------------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' The function starts with the failure value -255 and returns 0 only after every control
        ' has been filled.
        InitControl = -255

        Try

            With MDL_LS21_Main.m_Joken


                txtTanCd.Text = .SirTanCd
                ' CdCheck is called right after each code is assigned, so it runs on the restored
                ' value.
                Call txtTanCd.CdCheck()

                txtSirskBnrCd.Text = .SirBnrCd1
                Call txtSirskBnrCd.CdCheck()

                '仕入先の区分
                txtSirskKbn1.Text = .SirskKbn1
                txtSirskKbn2.Text = .SirskKbn2
                txtSirskKbn3.Text = .SirskKbn3
                txtSirskKbn4.Text = .SirskKbn4
                txtSirskKbn5.Text = .SirskKbn5

                '除外項目 要支払額０円除外
                chkJogai_Yotei0.Checked = .Jogai_YouKaisyu0
                '除外項目 支払額０円除外
                chkJogai_Kaisyu0.Checked = .Jogai_Kaisyu0
                '除外項目 全て０除外
                chkJogai_All0.Checked = .Jogai_All0
                '除外項目 100%除外
                chkJogai_100per.Checked = .Jogai_100per

                ' Ari maps to radJisyaKomi, Nasi maps to radJisyaNasi, and any other value maps to
                ' radJisyaNomi. SetJoken applies the reverse mapping, so a value round-trips
                ' through the dialog.
                Select Case .Jisya
                    Case MDL_LS21_001.JisyaSyuturyoku.Ari
                        radJisyaKomi.Checked = True
                    Case MDL_LS21_001.JisyaSyuturyoku.Nasi
                        radJisyaNasi.Checked = True
                    Case Else
                        radJisyaNomi.Checked = True
                End Select

            End With

            InitControl = 0
        Catch ex As Exception
            'エラー
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try

    End Function


    '-----------------------------------------------------------------------
    '機能：条件をデータセット
    '引数：I/L PO_ErrMsg    : エラーメッセージ
    '　　：
    '戻値：0      ： 成功
    '　　：-255   ： 失敗
    '-----------------------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' This follows the same -255 or 0 convention as InitControl. On failure the record may
        ' already be partly updated, because fields are assigned one by one.
        SetJoken = -255

        Try

            With MDL_LS21_Main.m_Joken


                '担当者
                .SirTanCd = txtTanCd.Text

                '仕入先分類１
                .SirBnrCd1 = txtSirskBnrCd.Text

                '仕入先の区分
                .SirskKbn1 = txtSirskKbn1.Text
                .SirskKbn2 = txtSirskKbn2.Text
                .SirskKbn3 = txtSirskKbn3.Text
                .SirskKbn4 = txtSirskKbn4.Text
                .SirskKbn5 = txtSirskKbn5.Text


                '除外項目 要支払額０円除外
                .Jogai_YouKaisyu0 = chkJogai_Yotei0.Checked
                '除外項目 支払額０円除外
                .Jogai_Kaisyu0 = chkJogai_Kaisyu0.Checked
                '除外項目 全て０円除外
                .Jogai_All0 = chkJogai_All0.Checked
                '除外項目 支払率100%除外
                .Jogai_100per = chkJogai_100per.Checked


                '自社出力
                If radJisyaKomi.Checked = True Then
                    .Jisya = MDL_LS21_001.JisyaSyuturyoku.Ari
                ElseIf radJisyaNasi.Checked = True Then
                    .Jisya = MDL_LS21_001.JisyaSyuturyoku.Nasi
                Else
                    .Jisya = MDL_LS21_001.JisyaSyuturyoku.Nomi
                End If

            End With

            SetJoken = 0

        Catch ex As Exception
            'エラー
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try

    End Function

End Class
