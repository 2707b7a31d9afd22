' Loads an existing sales slip into the form for editing or deletion, puts the form back from the
' detail step to the key step, and checks the key fields before a new slip is created.
' SubModeQuickEdit_2 drives the load: it clears state with HensuuClear_On_DataInput, sets
' permissions, runs ErrCheck_Edit_1, fills the header through SetHd_FromStruct and the grid, then
' works out the totals. The Uwagaki_ methods overwrite entries in the shared
' MDL_Main.g_TotalByZeirit list with stored discount and tax lines, so that list must be cleared
' before a slip is loaded. Functions return 0 on success and -255 otherwise, with text in the
' ByRef message. Subs collect the text and show it in their Finally block.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Linq

Imports GrapeCity.Win.Editors

Imports JFCommon
Imports JFControls
Imports LornefenCommon

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region "メソッド"

#Region "表示モード関連"

    ''' <summary>
    ''' 編集モードへ
    ''' </summary>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_Mode">変更後モード[IN]</param>
    ''' <remarks></remarks>
    Private Sub SubModeQuickEdit_2( _
        ByVal PI_DataNo As Integer, _
        ByVal PI_Mode As MyMode)

        ' Holds the failure text from the calls below. Early Exit Sub paths still pass through
        ' Finally, so any text a callee set here is shown there.
        Dim strErrMsg As String = ""
        ' ErrCheck_Edit_1 may set this to the control at fault. If it stays Nothing or is
        ' disabled, focus moves to the next control in pnlHd instead.
        Dim FocusCtl As System.Windows.Forms.Control = Nothing

        Try
            '初期設定
            Me.Enabled = False
            ' Clears the grid, totals, stored tax and discount lines and g_TotalByZeirit first, so
            ' values from a previously shown slip cannot survive into the overwrites below.
            HensuuClear_On_DataInput()
            m_UriOld.Initialize()

            ' The form enters the key step of the requested mode first. Only the
            ' SubChangeMode(PI_Mode) near the end moves it to the detail step, so any failed step
            ' leaves the form in the key step.
            If PI_Mode = MyMode.Edit_2 Then
                Call SubChangeMode(MyMode.Edit_1)
            Else
                Call SubChangeMode(MyMode.Delete_1)
            End If

            m_Target.DATA_NO = PI_DataNo
            ' m_GamenKyoka was re-initialised in HensuuClear_On_DataInput. In Edit_2 it keeps
            ' those defaults when the edit right is held and becomes view-only without it. Every
            ' other mode forbids value and row changes and allows the DB update only with the
            ' delete right.
            Select Case PI_Mode
                Case MyMode.Edit_2
                    '編集可能
                    If m_Kengen.Edit = False Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                    End If

                Case Else
                    '削除可能
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = m_Kengen.Delete
                    End With
            End Select

            '-----------------------------
            '1.初期データ取得、画面表示
            '-----------------------------
            'エラーチェック
            If ErrCheck_Edit_1(FocusCtl, strErrMsg, True) <> 0 Then Exit Sub

            'ヘッダ部データ表示
            Call SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)
            If SetHd_FromStruct(m_UriNew, strErrMsg) <> 0 Then Exit Sub

            '伝区コンボボックスの設定
            If FK07.FK07_SetDenkuLst("5", m_Denku, Me.cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & 0 & "))", False) < 0 Then Exit Sub
            ' Picks the initial slip-type index by GENKAKE_FL: Cash looks up "520", Mae looks up
            ' "530", and any other value looks up "510". The list was just filtered to entries
            ' whose GENKAKE_FL equals the slip's value or 0.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "530")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select

            'スプレッド列の表示/非表示
            Me.spd1_Main.Columns(m_SpdInfo.Fld(1).Retu).Visible = (Not m_Target.JDATA_NO = 0)

            '明細データを画面に表示
            If SetSpdFromList(m_UriNew.Bd, strErrMsg) <> 0 Then Exit Sub

            ' Each stored discount line overwrites the discount amounts of the entry with the same
            ' KAZEI_CD and ZEIRIT. Entries are never added, so a line whose rate has no entry
            ' changes nothing.
            For ii As Integer = 0 To m_NebikiLineOldData.Count - 1
                Call Uwagaki_TotalByZeirit_Nebiki(ii)
            Next

            'スプレッドフッター部設定
            If SetFooterPropaties(strErrMsg) <> 0 Then Exit Sub

            '合計部データを画面に設定
            Dim dAmount As Decimal
            ' Decimal starts at 0, so the loop below sums from zero.
            Dim dAmountAll As Decimal
            ' 999999999 is the slip number ErrCheck_Add_1 refuses because the system uses it for
            ' consumption-tax slips. For such a slip the total is the sum of each line's
            ' IKKATUZEI, not RefreshTotal; for example, lines of 800 and 200 show 1000.
            If m_UriNew.DEN_NO = 999999999 Then
                'すべての行が一括税計算の場合の伝票の場合
                'この場合、税額は「計算しない」をセットしたものとみなす
                For ii As Integer = 0 To m_UriNew.Bd.Count - 1
                    dAmount = m_UriNew.Bd(ii).IKKATUZEI
                    dAmountAll = dAmountAll + dAmount
                Next
                Call SetNumericLabelText(Me.lblGokeiKin, dAmountAll)
            Else
                Call RefreshTotal(-1)
            End If

            ' For DenSoto and DenMeisaiSoto, stored tax lines win when present: txtZeiSum is their
            ' IKKATUZEI sum, and each line also overwrites its rate entry. Without stored lines,
            ' the tax is recalculated and summed from g_TotalByZeirit.
            If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto) OrElse _
                (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) Then

                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0
                        For ii As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(ii).IKKATUZEI
                            Call Uwagaki_TotalByZeirit(ii)
                        Next
                        ' Marks the sum as changed and then calls the Validating handler directly
                        ' with Nothing args. This makes the handler treat the loaded amount as an
                        ' entered, already calculated tax, so the handler must accept a null event
                        ' argument.
                        DirectCast(txtZeiSum, GrapeCity.Win.Editors.EditBase).Modified = True
                    End With

                    '2014.3.11 既に伝票に含まれている税額計算ずみの場合
                    'まず、税額を計算済として設定する必要がある。
                    Call txtZeiSum_Validating(txtZeiSum, Nothing)
                Else
                    '手動入力
                    txtZeiSum.Value = 0
                    ' After recalculation, txtZeiSum is the IKKATUZEI total over all rate entries;
                    ' for example, entries of 80 and 100 give 180.
                    Call CalcDenpyoZei(False)

                    For ii As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(ii).IKKATUZEI
                    Next
                End If

            Else
                ' Any other tax handling ignores stored tax lines and always uses the calculated
                ' amounts.
                txtZeiSum.Value = 0
                Call CalcDenpyoZei(False)

                For ii As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                    txtZeiSum.Value += g_TotalByZeirit(ii).IKKATUZEI
                Next
            End If

            '帳票Noの表示
            Call SubChangeMode(PI_Mode)

            ' Exit Sub inside Try still runs Finally, so the form is re-enabled on success too.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself. The message therefore
            ' names the catching method and its type, not the method where the exception arose.
            Dim st As New System.Diagnostics.StackTrace(0)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Finally runs after success, an early exit or an exception, so the form disabled at
            ' the start is always enabled and shown again.
            Me.Enabled = True
            Me.Show()

            '前回処理時にこの処理を行っていたが、Finallyの最後に変更した
            Try
                ' Any focus error is swallowed, so the message box below still appears.
                If FocusCtl IsNot Nothing AndAlso FocusCtl.Enabled = True Then
                    FocusCtl.Focus()
                Else
                    Call SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' An empty message means success, or an exit where the callee left no text; nothing is
            ' shown then.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "画面表示"

    ''' <summary>
    ''' 指定されたデータをコントロールへセット
    ''' </summary>
    ''' <param name="PI_HdNew">ヘッダデータ[IN]</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ[OUT]</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function SetHd_FromStruct( _
        ByRef PI_HdNew As CLS_D11_Uri.gtypUriHd, _
        ByRef PO_ErrMsg As String) As Integer

        ' The default -255 stays on every Exit Function and on any exception. Only reaching the
        ' end of the Try sets 0.
        SetHd_FromStruct = -255

        Try
            PO_ErrMsg = ""

            '-----------------------
            '画面表示
            '-----------------------
            '系統
            Me.chkKeijoFl.Checked = CBool(PI_HdNew.KEIJO_FL)

            '伝票日付
            Me.txtDenYmd.Text = PI_HdNew.DEN_YMD
            ' Modified is reset after each programmatic fill, so later change checks treat the
            ' loaded values as unchanged. The same pattern repeats for the other key fields.
            DirectCast(Me.txtDenYmd, EditBase).Modified = False

            '締日
            Me.txtSimeYmd.Text = Com06_99toDD(PI_HdNew.SIME_YMD)
            DirectCast(Me.txtSimeYmd, EditBase).Modified = False

            '配達日
            Me.txtHaitYmd.Text = PI_HdNew.HAIT_YMD
            DirectCast(Me.txtHaitYmd, EditBase).Modified = False

            ' The staff record is looked up by TAN_CD. A negative result ends with the default
            ' -255, and no message text is set in this method.
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                Exit Function
            Else
                ' The displayed staff code, name and office name come from this found record,
                ' trimmed, not from PI_HdNew.
                m_Tanto = FK02.gusrFK02_Tanto
            End If

            '担当者コード、名称
            Me.txtTanCd.Text = m_Tanto.TAN_CD.Trim
            DirectCast(Me.txtTanCd, EditBase).Modified = False
            Me.lblTanRm.Text = m_Tanto.TAN_RM.Trim

            '事業所名称
            Me.lblJigyouRm.Text = m_Tanto.JIGYOU_RM

            '御担当1
            Me.txtGotantou.Text = PI_HdNew.GOTANTOU

            '納入先情報クリア
            Me.txtNounyuCd.Text = ""             '納入先コード
            ' All delivery fields are blanked first and then refilled. ADR3, ADR4 and
            ' NOUNYU_GOTANTOU are filled only when GAIKOKU_FL is Soto, so for other customers they
            ' stay empty.
            DirectCast(Me.txtNounyuCd, EditBase).Modified = False
            Me.txtNounyuNm1.Text = ""            '納入先名
            Me.txtNounyuNm2.Text = ""            '納入先名2
            Me.txtPostNo.Text = ""               '郵便番号
            Me.txtAdr1.Text = ""                 '納入先住所1
            Me.txtAdr2.Text = ""                 '納入先住所2
            Me.txtAdr3.Text = ""                 '納入先住所3
            Me.txtAdr4.Text = ""                 '納入先住所4
            Me.txtTelNo.Text = ""                '電話番号
            Me.txtFaxNo.Text = ""                'FAX番号
            Me.txtNounyuGotantou.Text = ""       '御担当2

            Me.txtNounyuCd.Text = PI_HdNew.NOUNYU_CD
            DirectCast(Me.txtNounyuCd, EditBase).Modified = False

            Me.txtNounyuNm1.Text = PI_HdNew.NOUNYU_NM1
            Me.txtNounyuNm2.Text = PI_HdNew.NOUNYU_NM2
            Me.txtPostNo.Text = PI_HdNew.POST_NO
            Me.txtAdr1.Text = PI_HdNew.ADR1
            Me.txtAdr2.Text = PI_HdNew.ADR2

            Me.txtTelNo.Text = PI_HdNew.TELNO
            Me.txtFaxNo.Text = PI_HdNew.FAXNO

            '海外
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                Me.txtAdr3.Text = PI_HdNew.ADR3
                Me.txtAdr4.Text = PI_HdNew.ADR4
                Me.txtNounyuGotantou.Text = PI_HdNew.NOUNYU_GOTANTOU
            End If

            '地区
            Me.txtTikuCd.Text = PI_HdNew.TIKU_CD

            '地区名
            Me.lblTikuNm.Text = PI_HdNew.TIKU_NM

            '得意先帳票番号
            Me.txtTokskTno.Text = PI_HdNew.TOKSK_TNO

            '件名
            Me.txtKenmei.Text = PI_HdNew.KENMEI

            '出荷方法
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' m_Target keeps SHIP_VIA with its line breaks, while the label shows each CRLF as
                ' one space; "A" & vbCrLf & "B" displays as "A B".
                m_Target.SHIP_VIA = PI_HdNew.SHIP_VIA
                Me.lblShipVia.Text = PI_HdNew.SHIP_VIA.Replace(vbCrLf, " ")
            Else
                m_Target.SHIP_VIA = ""
                Me.lblShipVia.Text = ""
            End If

            '本船名
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' The title is compared with spaces removed and in lower case, so "Tracking
                ' Number" and "TRACKINGNUMBER" both select index 1. Any other title, including an
                ' empty one, selects index 0.
                Select Case PI_HdNew.VESSEL_NAME_TITLE.Replace(" ", "").ToLower
                    Case "trackingnumber"
                        Me.cboVesselNameTitle.SelectedIndex = 1
                    Case Else
                        Me.cboVesselNameTitle.SelectedIndex = 0
                End Select

                m_Target.VESSEL_NAME = PI_HdNew.VESSEL_NAME
                Me.lblVessel.Text = PI_HdNew.VESSEL_NAME.Replace(vbCrLf, " ")
            Else
                Me.cboVesselNameTitle.SelectedIndex = 0
                m_Target.VESSEL_NAME = ""
                Me.lblVessel.Text = ""
            End If

            '通貨
            cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PI_HdNew.TUKA_CD)

            ' Runs the currency-change handler explicitly with Nothing arguments. The read-only
            ' test on the rate below reads m_Target.TUKA_CD rather than PI_HdNew.TUKA_CD.
            Call cboTuka_SelectedIndexChanged(Nothing, Nothing)

            ' The currency is locked for customers whose GAIKOKU_FL is Uti.
            DirectCast(cboTuka, GrapeCity.Win.Editors.EditBase).ReadOnly = (m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti)

            'レート
            Me.txtRate.Value = PI_HdNew.RATE
            ' The rate becomes read-only only when the currency code is exactly "JPY".
            DirectCast(Me.txtRate, GrapeCity.Win.Editors.EditBase).ReadOnly = (m_Target.TUKA_CD = "JPY")

            '摘要コード、摘要情報
            Me.txtTekiCd.Text = PI_HdNew.TEKI_CD
            DirectCast(Me.txtTekiCd, EditBase).Modified = False
            Me.txtTekiNm1.Text = PI_HdNew.TEKI_NM1
            Me.txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            '現金掛け区分
            Call SetRadGenkakeFl(m_Target.GENKAKE_FL)

            'メモ
            m_Target.MEMO = PI_HdNew.MEMO
            ' A memo that is empty after trimming shows the "無" button state. The label replaces
            ' CR and LF separately, so a CRLF becomes two spaces.
            If m_Target.MEMO.Trim = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = btnColorMemoOn
            End If
            lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            SetHd_FromStruct = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

#End Region

#Region "モード遷移"

    ''' <summary>
    ''' Goes back from the detail step to the key step of the current mode. Add_2 and Edit_2 ask for
    ''' confirmation only while btnF5 is enabled, and any answer but Yes keeps the mode. Delete_2
    ''' returns without asking, and other modes only move focus.
    ''' </summary>
    Private Sub SubModeInit()
        Dim FocusCtl As System.Windows.Forms.Control = Nothing
        Dim strErrMsg As String = ""

        Try
            Select Case m_Mode
                Case MyMode.Add_2
                    If Me.btnF5.Enabled AndAlso MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                    Call SubChangeMode(MyMode.Add_1)
                    ' On return to add mode, focus goes to the slip number when numbering is
                    ' Nyuryoku. Otherwise it goes to the order number when that box is a tab stop,
                    ' or else to the customer code.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        FocusCtl = txtDenNo
                    Else
                        If Me.txtJyuNo.TabStop = True Then
                            FocusCtl = txtJyuNo
                        Else
                            FocusCtl = txtTokskCd
                        End If
                    End If

                Case MyMode.Edit_2
                    If Me.btnF5.Enabled AndAlso MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                    Call SubChangeMode(MyMode.Edit_1)
                    FocusCtl = txtDenNo
                    ' With m_bAutoDenpyoBox set, an F4 press on txtDenNo is simulated by calling
                    ' its KeyDown handler directly. This happens after the switch to the key step.
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If

                Case MyMode.Delete_2
                    Call SubChangeMode(MyMode.Delete_1)
                    FocusCtl = txtDenNo
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                If FocusCtl IsNot Nothing AndAlso FocusCtl.Enabled = True Then
                    FocusCtl.Focus()
                Else
                    Call SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "その他"

    ''' <summary>
    ''' 税率別合計の一括税額を既存の税行データで上書き
    ''' </summary>
    ''' <param name="PI_idx">税行データのインデックス[IN]</param>
    ''' <remarks></remarks>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)

        ' Finds the first entry whose KAZEI_CD and ZEIRIT match the stored tax line (ZEIRIT
        ' compared after CDec) and replaces only its IKKATUZEI. The entry is copied to wkTotal,
        ' changed and assigned back to the same slot; an empty list or no match leaves the totals
        ' unchanged.
        If MDL_Main.g_TotalByZeirit.Count > 0 Then
            Dim wkTotal As New MDL_Main.typTotalByZeirit
            For ii As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                wkTotal = MDL_Main.g_TotalByZeirit(ii)
                If wkTotal.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso wkTotal.ZEIRIT = CDec(m_TaxLineOldData(PI_idx).ZEIRIT) Then
                    wkTotal.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                    MDL_Main.g_TotalByZeirit(ii) = wkTotal
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 税率別合計の値引額を既存の値引行データで上書き
    ''' </summary>
    ''' <param name="PI_idx">値引行データのインデックス[IN]</param>
    ''' <remarks></remarks>
    Private Sub Uwagaki_TotalByZeirit_Nebiki(ByVal PI_idx As Integer)

        ' Uses the same matching as Uwagaki_TotalByZeirit but copies KIN, ZEIOFF and ZEI into
        ' KIN_Neb, ZEIOFF_Neb and ZEI_Neb. Only the first match is updated.
        If MDL_Main.g_TotalByZeirit.Count > 0 Then
            Dim wkTotal As New MDL_Main.typTotalByZeirit
            For ii As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                wkTotal = MDL_Main.g_TotalByZeirit(ii)
                If wkTotal.KAZEI_CD = m_NebikiLineOldData(PI_idx).KAZEI_CD AndAlso wkTotal.ZEIRIT = CDec(m_NebikiLineOldData(PI_idx).ZEIRIT) Then
                    wkTotal.KIN_Neb = m_NebikiLineOldData(PI_idx).KIN
                    wkTotal.ZEIOFF_Neb = m_NebikiLineOldData(PI_idx).ZEIOFF
                    wkTotal.ZEI_Neb = m_NebikiLineOldData(PI_idx).ZEI
                    MDL_Main.g_TotalByZeirit(ii) = wkTotal
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' データ入力クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()

        Dim strErrMsg As String = ""

        Try
            'コントロール内容クリア
            Call SetChildCtrlEnabled(Me.pnlHd, True)

            Call ChangeEnabled_Panel(Me.pnlGenkakeFl, True)
            Me.txtNebiki.Enabled = True
            Me.txtZeiSum.Enabled = True

            ' Resets the Modified flags of every control in the key, header and total panels.
            Call InitChildCtrlModified(New System.Windows.Forms.Control() {Me.pnlKey, Me.pnlHd, Me.pnlBd_Total})

            '現在行/列再設定
            m_curRow = -1
            m_curCol = -1

            '現在表示中エディタクリア
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            'スプレッド行初期化
            Me.spd1_Main.RowCount = 0

            '項目制御項目初期化
            m_GamenKyoka.Initialize()
            ' Clears slip data, stored tax and discount lines, totals and the shared
            ' g_TotalByZeirit. Loading depends on this because the Uwagaki_ methods only overwrite
            ' entries that match.
            m_UriNew.Initialize()
            m_TaxLineOldData.Clear()
            m_NebikiLineOldData.Clear()

            m_BdTotal.Initialize()
            Call MDL_Main.g_TotalByZeirit.Clear()

            m_bCopyAddExMode = False

            Call FK03JyuMei.EndSansyo()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 日付項目の表示形式を変更
    ''' </summary>
    ''' <param name="PI_SimeType">締日区分[IN]</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetHdDateDisplayFormat(ByVal PI_SimeType As FKDef.genmSimeType)

        '表示フィールドを設定するためにクリア
        Me.txtDenYmd.DisplayFields.Clear()
        ' Both display-field lists are cleared before a pattern is added, so the new pattern does
        ' not pile onto earlier ones.
        Me.txtSimeYmd.DisplayFields.Clear()

        '表示パターンを設定
        If PI_SimeType = FKDef.genmSimeType.Syu Then
            '週締め
            Me.txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
            ' For Syu closing, the day of week in parentheses is added after the date; all other
            ' closing types show the date only.
            Me.txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        Else
            '週締め以外
            Me.txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd")
            Me.txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd")
        End If
    End Sub

#End Region

#Region "エラーチェック"

    ''' <summary>
    ''' 入力データのエラーチェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラーチェック前のフォーカス位置/エラーの場合問題のあるコントロール[OUT]</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ[OUT]</param>
    ''' <returns>0:正常、0以外＝異常</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Add_1( _
        ByRef PO_FocusCtl As System.Windows.Forms.Control, _
        ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every early exit or exception; only the end of the checks sets 0.
        ErrCheck_Add_1 = -255

        '戻り値
        Dim Ret As Integer

        Dim arrWKUriHd As New System.Collections.Generic.List(Of CLS_D11_Uri.gtypUriHd)
        Dim arrWKJyuHd As New CLS_D06_Jyu.gtypJyuHd

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' Called before any check. Its result is not examined here.
            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' Only with Nyuryoku numbering is the slip number checked: it must be non-empty and
            ' not the reserved 999999999. An existing number is accepted only when the user
            ' answers Yes, and No is the default button. CInt on non-numeric text throws and ends
            ' in Catch.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then

                If Me.txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Function
                End If

                '消費税伝票のため
                If CInt(txtDenNo.Text) = 999999999 Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & _
                        "他の番号を入力して下さい。"
                    Exit Function
                End If

                With m_clsUri.m_Joken
                    .Initialize()
                    .DenNo_Fr = Me.txtDenNo.Text
                    .DenNo_To = Me.txtDenNo.Text
                End With

                ' 15 means no slip was found and checking goes on; 0 means one exists. Any other
                ' value is an error whose message the callee has already set.
                Ret = m_clsUri.GetDenpyoLst(arrWKUriHd, PO_ErrMsg, True)
                If Ret = 15 Then
                    '伝票なし→正常終了へ
                ElseIf Ret = 0 Then
                    '伝票あり
                    If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                        "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        '続行
                    Else
                        PO_FocusCtl = txtDenNo
                        Exit Function
                    End If

                Else
                    'エラーの場合
                    '戻り元で返される為、ここでのエラーメッセージ格納は不要
                    Exit Function
                End If

            End If

            With m_Target
                ' JDATA_NO 0 means no order was given. In that case the setting may demand an
                ' order number, and the customer code must be entered and must exist.
                If .JDATA_NO = 0 Then
                    '受注指定をしている場合にはチェック不要

                    If FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari Then
                        PO_FocusCtl = txtJyuNo
                        PO_ErrMsg = "受注Noを入力して下さい。"
                        Exit Function
                    End If

                    If Me.txtTokskCd.Text = "" Then
                        PO_FocusCtl = txtTokskCd
                        PO_ErrMsg = "得意先コードを入力して下さい。"
                        Exit Function
                    End If

                    ' Fills m_Toksk on success. 15 means the customer was not found; any other
                    ' nonzero value has its message set by the callee.
                    Ret = GetTokskStruct(Me.txtTokskCd.Text, "", MstDef.defFindSiyoKbn.All)
                    If Ret <> 0 Then
                        PO_FocusCtl = txtTokskCd
                        If Ret = 15 Then
                            PO_ErrMsg = "入力された得意先コードは存在しません。"
                        Else
                            'エラーメッセージは戻り元で設定してくれている
                        End If
                        Exit Function
                    End If
                    Me.txtTokskCd.Text = Trim(m_Toksk.CD)
                    DirectCast(Me.txtTokskCd, EditBase).Modified = False

                    ' A customer whose usage flag is not SiyoOn blocks new slips; this check does
                    ' not set a focus control.
                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                            "得意先登録で使用区分の設定を変更して下さい。"
                        Exit Function
                    End If

                    '2014.3.31 得意先の締形式が請求のときは
                    If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                        ' Tudo customers may not use DenSoto tax handling, and focus goes to the
                        ' tax-type box.
                        If .TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Then
                            PO_FocusCtl = cboTaxProcFl
                            PO_ErrMsg = "指定された得意先は締切形式が都度請求のため、税処理区分を請求時外税にすることはできません。"
                            Exit Function
                        End If
                    End If

                    '掛け区分
                    Select Case .TAX_PROC_FL
                        ' Under DenSoto a Cash setting becomes Kake, and other settings copy
                        ' through. A Cash customer therefore gets Kake with DenSoto but stays Cash
                        ' under other tax handling.
                        Case FKDef.genmTaxProcFl.DenSoto
                            Select Case m_Toksk.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                                Case Else
                                    .GENKAKE_FL = m_Toksk.GENKAKE_FL
                            End Select
                        Case Else
                            .GENKAKE_FL = m_Toksk.GENKAKE_FL
                    End Select

                    Call ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, False, False, False)
                Else
                    '受注伝票指定の場合

                    Ret = m_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, arrWKJyuHd, PO_ErrMsg, False)
                    ' In the order path the order header is read first. The customer then comes
                    ' from its TOKSK_CD, so a missing customer is reported as a system error with
                    ' focus on the order number.
                    If Ret <> 0 Then
                        PO_FocusCtl = txtJyuNo
                        If Ret = 15 Then
                            PO_ErrMsg = "入力された受注Noは存在しません。"
                        Else
                            '戻り元で設定されるため、不要
                        End If
                        Exit Function
                    End If

                    Call ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, False, False, False)

                    Ret = GetTokskStruct(arrWKJyuHd.TOKSK_CD, "", MstDef.defFindSiyoKbn.All)
                    If Ret <> 0 Then
                        PO_FocusCtl = txtJyuNo
                        If Ret = 15 Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "指定受注伝票の得意先コード（" & arrWKJyuHd.TOKSK_CD & _
                                "）が得意先マスタから削除されているため、" & vbCrLf & _
                                "処理を続行できません"
                        End If
                        Exit Function
                    End If
                    Me.txtTokskCd.Text = Trim(m_Toksk.CD)
                    DirectCast(Me.txtTokskCd, EditBase).Modified = False

                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                            "得意先登録で使用区分の設定を変更して下さい。"
                        Exit Function
                    End If

                    If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                        If .TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Then
                            PO_FocusCtl = cboTaxProcFl
                            PO_ErrMsg = "指定された得意先は締切形式が都度請求のため、税処理区分を請求時外税にすることはできません。"
                            Exit Function
                        End If
                    End If


                    '掛け区分
                    Select Case .TAX_PROC_FL
                        Case FKDef.genmTaxProcFl.DenSoto
                            ' Applies the same DenSoto mapping as the no-order path, but takes
                            ' GENKAKE_FL from the order header rather than the customer.
                            Select Case arrWKJyuHd.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                                Case Else
                                    .GENKAKE_FL = arrWKJyuHd.GENKAKE_FL
                            End Select
                        Case Else
                            .GENKAKE_FL = arrWKJyuHd.GENKAKE_FL

                    End Select

                    ' Builds m_UriNew from the order and then extracts its discount information.
                    ' Either failing stops the check with the callee's message.
                    Ret = MakeUriData_From_JyuData(arrWKJyuHd, m_UriNew, PO_ErrMsg)
                    If Ret <> 0 Then
                        PO_FocusCtl = txtJyuNo
                        Exit Function
                    End If

                    Ret = PullOutNebikiInfoFromBdList_Jyu(PO_ErrMsg)
                    If Ret <> 0 Then
                        PO_FocusCtl = txtDenNo
                        Exit Function
                    End If

                End If
            End With

            '呼び出し元で使用
            '得意先単価算出を実施するため、必要な情報を取得
            With m_FK08UriTnkArg
                ' Filled for the caller's unit-price calculation from the customer found above.
                ' ZeiType is Komi only for DenUti and Nuki for every other tax handling.
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE

                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
            End With

            ErrCheck_Add_1 = 0

        Catch ex As Exception
            ' As elsewhere, frame 0 names this method, and the exception text goes out through
            ' PO_ErrMsg with the -255 result.
            Dim st As New System.Diagnostics.StackTrace(0)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function


#End Region


#End Region

End Class
