''' <summary>
''' Dialog for changing the sales-entry tax processing category held in the shared global
''' g_nTaxProcFl. Load registers shortcuts, fills the combo with four choices, shows the current
''' category as text and preselects the matching combo entry. SetStaticCombo must run before
''' SetSelectedIndex_CboTaxProcFl, because the indexes set there refer to the list it builds. OK
''' checks the choice against the customer's closing type, writes the selected item's Tag back to
''' g_nTaxProcFl and closes with DialogResult.OK. Cancel closes with DialogResult.Cancel and leaves
''' the global untouched.
''' </summary>
Public Class FRM_D06_009                                                    '税処理区分変更画面

    '************************************************************************************************
    '*  定数定義
    '************************************************************************************************
    '-- 画面タイトル
    Const C_GAMEN_NAME As String = "売上入力－税処理区分変更"

#Region "Enum定義"
    '-- コンボリストインデックス定義　Enum
    Private Enum enmCboTaxProcFlLstIdx As Integer
        ''' <summary>
        ''' These values must follow the order in which SetStaticCombo adds items, because
        ''' btnOk_Click compares SelectedIndex against them; reordering either one makes the check
        ''' test the wrong entry.
        ''' </summary>
        SeiqSoto = 0                                                            '請求時外税
        DenSoto = 1                                                             '伝票毎外税
        DenUti = 2                                                              '伝票毎内税
        Nasi = 3                                                                '税計算なし
    End Enum
#End Region

    '***********************************************************************************
    '*　 プロシージャ名:　フォームLoad
    '*  処 理 説 明：税処理区分変更画面を起動する
    '*  引        数：なし
    '*  戻  り  値：なし
    '***********************************************************************************
    Private Sub FRM_D06_009_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Holds the error text from any failed step; if it is non-empty when Finally runs, it is
        ' shown in a warning box.
        Dim wkErrMsg As String = ""
        ' Becomes True only when every setup step has finished, and Finally uses it to decide
        ' whether input stays enabled.
        Dim bolFormShow As Boolean = False

        Try
            'ショートカットキー設定
            If SetShortcutsAll(wkErrMsg) <> 0 Then
                ' Exit Try skips the remaining setup, so Finally disables the panel and OK button
                ' and leaves only Cancel usable.
                Exit Try
            End If

            'コンボボックススタティック設定
            If SetStaticCombo(wkErrMsg) <> 0 Then
                Exit Try
            End If

            '現在の税処理区分を表示
            Select Case g_nTaxProcFl
                ' The label covers five categories, including DenMeisaiSoto, which the combo does
                ' not offer; any unmatched value is shown as "税計算なし".
                Case genmTaxProcFl.SeiqSoto
                    lblTaxProcFl_Old.Text = "請求時外税"
                Case genmTaxProcFl.DenSoto
                    lblTaxProcFl_Old.Text = "伝票毎外税"
                Case genmTaxProcFl.DenMeisaiSoto
                    lblTaxProcFl_Old.Text = "伝票明細毎外税"
                Case genmTaxProcFl.DenUti
                    lblTaxProcFl_Old.Text = "伝票毎内税"
                Case Else
                    lblTaxProcFl_Old.Text = "税計算なし"
            End Select

            '新しい税処理区分セット
            SetSelectedIndex_CboTaxProcFl(g_nTaxProcFl)

            ' Reached only when no setup step exited or threw.
            bolFormShow = True

        Catch ex As Exception
            ' Frame 0 is the current method, so the message ends with this class name and method
            ' name.
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackTrace.GetMethod.ReflectedType.ToString() & vbCrLf & _
                       objStackTrace.GetMethod.Name
        Finally

            ' Disabling input after a failed setup means a partly filled combo can never be
            ' committed with OK.
            If bolFormShow = False Then
                pnlNew.Enabled = False
                btnOk.Enabled = False
            End If

            If wkErrMsg <> "" Then
                ' The form is shown first so that the warning raised during Load appears over a
                ' visible dialog.
                Me.Show()
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '***********************************************************************************
    '*　 プロシージャ名:　btnOk_Clickイベント
    '*  処 理 説 明：OKボタン実行処理
    '*  引        数：object           : (I)イベント発生元コントロール
    '*             ：EventArgs    : (I)イベントハンドラオプション情報
    '*  戻  り  値：Nothig
    '***********************************************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim wkErrMsg As String = ""
        Dim excCon As Control = Nothing

        Try

            ' For customers whose closing type is Tudo, invoice-time external tax (list index 0)
            ' is rejected. The check compares the list index, not the Tag, so it relies on the
            ' combo order.
            If g_nSimeType = genmSimeType.Tudo Then                 '2011/10/25
                If cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.SeiqSoto Then
                    excCon = cboTaxProcFl_New
                    wkErrMsg = "得意先の締切形式が都度請求のため、税処理区分を請求時外税にすることはできません。"
                    Exit Try
                End If
            End If

            '税処理区分を変更
            g_nTaxProcFl = cboTaxProcFl_New.SelectedItem.Tag

            ' The caller can test this result after ShowDialog to learn that g_nTaxProcFl has
            ' changed.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackTrace.GetMethod.ReflectedType.ToString() & vbCrLf & _
                       objStackTrace.GetMethod.Name
        Finally
            ' excCon is set only by the validation branch, so focus returns to the combo for a
            ' rule error and not after an exception.
            If excCon IsNot Nothing Then
                If excCon.Enabled Then
                    excCon.Focus()
                End If
            End If

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '***********************************************************************************
    '*　 プロシージャ名:　btnCancel_Clickイベント
    '*  処 理 説 明：CANCELボタン実行処理
    '*  引        数：object        : (I)イベント発生元コントロール
    '*             ：EventArgs    : (I)イベントハンドラオプション情報
    '*  戻  り  値：Nothig
    '***********************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' The global is not written here, so the earlier category stays in effect.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    '***********************************************************************
    '*  機能　　：   ショートカットキー設定
    '*  戻り値　：   正常終了 : 0、エラー発生 : -255
    '*  備考　　：
    '***********************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        '**** 初期処理 ****
        SetShortcutsAll = -255
        ' No keys are ever added, so SetShortcuts always receives an empty array here.
        Dim wkKeys As List(Of String) = New List(Of String)

        Try
            PO_ErrMsg = ""

            '----- キー設定
            wkKeys.Clear()

            '設定（フォーム、ショートカットセット名、ショートカットセットに無いキー())
            SetShortcuts(Me, GcShortcut1, wkKeys.ToArray, True)

            '**** 終了処理 ****
            SetShortcutsAll = 0

        Catch ex As Exception
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function

    '***********************************************************************
    '*  機能　　：   コンビボックススタティックデータセット
    '*  戻り値　：   正常終了 : 0、エラー発生 : -255
    '*  備考　　：
    '***********************************************************************
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' -255 is returned unless the Try block reaches its end; on an exception, PO_ErrMsg
        ' carries the text back to the Load handler.
        SetStaticCombo = -255

        Try
            PO_ErrMsg = ""

            '税処理区分
            With cboTaxProcFl_New
                '----- リスト設定
                .Items.Clear()
                ' The add order fixes list indexes 0 to 3, which enmCboTaxProcFlLstIdx and
                ' SetSelectedIndex_CboTaxProcFl both depend on; btnOk_Click reads the chosen
                ' item's Tag as the new category.
                .AddList("請求時外税", genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", genmTaxProcFl.DenUti)
                .AddList("税計算なし", genmTaxProcFl.Nasi)
            End With

            SetStaticCombo = 0
        Catch ex As Exception
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function

    '***********************************************************************
    '*  機能　　：   税処理区分コンボへの選択インデックスセット
    '*  戻り値　：  　なし
    '***********************************************************************
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As genmTaxProcFl)

        ' Maps a category to its list index by hard-coded position. DenMeisaiSoto and any other
        ' unmatched value fall to index 3. For example, a current value of DenMeisaiSoto
        ' preselects "税計算なし", and pressing OK without a change then stores that item's Tag.
        Select Case PI_TaxProcFl
            Case genmTaxProcFl.SeiqSoto
                cboTaxProcFl_New.SelectedIndex = 0                              '請求時外税
            Case genmTaxProcFl.DenSoto
                cboTaxProcFl_New.SelectedIndex = 1                              '伝票毎外税
            Case genmTaxProcFl.DenUti
                cboTaxProcFl_New.SelectedIndex = 2                              '伝票毎内税
            Case Else
                cboTaxProcFl_New.SelectedIndex = 3                              '税計算なし
        End Select

    End Sub

End Class
