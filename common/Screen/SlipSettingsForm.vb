' Settings dialog with two checklists, display and function, built entirely in code. The
' constructor keeps references to the caller's name and value lists, and Load fills each checklist
' by pairing name i with value i. The OK handler copies every check state back into the same value
' lists by index, calls OnSetteiWritten and closes with OK. Cancel, Esc or the close box write
' nothing, so the caller's lists change only on OK. Captions, the note, Enter-as-OK and F5-as-OK
' are set through properties after construction and before the dialog is shown.
Option Explicit On

''' <summary>
''' 伝票入力の伝票設定ダイアログ。どこにも定義がないため各部の呼出元（その他メニュー「伝票設定」）から書いた形。
''' 各部の FRM_Dxx_011 がこれを継承し、g_Settei の表示設定・機能設定の値リストと、一覧に出す項目名を渡す。
''' 項目名 i の行に値 i のチェックを付けて示し、OK のときだけチェックを値リストに書き戻して DialogResult.OK で閉じる
''' （画面への反映と保存は呼出元の ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou。書き戻しの後に部ごとの処理が
''' 要るときは OnSetteiWritten を上書きする）。
''' </summary>
Public Class SlipSettingsForm
    Inherits Form

    ''' <summary>
    ''' These are references to the caller's lists, not copies, so writing m_HyojiValue(i) changes
    ''' the caller's list directly.
    ''' </summary>
    Private ReadOnly m_HyojiText As IList(Of String)
    Private ReadOnly m_HyojiValue As List(Of Boolean)
    Private ReadOnly m_KinouText As IList(Of String)
    ''' <summary>
    ''' Each value list needs at least as many entries as its name list, because Load reads value(i)
    ''' for every name.
    ''' </summary>
    Private ReadOnly m_KinouValue As List(Of Boolean)

    ''' <summary>
    ''' Backing field for F5IsOk; the KeyDown handler reads it.
    ''' </summary>
    Private m_F5IsOk As Boolean

    Private lblHyoji As New Label
    Private lstHyoji As New CheckedListBox
    Private lblKinou As New Label
    Private lstKinou As New CheckedListBox
    Private lblNote As New Label
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    ''' <param name="PI_Title">ウィンドウタイトル</param>
    ''' <param name="PI_HyojiText">表示設定の一覧に出す項目名（値リストと同じ並び）</param>
    ''' <param name="PI_HyojiValue">表示設定の値（g_Settei.Hyoji_ItemValue。OK でこのリストに書き戻す）</param>
    ''' <param name="PI_KinouText">機能設定の一覧に出す項目名（値リストと同じ並び）</param>
    ''' <param name="PI_KinouValue">機能設定の値（g_Settei.Kinou_ItemValue。OK でこのリストに書き戻す）</param>
    Public Sub New(ByVal PI_Title As String,
                   ByVal PI_HyojiText As IList(Of String), ByVal PI_HyojiValue As List(Of Boolean),
                   ByVal PI_KinouText As IList(Of String), ByVal PI_KinouValue As List(Of Boolean))
        m_HyojiText = PI_HyojiText
        m_HyojiValue = PI_HyojiValue
        m_KinouText = PI_KinouText
        m_KinouValue = PI_KinouValue

        ' Layout is suspended while the controls are positioned and resumed once at the end of the
        ' constructor.
        Me.SuspendLayout()
        lblHyoji.Text = "表示設定"
        lblHyoji.Location = New Point(12, 9)
        lblHyoji.AutoSize = True
        lstHyoji.Location = New Point(12, 28)
        lstHyoji.Size = New Size(260, 250)
        lstHyoji.CheckOnClick = True
        lstHyoji.TabIndex = 0
        lblKinou.Text = "機能設定"
        lblKinou.Location = New Point(284, 9)
        lblKinou.AutoSize = True
        lstKinou.Location = New Point(284, 28)
        lstKinou.Size = New Size(260, 250)
        lstKinou.CheckOnClick = True
        lstKinou.TabIndex = 1
        lblNote.Location = New Point(12, 284)
        lblNote.AutoSize = True

        btnOk.Text = "OK"
        btnOk.Location = New Point(368, 306)
        btnOk.Size = New Size(85, 28)
        btnOk.TabIndex = 2
        btnCancel.Text = "キャンセル"
        ' A button DialogResult closes the dialog without running any handler, so Cancel skips the
        ' write-back.
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(459, 306)
        btnCancel.Size = New Size(85, 28)
        btnCancel.TabIndex = 3

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.CancelButton = btnCancel
        Me.ClientSize = New Size(556, 346)
        Me.Controls.AddRange(New Control() {lblHyoji, lstHyoji, lblKinou, lstKinou, lblNote, btnOk, btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = PI_Title
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>表示設定一覧の見出し</summary>
    Public Property HyojiCaption As String
        Get
            Return lblHyoji.Text
        End Get
        Set(value As String)
            lblHyoji.Text = value
        End Set
    End Property

    ''' <summary>機能設定一覧の見出し</summary>
    Public Property KinouCaption As String
        Get
            Return lblKinou.Text
        End Get
        Set(value As String)
            lblKinou.Text = value
        End Set
    End Property

    ''' <summary>一覧の下に出す注記（空なら何も出さない）</summary>
    Public Property Note As String
        Get
            Return lblNote.Text
        End Get
        Set(value As String)
            lblNote.Text = value
        End Set
    End Property

    ''' <summary>True なら Enter で OK（AcceptButton）</summary>
    Public Property EnterIsOk As Boolean
        Get
            ' Derived from AcceptButton, so there is no separate field to keep in step.
            Return Me.AcceptButton Is btnOk
        End Get
        Set(value As Boolean)
            Me.AcceptButton = If(value, btnOk, Nothing)
        End Set
    End Property

    ''' <summary>True なら F5 で OK（ボタンは「OK(F5)」）</summary>
    Public Property F5IsOk As Boolean
        Get
            Return m_F5IsOk
        End Get
        Set(value As Boolean)
            m_F5IsOk = value
            ' KeyPreview lets the form see F5 before the focused checklist does; switching the
            ' flag off turns it off again.
            Me.KeyPreview = value
            btnOk.Text = If(value, "OK(F5)", "OK")
        End Set
    End Property

    ''' <summary>OK で値リストに書き戻した後に呼ばれる（部ごとの保存など）。</summary>
    Protected Overridable Sub OnSetteiWritten()
    End Sub

    Private Sub SlipSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For i As Integer = 0 To m_HyojiText.Count - 1
            ' Adding with a Boolean sets the initial check, so a True value shows its name ticked.
            lstHyoji.Items.Add(m_HyojiText(i), m_HyojiValue(i))
        Next
        For i As Integer = 0 To m_KinouText.Count - 1
            lstKinou.Items.Add(m_KinouText(i), m_KinouValue(i))
        Next
    End Sub

    Private Sub SlipSettingsForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F5 does nothing unless F5IsOk was set to True.
        If m_F5IsOk AndAlso e.KeyCode = Keys.F5 Then
            e.Handled = True
            ' PerformClick runs the same handler as a mouse click, so the write-back is identical.
            btnOk.PerformClick()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        For i As Integer = 0 To lstHyoji.Items.Count - 1
            ' Values are written back by position; only the first Items.Count entries change, and
            ' any extra entries in the value list are left alone.
            m_HyojiValue(i) = lstHyoji.GetItemChecked(i)
        Next
        For i As Integer = 0 To lstKinou.Items.Count - 1
            m_KinouValue(i) = lstKinou.GetItemChecked(i)
        Next
        OnSetteiWritten()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
