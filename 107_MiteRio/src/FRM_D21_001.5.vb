' Handles the header-field events of a slip entry form: key presses, validation and lookup dialogs
' for the txtHtuNo, txtJyuNo, supplier, tax-flag, date, staff and direct-delivery fields. Most
' fields follow one pattern: Enter first runs the field's own Validating handler, Space or F4
' opens a lookup dialog, and a successful match copies the record into the screen controls and
' into the shared m_Target record, then clears Modified so validation does not repeat. Once a key
' field is filled, the screen moves on through SubModeEdit_2 or SubModeAdd_2. Handlers share state
' through m_Mode, m_Target, m_Sirsk, m_Tanto and m_bAutoDenpyoBox.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "グローバル変数定義"
#End Region

#Region "コントロールイベント処理"

    '******************************************************************************
    '　機能：HTU NO テキストボックスキー押下処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtHtuNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtHtuNo.KeyDown
        ' Filled by FK03Htu.ShowSansyo; the code reads element 0 only when the dialog returns 0,
        ' so a 0 result is taken to mean at least one record came back.
        Dim CL_Htu As New List(Of FK03Htu.HtuRecord)
        Select Case e.KeyCode
            Case Keys.Enter
                ' In Edit_1 and Delete_1, Enter picks the slip to edit or delete; in every other
                ' mode it only moves focus.
                Select Case Me.m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1
                        ' The Validating handler is called directly so a typed number is resolved
                        ' (or cleared) before the blank check below. It never reads e, so passing
                        ' Nothing is allowed.
                        e.Handled = True
                        '----- 背景バグ 修正 20140808 -----
                        Call txtHtuNo_Validating(sender, Nothing)
                        '----- 背景バグ 修正 20140808 -----

                        If Trim(Me.txtHtuNo.Text) = "" Then
                            ' 未入力 ==> HTU番号参照画面の参照処理
                            ' HTU番号参照画面キック
                            Dim nRet As Integer = FK03Htu.ShowSansyo(Me, CL_Htu, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
                            ' Runs after the lookup dialog closes, whether a record was chosen or
                            ' the dialog was cancelled.
                            Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                            ' A 0 result fills the header from the chosen record. Any other result
                            ' leaves the fields as they are and turns m_bAutoDenpyoBox off.
                            If nRet = 0 Then
                                ' HTU番号参照画面更新処理
                                With CL_Htu(0)
                                    ' Modified is cleared after each Text assignment so that
                                    ' leaving these boxes does not run their Validating handlers
                                    ' and search the master again.
                                    Me.txtHtuNo.Text = .HTU_NO
                                    Me.txtHtuNo.Modified = False
                                    Me.txtJyuNo.Text = .JYU_NO
                                    Me.txtJyuNo.Modified = False
                                    Me.txtSirskCd.Text = .SIRSK_CD
                                    Me.txtSirskCd.Modified = False
                                    Me.txtSirskNm1.Text = .SIRSK_NM1
                                    Me.txtSirskNm2.Text = .SIRSK_NM2
                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                End With
                                ' m_Target holds the keys and flags of the selected slip that
                                ' later processing uses, so it is loaded here as well as the
                                ' visible fields.
                                With m_Target
                                    .HDATA_NO = CL_Htu(0).HDATA_NO
                                    .JDATA_NO = CL_Htu(0).JDATA_NO
                                    .GENKAKE_FL = CL_Htu(0).GENKAKE_FL
                                    .TAX_PROC_FL = CL_Htu(0).TAX_PROC_FL
                                    .MEMO = CL_Htu(0).MEMO
                                End With
                                ' Set only here and in the Space/F4 path. When Enter finds the
                                ' number through validation alone, m_bAutoDenpyoBox keeps its
                                ' earlier value.
                                m_bAutoDenpyoBox = True
                            Else
                                m_bAutoDenpyoBox = False
                            End If
                        End If

                        ' Re-checked after the lookup, so the mode advances when the number came
                        ' from validation or from the dialog, and stays in Edit_1/Delete_1 when
                        ' both left it blank.
                        If Trim(Me.txtHtuNo.Text) <> "" Then
                            If Me.m_Mode = MyMode.Edit_1 Then
                                ' SubModeEdit_2 receives the next mode paired with the current
                                ' one: Edit_1 goes to Edit_2, Delete_1 goes to Delete_2.
                                Call SubModeEdit_2(MyMode.Edit_2)
                            Else
                                Call SubModeEdit_2(MyMode.Delete_2)
                            End If
                        End If

                    ' Focus moves to the next control, or to the previous one when Shift is held,
                    ' because the direction argument is Not e.Shift.
                    Case Else
                        e.Handled = True
                        'フォーカスを移動する
                        Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
                End Select

            Case Keys.Space, Keys.F4

                ' No lookup opens when the box is read-only, or in Add_1 when m_Saiban.SAIBANHOU
                ' equals genmSaibanHou.Nyuryoku. In those cases e.Handled stays False and the key
                ' reaches the textbox.
                If Me.txtHtuNo.ReadOnly OrElse (Me.m_Mode = MyMode.Add_1 AndAlso Me.m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                Else
                    e.Handled = True
                    ' HTU番号参照画面キック
                    Dim nRet As Integer = FK03Htu.ShowSansyo(Me, CL_Htu, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nRet = 0 Then
                        ' HTU番号参照画面更新処理
                        Me.txtHtuNo.Text = CL_Htu(0).HTU_NO
                        Me.txtHtuNo.Modified = False
                        ' In Add_2 and JyuDoujiHtu only the HTU number is copied; the JyuNo,
                        ' supplier, tax flag and m_Target fields keep their current values.
                        If Not (Me.m_Mode = MyMode.Add_2) And Not (Me.m_Mode = MyMode.JyuDoujiHtu) Then
                            With CL_Htu(0)
                                Me.txtJyuNo.Text = .JYU_NO
                                Me.txtJyuNo.Modified = False
                                Me.txtSirskCd.Text = .SIRSK_CD
                                Me.txtSirskCd.Modified = False
                                Me.txtSirskNm1.Text = .SIRSK_NM1
                                Me.txtSirskNm2.Text = .SIRSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            With m_Target
                                .HDATA_NO = CL_Htu(0).HDATA_NO
                                .JDATA_NO = CL_Htu(0).JDATA_NO
                                .GENKAKE_FL = CL_Htu(0).GENKAKE_FL
                                .TAX_PROC_FL = CL_Htu(0).TAX_PROC_FL
                                .MEMO = CL_Htu(0).MEMO
                            End With
                        End If
                        ' Unlike the Enter path, a successful dialog always sets this flag and
                        ' advances the mode. The mode changes only from Edit_1 or Delete_1; other
                        ' modes stay as they are.
                        m_bAutoDenpyoBox = True
                        If Me.m_Mode = MyMode.Edit_1 Then
                            Call SubModeEdit_2(MyMode.Edit_2)
                        ElseIf Me.m_Mode = MyMode.Delete_1 Then
                            Call SubModeEdit_2(MyMode.Delete_2)
                        End If
                    Else
                        ' A cancelled or failed lookup leaves the HTU field unchanged and only
                        ' clears the flag.
                        m_bAutoDenpyoBox = False
                    End If
                End If


        End Select
    End Sub

    '******************************************************************************
    '　機能：HTU NO テキストボックスFoucs 再表示時処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtHtuNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                    Handles txtHtuNo.Validating

        ' Receives GetDenpyoLst's error text. It is shown only for failures other than code 15.
        Dim strEMsg As String = ""
        Dim nFind As Integer
        Dim CLS_HtuLst As New List(Of CLS_D21_Htu.gtypHtuHd)

        ' Runs only after the user changes the text. Programmatic loads that reset Modified skip
        ' the database lookup.
        If txtHtuNo.Modified = True Then

            '----- 背景バグ 修正 20140714 -----
            '入力番号でデータが取得出来ない場合、前回値クリアを追加
            Select Case Me.m_Mode

                ' Only in Edit_1 and Delete_1 is the number looked up against stored slips. Other
                ' modes only trim it.
                Case MyMode.Edit_1, MyMode.Delete_1

                    If Me.txtHtuNo.Text <> "" Then

                        ' The search range runs from the typed number to the same number, so it
                        ' matches that HTU number only. The ordering puts the newest slip date
                        ' first, with the highest HDATA_NO first on equal dates.
                        With m_clsHtu.m_Joken
                            .Initialize()
                            .HtuNo_Fr = Me.txtHtuNo.Text
                            .HtuNo_To = Me.txtHtuNo.Text
                            .OrderBy = "HH.DEN_YMD DESC, HH.HDATA_NO DESC"
                        End With

                        ' The return code decides the path: 0 means records were found, and any
                        ' other value clears the header.
                        nFind = m_clsHtu.GetDenpyoLst(CLS_HtuLst, strEMsg, True)
                        If nFind = 0 Then

                            Dim nFindIdx As Integer

                            nFindIdx = 0
                            ' With one hit, index 0 is used. With several hits, ShowSansyoForHtuNo
                            ' lets the user pick, and index 0 (the newest by the sort above) is
                            ' the starting value.
                            If CLS_HtuLst.Count > 1 Then
                                ShowSansyoForHtuNo(CLS_HtuLst, nFindIdx)
                            End If
                            ' The same fields and m_Target members as in the KeyDown lookup are
                            ' filled, so either way of choosing a slip leaves the screen in the
                            ' same state.
                            With CLS_HtuLst(nFindIdx)
                                Me.txtHtuNo.Text = .HTU_NO
                                Me.txtJyuNo.Text = .JYU_NO
                                Me.txtJyuNo.Modified = False
                                Me.txtSirskCd.Text = .SIRSK_CD
                                Me.txtSirskCd.Modified = False
                                Me.txtSirskNm1.Text = .SIRSK_NM1
                                Me.txtSirskNm2.Text = .SIRSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            With m_Target
                                .HDATA_NO = CLS_HtuLst(nFindIdx).HDATA_NO
                                .JDATA_NO = CLS_HtuLst(nFindIdx).JDATA_NO
                                .GENKAKE_FL = CLS_HtuLst(nFindIdx).GENKAKE_FL
                                .TAX_PROC_FL = CLS_HtuLst(nFindIdx).TAX_PROC_FL
                                .MEMO = CLS_HtuLst(nFindIdx).MEMO
                            End With
                        Else

                            ' クリア
                            Me.txtHtuNo.Text = ""
                            ' On a miss the whole header is blanked and the tax combo returns to
                            ' SeiqSoto, so no data from an earlier slip stays with the new number.
                            Me.txtJyuNo.Text = ""
                            Me.txtJyuNo.Modified = False
                            Me.txtSirskCd.Text = ""
                            Me.txtSirskCd.Modified = False
                            Me.txtSirskNm1.Text = ""
                            Me.txtSirskNm2.Text = ""
                            ' SeiqSoto is the default tax-flag selection used each time these
                            ' handlers clear the header.
                            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                            ' 元データを初期化
                            Call m_Target.Initialize()

                            ' データなし以外の場合にエラーメッセージ表示
                            If nFind <> 15 Then
                                ' 例外時 エラーMsg
                                MessageBox.Show(strEMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If

                        End If

                    Else

                        ' クリア
                        Me.txtHtuNo.Text = ""
                        ' A blank entry gets the same reset as a miss, but shows no message.
                        Me.txtJyuNo.Text = ""
                        Me.txtJyuNo.Modified = False
                        Me.txtSirskCd.Text = ""
                        Me.txtSirskCd.Modified = False
                        Me.txtSirskNm1.Text = ""
                        Me.txtSirskNm2.Text = ""
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                        ' 元データを初期化
                        Call m_Target.Initialize()

                    End If

                ' Outside the edit and delete selection modes the number is only trimmed, with no
                ' database check.
                Case Else
                    With Me.txtHtuNo
                        .Text = .Text.Trim
                    End With
            End Select
            '----- 背景バグ 修正 20140714 -----

            txtHtuNo.Modified = False

        End If

    End Sub

    '******************************************************************************
    '　機能：自動仕訳用 受 NO テキストボックスキー押下処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtJyuNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtJyuNo.KeyDown
        ' Lookup results for the JyuNo dialog; only element 0 is read, and only after a 0 result.
        Dim CL_Jyu As New List(Of FK03Jyu.gtypFK03Jyu)

        Select Case e.KeyCode
            Case Keys.Enter

                ' Validation and the mandatory lookup apply only in Add_1. In other modes Enter
                ' goes straight to the focus move below.
                If Me.m_Mode = MyMode.Add_1 Then
                    '----- 背景バグ 修正 20140808 -----
                    Call txtJyuNo_Validating(sender, Nothing)
                    '----- 背景バグ 修正 20140808 -----

                    If FK01.gunyHTU_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari And Trim(Me.txtJyuNo.Text) = "" Then
                        ' Setting e.Handled here also skips the focus move below, so focus stays
                        ' on the JyuNo box after the mandatory lookup. The lookup opens only when
                        ' FK01.gunyHTU_HISSU_JYUNO equals genmKyokaKbn.Ari and the box is blank
                        ' after validation.
                        e.Handled = True
                        ' 受参照画面キック
                        Dim nRet As Integer = FK03Jyu.ShowSansyo(Me, CL_Jyu, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp), FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                        If nRet = 0 Then
                            ' 受参照画面処理
                            With CL_Jyu(0)
                                Me.txtJyuNo.Text = .JYU_NO
                                Me.txtJyuNo.Modified = False
                            End With
                            ' Only JDATA_NO in m_Target is updated from the JyuNo side; the
                            ' supplier and tax fields are not touched.
                            m_Target.JDATA_NO = CL_Jyu(0).JDATA_NO
                        End If
                    End If
                End If

                ' Reached on every Enter that did not open the mandatory lookup.
                If Not e.Handled Then
                    e.Handled = True
                    'フォーカスを移動する
                    Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
                End If

            Case Keys.Space, Keys.F4

                ' A read-only box lets the key through unhandled. Unlike Enter, this lookup opens
                ' in any mode.
                If Me.txtJyuNo.ReadOnly Then
                Else
                    e.Handled = True

                    ' 受参照画面キック
                    Dim nRet As Integer = FK03Jyu.ShowSansyo(Me, CL_Jyu, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp), FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nRet = 0 Then
                        ' 受参照画面処理
                        With CL_Jyu(0)
                            Me.txtJyuNo.Text = .JYU_NO
                            Me.txtJyuNo.Modified = False
                        End With
                        m_Target.JDATA_NO = CL_Jyu(0).JDATA_NO
                    End If
                End If

        End Select
    End Sub

    '******************************************************************************
    '　機能：自動仕訳用 受 NO TextBox Validating 処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtJyuNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                    Handles txtJyuNo.Validating

        ' Receives the error text from GetDenpyoLst, which is shown for failures other than code
        ' 15.
        Dim strEMsg As String = ""
        Dim nFind As Integer
        Dim CLS_JyuLst As New List(Of CLS_D06_Jyu.gtypJyuHd)

        If txtJyuNo.Modified Then

            ' JyuNo is looked up only in Add_1. In other modes the handler just clears Modified.
            If Me.m_Mode = MyMode.Add_1 Then

                If Me.txtJyuNo.Text <> "" Then

                    ' Same single-number range and newest-first ordering as the HTU lookup, so
                    ' index 0 is the latest matching slip.
                    With m_clsJyu.m_Joken
                        .Initialize()
                        .JyuNo_Fr = Me.txtJyuNo.Text
                        .JyuNo_To = Me.txtJyuNo.Text
                        .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"
                    End With

                    nFind = m_clsJyu.GetDenpyoLst(CLS_JyuLst, strEMsg, True)
                    If nFind = 0 Then

                        Dim nFindIdx As Integer

                        nFindIdx = 0
                        ' With several matches, ShowSansyoForJyuNo lets the user choose. Otherwise
                        ' the newest match is used.
                        If CLS_JyuLst.Count > 1 Then
                            ShowSansyoForJyuNo(CLS_JyuLst, nFindIdx)
                        End If
                        With CLS_JyuLst(nFindIdx)
                            Me.txtJyuNo.Text = .JYU_NO
                        End With
                        m_Target.JDATA_NO = CLS_JyuLst(nFindIdx).JDATA_NO
                    Else

                        ' On a miss the text and JDATA_NO are both cleared, so m_Target never
                        ' keeps a key for a number that was not found.
                        Me.txtJyuNo.Text = ""
                        m_Target.JDATA_NO = 0

                        ' データなし以外の場合にエラーメッセージ表示
                        If nFind <> 15 Then
                            ' 例外時 エラーMsg
                            MessageBox.Show(strEMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                    End If

                Else

                    ' A blank entry also resets JDATA_NO to 0.
                    Me.txtJyuNo.Text = ""
                    m_Target.JDATA_NO = 0

                End If

            Else
            End If

            ' Cleared in every mode so the same text is not validated again.
            Me.txtJyuNo.Modified = False
        End If

    End Sub

    '******************************************************************************
    '　機能：仕入先コード ダブルクリック処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtSirskCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtSirskCd.DoubleClick

        ' The supplier master program opens only with permission on m_nKyokaKbn_SirMst. It
        ' receives the trimmed code and runs without this form waiting for it.
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) Then
            Call KickMstExe_NoWait("仕入先登録", C_SIRMST_PGID, C_SIRMST_EXENAME, Me.txtSirskCd.Text.Trim)
        End If
    End Sub
    '******************************************************************************
    '　機能：仕入先コード テキストボックスキー押下処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtSirskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtSirskCd.KeyDown
        ' Captured before any validation, so the Enter path can pass the typed text to the lookup
        ' even after validation has blanked the box.
        Dim strTemp As String = Me.txtSirskCd.Text

        Select Case e.KeyCode
            ' F3 opens the supplier master program, like a double-click. Without permission the
            ' key is left unhandled.
            Case Keys.F3
                '----- 背景バグ 修正 20140814 -----
                If Not FK01.FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) Then
                    '----- 背景バグ 修正 20140814 -----
                Else
                    ' Marked handled so the textbox does not also process F3.
                    e.Handled = True
                    Call KickMstExe_NoWait("仕入先登録", C_SIRMST_PGID, C_SIRMST_EXENAME, Me.txtSirskCd.Text.Trim)
                End If

            Case Keys.Space, Keys.F4
                ' No lookup on a read-only box; the key passes through.
                If Me.txtSirskCd.ReadOnly Then
                Else
                    e.Handled = True
                    '----- 背景バグ 修正 20140725 -----
                    '特権コード条件を追加
                    FK02.gusrFK02_SirskCdTop = strTemp
                    ' FK02.gusrFK02_SirskCdTop is set first to the current text. A 0 result means
                    ' a supplier was chosen and is available in FK02.gusrFK02_Sirsk.
                    If FK02.FK02_Search_Sirsk(Me.txtSirskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                        '----- 背景バグ 修正 20140725 -----
                        If GetSirskStruct(FK02.gusrFK02_Sirsk.SIRSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                            ' GetSirskStruct re-reads the chosen code into m_Sirsk, and the screen
                            ' is filled from that record rather than from the search result.
                            Me.txtSirskCd.Text = m_Sirsk.CD.Trim
                            Me.txtSirskCd.Modified = False
                            Me.txtSirskNm1.Text = m_Sirsk.NM1.Trim
                            Me.txtSirskNm2.Text = m_Sirsk.NM2.Trim
                            ' The tax combo and m_Target take the supplier's defaults, so choosing
                            ' a supplier overwrites any tax flag picked by hand before.
                            SetSelectedIndex_CboTaxProcFl(m_Sirsk.TAX_PROC_FL)
                            '---------------------------
                            m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                            m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                            '------------------------------
                            Call SubModeAdd_2()             ' << 単一項目検索時の処置
                        End If
                    End If
                End If

            ' In Add_1 with an editable box, Enter validates and may open the lookup. Otherwise it
            ' only moves focus.
            Case Keys.Enter

                If Me.m_Mode = MyMode.Add_1 Then

                    If Not Me.txtSirskCd.ReadOnly Then
                        e.Handled = True

                        '----- 背景バグ 修正 20140808 -----
                        Call txtSirskCd_Validating(sender, Nothing)
                        '----- 背景バグ 修正 20140808 -----

                        If Trim(Me.txtSirskCd.Text) = "" Then
                            '----- 背景バグ 修正 20140725 -----
                            '特権コード条件を追加
                            FK02.gusrFK02_SirskCdTop = strTemp
                            ' Reached only when the box is blank after validation, whether it was
                            ' typed blank or cleared as unknown.
                            If FK02.FK02_Search_Sirsk(Me.txtSirskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                                '----- 背景バグ 修正 20140725 -----
                                If GetSirskStruct(FK02.gusrFK02_Sirsk.SIRSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                                    Me.txtSirskCd.Text = m_Sirsk.CD
                                    Me.txtSirskCd.Modified = False
                                    Me.txtSirskNm1.Text = m_Sirsk.NM1.Trim
                                    Me.txtSirskNm2.Text = m_Sirsk.NM2.Trim
                                    SetSelectedIndex_CboTaxProcFl(m_Sirsk.TAX_PROC_FL)
                                    '---------------------------
                                    m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                                    m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                                    '------------------------------
                                End If
                            End If
                        End If

                        '（入力値有り）
                        If Trim(Me.txtSirskCd.Text) <> "" Then
                            ' Advances the screen only when a supplier code is present after
                            ' validation and the optional lookup.
                            Call SubModeAdd_2()
                        End If

                    End If
                End If
                ' In Add_1 with an editable box, e.Handled is already True, so no focus move
                ' happens there; SubModeAdd_2 handles what comes next.
                If Not e.Handled Then
                    e.Handled = True
                    'フォーカスを移動する
                    Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
                End If

        End Select
    End Sub

    '******************************************************************************
    '　機能：仕入先コード テキストボックス Validating時処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtSirskCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txtSirskCd.Validating

        '** 変更時のみ処理を行う **
        If txtSirskCd.Modified Then
            ' A code that is not found clears both name boxes and resets the tax combo to
            ' SeiqSoto, the same as a blank entry.
            If Me.txtSirskCd.Text <> "" Then
                '----- 背景バグ 修正 20140702 -----
                If GetSirskStruct(Me.txtSirskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                    '----- 背景バグ 修正 20140702 -----

                    Me.txtSirskCd.Text = m_Sirsk.CD.Trim
                    ' Names are trimmed because the master values can contain padding.
                    Me.txtSirskNm1.Text = m_Sirsk.NM1.Trim
                    Me.txtSirskNm2.Text = m_Sirsk.NM2.Trim
                    SetSelectedIndex_CboTaxProcFl(m_Sirsk.TAX_PROC_FL)
                    '---------------------------
                    m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                    ' Only a successful match writes the supplier's GENKAKE_FL and TAX_PROC_FL
                    ' into m_Target. The clearing branches below change only the screen.
                    m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                    '------------------------------
                Else
                    '該当データなし、コードクリア
                    Me.txtSirskCd.Text = ""
                    Me.txtSirskNm1.Text = ""
                    Me.txtSirskNm2.Text = ""
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                End If
            Else
                '入力値なし
                Me.txtSirskCd.Text = ""
                Me.txtSirskNm1.Text = ""
                Me.txtSirskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                '---------------------------
            End If
            '------------------------
            txtSirskCd.Modified = False
        End If

    End Sub
    '******************************************************************************
    '　機能：課税区分 テキストボックスキー押下処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************

    Private Sub cboTaxProcFl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles cboTaxProcFl.KeyDown

        ' While the drop-down list is open, keys are left to the combo itself, so Enter picks an
        ' item instead of moving on.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
        Else
            Select Case e.KeyCode
                Case Keys.Enter
                    ' In Add_1, Enter on the tax combo calls SubModeAdd_2 directly, as a filled
                    ' supplier code does.
                    If Me.m_Mode = MyMode.Add_1 Then
                        e.Handled = True
                        Call SubModeAdd_2()
                    Else
                        ' Other modes treat Enter as a focus move, with Shift reversing the
                        ' direction.
                        e.Handled = True
                        'フォーカスを移動する
                        Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
                    End If

            End Select
        End If
    End Sub

    '******************************************************************************
    '　機能：課税区分正規化処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                    Handles cboTaxProcFl.SelectedIndexChanged
        ' 値を設定する
        m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, FKDef.genmTaxProcFl)
    End Sub

    ''' <summary>
    ''' Any change to the checkbox enables the update button.
    ''' </summary>
    Private Sub chkKeijoFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '---------------------------
        '更新可の設定
        Call ChangeKosinBtnStateToCanUse()
    End Sub

    '******************************************************************************
    '　機能：伝票日付 テキストボックスValidated時処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtDenYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated
        '伝票日付の時

        '------ SPREAD有 8-------
        If Me.txtDenYmd.Modified Then
            'SPREADの再表示処理
            Call ResetKjnDate(Me.txtDenYmd.Text, Me.txtNoukiYmd.Text, True, True, False)

            ' Called after ResetKjnDate so the editor shows the cell values as recomputed for the
            ' new slip date.
            Call EditorUpdateFromCell()
            ' Cleared so a later Validated event without further edits does not rebuild the grid
            ' again.
            Me.txtDenYmd.Modified = False
        End If
        '------ SPREAD有 8-------

    End Sub
    '******************************************************************************
    '　機能：納期日付 テキストボックスValidated時処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtNoukiYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNoukiYmd.Validated
        '納期日付の時
        Dim bSet As Boolean = False
        'バグ#7907対応 2015/04/15 -------------->>>
        '------ SPREAD有 8-------
        If Me.txtNoukiYmd.Modified Then
            ' Index of the last grid row. When rows can be added, the trailing block of DanSuu
            ' rows is excluded from the data area.
            Dim nDataLastRow As Integer = spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd = True Then
                ' For example, RowCount 10, DanSuu 2 and RowAdd True give 9 - 2 = 7.
                nDataLastRow = nDataLastRow - m_SpdInfo.DanSuu
            End If

            ' True when the data area holds at least one block of DanSuu rows. With the example
            ' above, 7 >= 1 gives True. With RowCount 2, 1 - 2 = -1 is below 1, so bSet stays
            ' False.
            If nDataLastRow >= m_SpdInfo.DanSuu - 1 Then
                bSet = True
            End If

            'SPREADの再表示処理
            Call ResetKjnDate(Me.txtDenYmd.Text, Me.txtNoukiYmd.Text, True, False, bSet)
            'バグ#7907対応 2015/04/15 --------------<<<
            Call EditorUpdateFromCell()

            ' Cleared after the grid update so the same delivery date is not applied twice.
            Me.txtNoukiYmd.Modified = False
        End If
        '------ SPREAD有 8-------

    End Sub

    '******************************************************************************
    '　機能：債務参照画面処理
    '
    '　引数：なし
    '
    '　戻値：0 ：正常終了
    '******************************************************************************
    Private Function GetSaimuInfo() As Integer

        ' Collects any error, either a calculation failure or an exception message. The Finally
        ' block shows it once.
        Dim strEMsg As String
        Dim frmSaimu As FRM_FK20_SIR
        Dim clsSaimu As FK20.typFK20Saimu

        '初期化
        GetSaimuInfo = -255
        strEMsg = ""
        frmSaimu = Nothing
        ' The return value starts at -255 and becomes 0 only after the dialog has been shown.
        ' Every failure path returns -255.
        clsSaimu = New FK20.typFK20Saimu

        Try
            '初期条件設定
            clsSaimu.Initialize_Joken()
            ' The condition is built from the current supplier in m_Sirsk, so m_Sirsk must already
            ' be loaded before this is called.
            clsSaimu.SihskCd = m_Sirsk.SIHSK_CD
            clsSaimu.SihskRm = m_Sirsk.SIHSK_RM
            'クラス支払先コードを設定
            clsSaimu.SousaiTokskCd = m_Sirsk.SOUSAI_TOKSK_CD

            ' The current slip's HDATA_NO goes in as JogaiSirDataNo, and JogaiShaDataNo is set to
            ' 0.
            clsSaimu.JogaiSirDataNo = m_Target.HDATA_NO
            clsSaimu.JogaiShaDataNo = 0
            '債務取得
            If FK20.CalcSirskSimu(Me.txtDenYmd.Text, clsSaimu, strEMsg) = 0 Then
            Else
                ' GoTo leaves the Try block, so the Finally block still runs and shows this
                ' message before the function ends at ExitPath.
                strEMsg = "仕入先債務情報の失敗しました。" & vbCrLf & vbCrLf & strEMsg
                GoTo ExitPath
            End If

            ' FK20画面キック
            frmSaimu = New FRM_FK20_SIR(clsSaimu)
            ' Modal, with this form as owner. The result is 0 once the dialog closes, whatever the
            ' user did in it.
            frmSaimu.ShowDialog(Me)
            ' Disposed and set to Nothing right away, so the Finally block disposes it only when
            ' an exception stopped this code first.
            frmSaimu.Dispose()
            frmSaimu = Nothing

            '終了
            GetSaimuInfo = 0
        Catch ex As System.Exception
            ' Frame 0 of a new stack trace is this function, so the message names GetSaimuInfo and
            ' its declaring type.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '例外時
            strEMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            '終了処理
            If frmSaimu Is Nothing Then
            Else
                ' Exceptions from Dispose are swallowed so they cannot hide the error message
                ' shown next.
                Try
                    frmSaimu.Dispose()
                    frmSaimu = Nothing
                Catch ex As Exception
                End Try
            End If
            ' Shows a message only when some path stored an error. A successful run leaves strEMsg
            ' empty.
            If strEMsg <> "" Then
                MessageBox.Show(strEMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

' Label reached from the calculation-failure branch.
ExitPath:

    End Function

    '******************************************************************************
    '　機能：担当者コード テキストボックスキー押下処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtTanCd.KeyDown
        ' Enter validates the staff code and then always moves focus, in every mode.
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marked handled first so the textbox does not also act on Enter.
                e.Handled = True
                '----- 背景バグ 修正 20140808 -----
                Call txtTanCd_Validating(sender, Nothing)
                '----- 背景バグ 修正 20140808 -----

                'フォーカスを移動する
                Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)

            ' The lookup is skipped on a read-only box, and the key passes through.
            Case Keys.Space, Keys.F4

                If Me.txtTanCd.ReadOnly Then
                Else
                    e.Handled = True
                    ' The second argument is True here and False in Validating, and this search
                    ' also passes m_sKnskInitJigyouCd. A 0 result fills FK02.gusrFK02_Tanto.
                    If FK02.FK02_Search_Tanto(Me.txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                        ' The update button is enabled only when the chosen code differs from the
                        ' text in the box.
                        If Me.txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                            '更新可の設定
                            Call ChangeKosinBtnStateToCanUse()
                        End If
                        ' m_Tanto keeps the chosen staff record for other handlers, such as the
                        ' direct-delivery lookup that reads JIGYOU_CD.
                        m_Tanto = FK02.gusrFK02_Tanto
                        With m_Tanto
                            Me.txtTanCd.Text = .TAN_CD
                            '----- 背景バグ 修正 20140702 -----
                            Me.txtTanCd.Modified = False
                            '----- 背景バグ 修正 20140702 -----
                            Me.lblTanRm.Text = .TAN_RM
                            ' The two labels show fields of the chosen staff record and are not
                            ' editable.
                            Me.lblJigyouRm.Text = .JIGYOU_RM

                            ' Modified was cleared just above, so this Validating call makes no
                            ' change to the staff fields.
                            txtTanCd_Validating(Me.txtTanCd, Nothing)
                        End With
                    End If
                End If

        End Select
    End Sub
    '******************************************************************************
    '　機能：担当者コード テキストボックスFoucs 再表示時処理
    '
    '　引数：(INP)sender   ：イベント発生元
    '        (INP)e        ：イベント引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txtTanCd.Validating

        '** 値が変更されていれば次を処理 **
        If txtTanCd.Modified Then

            '---------------------------
            'TANTO参照に移動
            '---------------------------
            If Me.txtTanCd.Text <> "" Then
                ' Exact lookup with no office-code filter. An unknown code clears m_Tanto and all
                ' staff fields, as a blank entry does.
                If FK02.FK02_Search_Tanto(Me.txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        Me.txtTanCd.Text = .TAN_CD
                        Me.lblTanRm.Text = .TAN_RM
                        Me.lblJigyouRm.Text = .JIGYOU_RM
                    End With
                Else
                    ' m_Tanto is reset as well as the screen, so a staff code that was not found
                    ' is not kept.
                    m_Tanto.Initialize()
                    Me.txtTanCd.Text = ""
                    Me.lblTanRm.Text = ""
                    Me.lblJigyouRm.Text = ""
                End If
            Else
                m_Tanto.Initialize()
                Me.txtTanCd.Text = ""
                Me.lblTanRm.Text = ""
                Me.lblJigyouRm.Text = ""
            End If

            ' Cleared on every path so focus changes alone do not trigger another search.
            txtTanCd.Modified = False
        End If

    End Sub
    '******************************************************************************
    '　機能：直送先コード テキストボックスキー押下処理
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub txtChokusoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                    Handles txtChokusoCd.KeyDown
        ' Filter for the direct-delivery lookup. FK01.gunyKNSK_INIT_SIR_CHOKUSO decides which one
        ' field is set.
        Dim sKnskInit As typChokusoKnskInitJoken

        sKnskInit = New typChokusoKnskInitJoken
        ' The text before the lookup, given to the search dialog as gusrFK02_ChokusoCdTop.
        Dim strTemp As String = Me.txtChokusoCd.Text
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If Me.txtChokusoCd.ReadOnly Then
                Else
                    e.Handled = True
                    ' Reset on each press so a filter from an earlier press does not carry over.
                    sKnskInit.Initialize()
                    '条件設定
                    If FK01.gunyKNSK_INIT_SIR_CHOKUSO = FKDef.genmKnskInitSirChokuso.TanJigyou Then
                        ' TanJigyou filters by the office of the staff in m_Tanto, so the staff
                        ' code should be resolved first. Sirsk filters by the supplier code on
                        ' screen. Any other setting leaves both filters empty.
                        sKnskInit.JigyouCd = m_Tanto.JIGYOU_CD
                    ElseIf FK01.gunyKNSK_INIT_SIR_CHOKUSO = FKDef.genmKnskInitSirChokuso.Sirsk Then
                        sKnskInit.SirskCd = Me.txtSirskCd.Text
                    End If

                    '◆TOPコード設定
                    FK02.gusrFK02_ChokusoCdTop = strTemp
                    ' A 0 result means a direct-delivery entry was chosen, and its data is read
                    ' from FK02.gusrFK02_Chokuso.
                    If FK02.FK02_Search_Chokuso(sKnskInit.SirskCd, Me.txtChokusoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, sKnskInit.JigyouCd) = 0 Then
                        ' The update button is enabled only when the selected code differs from
                        ' the text in the box.
                        If Me.txtChokusoCd.Text <> FK02.gusrFK02_Chokuso.CHOKUSO_CD Then
                            '更新可の設定
                            Call ChangeKosinBtnStateToCanUse()
                        End If

                        With FK02.gusrFK02_Chokuso
                            Me.txtChokusoCd.Text = .CHOKUSO_CD
                            Me.txtChokusoCd.Modified = False

                            Me.txtChokusoNm1.Text = .CHOKUSO_NM1
                            Me.txtChokusoNm2.Text = .CHOKUSO_NM2
                            Me.txtPostNo.Text = .POST_NO
                            Me.txtAdr1.Text = .ADR1
                            Me.txtAdr2.Text = .ADR2
                            Me.txtTelNo.Text = .TELNO
                            Me.txtFaxNo.Text = .FAXNO
                            ' ADR3 and ADR4 are copied only when m_Sirsk.GAIKOKU_FL equals
                            ' genmGaikokuFl.Soto. Otherwise those boxes keep their earlier values.
                            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                Me.txtAdr3.Text = .ADR3
                                Me.txtAdr4.Text = .ADR4
                            End If
                        End With
                    End If
                End If

            ' Enter only moves focus here. This handler runs no validation for the direct-delivery
            ' code.
            Case Keys.Enter
                e.Handled = True

                'フォーカスを移動する
                Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
        End Select

    End Sub

#End Region

End Class
