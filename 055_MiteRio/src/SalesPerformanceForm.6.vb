' Drives the condition area and the list header of a sales performance screen. Choosing a report
' type resets and re-targets two pairs of from/to code boxes, and for the classification report
' types the classification combo picks which lookup each pair uses. Validated handlers keep every
' To value at or above its From, and validating the first period's From also fills the second
' period from the sales period info returned for the first period's To date. SetTiltle_Spread
' builds header captions from lblTitle/lblTitle2 and m_Joken, so the labels must already match the
' chosen report before it runs.
Option Strict Off
Option Explicit On

Imports MiteRio.Com02
Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Common
Imports AdvanceSoftware.VBReport

Partial Public Class SalesPerformanceForm
    Inherits FRM_COM01_001

#Region "列挙体宣言"
    Private Enum enmSheet
        Normal = 0
        Normal_Hin
        Two_KaiNasi
        Two_KaiNasi_Hin
        Two_KaiAri
        Two_KaiAri_Hin
    End Enum

    ''' <summary>
    ''' Spread column indices: Syukei1=0, Syukei2=1, Kikan1_1..Kikan1_4=2..5,
    ''' Kikan2_1..Kikan2_4=6..9. SetTiltle_Spread writes captions to columns 2–4 and 6–8 and toggles
    ''' 6–9 as a block.
    ''' </summary>
    Private Enum enmCol
        Syukei1 = 0
        Syukei2
        Kikan1_1
        Kikan1_2
        Kikan1_3
        Kikan1_4
        Kikan2_1
        Kikan2_2
        Kikan2_3
        Kikan2_4
    End Enum
#End Region

    'List画面表示モード
    Private Enum MyMode
        InitErr = 0     'データ取得前
        Init            '初期化
        Display         '表示
    End Enum

#Region "表示条件フォーカスを得た時にラベルの色を変える処理"

    ''' <summary>
    ''' 帳表選択時
    ''' </summary>
    Private Sub cboTyohyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTyohyo.SelectedIndexChanged
        ' Codes and names are cleared before the lookup master changes, so no code picked under
        ' the previous report type stays against a different master.
        txtTitleCdFr.Text = ""
        lblTitleRmFr.Text = ""
        txtTitleCdTo.Text = ""
        lblTitleRmTo.Text = ""
        txtTitleCdFr2.Text = ""
        lblTitleRmFr2.Text = ""
        txtTitleCdTo2.Text = ""
        lblTitleRmTo2.Text = ""

        ' The classification combo is reset to item 0 and locked; only the classification cases
        ' below unlock it. Setting SelectedIndex can raise cboHinBnr_SelectedIndexChanged with the
        ' new report type already selected; the assignments that follow then set labels and
        ' masters directly.
        cboHinBnr.Items(0).Visible = True
        cboHinBnr.SelectedIndex = 0

        cboHinBnr.ReadOnly = True
        cboHinBnr.TabStop = False

        ' SelectedIndex is compared with ReportType values, so the combo's item order must match
        ' that enum. An index matching no case leaves the boxes only cleared. In every case the
        ' first pair is editable; the second pair is editable, with a caption, only for the
        ' two-key types (TokHin, HinBnrHin, TanSeq, TanToksk, TanHinBnr, TanHin).
        Select Case cboTyohyo.SelectedIndex
            Case ReportType.Seqsk
                lblTitle.Text = "請求先"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            Case ReportType.Toksk
                lblTitle.Text = "得意先"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            ' Item 0 is hidden and item 1 selected, so a classification level must be chosen.
            ' Index 1 matches gstrHIN_BNR1 and the HinBnr1 master set just below.
            Case ReportType.HinBnr   '品分類
                cboHinBnr.ReadOnly = False
                cboHinBnr.TabStop = True
                cboHinBnr.Items(0).Visible = False
                cboHinBnr.SelectedIndex = 1

                lblTitle.Text = gstrHIN_BNR1
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            Case ReportType.Hin
                lblTitle.Text = "商品"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            Case ReportType.Tanto
                lblTitle.Text = "担当者"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            Case ReportType.TokHin
                lblTitle.Text = "得意先"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = "商品"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            ' Same combo handling as HinBnr, with the classification as the first key and product
            ' codes as the second.
            Case ReportType.HinBnrHin   '品分類
                cboHinBnr.ReadOnly = False
                cboHinBnr.TabStop = True
                cboHinBnr.Items(0).Visible = False
                cboHinBnr.SelectedIndex = 1

                lblTitle.Text = gstrHIN_BNR1
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = "商品"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            ' The second pair stays read-only here even though SetTiltle_Spread shows column 1
            ' under a LotNo. caption for this type.
            Case ReportType.HinLot
                lblTitle.Text = "商品"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            Case ReportType.TanSeq
                lblTitle.Text = "担当者"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = "請求先"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True

            Case ReportType.TanToksk
                lblTitle.Text = "担当者"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = "得意先"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            ' Here the classification is the second key, so cboHinBnr_SelectedIndexChanged later
            ' retargets the second pair rather than the first.
            Case ReportType.TanHinBnr   '品分類
                cboHinBnr.ReadOnly = False
                cboHinBnr.TabStop = True
                cboHinBnr.Items(0).Visible = False
                cboHinBnr.SelectedIndex = 1

                lblTitle.Text = "担当者"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = gstrHIN_BNR1
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            Case ReportType.TanHin
                lblTitle.Text = "担当者"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

                lblTitle2.Text = "商品"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
        End Select
    End Sub

    ''' <summary>
    ''' 品分類変更時
    ''' </summary>
    Private Sub cboHinBnr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHinBnr.SelectedIndexChanged
        ' Indexed by the combo's SelectedIndex: entry 0 is empty to line up with the hidden item
        ' 0, and entries 1..6 are the six classification captions.
        Dim strBnrName As String() = {"", gstrHIN_BNR1, gstrHIN_BNR2, gstrHIN_BNR3, gstrHIN_BNR4, gstrHIN_BNR5, gstrHIN_BNR6}

        Select Case cboTyohyo.SelectedIndex
            Case ReportType.HinBnr, ReportType.HinBnrHin
                lblTitle.Text = strBnrName(cboHinBnr.SelectedIndex)
                ' The cast yields enum value 25 + SelectedIndex, so the lookup follows combo
                ' order: index 1 gives 26 and index 3 gives 28. Both From and To get the same
                ' master.
                txtTitleCdFr.orgTargetMaster = CType(26 + cboHinBnr.SelectedIndex - 1, Ctl_GcCdBox.CdBoxMstType)
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = CType(26 + cboHinBnr.SelectedIndex - 1, Ctl_GcCdBox.CdBoxMstType)
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True

            ' For this type the classification is the second key, so only lblTitle2 and the second
            ' pair follow the combo.
            Case ReportType.TanHinBnr   '品分類
                lblTitle2.Text = strBnrName(cboHinBnr.SelectedIndex)
                txtTitleCdFr2.orgTargetMaster = CType(26 + cboHinBnr.SelectedIndex - 1, Ctl_GcCdBox.CdBoxMstType)
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = CType(26 + cboHinBnr.SelectedIndex - 1, Ctl_GcCdBox.CdBoxMstType)
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
        End Select
    End Sub

#End Region

#Region "条件設定エリア"

    ''' <summary>
    ''' 期間指定 選択後処理
    ''' </summary>
    Private Sub radTyohyo_SelectedKikanChanged(sender As Object, e As EventArgs) Handles chkKikanSiyo.CheckedChanged
        ' Only the enabled state follows the check box. Values already in the second-period boxes
        ' are kept, and txtKikanCdFr_Validated can still write them while they are disabled.
        If chkKikanSiyo.Checked Then
            txtKikanFr2.Enabled = True
            txtKikanTo2.Enabled = True
        Else
            txtKikanFr2.Enabled = False
            txtKikanTo2.Enabled = False
        End If

    End Sub

#End Region

#Region "印刷処理"

    ''' <summary>
    ''' XlsxReportエラー処理
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by XlsxReport1 are passed, with their event args, to the shared
        ' Com02_JudgeVBReportError.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

#Region "Fromに入力された値と、Toの値チェック"

    ''' <summary>
    ''' コード(FROM)チェック
    ''' </summary>
    Private Sub txtTitleCdFr_Validated(sender As Object, e As EventArgs) Handles txtTitleCdFr.Validated
        ' Codes are compared as strings, character by character, not as numbers. From "0500" with
        ' To "0300" sets To to "0500", and an empty To is always raised to a non-empty From. The
        ' From name label is copied along with the code.
        If txtTitleCdTo.Text < txtTitleCdFr.Text Then
            txtTitleCdTo.Text = txtTitleCdFr.Text
            lblTitleRmTo.Text = lblTitleRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' コード(FROM2)チェック
    ''' </summary>
    Private Sub txtTitleCdFr2_Validated(sender As Object, e As EventArgs) Handles txtTitleCdFr2.Validated
        ' Same rule for the second-key pair: a To below the From is replaced by the From code and
        ' its name.
        If txtTitleCdTo2.Text < txtTitleCdFr2.Text Then
            txtTitleCdTo2.Text = txtTitleCdFr2.Text
            lblTitleRmTo2.Text = lblTitleRmFr2.Text
        End If
    End Sub

    ''' <summary>
    ''' 期間(FROM)初期値設定
    ''' </summary>
    Private Sub txtKikanCdFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        Dim strErrMsg As String = ""
        Dim typHanbInfo As gtypHanbInfo
        Dim strKessanYmd As String = ""

        ' Dates are compared as text, the same way as the codes. The To date is raised first so
        ' that the lookup below uses the adjusted value.
        If txtKikanTo.Text < txtKikanFr.Text Then
            txtKikanTo.Text = txtKikanFr.Text
        End If

        ' The struct is reset so that no earlier values can be copied if the lookup fills only
        ' part of it.
        typHanbInfo.Initialize()
        ' The closing date is derived from the trimmed To date of the first period, not from its
        ' From. FK01_CalcKessanYmd returns it through strKessanYmd.
        FK01_CalcKessanYmd(Trim(txtKikanTo.Text), strKessanYmd)
        ' The second period is overwritten only when the lookup returns 0 with no error message.
        ' Otherwise txtKikanFr2/txtKikanTo2 keep their values, whether or not chkKikanSiyo is
        ' checked.
        If FK01_GetHanbInfo(strKessanYmd, typHanbInfo, strErrMsg) = 0 And strErrMsg = "" Then
            txtKikanFr2.Text = typHanbInfo.FROM_YMD
            txtKikanTo2.Text = typHanbInfo.TO_YMD
        End If

    End Sub

    ''' <summary>
    ''' 期間(FROM2)入力チェック
    ''' </summary>
    Private Sub txtKikanCd2Fr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr2.Validated
        ' Only the ordering is enforced here. The second period is not looked up again when its
        ' own From changes.
        If txtKikanTo2.Text < txtKikanFr2.Text Then
            txtKikanTo2.Text = txtKikanFr2.Text
        End If

    End Sub

#End Region

#Region "Spread処理"

    ''' <summary>
    ''' Captions and visibility depend on m_Joken (Tyohyo, KaiSheet, UseKikan2, Hyoji_HinType) and
    ''' on the label texts, so this must run after those are set.
    ''' </summary>
    Private Sub SetTiltle_Spread()
        With spd1_Sheet1
            ' Column 0 is hidden only when the report index is above 4 and KaiSheet is set. In
            ' every other case it is shown.
            If m_Joken.Tyohyo > 4 AndAlso m_Joken.KaiSheet = True Then
                .Columns(0).Visible = False
            Else
                .Columns(0).Visible = True
            End If

            ' The last two rows stay fixed at the bottom while the rest of the sheet scrolls.
            .FrozenTrailingRowCount = 2

            ' Header rows 1 and 2 carry the code caption and the name caption. For example,
            ' lblTitle "担当者" gives "担当者コード" over "担当者名".
            .ColumnHeader.Cells(1, 0).Text = lblTitle.Text & "コード"
            .ColumnHeader.Cells(2, 0).Text = lblTitle.Text & "名"

            ' Report indices 0–4 have a single key, so column 1 is hidden. Above 4 it holds the
            ' second key, or the lot number for HinLot.
            If m_Joken.Tyohyo <= 4 Then
                .Columns(1).Visible = False
            Else
                .Columns(1).Visible = True
                If m_Joken.Tyohyo = ReportType.HinLot Then
                    .ColumnHeader.Cells(1, 1).Text = "LotNo."
                    ' Row 2 of column 1 gets a single space, because a lot has no name caption.
                    .ColumnHeader.Cells(2, 1).Text = " "
                Else
                    .ColumnHeader.Cells(1, 1).Text = lblTitle2.Text & "コード"
                    .ColumnHeader.Cells(2, 1).Text = lblTitle2.Text & "名"
                End If
            End If

            If m_Joken.UseKikan2 = True Then
                ' The range covers Kikan2_1..Kikan2_4, columns 6 through 9, so the whole second
                ' period block shows or hides together.
                .Columns(enmCol.Kikan2_1, enmCol.Kikan2_4).Visible = True
            Else
                .Columns(enmCol.Kikan2_1, enmCol.Kikan2_4).Visible = False
            End If

            ' When true, row 1 carries quantity captions and row 2 amount captions for each period
            ' block. Columns 5 and 9 (Kikan1_4 and Kikan2_4) get no caption here in either branch.
            If (m_Joken.Hyoji_HinType = True) Then
                .ColumnHeader.Cells(1, 2).Text = "売上数量"
                .ColumnHeader.Cells(1, 3).Text = "返品数量"
                .ColumnHeader.Cells(1, 4).Text = "純売上数量"
                .ColumnHeader.Cells(2, 2).Text = "売上額"
                .ColumnHeader.Cells(2, 3).Text = "返品値引経費額"
                .ColumnHeader.Cells(2, 4).Text = "純売上額"

                .ColumnHeader.Cells(1, 6).Text = "売上数量"
                .ColumnHeader.Cells(1, 7).Text = "返品数量"
                .ColumnHeader.Cells(1, 8).Text = "純売上数量"
                .ColumnHeader.Cells(2, 6).Text = "売上額"
                .ColumnHeader.Cells(2, 7).Text = "返品値引経費額"
                .ColumnHeader.Cells(2, 8).Text = "純売上額"
            Else
                ' A full-width space fills row 1 of the sales column, because this layout has no
                ' quantity caption above it.
                .ColumnHeader.Cells(1, 2).Text = "　"
                .ColumnHeader.Cells(1, 3).Text = "返品額"
                .ColumnHeader.Cells(1, 4).Text = "経費額"

                .ColumnHeader.Cells(2, 2).Text = "売上額"
                .ColumnHeader.Cells(2, 3).Text = "値引額"
                .ColumnHeader.Cells(2, 4).Text = "純売上額"

                .ColumnHeader.Cells(1, 6).Text = "　"
                .ColumnHeader.Cells(1, 7).Text = "返品額"
                .ColumnHeader.Cells(1, 8).Text = "経費額"

                .ColumnHeader.Cells(2, 6).Text = "売上額"
                .ColumnHeader.Cells(2, 7).Text = "値引額"
                .ColumnHeader.Cells(2, 8).Text = "純売上額"
            End If
        End With
    End Sub
#End Region

#Region "独自関数"

    ''' <summary>
    ''' Returns PI_Arari as a percentage of PI_JunUri, rounded down to one decimal by
    ''' COM07_RoundDecimal. A zero divisor returns 0 instead of dividing. For example, 123 and 1000
    ''' give 12.3, and 1 and 3 give 33.333… which becomes 33.3.
    ''' </summary>
    Private Function Calc_ArariRitu(ByVal PI_Arari As Decimal, ByVal PI_JunUri As Decimal) As Decimal

        If PI_JunUri = 0 Then
            Calc_ArariRitu = 0
        Else
            Calc_ArariRitu = COM07_RoundDecimal(PI_Arari / PI_JunUri * 100, 1, Com07_RoundKbn.Down, False)
        End If

    End Function

#End Region

End Class
