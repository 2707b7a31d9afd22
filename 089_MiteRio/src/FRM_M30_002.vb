''' <summary>
''' Dialog that asks for the staff code to copy to, checked against the source code in m_SrcTanCd.
''' Escape closes it without setting m_CopyTanCd. F5 or OK rejects an empty code or one equal to the
''' source, then logs the copy and stores the code in m_CopyTanCd before closing. An empty
''' m_CopyTanCd after closing therefore means no copy was confirmed.
''' </summary>
Public Class FRM_M30_002
    Public m_SrcTanCd As String
    Public m_CopyTanCd As String
    Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()


        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        txtTanCd.Text = ""
        Me.txtTanCd.CdCheck()
        m_CopyTanCd = ""

    End Sub

    Private Sub FRM_M30_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
            Case Keys.F5
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If txtTanCd.Text = "" Then
            System.Windows.Forms.MessageBox.Show("コピー先の担当者コードを指定してください",
                                                 MDL_M30_Main.C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK)
            Exit Sub
        End If
        ' Plain string compare, so a code that differs only by case or spaces passes.
        If m_SrcTanCd = txtTanCd.Text Then
            System.Windows.Forms.MessageBox.Show("コピー元と同じ担当者は指定できません", MDL_M30_Main.C_MSGBOX_TITLE,
                                                 System.Windows.Forms.MessageBoxButtons.OK)

            Exit Sub
        End If
        FK01.FK01_WriteOpeLog("複写", "複写元担当者コード: " & m_SrcTanCd _
                                     & ", 複写先担当者コード: " & txtTanCd.Text)

        ' Set only after both checks and the log write succeed.
        m_CopyTanCd = txtTanCd.Text
        Me.Close()
    End Sub

End Class
