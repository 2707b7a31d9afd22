''' <summary>
''' Copies every item registered under one customer or supplier code onto another code, replacing
''' what the target code had. On load, the shared m_clsHinInsatu object's orgIsToksk flag decides
''' whether both code boxes look up customers or suppliers, and the fields are cleared. OK logs the
''' request, validates both codes, asks for confirmation and hands the copy to
''' m_clsHinInsatu.FncAllCopy. Each handler collects error text in msg and shows it only from its
''' Finally block. F5 and Escape run the OK and Cancel handlers.
''' </summary>
Public Class FRM_M09_003

    '******************************************************************************
    '機能：フォームロード処理
    '
    '
    '引数：sender : 呼び出し元
    '      e : イベント
    '戻値：
    '******************************************************************************
    Private Sub FRM_M09_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stays empty unless an exception occurs, so a normal load shows no message.
        Dim msg As String = ""
        Try
            'ショートカット設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '参照マスタの設定（得意先／仕入先）
            If MDL_M09_Main.m_clsHinInsatu.orgIsToksk Then
                ' Source and target boxes always share one master type, so both codes come from
                ' the same master.
                Me.txtCdMoto.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtCdSaki.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            Else
                Me.txtCdMoto.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                Me.txtCdSaki.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
            End If

            Me.txtCdMoto.Text = ""
            Me.lblRmMoto.Text = ""
            Me.txtCdSaki.Text = ""
            Me.lblRmSaki.Text = ""
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            ' Frame 0 is this handler itself, so the message names this form class and method.
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    Private Sub FRM_M09_003_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F5
                ' Marking the key handled keeps F5 or Escape from also reaching the focused
                ' control.
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)
            Case System.Windows.Forms.Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' フォームを閉じる
        Me.Close()
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""
        Dim rslt As Integer = 0

        Try

            ' Logged before validation, so rejected and cancelled attempts are logged too.
            FK01.FK01_WriteOpeLog("複写", "複写元: " & Me.txtCdMoto.Text & " " & Me.lblRmMoto.Text & ", 複写先: " & Me.txtCdSaki.Text & " " & Me.lblRmSaki.Text)

            '「複写元」コード未入力チェック
            If Me.txtCdMoto.Text = "" Then
                ' Exit Sub still runs Finally, which shows this message and restores the form.
                msg = "複写元のコードを指定してください"
                Me.ActiveControl = Me.txtCdMoto
                Exit Sub
            End If

            '「複写先」コード未入力チェック
            If Me.txtCdSaki.Text = "" Then
                msg = "複写先のコードを指定してください"
                Me.ActiveControl = Me.txtCdSaki
                Exit Sub
            End If

            '同一コードチェック
            If Me.txtCdMoto.Text = Me.txtCdSaki.Text Then
                msg = "同じコードは指定できません"
                Me.ActiveControl = Me.txtCdSaki
                Exit Sub
            End If

            '確認メッセージ表示
            If (MessageBox.Show("複写元の内容で複写先の内容を更新してもよろしいですか？" & vbCrLf &
                           "実行前の複写先の内容は全て無くなり複写元の内容で上書きされます。", _
                           MDL_M09_Main.C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                ' Button2 makes No the default; declining leaves msg empty, so nothing more is
                ' shown.
                Exit Sub
            End If

            ' Blocks input during the copy; Finally re-enables the form on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '全項目複写実行
            rslt = MDL_M09_Main.m_clsHinInsatu.FncAllCopy(Me.txtCdMoto.Text, Me.txtCdSaki.Text, msg)
            ' On a negative result the success box is skipped, and any text left in msg is shown
            ' from Finally.
            If rslt < 0 Then Exit Sub

            MessageBox.Show("変更しました", MDL_M09_Main.C_MSGBOX_TITLE)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg <> "" Then
                MessageBox.Show(msg, MDL_M09_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
