' Sets up the detail grid for the selected processing type, moves the screen back from an entry
' mode to its selection mode, clears entry state, and checks the header before a new slip is
' added. The functions return -255 unless they reach their end, which sets 0, and they pass
' messages back through a ByRef string. The subs show their own error box instead. The selected
' index of cboSyoriKbn drives both SetMeisaiPropaties and the warehouse rules in ErrCheck_Add_1.
' ErrCheck_Add_1 fills the shared m_NyuSouko and m_SyuSouko structures, and SubModeInit decides
' the next mode and focus from m_Mode.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '  定数定義
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '  変数定義
    '-------------------------------------------------------------------------------

    '=======================
    '  明細プロパティセット
    '   ⅰ)電区コンボ
    '   ⅱ)数量・重量ヘッダー
    '=======================
    Private Function SetMeisaiPropaties(ByRef PO_ErrMsg As String) As Integer
        ' Starts as -255 so that any Exit Try or exception leaves the caller a failure code; only
        ' reaching the end of the Try block sets 0.
        SetMeisaiPropaties = -255
        Try
            PO_ErrMsg = ""

            '電区コンボ
            If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Tana Then
                ' For the Tana type the list is limited to the single code held in the selected
                ' item's Tag; this branch does not set m_nInitDenkuIdx. A negative return from
                ' FK07_SetDenkuLst exits with -255.
                If FK07_SetDenkuLst("7", m_Denku, cboEditor_Denku, PO_ErrMsg, 1, _
                                    "(C06.DENKU_CD IN ('" & CStr(cboSyoriKbn.SelectedItem.Tag) & "'))", False) < 0 Then Exit Try

            ElseIf cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Furi Then
                '在庫調整処理のとき、711(( 減)調整),712((増)調整),790(その他どっちか)から選択）
                If FK07_SetDenkuLst("7", m_Denku, cboEditor_Denku, PO_ErrMsg, 1, _
                                    "(C06.DENKU_CD IN ('711','712', '790'))", False) < 0 Then Exit Try
                ' The default index points at code 711, the first of the three codes offered for
                ' this type.
                m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "711")

            Else
                ' The other types offer the code in the item's Tag plus 790. For example, a Tag of
                ' "701" builds the filter (C06.DENKU_CD IN ('701', '790')).
                If FK07_SetDenkuLst("7", m_Denku, cboEditor_Denku, PO_ErrMsg, 1, _
                                    "(C06.DENKU_CD IN ('" & CStr(cboSyoriKbn.SelectedItem.Tag) & "', '790'))", False) < 0 Then Exit Try
                ' The default becomes the type's own code rather than 790.
                m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, cboSyoriKbn.SelectedItem.Tag)
            End If

            '入出庫数量,重量 ヘッダー処理
            If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Furi Then
                ' The Hin_TANI_JUR column is shown only for the Furi type and is hidden for every
                ' other type.
                spd1_Main.Columns(m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Retu).Visible = True
            Else
                spd1_Main.Columns(m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Retu).Visible = False
            End If
            ' Dan and Retu give the header row and column of the quantity field. Any type not
            ' listed, including Furi, falls back to the plain label.
            With m_SpdInfo.Fld(fldId.SUR)
                Select Case cboSyoriKbn.SelectedIndex
                    Case SyoriKbnIdx.NyuSyukko : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "入出庫数量"
                    Case SyoriKbnIdx.Nyuuko : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "入庫数量"
                    Case SyoriKbnIdx.Syukko : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "出庫数量"
                    Case SyoriKbnIdx.Tana : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "差異(出庫)数量"
                    Case Else : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "数量"
                End Select
            End With
            ' The weight header follows the same per-type mapping as the quantity header above.
            With m_SpdInfo.Fld(fldId.JUR)
                Select Case cboSyoriKbn.SelectedIndex
                    Case SyoriKbnIdx.NyuSyukko : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "入出庫重量"
                    Case SyoriKbnIdx.Nyuuko : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "入庫重量"
                    Case SyoriKbnIdx.Syukko : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "出庫重量"
                    Case SyoriKbnIdx.Tana : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "差異(出庫)重量"
                    Case Else : spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "重量"
                End Select
            End With

            SetMeisaiPropaties = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring
            ' type and method name; the return value stays -255.
            Dim st As New StackTrace()    'スタックトレースオブジェクトを作成
            Dim sf As StackFrame = st.GetFrame(0)   '現在のフレームを取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '****************************************************
    '*     メインモードごを遷移
    '****************************************************
    Private Sub SubModeInit()
        Dim msg As String = ""
        Dim objNextFocus As Control = Nothing
        Try
            Select Case m_Mode
                '入力モード
                Case MyMode.AddEntry
                    ' The discard prompt appears only while btnF5 is enabled. Exit Sub still runs
                    ' the Finally block, and with objNextFocus still Nothing, focus goes through
                    ' Com09.SetFocusToNextControl.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、倉庫指定へ戻ります。よろしいですか？", C_GAMEN_NAME, _
                             System.Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    Call SubChangeMode(MyMode.AddSelectWarehouse)
                    ' With manual numbering (Nyuryoku) focus returns to the slip number box;
                    ' otherwise it goes to the processing-type combo.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        objNextFocus = txtDenNo
                    Else
                        objNextFocus = cboSyoriKbn
                    End If

                    '編集モード
                Case MyMode.EditEntry
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, _
                             System.Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    Call SubChangeMode(MyMode.EditSelectVoucher)
                    objNextFocus = txtDenNo

                    ' The key handler is called directly with a synthetic F4 press, so the slip
                    ' search runs straight after switching to voucher selection.
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
                    End If

                    '削除モード
                Case MyMode.DeleteEntry
                    ' Delete mode switches back without asking, unlike the two entry modes.
                    Call SubChangeMode(MyMode.DeleteSelectVoucher)
                    objNextFocus = txtDenNo

                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()    'スタックトレースオブジェクトを作成
            Dim sf As StackFrame = st.GetFrame(0)   '現在のフレームを取得
            msg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Focus is given only to an enabled target; otherwise the next control in
                ' HeaderPanel is chosen. The inner Try swallows focus errors so the message below
                ' is still shown.
                If objNextFocus IsNot Nothing AndAlso objNextFocus.Enabled Then
                    objNextFocus.Focus()
                Else
                    '2017/10/11【項目追加】--------------------------------------------------------------------(S)
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                    '2017/10/11【項目追加】--------------------------------------------------------------------(E)
                End If
                objNextFocus = Nothing
            Catch ex As Exception
            End Try
            If msg <> "" Then MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '****************************************************
    '*     データ入力時の変数領域初期化
    '****************************************************
    Private Sub HensuuClear_On_DataInput()
        ' Resets the header and detail state before new data is entered. Any exception is reported
        ' in a message box rather than returned.
        Dim msg As String = ""
        Try
            'ヘッダー使用可
            Call SetChildCtrlEnabled(HeaderPanel, True)     '入力可

            'ヘッダー＆明細の変更状況を初期化
            Call InitChildCtrlModified(New Control() {HeaderPanel, pnlBd_Total})

            '明細関連の変数が保持しているデータを全てクリア
            m_curRow = -1
            ' -1 in both fields marks that no detail cell is current.
            m_curCol = -1

            ' The floating cell editor is hidden before the reference is dropped so it does not
            ' stay visible over the emptied grid.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            '明細クリア
            spd1_Main.RowCount = 0

            'ヘッダー、変数初期化 ※クラス生成時に初期化されていれば以下は不要
            m_GamenKyoka.Initialize()
            ' The header-side structures are reset after the grid is emptied.
            m_NskNew.Initialize()
            m_BdTotal.Initialize()

        Catch ex As Exception
            Dim st As New StackTrace()    'スタックトレースオブジェクトを作成
            Dim sf As StackFrame = st.GetFrame(0)   '現在のフレームを取得
            msg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '****************************************************
    '*     エラーチェック(当処理の総合エラーチェック)
    '****************************************************
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' The first stage of the add checks. On failure PO_FocusCtl names the control to return to
        ' and PO_ErrMsg carries the text.
        ErrCheck_Add_1 = -255
        Dim nRet As Integer
        Dim aryNskHd As New List(Of StockMovementSlips.MovementHeader)
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '伝票No
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Try
                Else
                    '入力された伝票Noによる検索
                    With _voucherManager.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                    End With

                    nRet = _voucherManager.GetDenpyoLst(aryNskHd, PO_ErrMsg, True)

                    ' 0 means the number already exists and the user is asked, with No as the
                    ' default button. 15 means not found, which is accepted. Any other code exits
                    ' with whatever message GetDenpyoLst wrote.
                    Select Case nRet
                        Case 0
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                               "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, _
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                ' Declining sets a focus target but no message, so the caller gets
                                ' -255 with PO_ErrMsg as it stood after the search.
                                PO_FocusCtl = txtDenNo
                                Exit Try
                            Else
                                'Continue
                            End If

                        Case 15
                            'OK
                        Case Else
                            'Error
                            Exit Try
                    End Select
                End If
            End If

            '処理区分
            If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.UnKnown Then
                PO_FocusCtl = cboSyoriKbn
                PO_ErrMsg = "処理区分を選択して下さい。"
                Exit Try
            End If

            '2018/8/31【BTS-133】２．倉庫未入力対応(追加)------------------------------------------------------(S)
            Select Case cboSyoriKbn.SelectedIndex
                Case SyoriKbnIdx.Nyuuko
                    'Add 2018/3/22 入庫時は入庫倉庫入力必須
                    If txtNyuSoukoCd.Text = "" Then
                        PO_FocusCtl = txtNyuSoukoCd
                        PO_ErrMsg = "入庫倉庫を入力して下さい。"
                        Exit Try
                    Else
                        ' The outbound side is cleared in all four places: the structure, the code
                        ' box, its Modified flag and the name label.
                        m_SyuSouko.Initialize()
                        txtSyuSoukoCd.Text = ""
                        txtSyuSoukoCd.Modified = False
                        lblSyuSoukoRm.Text = ""
                    End If

                Case SyoriKbnIdx.Syukko
                    'Add 2018/3/22 出庫時は出庫倉庫入力必須
                    If txtSyuSoukoCd.Text = "" Then
                        PO_FocusCtl = txtSyuSoukoCd
                        PO_ErrMsg = "出庫倉庫を入力して下さい。"
                        Exit Try
                    Else
                        m_NyuSouko.Initialize()
                        txtNyuSoukoCd.Text = ""
                        txtNyuSoukoCd.Modified = False
                        lblNyuSoukoRm.Text = ""
                    End If

                Case SyoriKbnIdx.NyuSyukko
                    'Add 2018/3/22 入出庫時は入庫,出庫倉庫入力必須
                    If txtNyuSoukoCd.Text = "" Then
                        PO_FocusCtl = txtNyuSoukoCd
                        PO_ErrMsg = "入庫倉庫を入力して下さい。"
                        Exit Try
                    ElseIf txtSyuSoukoCd.Text = "" Then
                        PO_FocusCtl = txtSyuSoukoCd
                        PO_ErrMsg = "出庫倉庫を入力して下さい。"
                        Exit Try
                    End If

                    ' The comparison is on the raw text, before either code is looked up; focus
                    ' goes to the outbound box.
                    If txtNyuSoukoCd.Text = txtSyuSoukoCd.Text Then
                        'Edit 2018/4/5 チェックフォーカス先修正
                        PO_FocusCtl = txtSyuSoukoCd
                        PO_ErrMsg = "入庫倉庫と出庫倉庫が同じになっています。"
                        Exit Try
                    End If
            End Select
            '2018/8/31【BTS-133】２．倉庫未入力対応(追加)--------------------------------------------------------(E)

            '2018/8/31【BTS-133】２．倉庫未入力対応(変更)------------------------------------------------------(S)
            '入庫倉庫--------------------------------------------------------------------------------------------------
            If txtNyuSoukoCd.Text <> "" Then
                ' A filled code is looked up even for types that do not require it. 15 gives the
                ' not-found message; any other nonzero code exits with no text set here.
                nRet = FK02_Search_Souko(txtNyuSoukoCd.Text, False, FK02Siyokbn.SiyoAll, "", -1)
                If nRet <> 0 Then
                    PO_FocusCtl = txtNyuSoukoCd
                    If nRet = 15 Then PO_ErrMsg = "入力された入庫倉庫コードは存在しません。"
                    Exit Try
                Else
                    ' On success the looked-up record is copied into m_NyuSouko, and the code and
                    ' name are written back from it with Modified cleared.
                    Call SetSoukoStruct(gusrFK02_Souko, m_NyuSouko)
                    With m_NyuSouko
                        txtNyuSoukoCd.Text = .SOUKO_CD
                        txtNyuSoukoCd.Modified = False
                        lblNyuSoukoRm.Text = .SOUKO_RM
                    End With
                End If
            End If
            '出庫倉庫--------------------------------------------------------------------------------------------------
            If txtSyuSoukoCd.Text <> "" Then
                nRet = FK02_Search_Souko(txtSyuSoukoCd.Text, False, FK02Siyokbn.SiyoAll, "", -1)
                If nRet <> 0 Then
                    PO_FocusCtl = txtSyuSoukoCd
                    If nRet = 15 Then PO_ErrMsg = "入力された出庫倉庫コードは存在しません。"
                    Exit Try
                Else
                    ' Same lookup and write-back for the outbound warehouse into m_SyuSouko.
                    Call SetSoukoStruct(gusrFK02_Souko, m_SyuSouko)
                    With m_SyuSouko
                        txtSyuSoukoCd.Text = .SOUKO_CD
                        txtSyuSoukoCd.Modified = False
                        lblSyuSoukoRm.Text = .SOUKO_RM
                    End With
                End If
            End If
            '2018/8/31【BTS-133】２．倉庫未入力対応(変更)--------------------------------------------------------(E)

            '基準日
            Call ResetKjnDate(m_KjnDate.DefaultDenYmd, "", "", False)

            '全てOK
            ErrCheck_Add_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace()    'スタックトレースオブジェクトを作成
            Dim sf As StackFrame = st.GetFrame(0)   '現在のフレームを取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

End Class
