' Event handlers and one helper for a sales slip entry form, tying header controls (delivery
' destination, memo code, currency, rate, cash/credit flag) to the shared header record m_Target
' and to the detail spreadsheet spd1_Main. Code fields are filled from FK02 searches, which return
' their result in the globals gusrFK02_Nounyu and gusrFK02_Tekiyou. A changed currency or rate
' recalculates every detail line. A changed cash/credit flag or tax handling mode reloads the
' slip-type list into m_Denku and rewrites each line's slip type and amounts. The spreadsheet
' editor is hidden while cells are rewritten and shown again at m_curRow/m_curCol.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports FKCtl
Imports System
Imports System.Data.SqlClient


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数・型・列挙定義"

    'フォーム単位の変数
    'SPREAD関連ワーク

    '対象取引先

    '外貨一覧

    '処理日付

    '担当者マスタレコード

    '伝区マスタレコードの配列
    '  →現金掛フラグに応じて持つマスタ情報の伝区が違う


#End Region

#Region "ユーザー定義関数"

    ''' <summary>
    ''' Rewrites every detail line after the header's TAX_PROC_FL has already been changed, given
    ''' the previous mode; returns 0 on success and -255 on any early exit, with PO_ErrMsg holding
    ''' the reason when one was set.
    ''' </summary>
    Private Function RefreshHdAndBd_on_TaxProcFlChanged(ByVal PI_TaxProcFl_Old As FKDef.genmTaxProcFl _
                                                        , ByRef PO_ErrMsg As String) As Integer

        Dim OutNukiKin As Decimal
        Dim OutZei As Decimal
        Dim nZeiritu As Integer

        ' Stays -255 unless the whole pass reaches the end, so every Exit Function and the Catch
        ' path report failure.
        RefreshHdAndBd_on_TaxProcFlChanged = -255

        ' Set only when the header flag is forced from Cash to Kake below, and then each line's
        ' slip type is remapped in the loop.
        Dim bGenkakeFlChanged As Boolean = False

        Try

            PO_ErrMsg = ""

            ' The form is disabled during the rewrite and re-enabled in Finally; on an early exit
            ' the editor hidden here is not shown again.
            Me.Enabled = False
            HideEditor(False)

            '税計算処理区分セット
            SetSelectedIndex_CboTaxProcFl(m_Target.TAX_PROC_FL)

            'ヘッダ税計算処理区分の値に応じて、現金掛フラグの初期化可否を切り替え
            If m_Target.TAX_PROC_FL = 0 Then

                '伝票内消費税に切り替えの場合

                If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                    '現在の現金掛フラグ＝現金

                    '現金掛フラグを「掛」に変更
                    m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake

                    '変更した現金掛フラグをラジオボタンにセット
                    SetRadGenkakeFl(m_Target.GENKAKE_FL)
                    'かつ、伝区再表示する
                    bGenkakeFlChanged = True

                    '伝区マスタ再取得
                    If FK07.FK07_SetDenkuLst("4" _
                         , m_Denku _
                         , cboEditor_Denku _
                         , PO_ErrMsg _
                         , 1 _
                         , "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & CStr(0) & "))", False) < 0 Then
                        ' On failure PO_ErrMsg keeps whatever FK07_SetDenkuLst wrote into it.
                        Exit Function
                    End If

                    '現金掛フラグの変更に応じた初期伝区のインデックスを設定
                    Select Case m_Target.GENKAKE_FL
                        ' Picks the default slip type index for new lines from the reloaded list:
                        ' Cash uses "420", Mae "430", anything else "410".
                        Case FKDef.genmGenKakeFl.Cash
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "420")
                        Case FKDef.genmGenKakeFl.Mae
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "430")
                        Case Else
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "410")
                    End Select

                    'ヘッダ用現金掛フラグコントロール：不活性化＆不可視
                End If

                ' When TAX_PROC_FL is 0 the Cash radio button is disabled and hidden, so Cash
                ' cannot be chosen again in that mode.
                With radGenkakeFl_Cash
                    .Enabled = False
                    .Visible = False
                End With

                '★URI＆SIRE共通

                '現金掛フラグコントロール：活性化＆可視
            Else
                ' Any other tax mode makes the Cash radio button usable again.
                With Me.radGenkakeFl_Cash
                    .Enabled = True
                    .Visible = True
                End With

            End If

            ' Each logical line spans DanSuu spreadsheet rows, and a field's cell is at nRow +
            ' Fld(n).Dan, column Fld(n).Retu. Example: RowCount 6 and DanSuu 2 give nRow 0, 2, 4;
            ' with RowCount below DanSuu the loop does not run at all.
            With m_SpdInfo
                '明細部存在チェックループ
                '  ※ループ内作成のコードは、スプレッドに明細行が存在しないと、
                '     実行して来ない部分である
                For nRow As Integer = 0 To spd1_Main.RowCount - 1 - .DanSuu + 1 Step .DanSuu
                    'ループチェックロジックについて：上記Forを分解すると意味がよりワカリやすいです。
                    '  Startは常に0、Incrimentは設定値上1（DanSuuは常に1以上であること）
                    '  Endは、最終行の行インデックスから、DanSuuを減じて、１足すことで、
                    '         必ずDanSuuの倍数+0から始まって来る（最終行自身も含む）
                    Dim sDenkuCd As String
                    Dim sKazeiKbn As String
                    Dim nZeiritu_Old As Integer
                    Dim nTaxSotoKin As Decimal
                    Dim curKinRound As String
                    Dim nRate As Decimal
                    Dim nGaiTanka As Decimal
                    Dim nGaiKin As Decimal
                    Dim nTaxUtiRitu As String
                    Dim nGaiTaxSoto As Decimal
                    Dim nGaiTaxUti As Decimal
                    Dim nNukiKin As Decimal
                    Dim nTaxUti As Decimal
                    Dim nDenkuIdx As Integer
                    ' Every value is read from the cells before any write, so the recalculation
                    ' starts from what is currently displayed.
                    sDenkuCd = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(38).Dan, .Fld(38).Retu)
                    sKazeiKbn = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(3).Dan, .Fld(3).Retu)

                    'Add 200915 消費税使用フラグを導入する為追加［→Start］
                    nTaxUtiRitu = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(13).Dan, .Fld(13).Retu)
                    'Add 200915 消費税使用フラグを導入する為追加［←End］

                    nRate = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(15).Dan, .Fld(15).Retu)
                    nGaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(17).Dan, .Fld(17).Retu)
                    curKinRound = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(6).Dan, .Fld(6).Retu)

                    nGaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(16).Dan, .Fld(16).Retu)
                    nNukiKin = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(14).Dan, .Fld(14).Retu)
                    nTaxSotoKin = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(24).Dan, .Fld(24).Retu)
                    nTaxUti = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(25).Dan, .Fld(25).Retu)

                    nGaiTaxSoto = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(20).Dan, .Fld(20).Retu)
                    nGaiTaxUti = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(21).Dan, .Fld(21).Retu)
                    ' This second read replaces the Fld(3) value, so the tax rate lookup below
                    ' uses the Fld(40) cell; Fld(41) holds the rate stored for the line last time.
                    sKazeiKbn = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(40).Dan, .Fld(40).Retu)
                    nZeiritu_Old = SpdComm.GetCellValue_Integer(spd1_Main, nRow + .Fld(41).Dan, .Fld(41).Retu)

                    'スプレッドに現金掛フラグ連動呼ばれ方が来ていれば連動処理
                    If bGenkakeFlChanged Then

                        'セルの伝区コード列から該当行が掛の場合は、伝区マスタから掛の通常伝区を取得し、
                        '掛繰り上げされた現金掛フラグが現金の場合

                        'sDenkuCdは非変換状態なのでそのまま判定可能
                        'm_Targetは変換ここまでの総括ヘッダレコードなので、
                        '全状態を変換＆変換中デフォルト含めて判定可能
                        Select Case sDenkuCd
                            ' Each group of three codes is one slip type in its Kake, Cash and Mae
                            ' forms, and the line is moved to the form matching the new header
                            ' flag. Example: "420" with the flag now Kake becomes "410".
                            Case "410", "420", "430"
                                Select Case m_Target.GENKAKE_FL
                                    Case FKDef.genmGenKakeFl.Cash
                                        sDenkuCd = "420"
                                    Case FKDef.genmGenKakeFl.Mae
                                        sDenkuCd = "430"
                                    Case Else
                                        sDenkuCd = "410"
                                End Select

                            ' Same remapping for the second group: Cash gives "422", Mae "432",
                            ' otherwise "412".
                            Case "412", "422", "432"
                                Select Case m_Target.GENKAKE_FL
                                    Case FKDef.genmGenKakeFl.Cash
                                        sDenkuCd = "422"
                                    Case FKDef.genmGenKakeFl.Mae
                                        sDenkuCd = "432"
                                    Case Else
                                        sDenkuCd = "412"
                                End Select

                            ' Same remapping for the third group: Cash gives "423", Mae "433",
                            ' otherwise "413".
                            Case "413", "423", "433"
                                Select Case m_Target.GENKAKE_FL
                                    Case FKDef.genmGenKakeFl.Cash
                                        sDenkuCd = "423"
                                    Case FKDef.genmGenKakeFl.Mae
                                        sDenkuCd = "433"
                                    Case Else
                                        sDenkuCd = "413"
                                End Select
                            ' These two codes have no cash/credit variants and are kept as they
                            ' are.
                            Case "490", "491"
                                'その他全般伝票には変換も履歴も手動再指示のための変換は存在しないので、
                                'それ以外の伝区コードに何か入ってたら、何かがおかしい

                            Case Else
                                ' Any other code aborts the whole pass with -255; lines before
                                ' this one have already been rewritten.
                                PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                            "表示中の伝票の明細に予期しない伝区「" & sDenkuCd & "」が設定されています。"
                                Exit Function

                        End Select

                        ' The code must exist in the list just reloaded for the new flag, because
                        ' its name is copied into the Fld(1) display cell.
                        nDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, sDenkuCd)
                        If nDenkuIdx = -1 Then
                            '該当伝区レコードなし
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                        "伝区マスタに伝区コード＝" & sDenkuCd & "のレコードがありません。"
                            Exit Function

                        End If

                        '伝票区分セット
                        SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(38).Dan, .Fld(38).Retu, sDenkuCd, False)

                        '伝票区分文字列に、名称をセット
                        SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, m_Denku(nDenkuIdx).DENKU_RM, False)

                    End If

                    '【行データ再計算処理】
                    '①現在の税率を取得
                    nZeiritu = MDL_FK14.FK14_GetZeirit(m_KazeiAll, sKazeiKbn, m_KjnDate.TaxKjnYmd)


                    ' Amounts are converted only when the mode crosses into or out of DenUti; a
                    ' change between two non-DenUti modes skips to the breakdown step with the
                    ' stored amounts unchanged.
                    If (PI_TaxProcFl_Old = FKDef.genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti) _
                        OrElse (PI_TaxProcFl_Old <> FKDef.genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti) Then
                        '伝票内消費税⇔伝票外消費税 以外の変更時は算出済み額の再計算は無し

                        '伝票内消費税へ切り替えなのか、その逆なのかで、処理分岐
                        If PI_TaxProcFl_Old = FKDef.genmTaxProcFl.DenUti Then
                            '伝票内消費税⇒伝票外消費税へ
                            Com07.COM07_CalcZeiOff(nTaxSotoKin, nZeiritu, Com07.Com07_Zeikbn.Uti, m_Toksk.TAX_HSU_FL, OutNukiKin, OutZei)
                            ' Leaving DenUti, the stored amount is split as tax-inclusive, and
                            ' only the excluded part from COM07_CalcZeiOff is kept.
                            nTaxSotoKin = OutNukiKin

                        Else
                            '伝票外消費税⇒伝票内消費税へ
                            Com07.COM07_CalcZeiOff(nTaxSotoKin, nZeiritu, Com07.Com07_Zeikbn.Soto, m_Toksk.TAX_HSU_FL, OutNukiKin, OutZei)
                            ' Entering DenUti, the stored amount is treated as tax-exclusive and
                            ' replaced by both outputs added together. If the call returned 1000
                            ' and 100, the cell would become 1100.
                            nTaxSotoKin = OutNukiKin + OutZei

                        End If

                        '内貨金額の算出 ※算出済み額変更時のみ
                        AutoCalc_Kin(nGaiTanka, nTaxUtiRitu, nRate, nGaiKin, nTaxSotoKin, m_Toksk.KNG_HSU_FL, nTaxUti)

                    End If

                    '内貨金額からの消費税内訳自動算出
                    AutoCalc_LineZei(nTaxUti, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, nZeiritu, OutNukiKin, OutZei)


                    '④スプレッドに反映
                    '※内貨金額は入力項目につき再設定しない
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(24).Dan, .Fld(24).Retu, nTaxSotoKin, False)         '伝票外消費税額
                    ' Fld(43) and Fld(44) take the breakdown computed by AutoCalc_LineZei from
                    ' nTaxUti under the new header mode and the rounding flag of m_Toksk.
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(25).Dan, .Fld(25).Retu, nTaxUti, False)             '伝票内消費税額
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(43).Dan, .Fld(43).Retu, OutNukiKin, False)          '本体金額
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(44).Dan, .Fld(44).Retu, OutZei, False)              '本体消費税額
                    ' The foreign currency amounts are written back with the values read above,
                    ' since nothing in this pass changes them.
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(20).Dan, .Fld(20).Retu, nGaiTaxSoto, False)         '外貨伝票外額
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(21).Dan, .Fld(21).Retu, nGaiTaxUti, False)          '外貨伝票内額
                    ' Stores the current rate so the next pass can read it back as nZeiritu_Old.
                    SpdComm.SetCellValue_Integer(spd1_Main, nRow + .Fld(41).Dan, .Fld(41).Retu, nZeiritu, False)            '税率(IDDEN)

                Next

            End With


            ' Footer state is rebuilt only after all lines are rewritten, and RefreshTotal then
            ' recomputes the totals from the updated cells.
            If SetFooterPropaties(PO_ErrMsg) <> 0 Then Exit Function

            '画面下部にかかる集計項目を再計算しセット
            RefreshTotal(-1)

            ' Brings back the editor hidden at the start, at the position remembered before the
            ' rewrite.
            ShowEditor(m_curRow, m_curCol, False, False)

            RefreshHdAndBd_on_TaxProcFlChanged = 0

        Catch ex As Exception

            '呼び出し元スタックの先頭情報から呼び出し元を特定
            Dim stMyCallSt As New StackTrace
            Dim sfMyCallSf As StackFrame
            ' Frame 0 of a stack trace created here is this method, so the message names this
            ' class and method after the exception text.
            sfMyCallSf = stMyCallSt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sfMyCallSf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sfMyCallSf.GetMethod.Name

        Finally
            ' Runs on every exit path, including the early Exit Function branches.
            Me.Enabled = True


        End Try

    End Function

#End Region

    ''' <summary>
    ''' Enter moves focus forward, or backward with Shift. Space or F4 opens the delivery
    ''' destination search unless the field is read-only, and a chosen record is copied into the
    ''' destination fields.
    ''' </summary>
    Private Sub txtNounyuCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuCd.KeyDown
        Dim stJoken As typNounyuKnskInitJoken
        Dim bef_NounyuCd As String

        stJoken = New typNounyuKnskInitJoken

        ' The code entered before the search is kept and handed to the search through
        ' gusrFK02_NounyuCdTop.
        bef_NounyuCd = txtNounyuCd.Text

        Select Case e.KeyCode
            Case Keys.Enter
                '任意の転送キーが押された時
                e.Handled = True

                '次のコントロールへフォーカスを移す
                SetFocusToNextControl(Me, sender, Not e.Shift, DirectCast(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4
                '検索表示
                If Not txtNounyuCd.ReadOnly Then
                    e.Handled = True


                    stJoken.Initialize()

                    ' The global setting chooses the search filter: the operator's JIGYOU_CD, the
                    ' customer code typed on the form, or neither.
                    If gunyKNSK_INIT_URI_NOUNYU = FKDef.genmKnskInitUriNounyu.TanJigyou Then
                        stJoken.JigyouCd = m_Tanto.JIGYOU_CD
                    ElseIf gunyKNSK_INIT_URI_NOUNYU = FKDef.genmKnskInitUriNounyu.Toksk Then
                        stJoken.TokskCd = txtTokskCd.Text
                    End If

                    gusrFK02_NounyuCdTop = bef_NounyuCd
                    ' A result of 0 means a record was chosen, and the search leaves it in
                    ' gusrFK02_Nounyu.
                    If FK02.FK02_Search_Nounyusaki(stJoken.TokskCd, txtNounyuCd.Text, True, FK02.FK02Siyokbn.SiyoOn, stJoken.JigyouCd) = 0 Then
                        '検索入力の内容で処理が選択された場合

                        'レコード内容チェック前に初期編集ロックを解除
                        If (txtNounyuCd.Text <> gusrFK02_Nounyu.NOUNYU_CD) Then
                            ' The update button is enabled only when the chosen code differs from
                            ' the one already shown.
                            ChangeKosinBtnStateToCanUse()

                        End If

                        With gusrFK02_Nounyu

                            txtNounyuCd.Text = .NOUNYU_CD
                            ' Clearing Modified stops the Validating handler from looking the same
                            ' code up a second time.
                            txtNounyuCd.Modified = False

                            txtNounyuNm1.Text = .NOUNYU_NM1
                            txtNounyuNm2.Text = .NOUNYU_NM2
                            txtPostNo.Text = .POST_NO
                            txtAdr1.Text = .ADR1
                            txtAdr2.Text = .ADR2
                            txtTelNo.Text = .TELNO
                            txtFaxNo.Text = .FAXNO

                            '取引先が国内の場合、住所3,4、納入先の後担当を使用
                            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                txtAdr3.Text = .ADR3
                                txtAdr4.Text = .ADR4
                                txtNounyuGotantou.Text = .GOTANTOU
                            End If

                        End With

                    End If

                End If

        End Select


    End Sub

#Region "項目Validate"

    ''' <summary>
    ''' Runs only when the user edited the code. A non-empty code is looked up without a dialog and
    ''' with no customer or JIGYOU filter; an empty code asks before clearing the other destination
    ''' fields.
    ''' </summary>
    Private Sub txtNounyuCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNounyuCd.Validating

        If txtNounyuCd.Modified Then


            If txtNounyuCd.Text <> "" Then
                ' A result of 0 means the code was found and gusrFK02_Nounyu holds its record.
                If FK02.FK02_Search_Nounyusaki("", txtNounyuCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then
                    With gusrFK02_Nounyu
                        txtNounyuCd.Text = .NOUNYU_CD
                        txtNounyuNm1.Text = .NOUNYU_NM1
                        txtNounyuNm2.Text = .NOUNYU_NM2
                        txtPostNo.Text = .POST_NO
                        txtAdr1.Text = .ADR1
                        txtAdr2.Text = .ADR2
                        txtTelNo.Text = .TELNO
                        txtFaxNo.Text = .FAXNO

                        '取引先が国内の場合、住所3,4、納入先の後担当を使用
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            txtAdr3.Text = .ADR3
                            txtAdr4.Text = .ADR4
                            txtNounyuGotantou.Text = .GOTANTOU
                        End If
                    End With

                Else

                    ' An unknown code is wiped together with every destination field, the code
                    ' itself included.
                    txtNounyuCd.Text = ""
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtAdr3.Text = ""
                    txtAdr4.Text = ""
                    txtTelNo.Text = ""
                    txtFaxNo.Text = ""
                    txtNounyuGotantou.Text = ""
                End If

            Else
                'Mod 200917 一度納入先コードを設定した後でもスペースボタンでクリア出来るように修正［→START］
                '納入先コード以外の項目もクリア
                If MessageBox.Show("コード以外の納入先情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    '納入先名称
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtAdr3.Text = ""
                    txtAdr4.Text = ""
                    txtTelNo.Text = ""
                    txtFaxNo.Text = ""
                    txtNounyuGotantou.Text = ""
                End If
                'Mod 200917 一度納入先コードを設定した後でもスペースボタンでクリア出来るように修正［←END］

            End If

            ' Reset in every branch, so leaving the field again does nothing until the next edit.
            txtNounyuCd.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' For JPY the rate is fixed at 1 and made read-only. Any other currency takes the rate from
    ''' the rate master for the rate base date and stays editable. Either way, every line's foreign
    ''' unit price and amount are then recalculated.
    ''' </summary>
    Private Sub cboTuka_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboTuka.Validating
        If cboTuka.Modified = True Then

            If cboTuka.SelectedItem.Text = "JPY" Then
                '通貨コードがJPYの場合

                'レート ＝ 1を強制設定！
                With txtRate
                    .Value = 1
                    ' Clearing Modified keeps txtRate_Validating from recalculating a second time
                    ' for a value set by code.
                    .Modified = False
                    .ReadOnly = True
                End With

            Else
                'レート 表示値取得 かつ 取引レートマスタから取得し編集
                With txtRate
                    .Value = MDL_FK25.FK25_GetRate(cboTuka.SelectedItem.Text, m_KjnDate.RateKjnYmd)
                    .Modified = False
                    .ReadOnly = False
                End With

            End If

            'SPREADの外貨単価と外貨金額再計算後、表示
            HideEditor(False)
            ' The editor is hidden around the full-spreadsheet rewrite so its contents do not
            ' overwrite the new cell values.
            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, True)
            ShowEditor(m_curRow, m_curCol, False, False)

            cboTuka.Modified = False

        End If
    End Sub

    ''' <summary>
    ''' A rate typed by the user recalculates all lines with the second argument False, unlike the
    ''' currency change, which passes True.
    ''' </summary>
    Private Sub txtRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating
        If txtRate.Modified = True Then
            'レート値変更された場合:全行について外貨単価⇒外貨金額のキャッシュ計算実施
            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, False)
            'エディター直下のセル書き戻し処理
            EditorUpdateFromCell()

            txtRate.Modified = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Same key handling as the delivery destination code: Enter moves focus and Space or F4 opens
    ''' the memo search, with the result read from gusrFK02_Tekiyou.
    ''' </summary>
    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                '任意の転送キーが押された時
                e.Handled = True

                '次のコントロールへフォーカスを移す
                SetFocusToNextControl(Me, sender, Not e.Shift, DirectCast(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4
                '検索表示
                If Not txtTekiCd.ReadOnly Then
                    e.Handled = True

                    If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) = 0 Then
                        '検索表示画面で選択された場合


                        'レコード内容チェック前に初期編集ロックを解除
                        If (txtTekiCd.Text <> gusrFK02_Tekiyou.TEKI_CD) Then
                            ' The update button is enabled only if the chosen memo code differs
                            ' from the one shown.
                            ChangeKosinBtnStateToCanUse()

                        End If

                        With gusrFK02_Tekiyou

                            txtTekiCd.Text = .TEKI_CD
                            ' Prevents txtTekiCd_Validating from repeating the lookup for the code
                            ' just set.
                            txtTekiCd.Modified = False

                            txtTekiNm1.Text = .TEKI_NM1
                            txtTekiNm2.Text = .TEKI_NM2

                        End With

                    End If

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs only after an edit. A non-empty code is looked up without a dialog; an unknown code
    ''' clears the code and both name fields; an empty code leaves the names as they are.
    ''' </summary>
    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating

        If txtTekiCd.Modified Then


            If txtTekiCd.Text <> "" Then
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                    With gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm1.Text = .TEKI_NM1
                        txtTekiNm2.Text = .TEKI_NM2
                    End With

                Else

                    txtTekiCd.Text = ""
                    txtTekiNm1.Text = ""
                    txtTekiNm2.Text = ""

                End If

            End If

            txtTekiCd.Modified = False
        End If

    End Sub

#Region "明細部"

    ''' <summary>
    ''' One handler serves all three flag buttons and tells them apart by control name. A change
    ''' stores the flag in m_Target first, then reloads the slip-type list and remaps every line.
    ''' Any failure after that point puts the screen into InitErr mode, because the header flag is
    ''' already changed.
    ''' </summary>
    Private Sub radGenkakeFl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radGenkakeFl_Mae.Click, radGenkakeFl_Cash.Click, radGenkakeFl_Kake.Click
        Dim sErrMsg As String

        sErrMsg = ""

        'ラジオボタンの状態を全て元に戻すことは無くなった！
        '  ＝ 現金掛前受けの三種７つのラジオボタンセットから、現金掛二つのラジオボタンセットに縮退した為

        Dim bSuccess As Boolean = False

        Try

            Dim SenderName As String
            Dim stGenkakeFl As FKDef.genmGenKakeFl

            SenderName = DirectCast(sender, System.Windows.Forms.Control).Name
            If SenderName = radGenkakeFl_Cash.Name Then
                stGenkakeFl = FKDef.genmGenKakeFl.Cash

            ElseIf SenderName = radGenkakeFl_Mae.Name Then
                stGenkakeFl = FKDef.genmGenKakeFl.Mae

            Else
                stGenkakeFl = FKDef.genmGenKakeFl.Kake

            End If

            '変更前後が一致なら、何もせず抜ける
            If m_Target.GENKAKE_FL = stGenkakeFl Then
                ' Marked successful so the Finally block neither switches mode nor shows the
                ' failure message.
                bSuccess = True
                Exit Sub
            End If

            '私的な処理だが、変数に値セットより前で処理を抜ける事が無い場合に、
            'Try～Catch～Finallyで初めてセット変数の宣言タイミングは、ちゃんとする

            m_Target.GENKAKE_FL = stGenkakeFl

            ' Disabled until the Finally block, which runs on every Exit Sub as well.
            Me.Enabled = False

            '対象取引先の現金掛フラグに応じて、利用可能な伝区一覧を再設定
            '初期値セットは行うが、SpreadのCoumboCellは後で一斉にセットするので、現状では処理しない
            If FK07.FK07_SetDenkuLst("4" _
                 , m_Denku _
                 , cboEditor_Denku _
                 , sErrMsg _
                 , 1 _
                 , "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & CStr(0) & "))", False) < 0 Then
                Exit Sub

            End If

            ' Default slip type for new lines: Cash "420", Mae "430", anything else "410".
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "420")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "430")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "410")
            End Select


            ' A non-zero result leaves bSuccess False, which leads to InitErr mode in Finally.
            If SpdReplaceDenku_ForGenkakeFlChanging(sErrMsg) <> 0 Then

                Exit Sub

            End If

            ShowEditor(m_curRow, m_curCol, False, False)

            '成功した時だけの処理
            ChangeKosinBtnStateToCanUse()
            bSuccess = True

            ' Finally still runs after this Exit Sub.
            Exit Sub

        Catch ex As Exception

            '呼び出し元スタックの先頭情報から呼び出し元を特定
            Dim stMyCallSt As New StackTrace
            Dim sfMyCallSf As StackFrame
            sfMyCallSf = stMyCallSt.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sfMyCallSf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sfMyCallSf.GetMethod.Name

        Finally
            ' When the flag is set to be skipped, all three buttons are taken out of the tab order
            ' after every click, whether it succeeded or failed.
            If m_IsSkip_GenkakeFl Then
                With radGenkakeFl_Kake
                    .TabStop = False
                End With
                With radGenkakeFl_Cash
                    .TabStop = False
                End With
                With radGenkakeFl_Mae
                    .TabStop = False
                End With
            End If

            Me.Enabled = True

            ' InitErr mode is set before either message box is shown.
            If bSuccess = False Then
                '致命的なエラーありなら即時アウト系処理
                SubChangeMode(MyMode.InitErr)

            End If

            ' A specific error, if any, is shown first, then the fixed notice telling the user to
            ' close the screen and reopen it from the menu.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            If bSuccess = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' A negative index, meaning no selection, leaves the header unchanged. The combo items must be
    ''' in the same order as m_TukaLst, because the index is used directly to read the currency code
    ''' and its unit price and amount digit counts.
    ''' </summary>
    Private Sub cboTuka_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTuka.SelectedIndexChanged
        'エディタースタート時と選択変更時
        'cboTuka.SelectedItemではなく、チェック済みの選択インデックスを見る
        'ちゃんと通貨オブジェクトが指定通りのインデックスにいるのか確認しておくこと！
        If cboTuka.SelectedIndex >= 0 Then
            m_Target.TUKA_CD = m_TukaLst(cboTuka.SelectedIndex).TUKA_CD
            m_Target.GAI_TANKA_KETA = m_TukaLst(cboTuka.SelectedIndex).TANKA_KETA
            m_Target.GAI_KIN_KETA = m_TukaLst(cboTuka.SelectedIndex).KIN_KETA
        End If
    End Sub

#End Region

End Class
