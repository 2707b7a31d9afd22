' Sets up a data-entry form's screen. It reads the field-skip settings from the C11_KOUMOKU table
' and takes the matching controls out of the tab order, hides empty header sub-panels and resizes
' the header group, builds the spread grid's column layout, and switches controls and function-key
' buttons for each processing mode. The Integer functions start at -255 and return 0 only on
' success, putting error text in PO_ErrMsg. SubChangeMode does its work through
' SetChildCtrlEnabled and ChangeEnabled_Panel and stores the chosen mode in m_Mode.
' SkipSetting_By_C11_KOUMOKU records in m_IsSkip_GenkakeFl whether the payment-type radios are
' skipped.
Imports MiteRio.SpdComm2
Imports GrapeCity.[Shared]
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports GrapeCity.Spreadsheet
Imports GrapeCity.[Shared].Formulas
Imports GrapeCity.Spreadsheet.Functions
Imports System.Runtime.InteropServices
Imports System.Math
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports FarPoint.Win


Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    'タイトルバーに表示する名称

    'フォーム制御用変数

    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result; every Exit Function before the final assignment of 0 leaves
        ' this value in place.
        SkipSetting_By_C11_KOUMOKU = -255
        Dim L_Com01Err As Com01Def.Com01Err
        Dim L_Str As String
        Dim L_DtSet As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            L_Str = ""

            ' Selects the skip rows for the current input operator (FK01.gstrInpMan) and company
            ' with DEN_BNR_CD '1' and SIYO_KBN 1; single quotes in the codes are doubled so the
            ' SQL literal stays intact.
            L_Str = L_Str & "SELECT"
            L_Str = L_Str & " A.* "
            L_Str = L_Str & "FROM"
            L_Str = L_Str & " C11_KOUMOKU AS A "
            L_Str = L_Str & "WHERE"
            L_Str = L_Str & " A.DEN_BNR_CD = '1' AND"
            L_Str = L_Str & " A.TAN_CD = '" & Replace(FK01.gstrInpMan, "'", "''") & "' AND"
            L_Str = L_Str & " A.SIYO_KBN = 1 AND"
            L_Str = L_Str & " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            L_DtSet = New DataSet

            L_Com01Err = FK01.gcnnMain.ExecuteAdapter(L_Str, L_DtSet, "")

            If L_Com01Err <> 0 Then

                ' Only Com01Err.Inv leads to the fallback query; any other nonzero code is
                ' reported as a read failure.
                If L_Com01Err = Com01Def.Com01Err.Inv Then

                    ' Fallback: rows whose TAN_CD is blank after RTRIM, giving shared company-wide
                    ' settings when the operator has none of their own.
                    L_Str = ""

                    L_Str = L_Str & "SELECT"
                    L_Str = L_Str & " A.* "
                    L_Str = L_Str & "FROM"
                    L_Str = L_Str & " C11_KOUMOKU AS A "
                    L_Str = L_Str & "WHERE"
                    L_Str = L_Str & " A.DEN_BNR_CD = '1' AND"
                    L_Str = L_Str & " RTRIM(A.TAN_CD) = '' AND"
                    L_Str = L_Str & " A.SIYO_KBN = 1 AND"
                    L_Str = L_Str & " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                    L_DtSet = New DataSet

                    L_Com01Err = FK01.gcnnMain.ExecuteAdapter(L_Str, L_DtSet, "")

                    If L_Com01Err <> 0 Then
                        If L_Com01Err = Com01Def.Com01Err.Inv Then
                            ' When both lookups return Inv, the function succeeds without changing
                            ' any TabStop, so every control stays in the tab order.
                            SkipSetting_By_C11_KOUMOKU = 0
                            Exit Function
                        Else
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            Exit Function
                        End If
                    End If

                Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' Only rows with CHECK_FL = 1 act, and they only ever set TabStop to False, never back
            ' to True. A NULL CHECK_FL makes CInt throw, which ends in the Catch with an error
            ' result.
            For ii As Integer = 0 To L_DtSet.Tables(0).Rows.Count - 1
                If CInt(L_DtSet.Tables(0).Rows(ii)("CHECK_FL")) = 1 Then

                    ' KOUMOKU is trimmed before matching, so a padded value such as "DEN_YMD   "
                    ' still removes txtDenYmd from the tab order; names not listed below are
                    ' ignored.
                    Select Case Trim(CStr(L_DtSet.Tables(0).Rows(ii)("KOUMOKU")))

                        Case "KEIJO_FL"
                            chkKeijoFl.TabStop = False

                        Case "DEN_YMD"
                            txtDenYmd.TabStop = False

                        Case "SIME_YMD"
                            txtSimeYmd.TabStop = False

                        Case "TAN_CD"
                            txtTanCd.TabStop = False

                        Case "TEKI_CD"
                            txtTekiCd.TabStop = False

                        Case "TEKI_NM1"
                            txtTekiNm1.TabStop = False

                        Case "TEKI_NM2"
                            txtTekiNm2.TabStop = False

                        Case "GENKAKE_FL"
                            ' The payment-type field is three radio buttons, so all three are
                            ' skipped together, and the flag keeps the skip state for code
                            ' elsewhere in the class.
                            radGenkakeFl_Kake.TabStop = False
                            radGenkakeFl_Cash.TabStop = False
                            radGenkakeFl_Mae.TabStop = False
                            m_IsSkip_GenkakeFl = True

                        Case "MEMO"
                            btnMemo.TabStop = False

                    End Select

                End If
            Next

            SkipSetting_By_C11_KOUMOKU = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the exception
            ' text plus the declaring type and method name.
            Dim exTrace As New StackTrace()
            Dim exFrame As StackFrame = exTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        exFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        exFrame.GetMethod.Name
            Exit Function
        Finally
            ' The dataset is disposed in its own Try so a failure here cannot replace the result
            ' or message already set.
            Try
                If Not (L_DtSet Is Nothing) Then
                    L_DtSet.Dispose()
                    L_DtSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Hides header sub-panels that have no visible child, then sizes grpHd to fit the lowest
    ''' remaining panel.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ShrinkHeaderPanel = -255

        Dim L_Ctl As New Windows.Forms.Control
        Dim L_Ctl2 As New Windows.Forms.Control
        Dim L_Bln As Boolean
        Dim L_Top As Integer = 0

        Try

            PO_ErrMsg = ""

            ' First pass over pnlHd's direct children: a control whose type name is exactly
            ' "Panel" stays shown only if at least one direct child reports Visible; other types
            ' are left alone.
            For Each L_Ctl In Me.pnlHd.Controls
                If L_Ctl.GetType().Name = "Panel" Then
                    L_Bln = False
                    For Each L_Ctl2 In L_Ctl.Controls
                        If L_Ctl2.Visible = True Then
                            L_Bln = True
                            Exit For
                        End If
                    Next

                    If L_Bln = False Then
                        L_Ctl.Visible = False
                    Else
                        L_Ctl.Visible = True
                    End If

                End If
            Next

            ' Second pass finds the lowest bottom edge among visible panels. Panels at Top
            ' 10/Height 30 and Top 45/Height 30 give L_Top 75.
            For Each L_Ctl In Me.pnlHd.Controls
                If (L_Ctl.GetType().Name = "Panel" And L_Ctl.Visible = True) Then
                    With L_Ctl
                        If .Top + .Height > L_Top Then
                            L_Top = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' With L_Top 75 the group becomes 112 high; with no visible panel it shrinks to 37.
            Me.grpHd.Height = L_Top + 25 + 12

            ShrinkHeaderPanel = 0
            Exit Function

        Catch ex As Exception
            Dim exTrace As New StackTrace()
            Dim exFrame As StackFrame = exTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        exFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        exFrame.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Configures spd1 and its main sheet, then hides every display column that no displayed field
    ''' occupies.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        SpdInitialize = -255

        Dim L_Int As Integer
        Dim L_Bln As Boolean()
        Dim L_IntShirei As Integer

        Try

            PO_ErrMsg = ""

            spd1.TabStripPolicy = TabStripPolicy.Always
            spd1.Dock = System.Windows.Forms.DockStyle.Fill

            'フォーカス行表示初期設定
            SpdComm.SetFocusIndicator(spd1)

            'スプレッドの入力モードをレガシーに
            SpdComm.ChangeInputmap(spd1)

            'スプレッドの行選択不可
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main

                ' R1C1 references, single-cell selection and fixed row and column sizes keep the
                ' grid as a fixed entry layout.
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
                .OperationMode = OperationMode.Normal

                .RowHeader.Columns(-1).Resizable = False
                'デフォルト行の高さ
                .Rows.Default.Height = 20
                ' In this spread API index -1 addresses all rows, so no data row can be resized;
                ' the header lines above do the same for header columns and rows.
                .Rows(-1).Resizable = False

                .ColumnHeader.Rows(-1).Resizable = False

                ' Columns from ColCnt_Dsp up to ColCnt_All - 1 exist but are always hidden, so
                ' only indexes below ColCnt_Dsp are display columns.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                ' L_Bln has one entry per display column and records whether a displayed field
                ' covers that column.
                ReDim L_Bln(m_SpdInfo.ColCnt_Dsp - 1)

                For L_Int = 0 To L_Bln.Length - 1
                    L_Bln(L_Int) = False
                Next

                ' Fld entries 0 to 12 are checked; each one with IsDisp marks Retu through Retu +
                ' ColSpan - 1, so Retu 3 with ColSpan 2 marks columns 3 and 4. A span past
                ' ColCnt_Dsp - 1 throws and ends in the Catch.
                For L_IntShirei = 0 To 12
                    With m_SpdInfo.Fld(L_IntShirei)
                        If .IsDisp = True Then
                            For L_Int = .Retu To .Retu + .ColSpan - 1
                                L_Bln(L_Int) = True
                            Next
                        End If
                    End With
                Next L_IntShirei

                ' Unmarked display columns are hidden. Columns are never shown again here, so one
                ' hidden before this call stays hidden.
                For L_Int = 0 To L_Bln.Length - 1
                    If L_Bln(L_Int) = False Then
                        Me.spd1_Main.Columns(L_Int).Visible = False
                    End If
                Next L_Int

            End With

            SpdInitialize = 0

            Exit Function

        Catch ex As Exception
            Dim exTrace As New StackTrace()
            Dim exFrame As StackFrame = exTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        exFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        exFrame.GetMethod.Name
            Exit Function
        End Try


    End Function

    ''' <summary>
    ''' Applies the enabled, visible and read-only state of the groups, key fields and F5–F11
    ''' buttons for PI_Mode, then updates the mode label and info text and stores the mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' 機能 :処理モード別の画面項目制御を行う
        Dim L_StrErr As String = ""

        Try

            'コントロールのEnabled、Visible、 ReadOnly設定
            Select Case PI_Mode

                ' The error mode hides all three groups and puts every function button out of use.
                Case MyMode.InitErr

                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Add_1

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    Call SetChildCtrlEnabled(pnlKey, True)

                    ' With Nyuryoku numbering the user types the document number; otherwise the
                    ' field shows a provisional number and is read-only.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblDenNo_Title.Text = "伝票No"
                        txtDenNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮伝票No"
                        txtDenNo.ReadOnly = True
                    End If

                    txtSirskCd.ReadOnly = False
                    txtSirskNm1.ReadOnly = False
                    txtSirskNm2.ReadOnly = False
                    pnlHaifusaki.BackColor = System.Drawing.Color.Transparent

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' A VB True is -1, so multiplying a permission by -1 passes 1 when it is
                    ' granted and 0 when it is not as the button state.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, (m_Kengen.Edit Or m_Kengen.Syokai) * -1)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete * -1)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In edit and delete key entry the document number is always typed in, while the
                ' supplier fields and the destination panel are locked.
                Case MyMode.Edit_1, MyMode.Delete_1

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(pnlKey, True)
                    lblDenNo_Title.Text = "伝票No"
                    txtDenNo.ReadOnly = False
                    txtSirskCd.ReadOnly = True
                    txtSirskNm1.ReadOnly = True
                    txtSirskNm2.ReadOnly = True
                    pnlHaifusaki.BackColor = CtlDef.lockedBackColor
                    Call SetChildCtrlEnabled(pnlHaifusaki, False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, m_Kengen.Add * -1)
                    ' F8 or F9 is marked InUse to show the current operation; the other one still
                    ' depends on permission.
                    If PI_Mode = MyMode.Edit_1 Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete * -1)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F8, (m_Kengen.Edit Or m_Kengen.Syokai) * -1)
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Second step: the key panel is locked and the header and body are shown. The
                ' document-number box is reopened only for a new slip with manual numbering.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(pnlKey, False)

                    If PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    With txtSirskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With
                    ' Supplier names stay editable in add and edit, but in delete they keep the
                    ' state set earlier, which can be disabled by the pnlKey pass.
                    If PI_Mode <> MyMode.Delete_2 Then
                        With txtSirskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtSirskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    pnlHaifusaki.BackColor = CtlDef.lockedBackColor
                    Call SetChildCtrlEnabled(pnlHaifusaki, False)

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Without edit permission the whole header and the payment-type panel are
                    ' disabled, though the groups themselves stay visible.
                    If m_GamenKyoka.EditValue = False Then
                        Call SetChildCtrlEnabled(pnlHd, False)
                        Call ChangeEnabled_Panel(pnlGenkakeFl, False)
                    End If

                    ' F5 is out of use while editing; in add and delete it depends on the DbKousin
                    ' permission.
                    If PI_Mode = MyMode.Edit_2 Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, m_GamenKyoka.DbKousin * -1)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' CInt of a Boolean gives -1 for True and 0 for False, so the button for the
                    ' current mode gets -1 and the other two get 0.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(PI_Mode = MyMode.Add_2))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(PI_Mode = MyMode.Edit_2))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(PI_Mode = MyMode.Delete_2))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Execution continues after this message, so the label is cleared, the info text
                ' is blanked and m_Mode still stores the value.
                Case Else

                    'メッセージ：入力パラメータが不正です
                    L_StrErr = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            'モード表示用ラベルのテキストおよび背景色を設定
            With lblMode
                ' Sets the mode label's caption and color; any other mode gets empty text and a
                ' transparent background.
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = FK01.gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = FK01.gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = FK01.gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            Select Case PI_Mode

                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The update time and input operator come from m_SirOld, so the text reflects
                    ' whatever record it holds when this mode is entered.
                    lblDenpyoInfo.Text = "更新日時：" & m_SirOld.CHG_YMD & vbNewLine &
                                            "入力担当者：" & m_SirOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""

            End Select

            'モードを記憶する
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim exTrace As New StackTrace()
            Dim exFrame As StackFrame = exTrace.GetFrame(0)
            L_StrErr = ex.Message & vbCrLf & vbCrLf &
                        exFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        exFrame.GetMethod.Name
        Finally
            ' Both an unknown mode and an exception end in this message box; as a Sub, no status
            ' is returned to the caller.
            If L_StrErr <> "" Then
                MessageBox.Show(L_StrErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Recursively sets Enabled on input controls and buttons under PI_Container. Type names are
    ''' matched exactly, so labels and any unlisted control types are left as they are.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Windows.Forms.Control, PI_ChildEnabled As Boolean)

        For Each LI_Ctl As Windows.Forms.Control In PI_Container.Controls
            '子コントロールがある場合は再起呼び出し
            Select Case TypeName(LI_Ctl)
                Case "Ctl_GcColorText",
                     "Ctl_GcColorNum",
                     "Ctl_GcColorDate",
                     "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck",
                     "Ctl_ColorRadio",
                     "Button"

                    LI_Ctl.Enabled = PI_ChildEnabled

                Case "Panel",
                     "GroupBox"

                    ' The payment-type panel is switched as a whole, with a locked background,
                    ' instead of recursing into its radio buttons.
                    If LI_Ctl.Name = Me.pnlGenkakeFl.Name Then

                        Call ChangeEnabled_Panel(LI_Ctl, PI_ChildEnabled)

                    Else

                        ' Other panels and group boxes are never disabled themselves; only their
                        ' listed descendants are.
                        If LI_Ctl.HasChildren Then Call SetChildCtrlEnabled(LI_Ctl, PI_ChildEnabled)
                    End If

                Case Else

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Enabling gives the panel a transparent background and disabling gives it the locked color;
    ''' in WinForms a disabled panel also disables its children.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, PI_Enabled As Boolean)

        With PI_Panel

            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If

        End With

    End Sub

End Class
