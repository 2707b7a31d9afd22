' Sets up the customer-specific product price registration form, which builds on the shared
' FRM_COM01_001 base, before it is shown. It arranges the panels and the spread, creates the data
' classes and resets the input controls. The data classes go into MDL_M54_Main fields and all
' share the FK01.gcnnMain connection, so later code reaches the database through those fields. Any
' exception during setup is shown in a message box and sets the dialog result to Abort.
Option Explicit On

Imports System.Windows.Forms '20200522

Partial Public Class FRM_M54_001
    Inherits MiteRio.FRM_COM01_001

    '20060407優先順位キー項目
    Dim m_tokskTnk As New List(Of CLS_M54_TokskTnk.gtypTokskTnk)
    Private m_SpdMouseDownFlg As Boolean = False '20201116

#Region "フォームロード"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        Try
            Me.Text = lblFrmTitle.Text

            m_curEditor = Nothing

            pnl1.SendToBack()                       '20190810

            pnlFoot.SendToBack()                    '20190704
            pnlTitle.SendToBack()                   '20190704

            spdMeisai.Dock = DockStyle.Fill

            ' A nonzero result skips all remaining setup, and strMsg is still empty at that point,
            ' so the Finally block shows no message.
            If SetSpdDefine() <> 0 Then Exit Sub

            MDL_M54_Main.m_clsTokTnk = New CLS_M54_TokskTnk(FK01.gcnnMain)
            MDL_M54_Main.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            MDL_M54_Main.m_clsKazei = New CLS_M01_Kazei(FK01.gcnnMain)

            txtItiranMstCd.Visible = False '一覧表画面遷移の名残り
            txtItiranNum.Visible = False       '20131105
            txtItiranStr.Visible = False       '20150923
            txtItiranRate.Visible = False     '20231018

            With txtItiranNum
                ' The upper bound 999999999 has nine digits, the same as the first argument passed
                ' to SetInputFields below.
                .orgMaxValue = 999999999       '20131203
                .orgMinValue = 0               '20131203
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "") '20120914
            End With

            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()

            txtTokskCd.ReadOnly = False

            With cboTnkFl '20060526
                .Items.Clear()
                ' Each entry pairs a display text with a one-letter code (P, C, K), and index 0
                ' makes quantity the default.
                .AddList("数量", "P")
                .AddList("ｹｰｽ", "C")
                .AddList("重量", "K")
                .SelectedIndex = 0
            End With

            cboSortOrder.SelectedIndex = 0  '20130827
            chkAllHin.Checked = False       '20140128
            chkUseKakeRate.Checked = True   '20231018

            lblTkaSyurui.Text = ""
            lblTkaKakeRate.Text = ""
            lblTaxProcFl.Text = ""

            lblTukaCd_Title.Visible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari) '20200424
            lblTukaCd.Visible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '20200424
        Catch ex As Exception

            Dim st As New StackTrace(False)
            ' Frame 0 of a new StackTrace is this constructor, so the message names the form type
            ' and New rather than the place where the exception was thrown.
            Dim sf As StackFrame = st.GetFrame(0)              '20190704
            strMsg = ex.Message & vbCrLf & vbCrLf
            strMsg = strMsg & sf.GetMethod.ReflectedType.ToString & vbCrLf
            strMsg = strMsg & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先別商品単価登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

End Class
