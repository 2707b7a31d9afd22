' Switches the sales slip entry form between its input stages: clearing the key fields, preparing
' a new slip, showing a loaded slip for edit or delete, and building a new slip by copying a
' registered one. The stage methods share the form state m_Target, m_UriNew, m_UriOld, m_Toksk,
' m_Denku and the tax and discount line tables. Each body stage runs in roughly the same order:
' clear the input variables, check or number the slip, write the header from m_UriNew, load the
' book list, fill the spread, set the footer, recompute totals, then call SubChangeMode. Every
' method catches exceptions into strMsg and, in Finally, restores focus and then shows any
' message.
Imports PartsDrawLinesOnSpd
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports MySpdConvert
Imports System.Drawing.Color

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

#Region "新規導入（伝票入力_通常系の部品取得後に整理）--------------------------"

    '-------------------------------------------------------
    ' 基本定数定義
    '-------------------------------------------------------

    '-------------------------------------------------------
    ' 基本ユーザー定義型定義
    '-------------------------------------------------------
    'スプレッド情報
    ' 入力モード
    ' コピー追加モードフラグ
    '権限
    '画面許可

    '現在対象の情報
    '旧データ保存用金額情報な伝票
    '入力データ保存用金額情報な伝票

    '対象の得意先マスタ情報
    ' 対象の請求先マスタ情報
    'マスタパレット（通貨）

    '採番情報
    '帳簿パレット

    'データ取得時の伝票額データの保存用
    'データ取得時の値引額データの保存用

    '当日付

    '取引日付がある換算レートを得意先マスタより取得


#Region "旧データの破棄"

    ''' <summary>
    ''' 伝票入力画面内(上項目、下項目)をpublic変数（旧データ用）をクリア(＝データ取得前の初期状態とした後に)
    ''' </summary>
    ''' <remarks>旧データの破棄</remarks>
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)

        ' strMsg gathers error text from the checks and from the Catch; if it is non-empty at
        ' Finally, it is shown in a message box.
        Dim strMsg As String = ""
        ' This is the control that receives focus at the end; if it stays Nothing or is disabled,
        ' focus moves to the next control in the key panel.
        Dim ctl As System.Windows.Forms.Control = Nothing

        Try

            ' m_Mode is still the previous mode here, because SubChangeMode runs later, so the
            ' header is cleared only when the form was not already in Edit_1 or Delete_1.
            If (m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1) Then

                m_Target.Initialize()

                '上項目クリア
                txtDenNo.Text = ""
                ' Modified is reset after each programmatic assignment, so the cleared key fields
                ' read as unedited.
                txtDenNo.Modified = False
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False
                txtTokskCd.Text = ""
                txtTokskCd.Modified = False

                ' The customer, closing-date check arguments and billing customer are reset
                ' together so that no master data from the previous slip survives.
                m_Toksk.Initialize(False)
                m_SimeYmdChkArgs.Initialize()
                m_Seqsk.Initialize(False)

                '入金コードをクリア
                m_sKaisyuCd = ""

                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""

                ' The tax processing combo is returned to SeiqSoto as part of the initial state.
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)     'ComboBox を SeiqSoto

            End If

            ' The focus target is chosen before the mode change; if an exception occurs first, ctl
            ' stays Nothing and the fallback focus in pnlKey is used.
            ctl = Me.txtDenNo

            'ボタン制御
            SubChangeMode(PI_Mode)


        Catch ex As Exception
            ' Frame 0 is this method, so the message shows the exception text followed by the
            ' declaring type and the method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Show runs in Finally, so the form is displayed even when the mode change failed.
                Me.Show()
                If Not ctl Is Nothing AndAlso ctl.Enabled Then
                    ctl.Focus()
                Else
                    ' Fallback focus: the next focusable control inside the key panel.
                    Com09.SetFocusToNextControl(Me, Me.pnlKey, True, True, True)
                End If
                ctl = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' 上項目入力時の下項目初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeAdd_2()
        ' A non-empty strMsg at Finally is shown to the user; ErrCheck_Add_1 and the Set helpers
        ' write into it before returning True.
        Dim strMsg As String = ""
        Dim ctl As System.Windows.Forms.Control = Nothing
        Dim sSimeYmd As String = ""

        Try
            ' Input is blocked while the body is rebuilt; Finally re-enables the form on every
            ' exit, including each early Exit Sub.
            Me.Enabled = False

            'データインプット時に値が残らないようにクリア
            Call HensuuClear_On_DataInput()

            ' A new slip has no previous data, so the old-amount structure is reset before any
            ' totals are worked out.
            m_UriOld.Initialize()


            'エラーチェック
            If ErrCheck_Add_1(ctl, strMsg) Then Exit Sub

            '日付項目の表示フォーマットをSimeDateに合わせて更新
            SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)

            ' New slips default to the booked state, with the default slip date also used as the
            ' delivery date.
            With m_UriNew

                '計上区分を計上済をセット。
                .KEIJO_FL = FKDef.genmKeijoFl.Sumi

                '伝票日付
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                '締日（伝票日付から取得）

                Call FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Toksk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, sSimeYmd)
                ' FK01_CalcSimeYmd derives the closing date from DEN_YMD, the customer's SIME_TYPE
                ' and the closing-date check arguments, and returns it through sSimeYmd.
                .SIME_YMD = sSimeYmd

                '配日（当日付けをセット）
                .HAIT_YMD = m_KjnDate.DefaultDenYmd

                ' Staff, area and currency are filled in only when there is no linked slip
                ' (JDATA_NO = 0); otherwise the values already in m_UriNew are kept.
                If m_Target.JDATA_NO = 0 Then
                    '担当者コード,五担当コード,地区コード,通貨コード
                    Select Case FK01.gunyINP_TAN_KBN
                        ' When the input staff kind is Login, the logged-in input person becomes
                        ' the staff code; otherwise the sales staff code from the customer master
                        ' is used.
                        Case FKDef.genmInpTanKbn.Login
                            .TAN_CD = FK01.gstrInpMan       '営業担当Cd
                        Case Else
                            '得意先マスタより
                            .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)    '営業担当Cd
                    End Select

                    .GOTANTOU = m_Toksk.GOTANTOU.Trim()            '五担当
                    .TIKU_CD = m_Toksk.TIKU_CD                     '地区
                    .TUKA_CD = m_Toksk.TUKA_CD                     '通貨コード
                End If

                ' Yen is fixed at rate 1. Any other code takes the rate from FK25_GetRate for that
                ' currency on DEN_YMD, so a slip date change needs a fresh lookup.
                If .TUKA_CD = "JPY" Then
                    .RATE = 1
                Else
                    .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If

            End With

            'セットフィールドから
            If SetHd_FromStruct(m_UriNew, strMsg) Then Exit Sub

            '帳簿リストセット
            If FK07.FK07_SetDenkuLst("5", m_Denku, Me.cboEditor_Denku, strMsg,
                                     1, "(C06.GENKAKE_FL IN (" & CStr(m_Target.GENKAKE_FL) & ", " & CStr(0) & "))", False) < 0 Then Exit Sub

            '初期表示する帳簿のインデックス
            Select Case m_Target.GENKAKE_FL
                ' The book list was filtered to the target's GENKAKE_FL plus 0, and the initial
                ' index is found in that list by a fixed code for Cash, another for Mae, and a
                ' third for every other value.
                Case FKDef.genmGenKakeFl.Cash
                    '現金の場合
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "530")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select

            '連携伝票NO.列の表示・非表示
            'm_Target.JDATA_NO != 0 ==> 連携伝票NO.列は表示モードにする
            'm_Target.JDATA_NO = 0 ==> 連携伝票NO.列は非表示モードにする
            With m_SpdInfo.Fld(1)                            '連携伝票NO.列
                ' The linked slip number column is visible only when the target has a linked data
                ' number.
                spd1_Main.Columns(.Retu).Visible = (m_Target.JDATA_NO <> 0)
            End With

            '一覧へ表示
            If SetSpdFromList(m_UriNew.Bd, strMsg) Then Exit Sub


            '備考のレイアウト処理
            For nIdx As Integer = 0 To m_NebikiLineOldData.Count - 1
                ' The remarks layout is redone once for each entry in the old discount line table.
                Uwagaki_TotalByZeirit_Nebiki(nIdx)
            Next nIdx

            '合計金額セット
            If SetFooterPropaties(strMsg) Then Exit Sub
            '画面項目へ掛率(消費税)・消費税率・課税金額・非課税金額・一括消費税・合計金額等の集計項目表示
            RefreshTotal(-1)

            'ボタン制御
            SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The form is re-enabled before focus is set, because a disabled form cannot take
            ' focus.
            Me.Enabled = True
            Try
                If Not ctl Is Nothing AndAlso ctl.Enabled Then
                    ctl.Focus()
                Else
                    ' Fallback focus here is in the header panel, not the key panel, because the
                    ' key fields are already complete.
                    Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                ctl = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '機能      : 伝票入力画面項目上半分取得モード処理
    '
    '引数      : PI_Mode   モード
    '
    '返り値    : なし
    '-----------------------------------------------------------------------
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""
        Dim ctl As System.Windows.Forms.Control = Nothing

        Try
            ' Input is blocked while the loaded slip is drawn; Finally always restores it.
            Me.Enabled = False

            'データインプット時に値が残らないようにクリア
            Call HensuuClear_On_DataInput()

            m_UriOld.Initialize()

            ' Edit_2 without edit permission, or any Delete_2, makes the slip read-only: values
            ' cannot be edited and rows cannot be added, deleted or moved.
            If (PI_Mode = MyMode.Edit_2 And Not m_Kengen.Edit) _
            Or PI_Mode = MyMode.Delete_2 Then

                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                    .RowMov = False
                End With    'm_GamenKyoka


            End If

            'エラーチェック
            If ErrCheck_Edit_1(ctl, strMsg, False) Then Exit Sub

            '日付項目の表示フォーマットをSimeDateに合わせて更新
            SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)

            'セットフィールドから
            If SetHd_FromStruct(m_UriNew, strMsg) Then Exit Sub

            '帳簿リストセット
            If FK07.FK07_SetDenkuLst("5", m_Denku, Me.cboEditor_Denku, strMsg,
                                     1, "(C06.GENKAKE_FL IN (" & CStr(m_Target.GENKAKE_FL) & ", " & CStr(0) & "))", False) < 0 Then Exit Sub

            '初期表示する帳簿のインデックス
            Select Case m_Target.GENKAKE_FL
                ' The initial book index uses the same GENKAKE_FL-based choice as the new-slip
                ' path.
                Case FKDef.genmGenKakeFl.Cash
                    '現金の場合
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "530")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select

            '連携伝票NO.列の表示・非表示
            'm_Target.JDATA_NO != 0 ==> 連携伝票NO.列は表示モードにする
            'm_Target.JDATA_NO = 0 ==> 連携伝票NO.列は非表示モードにする
            With m_SpdInfo.Fld(1)                    '連携伝票NO.列
                ' The linked slip number column is shown only when the loaded slip has a linked
                ' data number.
                spd1_Main.Columns(.Retu).Visible = (m_Target.JDATA_NO <> 0)
            End With

            '一覧へ表示
            If SetSpdFromList(m_UriNew.Bd, strMsg) Then Exit Sub

            '備考のレイアウト処理
            For nIdx As Integer = 0 To m_NebikiLineOldData.Count - 1
                ' The remarks layout is redone for each discount line taken from the loaded data.
                Uwagaki_TotalByZeirit_Nebiki(nIdx)
            Next nIdx

            '合計金額セット
            If SetFooterPropaties(strMsg) Then Exit Sub
            '-------------------------------------------------------------
            '伝票内進行中(取消された行も表示する)の合計を画面項目へ表示
            '-------------------------------------------------------------

            If m_UriNew.DEN_NO = 999999999 Then

                ' For this one slip number, the total label shows only the sum of the line
                ' IKKATUZEI values and RefreshTotal is skipped; for example, lines with 100, 0 and
                ' 50 give 150.
                Dim cur_ikkatu As Decimal = 0
                For nidx As Integer = 0 To m_UriNew.Bd.Count - 1
                    cur_ikkatu += m_UriNew.Bd(nidx).IKKATUZEI
                Next nidx


                '合計金額
                SetNumericLabelText(lblGokeiKin, cur_ikkatu)

            Else

                '画面項目へ掛率(消費税)・消費税率・課税金額・非課税金額・一括消費税・合計金額等の集計項目表示
                Call RefreshTotal(-1)

            End If

            ' With per-slip tax (DenSoto or DenMeisaiSoto) and stored tax lines, the tax field is
            ' rebuilt from those lines instead of being recomputed.
            If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) _
               AndAlso m_TaxLineOldData.Count > 0 Then
                '伝票別消費税処理で、伝票別消費税行が存在する場合

                With Me.txtZeiSum
                    ' The field is zeroed before it accumulates, so the value from the previous
                    ' slip is not carried over.
                    .Value = 0

                    For nidx As Integer = 0 To m_TaxLineOldData.Count - 1
                        .Value += m_TaxLineOldData(nidx).IKKATUZEI

                        '伝票別消費税行の備考レイアウト処理
                        Call Uwagaki_TotalByZeirit(nidx)

                    Next nidx

                    ' Marking the field modified and calling its Validating handler directly, with
                    ' no event args, puts the summed tax through the same check as a typed entry.
                    .Modified = True
                End With

                '消費税額について最終チェック
                Call txtZeiSum_Validating(Me.txtZeiSum, Nothing)
            Else
                '伝票別消費税行が無い場合

                With Me.txtZeiSum
                    ' Without stored tax lines, CalcDenpyoZei must run first because it fills
                    ' g_TotalByZeirit, which the loop below sums into the tax field.
                    .Value = 0

                    Call CalcDenpyoZei(False)

                    For nidx As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                        .Value += MDL_Main.g_TotalByZeirit(nidx).IKKATUZEI
                    Next
                End With

            End If

            'ボタン制御
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Re-enables the form on every exit path before focus is restored.
            Me.Enabled = True
            Try
                If Not ctl Is Nothing AndAlso ctl.Enabled Then
                    ctl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                ctl = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "コピー新規追加モードで登録済の伝票を表示"

    ''' <summary>
    ''' 登録済の伝票を表示（コピー新規追加モードにて）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeCopyAdd_2()

        ' nRtn receives each helper's return code; depending on the helper, nonzero or negative
        ' stops the copy.
        Dim nRtn As Integer
        Dim strMsg As String = ""
        Dim ctl As System.Windows.Forms.Control = Nothing
        Dim strSime As String = ""

        Dim bCallCancel As Boolean = False
        ' bSuccess becomes True only after every step completes, so any Exit Sub or exception
        ' leaves it False, and Finally then switches to InitErr.
        Dim bSuccess As Boolean = False

        Try
            ' Input stays blocked for the whole copy and is restored in Finally.
            Me.Enabled = False

            'データインプット時に値が残らないようにクリア
            Call HensuuClear_On_DataInput()

            '採番
            nRtn = FK01.FK01_GetSaiban(False, "5", m_UriOld.DEN_YMD, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, _
                                        m_Saiban.DEN_NO, strMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' FK01_GetSaiban numbers the new slip into m_Saiban using the old slip's date; any
            ' nonzero return stops the copy.
            If nRtn <> 0 Then Exit Sub

            '表示
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                ' The number is shown only when the numbering method is not Nyuryoku; otherwise
                ' the slip number box stays blank for manual entry.
                strSime = CStr(m_Saiban.DEN_NO)
            End If

            '上項目セット
            With MDL_Main.g_CopySetting

                ' The header takes the new customer and names from the copy settings, and the
                ' order number is cleared.
                txtDenNo.Text = strSime
                txtDenNo.Modified = False                                       '伝票NO. 
                txtTokskCd.Text = .New_TOKSK_CD.Trim()
                txtTokskCd.Modified = False                                     '得意先コード     
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False                                       '受注№

                txtTokskNm1.Text = .New_TOKSK_NM1.Trim()                           '得意先名１ 
                txtTokskNm2.Text = .New_TOKSK_NM2.Trim()                           '得意先名２ 

                SetSelectedIndex_CboTaxProcFl(.New_TAX_PROC_FL)

                With m_Target
                    ' The target takes the new GENKAKE_FL and TAX_PROC_FL; later steps read these
                    ' for the book list filter and the tax branch.
                    .GENKAKE_FL = MDL_Main.g_CopySetting.New_GENKAKE_FL
                    .TAX_PROC_FL = MDL_Main.g_CopySetting.New_TAX_PROC_FL
                End With    'm_Target

            End With
            ' The new customer is looked up with usage kind SiyoOn.
            nRtn = GetTokskStruct(MDL_Main.g_CopySetting.New_TOKSK_CD, _
                                  "", _
                                  MstDef.defFindSiyoKbn.SiyoOn)
            ' Any nonzero return stops the copy; only code 15 adds the message that the customer
            ' was deleted elsewhere or had its usage turned off.
            If nRtn Then
                If nRtn = 15 Then
                    strMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & vbCrLf & _
                             "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                End If
                Exit Sub
            End If

            '取引日付がある換算レートを得意先マスタより取得
            With m_FK08UriTnkArg

                ' The unit price arguments come from the customer; the tax type is Komi for DenUti
                ' and Nuki for every other tax processing value.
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

            'ボタン制御
            SubChangeMode(MyMode.Add_1)


            '新規伝票の入力初期値は伝票として登録済の値を引き継がせてから各値を初期化する
            m_UriNew = m_UriOld.Clone()


            ' After the clone, identity and status fields are reset so that the copy is saved as a
            ' new record: numbers are 0, flags are 0 or Mi, and dates and input person are empty.
            With m_UriNew

                .DATA_NO = 0    'データ番号
                .DEN_NO = 0
                .JDATA_NO = 0
                .JYU_NO = ""
                .CHECK_FL = 0 'チェック入力フラグ = 未チェック
                .DEN_FL = 0     '伝票作成フラグ
                .PACKLIST_FL = 0
                .INVOICE_FL = 0
                .TENSO_FL = FKDef.genmTensoFl.Mi
                .SEIQ_FL = 0    '請求消込区分(0:未消込)
                .IMPORT_FL = 0
                .TRK_YMD = ""   '登録日
                .MNT_YMD = ""   '更新日
                .CHG_YMD = ""
                .INPMAN = ""    '入力者
                ' Both write counters start at -1, while the customer counter is taken from the
                ' customer that was just looked up.
                .CNTER = -1     '書込みカウンター
                .CNTER_Jyu = -1 '明細の書込みカウンター
                .CNTER_Tok = m_Toksk.CNTER

            End With    'm_UriNew

            '各行をコピー追加のモードにて初期化する
            nRtn = ClearBd_ForCopyAdd(strMsg)
            ' A negative result from the per-line copy reset stops the copy.
            If nRtn < 0 Then Exit Sub
            '【新規追加のモード】

            With m_Target
                ' The target loses its data and linked numbers, which drives the linked column
                ' visibility further down; the memo is carried over from the copied slip.
                .DATA_NO = 0
                .JDATA_NO = 0
                '備考
                .MEMO = m_UriNew.MEMO
            End With    'm_Target


            '取引日付と入金予定日(配日)をデフォルトにセット
            ResetKjnDate(m_UriNew.DEN_YMD, m_UriNew.HAIT_YMD, False, False, False)

            ' A different customer from the copy source makes the header defaults be replaced with
            ' that customer's values; a nonzero return stops the copy.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim Then
                'コピー元と異なる得意先CDが指定された場合の処理...

                '得意先コードが異なる場合は、上項目のデフォルト値を指定された得意先CDの内容にて変更する


                nRtn = ReplaceHdFields_ForTokskChanging(strMsg)
                If nRtn <> 0 Then Exit Sub

            End If

            ' The rate is refetched when the currency differs from the source, or when the source
            ' slip date differs from the rate base date just reset by ResetKjnDate.
            If m_UriOld.TUKA_CD.Trim <> m_UriNew.TUKA_CD.Trim OrElse _
                m_UriOld.DEN_YMD.Trim <> m_KjnDate.RateKjnYmd.Trim Then

                '通貨Indexを取得
                Me.cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, m_UriNew.TUKA_CD)

                ' The currency change handler is called directly with no sender, so the screen
                ' follows the combo index set above.
                Call cboTuka_SelectedIndexChanged(Nothing, Nothing)

                If m_UriNew.TUKA_CD = "JPY" Then
                    ' Yen stays at rate 1; other currencies use the rate on RateKjnYmd.
                    m_UriNew.RATE = 1
                Else
                    '通貨または取引日付が変更された場合はレートを再取得する
                    m_UriNew.RATE = MDL_FK25.FK25_GetRate(m_UriNew.TUKA_CD, m_KjnDate.RateKjnYmd)
                End If

            End If


            ' A currency change clears every line amount. With the same non-yen currency and a
            ' changed rate, line amounts are recomputed and unit prices are kept; for example, a
            ' rate moving from 110 to 105 triggers the recompute.
            If m_UriOld.TUKA_CD.Trim <> m_UriNew.TUKA_CD.Trim Then                      '通貨コード

                '通貨 変更時、全行の金額をクリアする
                If ClearBdKin_ForCopyAdd_ByChangTukaCd(strMsg) Then Exit Sub

            ElseIf m_UriNew.TUKA_CD <> "JPY" Then
                If m_UriOld.RATE <> m_UriNew.RATE Then                                                ' レート

                    '円以外の場合

                    '行単価は変更しない
                    '行金額を計算
                    If RecalcBdKin_ForCopyAdd_ByChangRate(strMsg) Then Exit Sub


                End If
            End If


            '-----------------------------------------------------------
            'Ａ－３．変更前の現掛区分≠変更後の現掛区分時の処理
            '-----------------------------------------------------------
            If MDL_Main.g_CopySetting.Old_GENKAKE_FL <> MDL_Main.g_CopySetting.New_GENKAKE_FL Then

                ' The new cash or credit kind is stored before the books are replaced, because the
                ' replacement depends on it.
                m_UriNew.GENKAKE_FL = MDL_Main.g_CopySetting.New_GENKAKE_FL            '現掛区分を代入

                If ReplaceDenku_ForGenkakeFlChanging(strMsg) Then Exit Sub

            End If


            '-----------------------------------------------------------
            'Ｏ－１．変更前の得意先Ｃｄ≠変更後の得意先Ｃｄ or 変更前の課税区分≠変更後の課税区分
            'の時のみ下記の処理を行う
            '-----------------------------------------------------------
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim OrElse _
                MDL_Main.g_CopySetting.Old_TAX_PROC_FL <> MDL_Main.g_CopySetting.New_TAX_PROC_FL Then

                ' A change of customer or tax flag recomputes the amount fields under the new
                ' flag; otherwise the tax data is only pulled from the copied lines.
                m_UriNew.TAX_PROC_FL = MDL_Main.g_CopySetting.New_TAX_PROC_FL         '課税処理区分を代入

                If ReCalcKinFields_ForTaxProcFlChanging(strMsg) Then Exit Sub
            Else
                '得意先が同じかつ課税区分も同じ場合にも金額項目はセットしておく
                If PullOutTaxInfoFromBdList_ForCopyAdd(bCallCancel, strMsg) Then Exit Sub
            End If


            '----------------------------------------------------------
            '値引の備考処理
            '----------------------------------------------------------
            If PullOutNebikiInfoFromBdList(strMsg) Then Exit Sub

            ' For Soto foreign customers, the discount line data just pulled is discarded.
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                '得意先の外国フラグが Soto の時は値引行のデータを破棄する
                m_NebikiLineOldData.Clear() '旧データの値引行キーのテーブルをクリアする
            End If

            '旧データの破棄
            m_UriOld.Initialize()


            '上項目出力
            '日付項目の表示フォーマットをSimeDateに合わせて更新
            SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)

            'セットフィールドから上項目
            nRtn = SetHd_FromStruct(m_UriNew, strMsg)
            ' The header is written only after m_UriNew is fully adjusted; a nonzero return stops
            ' the copy.
            If nRtn <> 0 Then Exit Sub

            '-----------------
            '下項目
            '-----------------
            '帳簿リストセット
            nRtn = FK07.FK07_SetDenkuLst("5", m_Denku, Me.cboEditor_Denku, strMsg,
                                         1, "(C06.GENKAKE_FL IN (" & CStr(m_Target.GENKAKE_FL) & ", " & CStr(0) & "))", False)
            ' The book list is filtered by the updated GENKAKE_FL; a negative return stops the
            ' copy.
            If nRtn < 0 Then Exit Sub

            '初期表示する帳簿のインデックス
            Select Case m_Target.GENKAKE_FL
                ' The initial book index follows the same GENKAKE_FL choice as the other stages.
                Case FKDef.genmGenKakeFl.Cash
                    '現金の場合
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "530")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select

            '連携伝票NO.列の表示・非表示
            'm_Target.JDATA_NO != 0 ==> 連携伝票NO.列は表示モードにする
            'm_Target.JDATA_NO = 0 ==> 連携伝票NO.列は非表示モードにする
            With m_SpdInfo.Fld(1)                    '連携伝票NO.列
                ' m_Target.JDATA_NO was set to 0 earlier, so the column is hidden unless a helper
                ' called since then changed it.
                spd1_Main.Columns(.Retu).Visible = (m_Target.JDATA_NO <> 0)
            End With

            '一覧へ表示
            nRtn = SetSpdFromList(m_UriNew.Bd, strMsg)
            ' A nonzero return from filling the spread stops the copy.
            If nRtn <> 0 Then Exit Sub


            For nIdx As Integer = 0 To m_NebikiLineOldData.Count - 1
                ' Remarks are laid out only for the discount lines that remain after the Soto
                ' clear.
                Uwagaki_TotalByZeirit_Nebiki(nIdx)
            Next nIdx


            '合計金額セット
            nRtn = SetFooterPropaties(strMsg)
            ' Footer setup must finish before totals; a nonzero return stops the copy.
            If nRtn <> 0 Then Exit Sub

            '画面項目へ掛率(消費税)・消費税率・課税金額・非課税金額・一括消費税・合計金額等の集計項目表示
            RefreshTotal(-1)


            ' The tax field is rebuilt the same way as for an edited slip: from stored tax lines
            ' under per-slip tax, otherwise from CalcDenpyoZei.
            If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) _
               AndAlso m_TaxLineOldData.Count > 0 Then
                '伝票別消費税処理で、伝票別消費税行が存在する場合

                With Me.txtZeiSum
                    ' Zeroed before the stored tax lines are summed.
                    .Value = 0

                    For nidx As Integer = 0 To m_TaxLineOldData.Count - 1
                        .Value += m_TaxLineOldData(nidx).IKKATUZEI

                        '伝票別消費税行の備考レイアウト処理
                        Call Uwagaki_TotalByZeirit(nidx)

                    Next nidx

                    ' Marked modified so the direct Validating call checks the summed value as an
                    ' entry.
                    .Modified = True
                End With

                '消費税額について最終チェック
                Call txtZeiSum_Validating(Me.txtZeiSum, Nothing)
            Else
                '伝票別消費税行が無い場合

                With Me.txtZeiSum
                    ' Zeroed before summing the per-rate totals that CalcDenpyoZei fills.
                    .Value = 0

                    Call CalcDenpyoZei(False)

                    For nidx As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                        .Value += MDL_Main.g_TotalByZeirit(nidx).IKKATUZEI
                    Next
                End With

            End If

            'ボタン制御
            SubChangeMode(MyMode.Add_2)

            ' The extended copy flag is set when the customer, tax flag or billing customer
            ' differs from the copy source; it is never set back to False here.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim OrElse _
               MDL_Main.g_CopySetting.Old_TAX_PROC_FL <> MDL_Main.g_CopySetting.New_TAX_PROC_FL OrElse _
               MDL_Main.g_CopySetting.Old_SEQSK_CD.Trim() <> m_Seqsk.CD.Trim Then
                m_bCopyAddExMode = True
            End If
            ' Reached only when every step above succeeded.
            bSuccess = True
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Me.Enabled = True
            '処理失敗時
            If Not bSuccess Then
                ' On any failure the form is switched to the init-error mode.
                SubChangeMode(MyMode.InitErr)
            End If

            Try
                If Not ctl Is Nothing AndAlso ctl.Enabled Then
                    ctl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                ctl = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not bSuccess Then
                ' After any specific error message, this second notice tells the user to close the
                ' screen and reopen it from the menu.
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#End Region


End Class
