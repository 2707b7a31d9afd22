''' <summary>
''' Edits the detail options of a sales analysis report for whichever of its two report kinds
''' MDL_LU41_Main.m_Joken.ReportKind selects: the ranking table (Juni) or the trend table (Suii).
''' The constructor calls InitControl, which copies that kind's sub-criteria from the shared m_Joken
''' object into the controls and shows only that kind's panels. OK calls SetJoken, which writes the
''' controls back into the same m_Joken object and closes with DialogResult.OK, so the caller reads
''' the result from m_Joken rather than from the form. Enter moves focus along a fixed chain for
''' each kind, F5 acts as OK and Escape as Cancel. Errors are caught and shown in a message box, and
''' a failed setup returns Abort.
''' </summary>
Public Class FRM_LU41_002
#Region "コンストラクタ"
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
        ' An empty message means success; the Finally block uses a non-empty message as its only
        ' failure signal.
        Dim PW_ErrMsg As String = ""
        Try
            'フォームのショートカットキー設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '起動準備
            If InitControl(PW_ErrMsg) < 0 Then
                ' Exit Sub still runs the Finally block, which shows the message InitControl
                ' filled in through ByRef and aborts the dialog.
                Exit Sub
            End If
            '詳細設定のタイトルを変更
            If MDL_LU41_Main.m_Joken.ReportKind = CriteriaModule.ReportKindType.Juni Then
                ' The title's "帳票種別" placeholder becomes the report name; a title without it stays
                ' unchanged.
                Me.Text = Replace(Me.Text, "帳票種別", "順位表")
            Else
                Me.Text = Replace(Me.Text, "帳票種別", "推移表")
            End If
            'フォーカス
            If MDL_LU41_Main.m_Joken.ReportKind = CriteriaModule.ReportKindType.Juni Then
                ' Initial focus goes to the sort radio that InitControl checked, so the user
                ' starts on the current choice; radJuni_JuniCd is the fallback.
                If radJuni_JuniBest.Checked Then
                    Me.ActiveControl = radJuni_JuniBest
                ElseIf radJuni_JuniWorst.Checked Then
                    Me.ActiveControl = radJuni_JuniWorst
                Else
                    Me.ActiveControl = radJuni_JuniCd
                End If
            Else
                Me.ActiveControl = txtSuii_TokTanCd
            End If

        Catch ex As Exception
            ' エラーが発生した時に
            ' 呼び出し元に通知すべき内容があるなら
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is the method running it, here the constructor, so the
            ' message names this form type and its constructor.
            Dim sf As StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' This value is set before the form is shown; ShowDialog starts again from None,
                ' so on its own it may not end the dialog.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                ' Setting Abort again once the form is visible closes the dialog as soon as it
                ' appears instead of leaving a half-initialised form open.
                AddHandler Me.Shown, Sub(s As Object, ev As EventArgs) Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region
#Region "キーイベント"
    'EnterキーでTabキー処理を発生させ、フォーカス移動
    Private Sub FRM_LU41_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        With Me
            '戻り判定追加（フォーム無効の場合、例：メッセージボックス表示中）
            If Not GetCustomControlIsDroppedDown(.ActiveControl) AndAlso _
                .Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Juni chain: sort radios, then the checked own-output radio, then
                        ' txtJuni_Kensu; chkJuni_Zero goes to OK. Controls not listed, such as
                        ' txtJuni_Kensu, keep their default Enter handling because Handled stays
                        ' False.
                        Select Case Me.ActiveControl.Name
                            Case "radJuni_JuniBest", "radJuni_JuniWorst", "radJuni_JuniCd"
                                e.Handled = True
                                ' Focus jumps to whichever own-output radio is checked, so it
                                ' lands on the current choice rather than always the first option.
                                If radJuni_JisyaAri.Checked Then
                                    Me.ActiveControl = radJuni_JisyaAri
                                Else
                                    Me.ActiveControl = radJuni_JisyaNasi
                                End If
                            Case "radJuni_JisyaAri", "radJuni_JisyaNasi"
                                e.Handled = True
                                Me.ActiveControl = txtJuni_Kensu
                            Case "chkJuni_Zero"
                                e.Handled = True
                                Me.ActiveControl = btnOk
                            Case "txtSuii_TokTanCd"
                                e.Handled = True
                                If radSuii_JisyaAri.Checked Then
                                    Me.ActiveControl = radSuii_JisyaAri
                                Else
                                    Me.ActiveControl = radSuii_JisyaNasi
                                End If
                            Case "radSuii_JisyaAri", "radSuii_JisyaNasi"
                                e.Handled = True
                                Me.ActiveControl = chkSuii_AllZero
                            Case "chkSuii_AllZero"
                                e.Handled = True
                                Me.ActiveControl = btnOk
                        End Select

                    Case Keys.F5
                        e.Handled = True
                        ' F5 goes through the same handler as the OK button, including SetJoken
                        ' and its error display.
                        Me.btnOk_Click(Nothing, Nothing)
                    Case Keys.Escape
                        e.Handled = True
                        ' Escape closes without writing anything to m_Joken.
                        Me.btnCancel_Click(Nothing, Nothing)
                    Case Else
                End Select
            End If
        End With
    End Sub
    ''' <summary>
    ''' フォーカスを持っているコントロールがドロップダウンしているか調べる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <returns>True:ドロップダウンしている</returns>
    ''' <remarks></remarks>
    Private Function GetCustomControlIsDroppedDown(sender As Object) As Boolean
        GetCustomControlIsDroppedDown = False
        ' Matching is on the exact type name, so subclasses of these controls and any other
        ' control type return False.
        Select Case sender.GetType.Name
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' OKボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '----------------------------------------------------------------------------------------------
        ' 機能      : OKボタンクリック
        ' 返り値    : なし
        ' 備考      :  * ｴﾗｰ発生時は直接MessageBoxにてメッセージをユーザに示します。
        '----------------------------------------------------------------------------------------------
        Dim PW_ErrMsg As String = ""

        Try
            '条件を取り込む
            If SetJoken(PW_ErrMsg) < 0 Then
                ' On failure the dialog stays open and the Finally block shows the message
                ' SetJoken wrote.
                Exit Sub
            End If
            'ダイアログのフォームのDialogresultに結果を設定
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' Because DialogResult is already OK, Close makes ShowDialog return OK to the caller.
            Me.Close()

        Catch ex As Exception
            ' エラーが発生した時に
            ' 呼び出し元に通知すべき内容があるなら
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No DialogResult is set, so closing a modal form makes ShowDialog return Cancel, and
        ' m_Joken keeps its previous values.
        Me.Close()
    End Sub

#End Region

#Region "関数"

    ''' <summary>
    '''    画面上の値セット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0：成功　0以外：異常終了</returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        '** 初期処理 **
        Dim PW_ErrNum As Integer = -255
        ' PW_ErrNum stays -255 unless every assignment finishes; an exception returns -255 with
        ' PO_ErrMsg filled.
        Try
            '** メイン処理 **
            With MDL_LU41_Main.m_Joken
                '帳票によって各枠の表示状態を変更する必要がある
                If .ReportKind = CriteriaModule.ReportKindType.Juni Then
                    '推移枠を消して、伸ばす
                    Me.pnlTudoJuni.Dock = DockStyle.Fill
                    Me.pnlTudoJuni.BorderStyle = BorderStyle.None
                    Me.pnlKoteiJuni.Dock = DockStyle.Fill
                    Me.pnlKoteiJuni.BorderStyle = BorderStyle.None
                    Me.pnlTudoSuii.Visible = False
                    Me.pnlKoteiSuii.Visible = False
                    '順位ソート
                    If .SubJokenJuni.SortCd = CriteriaModule.JuniSort.Best Then
                        radJuni_JuniBest.Checked = True
                    ElseIf .SubJokenJuni.SortCd = CriteriaModule.JuniSort.Worst Then
                        radJuni_JuniWorst.Checked = True
                    Else
                        radJuni_JuniCd.Checked = True
                    End If
                    '自社出力
                    If .SubJokenJuni.BranchOutput = CriteriaModule.JisyaSyuturyoku.Shown Then
                        radJuni_JisyaAri.Checked = True
                    Else
                        radJuni_JisyaNasi.Checked = True
                    End If
                    '上位件数
                    Me.txtJuni_Kensu.Value = .SubJokenJuni.TopKensu
                    '「その他」0場合は出力しない
                    Me.chkJuni_Zero.Checked = .SubJokenJuni.ExcludeZero
                Else
                    '順位枠を消して、伸ばす
                    Me.pnlTudoJuni.Visible = False
                    Me.pnlKoteiJuni.Visible = False
                    Me.pnlTudoSuii.Dock = DockStyle.Fill
                    Me.pnlTudoSuii.BorderStyle = BorderStyle.None
                    Me.pnlKoteiSuii.Dock = DockStyle.Fill
                    Me.pnlKoteiSuii.BorderStyle = BorderStyle.None
                    '得意先担当者
                    Me.txtSuii_TokTanCd.Text = .SubJokenSuii.TokTanCd
                    ' The code text is loaded first because CdCheck works on the text already in
                    ' the box.
                    Me.txtSuii_TokTanCd.CdCheck()
                    '自社出力
                    If .SubJokenSuii.BranchOutput = CriteriaModule.JisyaSyuturyoku.Shown Then
                        radSuii_JisyaAri.Checked = True
                    Else
                        radSuii_JisyaNasi.Checked = True
                    End If
                    '全て０円の場合は出力しない
                    Me.chkSuii_AllZero.Checked = .SubJokenSuii.Jogai_All0
                End If
            End With

            ' Reached only when every assignment above succeeded.
            PW_ErrNum = 0
        Catch ex As Exception
            ' Frame 0 is InitControl itself, so the message names this form and InitControl.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                            sf.GetMethod.Name
        End Try
        Return PW_ErrNum
    End Function

    ''' <summary>
    ''' Mirrors InitControl in reverse: same branches and same controls, so a control added to one
    ''' should also be added to the other.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        '------------------------------------------------------------------------------------------------------------
        '機能名      : 画面上の値を条件にセット
        '返り値      : 0   : 正常
        '            : 0以外 : NG
        '引数        : ByRef PO_ErrMsg As String     : O   / エラーメッセージ   
        '------------------------------------------------------------------------------------------------------------
        '** 初期処理 **
        Dim PW_ErrNum As Integer = -255
        Try
            With MDL_LU41_Main.m_Joken
                ' Only the current kind's sub-criteria are written; the other kind's values in
                ' m_Joken are left untouched.
                If .ReportKind = CriteriaModule.ReportKindType.Juni Then
                    '順位ソート
                    If radJuni_JuniBest.Checked Then
                        .SubJokenJuni.SortCd = CriteriaModule.JuniSort.Best
                    ElseIf radJuni_JuniWorst.Checked Then
                        .SubJokenJuni.SortCd = CriteriaModule.JuniSort.Worst
                    Else
                        ' Falls through to ByCode whenever neither Best nor Worst is checked.
                        .SubJokenJuni.SortCd = CriteriaModule.JuniSort.ByCode
                    End If
                    '自社出力
                    If radJuni_JisyaAri.Checked Then
                        .SubJokenJuni.BranchOutput = CriteriaModule.JisyaSyuturyoku.Shown
                    Else
                        ' Anything but radJuni_JisyaAri being checked saves Nasi.
                        .SubJokenJuni.BranchOutput = CriteriaModule.JisyaSyuturyoku.Nasi
                    End If
                    '上位件数
                    .SubJokenJuni.TopKensu = txtJuni_Kensu.Value
                    '「その他」0場合は出力しない
                    .SubJokenJuni.ExcludeZero = chkJuni_Zero.Checked
                Else
                    '得意先担当者
                    .SubJokenSuii.TokTanCd = txtSuii_TokTanCd.Text
                    '自社出力
                    If radSuii_JisyaAri.Checked Then
                        .SubJokenSuii.BranchOutput = CriteriaModule.JisyaSyuturyoku.Shown
                    Else
                        .SubJokenSuii.BranchOutput = CriteriaModule.JisyaSyuturyoku.Nasi
                    End If
                    '金額がすべて０円の明細行は出力しない
                    .SubJokenSuii.Jogai_All0 = chkSuii_AllZero.Checked
                End If
            End With

            ' Success is reported only after both sub-criteria branches finished without an
            ' exception.
            PW_ErrNum = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                            sf.GetMethod.Name
        End Try
        ' btnOk_Click treats any negative value as failure and keeps the dialog open.
        Return PW_ErrNum
    End Function

#End Region
End Class
