' Sets up a stepped company-registration dialog: it fixes the window size, creates the data
' classes on the shared connection `gcnnMain`, limits the input lengths, and shows only the
' company panel among four stacked panels. It then fills the copy-source company list, builds the
' copy-master selection, and formats the closing-date box as month and day. Any failure leaves
' text in `rtn`, which the `Finally` block shows as a warning before setting `DialogResult` to
' Abort.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CompanyAddForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 現在のパネル
    ''' </summary>
    Private m_MngPnel As PnlStep = PnlStep.SetKaisya

    Private m_CopyMstCheckedFl As Boolean = True

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CopyMstCheck7 As Ctl_ColorCheck
    Friend WithEvents CopyMstCheck6 As Ctl_ColorCheck
    Friend WithEvents CopyMstCheck5 As Ctl_ColorCheck
    Friend WithEvents CopyMstCheck4 As Ctl_ColorCheck
    Friend WithEvents CopyMstCheck3 As Ctl_ColorCheck
    Friend WithEvents CopyMstCheck2 As Ctl_ColorCheck
    Friend WithEvents CopyMstCheck1 As Ctl_ColorCheck
    Friend WithEvents Label19 As Label
    Friend WithEvents txtKessanYmd As Ctl_GcColorDate
    Friend WithEvents lblMemo As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents pnlKetaJur As Panel
    Friend WithEvents radSyosu_Jur_4 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Jur_3 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Jur_2 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Jur_1 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Jur_0 As Ctl_ColorRadio
    Friend WithEvents pnlKetaTanka As Panel
    Friend WithEvents radSyosu_Tanka_4 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Tanka_3 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Tanka_2 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Tanka_1 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Tanka_0 As Ctl_ColorRadio
    Friend WithEvents pnlKetaSur As Panel
    Friend WithEvents radSyosu_Sur_4 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Sur_3 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Sur_2 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Sur_1 As Ctl_ColorRadio
    Friend WithEvents radSyosu_Sur_0 As Ctl_ColorRadio
    Friend WithEvents Label20 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtKessanMd As Ctl_GcColorDate
    Friend WithEvents Label21 As Label

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期値設定
        Dim rtn As String = ""
        Dim ds As DataSet = Nothing

        ' `rtn` is the only error channel here: every exit from this block goes through `Finally`,
        ' and a non-empty `rtn` there means failure.
        Try
            Me.Text = lblFrmTitle.Text               'フォームキャプション
            lblMemo.Visible = False
            ' Docked controls at the back of the z-order are laid out first, so these bars claim
            ' their edges before the `Fill` panels take the remaining space.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' フォームサイズ固定
            Me.Width = 803
            Me.Height = 548

            'グローバルクラス生成
            CompanyData = New CompanyRepository(gcnnMain)                      '会社クラスインスタンス
            ' Uses the same `gcnnMain` connection as `CompanyData`.
            m_clsHanbNdo = New CLS_C02_HanbNdo(gcnnMain)

            txtCd.MaxLength = 4
            txtNm.MaxLength = 40
            txtRm.MaxLength = 10
            KanaNameBox.MaxLength = 40
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 30
            txtAdr2.MaxLength = 30
            txtTelno.MaxLength = 14
            FaxNumberBox.MaxLength = 14
            txtMail.MaxLength = 50
            txtUrl.MaxLength = 50

            ' As the user types a name in `txtNm`, the IME reading is written into `KanaNameBox`
            ' as katakana.
            ImeComp.SetReadingStringOutput(txtNm, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Katakana))

            ' All four panels fill the same area; only `CompanyPanel` starts visible, which
            ' matches `m_MngPnel` starting at `SetKaisya`.
            CompanyPanel.Visible = True
            CompanyPanel.Dock = DockStyle.Fill
            Me.ActiveControl = txtNm

            SalesDatePanel.Visible = False
            SalesDatePanel.Dock = DockStyle.Fill
            CopyCompanyPanel.Visible = False
            CopyCompanyPanel.Dock = DockStyle.Fill
            pnlCopyMst.Visible = False
            pnlCopyMst.Dock = DockStyle.Fill

            ' F10 stays disabled on the first step.
            btnF10.Enabled = False

            ' コンテナ初期処理
            InitContainer(Me.CompanyPanel)
            InitContainer(Me.SalesDatePanel)
            InitContainer(Me.CopyCompanyPanel)
            InitContainer(Me.pnlCopyMst)

            ' The company code defaults to "0001".
            txtCd.Text = "0001"

            '決算月
            With Me.txtKessanMd
                ' `DisplayFields` controls how the value looks when the box is not being edited,
                ' and `Fields` controls the edit layout; both use the same
                ' month-literal-day-literal order, so a closing date reads like 3月31日.
                .DisplayFields.Clear()
                .DisplayFields.AddRange(New DateDisplayField() {
                New DateMonthDisplayField(True, MonthPattern.WholeDigit),
                New DateLiteralDisplayField("月"),
                New DateDayDisplayField(True),
                New DateLiteralDisplayField("日")})

                .Fields.Clear()
                .Fields.AddRange(New DateField() {
                New DateMonthField(MonthPattern.WholeDigit),
                New DateLiteralField("月"),
                New DateDayField(),
                New DateLiteralField("日")})
            End With

            ' 複写元FK会計会社情報取得
            ds = New DataSet
            ' When the return value is non-zero, the list holds only a blank entry. Otherwise a
            ' blank entry comes first, followed by one "code:name" item per row, for example
            ' "0002:" followed by that company's name.
            If CompanyData.GetKaisya(ds, "", rtn) <> 0 Then
                cboCopyKaisya.Items.Add("")
            Else
                cboCopyKaisya.Items.Add("")
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    cboCopyKaisya.Items.Add(CStr(ds.Tables(0).Rows(i).Item("KAISYA_CD")) _
                            & ":" _
                            & CStr(ds.Tables(0).Rows(i).Item("KAISYA_NM")))
                Next
                ds.Dispose()
                ds = Nothing
            End If

            ' A non-zero result replaces `rtn` with a fixed message, and `Exit Try` skips the
            ' remaining setup.
            If SetCopyMst(rtn) <> 0 Then
                rtn = "複写元マスタ指定画面の作成に失敗しました"
                Exit Try
            End If

            ' Leaves the closing date empty after the field layout has been rebuilt.
            Me.txtKessanMd.Text = ""
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new `StackTrace` is this constructor, so the message ends with its
            ' declaring type and its method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            rtn = ex.Message & vbNewLine & vbNewLine _
            & sf.GetMethod.ReflectedType.ToString() & vbNewLine _
            & sf.GetMethod.Name

        Finally
            If rtn <> "" Then
                MessageBox.Show(rtn, "会社データ新規追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort lets the code that opens this form see that setup did not complete.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

End Class
