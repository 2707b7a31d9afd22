' Supplier registration form logic that builds the fixed code-and-name choice lists, loads them
' into combo boxes, and switches the closing-day and collection-code inputs between monthly,
' weekly and per-transaction modes. For a child supplier, validating the parent code calls
' ReadOyaIzonKoumoku. That function reads the parent record through CLS_M42_Sirsk and copies its
' parent-dependent fields either into the body controls (row -1) or into one row of the active
' spread sheet. SetStatusOyaIzonKoumoku locks or unlocks those same parent-dependent controls
' according to the parent flag. InitContainerModified walks the body panel recursively to clear
' the Modified flag of the GrapeCity editors. Each method catches its own exceptions and builds a
' message text that ends with the failing type and method name.
Imports System.Data.SqlClient

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.MultiRow
Imports FarPoint.Win

Imports CASTCommon
Imports CAstFormNoTrans
Imports FKCommon

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "選択肢ニーモニック関連"
    '----------------------------------------
    '選択肢ニーモニック関連
    '----------------------------------------
    ' 選択肢リスト作成
    Private Sub MakeSentakuList()
        'リスト初期化
        With m_listGaikokuFl
            ' Each entry pairs a stored code (value, as a string) with its display name (nm).
            ' SetComboItem shows the entries in the order of these Add calls.
            .Clear()
            Dim wkList As MstDef.gtypValList
            ' Code 0 is domestic and 1 is overseas. ReadOyaIzonKoumoku passes the parent's
            ' GAIKOKU_FL to GetValListNm with this list to fill the spread name column.
            wkList.value = CStr(0) : wkList.nm = "国内" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "海外" : .Add(wkList)
        End With

        '仕入先種別リスト
        With m_listSirskSyubetu
            Dim wkList As MstDef.gtypValList
            ' Supplier type: code 0 is a normal supplier and 1 is the own company.
            wkList.value = CStr(0) : wkList.nm = "通常仕入先" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "自社" : .Add(wkList)
        End With

        '税処理区分リスト
        With m_listTaxProcFl
            Dim wkList As MstDef.gtypValList
            ' Tax processing codes are 0, 1, 2 and 9, so a code is not its list position. Code 9
            ' means no tax calculation.
            wkList.value = CStr(0) : wkList.nm = "支払時外税" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "伝票毎外税" : .Add(wkList)
            wkList.value = CStr(2) : wkList.nm = "伝票毎内税" : .Add(wkList)
            wkList.value = CStr(9) : wkList.nm = "税計算なし" : .Add(wkList)
        End With

        '消費税端数処理
        With m_listTaxHsuFl
            Dim wkList As MstDef.gtypValList
            ' Consumption-tax rounding: 0 truncates, 1 rounds up and 2 rounds half up. The amount
            ' rounding list below uses the same codes.
            wkList.value = CStr(0) : wkList.nm = "切り捨て" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "切り上げ" : .Add(wkList)
            wkList.value = CStr(2) : wkList.nm = "四捨五入" : .Add(wkList)
        End With

        '金額端数処理
        With m_listKngHsuFL
            Dim wkList As MstDef.gtypValList
            wkList.value = CStr(0) : wkList.nm = "切り捨て" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "切り上げ" : .Add(wkList)
            wkList.value = CStr(2) : wkList.nm = "四捨五入" : .Add(wkList)
        End With

        '単価種類リスト
        With m_listTkaSyurui
            Dim wkList As MstDef.gtypValList
            wkList.value = CStr(0) : wkList.nm = "標準売上単価" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "標準仕入単価" : .Add(wkList)
        End With

        '手数料リスト
        With m_listTesuuryoFl
            Dim wkList As MstDef.gtypValList
            ' The fee list puts code 1 (the other party) before code 0 (our side), so the first
            ' combo item carries code 1.
            wkList.value = CStr(1) : wkList.nm = "先方" : .Add(wkList)
            wkList.value = CStr(0) : wkList.nm = "当方" : .Add(wkList)
        End With

        '仕入先属性使用区分リスト
        With m_listSihSiyoKbn
            .Clear()
            Dim wkList As MstDef.gtypValList
            wkList.value = CStr(1) : wkList.nm = "使用する" : .Add(wkList)
            wkList.value = CStr(0) : wkList.nm = "使用しない" : .Add(wkList)
        End With

        '使用区分リスト
        With m_listSiyoKbn
            .Clear()
            Dim wkList As MstDef.gtypValList
            ' Usage codes: 1 is in use, 2 is purchasing stopped and 0 is not used, with 0 listed
            ' last.
            wkList.value = CStr(1) : wkList.nm = "使用する" : .Add(wkList)
            wkList.value = CStr(2) : wkList.nm = "仕入停止" : .Add(wkList)
            wkList.value = CStr(0) : wkList.nm = "使用しない" : .Add(wkList)
        End With

        'FB作成区分リスト
        With m_listFbFl
            .Clear()
            Dim wkList As MstDef.gtypValList
            wkList.value = CStr(0) : wkList.nm = "作成しない" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "作成する" : .Add(wkList)
        End With

        '口座種別
        With m_listFbKozaSyu
            .Clear()
            Dim wkList As MstDef.gtypValList
            ' Account type codes: 1 is ordinary and 2 is current.
            wkList.value = CStr(1) : wkList.nm = "普通" : .Add(wkList)
            wkList.value = CStr(2) : wkList.nm = "当座" : .Add(wkList)
        End With

        '他行区分
        With m_listFbTakoFl
            .Clear()
            Dim wkList As MstDef.gtypValList
            ' Other-bank codes: 0 is same bank same branch, 1 is same bank other branch and 2 is
            ' other bank. SetStatusOyaIzonKoumoku resets a child's cboFbTakoFl to code 2.
            wkList.value = CStr(0) : wkList.nm = "同行同店" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "同行他店" : .Add(wkList)
            wkList.value = CStr(2) : wkList.nm = "他行" : .Add(wkList)
        End With

        '振込手数料負担区分
        With m_listFbTesuryoFl
            .Clear()
            Dim wkList As MstDef.gtypValList
            ' Fee-bearing codes: 0 is automatic and 1 is fixed. A child is reset to 0.
            wkList.value = CStr(0) : wkList.nm = "自動" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "固定" : .Add(wkList)
        End With

        '振込方法区分
        With m_listFbFuriHouFl
            .Clear()
            Dim wkList As MstDef.gtypValList
            ' Transfer method codes: 0 is telegraphic and 1 is document. A child is reset to 0.
            wkList.value = CStr(0) : wkList.nm = "電信" : .Add(wkList)
            wkList.value = CStr(1) : wkList.nm = "文書" : .Add(wkList)
        End With


    End Sub
    ''' <summary>
    ''' Replaces the combo's items with the list entries in list order, giving AddList each name as
    ''' display text and each code as value. An empty list leaves the combo empty.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)

        PO_Cbo.Items.Clear()

        Dim INTi As Integer
        For INTi = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(INTi).nm, PI_List(INTi).value)
        Next
    End Sub

#End Region


    '--------------------------------------------------------------------------------
    ' 判定日変更時の処理
    '--------------------------------------------------------------------------------
    Private Sub radSimeTuki_CheckedChanged(sender As Object, e As EventArgs) Handles radSimeTuki.CheckedChanged, radSimeSyu.CheckedChanged, radSimeTudo.CheckedChanged

        ' All three radio buttons share this handler, and a switch raises CheckedChanged on the
        ' button being cleared as well as the one being set. Returning for the cleared one makes
        ' the rebuild run once per switch.
        If DirectCast(sender, RadioButton).Checked = False Then Exit Sub

        If radSimeTuki.Checked Then
            '月締め処理IN
            lblKaisyuTudo.Visible = False
            With txtKaisyuCdTudo
                .Text = "" : .Visible = False
            End With

            ' The day lists are rebuilt from scratch, so any earlier selection is lost and each
            ' index is set again further down.
            cboSimeYmd1.Items.Clear()
            cboSimeYmd2.Items.Clear()
            cboSimeYmd3.Items.Clear()

            '1～27日 + 末日
            Dim INTi As Integer
            ' Day 1 offers 1 to 27 plus 99 (the month-end entry), 28 items. Days 2 and 3 also
            ' start at 0, giving 29 items each.
            For INTi = 1 To 27
                cboSimeYmd1.Items.Add(CStr(INTi))
            Next
            cboSimeYmd1.Items.Add("99")

            For INTi = 0 To 27
                cboSimeYmd2.Items.Add(CStr(INTi))
                cboSimeYmd3.Items.Add(CStr(INTi))
            Next
            cboSimeYmd2.Items.Add("99")
            cboSimeYmd3.Items.Add("99")

            With cboSimeYmd1
                'データ設定
                If chkOyaFl.Checked = True Then
                    ' Controls are unlocked here only for a parent. For a child they keep the
                    ' ReadOnly and TabStop that SetStatusOyaIzonKoumoku last set.
                    .ReadOnly = False : .TabStop = True
                End If
                ' Day 1 defaults to its last item, 99. Days 2 and 3 default to index 0, the value
                ' 0.
                .SelectedIndex = .Items.Count - 1
            End With

            With txtKaisyuCd1
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                ' Clearing both Text and m_Rm leaves no stale code/name pair after a mode change.
                .Text = "" : .m_Rm = ""
            End With
            With cboSimeYmd2
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .SelectedIndex = 0
            End With
            With txtKaisyuCd2
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .Text = "" : .m_Rm = ""
            End With
            With cboSimeYmd3
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .SelectedIndex = 0
            End With
            With txtKaisyuCd3
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .Text = "" : .m_Rm = ""
            End With

        ElseIf radSimeSyu.Checked Then
            '週締め処理IN
            lblKaisyuTudo.Visible = False
            With txtKaisyuCdTudo
                .Text = "" : .Visible = False
            End With

            cboSimeYmd1.Items.Clear()
            cboSimeYmd2.Items.Clear()
            cboSimeYmd3.Items.Clear()

            '91～97
            Dim INTi As Integer
            ' Weekly mode offers the seven codes 91 to 97 for day 1 and defaults to 91. Days 2 and
            ' 3 hold only 0.
            For INTi = 91 To 97
                cboSimeYmd1.Items.Add(CStr(INTi))
            Next
            cboSimeYmd2.Items.Add("0")
            cboSimeYmd3.Items.Add("0")

            With cboSimeYmd1
                'データ設定
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .SelectedIndex = 0
            End With
            With txtKaisyuCd1
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .Text = "" : .m_Rm = ""
            End With

            ' Slots 2 and 3 are locked whatever the parent flag is, because only day 1 has choices
            ' in weekly mode.
            With cboSimeYmd2
                .ReadOnly = True : .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd2
                .ReadOnly = True : .TabStop = False
                .Text = "" : .m_Rm = ""
            End With
            With cboSimeYmd3
                .ReadOnly = True : .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd3
                .ReadOnly = True : .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

        Else
            '任意処理IN
            lblKaisyuTudo.Visible = True
            ' The per-transaction collection code is shown, and unlocked for a parent. Unlike the
            ' other modes, this branch leaves its Text as it is, so a value set just before the
            ' radio switch survives.
            With txtKaisyuCdTudo
                If chkOyaFl.Checked = True Then
                    .ReadOnly = False : .TabStop = True
                End If
                .Visible = True
            End With

            cboSimeYmd1.Items.Clear()
            cboSimeYmd2.Items.Clear()
            cboSimeYmd3.Items.Clear()

            ' All three day slots hold only 0 and are locked below, and their collection codes are
            ' cleared.
            cboSimeYmd1.Items.Add("0")
            cboSimeYmd2.Items.Add("0")
            cboSimeYmd3.Items.Add("0")

            With cboSimeYmd1
                .ReadOnly = True : .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd1
                .ReadOnly = True : .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

            With cboSimeYmd2
                .ReadOnly = True : .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd2
                .ReadOnly = True : .TabStop = False
                .Text = "" : .m_Rm = ""
            End With
            With cboSimeYmd3
                .ReadOnly = True : .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd3
                .ReadOnly = True : .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

        End If

    End Sub

    '--------------------------------------------------------------------------------
    ' 仕入先コード検証時 
    '   ※子仕入先で、仕入先コードが自分の親の仕入先コードと異なっていた場合に発生
    '--------------------------------------------------------------------------------
    Private Sub txtSihskCd_Validated(sender As Object, e As EventArgs) Handles txtSihskCd.Validated

        ' wkMsg stays empty on success. Text from ReadOyaIzonKoumoku or from the Catch block makes
        ' the Finally block show a message and set DialogResult to Abort.
        Dim wkMsg As String = ""
        Try
            ' Only a child supplier takes its parent's fields. For a parent,
            ' SetStatusOyaIzonKoumoku makes txtSihskCd mirror txtCd, so there is nothing to read.
            If chkOyaFl.Checked = True Then
                Exit Sub
            End If

            ' CdCheck runs before the empty test. An empty code after it means no parent lookup.
            txtSihskCd.CdCheck()
            If txtSihskCd.Text = "" Then
                Exit Sub
            End If
            ' -1 tells ReadOyaIzonKoumoku to write into the body controls rather than a spread
            ' row. Only the message text is checked here, not the return code.
            ReadOyaIzonKoumoku(txtSihskCd.Text, -1, wkMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The text ends with the type and name taken from frame 0 of a new StackTrace, which
            ' is this handler.
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On a form shown with ShowDialog, setting DialogResult also closes it.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#Region "仕入先親自動反映処理"
    '--------------------------------------------------------------------------------
    ' 仕入先親自動反映処理
    '   I: PI_OyaCd　　　仕入先マスタの親仕入先コード
    '   I: PI_SpdRowNo　 SPDの行番号（－1はボディから直接呼ばれた場合）
    '   O: PO_ErrMsg  　エラーメッセージ
    '   R:     0:正常
    '     :非ゼロ:エラー
    '--------------------------------------------------------------------------------
    Private Function ReadOyaIzonKoumoku(PI_OyaCd As String, PI_SpdRowNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' The function returns -255 when GetOneSirsk fails (Exit Try skips RtnCD = 0) or when
        ' anything throws. It returns 0 only after all fields are copied.
        Dim RtnCD As Integer = -255
        Dim clsMaster As CLS_M42_Sirsk
        Try
            ' The form is disabled with a wait cursor during the lookup. Finally restores both,
            ' even on Exit Try or an exception.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '引数を使用して、自分のオブジェクトを生成
            clsMaster = New CLS_M42_Sirsk(gcnnMain)
            ' A non-zero result leaves its message in PO_ErrMsg and skips straight to Finally.
            If clsMaster.GetOneSirsk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then Exit Try

            If PI_SpdRowNo = -1 Then
                '自分から呼ばれた場合、コントロールへ直接セット
                With clsMaster.OyaData

                    ' Checking a closing-type radio button runs radSimeTuki_CheckedChanged. That
                    ' handler rebuilds the day combos and clears the collection codes, so the day
                    ' selections and codes must be set after the radio, as below.
                    If .GAIKOKU_FL = genmGaikokuFl.Soto Then
                        radGaikoku_Yes.Checked = True
                    Else
                        radGaikoku_No.Checked = True
                    End If

                    txtTukaCd.Text = .TUKA_CD
                    If .SIME_TYPE = genmSimeType.Tuki Then
                        radSimeTuki.Checked = True
                    ElseIf .SIME_TYPE = genmSimeType.Syu Then
                        radSimeSyu.Checked = True
                    Else
                        radSimeTudo.Checked = True
                        ' The code is set after the radio is checked. The handler leaves this
                        ' box's text alone in per-transaction mode, so the value stays.
                        txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                        txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO
                    End If

                    ' Selects the parent's stored day value in the combo that the mode handler has
                    ' just rebuilt.
                    FK04_GetComboSelectIndex(cboSimeYmd1, .SIME_YMD1, True, 0, 1)
                    txtKaisyuCd1.Text = .KAISYU_CD1 : txtKaisyuCd1.m_Rm = .KAISYU_NM1

                    FK04_GetComboSelectIndex(cboSimeYmd2, .SIME_YMD2, True, 0, 1)
                    txtKaisyuCd2.Text = .KAISYU_CD2 : txtKaisyuCd2.m_Rm = .KAISYU_NM2

                    FK04_GetComboSelectIndex(cboSimeYmd3, .SIME_YMD3, True, 0, 1)
                    txtKaisyuCd3.Text = .KAISYU_CD3 : txtKaisyuCd3.m_Rm = .KAISYU_NM3

                    ' The stored supplier type is used directly as the combo index.
                    cboSirskSyubetu.SelectedIndex = CInt(.SIRSK_SYUBETU)
                End With

            Else
                '一括入力から呼ばれた場合、引数から値を判断して、スプレッドにセット
                Dim wkSheet As SheetView = spdMaster.ActiveSheet
                ' Bulk-entry path: writes to row PI_SpdRowNo of the active sheet at fixed column
                ' numbers. Code columns get Value and the neighbouring name columns get Text.
                ' Names come from GetValListNm over the lists built by MakeSentakuList, so those
                ' lists must already be filled.
                With clsMaster.OyaData

                    '海外区分・通貨
                    wkSheet.Cells(PI_SpdRowNo, 8).Value = .GAIKOKU_FL
                    ' Column 9 shows the name found in m_listGaikokuFl for the code just placed in
                    ' column 8.
                    wkSheet.Cells(PI_SpdRowNo, 9).Text = GetValListNm(m_listGaikokuFl, CInt(.GAIKOKU_FL))
                    wkSheet.Cells(PI_SpdRowNo, 10).Value = .TUKA_CD

                    '判定日区分
                    wkSheet.Cells(PI_SpdRowNo, 50).Value = .SIME_TYPE

                    '都度回収
                    wkSheet.Cells(PI_SpdRowNo, 52).Value = .KAISYU_CD_TUDO
                    wkSheet.Cells(PI_SpdRowNo, 53).Text = .KAISYU_NM_TUDO

                    '判定日1
                    wkSheet.Cells(PI_SpdRowNo, 54).Value = .SIME_YMD1
                    ' Collection codes go in as Text, unlike the day columns, which take Value.
                    wkSheet.Cells(PI_SpdRowNo, 55).Text = .KAISYU_CD1
                    wkSheet.Cells(PI_SpdRowNo, 56).Text = .KAISYU_NM1

                    '判定日2
                    wkSheet.Cells(PI_SpdRowNo, 57).Value = .SIME_YMD2
                    wkSheet.Cells(PI_SpdRowNo, 58).Text = .KAISYU_CD2
                    wkSheet.Cells(PI_SpdRowNo, 59).Text = .KAISYU_NM2

                    '判定日3
                    wkSheet.Cells(PI_SpdRowNo, 60).Value = .SIME_YMD3
                    wkSheet.Cells(PI_SpdRowNo, 61).Text = .KAISYU_CD3
                    wkSheet.Cells(PI_SpdRowNo, 62).Text = .KAISYU_NM3

                    '仕入先種別
                    wkSheet.Cells(PI_SpdRowNo, 43).Value = .SIRSK_SYUBETU
                    wkSheet.Cells(PI_SpdRowNo, 44).Text = GetValListNm(m_listSirskSyubetu, CInt(.SIRSK_SYUBETU))

                    '口座種別
                    wkSheet.Cells(PI_SpdRowNo, 94).Value = .FB_KOZA_SYU
                    wkSheet.Cells(PI_SpdRowNo, 95).Text = GetValListNm(m_listFbKozaSyu, CInt(.FB_KOZA_SYU))

                End With
            End If
            ' Reached only when the lookup succeeded and every copy step ran without throwing.
            RtnCD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The exception text goes back to the caller through PO_ErrMsg. This function shows no
            ' message itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

        Return RtnCD
    End Function

    '--------------------------------------------------------------------------------
    ' 親依存項目の状態設定
    '   I: PI_IsOya　　　親フラグ
    '--------------------------------------------------------------------------------
    Private Sub SetStatusOyaIzonKoumoku(PI_IsOya As Boolean)

        ' blnYes is the ReadOnly value and blnNo the TabStop value. A parent gets editable fields
        ' reachable by Tab, and a child gets read-only fields that Tab skips.
        Dim blnYes As Boolean = Not PI_IsOya
        Dim blnNo As Boolean = PI_IsOya

        'ボディ部
        If PI_IsOya Then
            '親の場合
            With txtSihskCd
                ' A parent is its own parent, so the parent-code box copies txtCd and is locked.
                .ReadOnly = True : .Text = txtCd.Text : .TabStop = False
            End With

            '海外区分
            radGaikoku_No.Enabled = True : radGaikoku_Yes.Enabled = True : pnlGaikoku.BackColor = Color.Transparent
            '判定日区分
            radSimeTuki.Enabled = True : radSimeSyu.Enabled = True : radSimeTudo.Enabled = True : pnlSime.BackColor = Color.Transparent
            'FB作成区分
            chkFbFl.Enabled = True

        Else
            '子の場合
            With txtSihskCd
                ' A child must enter its parent code. Clearing the code and its name label makes
                ' the next validation do a fresh lookup through txtSihskCd_Validated.
                .ReadOnly = False : .Text = "" : .TabStop = True
                lblSihskRm.Text = ""
            End With

            '海外区分
            radGaikoku_No.Enabled = False : radGaikoku_Yes.Enabled = False : pnlGaikoku.BackColor = lockedBackColor
            '判定日区分
            radSimeTuki.Enabled = False : radSimeSyu.Enabled = False : radSimeTudo.Enabled = False : pnlSime.BackColor = lockedBackColor
            '相殺先仕入先
            txtSousaiTokskCd.Text = ""
            lblSousaiTokskRm.Text = ""

            'FB関連項目
            chkFbFl.Enabled = False
            ' A child's FB settings are wiped and reset to defaults: other-bank code 2,
            ' fee-bearing code 0, transfer method code 0 and fee 0.
            chkFbFl.Checked = False
            txtFbBankCd.Text = "" : txtFbBankNm.Text = "" : txtFbBankkn.Text = ""
            txtFbSitenCd.Text = "" : txtFbSitenNm.Text = "" : txtFbSitenKn.Text = ""
            txtFbKozaNo.Text = "" : txtFbKozaKn.Text = ""
            FK04_GetComboSelectIndex(cboFbTakoFl, CStr(2), True, 0, 0)
            FK04_GetComboSelectIndex(cboFbTesuryoFl, CStr(0), True, 0, 0)
            txtFbTesuryo.Value = 0
            FK04_GetComboSelectIndex(cboFbFuriHouFl, CStr(0), True, 0, 0)
            txtFbTesuryo.Value = 0

        End If

        '都度回収コード
        With txtKaisyuCdTudo
            ' This applies even when per-transaction mode is not selected. In the other modes the
            ' mode handler keeps the box hidden.
            .ReadOnly = blnYes : .TabStop = blnNo

        End With

        ' Day slots change only in modes where the mode handler left them usable: slot 1 for
        ' monthly or weekly, and slots 2 and 3 only for monthly. In the other modes they stay
        ' locked as the handler set them.
        If radSimeTuki.Checked = True Or radSimeSyu.Checked = True Then
            With cboSimeYmd1
                .ReadOnly = blnYes : .TabStop = blnNo
            End With
            With txtKaisyuCd1
                .ReadOnly = blnYes : .TabStop = blnNo
            End With
            If radSimeTuki.Checked = True Then
                With cboSimeYmd2
                    .ReadOnly = blnYes : .TabStop = blnNo
                End With
                With txtKaisyuCd2
                    .ReadOnly = blnYes : .TabStop = blnNo
                End With
                With cboSimeYmd3
                    .ReadOnly = blnYes : .TabStop = blnNo
                End With
                With txtKaisyuCd3
                    .ReadOnly = blnYes : .TabStop = blnNo
                End With
            End If
        End If

        '弥生補助
        With txtYayoiHjo
            ' The accounting-link, offset and FB fields below set only ReadOnly and keep their
            ' current TabStop.
            .ReadOnly = blnYes
        End With

        '奉行取引先
        With txtBugyoTorisk
            .ReadOnly = blnYes
        End With

        '大臣補助
        With txtDaijinHjo
            .ReadOnly = blnYes
        End With

        '相殺仕入先
        With txtSousaiTokskCd
            .ReadOnly = blnYes
        End With

        '仕入先種別
        With cboSirskSyubetu
            .ReadOnly = blnYes : .TabStop = blnNo
        End With

        '---------------
        ' FB関連
        '---------------
        'FB銀行
        With txtFbBankCd
            .ReadOnly = blnYes
        End With
        '銀行名
        With txtFbBankNm
            .ReadOnly = blnYes
        End With
        '銀行カナ
        With txtFbBankkn
            .ReadOnly = blnYes
        End With
        'FB支店
        With txtFbSitenCd
            .ReadOnly = blnYes
        End With
        '支店名
        With txtFbSitenNm
            .ReadOnly = blnYes
        End With
        '支店カナ
        With txtFbSitenKn
            .ReadOnly = blnYes
        End With
        '口座番号
        With txtFbKozaNo
            .ReadOnly = blnYes
        End With
        '口座種別
        With cboFbKozaSyu
            .ReadOnly = blnYes
        End With
        '口座名義人（カナ）
        With txtFbKozaKn
            .ReadOnly = blnYes
        End With
        '他行区分
        With cboFbTakoFl
            .ReadOnly = blnYes
        End With
        '振込手数料負担区分
        With cboFbTesuryoFl
            .ReadOnly = blnYes
        End With
        '振込手数料
        With txtFbTesuryo
            .ReadOnly = blnYes
        End With
        '振込方法区分
        With cboFbFuriHouFl
            .ReadOnly = blnYes
        End With

    End Sub

    '--------------------------------------------------------------------------------
    ' 変更状態初期化
    '--------------------------------------------------------------------------------
    Private Sub InitKobetuModified()
        ' Resets only controls inside pnlKobetuBody, at any depth through panels and group boxes.
        InitContainerModified(pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' Clears Modified only on GcTextBox, GcNumber, GcDateTime and GcComboBox. The method recurses
    ''' into Panel and GroupBox only and skips every other control. Errors are shown here instead of
    ''' being returned.
    ''' </summary>
    Private Sub InitContainerModified(ByRef PI_Container As Control)

        Dim wkMsg As String = ""

        Dim itm As Control
        Try

            For Each itm In PI_Container.Controls
                ' Select Case True takes the first Case whose TypeOf test holds, so each control
                ' is handled once.
                Select Case True

                    Case TypeOf itm Is GrapeCity.Win.Editors.GcTextBox
                        DirectCast(itm, GrapeCity.Win.Editors.GcTextBox).Modified = False

                    Case TypeOf itm Is GrapeCity.Win.Editors.GcNumber
                        DirectCast(itm, GrapeCity.Win.Editors.GcNumber).Modified = False

                    Case TypeOf itm Is GrapeCity.Win.Editors.GcDateTime
                        DirectCast(itm, GrapeCity.Win.Editors.GcDateTime).Modified = False

                    Case TypeOf itm Is GrapeCity.Win.Editors.GcComboBox
                        DirectCast(itm, GrapeCity.Win.Editors.GcComboBox).Modified = False

                    Case TypeOf itm Is Panel OrElse TypeOf itm Is GroupBox
                        ' The nested call catches and shows its own errors and then returns
                        ' normally, so the outer loop carries on with the next control.
                        InitContainerModified(itm)

                End Select

            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
