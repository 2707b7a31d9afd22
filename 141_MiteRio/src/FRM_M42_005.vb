' Shows a small settings dialog for the default honorific, tax-processing, tax-rounding and
' amount-rounding values used by supplier registration, which is the caption on every message box.
' The constructor fills the combos with fixed choices and selects code "0". The Load handler then
' overrides them with the company's stored C15_UNYO rows whose keys contain M42Def. The OK handler
' writes the four current values back to those rows one UPDATE at a time. Errors in any handler
' are collected into MsgTxt and shown once in the Finally block.
Imports GrapeCity.Win.Editors

Public Class FRM_M42_005
    Inherits System.Windows.Forms.Form
    '運用定義情報のリストを定義

    Private m_UnyoDefLst As List(Of typDefUnyo)
    Private m_Com01 As Com01

    '専用型宣言
    '==============================================================================
    ''' <summary>
    '''運用定義クラス（C15_UNYO）の定義リスト
    ''' </summary>
    Private Structure typDefUnyo
        Dim UNYO_KEY As String
        Dim UNYO_VAL As String

        ''' <summary>
        ''' Clears both fields so that reusing one variable for several entries never carries a key
        ''' or value over from the previous entry.
        ''' </summary>
        Sub Initialize()
            Me.UNYO_KEY = ""
            Me.UNYO_VAL = ""
        End Sub
    End Structure

    ''' <summary>
    ''' New
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' MsgTxt doubles as the error flag: any non-empty text is shown in Finally and makes the
        ' dialog return Abort.
        Dim MsgTxt As String = ""
        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '項目の上限を設定
            txtKeisyoNm.MaxLength = 4

            '所長設定：敬称名コンボデータセット
            FK04.FK04_SetCombo_Keisyo(True, MsgTxt, New Object() {cboKeisyoNm})
            '税処理区分
            With Me.cboTaxProcFl
                .Items.Clear()
                ' The codes 0 to 3 and 9 are the values that stored settings are matched against
                ' when FK04_GetComboSelectIndex selects an entry on load.
                .AddList("支払時外税", 0)
                .AddList("伝票毎外税", 1)
                .AddList("伝票毎内税", 2)
                .AddList("伝票明細毎外税", 3)
                .AddList("税計算なし", 9)
            End With
            ' This selects the built-in default first; Load runs after the constructor and
            ' replaces it only when a stored row for this key exists.
            Call FK04.FK04_GetComboSelectIndex(Me.cboTaxProcFl, "0", True)

            '税端数区分
            With Me.cboTaxHsuFl
                .Items.Clear()
                .AddList("切り捨て", 0)
                .AddList("切り上げ", 1)
                .AddList("四捨五入", 2)
            End With
            Call FK04.FK04_GetComboSelectIndex(Me.cboTaxHsuFl, "0", True)

            '金額端数区分
            With Me.cboKngHsuFl
                .Items.Clear()
                .AddList("切り捨て", 0)
                .AddList("切り上げ", 1)
                .AddList("四捨五入", 2)
            End With
            Call FK04.FK04_GetComboSelectIndex(Me.cboKngHsuFl, "0", True, -1)

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            ' Frame 0 is the method that created the StackTrace, so the message names this class
            ' and its constructor rather than the method that threw.
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            MsgTxt = ex.Message() + vbCrLf + vbCrLf + objStackFrame.GetMethod.ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod.Name
        Finally
            If MsgTxt <> "" Then
                MessageBox.Show(MsgTxt, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set during construction so the caller can tell that setup failed even
                ' though the form object was created.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 　フォームロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M42_005_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Const ProcName As String = "フォームロード"

        Dim MsgTxt As String = ""
        Dim objNxtCtl As Control = Nothing
        Dim sbSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing

        Try
            '初期設定有効区分が有効かつ、運用定義情報から初期値を取得する
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            sbSQL.AppendLine("FROM C15_UNYO ")
            ' LIKE '%M42Def%' matches any key containing that text, but the loop below acts on
            ' only four exact keys and ignores the rest; apostrophes in the company code are
            ' doubled for the SQL literal.
            sbSQL.AppendLine("WHERE UNYO_KEY LIKE '%M42Def%' " &
                                  "AND KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            ds = New DataSet
            ' On failure, Exit Try skips both the value loop and the window styling below, so the
            ' form opens with only the constructor defaults.
            If FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, ds, "") <> Com01Def.Com01Err.Ok Then
                MsgTxt = "初期値のデータ取得に失敗しました。" & vbCrLf & "管理者にお問い合わせください"
                Exit Try
            End If

            ' Keys with no row keep their constructor defaults; if a key appears twice, the later
            ' row wins because each match simply overwrites the control.
            For inti = 0 To ds.Tables(0).Rows.Count - 1
                ' A DBNull in UNYO_KEY or UNYO_VAL makes CType to String throw, which lands in
                ' Catch and leaves the remaining rows unapplied.
                Select Case CType(ds.Tables(0).Rows(inti).Item("UNYO_KEY"), String)
                    Case "M42Def_KEISYO_NM"
                        ' The honorific is applied as free text, not by index, so a stored value
                        ' missing from the combo list still appears.
                        Me.cboKeisyoNm.Text = CType(ds.Tables(0).Rows(inti).Item("UNYO_VAL"), String)
                    Case "M42Def_TAX_PROC_FL"
                        Call FK04.FK04_GetComboSelectIndex(Me.cboTaxProcFl, CType(ds.Tables(0).Rows(inti).Item("UNYO_VAL"), String), True)
                    Case "M42Def_TAX_HSU_FL"
                        Call FK04.FK04_GetComboSelectIndex(Me.cboTaxHsuFl, CType(ds.Tables(0).Rows(inti).Item("UNYO_VAL"), String), True)
                    Case "M42Def_KNG_HSU_FL"
                        Call FK04.FK04_GetComboSelectIndex(Me.cboKngHsuFl, CType(ds.Tables(0).Rows(inti).Item("UNYO_VAL"), String), True)
                End Select
            Next

            ' The window is fixed and kept on top only when loading succeeded, since any error
            ' exits the Try before these lines.
            Me.TopMost = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            MsgTxt = ex.Message() + vbCrLf + vbCrLf + objStackFrame.GetMethod.ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod.Name
        Finally
            ' A failure in Dispose is swallowed so that it cannot hide the message gathered above.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
            If objNxtCtl IsNot Nothing AndAlso objNxtCtl.Enabled Then
                objNxtCtl.Focus()
            End If
            If MsgTxt <> "" Then
                MessageBox.Show(MsgTxt, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 　ＯＫボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Const ProcName As String = "OKボタン"

        Dim MsgTxt As String = ""
        Dim objNxtCtl As Control = Nothing
        Dim sbSQL As New System.Text.StringBuilder
        Dim com01Ret As Com01Def.Com01Err
        Dim prmDef As typDefUnyo = Nothing

        Try
            '<DB更新処理>================================================================
            '運用定義クラス定義情報をクラス定義リストに設定
            m_UnyoDefLst = New List(Of typDefUnyo)

            ' prmDef is a structure, so each Add stores a copy, and re-initialising the variable
            ' afterwards does not change the earlier entries.
            prmDef.Initialize()
            prmDef.UNYO_VAL = Me.cboKeisyoNm.Text
            prmDef.UNYO_KEY = "M42Def_KEISYO_NM"
            m_UnyoDefLst.Add(prmDef)

            prmDef.Initialize()
            ' If no item is selected, SelectedItem is Nothing and reading Tag throws, which ends
            ' up as the Catch message with nothing updated.
            prmDef.UNYO_VAL = CType(Me.cboTaxProcFl.SelectedItem.Tag, String)
            prmDef.UNYO_KEY = "M42Def_TAX_PROC_FL"
            m_UnyoDefLst.Add(prmDef)

            prmDef.Initialize()
            prmDef.UNYO_VAL = CType(Me.cboTaxHsuFl.SelectedItem.Tag, String)
            prmDef.UNYO_KEY = "M42Def_TAX_HSU_FL"
            m_UnyoDefLst.Add(prmDef)

            prmDef.Initialize()
            prmDef.UNYO_VAL = CType(Me.cboKngHsuFl.SelectedItem.Tag, String)
            prmDef.UNYO_KEY = "M42Def_KNG_HSU_FL"
            m_UnyoDefLst.Add(prmDef)

            ' This method opens no transaction, and a failure stops the loop, so updates sent for
            ' earlier keys stay applied; UPDATE also inserts nothing for a key that has no row.
            For intRow = 0 To m_UnyoDefLst.Count - 1
                sbSQL.Length = 0
                ' The N prefix makes the literal Unicode for the Japanese honorific, and quotes
                ' are doubled; the keys are fixed constants and are not escaped.
                sbSQL.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = N'" & Replace(m_UnyoDefLst(intRow).UNYO_VAL, "'", "''") & "' ")
                sbSQL.AppendLine("WHERE ")
                sbSQL.AppendLine("UNYO_KEY = '" & m_UnyoDefLst(intRow).UNYO_KEY & "' AND KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "'")
                com01Ret = FK01.gcnnMain.RunSql(sbSQL.ToString, 0)
                Select Case com01Ret
                    Case Com01Def.Com01Err.LockErr
                        MsgTxt = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                        ' Exit Try skips the close, so the dialog stays open with its values and
                        ' the user can retry once the lock is released.
                        Exit Try
                    Case Com01Def.Com01Err.Ok
                        ' 正常終了
                    Case Else
                        MsgTxt = "運用設定の更新に失敗しました"
                        Exit Try
                End Select
            Next

            '戻り値を設定しフォームを閉じる
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' DialogResult is set before Close so the caller receives OK only after all four
            ' updates succeeded.
            Me.Close()

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            MsgTxt = ex.Message() + vbCrLf + vbCrLf + objStackFrame.GetMethod.ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod.Name
        Finally
            If objNxtCtl IsNot Nothing AndAlso objNxtCtl.Enabled Then
                objNxtCtl.Focus()
            End If
            If MsgTxt <> "" Then
                MessageBox.Show(MsgTxt, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 　キャンセルボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel closes without touching the database, so the stored defaults stay as they were
        ' loaded.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' フォームキーダウンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M42_005_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            'ドロップダウンしている時の処理は、それぞれのコントロール独自処理を行う
        ElseIf Me.Enabled = False Then
            '何もしない
        Else
        End If

    End Sub

    ''' <summary>
    ''' The trimmed text passes through txtKeisyoNm, which has MaxLength 4, and is copied back, so
    ''' both controls end up holding the same value.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(sender As Object, e As EventArgs) Handles cboKeisyoNm.Validated
        Dim objSender As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        '敬称
        Me.txtKeisyoNm.Text = Trim(objSender.Text)
        objSender.Text = Me.txtKeisyoNm.Text

    End Sub

    Private Sub cboKeisyoNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboKeisyoNm.KeyPress
        Dim objSender As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
        ' A full-width space toggles the drop-down instead of being typed; Handled = True keeps
        ' the character out of the text.
        If e.KeyChar = "　" Then
            e.Handled = True
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub
End Class
