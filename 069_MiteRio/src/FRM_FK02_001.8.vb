' This partial form class manages a pick-list of items along with the controls around it. Private
' enums give zero-based column indexes for grids. One button cycles the on-screen keyboard through
' three key sets. Paired and triple filter checkboxes are set from bit masks: one mask decides
' which boxes are checked and a second decides which are locked. Chosen items are held twice, in
' the DataTable m_dtHinMulti and in the grid spdSub_Sheet1, and every add or remove touches both
' at the same index so that table row i always matches grid row i.
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数"

#End Region

#Region "内部プライベート列挙"
    ''' <summary>
    ''' Each enum member's value is its position, so Cd is 0, Km is 1 and Nm is 2. These values are
    ''' used directly as column indexes in grid cell calls.
    ''' </summary>
    Private Enum enmAimai As Integer
        Cd
        Km
        Nm
    End Enum
    ''' <summary>
    ''' In the enums that have ColEnd, it is the last member, so its value equals the number of
    ''' columns before it. For enmBusyo, ColEnd is 2.
    ''' </summary>
    Private Enum enmBusyo As Integer
        Cd
        Nm
        ColEnd
    End Enum

    Private Enum enmChokuso As Integer
        Cd
        Nm1
        Nm2
        SirskCd
        SirskRm
        ColEnd
    End Enum
    Private Enum enmHin As Integer
        Cd
        Km
        Nm
        Nm2
        ColEnd
    End Enum

    ''' <summary>
    ''' These are the spdSub column indexes used by AddRow_spdSub: HinCd is 0, HinNm is 1 and HinNm2
    ''' is 2.
    ''' </summary>
    Private Enum enmHinSub As Integer
        HinCd
        HinNm
        HinNm2
        ColEnd
    End Enum

    Private Enum enmKoza As Integer
        Cd
        Nm
        KozaSyuNm
        Kanameigi
        ColEnd
    End Enum
    Private Enum enmNounyu As Integer
        Cd
        Nm1
        Nm2
        TokskCd
        TokskRm
        ColEnd
    End Enum
    Private Enum enmSeqsk As Integer
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmSihsk As Integer
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmSirsk As Integer
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmSoufu As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmTeki As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmToksk As Integer
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmUnsou As Integer
        Cd
        Nm
        ColEnd
    End Enum
#End Region

#Region "ボタン"
    'テンキーボタン可視・不可視
    Private Sub ChangeVisible_btnNum(ByVal PI_visible As Boolean)

        ' The cycle button is forced visible whenever the number keys are shown, so the user can
        ' always leave the digit set.
        If PI_visible = True And btnKanaHenko.Visible = False Then
            btnKanaHenko.Visible = True
        End If

        ' Each digit key is moved onto btnAa's row before it is shown, so the digits appear where
        ' the other key set sat.
        If PI_visible = True Then
            btnNum0.Top = btnAa.Top
            btnNum1.Top = btnAa.Top
            btnNum2.Top = btnAa.Top
            btnNum3.Top = btnAa.Top
            btnNum4.Top = btnAa.Top
            btnNum5.Top = btnAa.Top
            btnNum6.Top = btnAa.Top
            btnNum7.Top = btnAa.Top
            btnNum8.Top = btnAa.Top
            btnNum9.Top = btnAa.Top
        End If

        btnNum0.Visible = PI_visible
        btnNum1.Visible = PI_visible
        btnNum2.Visible = PI_visible
        btnNum3.Visible = PI_visible
        btnNum4.Visible = PI_visible
        btnNum5.Visible = PI_visible
        btnNum6.Visible = PI_visible
        btnNum7.Visible = PI_visible
        btnNum8.Visible = PI_visible
        btnNum9.Visible = PI_visible

    End Sub

    Private Sub btnKanaHenko_Click(sender As Object, e As EventArgs) Handles btnKanaHenko.Click
        ' The order is btnAa set, then alpha set, then numbers, then back to btnAa. The Else
        ' branch also handles the start state where neither letter set is visible.
        If btnAa.Visible = True Then
            ChangeVisible_btnAa(False)
            ChangeVisible_btnAlpha(True)
        ElseIf btnAlphaA.Visible = True Then
            ChangeVisible_btnAlpha(False)
            ChangeVisible_btnNum(True)
        Else
            ChangeVisible_btnNum(False)
            ChangeVisible_btnAa(True)
        End If
    End Sub
#End Region

#Region "フォーム内部メソッド"

    '------------------------------------------------
    '　股　初期表示処理、画面制御
    '------------------------------------------------
    Private Sub InitKouseiChk(PI_CheckOn As Integer, PI_LockOn As Integer)

        lblHinTaisyo.Visible = True
        pnlHinTaisyo.Visible = True

        ' If the caller passes no mask (zero), the stored m_init_KOUSEI_FL_CheckOn is used
        ' instead. If that is also zero, all three boxes default to checked.
        If PI_CheckOn = 0 Then
            If m_init_KOUSEI_FL_CheckOn = 0 Then
                chkKousei_Nasi.Checked = True
                chkKousei_Kansei.Checked = True
                chkKousei_Set.Checked = True
            Else
                chkKousei_Nasi.Checked = False
                chkKousei_Kansei.Checked = False
                chkKousei_Set.Checked = False
                ' Bit &H1 maps to Nasi, &H2 to Kansei and &H4 to Set. For example, a mask of 5
                ' checks Nasi and Set and leaves Kansei unchecked. Higher bits are ignored, so a
                ' mask of 8 leaves all three unchecked.
                If (m_init_KOUSEI_FL_CheckOn And &H1) > 0 Then
                    chkKousei_Nasi.Checked = True
                End If
                If (m_init_KOUSEI_FL_CheckOn And &H2) > 0 Then
                    chkKousei_Kansei.Checked = True
                End If
                If (m_init_KOUSEI_FL_CheckOn And &H4) > 0 Then
                    chkKousei_Set.Checked = True
                End If
            End If
        Else
            chkKousei_Nasi.Checked = False
            chkKousei_Kansei.Checked = False
            chkKousei_Set.Checked = False
            If (PI_CheckOn And &H1) > 0 Then
                chkKousei_Nasi.Checked = True
            End If
            If (PI_CheckOn And &H2) > 0 Then
                chkKousei_Kansei.Checked = True
            End If
            If (PI_CheckOn And &H4) > 0 Then
                chkKousei_Set.Checked = True
            End If
        End If

        ' Every box is first unlocked and its colour reset. This keeps an earlier call's lock from
        ' carrying over when the method runs again with a different PI_LockOn.
        chkKousei_Nasi.Enabled = True
        chkKousei_Nasi.BackColor = Color.Transparent
        chkKousei_Kansei.Enabled = True
        chkKousei_Kansei.BackColor = Color.Transparent
        chkKousei_Set.Enabled = True
        chkKousei_Set.BackColor = Color.Transparent

        ' Lock bits use the same layout as the check bits. For example, PI_LockOn = 2 disables
        ' only Kansei and gives it CtlDef.lockedBackColor, while keeping whatever checked state
        ' was just set.
        If PI_LockOn <> 0 Then
            If (PI_LockOn And &H1) > 0 Then
                chkKousei_Nasi.Enabled = False
                chkKousei_Nasi.BackColor = CtlDef.lockedBackColor
            End If
            If (PI_LockOn And &H2) > 0 Then
                chkKousei_Kansei.Enabled = False
                chkKousei_Kansei.BackColor = CtlDef.lockedBackColor
            End If
            If (PI_LockOn And &H4) > 0 Then
                chkKousei_Set.Enabled = False
                chkKousei_Set.BackColor = CtlDef.lockedBackColor
            End If
        End If

    End Sub

    '------------------------------------------------
    '　ロット　初期表示処理、画面制御
    '------------------------------------------------
    Private Sub InitLotChk(PI_CheckOn As Integer, PI_LockOn As Integer)

        lblHinLot.Visible = True
        pnlHinLot.Visible = True

        ' The two-box version of the same rule: &H1 is Normal and &H2 is Lot. Zero falls back to
        ' m_init_LOT_FL_CheckOn, and if that is zero too, both boxes are checked.
        If PI_CheckOn = 0 Then
            If m_init_LOT_FL_CheckOn = 0 Then
                chkLot_Normal.Checked = True
                chkLot_Lot.Checked = True
            Else
                chkLot_Normal.Checked = False
                chkLot_Lot.Checked = False
                If (m_init_LOT_FL_CheckOn And &H1) > 0 Then
                    chkLot_Normal.Checked = True
                End If
                If (m_init_LOT_FL_CheckOn And &H2) > 0 Then
                    chkLot_Lot.Checked = True
                End If
            End If
        Else
            chkLot_Normal.Checked = False
            chkLot_Lot.Checked = False
            If (PI_CheckOn And &H1) > 0 Then
                chkLot_Normal.Checked = True
            End If
            If (PI_CheckOn And &H2) > 0 Then
                chkLot_Lot.Checked = True
            End If
        End If

        chkLot_Normal.Enabled = True
        chkLot_Normal.BackColor = Color.Transparent
        chkLot_Lot.Enabled = True
        chkLot_Lot.BackColor = Color.Transparent

        ' Locking is applied after the checked state is set, so a locked box keeps the value
        ' chosen above and the user cannot change it.
        If PI_LockOn <> 0 Then
            If (PI_LockOn And &H1) > 0 Then
                chkLot_Normal.Enabled = False
                chkLot_Normal.BackColor = CtlDef.lockedBackColor
            End If
            If (PI_LockOn And &H2) > 0 Then
                chkLot_Lot.Enabled = False
                chkLot_Lot.BackColor = CtlDef.lockedBackColor
            End If
        End If

    End Sub


    '------------------------------------------------
    '　諸経費　初期表示処理、画面制御
    '------------------------------------------------
    Private Sub InitSyokeihiChk(PI_CheckOn As Integer, PI_LockOn As Integer)

        ' This section is shown and configured only when FK01.gunyMIHARAI_OPTION is Ari.
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then

            lblSyokeihiTitle.Visible = True
            pnlSyokeihi.Visible = True

            ' In this section &H1 is the Off box and &H2 is the On box. A zero mask falls back to
            ' m_init_SYOKEIHI_FL_CheckOn.
            If PI_CheckOn = 0 Then
                If m_init_SYOKEIHI_FL_CheckOn = 0 Then
                    chkSyokeihiOff.Checked = True
                    chkSyokeihiOn.Checked = True
                Else
                    chkSyokeihiOff.Checked = False
                    chkSyokeihiOn.Checked = False
                    If (m_init_SYOKEIHI_FL_CheckOn And &H1) > 0 Then
                        chkSyokeihiOff.Checked = True
                    End If
                    If (m_init_SYOKEIHI_FL_CheckOn And &H2) > 0 Then
                        chkSyokeihiOn.Checked = True
                    End If
                End If
            Else
                chkSyokeihiOff.Checked = False
                chkSyokeihiOn.Checked = False
                If (PI_CheckOn And &H1) > 0 Then
                    chkSyokeihiOff.Checked = True
                End If
                If (PI_CheckOn And &H2) > 0 Then
                    chkSyokeihiOn.Checked = True
                End If
            End If

            chkSyokeihiOff.Enabled = True
            chkSyokeihiOff.BackColor = Color.Transparent
            chkSyokeihiOn.Enabled = True
            chkSyokeihiOn.BackColor = Color.Transparent

            If PI_LockOn <> 0 Then
                If (PI_LockOn And &H1) > 0 Then
                    chkSyokeihiOff.Enabled = False
                    chkSyokeihiOff.BackColor = CtlDef.lockedBackColor
                End If
                If (PI_LockOn And &H2) > 0 Then
                    chkSyokeihiOn.Enabled = False
                    chkSyokeihiOn.BackColor = CtlDef.lockedBackColor
                End If
            End If

        Else

            ' When the option is off, the section is hidden and both boxes are left checked.
            ' PI_CheckOn and PI_LockOn are not read at all in this case.
            lblSyokeihiTitle.Visible = False
            pnlSyokeihi.Visible = False
            chkSyokeihiOff.Checked = True
            chkSyokeihiOn.Checked = True

        End If

    End Sub

    '------------------------------------------------
    '　外国　初期表示処理、画面制御
    '------------------------------------------------
    Private Sub InitGaikokuChk(PI_CheckOn As Integer, PI_LockOn As Integer)

        chkGaikoku_No.Checked = True
        chkGaikoku_Yes.Checked = True

        lblGaikoku.Visible = True
        pnlGaikoku.Visible = True

        ' The mask rules match the other filters: &H1 is No and &H2 is Yes. A zero PI_CheckOn
        ' falls back to m_init_GAIKOKU_FL_CheckOn, and checks both if that is zero.
        If PI_CheckOn = 0 Then
            If m_init_GAIKOKU_FL_CheckOn = 0 Then
                chkGaikoku_No.Checked = True
                chkGaikoku_Yes.Checked = True
            Else
                chkGaikoku_No.Checked = False
                chkGaikoku_Yes.Checked = False
                If (m_init_GAIKOKU_FL_CheckOn And &H1) > 0 Then
                    chkGaikoku_No.Checked = True
                End If
                If (m_init_GAIKOKU_FL_CheckOn And &H2) > 0 Then
                    chkGaikoku_Yes.Checked = True
                End If
            End If
        Else
            chkGaikoku_No.Checked = False
            chkGaikoku_Yes.Checked = False
            If (PI_CheckOn And &H1) > 0 Then
                chkGaikoku_No.Checked = True
            End If
            If (PI_CheckOn And &H2) > 0 Then
                chkGaikoku_Yes.Checked = True
            End If
        End If

        chkGaikoku_No.Enabled = True
        chkGaikoku_No.BackColor = Color.Transparent
        chkGaikoku_Yes.Enabled = True
        chkGaikoku_Yes.BackColor = Color.Transparent

        ' The lock bits match the check bits. For example, PI_LockOn = 3 disables both boxes.
        If PI_LockOn <> 0 Then
            If (PI_LockOn And &H1) > 0 Then
                chkGaikoku_No.Enabled = False
                chkGaikoku_No.BackColor = CtlDef.lockedBackColor
            End If
            If (PI_LockOn And &H2) > 0 Then
                chkGaikoku_Yes.Enabled = False
                chkGaikoku_Yes.BackColor = CtlDef.lockedBackColor
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends one DataRow to m_dtHinMulti and writes its code and two names into the matching new
    ''' grid row. The source row must supply HIN_CD, HIN_NM and HIN_NM2.
    ''' </summary>
    Private Sub AddRow_spdSub(ByRef PI_hinDr As DataRow)

        Dim ErrMsg As String = ""

        Try

            ' The confirm button is enabled because the list is about to hold at least one row.
            ' spdSub_KeyDown disables it again once the list is empty.
            btnKettei.Enabled = True

            ' The count before the import is the index the new row will take. For example, with 3
            ' rows, iRow_Add is 3; after the import the count is 4, iRow_New is 3, the grid grows
            ' to 4 rows, and the loop fills only row 3.
            Dim iRow_Add As Integer = m_dtHinMulti.Rows.Count

            '保存用
            m_dtHinMulti.ImportRow(PI_hinDr)

            Dim iRow_New As Integer = m_dtHinMulti.Rows.Count - 1
            spdSub_Sheet1.RowCount = m_dtHinMulti.Rows.Count

            With Me.spdSub_Sheet1

                For i As Integer = iRow_Add To iRow_New

                    ' The values are trimmed before display. If a column holds DBNull, CStr
                    ' throws, and the error goes to the Catch block.
                    .Cells(i, enmHinSub.HinCd).Text = CStr(m_dtHinMulti.Rows(i).Item("HIN_CD")).Trim
                    .Cells(i, enmHinSub.HinNm).Text = CStr(m_dtHinMulti.Rows(i).Item("HIN_NM")).Trim
                    .Cells(i, enmHinSub.HinNm2).Text = CStr(m_dtHinMulti.Rows(i).Item("HIN_NM2")).Trim

                Next

            End With

        Catch ex As Exception

            ' The error text joins the exception message with the type and name of the method in
            ' the current stack frame.
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, Me.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting DialogResult to Abort closes the form when it was opened with
                ' ShowDialog, so any error ends the dialog.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking a row reuses the Delete-key handler, so removal logic lives in one place. A
    ''' negative ActiveRowIndex means there is no active row.
    ''' </summary>
    Private Sub spdSub_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdSub.CellDoubleClick
        '対象データなし・エラー発生時はスキップ
        If 0 > Me.spdSub_Sheet1.ActiveRowIndex Then Exit Sub

        Me.spdSub_KeyDown(sender, New KeyEventArgs(Keys.Delete))
    End Sub

    Private Sub spdSub_KeyDown(sender As Object, e As KeyEventArgs) Handles spdSub.KeyDown

        Dim ErrMsg As String = ""

        Try

            Select Case e.KeyCode
                ' 行削除処理
                Case Keys.Delete
                    Dim iActiveRow As Integer = Me.spdSub_Sheet1.ActiveRowIndex
                    'テーブル、スプレッドシートの Delete 処理が別々なため、各々呼び出し
                    If 0 <= iActiveRow AndAlso iActiveRow < m_dtHinMulti.Rows.Count Then
                        m_dtHinMulti.Rows.RemoveAt(iActiveRow)
                        Me.spdSub_Sheet1.Rows.Remove(iActiveRow, 1)
                    End If

                    ' Once the last row is gone there is nothing left to confirm, so btnKettei is
                    ' disabled until AddRow_spdSub runs again.
                    If Me.m_dtHinMulti.Rows.Count = 0 Then
                        btnKettei.Enabled = False
                    End If
                    ' Marking the key as handled stops the grid from doing its own further
                    ' processing of Delete.
                    e.Handled = True
            End Select

        Catch ex As Exception

            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, Me.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

#End Region

End Class
