''' <summary>
''' 輸入経費リスト　詳細設定：印刷するプリンタを選ぶ。選んだプリンタは
''' メイン画面（FRM_LS02_001）の ZenkaiPrinterName に保存し、印刷(F10)がそれを読む。
''' 同じ詳細設定をもつ帳票（006 の FRM_LS44_002）は、保存先の ini セクション・キーと題名を渡して使う。
''' </summary>
Public Class FRM_LS02_002
    ''' <summary>
    ''' Title used on every message box. It comes from the constructor argument so that a derived
    ''' form can reuse the dialog under its own name.
    ''' </summary>
    Private ReadOnly C_MSGBOX_TITLE As String
    ''' <summary>
    ''' Section and key in the program's INI file. The last printer is read from there during
    ''' construction and written back there on OK.
    ''' </summary>
    Private ReadOnly m_IniSection As String
    Private ReadOnly m_IniKey As String

    Public Sub New()
        Me.New("FRM_LS02_001", "ZenkaiPrinterName", "輸入経費リスト")
    End Sub

    ''' <summary>
    ''' Any exception during setup is shown and sets DialogResult to Abort, which a caller can check
    ''' before showing the form.
    ''' </summary>
    Protected Sub New(ByVal PI_IniSection As String, ByVal PI_IniKey As String, ByVal PI_Title As String)
        C_MSGBOX_TITLE = PI_Title
        m_IniSection = PI_IniSection
        m_IniKey = PI_IniKey

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msgText As String = ""              'エラーメッセージ
        Dim WANPrinterName As String = ""
        Dim rtnCD As String

        Try

            'ショートカット設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'プリンタリスト取得
            Dim strDefPrinter As String = ""
            Dim arrPrinteList() As String
            Dim WANPrinterInfName As String = ""

            '前回選択プリンタ取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_IniSection, m_IniKey, WANPrinterName) = 0 And WANPrinterName <> "" Then
                ' The saved name is used only when the INI read returned 0 and the value is not
                ' empty. Otherwise an empty name goes to the WAN printer check.
                WANPrinterInfName = Trim(WANPrinterName)
            End If

            'WANプリンタキー再確認
            rtnCD = Com02.Com02_CheckWanPrinter(WANPrinterInfName, "", False)

            'プリンタ一覧取得
            arrPrinteList = FK04.FK04_GetPrinter(strDefPrinter)

            'コンボ設定
            For ii As Integer = 0 To arrPrinteList.Length - 1
                ' Each name from FK04_GetPrinter is passed as both arguments of AddList.
                cboPrinter.AddList(arrPrinteList(ii), arrPrinteList(ii))
            Next

            '規定プリンタを選択（前回印刷時のプリンタキーではない時）
            If rtnCD <> "" Then
                ' A non-empty result from Com02_CheckWanPrinter is preselected. Otherwise the
                ' default printer returned through strDefPrinter is tried.
                FK04.FK04_GetComboSelectIndex(cboPrinter, rtnCD, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                ' SelectedIndex stays -1 when the default printer is not in the list, so the first
                ' entry is taken instead. The Count check means an empty printer list leaves
                ' nothing selected.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = cboPrinter

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            msgText = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort tells the opener that setup failed.
                DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LS02_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are handled only when CtlDef reports no open dropdown on the active control and the
        ' form is enabled.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    Call btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    ' F5 takes the same path as the OK button, including the empty-printer check.
                    Call btnOk_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim msgText As String = ""               'エラーメッセージ

        Try
            ' Stops the save when no printer text is present, as happens with an empty printer
            ' list.
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '前回印刷プリンタの格納
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_IniSection, m_IniKey, cboPrinter.SelectedItem.Text)

            ' OK is set only after the INI write has succeeded. If that write throws, the message
            ' is shown in the Finally and the dialog stays open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            msgText = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing a modal dialog without setting DialogResult leaves it as Cancel, and the INI is
        ' not written.
        Me.Close()
    End Sub

End Class
