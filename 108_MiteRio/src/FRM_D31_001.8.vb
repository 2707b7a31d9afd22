' Implements the function-key actions and grid menu commands of a slip entry form, plus setup
' helpers for its header controls, tax combo box and detail grid styles. F5 runs the insert,
' update or delete routine that matches the current mode. F6 to F9 switch modes. F10 stores the
' old and current header data in the shared g_CopySetting, opens a dialog, and on OK starts a
' copy-add. Event handlers build any error text in Catch and show it in Finally, while the setup
' functions return -255 or 0 and pass errors back through PO_ErrMsg.
Imports MiteRio.FK01
Imports MiteRio.CND
Imports MiteRio.CDA
Imports MiteRio.CLS_D31_Sir
Imports FarPoint.Win.Spread.CellType
Imports FarPoint
Imports FarPoint.Win.Spread

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "※※※　メンバ変数宣言※※※"

    '明細グリッド各列用スタイル

    '状態遷移変数

#End Region

#Region "　fncOverRide 内部処理"

    ''' <summary>
    ''' Moves the current block of DanSuu grid rows down by swapping it with the block below, then
    ''' renumbers the rows and reopens the editor on the moved cell.
    ''' </summary>
    Private Sub mnuRowDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowDown.Click
        ' An empty string means success; Finally shows a message box only when this has been set.
        Dim wkErrMsg As String = ""
        Try
            Dim wkRowTop As Integer             '行入替の開始行

            '/ 行入替の開始行を算出(行数を切り捨て)
            wkRowTop = CInt(m_curRow - m_curRow Mod m_SpdInfo.DanSuu)

            '/ 行の入れ替え
            spd1_Main.SwapRange(wkRowTop, -1, wkRowTop + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            '/ 行番号の付け直し
            SpdReNumber()

            '/ 一旦非表示にする
            HideEditor(True)

            '/ エディタ表示
            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            '/ 更新ボタン変更処理
            ChangeKosinBtnStateToCanUse()

        Catch oExcept As Exception
            '　例外が発生した時の処理
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' GetFrame(0) is this method's own frame, so the message names this class and handler
            ' after the exception text.
            wkErrMsg = oExcept.Message() + vbCrLf + vbCrLf + _
                            method.GetMethod().ReflectedType.ToString + vbCrLf + _
                            method.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '//========================================================================================
    '// 機　能：ヒントの表示
    '//========================================================================================
    Private Sub mnuHint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHint.Click

        ' Only describes the Ctrl+F, Ctrl+I, Ctrl+U and Ctrl+D shortcuts and the row-header menu;
        ' nothing here binds those keys.
        Dim sMsg As String = ""
        sMsg &= "【前行コピー】" & vbNewLine
        sMsg &= "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を"
        sMsg &= vbNewLine
        sMsg &= "  　コピー入力できます。"

        sMsg &= vbNewLine & vbNewLine
        sMsg &= "【行の挿入】" & vbNewLine
        sMsg &= "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、"
        sMsg &= vbNewLine
        sMsg &= "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。"

        sMsg &= vbNewLine & vbNewLine
        sMsg &= "【行を上に移動】" & vbNewLine
        sMsg &= "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、"
        sMsg &= vbNewLine
        sMsg &= "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。"

        sMsg &= vbNewLine & vbNewLine
        sMsg &= "【行を下に移動】" & vbNewLine
        sMsg &= "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、"
        sMsg &= vbNewLine
        sMsg &= "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。"

        Call MessageBox.Show(sMsg, "明細の入力ヒント" _
                                                    , MessageBoxButtons.OK _
                                                    , MessageBoxIcon.None)


    End Sub

    ''' <summary>
    ''' Chooses the save routine from m_Mode. Modes not listed here do nothing when F5 is pressed.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Select Case m_Mode
            Case MyMode.Add_2
                SubDataInsert()
            Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload      '//(クイック編集のとき)
                ' The check reads the loaded record m_SirOld, not the screen fields, so it depends
                ' on which slip was opened; Add_2 has no such branch.
                If m_SirOld.DEN_NO = 999999999 Then      '一括税伝票の場合
                    SubDataUpdate_IkkatuZei()
                Else
                    SubDataUpdate()
                End If
            Case MyMode.Delete_2, MyMode.QuickDeleteWithAutoUnload  '//(クイック削除のとき)
                If m_SirOld.DEN_NO = 999999999 Then      '一括税伝票の場合
                    SubDataDelete_IkkatuZei()
                Else
                    SubDataDelete()
                End If
        End Select
    End Sub

    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub

    ''' <summary>
    ''' F8 and F9 share SubModeEdit_1 and differ only in the mode passed, Edit_1 or Delete_1.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        SubModeAdd_1()
    End Sub

    Protected Overrides Sub SubF8Syori()
        SubModeEdit_1(MyMode.Edit_1)
    End Sub

    Protected Overrides Sub SubF9Syori()
        SubModeEdit_1(MyMode.Delete_1)
    End Sub

    Protected Overrides Sub SubF10Syori()
        Dim wkErrMsg As String = ""
        Dim wkFRM_D31_004 As FRM_D31_004 = Nothing
        ' Copies the loaded record into the Old_ fields and the current supplier into the New_
        ' fields. Only the New_ code and names are trimmed.
        Try
            '前処理
            With g_CopySetting
                .Old_DATA_NO = m_SirOld.DATA_NO
                .Old_SIRSK_CD = m_SirOld.SIRSK_CD
                .Old_SIRSK_NM1 = m_SirOld.SIRSK_NM1
                .Old_SIRSK_NM2 = m_SirOld.SIRSK_NM2
                .Old_TAX_PROC_FL = m_SirOld.TAX_PROC_FL
                .Old_GENKAKE_FL = m_SirOld.GENKAKE_FL
                .Old_SIHSK_CD = m_SirOld.SIHSK_CD
                .New_SIRSK_CD = m_Sirsk.CD.Trim
                .New_SIRSK_NM1 = m_Sirsk.NM1.Trim
                .New_SIRSK_NM2 = m_Sirsk.NM2.Trim
                .New_TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                .New_GENKAKE_FL = m_Sirsk.GENKAKE_FL
            End With

            ' g_CopySetting is already overwritten before the dialog opens, so it keeps these
            ' values even when the user cancels.
            wkFRM_D31_004 = New FRM_D31_004(m_clsSirsk)
            wkFRM_D31_004.ShowDialog(Me)
            ' On cancel, Exit Try skips SubModeCopyAdd_2 and goes to Finally, which disposes the
            ' dialog.
            If wkFRM_D31_004.DialogResult <> System.Windows.Forms.DialogResult.OK Then Exit Try
            ' On OK the dialog is disposed and set to Nothing here, so the dispose in Finally is
            ' skipped.
            wkFRM_D31_004.Dispose()
            wkFRM_D31_004 = Nothing
            '後処理
            SubModeCopyAdd_2()

        Catch oExcept As Exception
            '　例外が発生した時の処理
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wkErrMsg = oExcept.Message() + vbCrLf + vbCrLf + _
                            method.GetMethod().ReflectedType.ToString + vbCrLf + _
                            method.GetMethod().Name

        Finally
            If wkFRM_D31_004 IsNot Nothing Then
                ' Any error from Dispose is swallowed so that the error message below is still
                ' shown.
                Try
                    wkFRM_D31_004.Dispose()
                    wkFRM_D31_004 = Nothing
                Catch ex As Exception

                End Try
            End If
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()
        Dim wkErrMsg As String = ""
        Try
            ' Flips the visibility of the header group on each F11 press.
            grpHd.Visible = (grpHd.Visible = False)

            If grpHd.Visible Then   'エリア表示されたとき
                ' The header panel is resized only in the second-stage modes (Add_2, Edit_2,
                ' Delete_2 and the two quick modes). spd1_Enter below still runs whenever the area
                ' becomes visible, in any mode.
                If m_Mode = MyMode.Add_2 OrElse _
                   m_Mode = MyMode.Delete_2 OrElse _
                   m_Mode = MyMode.Edit_2 OrElse _
                   m_Mode = MyMode.QuickEditWithAutoUnload OrElse _
                   m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                    '' エリアの大きさを設定する（少し大きめ）
                    ShrinkHeaderPanel(wkErrMsg)
                End If
                'h26.12.26(1)指摘②設定漏れ(SubF11Syori)
                spd1_Enter(Nothing, Nothing)
            End If

        Catch oExcept As Exception
            '　例外が発生した時の処理
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wkErrMsg = oExcept.Message() + vbCrLf + vbCrLf + _
                            method.GetMethod().ReflectedType.ToString + vbCrLf + _
                            method.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "自動生成データ"

    ''' <summary>
    ''' Sets input lengths, formats, IME modes and value ranges for the key and header controls;
    ''' this only configures the controls and reads no data.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        txtHtuNo.Format = gusrEditerCharSet_DenNo.Format
        txtHtuNo.ImeMode = gusrEditerCharSet_DenNo.ImeMode

        txtJyuNo.MaxLength = 9
        txtJyuNo.Format = gusrEditerCharSet_DenNo.Format
        txtJyuNo.ImeMode = gusrEditerCharSet_DenNo.ImeMode
        txtJyuNo.MaxLength = 9

        txtSirskCd.Format = gusrEditerCharSet_MstCd.Format
        txtSirskCd.ImeMode = gusrEditerCharSet_MstCd.ImeMode
        txtSirskCd.MaxLength = 14

        txtSirskNm1.MaxLength = 100
        txtSirskNm2.MaxLength = 100

        ' Every date box here is limited to 1901/01/01 through 2999/12/31.
        txtDenYmd.orgMinValue = "1901/01/01"
        txtDenYmd.orgMaxValue = "2999/12/31"

        txtSimeYmd.orgMinValue = "1901/01/01"
        txtSimeYmd.orgMaxValue = "2999/12/31"

        txtTanCd.MaxLength = 4

        txtGotantou.MaxLength = 100

        txtChokusoCd.Format = gusrEditerCharSet_MstCd.Format
        txtChokusoCd.ImeMode = gusrEditerCharSet_MstCd.ImeMode

        txtChokusoCd.MaxLength = 14

        txtChokusoNm1.MaxLength = 100
        txtChokusoNm2.MaxLength = 100

        txtPostNo.MaxLength = 8

        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtAdr3.MaxLength = 100
        txtAdr4.MaxLength = 100

        txtTelNo.MaxLength = 20

        txtFaxNo.MaxLength = 20

        txtTikuCd.MaxLength = 4

        txtKenmei.MaxLength = 40

        ' The maximum 9999.9999 matches the four integer and four decimal digits set below.
        With txtRate
            .orgMinValue = 0D
            .orgMaxValue = 9999.9999D
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")     '//小数以下が表示桁になる
        End With

        txtTekiCd.MaxLength = 7
        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20

        ' Eleven integer digits and no decimals give a range of ±99999999999, the same bounds as
        ' the grid's amount style.
        With txtZeiSum
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")     '//小数以下が表示桁になる
        End With

        txtEditorYmd.orgMinValue = "1901/01/01"
        txtEditorYmd.orgMaxValue = "2999/12/31"

        Call InitChildCtrlAllowDrop(New Control() {grpKey})

        Call InitChildCtrlAllowDrop(New Control() {grpHd})

    End Sub

    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every item is added; only the full path reaches the 0 below.
        SetStaticCombo = -255
        Try
            PO_ErrMsg = ""
            With cboTaxProcFl
                .Items.Clear()
                ' The order of these items fixes their indexes, 0 to 3, which
                ' SetSelectedIndex_CboTaxProcFl depends on; reordering them would select the wrong
                ' entry.
                .AddList("支払時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With

            SetStaticCombo = 0

        Catch oExcept As Exception
            '　例外が発生した時の処理
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message() + vbCrLf + vbCrLf + _
                            method.GetMethod().ReflectedType.ToString + vbCrLf + _
                            method.GetMethod().Name

        End Try
    End Function

    ''' <summary>
    ''' Maps a tax-processing flag to the combo index by position rather than by the stored value.
    ''' Case Else sends Nasi and any other unmatched value to index 3.
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                cboTaxProcFl.SelectedIndex = 0
            Case FKDef.genmTaxProcFl.DenSoto
                cboTaxProcFl.SelectedIndex = 1
            Case FKDef.genmTaxProcFl.DenUti
                cboTaxProcFl.SelectedIndex = 2
            Case Else
                cboTaxProcFl.SelectedIndex = 3
        End Select
    End Sub

    ''' <summary>
    ''' Registers every named style the detail grid uses. Each helper returns a non-zero value on
    ''' failure and fills PO_ErrMsg, and Exit Function then leaves the result at -255 and skips the
    ''' remaining styles.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            '-------------------------------------------------
            '明細グリッドで作成する各列の書式をここで設定する
            '-------------------------------------------------
            'チェックボックス
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function

            'テキスト
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            'テキスト(中央寄せ)
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            'テキスト(右寄せ)
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function

            '年月日型
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function

            '金額型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '数量型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            ' Same bounds as the quantity style above, but with one flag turned off and
            ' LeadingZero.No.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function    '0非表示
            '数量SUR型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '数量JUR型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            '数量TANKA型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            '外貨単価型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            '外貨金額型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '配賦単価型
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_HAIFU_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function 'add h20.05.13 配賦単価表示修正

            ' Reached only after every style has been added successfully.
            SpdMakeNamedStyle = 0

        Catch oExcept As Exception
            '　例外が発生した時の処理
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message() + vbCrLf + vbCrLf + _
                            method.GetMethod().ReflectedType.ToString + vbCrLf + _
                            method.GetMethod().Name

        End Try
    End Function
#End Region

End Class
