''' <summary>
''' Edits per-company default settings stored in table C15_UNYO under keys containing "M32Def": an
''' honorific text and three numeric flags for tax handling and rounding. The constructor fills the
''' three flag combos with fixed captions and values. Load then reads the stored rows and applies
''' each recognised key to its control. OK writes every value back with one UPDATE per key and
''' closes with DialogResult.OK only if all updates report OK. Errors from any step are collected
''' into strMsg and shown once from the Finally block, so a handler never shows more than one
''' dialog.
''' </summary>
Public Class MasterDefaultsForm
    ''' <summary>運用区分定義構造体</summary>
    Private Structure UnyoDefinition
        ''' <summary>
        ''' Matches the C15_UNYO column of the same name, which is also the WHERE key when saving.
        ''' </summary>
        Dim UNYO_KEY As String
        Dim UNYO_VAL As String

        Public Sub Initialize()
            Me.UNYO_KEY = ""
            Me.UNYO_VAL = ""
        End Sub
    End Structure

    ''' <summary>運用区分定義構造体リスト</summary>
    Private m_UnyoDefLst As List(Of UnyoDefinition)

    Private m_Com01 As Com01

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' Stays empty on success; a non-empty value after the Try both triggers the message box
        ' and marks the form as aborted.
        Dim strMsg As String = ""
        Try
            '...<<<<<ショートカットキー
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            '...>>>>>ショートカットキー

            Me.txtKeisyoNm.MaxLength = 4

            FK04_SetCombo_Keisyo(True, strMsg, cboKeisyoNm)

            ' These lists must exist before Load runs, because Load sets stored values on these
            ' combos and the UPDATE reads the selected item's Tag.
            With cboTaxProcFl
                .Items.Clear()
                .AddList("請求時外税", 0)
                .AddList("伝票毎外税", 1)
                .AddList("伝票毎内税", 2)
                .AddList("伝票明細毎外税", 3)
                .AddList("税計算なし", 9)
                FK04_GetComboSelectIndex(cboTaxProcFl, 0, True, 0, 0)
            End With

            With cboTaxHsuFl
                .Items.Clear()
                .AddList("切り捨て", 0)
                .AddList("切り上げ", 1)
                .AddList("四捨五入", 2)
                FK04_GetComboSelectIndex(cboTaxHsuFl, 0, True, 0, 0)
            End With

            With cboKngHsuFl
                .Items.Clear()
                .AddList("切り捨て", 0)
                .AddList("切り上げ", 1)
                .AddList("四捨五入", 2)
                FK04_GetComboSelectIndex(cboKngHsuFl, 0, True, -1, 0)
            End With

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            ' Setting Abort here lets the caller of ShowDialog tell that construction failed.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub MasterDefaultsForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strMsg As String = ""
        Dim ctl1 As Control = Nothing
        Dim strSQL As New System.Text.StringBuilder

        Dim dsUnyo As DataSet = Nothing
        Dim intRow As Integer
        Dim strUnyoKey As String

        Try
            strSQL.Length = 0
            strSQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            strSQL.AppendLine("FROM C15_UNYO ")
            ' The company code is placed in a literal with apostrophes doubled. LIKE with
            ' wildcards on both sides returns every key that contains M32Def anywhere.
            strSQL.AppendLine("WHERE UNYO_KEY LIKE '%M32Def%' AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")
            dsUnyo = New DataSet()

            ' A non-zero return from ExecuteAdapter is treated as failure, and Exit Try skips
            ' applying rows and the window settings.
            If gcnnMain.ExecuteAdapter(strSQL.ToString(), dsUnyo, "") <> 0 Then
                strMsg = "初期値のデータ取得に失敗しました。" & vbNewLine & "管理者にお問い合わせください"
                Exit Try
            End If

            For intRow = 0 To dsUnyo.Tables(0).Rows.Count - 1
                strUnyoKey = CType(dsUnyo.Tables(0).Rows(intRow)("UNYO_KEY"), String)
                ' Rows whose key matches no case are ignored. A missing key leaves the control at
                ' the selection made in the constructor.
                Select Case strUnyoKey
                    Case "M32Def_KEISYO_NM"
                        Me.cboKeisyoNm.Text = CType(dsUnyo.Tables(0).Rows(intRow)("UNYO_VAL"), String)
                    Case "M32Def_TAX_PROC_FL"
                        FK04_GetComboSelectIndex(Me.cboTaxProcFl, CType(dsUnyo.Tables(0).Rows(intRow)("UNYO_VAL"), String), True, 0, 0)
                    Case "M32Def_TAX_HSU_FL"
                        FK04_GetComboSelectIndex(Me.cboTaxHsuFl, CType(dsUnyo.Tables(0).Rows(intRow)("UNYO_VAL"), String), True, 0, 0)
                    Case "M32Def_KNG_HSU_FL"
                        FK04_GetComboSelectIndex(Me.cboKngHsuFl, CType(dsUnyo.Tables(0).Rows(intRow)("UNYO_VAL"), String), True, 0, 0)
                End Select
            Next intRow

            ' Applied only after a successful read, because both failure paths jump past these
            ' lines.
            Me.TopMost = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            ' Disposal has its own Try so that an error while disposing cannot replace or suppress
            ' the message built above.
            Try
                If dsUnyo IsNot Nothing Then
                    dsUnyo.Dispose()
                End If
            Catch ex As Exception

            End Try
            If CType(ctl1, System.Object) IsNot Nothing _
                AndAlso ctl1.Enabled Then
                ctl1.Focus()
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strMsg As String = ""
        Dim ctl1 As Control = Nothing
        Dim strSQL As New System.Text.StringBuilder

        Dim rvErr As Com01Def.Com01Err
        Dim I As Integer
        Dim unyodef As New UnyoDefinition

        Try
            'セット前にクリア
            Me.m_UnyoDefLst = New List(Of UnyoDefinition)
            ' One structure variable is reused for all four entries. Add stores a copy of the
            ' value type, so resetting it afterwards does not change entries already in the list.
            unyodef.Initialize()

            unyodef.UNYO_VAL = Me.cboKeisyoNm.Text
            unyodef.UNYO_KEY = "M32Def_KEISYO_NM"
            m_UnyoDefLst.Add(unyodef)

            unyodef.Initialize()
            ' The stored value is the selected item's Tag converted to text, not the caption
            ' shown.
            unyodef.UNYO_VAL = CType(Me.cboTaxProcFl.SelectedItem.Tag, String)
            unyodef.UNYO_KEY = "M32Def_TAX_PROC_FL"
            m_UnyoDefLst.Add(unyodef)

            unyodef.Initialize()
            unyodef.UNYO_VAL = CType(Me.cboTaxHsuFl.SelectedItem.Tag, String)
            unyodef.UNYO_KEY = "M32Def_TAX_HSU_FL"
            m_UnyoDefLst.Add(unyodef)

            unyodef.Initialize()
            unyodef.UNYO_VAL = CType(Me.cboKngHsuFl.SelectedItem.Tag, String)
            unyodef.UNYO_KEY = "M32Def_KNG_HSU_FL"
            m_UnyoDefLst.Add(unyodef)

            ' Each key is updated by its own statement. If a later key fails, keys already updated
            ' stay written and the form stays open with the message. UPDATE changes only rows that
            ' already exist, so a key with no row is not created.
            For I = 0 To Me.m_UnyoDefLst.Count - 1
                strSQL.Length = 0
                ' The N prefix keeps the value as a Unicode literal for the Japanese honorific.
                ' Apostrophes are doubled so the text cannot end the literal early.
                strSQL.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = N'" & Replace(Me.m_UnyoDefLst(I).UNYO_VAL, "'", "''") & "' ")
                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine("UNYO_KEY = '" & Me.m_UnyoDefLst(I).UNYO_KEY & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
                rvErr = gcnnMain.RunSql(strSQL.ToString, 0)
                Select Case rvErr
                    Case Com01Def.Com01Err.OK
                        '更新OK
                    Case Com01Def.Com01Err.LockErr
                        strMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                        Exit Try
                    Case Else
                        strMsg = "運用設定の更新に失敗しました"
                        Exit Try
                End Select
            Next I

            '成功時戻り値を返す
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' Reached only when every key returned OK, because both error cases leave through Exit
            ' Try.
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If CType(ctl1, System.Object) IsNot Nothing _
                AndAlso ctl1.Enabled Then
                ctl1.Focus()
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Nothing is written, so stored settings stay as they were when Load read them.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub MasterDefaultsForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If Not Me.Enabled Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Copies the trimmed text into txtKeisyoNm and then back into the combo, so both controls hold
    ''' the same value without leading or trailing blanks.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(sender As Object, e As EventArgs) Handles cboKeisyoNm.Validated
        '敬称前後の空白を取り除く
        With CType(sender, Ctl_GcColorCombo)
            Me.txtKeisyoNm.Text = Trim(.Text)
            .Text = Me.txtKeisyoNm.Text
        End With
    End Sub

    Private Sub cboKeisyoNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboKeisyoNm.KeyPress
        ' A full-width space is swallowed instead of typed, and the key opens or closes the
        ' dropdown list.
        If e.KeyChar = "　" Then
            '全角スペースは消す
            e.Handled = True
            'Ctl_GcColorCombo型に変換 
            With CType(sender, Ctl_GcColorCombo)
                ' ドロップダウンの開閉切り替え
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub
End Class
