' Fills this form's operation-setting controls from a general master table and from a
' voucher-category list, and later gathers the user's edits back into key/value lists. Each loader
' writes the loaded value into both the control and its Tag, so the Tag holds the value as loaded.
' SetKousinList_kaisyaAll compares each control's current value with its Tag and emits only the
' keys that differ, so the loaders must run first. Keys and new values go into one pair of
' parallel lists, while log lines are split between an accounting log and an option log.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

#Region "更新処理(初期化データ持ちなど)"
    ''' <summary>
    ''' Adds one entry to PO_KeyList and one to PO_ValList for each setting whose current value
    ''' differs from its Tag, so index n of both lists describes the same setting. It also adds a
    ''' readable "title: shown value" line to the accounting or the option log list. Unchanged
    ''' settings add nothing, so all four lists can come back empty. Returns 0 on success, or -255
    ''' on any exception with PO_ErrMsg set; entries added before the exception stay in the lists.
    ''' </summary>
    Private Function SetKousinList_kaisyaAll(ByRef PO_KeyList As List(Of String), _
                                             ByRef PO_ValList As List(Of String), _
                                             ByRef PO_KaikeiOpeLog As List(Of String), _
                                             ByRef PO_OptionOpeLog As List(Of String), _
                                             ByRef PO_ErrMsg As String) As Int32
        Try
            ' Cleared first so that the 0 return path always leaves an empty message.
            PO_ErrMsg = ""

            '①会計基本
            '会計ソフト
            If CStr(cboKAIKEI_SOFT.SelectedItem.Tag) <> cboKAIKEI_SOFT.Tag Then
                PO_KeyList.Add("KAIKEI_SOFT")
                PO_ValList.Add(cboKAIKEI_SOFT.SelectedItem.Tag)
                ' This is the only setting that also raises the form-level m_chkKaikeiSoft flag,
                ' and this method never clears it.
                PO_KaikeiOpeLog.Add(lblTitleKAIKEI_SOFT.Text & ": " & cboKAIKEI_SOFT.SelectedItem.Text)
                '会計ソフト情報更新
                m_chkKaikeiSoft = True
            End If
            '仕訳明細分類
            If CStr(cboSIWAKE_BMN.SelectedItem.Tag) <> cboSIWAKE_BMN.Tag Then
                PO_KeyList.Add("SIWAKE_BMN")
                PO_ValList.Add(cboSIWAKE_BMN.SelectedItem.Tag)
                PO_KaikeiOpeLog.Add(lblTitleSIWAKE_BMN.Text & ": " & cboSIWAKE_BMN.SelectedItem.Text)
            End If

            '②会計初期化用
            '赤黒転記区分
            If CStr(cboAKAKUROTENKI_KBN.SelectedItem.Tag) <> cboAKAKUROTENKI_KBN.Tag Then
                PO_KeyList.Add("AKAKUROTENKI_KBN")
                PO_ValList.Add(cboAKAKUROTENKI_KBN.SelectedItem.Tag)
                PO_KaikeiOpeLog.Add(lblTitleAKAKUROTENKI_KBN.Text & ": " & cboAKAKUROTENKI_KBN.SelectedItem.Text)
            End If
            '手形サイト期間指定区分
            If CStr(cboTENKIKYOKA_KBN.SelectedItem.Tag) <> cboTENKIKYOKA_KBN.Tag Then
                PO_KeyList.Add("TENKIKYOKA_KBN")
                PO_ValList.Add(cboTENKIKYOKA_KBN.SelectedItem.Tag)
                PO_KaikeiOpeLog.Add(lblTitleTENKIKYOKA_KBN.Text & ": " & cboTENKIKYOKA_KBN.SelectedItem.Text)
            End If

            '③部署別区分
            '和暦補正区分
            If Trim(txtBUGYO_21_WAREKI_HOSEI.Text) <> txtBUGYO_21_WAREKI_HOSEI.Tag Then
                ' The numeric fields compare their trimmed text with a Tag that SetCtrlKaikeiBugyo
                ' filled with an Integer, so this is an Object comparison. The trimmed text is
                ' queued, while the log line keeps the raw text.
                PO_KeyList.Add("BUGYO_21_WAREKI_HOSEI")
                PO_ValList.Add(Trim(txtBUGYO_21_WAREKI_HOSEI.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_21_WAREKI_HOSEI.Text & ": " & txtBUGYO_21_WAREKI_HOSEI.Text)
            End If
            '科目コード(I桁)
            If Trim(txtBUGYO_I_KETA_KMK_CD.Text) <> txtBUGYO_I_KETA_KMK_CD.Tag Then
                PO_KeyList.Add("BUGYO_I_KETA_KMK_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_KMK_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_KMK_CD.Text & ": " & txtBUGYO_I_KETA_KMK_CD.Text)
            End If
            '補助コード(I桁)
            If Trim(txtBUGYO_I_KETA_HJO_CD.Text) <> txtBUGYO_I_KETA_HJO_CD.Tag Then
                PO_KeyList.Add("BUGYO_I_KETA_HJO_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_HJO_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_HJO_CD.Text & ": " & txtBUGYO_I_KETA_HJO_CD.Text)
            End If
            '部門コード(I桁)
            If Trim(txtBUGYO_I_KETA_BMN_CD.Text) <> txtBUGYO_I_KETA_BMN_CD.Tag Then
                PO_KeyList.Add("BUGYO_I_KETA_BMN_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_BMN_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_BMN_CD.Text & ": " & txtBUGYO_I_KETA_BMN_CD.Text)
            End If
            '取引先コード(I桁)
            If Trim(txtBUGYO_I_KETA_TORSK_CD.Text) <> txtBUGYO_I_KETA_TORSK_CD.Tag Then
                PO_KeyList.Add("BUGYO_I_KETA_TORSK_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_TORSK_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_TORSK_CD.Text & ": " & txtBUGYO_I_KETA_TORSK_CD.Text)
            End If
            '伝票№(I桁)
            If Trim(txtBUGYO_I_KETA_DENNO.Text) <> txtBUGYO_I_KETA_DENNO.Tag Then
                PO_KeyList.Add("BUGYO_I_KETA_DENNO")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_DENNO.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_DENNO.Text & ": " & txtBUGYO_I_KETA_DENNO.Text)
            End If


            '④オプション情報
            '未払管理
            If CStr(cboMIHARAI_OPTION.SelectedItem.Tag) <> cboMIHARAI_OPTION.Tag Then
                ' From here on, changes are logged to PO_OptionOpeLog instead of PO_KaikeiOpeLog,
                ' but keys and values still go into the same shared lists.
                PO_KeyList.Add("MIHARAI_OPTION")
                PO_ValList.Add(cboMIHARAI_OPTION.SelectedItem.Tag)
                PO_OptionOpeLog.Add(lblTitleMIHARAI_OPTION.Text & ": " & cboMIHARAI_OPTION.SelectedItem.Text)
            End If
            'FBヒキ込み入金
            If CStr(cboFB_HIKI_NYUKIN_OPTION.SelectedItem.Tag) <> cboFB_HIKI_NYUKIN_OPTION.Tag Then
                PO_KeyList.Add("FB_HIKI_NYUKIN_OPTION")
                PO_ValList.Add(cboFB_HIKI_NYUKIN_OPTION.SelectedItem.Tag)
                PO_OptionOpeLog.Add(lblTitleFB_HIKI_NYUKIN_OPTION.Text & ": " & cboFB_HIKI_NYUKIN_OPTION.SelectedItem.Text)
            End If
            '外国送金
            If CStr(ForeignUseComboBox.SelectedItem.Tag) <> ForeignUseComboBox.Tag Then
                ' The stored key is GAIKOKU_RIYO, the same key SetCtrlOption looks up for this
                ' combo.
                PO_KeyList.Add("GAIKOKU_RIYO")
                PO_ValList.Add(ForeignUseComboBox.SelectedItem.Tag)
                PO_OptionOpeLog.Add(lblTitleGAIKOKU_RIYO.Text & ": " & ForeignUseComboBox.SelectedItem.Text)
            End If
            'FAQバージョンNo/ユーザーID
            If Trim(txtFAQ_VerNo.Text).Trim() <> CStr(Me.txtFAQ_VerNo.Tag).Trim() Then
                ' Both sides are trimmed before comparing, so adding only spaces is not a change,
                ' but the value queued is the untrimmed text. The Tag is the trimmed string
                ' SetCtrlOption wrote, or "" when the key row was missing. Log lines for both FAQ
                ' fields get a fixed prefix.
                PO_KeyList.Add("FAQ_VerNo")
                PO_ValList.Add(txtFAQ_VerNo.Text)
                PO_OptionOpeLog.Add("FAQバージョン管理用 " & lblTitleFAQ_VerNo.Text & ": " & txtFAQ_VerNo.Text)
            End If
            If Trim(Me.txtFAQ_UserId.Text).Trim <> CStr(Me.txtFAQ_UserId.Tag).Trim Then
                PO_KeyList.Add("FAQ_UserId")
                PO_ValList.Add(txtFAQ_UserId.Text)
                PO_OptionOpeLog.Add("FAQバージョン管理用 " & lblTitleFAQ_UserId.Text & ": " & txtFAQ_UserId.Text)
            End If

            Return 0        'NORMAL
        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this method's own frame, so the message ends
            ' with this class's type name and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
            Return -255     'ERR
        End Try
    End Function

    ''' <summary>
    ''' その他初期化データデフォルト設定
    ''' </summary>
    ''' <remarks>Form初期表示時にデフォルトデータを設定する</remarks>
    Private Sub SetCtrlSonota()

        Dim arrDenkuList() As FK07.gtypFK07Denku = Nothing
        ' Business-category code passed to the list loader; only the entries it returns are
        ' examined below.
        Dim strGyoshuKbcd As String = "6"  '業種区分
        ' No combo is supplied to the loader. strDnkCd starts empty and is then reused to hold
        ' each entry's code.
        Dim cmbDenku As Ctl_GcColorCombo = Nothing
        Dim strDnkCd As String = ""

        '***伝区一覧読込
        FK07.FK07_SetDenkuLst(strGyoshuKbcd, arrDenkuList, cmbDenku, strDnkCd, -1, "", False)

        '***伝区設定
        For i As Int32 = 0 To arrDenkuList.Length - 1
            ' Codes are trimmed before matching, so a padded code still hits its case.
            strDnkCd = arrDenkuList(i).DENKU_CD.Trim

            ' Only the codes 61W, 61X, 61Y and 61Z map to controls; any other code is skipped. If
            ' a code appears twice, the later entry overwrites the earlier one, and a code absent
            ' from the list leaves its controls as they were.
            Select Case strDnkCd
                '手数料課金(自行宛て)
                Case "61W"
                    chkNykFuriDenku_Siyo_1.Checked = (arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    ' The check box's Tag keeps the loaded state as "1" or "0", and the remark
                    ' box's Tag keeps the trimmed remark. This follows the same
                    ' Tag-as-loaded-value pattern that SetKousinList_kaisyaAll compares against.
                    chkNykFuriDenku_Siyo_1.Tag = If(arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykFuriDenku_Rm_1.Text = arrDenkuList(i).DENKU_RM.Trim
                    txtNykFuriDenku_Rm_1.Tag = arrDenkuList(i).DENKU_RM.Trim
                    '手数料課金(自行宛て)(家賃)
                Case "61X"
                    chkNykFuriDenku_Siyo_2.Checked = (arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykFuriDenku_Siyo_2.Tag = If(arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykFuriDenku_Rm_2.Text = arrDenkuList(i).DENKU_RM.Trim
                    txtNykFuriDenku_Rm_2.Tag = arrDenkuList(i).DENKU_RM.Trim
                    'NI為替差損/NI為替差益
                Case "61Y"

                    chkNykNebiDenku_Siyo_1.Checked = (arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykNebiDenku_Siyo_1.Tag = If(arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykNebiDenku_Rm_1.Text = arrDenkuList(i).DENKU_RM.Trim
                    txtNykNebiDenku_Rm_1.Tag = arrDenkuList(i).DENKU_RM.Trim
                    'NI為替差損/NI為替差益(家賃)
                Case "61Z"

                    chkNykNebiDenku_Siyo_2.Checked = (arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykNebiDenku_Siyo_2.Tag = If(arrDenkuList(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykNebiDenku_Rm_2.Text = arrDenkuList(i).DENKU_RM.Trim
                    txtNykNebiDenku_Rm_2.Tag = arrDenkuList(i).DENKU_RM.Trim
                Case Else
                    'その他
            End Select
        Next

    End Sub
#End Region

#Region "会計マスター情報設定(汎用マスター）"

    '******************************
    '*会計マスター情報設定
    '******************************
    Private Sub SetCtrlKaikeiBugyo(ByRef PO_dt As DataTable, ByVal PI_kaisiYmd As String)

        ' Walks ten fixed slots, 0 to 9, each pairing one master key with a title label, one input
        ' control and a caption label. Slots 0-3 use combos and slots 4-9 use numeric inputs. For
        ' each slot, the master row decides visibility, contents and whether the input is locked.
        Dim strKeyVal As String
        Dim dr As DataRow               '汎用マスタの行
        Dim lblTitle_chk As Label = Nothing
        Dim cmb As Ctl_GcColorCombo = Nothing   'comboBoxの場合
        Dim txt As Ctl_GcColorText = Nothing    'TextBoxの場合
        Dim num As Ctl_GcColorNum = Nothing
        Dim lblCaption As Label = Nothing
        Dim intIdx As Int32

        '****************************
        '① 会計基本
        '****************************
        For intIdx = 0 To 9
            ' The reset matters because each case assigns only one input. Without it, slot 4 would
            ' still hold cboTENKIKYOKA_KBN from slot 3, and that combo would be shown and
            ' overwritten with the BUGYO_21_WAREKI_HOSEI value.
            cmb = Nothing                           'きれいに初期化が必要
            txt = Nothing
            num = Nothing
            Select Case intIdx
                Case 0      '会計ソフト
                    strKeyVal = "KAIKEI_SOFT"
                    lblTitle_chk = lblTitleKAIKEI_SOFT
                    cmb = cboKAIKEI_SOFT          'コンボボックス
                    lblCaption = lblKAIKEI_SOFT
                Case 1      '仕訳明細分類
                    strKeyVal = "SIWAKE_BMN"
                    lblTitle_chk = lblTitleSIWAKE_BMN
                    cmb = cboSIWAKE_BMN          'コンボボックス
                    lblCaption = lblSIWAKE_BMN
                Case 2      '赤黒転記区分
                    strKeyVal = "AKAKUROTENKI_KBN"
                    lblTitle_chk = lblTitleAKAKUROTENKI_KBN
                    cmb = cboAKAKUROTENKI_KBN          'コンボボックス
                    lblCaption = lblAKAKUROTENKI_KBN
                Case 3      '手形サイト期間指定区分
                    strKeyVal = "TENKIKYOKA_KBN"
                    lblTitle_chk = lblTitleTENKIKYOKA_KBN
                    cmb = cboTENKIKYOKA_KBN          'コンボボックス
                    lblCaption = lblTENKIKYOKA_KBN

                Case 4     '和暦補正開始
                    strKeyVal = "BUGYO_21_WAREKI_HOSEI"
                    lblTitle_chk = lblTitleBUGYO_21_WAREKI_HOSEI
                    num = txtBUGYO_21_WAREKI_HOSEI
                    lblCaption = lblBUGYO_21_WAREKI_HOSEI
                Case 5     '科目コード(I桁)
                    strKeyVal = "BUGYO_I_KETA_KMK_CD"
                    lblTitle_chk = lblTitleBUGYO_I_KETA_KMK_CD
                    num = txtBUGYO_I_KETA_KMK_CD
                    lblCaption = lblBUGYO_I_KETA_KMK_CD
                Case 6     '補助コード(I桁)
                    strKeyVal = "BUGYO_I_KETA_HJO_CD"
                    lblTitle_chk = lblTitleBUGYO_I_KETA_HJO_CD
                    num = txtBUGYO_I_KETA_HJO_CD
                    lblCaption = lblBUGYO_I_KETA_HJO_CD
                Case 7     '部門コード(I桁)
                    strKeyVal = "BUGYO_I_KETA_BMN_CD"
                    lblTitle_chk = lblTitleBUGYO_I_KETA_BMN_CD
                    num = txtBUGYO_I_KETA_BMN_CD
                    lblCaption = lblBUGYO_I_KETA_BMN_CD
                Case 8     '取引先コード(I桁)
                    strKeyVal = "BUGYO_I_KETA_TORSK_CD"
                    lblTitle_chk = lblTitleBUGYO_I_KETA_TORSK_CD
                    num = txtBUGYO_I_KETA_TORSK_CD
                    lblCaption = lblBUGYO_I_KETA_TORSK_CD
                Case Else     '伝票№(I桁)
                    strKeyVal = "BUGYO_I_KETA_DENNO"
                    lblTitle_chk = lblTitleBUGYO_I_KETA_DENNO
                    num = txtBUGYO_I_KETA_DENNO
                    lblCaption = lblBUGYO_I_KETA_DENNO
            End Select

            '汎用マスタから取得した情報
            dr = PO_dt.Rows.Find(strKeyVal)
            ' Rows.Find needs PO_dt to have a primary key, here matched against the key name. When
            ' no row exists, the slot's controls keep whatever visibility and value they already
            ' had.
            If dr Is Nothing Then
                '未設定(DBにキーが登録されていない)
            Else
                ' Only a HYOJI_OK of exactly "1" shows the slot; any other value hides the title,
                ' input and caption.
                If CStr(dr.Item("HYOJI_OK")) = "1" Then       '表示可
                    lblTitle_chk.Visible = True
                    If cmb IsNot Nothing Then cmb.Visible = True
                    If txt IsNot Nothing Then txt.Visible = True
                    If num IsNot Nothing Then num.Visible = True
                    If lblCaption IsNot Nothing Then lblCaption.Visible = True
                    ' The title text comes from KEY_NM in the master, replacing the label's
                    ' current text.
                    lblTitle_chk.Text = (Trim(dr.Item("KEY_NM")))
                    If cmb IsNot Nothing Then
                        FK04.FK04_GetComboSelectIndex(cmb, dr.Item("UNYO_VAL"), True, 0, 0)
                        ' The Tag gets the stored value as a string, which is what
                        ' SetKousinList_kaisyaAll compares the selected item's Tag against.
                        cmb.Tag = CStr(dr.Item("UNYO_VAL"))
                    End If
                    If txt IsNot Nothing Then
                        txt.Text = Trim(dr.Item("UNYO_VAL"))
                        txt.Tag = CStr(dr.Item("UNYO_VAL"))
                    End If
                    If num IsNot Nothing Then
                        ' CInt throws on a non-numeric stored value, and nothing in this method
                        ' catches it. The Tag keeps the Integer itself, not its text.
                        num.Value = CInt(dr.Item("UNYO_VAL"))
                        num.Tag = CInt(dr.Item("UNYO_VAL"))
                    End If
                    lblCaption.Text = Trim(dr.Item("CAPTION"))
                    ' Both sides are 8-character yyyyMMdd strings, so the string <= orders them
                    ' like dates, and InvariantInfo keeps the format independent of the current
                    ' culture. Editing is locked only when a start date is given, falls on today
                    ' or earlier, and HENKO_OK is not "1". A future start date or a HENKO_OK of
                    ' "1" leaves the input editable. And evaluates every operand, so HENKO_OK is
                    ' read even when the date is empty.
                    If PI_kaisiYmd <> "" And PI_kaisiYmd <= Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) And CStr(dr.Item("HENKO_OK")) <> "1" Then
                        '開始日付が設定されていて、開始日が当日以前で、変更OKでない場合はロック
                        If cmb IsNot Nothing Then cmb.ReadOnly = True
                        If txt IsNot Nothing Then txt.ReadOnly = True
                        If num IsNot Nothing Then num.ReadOnly = True
                    Else
                        ' ReadOnly is cleared explicitly, so a slot locked by an earlier call
                        ' becomes editable again once the lock conditions no longer hold.
                        If cmb IsNot Nothing Then cmb.ReadOnly = False
                        If txt IsNot Nothing Then txt.ReadOnly = False
                        If num IsNot Nothing Then num.ReadOnly = False
                    End If
                Else
                    lblTitle_chk.Visible = False
                    If cmb IsNot Nothing Then cmb.Visible = False
                    If txt IsNot Nothing Then txt.Visible = False
                    If num IsNot Nothing Then num.Visible = False
                    ' Hidden slots keep their previous values and Tags; nothing here resets them.
                    lblCaption.Visible = False
                End If
            End If
        Next

    End Sub
#End Region

#Region "オプション/FAQ情報取得(汎用マスター）"

    '******************************
    '*オプション情報設定
    '******************************
    Private Sub SetCtrlOption(ByRef PO_dt As DataTable, ByVal PI_kaisiYmd As String)

        ' First loads four option combos, then single-value settings: the FAQ fields, the log
        ' retention months and the web report connection fields. Unlike SetCtrlKaikeiBugyo, a
        ' found combo row is always shown (HYOJI_OK is not read), and no input is ever locked.
        Dim strKeyVal As String = ""
        Dim dr As DataRow               '汎用マスタの行
        Dim lblTitle_chk As Label = Nothing
        Dim cmb As Ctl_GcColorCombo = Nothing   'comboBoxの場合
        Dim lblCaption As Label = Nothing

        ' Slots 0 to 2 are the unpaid-management, FB payment import and foreign remittance combos;
        ' Case Else takes slot 3, the WR_OPTION combo.
        For i As Int32 = 0 To 3
            cmb = Nothing
            Select Case i
                Case 0      '未払管理
                    strKeyVal = "MIHARAI_OPTION"
                    lblTitle_chk = lblTitleMIHARAI_OPTION
                    cmb = cboMIHARAI_OPTION          'コンボボックス
                    lblCaption = lblMIHARAI_OPTION
                Case 1      'FBヒキ込み入金
                    strKeyVal = "FB_HIKI_NYUKIN_OPTION"
                    lblTitle_chk = lblTitleFB_HIKI_NYUKIN_OPTION
                    cmb = cboFB_HIKI_NYUKIN_OPTION          'コンボボックス
                    lblCaption = lblFB_HIKI_NYUKIN_OPTION
                Case 2
                    strKeyVal = "GAIKOKU_RIYO"          '外国送金
                    lblTitle_chk = lblTitleGAIKOKU_RIYO
                    cmb = ForeignUseComboBox          'コンボボックス
                    lblCaption = lblGAIKOKU_RIYO
                Case Else
                    strKeyVal = "WR_OPTION"     '外部出力有無区分
                    lblTitle_chk = lblTitleWEB_REPORT_OPTION
                    cmb = cboWEB_REPORT_OPTION          'コンボボックス
                    lblCaption = lblWEB_REPORT_OPTION
            End Select

            '汎用マスタから取得した情報
            dr = PO_dt.Rows.Find(strKeyVal)
            ' A missing row leaves the combo and its labels untouched; a found row always makes
            ' them visible and fills them.
            If dr Is Nothing Then
                '未設定(DBにキーが登録されていない)
            Else
                lblTitle_chk.Visible = True
                If cmb IsNot Nothing Then cmb.Visible = True
                If lblCaption IsNot Nothing Then lblCaption.Visible = True
                lblTitle_chk.Text = (Trim(dr.Item("KEY_NM")))
                If cmb IsNot Nothing Then
                    FK04.FK04_GetComboSelectIndex(cmb, dr.Item("UNYO_VAL"), True, 0, 0)
                    cmb.Tag = CStr(dr.Item("UNYO_VAL"))
                End If
                lblCaption.Text = Trim(dr.Item("CAPTION"))
            End If
        Next

        'FAQバージョンNo/ユーザーID
        dr = PO_dt.Rows.Find("FAQ_VerNo")
        ' Unlike the combos, a missing FAQ row sets both Text and Tag to "". After this runs, the
        ' CStr(Tag).Trim in SetKousinList_kaisyaAll always has a string to work on.
        If dr Is Nothing Then
            '未設定(DBにキーが登録されていない)
            txtFAQ_VerNo.Text = ""
            txtFAQ_VerNo.Tag = ""
        Else
            txtFAQ_VerNo.Text = CStr(dr.Item("UNYO_VAL")).Trim
            txtFAQ_VerNo.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If
        dr = PO_dt.Rows.Find("FAQ_UserId")
        If dr Is Nothing Then
            txtFAQ_UserId.Text = ""
            txtFAQ_UserId.Tag = ""
        Else
            txtFAQ_UserId.Text = CStr(dr.Item("UNYO_VAL")).Trim
            txtFAQ_UserId.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If

        '操作ログの保存月数
        dr = PO_dt.Rows.Find("LOGSAVE_MONTH")
        ' A missing LOGSAVE_MONTH row falls back to 3 for both Text and Tag, so the default reads
        ' as unchanged, and the caption is blanked.
        If dr Is Nothing Then
            '未設定(DBにキーが登録されていない)
            Me.txtOpelogSaveMo.Text = "3"
            lblOpelogSaveMo.Text = ""
            txtOpelogSaveMo.Tag = "3"
        Else
            txtOpelogSaveMo.Text = CStr(dr.Item("UNYO_VAL")).Trim
            lblOpelogSaveMo.Text = Trim(dr.Item("CAPTION"))
            txtOpelogSaveMo.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If

        ' This runs after both FAQ fields are filled, so the link is built from the values just
        ' loaded.
        lblFAQ_Url.Text = FK01.GetFAQ_Url(Me.txtFAQ_VerNo.Text, Me.txtFAQ_UserId.Text)

        'WEBレポート：契約者ID
        dr = PO_dt.Rows.Find("WR_KEIYAKU_ID")
        ' Each web report field follows the same rule. A missing row blanks the text, caption and
        ' Tag; a found row copies the trimmed value into Text and Tag and the trimmed caption into
        ' the label.
        If dr Is Nothing Then
            '未設定(DBにキーが登録されていない)
            Me.txtWEB_REPORT_OP_KeiyakuId.Text = ""
            Me.lblWEB_REPORT_OP_KeiyakuId.Text = ""
            txtWEB_REPORT_OP_KeiyakuId.Tag = ""
        Else
            Me.txtWEB_REPORT_OP_KeiyakuId.Text = CStr(dr.Item("UNYO_VAL")).Trim
            Me.lblWEB_REPORT_OP_KeiyakuId.Text = CStr(dr.Item("CAPTION")).Trim
            txtWEB_REPORT_OP_KeiyakuId.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If

        'WEBレポート：サーバ
        dr = PO_dt.Rows.Find("WR_SERVER_NAME")
        If dr Is Nothing Then
            '未設定(DBにキーが登録されていない)
            Me.txtWEB_REPORT_OP_ServerNm.Text = ""
            Me.lblWEB_REPORT_OP_ServerNm.Text = ""
            txtWEB_REPORT_OP_ServerNm.Tag = ""
        Else
            Me.txtWEB_REPORT_OP_ServerNm.Text = CStr(dr.Item("UNYO_VAL")).Trim
            Me.lblWEB_REPORT_OP_ServerNm.Text = CStr(dr.Item("CAPTION")).Trim
            txtWEB_REPORT_OP_ServerNm.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If

        'WEBレポート：DB名
        dr = PO_dt.Rows.Find("WR_DB_NAME")
        If dr Is Nothing Then
            '未設定(DBにキーが登録されていない)
            Me.txtWEB_REPORT_OP_DBNm.Text = ""
            Me.lblWEB_REPORT_OP_DBNm.Text = ""
            txtWEB_REPORT_OP_DBNm.Tag = ""
        Else
            Me.txtWEB_REPORT_OP_DBNm.Text = CStr(dr.Item("UNYO_VAL")).Trim
            Me.lblWEB_REPORT_OP_DBNm.Text = CStr(dr.Item("CAPTION")).Trim
            txtWEB_REPORT_OP_DBNm.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If

        'WEBレポート：DBログインユーザー
        dr = PO_dt.Rows.Find("WR_DB_USER_NAME")
        If dr Is Nothing Then
            '未設定(DBにキーが登録されていない)
            Me.txtWEB_REPORT_OP_DBUserNm.Text = ""
            Me.lblWEB_REPORT_OP_DBUserNm.Text = ""
            txtWEB_REPORT_OP_DBUserNm.Tag = ""
        Else
            Me.txtWEB_REPORT_OP_DBUserNm.Text = CStr(dr.Item("UNYO_VAL")).Trim
            Me.lblWEB_REPORT_OP_DBUserNm.Text = CStr(dr.Item("CAPTION")).Trim
            txtWEB_REPORT_OP_DBUserNm.Tag = CStr(dr.Item("UNYO_VAL")).Trim
        End If

    End Sub

#End Region


End Class
