''' <summary>
''' 詳細設定 (defined nowhere; written from its caller FRM_DL46_001.btnSyosai_Click and the fields
''' of MDL_DL46_001.Joken, like the sibling dialogs of 065/066): edits the detailed search
''' conditions, the consignee and the print settings in MDL_DL46_Main.m_Joken and the output
''' folder. Only OK writes back (m_Joken, WriteUnyo_Kyoyu, ZenkaiDir); Cancel leaves all unchanged.
''' </summary>
Public Class FRM_DL46_002
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Caption for every message box this dialog shows, both the range check and the exception
    ''' reports.
    ''' </summary>
    Private Const C_TITLE As String = "海外文書(発注)"

    ''' <summary>
    ''' Grid with four columns: columns 0 and 2 hold labels, and columns 1 and 3 hold the input
    ''' controls. AddRow grows it by one row per call.
    ''' </summary>
    Private ReadOnly tbl As New TableLayoutPanel
    Private ReadOnly txtHtuYmdFr As New TextBox, txtHtuYmdTo As New TextBox
    Private ReadOnly txtJyuNoFr As New TextBox, txtJyuNoTo As New TextBox
    Private ReadOnly txtSirskNm As New TextBox
    Private ReadOnly txtBukaCd As New TextBox, txtTanCd As New TextBox
    Private ReadOnly txtTekiyou As New TextBox
    Private ReadOnly txtHinCd As New TextBox, txtHinNm As New TextBox
    Private ReadOnly txtKenmei As New TextBox, txtBikou As New TextBox
    ''' <summary>
    ''' Item indexes 0, 1 and 2 map to All, MarkOn and MarkOff in both InitControl and btnOk_Click,
    ''' so the item order set in New must stay the same.
    ''' </summary>
    Private ReadOnly cboMark As New ComboBox
    Private ReadOnly txtInpman As New TextBox
    Private ReadOnly chkSortSirskCd As New CheckBox
    Private ReadOnly txtNm1 As New TextBox, txtNm2 As New TextBox
    Private ReadOnly txtAdr1 As New TextBox, txtAdr2 As New TextBox, txtAdr3 As New TextBox, txtAdr4 As New TextBox
    Private ReadOnly txtTel As New TextBox, txtFax As New TextBox
    Private ReadOnly chkUseSignGazo As New CheckBox
    Private ReadOnly chkSurDecZero As New CheckBox, chkJurDecZero As New CheckBox, chkTankaDecZero As New CheckBox
    Private ReadOnly chkInjiHinCd As New CheckBox, chkInjiHinNm2 As New CheckBox
    Private ReadOnly txtOutDir As New TextBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Dim strMsg As String = ""
        Try
            Me.Name = "FRM_DL46_002"
            Me.Text = "詳細設定"
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            ' KeyPreview lets the form's KeyDown see F5 before the focused control, so F5 acts as
            ' OK from any field.
            Me.KeyPreview = True
            Me.AutoSize = True
            Me.AutoSizeMode = AutoSizeMode.GrowAndShrink

            tbl.ColumnCount = 4
            tbl.AutoSize = True
            tbl.Padding = New Padding(8)
            cboMark.DropDownStyle = ComboBoxStyle.DropDownList
            cboMark.Items.AddRange(New Object() {"全て", "マークあり", "マークなし"})
            chkSortSirskCd.Text = "仕入先順"
            chkUseSignGazo.Text = "署名を使用する"
            chkSurDecZero.Text = "数量 小数部ゼロ印字"
            chkJurDecZero.Text = "重量 小数部ゼロ印字"
            chkTankaDecZero.Text = "単価 小数部ゼロ印字"
            chkInjiHinCd.Text = "品コード印字"
            chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE
            ' AutoSize lets each check box take the width of its caption inside the auto-sized
            ' grid.
            For Each c As CheckBox In New CheckBox() {chkSortSirskCd, chkUseSignGazo, chkSurDecZero, chkJurDecZero, chkTankaDecZero, chkInjiHinCd, chkInjiHinNm2}
                c.AutoSize = True
            Next

            ' Rows appear top to bottom in call order. Each call fills one row.
            AddRow("発行日", txtHtuYmdFr, "～", txtHtuYmdTo)
            AddRow("受注No", txtJyuNoFr, "～", txtJyuNoTo)
            AddRow("仕入先名", txtSirskNm, "部課", txtBukaCd)
            AddRow("担当者", txtTanCd, "入力者", txtInpman)
            AddRow("摘要", txtTekiyou, "件名", txtKenmei)
            AddRow("品名コード", txtHinCd, "品名", txtHinNm)
            AddRow("明細備考", txtBikou, "マーク", cboMark)
            ' An empty label adds no Label, and Nothing leaves that cell empty.
            AddRow("", chkSortSirskCd, "", Nothing)
            AddRow("直送先名1", txtNm1, "直送先名2", txtNm2)
            AddRow("直送先住所1", txtAdr1, "直送先住所2", txtAdr2)
            AddRow("直送先住所3", txtAdr3, "直送先住所4", txtAdr4)
            AddRow("TEL", txtTel, "FAX", txtFax)
            AddRow("", chkUseSignGazo, "", chkInjiHinCd)
            AddRow("", chkInjiHinNm2, "", chkSurDecZero)
            AddRow("", chkJurDecZero, "", chkTankaDecZero)
            ' This is the only control given an explicit width.
            txtOutDir.Width = 300
            AddRow("出力先フォルダ", txtOutDir, "", Nothing)

            btnOk.Text = "OK(F5)"
            btnCancel.Text = "キャンセル"
            btnOk.AutoSize = True
            btnCancel.AutoSize = True
            ' Appends an empty last row. RowCount - 1 is its index, so the buttons land in columns
            ' 2 and 3 of that row. With 17 AddRow calls, RowCount is 17 and the buttons sit in row
            ' 16.
            AddRow("", Nothing, "", Nothing)
            tbl.Controls.Add(btnOk, 2, tbl.RowCount - 1)
            tbl.Controls.Add(btnCancel, 3, tbl.RowCount - 1)
            Me.Controls.Add(tbl)
            ' Esc clicks btnCancel. No AcceptButton is set, so Enter does not confirm; only the
            ' button and F5 do.
            Me.CancelButton = btnCancel

            ' Must run after the cboMark items are added, because setting SelectedIndex to 1 or 2
            ' on an empty list throws.
            InitControl()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message names this
            ' constructor and its class.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller tell that the dialog failed to build.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' r is the row count before the increment, so the first call fills row 0 and each later call
    ''' fills the next row.
    ''' </summary>
    Private Sub AddRow(lbl1 As String, ctl1 As Control, lbl2 As String, ctl2 As Control)
        Dim r As Integer = tbl.RowCount
        tbl.RowCount = r + 1
        If lbl1 <> "" Then tbl.Controls.Add(New Label With {.Text = lbl1, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, r)
        If ctl1 IsNot Nothing Then tbl.Controls.Add(ctl1, 1, r)
        If lbl2 <> "" Then tbl.Controls.Add(New Label With {.Text = lbl2, .AutoSize = True, .Anchor = AnchorStyles.Left}, 2, r)
        If ctl2 IsNot Nothing Then tbl.Controls.Add(ctl2, 3, r)
    End Sub

    Private Sub InitControl()
        With MDL_DL46_Main.m_Joken
            txtHtuYmdFr.Text = .HtuYmdFr
            txtHtuYmdTo.Text = .HtuYmdTo
            txtJyuNoFr.Text = .JyuNoFr
            txtJyuNoTo.Text = .JyuNoTo
            txtSirskNm.Text = .SirskNm_Like
            txtBukaCd.Text = .BukaCd
            txtTanCd.Text = .TanCd
            txtTekiyou.Text = .Tekiyou_Like
            txtHinCd.Text = .HinCd
            txtHinNm.Text = .HinNm_Like
            txtKenmei.Text = .Kenmei_Like
            txtBikou.Text = .Bikou_Like
            ' Any Mark other than MarkOn or MarkOff shows as item 0.
            cboMark.SelectedIndex = If(.Mark = MDL_DL46_001.enmMark.MarkOn, 1, If(.Mark = MDL_DL46_001.enmMark.MarkOff, 2, 0))
            txtInpman.Text = .Inpman
            chkSortSirskCd.Checked = .SortSirskCd
            txtNm1.Text = .Consignnee_Nm1
            txtNm2.Text = .Consignnee_Nm2
            txtAdr1.Text = .Consignnee_Adr1
            txtAdr2.Text = .Consignnee_Adr2
            txtAdr3.Text = .Consignnee_Adr3
            txtAdr4.Text = .Consignnee_Adr4
            txtTel.Text = .Consignnee_Tel
            txtFax.Text = .Consignnee_Fax
            chkUseSignGazo.Checked = .UseSignGazo
            ' A box is checked only for Zero. Saving an unchecked box writes Nasi, so any other
            ' stored value becomes Nasi after OK.
            chkSurDecZero.Checked = (.SurInjiDecZero = MDL_DL46_001.enmInjiDecimalZero.Zero)
            chkJurDecZero.Checked = (.JurInjiDecZero = MDL_DL46_001.enmInjiDecimalZero.Zero)
            chkTankaDecZero.Checked = (.TankaInjiDecZero = MDL_DL46_001.enmInjiDecimalZero.Zero)
            chkInjiHinCd.Checked = .InjiHinCd
            chkInjiHinNm2.Checked = .InjiHinNm2
        End With
        ' The ini section is Me.Name with 002 replaced by 001, which gives FRM_DL46_001. Changing
        ' Me.Name in New would change which entry is read and written.
        Dim strDir As String = ""
        ' FRM_DL46_001 reads its output folder from the same ZenkaiDir entry.
        Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", strDir)
        txtOutDir.Text = strDir
    End Sub

    ''' <summary>
    ''' Checks the date range, copies every control into m_Joken, saves the folder to the ini, calls
    ''' WriteUnyo_Kyoyu and closes with OK. A rejected range keeps the dialog open with nothing
    ''' saved.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            ' The log entry is written before validation, so it is recorded even when the range is
            ' rejected.
            FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' An empty end leaves the range open.
            If txtHtuYmdFr.Text.Trim <> "" AndAlso txtHtuYmdTo.Text.Trim <> "" AndAlso txtHtuYmdFr.Text.Trim > txtHtuYmdTo.Text.Trim Then
                ' The ends are compared as trimmed text, not as dates. The order is right only
                ' when both ends use the same fixed-width form. Focus goes to the To box so that
                ' end can be corrected, and Exit Try skips saving with strMsg still empty.
                Me.ActiveControl = txtHtuYmdTo
                MessageBox.Show("発行日の範囲指定が不正です", C_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            With MDL_DL46_Main.m_Joken
                .HtuYmdFr = txtHtuYmdFr.Text.Trim
                .HtuYmdTo = txtHtuYmdTo.Text.Trim
                .JyuNoFr = txtJyuNoFr.Text.Trim
                .JyuNoTo = txtJyuNoTo.Text.Trim
                .SirskNm_Like = txtSirskNm.Text.Trim
                .BukaCd = txtBukaCd.Text.Trim
                .TanCd = txtTanCd.Text.Trim
                .Tekiyou_Like = txtTekiyou.Text.Trim
                .HinCd = txtHinCd.Text.Trim
                .HinNm_Like = txtHinNm.Text.Trim
                .Kenmei_Like = txtKenmei.Text.Trim
                .Bikou_Like = txtBikou.Text.Trim
                ' This is the reverse of the mapping in InitControl. Any index other than 1 or 2
                ' gives All.
                .Mark = If(cboMark.SelectedIndex = 1, MDL_DL46_001.enmMark.MarkOn, If(cboMark.SelectedIndex = 2, MDL_DL46_001.enmMark.MarkOff, MDL_DL46_001.enmMark.All))
                .Inpman = txtInpman.Text.Trim
                .SortSirskCd = chkSortSirskCd.Checked
                .Consignnee_Nm1 = txtNm1.Text.Trim
                .Consignnee_Nm2 = txtNm2.Text.Trim
                .Consignnee_Adr1 = txtAdr1.Text.Trim
                .Consignnee_Adr2 = txtAdr2.Text.Trim
                .Consignnee_Adr3 = txtAdr3.Text.Trim
                .Consignnee_Adr4 = txtAdr4.Text.Trim
                .Consignnee_Tel = txtTel.Text.Trim
                .Consignnee_Fax = txtFax.Text.Trim
                .UseSignGazo = chkUseSignGazo.Checked
                .SurInjiDecZero = If(chkSurDecZero.Checked, MDL_DL46_001.enmInjiDecimalZero.Zero, MDL_DL46_001.enmInjiDecimalZero.Nasi)
                .JurInjiDecZero = If(chkJurDecZero.Checked, MDL_DL46_001.enmInjiDecimalZero.Zero, MDL_DL46_001.enmInjiDecimalZero.Nasi)
                .TankaInjiDecZero = If(chkTankaDecZero.Checked, MDL_DL46_001.enmInjiDecimalZero.Zero, MDL_DL46_001.enmInjiDecimalZero.Nasi)
                .InjiHinCd = chkInjiHinCd.Checked
                .InjiHinNm2 = chkInjiHinNm2.Checked
            End With
            ' m_Joken and the ini entry are already updated here. If WriteUnyo_Kyoyu throws, those
            ' changes stay while the dialog remains open.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", txtOutDir.Text.Trim)

            MDL_DL46_001.WriteUnyo_Kyoyu()
            ' Set before Close, so ShowDialog returns OK.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching m_Joken or the ini, so the caller sees no OK result.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' F5 calls btnOk_Click directly with Nothing arguments, which that handler never reads.
    ''' Handled keeps the key from reaching the focused control.
    ''' </summary>
    Private Sub FRM_DL46_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            btnOk_Click(Nothing, Nothing)
        End If
    End Sub

End Class
