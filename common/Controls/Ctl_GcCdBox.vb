' A code box tied to the one master chosen by orgTargetMaster. CdCheck and ShowSansyo both go
' through Lookup, which calls the matching FK02 search, reads FK02's shared result record and
' turns it into {code, name1, name2, short name}. SetNames copies that array into m_Nm1/m_Nm2/m_Rm
' and the optional labels. m_EnterText holds the text at focus entry or after the last lookup, so
' OnValidating rechecks only a code the user changed. For Seqsk and Tuka the whole found record is
' also kept in usrSeqsk/usrTuka and reset when nothing is found.
Option Strict On

' コード欄はマスタ参照 FK02（069_MiteRio/src/FK02*.vb と、その参照画面 FRM_FK02_001 / FRM_FK02_002）を使う。

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' コード入力欄：orgTargetMaster のマスタをコードで引き（FK02 のマスタ参照）、名称・略称を
''' m_Nm1 / m_Nm2 / m_Rm と orgLabelNm1 / orgLabelNm2 / orgLabelRm のラベルに出す。
''' ・CdCheck：今のコードでマスタを引く。無いコードは orgInvalidCdClear なら消す。
''' ・ShowSansyo（orgNeedKeyDownSansyo なら F4 でも）：マスタ参照画面を開き、選ばれたコードを入れて SansyoSelected を起こす。
''' ・orgNeedValidCheck なら、コードを変えてフォーカスが外れるとき CdCheck する。
''' 色は Ctl_GcColorText と同じ（フォーカス中・入力不可で CtlDef の色）。
''' </summary>
Public Class Ctl_GcCdBox
    Inherits GcTextBox

    ''' <summary>コード欄が引くマスタ（値は並びのまま使われる：得意先分類1=16、仕入先分類1=21、品分類1=26）</summary>
    Public Enum CdBoxMstType
        ''' <summary>
        ''' Member order matters: Lookup matches the Bnr ranges with Case A To B and subtracts the
        ''' first member to get the classification number. Inserting a member inside a range would
        ''' shift those numbers.
        ''' </summary>
        Toksk = 0
        Seqsk
        Sirsk
        Sihsk
        Nounyu
        Chokuso
        Unsou
        Soufu
        Hin
        Tekiyou
        Koza
        Tanto
        Buka
        Jigyou
        Souko
        Tiku
        TokskBnr1
        TokskBnr2
        TokskBnr3
        TokskBnr4
        TokskBnr5
        SirskBnr1
        SirskBnr2
        SirskBnr3
        SirskBnr4
        SirskBnr5
        HinBnr1
        HinBnr2
        HinBnr3
        HinBnr4
        HinBnr5
        HinBnr6
        SoukoBnr
        Kaisyu
        Tuka
    End Enum

    ''' <summary>参照画面でコードが選ばれた</summary>
    Public Event SansyoSelected(ByRef sender As Object, ByVal Cd As String)

    ''' <summary>名称1</summary>
    Public m_Nm1 As String = ""
    ''' <summary>名称2</summary>
    Public m_Nm2 As String = ""
    ''' <summary>略称</summary>
    Public m_Rm As String = ""
    ''' <summary>直前の CdCheck に渡ったコード（無いコードで消された時に戻すため）</summary>
    Public m_PreCheckCd As String = ""
    ''' <summary>True = 得意先のコード欄で請求先の参照画面を開く</summary>
    Public m_SeqSansyoGamen As Boolean = False
    ''' <summary>外国取引先の選択（FK02 の GaikokuCheckOn）</summary>
    Public m_GaikokuCheckOn As Integer = 0
    ''' <summary>外国取引先の選択不可（FK02 の GaikokuLockOn）</summary>
    Public m_GaikokuLockOn As Integer = 0
    ''' <summary>商品の対象区分の選択（FK02 の TaisyoCheckOn）</summary>
    Public m_KouseiCheckOn As Integer = 0
    ''' <summary>商品の対象区分の選択不可（FK02 の TaisyoLockOn）</summary>
    Public m_KouseiLockOn As Integer = 0
    ''' <summary>請求先コード欄で引いた請求先</summary>
    Public usrSeqsk As FK02.gtypToksk_Rec
    ''' <summary>通貨コード欄で引いた通貨</summary>
    Public usrTuka As FK02.gtypTuka_Rec

    ''' <summary>
    ''' Toksk is the default master until orgTargetMaster is set.
    ''' </summary>
    Private m_TargetMaster As CdBoxMstType = CdBoxMstType.Toksk
    ''' <summary>
    ''' The colours asked for through BackColor/ForeColor; ApplyColors works out the shown colours
    ''' from these.
    ''' </summary>
    Private m_Back As Color = Color.Empty
    Private m_Fore As Color = Color.Empty
    Private m_Focused As Boolean = False
    ''' <summary>
    ''' OnValidating compares the current text with this to skip rechecking an unchanged code.
    ''' </summary>
    Private m_EnterText As String = ""

    Public Sub New()
        MyBase.New()
        InitControl()
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
        InitControl()
    End Sub

    Private Sub InitControl()
        ' usrSeqsk and usrTuka start reset here and are reset again by ClearRecords when a lookup
        ' finds nothing.
        usrSeqsk.Initialize()
        usrTuka.Initialize()
        ' CtlColor uses these for the read-only state, so they are set before the first
        ' ApplyColors.
        Me.DisabledBackColor = CtlDef.lockedBackColor
        Me.DisabledForeColor = CtlDef.lockedForeColor
        ApplyColors()
    End Sub

#Region "設定"
    ''' <summary>引くマスタ。設定するとコードの桁数・書式・IME もそのマスタのものになる</summary>
    Public Property orgTargetMaster As CdBoxMstType
        Get
            Return m_TargetMaster
        End Get
        Set(value As CdBoxMstType)
            m_TargetMaster = value
            ' The maximum length is 14 for Toksk through Hin, 3 for Tuka, 7 for Koza and 4 for
            ' every other master.
            Select Case value
                Case CdBoxMstType.Toksk, CdBoxMstType.Seqsk, CdBoxMstType.Sirsk, CdBoxMstType.Sihsk,
                     CdBoxMstType.Nounyu, CdBoxMstType.Chokuso, CdBoxMstType.Unsou, CdBoxMstType.Soufu, CdBoxMstType.Hin
                    Me.MaxLength = 14
                Case CdBoxMstType.Tuka
                    Me.MaxLength = 3
                Case CdBoxMstType.Koza
                    Me.MaxLength = 7
                Case Else
                    Me.MaxLength = 4
            End Select
            ' Koza gets its own Format string and every other master shares one; IME is turned off
            ' for all masters.
            Me.Format = If(value = CdBoxMstType.Koza, "Aa9", "Aa9#")
            Me.ImeMode = ImeMode.Disable
        End Set
    End Property

    ''' <summary>使用区分の条件</summary>
    Public Property orgSiyoFlg As FK02.FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll
    ''' <summary>True = 商品は在庫要のものだけ</summary>
    Public Property orgNeedZaikoYou As Boolean = False
    ''' <summary>True = コードを変えてフォーカスが外れるとき CdCheck する</summary>
    Public Property orgNeedValidCheck As Boolean = True
    ''' <summary>True = F4 で参照画面を開く</summary>
    Public Property orgNeedKeyDownSansyo As Boolean = True
    ''' <summary>True = マスタに無いコードを消す</summary>
    Public Property orgInvalidCdClear As Boolean = True
    ''' <summary>略称を出すラベル</summary>
    Public Property orgLabelRm As Control
    ''' <summary>名称1を出すラベル</summary>
    Public Property orgLabelNm1 As Control
    ''' <summary>名称2を出すラベル</summary>
    Public Property orgLabelNm2 As Control
#End Region

#Region "マスタ参照"
    ''' <summary>今のコードでマスタを引き、名称を出す。無いコードは orgInvalidCdClear なら消す</summary>
    Public Sub CdCheck()
        ' The lookup uses the trimmed text, but m_PreCheckCd keeps the text as typed, before any
        ' clearing below.
        Dim cd As String = Me.Text.Trim
        m_PreCheckCd = Me.Text
        ' An empty code is not treated as a failure: the names and kept records are cleared, and
        ' the text and m_EnterText are left as they are.
        If cd = "" Then
            SetNames("", "", "")
            ClearRecords()
            Exit Sub
        End If
        Dim rec As String() = Nothing
        ' PI_Show False searches without opening the selection screen. A result of 0 means rec
        ' holds trimmed {code, name1, name2, short name}.
        If Lookup(cd, False, rec) = 0 Then
            SetNames(rec(1), rec(2), rec(3))
        Else
            SetNames("", "", "")
            ClearRecords()
            ' With clearing off, the unknown code stays in the box with blank names.
            If orgInvalidCdClear Then Me.Text = ""
        End If
        ' Recording the text after the check means leaving focus again without an edit does not
        ' re-run it.
        m_EnterText = Me.Text
    End Sub

    ''' <summary>マスタ参照画面を開く。選ばれたらコードと名称を入れて SansyoSelected を起こす</summary>
    ''' <param name="e">開いたキー（F4 / Space など）</param>
    Public Sub ShowSansyo(ByVal e As KeyEventArgs)
        ' Nothing opens for a read-only or disabled box. This also covers direct calls, since
        ' OnKeyDown checks only ReadOnly.
        If Me.ReadOnly OrElse Not Me.Enabled Then Exit Sub
        Dim rec As String() = Nothing
        ' The current text seeds the selection screen, and any non-zero result leaves the text and
        ' names unchanged.
        If Lookup(Me.Text.Trim, True, rec) <> 0 Then Exit Sub
        Me.Text = rec(0)
        ' Modified is set because the text was written by code, not typed.
        Me.Modified = True
        SetNames(rec(1), rec(2), rec(3))
        m_PreCheckCd = Me.Text
        ' Both markers take the chosen code, so the following Validating does not look it up
        ' again.
        m_EnterText = Me.Text
        If e IsNot Nothing Then e.Handled = True
        RaiseEvent SansyoSelected(Me, Me.Text)
    End Sub

    Private Sub ClearRecords()
        ' Only the Seqsk and Tuka masters keep a whole record, so only those are reset.
        If m_TargetMaster = CdBoxMstType.Seqsk Then usrSeqsk.Initialize()
        If m_TargetMaster = CdBoxMstType.Tuka Then usrTuka.Initialize()
    End Sub

    Private Sub SetNames(ByVal PI_Nm1 As String, ByVal PI_Nm2 As String, ByVal PI_Rm As String)
        ' Nothing becomes "", so the labels are never given Nothing.
        m_Nm1 = If(PI_Nm1, "")
        m_Nm2 = If(PI_Nm2, "")
        m_Rm = If(PI_Rm, "")
        If orgLabelNm1 IsNot Nothing Then orgLabelNm1.Text = m_Nm1
        If orgLabelNm2 IsNot Nothing Then orgLabelNm2.Text = m_Nm2
        If orgLabelRm IsNot Nothing Then orgLabelRm.Text = m_Rm
    End Sub

    ''' <summary>
    ''' FK02 でマスタを引く（PI_Show = True なら参照画面）。0 = 見つかった・選ばれた。
    ''' PO_Rec = {コード, 名称1, 名称2, 略称}
    ''' </summary>
    Private Function Lookup(ByVal PI_Cd As String, ByVal PI_Show As Boolean, ByRef PO_Rec As String()) As Integer
        Dim ret As Integer
        ' Tekiyou, Buka, Jigyou, Tiku, the Bnr masters, SoukoBnr, Kaisyu and Tuka are searched
        ' without this usage condition.
        Dim siyo As FK02.FK02Siyokbn = orgSiyoFlg
        Select Case m_TargetMaster
            Case CdBoxMstType.Toksk
                ' Only the selection screen of a Toksk box switches to the Seqsk search; CdCheck
                ' still searches Toksk, and the result is not stored in usrSeqsk.
                If PI_Show AndAlso m_SeqSansyoGamen Then
                    ret = FK02.FK02_Search_Seqsk(PI_Cd, True, siyo, "", m_GaikokuCheckOn, m_GaikokuLockOn)
                    If ret = 0 Then PO_Rec = TokskRec(FK02.gusrFK02_Seqsk)
                Else
                    ret = FK02.FK02_Search_Toksk(PI_Cd, PI_Show, siyo, "", m_GaikokuCheckOn, m_GaikokuLockOn)
                    If ret = 0 Then PO_Rec = TokskRec(FK02.gusrFK02_Toksk)
                End If
            Case CdBoxMstType.Seqsk
                ret = FK02.FK02_Search_Seqsk(PI_Cd, PI_Show, siyo, "", m_GaikokuCheckOn, m_GaikokuLockOn)
                If ret = 0 Then
                    ' The whole record is kept, so callers can read more than the names.
                    usrSeqsk = FK02.gusrFK02_Seqsk
                    PO_Rec = TokskRec(usrSeqsk)
                End If
            Case CdBoxMstType.Sirsk
                ret = FK02.FK02_Search_Sirsk(PI_Cd, PI_Show, siyo, "", m_GaikokuCheckOn, m_GaikokuLockOn)
                If ret = 0 Then PO_Rec = SirskRec(FK02.gusrFK02_Sirsk)
            Case CdBoxMstType.Sihsk
                ret = FK02.FK02_Search_Sihsk(PI_Cd, PI_Show, siyo, "", m_GaikokuCheckOn, m_GaikokuLockOn)
                If ret = 0 Then PO_Rec = SirskRec(FK02.gusrFK02_Sihsk)
            Case CdBoxMstType.Nounyu
                ret = FK02.FK02_Search_Nounyusaki("", PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Nounyu
                        PO_Rec = {.NOUNYU_CD, .NOUNYU_NM1, .NOUNYU_NM2, .NOUNYU_RM}
                    End With
                End If
            Case CdBoxMstType.Chokuso
                ret = FK02.FK02_Search_Chokuso("", PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Chokuso
                        PO_Rec = {.CHOKUSO_CD, .CHOKUSO_NM1, .CHOKUSO_NM2, .CHOKUSO_RM}
                    End With
                End If
            Case CdBoxMstType.Unsou
                ret = FK02.FK02_Search_Unsou(PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Unsou
                        ' Unsou has a single name, which serves as both name1 and the short name,
                        ' with name2 left blank.
                        PO_Rec = {.UNSOU_CD, .UNSOU_NM, "", .UNSOU_NM}
                    End With
                End If
            Case CdBoxMstType.Soufu
                ret = FK02.FK02_Search_Soufu(PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Soufu
                        PO_Rec = {.SOUFU_CD, .SOUFU_NM1, .SOUFU_NM2, .SOUFU_RM}
                    End With
                End If
            Case CdBoxMstType.Hin
                ' orgNeedZaikoYou is passed to the item search as 1 or 0.
                ret = FK02.FK02_Search_Hin(PI_Cd, PI_Show, siyo, "", "", "", If(orgNeedZaikoYou, 1, 0), m_KouseiCheckOn, m_KouseiLockOn)
                If ret = 0 Then
                    With FK02.gusrFK02_Hin
                        PO_Rec = {.HIN_CD, .HIN_NM, .HIN_NM2, .HIN_RM}
                    End With
                End If
            Case CdBoxMstType.Tekiyou
                ret = FK02.FK02_Search_Tekiyou(PI_Cd, PI_Show)
                If ret = 0 Then
                    With FK02.gusrFK02_Tekiyou
                        PO_Rec = {.TEKI_CD, .TEKI_NM1, .TEKI_NM2, .TEKI_NM1}
                    End With
                End If
            Case CdBoxMstType.Koza
                ret = FK02.FK02_Search_Koza(PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Koza
                        ' Name2 joins the two fields with one space, so "A" and "B" give "A B".
                        PO_Rec = {.KOZA_CD, .KOZA_NM, .BANK_KM & " " & .SITEN_KM, .KOZA_NM}
                    End With
                End If
            Case CdBoxMstType.Tanto
                ret = FK02.FK02_Search_Tanto(PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Tanto
                        PO_Rec = {.TAN_CD, .TAN_NM, "", .TAN_RM}
                    End With
                End If
            Case CdBoxMstType.Buka
                ret = FK02.FK02_Search_Buka(PI_Cd, PI_Show)
                If ret = 0 Then
                    With FK02.gusrFK02_Buka
                        PO_Rec = {.BUKA_CD, .BUKA_NM, "", .BUKA_RM}
                    End With
                End If
            Case CdBoxMstType.Jigyou
                ret = FK02.FK02_Search_Jigyou(PI_Cd, PI_Show)
                If ret = 0 Then
                    With FK02.gusrFK02_Jigyou
                        PO_Rec = {.JIGYOU_CD, .JIGYOU_NM, "", .JIGYOU_RM}
                    End With
                End If
            Case CdBoxMstType.Souko
                ret = FK02.FK02_Search_Souko(PI_Cd, PI_Show, siyo)
                If ret = 0 Then
                    With FK02.gusrFK02_Souko
                        PO_Rec = {.SOUKO_CD, .SOUKO_NM, "", .SOUKO_RM}
                    End With
                End If
            Case CdBoxMstType.Tiku
                ret = FK02.FK02_Search_Tiku(PI_Cd, PI_Show)
                If ret = 0 Then PO_Rec = BnrRec(FK02.gusrFK02_Tiku)
            Case CdBoxMstType.TokskBnr1 To CdBoxMstType.TokskBnr5
                ' The classification number comes from the enum position: TokskBnr3 - TokskBnr1 +
                ' 1 = 3, passed as "3".
                ret = FK02.FK02_Search_TokskBnr(CStr(m_TargetMaster - CdBoxMstType.TokskBnr1 + 1), PI_Cd, PI_Show)
                If ret = 0 Then PO_Rec = BnrRec(FK02.gusrFK02_TokskBnr)
            Case CdBoxMstType.SirskBnr1 To CdBoxMstType.SirskBnr5
                ret = FK02.FK02_Search_SirskBnr(CStr(m_TargetMaster - CdBoxMstType.SirskBnr1 + 1), PI_Cd, PI_Show)
                If ret = 0 Then PO_Rec = BnrRec(FK02.gusrFK02_SirskBnr)
            Case CdBoxMstType.HinBnr1 To CdBoxMstType.HinBnr6
                ' Item classification has six levels, so the number runs 1 to 6.
                ret = FK02.FK02_Search_HinBnr(CStr(m_TargetMaster - CdBoxMstType.HinBnr1 + 1), PI_Cd, PI_Show)
                If ret = 0 Then PO_Rec = BnrRec(FK02.gusrFK02_HinBnr)
            Case CdBoxMstType.SoukoBnr
                ret = FK02.FK02_Search_SoukoBnr(PI_Cd, PI_Show)
                If ret = 0 Then PO_Rec = BnrRec(FK02.gusrFK02_SoukoBnr)
            Case CdBoxMstType.Kaisyu
                ret = FK02.FK02_Search_Kaisyu(PI_Cd, PI_Show)
                If ret = 0 Then PO_Rec = BnrRec(FK02.gusrFK02_Kaisyu)
            Case CdBoxMstType.Tuka
                ret = FK02.FK02_Search_Tuka(PI_Cd, PI_Show)
                If ret = 0 Then
                    usrTuka = FK02.gusrFK02_Tuka
                    PO_Rec = {usrTuka.TUKA_CD, usrTuka.TUKA_NM, usrTuka.TUKA_KIGO, usrTuka.TUKA_NM}
                End If
            Case Else
                ' -255 marks a master that has no search here; callers only test for zero.
                ret = -255
        End Select
        ' A zero result with no record filled still counts as failure, so callers can index
        ' rec(0..3) whenever 0 comes back.
        If ret = 0 AndAlso PO_Rec Is Nothing Then ret = -255
        If ret = 0 Then
            For i As Integer = 0 To PO_Rec.Length - 1
                ' Each field is trimmed and Nothing becomes "", so padded database values show
                ' without trailing spaces.
                PO_Rec(i) = If(PO_Rec(i), "").Trim
            Next
            ' If the record's code is blank, the searched code is used instead, so the box is not
            ' emptied after a successful lookup.
            If PO_Rec(0) = "" Then PO_Rec(0) = PI_Cd
        End If
        Return ret
    End Function

    Private Shared Function TokskRec(ByVal r As FK02.gtypToksk_Rec) As String()
        Return {r.TOKSK_CD, r.TOKSK_NM1, r.TOKSK_NM2, r.TOKSK_RM}
    End Function

    Private Shared Function SirskRec(ByVal r As FK02.gtypSirsk_Rec) As String()
        Return {r.SIRSK_CD, r.SIRSK_NM1, r.SIRSK_NM2, r.SIRSK_RM}
    End Function

    Private Shared Function BnrRec(ByVal r As FK02.gtypBnr_Rec) As String()
        Return {r.BNR_CD, r.BNR_NM, "", r.BNR_NM}
    End Function
#End Region

#Region "キー・フォーカス"
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' F4 opens the selection screen only on a writable box. The key is swallowed so the base
        ' editor never sees it; all other keys go to the base as usual.
        If orgNeedKeyDownSansyo AndAlso e.KeyData = Keys.F4 AndAlso Not Me.ReadOnly Then
            ShowSansyo(e)
            e.Handled = True
            e.SuppressKeyPress = True
            Exit Sub
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        m_Focused = True
        ' This snapshot is the baseline OnValidating compares with.
        m_EnterText = Me.Text
        ApplyColors()
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        m_Focused = False
        ApplyColors()
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        ' Only a changed code on a writable box is rechecked. The check never cancels validation;
        ' it only fills or clears names and may clear the text.
        If orgNeedValidCheck AndAlso Not Me.ReadOnly AndAlso Me.Text <> m_EnterText Then
            CdCheck()
        End If
        MyBase.OnValidating(e)
    End Sub
#End Region

#Region "色"
    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            m_Back = value
            ApplyColors()
        End Set
    End Property

    Public Overrides Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            m_Fore = value
            ApplyColors()
        End Set
    End Property

    Private Sub ApplyColors()
        ' The shown colours are always worked out again from the stored requests, so reading
        ' BackColor returns what is shown, not what was set.
        MyBase.BackColor = CtlColor.StateBackColor(m_Back, m_Focused, Me.ReadOnly, Me.DisabledBackColor)
        MyBase.ForeColor = CtlColor.StateForeColor(m_Fore, Me.ReadOnly, Me.DisabledForeColor)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(e As EventArgs)
        ' A ReadOnly change switches between the disabled and normal colours at once.
        ApplyColors()
        MyBase.OnReadOnlyChanged(e)
    End Sub
#End Region
End Class

