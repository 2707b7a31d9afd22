' Prepares a lookup form for one of several master types before it is shown; which type is decided
' by the shared FK02 mode. The constructor first copies the mode and SQL out of FK02. It then
' fills the sort, order and match combos, restores per-mode search choices and check-panel
' defaults from the program's INI file, and defines the grid. Finally one Select branch per mode
' sets the title, the office combo, the optional related-code box, the kana-button row and the
' grid columns. The per-mode default records and saved top codes in FK02 must be filled before the
' form is created, and any exception becomes a message box plus an Abort dialog result.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Diagnostics

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------
    ' 定数
    '--------------------------------------------------------------
    '   検索オプション用
    Public Enum enmSort
        ''' <summary>
        ''' Item values for cboSortKey. They are added in declaration order, so Cd sits at index 0
        ''' and Km at index 1, and the combo index equals the enum value. The Sort_ INI value is
        ''' applied as a plain index and depends on this.
        ''' </summary>
        Cd
        Km
    End Enum
    Public Enum enmSortType
        ''' <summary>
        ''' Added to cboSortType in this same order, so index 0 is ascending and index 1 is
        ''' descending, matching the SortType_ INI value.
        ''' </summary>
        Asc
        Desc
    End Enum
    Public Enum enmBasyo
        ''' <summary>
        ''' Item values for cboBasyo: index 0 (Fukumu) is the contains match and index 1 (Hajimaru)
        ''' the starts-with match. The constructor always resets this combo to index 0.
        ''' </summary>
        Fukumu
        Hajimaru
    End Enum

    '--------------------------------------------------------------
    ' 変数定義
    '--------------------------------------------------------------
    ''' <summary>
    ''' This starts as an empty array rather than Nothing, so its Length reads 0 before any kana is
    ''' set.
    ''' </summary>
    Private m_kensakuKana() As String = {}
    ''' <summary>
    ''' Created together with the form so it is never Nothing; the constructor itself does not fill
    ''' it.
    ''' </summary>
    Private m_ds As DataSet = New DataSet ' データセット

    ''' <summary>
    ''' Starts False; the constructor neither reads nor sets it.
    ''' </summary>
    Private m_exixtIni_ColWidth As Boolean = False

    ''' <summary>
    ''' Creates the designer controls, then prepares every search control and the grid for the
    ''' current FK02 mode. An exception anywhere in setup is reported in a message box and leaves
    ''' DialogResult set to Abort, so a caller can tell a failed setup from a normal one.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        ' One buffer receives every INI value read below, so each test must come right after its
        ' own read.
        Dim strIniParm As String = ""
        Try
            'INIファイルよりモード保持
            m_iniFK02Mode = FK02.genmFK02_Mode
            m_iniSql = FK02.gstrFK02_Sql

            ' Empties the grid before any columns or rows are defined for the mode.
            spdMain.ActiveSheet.RowCount = 0

            '検索オプション　コントロールの初期値
            '　ソート順
            With cboSortKey
                .Items.Clear()
                ' The second argument is the item value; see enmSort for why the insertion order
                ' matters.
                .AddList("コード順", enmSort.Cd)
                .AddList("カナ順", enmSort.Km)
                ' Code order is the default until the Sort_ INI value, if present, replaces it
                ' below.
                .SelectedIndex = 0
            End With

            '　昇降順
            With cboSortType
                .Items.Clear()
                .AddList("昇順", enmSortType.Asc)
                .AddList("降順", enmSortType.Desc)
                .SelectedIndex = 0
            End With

            '　場所
            With cboBasyo
                .Items.Clear()
                .AddList("含む", enmBasyo.Fukumu)
                .AddList("始まる", enmBasyo.Hajimaru)
                .SelectedIndex = 0
            End With

            '　初期検索関連
            radBassuiNm.Checked = True  '　場所指定
            ' Both conditions are evaluated because And is used, not AndAlso. The text is then
            ' compared as a number: "0" selects code search, "1" selects kana search, and any
            ' other number falls back to name search.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & m_iniFK02Mode, strIniParm) = 0 And strIniParm <> "" Then
                Select Case strIniParm
                    Case 0
                        radBassuiCd.Checked = True
                    Case 1
                        radBassuiKm.Checked = True
                    Case Else
                        radBassuiNm.Checked = True
                End Select
            End If

            ' The stored text is converted and used directly as the combo index, so it has to be 0
            ' or 1, the only two items added above.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Sort_" & m_iniFK02Mode, strIniParm) = 0 And strIniParm <> "" Then
                cboSortKey.SelectedIndex = CInt(strIniParm)
            End If

            ' Same rule as the sort key: the stored value must be 0 (ascending) or 1 (descending).
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortType_" & m_iniFK02Mode, strIniParm) = 0 And strIniParm <> "" Then
                cboSortType.SelectedIndex = CInt(strIniParm)
            End If

            ' The match place is never restored from the INI file, so the form always opens on the
            ' contains item.
            cboBasyo.SelectedIndex = 0

            '初期化
            lblHinTaisyo.Visible = False
            ' The component-flag row starts hidden; InitKouseiChk is called only in the product
            ' modes.
            pnlHinTaisyo.Visible = False

            '構成チェックの初期状態を取得
            m_init_KOUSEI_FL_CheckOn = 0
            ' The return code is ignored here, so only the buffer decides. Blank or "0" keeps the
            ' default 0, while for example "1" stores 1.
            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & m_iniFK02Mode, strIniParm)
            If strIniParm.Trim <> "" AndAlso strIniParm <> "0" Then
                m_init_KOUSEI_FL_CheckOn = CInt(strIniParm)
            End If


            'ロットチェックの初期状態を取得
            lblHinLot.Visible = False
            ' The lot row starts hidden and follows the same rule: blank or "0" keeps 0, and any
            ' other numeric text is converted with CInt.
            pnlHinLot.Visible = False
            m_init_LOT_FL_CheckOn = 0
            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "LotParam_" & m_iniFK02Mode, strIniParm)
            If strIniParm.Trim <> "" AndAlso strIniParm <> "0" Then
                m_init_LOT_FL_CheckOn = CInt(strIniParm)
            End If


            '諸経費チェックの初期状態を取得
            lblSyokeihiTitle.Visible = False
            ' The expense row starts hidden. Its INI default is read with the same blank-or-"0"
            ' rule as the rows above.
            pnlSyokeihi.Visible = False
            m_init_SYOKEIHI_FL_CheckOn = 0
            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & m_iniFK02Mode, strIniParm)
            If strIniParm.Trim <> "" AndAlso strIniParm <> "0" Then
                m_init_SYOKEIHI_FL_CheckOn = CInt(strIniParm)
            End If

            '外国チェックの初期状態を取得
            lblGaikoku.Visible = False
            ' The foreign-flag row starts hidden. Its INI default uses the same rule, and the
            ' customer and supplier modes decide later whether it is shown.
            pnlGaikoku.Visible = False
            m_init_GAIKOKU_FL_CheckOn = 0
            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & m_iniFK02Mode, strIniParm)
            If strIniParm.Trim <> "" AndAlso strIniParm <> "0" Then
                m_init_GAIKOKU_FL_CheckOn = CInt(strIniParm)
            End If

            '商品選択　複数選択
            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin_Multi Then
                grpHinSyosai.Visible = True
                Splitter1.Visible = True
            Else
                ' In the other modes the splitter keeps its designer visibility; only the detail
                ' group is hidden.
                grpHinSyosai.Visible = False
            End If

            ' The text above the search results starts empty for every mode.
            lblSrsrchTop.Text = ""


            'スプレッド定義設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            'スプレッド定義設定（サブ）
            If SetSpdDefine_Sub() <> 0 Then
                Exit Sub
            End If

            '検索条件　場所指示で　場所指定部分　クリア
            cboJigyou.Items.Clear()
            cboJigyou.Items.Add("")
            lblBassui1.Text = ""
            ' Resets the related-code box to an empty state with no side buttons. The branches
            ' that show it set its target master and text below.
            txtBassui1_Cd.orgNeedKeyDownSansyo = False
            txtBassui1_Cd.Text = ""
            lblBassui1_Rm.Text = ""
            txtBassui1_Cd.SideButtons.Clear()

            '検索条件　場所指定－分類項目　クリア
            lblHinBnr.Visible = False
            txtHinBnrCd1.Visible = False
            lblHinBnrNm1.Visible = False
            txtHinBnrCd1.Text = ""
            lblHinBnrNm1.Text = ""
            txtHinBnrCd2.Visible = False
            lblHinBnrNm2.Visible = False
            txtHinBnrCd2.Text = ""
            lblHinBnrNm2.Text = ""
            txtHinBnrCd3.Visible = False
            lblHinBnrNm3.Visible = False
            txtHinBnrCd3.Text = ""
            lblHinBnrNm3.Text = ""
            txtHinBnrCd4.Visible = False
            lblHinBnrNm4.Visible = False
            txtHinBnrCd4.Text = ""
            lblHinBnrNm4.Text = ""
            txtHinBnrCd5.Visible = False
            lblHinBnrNm5.Visible = False
            txtHinBnrCd5.Text = ""
            lblHinBnrNm5.Text = ""
            txtHinBnrCd6.Visible = False
            lblHinBnrNm6.Visible = False
            txtHinBnrCd6.Text = ""
            lblHinBnrNm6.Text = ""

            'コントロールの表示制御
            lblTitleTuka.Visible = False
            lblTuka.Visible = False
            lblZaikoYou.Visible = False
            btnKanaHenko.Visible = False
            ChangeVisible_btnAa(False)
            ChangeVisible_btnAlpha(False)
            ChangeVisible_btnNum(False)

            '画面モードのセット
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql

            ' One branch per mode. Each sets the title, then the office combo, the related-code
            ' box and the check panels, and finally calls its SetCol routine to lay out the grid
            ' columns.
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    '得意先参照
                    '********************************************
                    '得意先からの呼び出し
                    '********************************************
                    Me.Text = "得意先参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Toksk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Toksk.JIGYOU_CD)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国チェック　初期設定
                    If gunyGAIKOKU_RIYO = 0 Then
                        lblGaikoku.Visible = False
                        pnlGaikoku.Visible = False
                        chkGaikoku_No.Checked = True
                        chkGaikoku_Yes.Checked = True
                    Else
                        InitGaikokuChk(FK02.gusrFK02_Toksk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Toksk.GAIKOKU_FL_LockOn)
                    End If

                    ' A saved top code from the previous search pre-fills the search text and
                    ' switches to code search with contains matching. For example, a saved "A01"
                    ' opens with "A01" in txtAimai and code search selected.
                    If FK02.gusrFK02_TokskCdTop <> "" Then
                        '前回検索結果が得意先コードにて前後一致検索の場合
                        radBassuiCd.Checked = True '　場所指定(コード)
                        cboBasyo.SelectedIndex = 0 '　含む
                        txtAimai.Text = FK02.gusrFK02_TokskCdTop
                    End If

                    '得意先検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '得意先参照
                    SetColToksk()

                ' Billing-destination mode has the same setup as customer mode. The saved top code
                ' read here is gusrFK02_TokskCdTop, the same field customer mode uses.
                Case FK02.FK02Mode.Seqsk
                    '請求先参照
                    '********************************************
                    '請求先からの呼び出し
                    '********************************************
                    Me.Text = "請求先参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Seqsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Seqsk.JIGYOU_CD)
                    Else
                        ' Index 0 is forced when the caller gave no office code.
                        cboJigyou.SelectedIndex = 0
                    End If

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国チェック　初期設定
                    If gunyGAIKOKU_RIYO = 0 Then
                        lblGaikoku.Visible = False
                        pnlGaikoku.Visible = False
                        chkGaikoku_No.Checked = True
                        chkGaikoku_Yes.Checked = True
                    Else
                        InitGaikokuChk(FK02.gusrFK02_Seqsk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Seqsk.GAIKOKU_FL_LockOn)
                    End If

                    If FK02.gusrFK02_TokskCdTop <> "" Then
                        '前回検索結果が得意先コードにて前後一致検索の場合
                        radBassuiCd.Checked = True '　場所指定(コード)
                        cboBasyo.SelectedIndex = 0 '　含む
                        txtAimai.Text = FK02.gusrFK02_TokskCdTop
                    End If

                    '請求先検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '請求先参照
                    SetColSeqsk()

                ' Unlike the customer modes, an empty office code leaves the combo selection as
                ' the helper set it instead of forcing index 0.
                Case FK02.FK02Mode.Sirsk
                    '仕入先参照
                    '********************************************
                    '仕入先からの呼び出し
                    '********************************************
                    Me.Text = "仕入先参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Sirsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Sirsk.JIGYOU_CD)
                    End If

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国チェック　初期設定
                    If gunyGAIKOKU_RIYO = 0 Then
                        lblGaikoku.Visible = False
                        pnlGaikoku.Visible = False
                        chkGaikoku_No.Checked = True
                        chkGaikoku_Yes.Checked = True
                    Else
                        InitGaikokuChk(FK02.gusrFK02_Sirsk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Sirsk.GAIKOKU_FL_LockOn)
                    End If

                    If FK02.gusrFK02_SirskCdTop <> "" Then
                        '前回検索結果が仕入先コードにて前後一致検索の場合
                        radBassuiCd.Checked = True '　場所指定(コード)
                        cboBasyo.SelectedIndex = 0 '　含む
                        txtAimai.Text = FK02.gusrFK02_SirskCdTop
                    End If

                    '仕入先検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '仕入先参照
                    SetColSirsk()


                ' Payment-destination mode mirrors supplier mode: it has no index-0 default and
                ' uses the same saved gusrFK02_SirskCdTop.
                Case FK02.FK02Mode.Sihsk
                    '支払先参照
                    '********************************************
                    '支払先からの呼び出し
                    '********************************************
                    Me.Text = "支払先参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Sihsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Sihsk.JIGYOU_CD)
                    End If

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国チェック　初期設定
                    If gunyGAIKOKU_RIYO = 0 Then
                        lblGaikoku.Visible = False
                        pnlGaikoku.Visible = False
                        chkGaikoku_No.Checked = True
                        chkGaikoku_Yes.Checked = True
                    Else
                        InitGaikokuChk(FK02.gusrFK02_Sihsk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Sihsk.GAIKOKU_FL_LockOn)
                    End If

                    If FK02.gusrFK02_SirskCdTop <> "" Then
                        '前回検索結果が仕入先コードにて前後一致検索の場合
                        radBassuiCd.Checked = True '　場所指定(コード)
                        cboBasyo.SelectedIndex = 0 '　含む
                        txtAimai.Text = FK02.gusrFK02_SirskCdTop
                    End If

                    '支払先検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '支払先参照
                    SetColSihsk()

                ' Delivery-destination mode shows the related-code box as a customer code filter.
                Case FK02.FK02Mode.Nounyu
                    '納入先参照
                    '********************************************
                    '納入先からの呼び出し
                    '********************************************
                    Me.Text = "納入先参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Nounyu.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Nounyu.JIGYOU_CD)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    '検索条件　検索場所指示   場所指定部分　表示
                    lblBassui1.Visible = True
                    txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    lblBassui1.Text = "得意先"
                    ' The target master has to be set before the text and before CdCheck, so the
                    ' check on the caller's TOKSK_CD runs against the customer master.
                    txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    If FK02.gusrFK02_Nounyu.TOKSK_CD <> "" Then
                        txtBassui1_Cd.Text = FK02.gusrFK02_Nounyu.TOKSK_CD
                        txtBassui1_Cd.CdCheck()
                    End If

                    ' Delivery mode has its own saved top code, applied the same way as in the
                    ' other modes.
                    If FK02.gusrFK02_NounyuCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 0
                        txtAimai.Text = FK02.gusrFK02_NounyuCdTop
                    End If

                    '納入先検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '納入先参照
                    SetColNounyu()

                ' Direct-shipping mode shows the related-code box as a supplier code filter. As in
                ' delivery mode, the master is set before the caller's SIRSK_CD is entered and
                ' checked.
                Case FK02.FK02Mode.Chokuso
                    '直送先参照
                    '********************************************
                    '直送先からの呼び出し
                    '********************************************
                    Me.Text = "直送先参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Chokuso.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Chokuso.JIGYOU_CD)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    '検索条件　検索場所指示   場所指定部分　表示　仕入先初期表示
                    lblBassui1.Visible = True
                    txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    lblBassui1.Text = "仕入先"
                    txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                    If FK02.gusrFK02_Chokuso.SIRSK_CD <> "" Then
                        txtBassui1_Cd.Text = FK02.gusrFK02_Chokuso.SIRSK_CD
                        txtBassui1_Cd.CdCheck()
                    End If

                    ' Direct-shipping mode has its own saved top code, applied the same way.
                    If FK02.gusrFK02_ChokusoCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 0
                        txtAimai.Text = FK02.gusrFK02_ChokusoCdTop
                    End If

                    '直送先検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '直送先参照
                    SetColChokuso()

                ' Transport-company mode does no office setup, so cboJigyou stays visible with
                ' only the blank item.
                Case FK02.FK02Mode.Unsou
                    '運送会社参照
                    '********************************************
                    '運送会社からの呼び出し
                    '********************************************
                    Me.Text = "運送会社参照"

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '運送会社検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '運送会社参照
                    SetColUnsou()


                ' Sender mode also skips the office setup and keeps the blank-only office list.
                Case FK02.FK02Mode.Soufu
                    '送付元参照
                    '********************************************
                    '送付元からの呼び出し
                    '********************************************
                    Me.Text = "送付元参照"


                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '送付元検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '送付元参照
                    SetColSoufu()

                ' Product mode has the fullest setup: office, related code, category boxes,
                ' currency, stock label and the three check rows.
                Case FK02.FK02Mode.Hin
                    '商品参照
                    '********************************************
                    '商品からの呼び出し
                    '********************************************
                    Me.Text = "商品参照"

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Hin.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Hin.JIGYOU_CD)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    ' A customer code takes priority over a supplier code. When both are set, only
                    ' the customer is shown and checked; when neither is set, the box stays
                    ' hidden.
                    If FK02.gusrFK02_Hin.TOKSK_CD <> "" Then
                        '得意先があれば表示
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_Hin.TOKSK_CD
                        txtBassui1_Cd.CdCheck()
                    ElseIf FK02.gusrFK02_Hin.SIRSK_CD <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        '仕入先があれば表示
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_Hin.SIRSK_CD
                        txtBassui1_Cd.CdCheck()
                    Else
                        '検索条件　検索場所指示   場所指定部分　非表示
                        lblBassui1.Visible = False
                        txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False
                    End If

                    '検索条件　場所指定－分類項目　表示
                    lblHinBnr.Visible = True
                    txtHinBnrCd1.Visible = True
                    lblHinBnrNm1.Visible = True
                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    txtHinBnrCd3.Visible = True
                    lblHinBnrNm3.Visible = True
                    txtHinBnrCd4.Visible = True
                    lblHinBnrNm4.Visible = True
                    txtHinBnrCd5.Visible = True
                    lblHinBnrNm5.Visible = True
                    txtHinBnrCd6.Visible = True
                    lblHinBnrNm6.Visible = True

                    '商品情報  通貨
                    If FK02.gusrFK02_Hin.TUKA_CD <> "" Then
                        lblTitleTuka.Visible = True
                        lblTuka.Visible = True
                        lblTuka.Text = FK02.gusrFK02_Hin.TUKA_CD
                    End If

                    '商品情報  在庫要表示区分
                    If FK02.gusrFK02_Hin.ZAIKO_YOUHI = 1 Then
                        lblZaikoYou.Visible = True
                    End If

                    '商品選択時の諸経費固定部分
                    lblSyokeihiTitle.Visible = False
                    pnlSyokeihi.Visible = False

                    '構成チェック　初期設定
                    InitKouseiChk(FK02.gusrFK02_Hin.KOSEI_FL_CheckOn, FK02.gusrFK02_Hin.KOSEI_FL_LockOn)

                    'ロットチェック　初期設定
                    InitLotChk(FK02.gusrFK02_Hin.LOT_FL_CheckOn, FK02.gusrFK02_Hin.LOT_FL_LockOn)

                    '諸経費チェック　初期設定
                    InitSyokeihiChk(FK02.gusrFK02_Hin.SYOKEIHI_FL_CheckOn, FK02.gusrFK02_Hin.SYOKEIHI_FL_LockOn)

                    ' The saved product top code pre-fills code search with contains matching, the
                    ' same way as in the other modes.
                    If FK02.gusrFK02_HinCdTop <> "" Then
                        '前回検索結果が商品コードにて前後一致検索の場合
                        radBassuiCd.Checked = True    '　場所指定(コード)
                        cboBasyo.SelectedIndex = 0 '　含む
                        txtAimai.Text = FK02.gusrFK02_HinCdTop
                    End If

                    '商品検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '商品参照
                    SetColHin()

                ' Description mode hides the office selector and the related-code box. The aa
                ' button row stays hidden.
                Case FK02.FK02Mode.Tekiyou
                    '摘要参照
                    '********************************************
                    '摘要からの呼び出し
                    '********************************************
                    Me.Text = "摘要参照"

                    '検索条件　事業所を非表示
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False


                    '摘要参照
                    SetColTekiyou()

                ' Account mode uses the same reduced layout as description mode: no office, no
                ' related code, no aa buttons.
                Case FK02.FK02Mode.Koza
                    '口座参照
                    '********************************************
                    '口座からの呼び出し
                    '********************************************
                    Me.Text = "口座参照"

                    '検索条件　事業所を非表示
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False


                    '口座参照
                    SetColKoza()

                ' Department mode hides the office selector but does show the aa button row.
                Case FK02.FK02Mode.Busyo
                    '部署参照
                    '********************************************
                    '部署からの呼び出し
                    '********************************************
                    Me.Text = "部署参照"

                    '検索条件　事業所を非表示
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False

                    '検索条件　検索場所指示   場所指定部分　非表示
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '部署検索はaaボタン表示
                    ChangeVisible_btnAa(True)


                    '部署参照
                    SetColBusyo()

                ' Multi-select product mode repeats the product branch with btnOk hidden, so any
                ' change to the product setup has to be made in both branches.
                Case FK02.FK02Mode.Hin_Multi
                    ''************************************************
                    '' 商品参照(複数選択)
                    ''************************************************
                    ' 確定ボタンを非表示(参照ボタンを使用しない)
                    Me.Text = "商品参照(複数選択)"
                    ' In this mode the confirm button is never shown, in addition to the disabling
                    ' applied at the end.
                    btnOk.Visible = False

                    '事業所の一覧
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

                    'デフォルト設定
                    If FK02.gusrFK02_Hin.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Hin.JIGYOU_CD)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    'この辺は、商品参照と同じ
                    If FK02.gusrFK02_Hin.TOKSK_CD <> "" Then
                        '得意先があれば表示
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_Hin.TOKSK_CD
                        txtBassui1_Cd.CdCheck()
                    ElseIf FK02.gusrFK02_Hin.SIRSK_CD <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        '仕入先があれば表示
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_Hin.SIRSK_CD
                        txtBassui1_Cd.CdCheck()
                    Else
                        '検索条件　検索場所指示   場所指定部分　非表示
                        lblBassui1.Visible = False
                        txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False
                    End If

                    '検索条件　場所指定－分類項目　表示
                    lblHinBnr.Visible = True
                    txtHinBnrCd1.Visible = True
                    lblHinBnrNm1.Visible = True
                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    txtHinBnrCd3.Visible = True
                    lblHinBnrNm3.Visible = True
                    txtHinBnrCd4.Visible = True
                    lblHinBnrNm4.Visible = True
                    txtHinBnrCd5.Visible = True
                    lblHinBnrNm5.Visible = True
                    txtHinBnrCd6.Visible = True
                    lblHinBnrNm6.Visible = True

                    '商品情報  通貨
                    If FK02.gusrFK02_Hin.TUKA_CD <> "" Then
                        lblTitleTuka.Visible = True
                        lblTuka.Visible = True
                        lblTuka.Text = FK02.gusrFK02_Hin.TUKA_CD
                    End If

                    '商品情報  在庫要表示区分
                    If FK02.gusrFK02_Hin.ZAIKO_YOUHI = 1 Then
                        lblZaikoYou.Visible = True
                    End If

                    '商品選択時の諸経費固定部分
                    lblSyokeihiTitle.Visible = False
                    pnlSyokeihi.Visible = False

                    '構成チェック　初期設定
                    InitKouseiChk(FK02.gusrFK02_Hin.KOSEI_FL_CheckOn, FK02.gusrFK02_Hin.KOSEI_FL_LockOn)

                    'ロットチェック　初期設定
                    InitLotChk(FK02.gusrFK02_Hin.LOT_FL_CheckOn, FK02.gusrFK02_Hin.LOT_FL_LockOn)

                    '諸経費チェック　初期設定
                    InitSyokeihiChk(FK02.gusrFK02_Hin.SYOKEIHI_FL_CheckOn, FK02.gusrFK02_Hin.SYOKEIHI_FL_LockOn)

                    If FK02.gusrFK02_HinCdTop <> "" Then
                        '前回検索結果が商品コードにて前後一致検索の場合
                        radBassuiCd.Checked = True    '　場所指定(コード)
                        cboBasyo.SelectedIndex = 0 '　含む
                        txtAimai.Text = FK02.gusrFK02_HinCdTop
                    End If

                    '商品検索はaaボタン表示
                    ChangeVisible_btnAa(True)

                    '商品参照
                    SetColHin()

                Case FK02.FK02Mode.Toksk_2
            End Select

            With Me
                ' Places the form using the Right horizontal and Top vertical options of the
                ' shared locating helper, after the mode branch has settled its contents.
                COM09_LocateForm(Me, Com09_PosH.Right, COM09_PosV.Top)
            End With


            '検索フィールドへのフォーカス設定
            Me.ActiveControl = txtAimai


            '確定ボタンの無効化
            btnOk.Enabled = False
            ' Both confirm buttons start disabled for every mode; nothing in this constructor
            ' enables them.
            btnKettei.Enabled = False

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace taken here is this constructor. The message therefore
            ' ends with this class name and ".ctor", e.g. "MiteRio.FRM_FK02_001" then ".ctor".
            Dim sb As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, and then the class and method names
            ' from the frame above.
            strMsg = ex.Message _
                & vbCrLf & vbCrLf & sb.GetMethod.ReflectedType.ToString & vbCrLf & sb.GetMethod.Name

        Finally
            ' This block runs on success, after an exception and after the early Exit Sub paths.
            ' Only a non-empty strMsg shows the message and sets Abort.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub


End Class
