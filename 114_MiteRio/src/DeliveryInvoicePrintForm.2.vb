' Sets up the delivery-note printing form: the constructor restores the last window layout and
' preview setting from the program's INI file, then restores the previous print conditions. It
' then prepares the spread and panels, clears the input boxes and adapts the F7 button to the
' web-report option. The four print-target checkboxes are put in an array whose indexes match the
' four document names, so one index picks both a document and its checkbox. Any error message ends
' in a warning box and an Abort dialog result.
Option Explicit On

Partial Public Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

    Private m_sokuden As Boolean = False

    '出力帳票種類
    Private m_docNm() As String =
             New String(3) {C_XLS_SHEET_NM_NOHIN _
                          , "納品書(控)" _
                          , C_XLS_SHEET_NM_SEIKYU _
                          , C_XLS_SHEET_NM_3REN _
                         }

    '制御用チェック（非表示）
    Private m_chkInsatuOn() As Ctl_ColorCheck = New Ctl_ColorCheck(3) {}

    Private m_WRUploadKin As Decimal = 0
    Private m_WRUploadKaiNm As String = ""
    Private m_WRUploadTorihikiskCd As String = ""
    Private m_WRUploadTorihikiskNm1 As String = ""
    Private m_WRUploadTorihikiskNm2 As String = ""
    Private totalByZeirit As New List(Of FKDef.gtypTotalByZeirit)


    '**************************************************
    '  納品書フォームの起動
    '**************************************************
    Public Sub New()
        InitializeComponent()

        Dim strMsg As String = ""       'エラーメッセージ
        Dim strIni As String = ""       'INIファイルから取得

        Try
            Me.Text = lblFrmTitle.Text

            '入力部分を不可にする（初期処理中に処理中メッセージ画面が見えるため）
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'フォームの大きさを元に戻す
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIni) = 0 And strIni <> "" Then
                ' CStr of a FormWindowState gives its numeric text, so a saved "2" means
                ' maximized. A saved minimized state is ignored so the form does not open
                ' minimized, and the saved size and position apply only in the normal state.
                If strIni = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIni = CStr(FormWindowState.Minimized) Then
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIni) = 0 And strIni <> "" Then
                        Me.Width = CInt(strIni)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIni) = 0 And strIni <> "" Then
                        Me.Height = CInt(strIni)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIni) = 0 And strIni <> "" Then
                        Me.Top = CInt(strIni)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIni) = 0 And strIni <> "" Then
                        Me.Left = CInt(strIni)
                    End If
                End If
            End If

            'プレビュー
            chkPreview.Checked = True
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strIni)
            ' Preview defaults to on; only a stored "0" turns it off.
            If strIni = "0" Then
                chkPreview.Checked = False
            End If

            'テンプレートファイル名
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '印刷対象チェックボックス（コントロール配列）
            m_chkInsatuOn(0) = chkInsatuOn_Nouhin
            m_chkInsatuOn(1) = chkInsatuOn_NouhinHikae
            m_chkInsatuOn(2) = chkInsatuOn_Seikyu
            m_chkInsatuOn(3) = chkInsatuOn_3ren

            '前回印刷した内容を復元
            MDL_DL11_Main.m_Joken.Initialize()
            ' Initialize resets the conditions before ReadIni fills them, and both must run before
            ' the business combo below, which selects by m_Joken.JigyouCd.
            ReadIni()

            'ＷＥＢ帳票プログラム名称
            If MDL_FK30_WebReport.GetC12Program("DL11", strMsg) <> 0 Then Exit Sub

            ' WinForms docks controls from the back of the z-order first, so after these calls the
            ' title and footer panels take their edges first and the Fill panel gets the rest.
            pnl1.SendToBack()       ' セルパネル
            pnlFoot.SendToBack()    ' フッターパネル
            pnlTitle.SendToBack()   ' タイトルパネル

            'スプレッドの非表示と罫線再定義
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            ' On failure the initial values below are not set.
            If SetSpdDefine() <> 0 Then Exit Sub

            '初期状態
            rdoHakkoYet.Checked = True                          '未発行のみ
            txtDenYmdFr.Text = ""                               '納品日
            txtDenYmdTo.Text = ""
            ChangeDateFromBox.Text = ""                         '異動日
            ChangeDateToBox.Text = ""
            txtDenNoFr.Text = ""                                '納品番号
            txtDenNoTo.Text = ""
            txtTokskCd.Text = ""                                '得意先コード
            lblTokskNm.Text = ""
            txtTokskCd.m_GaikokuCheckOn = 1
            txtTokskCd.m_GaikokuLockOn = 2

            'コンボボックス設定（(対象データなしでも)「全て」を表示する）
            FK04.FK04_SetCombo_Jigyou(True, strMsg, BusinessCombo)                   '事業
            FK04.FK04_GetComboSelectIndex(BusinessCombo, MDL_DL11_Main.m_Joken.JigyouCd, True, -1, 0)

            'Webレポート対応（アップロードボタンは使用時のみ表示）
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkWRRenkei.Visible = True
                chkWRRenkei.Enabled = True
                chkWRRenkei.Checked = False
                btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                btnF7.Enabled = True
            Else
                chkWRRenkei.Visible = False
                chkWRRenkei.Enabled = False
                chkWRRenkei.Checked = False
                btnF7.Text = ""
                btnF7.Enabled = False
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this constructor, so the message names this class
            ' and ".ctor".
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
            Exit Sub

        Finally
            ' Runs after normal completion, early exits and caught errors alike, so any message
            ' set by this constructor or its callees aborts the dialog.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


End Class
