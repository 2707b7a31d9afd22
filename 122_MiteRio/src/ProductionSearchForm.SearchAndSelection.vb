' Drives a search-and-pick screen over production records. The user fills in the search fields,
' and ErrCheck_Joken validates them and copies them into the shared FK03Prd.m_JokenFk03Prd.
' SearchData then has FK03Prd.MakeSqlRead_FK03Prd build m_sSql and starts bgwKnsk, which fills a
' fresh m_ds on a worker thread. SelectData maps grid rows back to m_ds.Tables(0) rows and puts
' them into FK03Prd.m_SansyoInfo.SelLst for the caller. DenpyoHyouji registers a separate program,
' launches it for the active row and hands follow-up work to bgwKick. Column widths go through an
' ini section keyed by column, and the height of the second search group comes from
' ShrinkJoken2Panel and is applied by DispJoken2.
Option Strict On

Partial Public Class ProductionSearchForm
    Inherits Form


    ''' <summary>
    ''' Keeps every visible column at least 5 pixels wide after the user drags a column edge. Each
    ''' ColumnWidthChangeExtents gives an inclusive FirstColumn..LastColumn range, so dragging a
    ''' multi-column selection fixes all of those columns at once. The same 5-pixel floor is used by
    ''' RestoreColWidth when it reads saved widths.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles ProductSpread.ColumnWidthChanged

        With spd1_Main

            '------------------------------------------------------------
            ' 可視列の最小列幅を5ピクセルに設定
            '------------------------------------------------------------
            For Each lObjChgRng As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
                ' Both bounds are inclusive. A range with FirstColumn = LastColumn = 4 checks only
                ' column 4.
                For iColIdx As Integer = lObjChgRng.FirstColumn To lObjChgRng.LastColumn
                    With .Columns(iColIdx)
                        ' Hidden columns are skipped, so a column hidden with width 0 keeps that
                        ' width.
                        If .Visible AndAlso .Width < 5 Then
                            .Width = 5
                        End If
                    End With
                Next
            Next
        End With

    End Sub

    ''' <summary>
    ''' Enter works like the select button, but only while btnSelect is enabled. SearchData disables
    ''' that button when no search could be started, so Enter does nothing after a failed search.
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles ProductSpread.KeyDown

        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled Then
            ' Marks the key as handled before selecting, so the grid does not also act on the
            ' Enter.
            e.Handled = True

            '------------------------------------------------------------
            ' 選択
            '------------------------------------------------------------
            SelectData()
            Exit Sub
        End If

    End Sub

    Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click

        '------------------------------------------------------------
        ' 伝票表示ボタンクリック
        '------------------------------------------------------------
        DenpyoHyouji()

    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click

        '------------------------------------------------------------
        ' 全選択ボタンクリック
        '------------------------------------------------------------
        SelectRowsAllOrNone(True)

    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click

        '------------------------------------------------------------
        ' 全解除ボタンクリック
        '------------------------------------------------------------
        SelectRowsAllOrNone(False)

    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

        '------------------------------------------------------------
        ' (ボタン)選択
        '------------------------------------------------------------
        SelectData()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        '------------------------------------------------------------
        ' 戻る
        '------------------------------------------------------------
        Me.Close()

    End Sub


    ''' <summary>
    ''' Sets the allowed ranges and input formats of the date and amount search boxes. The date
    ''' bounds use the same zero-padded year/month/day text layout that ErrCheck_Joken compares as
    ''' plain strings.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' The amount bounds ±99999999999 have 11 digits, which is the same number passed as the
        ' first argument of SetInputFields below. The literal is larger than Integer, so it is a
        ' Long constant.
        With txtDenpyoKin_Fr
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            '------------------------------------------------------------------------
            ' 初期化
            '------------------------------------------------------------------------
            .SetDisplayFields(0, ",")
            ' AllowDeleteToNull lets the user clear the box to empty text. ErrCheck_Joken treats
            ' empty text as "no bound", so only the other end of the amount range is then checked
            ' or passed on.
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

        With txtDenpyoKin_To
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

    End Sub


    '******************************************************************************
    '******************************************************************************
    '
    '           F U N C T I O N
    '
    '******************************************************************************
    '******************************************************************************

    '********************************************************************************
    '*  [処理  ] コントロールにショートカットを設定する
    '*  [引数  ]
    '*     (OUT)PO_ErrMsg   : エラーメッセージ
    '*  [戻り値] 0: OK, 0以外: エラー, -255: プログラムエラー
    '********************************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success and -255 if anything throws. PO_ErrMsg is always reset first, so
        ' callers can rely on it being empty on success.
        Const PROC_NAME As String = "SetShortcutsAll"
        Dim iReturn As Integer = -255
        Dim lstExceptionControls As New List(Of String)
        Try
            PO_ErrMsg = ""
            lstExceptionControls.Clear()
            lstExceptionControls.Add(Me.txtInpmanCd.Name)

            ' txtInpmanCd gets its shortcuts on its own here and is also put on the exception
            ' list. The form-wide SetShortcuts call that follows therefore does not set it a
            ' second time.
            CtlDef.SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, GcShortcut1, lstExceptionControls.ToArray(), True)

            iReturn = 0
        Catch ex As Exception
            ' The StackTrace is created inside the Catch, so frame 0 is this method and not the
            ' place inside a callee where the exception started. The message therefore names this
            ' class and method. The same pattern is used in every Catch in this file.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod.ReflectedType.ToString + vbCrLf +
                        st.GetMethod.Name
        End Try
        SetShortcutsAll = iReturn
    End Function


    '''' <summary>
    '''' 指定シートのカラムの幅を復元する
    '''' </summary>
    Private Sub RestoreColWidth()

        ' Reads the saved width of each of the 12 grid columns from the program's ini file and
        ' applies it. Problems are reported in a message box instead of being thrown to the
        ' caller.
        Dim strErrMsg As String = ""
        Dim strColWidth As String = ""

        Try
            '------------------------------------------------------------
            ' 【メインシート】
            '------------------------------------------------------------
            For lngColIdx As Integer = 0 To 11

                ' Column indexes 0 to 11 must line up with SaveColWidth and with the
                ' FK03Prd.colIdx_FK03Prd values used to build the keys.
                With spd1_Main.Columns(lngColIdx)

                    If .Visible Then
                        ' The key is "ColWidth_" plus the enum name of the column index, so a key
                        ' stays with its enum member even if the text shown in the header changes.
                        ' Hidden columns are not restored, although SaveColWidth writes them.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "ColWidth_" + CType(lngColIdx, FK03Prd.colIdx_FK03Prd).ToString, strColWidth) = C_NORMAL Then
                            ' Values that are not numeric or are below 5 are ignored and the
                            ' current width stays. For example, "3" or "abc" leave the column
                            ' unchanged, while "80" sets it to 80. A numeric string too large for
                            ' Integer throws and ends up in the message box.
                            If IsNumeric(strColWidth) AndAlso CInt(strColWidth) >= 5 Then
                                .Width = CInt(strColWidth)
                            End If
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod.ReflectedType.ToString + vbCrLf +
                        st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''' <summary>
    '''' 指定シートのカラム幅を保存する
    '''' </summary>
    Private Sub SaveColWidth()

        '------------------------------------------------------------
        ' 【メインシート】
        '------------------------------------------------------------
        For lngColIdx As Integer = 0 To 11
            ' Writes the width of all 12 columns, hidden ones included, under the same keys that
            ' RestoreColWidth reads. There is no Try here, so a failure goes to the caller.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "ColWidth_" + CType(lngColIdx, FK03Prd.colIdx_FK03Prd).ToString,
                             CStr(spd1_Main.Columns(lngColIdx).Width))
        Next

    End Sub


    '''' <summary>
    '''' 条件フレーム２の表示変更
    '''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        '------------------------------------------------------------
        ' 一覧を見やすくするため、条件２フレームを表示/非表示する
        '------------------------------------------------------------
        If PI_IsDisp Then
            ' Showing the panel enables it, makes it visible, grows grpJoken2 to
            ' m_nGrpJoken2Height_Disp and switches the button caption to the collapse sign. Hiding
            ' does the opposite. m_IsDispJoken2 records the state, and SearchData reads it before
            ' moving focus into the panel.
            With Me.pnlJoken2
                .Enabled = True
                .Visible = True
            End With

            ' m_nGrpJoken2Height_Disp is worked out by ShrinkJoken2Panel. If that has not run,
            ' whatever value the field already holds is used.
            grpJoken2.Height = m_nGrpJoken2Height_Disp

            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With Me.pnlJoken2
                .Enabled = False
                .Visible = False
            End With

            grpJoken2.Height = m_nGrpJoken2Height_Hide

            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub

    '********************************************************************************
    '*  抽出条件を初期化する
    '********************************************************************************
    Private Sub InitJoken()

        ' Resets every search field to its starting value. Defaults come from
        ' m_sSearchYmd_1_Def/_2_Def and m_InitialCond, and all other fields are blanked.
        Dim strErrMsg As String = ""

        Try
            ' 集計期間
            Me.txtDenYmd_Fr.Text = m_sSearchYmd_1_Def
            Me.txtDenYmd_To.Text = m_sSearchYmd_2_Def

            Me.txtDenNo_Fr.Text = ""
            Me.txtDenNo_To.Text = ""
            Me.txtJyuNo.Text = ""

            With Me.txtKanseihinCd
                ' Each code box runs CdCheck right after its text is set, so the box re-checks the
                ' new value rather than keeping the result for the old one.
                .Text = m_InitialCond.Default_KanseihinCd
                .CdCheck()
            End With

            Me.txtLastChgYmd_Fr.Text = ""


            ' Any setting other than Include selects the Declude radio button, so exactly one of
            ' the two always ends up checked.
            If m_InitialCond.Default_LogData = FK03Prd.genmFK03PrdInitialCond_LogData.Include Then
                Me.radLogData_Include.Checked = True
            Else
                Me.radLogData_Declude.Checked = True
            End If


            '------------------------------------------------------------
            ' 事業
            '------------------------------------------------------------
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' Selects the combo item that matches the login value FK01.gstrInpJigyou.
                ' Otherwise index 0 is used, and ErrCheck_Joken treats index 0 as "no filter"
                ' because it only reads an item when SelectedIndex > 0.
                FK04.FK04_GetComboSelectIndex(CObj(Me.cboJigyou), FK01.gstrInpJigyou, True, 0, 0)
            Else
                Me.cboJigyou.SelectedIndex = 0
            End If


            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With

            With txtTanCd
                .Text = ""
                .CdCheck()
            End With

            Me.txtBikou_Like.Text = ""
            Me.txtMemo_Like.Text = ""

            With txtHinCd
                .Text = ""
                .CdCheck()
            End With

            Me.txtHinNm_Like.Text = ""


            Me.txtLotNo.Text = ""
            Me.txtLotRenban.Text = ""


            Me.txtDenpyoKin_Fr.Text = ""
            Me.txtDenpyoKin_To.Text = ""
            ' Both mark boxes start checked, and each one becomes its own flag (MARK_on, MARK_off)
            ' in the search conditions.
            Me.chkMarkAri.Checked = True
            Me.chkMarkNasi.Checked = True

            '------------------------------------------------------------
            ' 入力者
            '------------------------------------------------------------
            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            '------------------------------------------------------------
            ' ソート指定
            '------------------------------------------------------------
            radSortField_ChgYmd.Checked = True
            ' The default sort is by the change-date field, descending. ErrCheck_Joken turns these
            ' radio buttons into SortField and SortAsc.
            radSortOrder_Desc.Checked = True
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod.ReflectedType.ToString + vbCrLf +
                        st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '''' <summary>
    '''' [伝票機能]に依存する表示設定
    '''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Const PROC_NAME As String = "DispSetting_By_DenpyoKinou"

        ' Does nothing beyond clearing PO_ErrMsg and returning 0.
        Dim iReturn As Integer = -255
        Try
            PO_ErrMsg = ""

            iReturn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod.ReflectedType.ToString + vbCrLf +
                        st.GetMethod.Name
        End Try

        DispSetting_By_DenpyoKinou = iReturn
    End Function


    '''' <summary>
    '''' 条件２のパネルに存在する子パネルが表示対象でないか否かにより、縮める
    '''' </summary>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        Const PROC_NAME As String = "ShrinkJoken2Panel"

        Dim iReturn As Integer = -255

        Dim objCtl As Control = New Control
        Dim objCtlPnl As Control = New Control
        Dim blnIsChildNotVisible As Boolean
        Dim nBottomMost As Integer = 0

        Try
            PO_ErrMsg = ""

            ' Only controls whose runtime type name is exactly "Panel" are looked at. A panel that
            ' has no visible child is disabled and given height 0, so it takes no vertical space.
            For Each objCtl In Me.pnlJoken2.Controls
                If objCtl.GetType.Name = "Panel" Then
                    blnIsChildNotVisible = False

                    ' The flag becomes True as soon as one visible child is found, despite its
                    ' name, and the search stops there. A panel with no children at all is
                    ' therefore collapsed too.
                    For Each objCtlPnl In objCtl.Controls
                        If objCtlPnl.Visible Then
                            blnIsChildNotVisible = True
                            Exit For
                        End If
                    Next

                    If Not blnIsChildNotVisible Then
                        With objCtl
                            .Enabled = False
                            .Height = 0
                        End With
                    End If
                End If
            Next

            ' The second pass finds the lowest bottom edge among the direct child panels.
            ' Collapsed panels still count through their Top.
            For Each objCtl In Me.pnlJoken2.Controls
                If objCtl.GetType.Name = "Panel" Then
                    With objCtl
                        If (.Top + .Height) > nBottomMost Then
                            nBottomMost = .Top + .Height
                        End If
                    End With
                End If
            Next objCtl

            ' For example, if the lowest panel has Top 100 and Height 40, nBottomMost is 140 and
            ' the shown group height becomes 164. The extra 24 pixels are added on top of the
            ' bottom edge.
            m_nGrpJoken2Height_Disp = nBottomMost + 24


            iReturn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod.ReflectedType.ToString + vbCrLf +
                        st.GetMethod.Name
        End Try

        ShrinkJoken2Panel = iReturn
    End Function


    '''' <summary>
    '''' 抽出条件のエラーチェック
    '''' </summary>
    '''' <param name="PO_FocusCtl">(OUT)フォーカスセット予定コントロール</param>
    '''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''' <returns>0:OK 0以外:NG</returns>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        Const PROC_NAME As String = "ErrCheck_Joken"

        Dim iReturn As Integer = -255

        Try
            ' Both outputs are cleared first. If a range check fails, PO_FocusCtl and PO_ErrMsg
            ' are set and Exit Try leaves iReturn at -255, so the caller sees a non-zero result
            ' with a message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' The code and text boxes are trimmed in place, so the user sees the trimmed values
            ' and the later checks and copies use them.
            With Me.txtKanseihinCd
                .Text = .Text.Trim
            End With

            With Me.txtBukaCd
                .Text = .Text.Trim
            End With

            With Me.txtTanCd
                .Text = .Text.Trim
            End With

            With Me.txtBikou_Like
                .Text = .Text.Trim
            End With

            With Me.txtMemo_Like
                .Text = .Text.Trim
            End With

            With Me.txtHinCd
                .Text = .Text.Trim
            End With

            With Me.txtHinNm_Like
                .Text = .Text.Trim
            End With

            With Me.txtInpmanCd
                .Text = .Text.Trim
            End With

            '''''''''''''''''''''''''''''''''''''''''''''''''
            '        日付の範囲複合チェック
            '''''''''''''''''''''''''''''''''''''''''''''''''

            '------------------------------------------------------------
            ' 伝票日付
            '------------------------------------------------------------
            If Trim(Me.txtDenYmd_Fr.Text) <> "" AndAlso Trim(Me.txtDenYmd_To.Text) <> "" Then
                ' Dates are compared as strings. This gives chronological order only because both
                ' boxes hold the same fixed, zero-padded layout, for example "1901/01/01" <
                ' "2999/12/31". The check runs only when both ends are filled, and on failure
                ' focus goes to the "To" box.
                If Me.txtDenYmd_Fr.Text > Me.txtDenYmd_To.Text Then
                    PO_ErrMsg = "伝票日付の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenYmd_To

                    ' Only the first failing range is reported. Later ranges are not checked until
                    ' this one is fixed.
                    Exit Try
                End If
            End If

            '------------------------------------------------------------
            ' 伝票No
            '------------------------------------------------------------
            If Me.txtDenNo_Fr.Text <> "" AndAlso Me.txtDenNo_To.Text <> "" Then
                ' The numbers are converted with CInt. Text that is not numeric, or is too large
                ' for Integer, throws and is reported through the Catch with iReturn still -255.
                If CInt(Me.txtDenNo_Fr.Text) > CInt(Me.txtDenNo_To.Text) Then
                    PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenNo_To

                    Exit Try
                End If
            End If

            '------------------------------------------------------------
            ' 伝票金額
            '------------------------------------------------------------
            If Me.txtDenpyoKin_Fr.Text <> "" AndAlso Me.txtDenpyoKin_To.Text <> "" Then
                ' Amounts are compared as Decimal, so the values typed with separators are
                ' compared by value. For example, "1,000" > "500" is caught here.
                If CDec(Me.txtDenpyoKin_Fr.Text) > CDec(Me.txtDenpyoKin_To.Text) Then
                    PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenpyoKin_To

                    Exit Try
                End If
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''
            '        Struct格納
            '''''''''''''''''''''''''''''''''''''''''''''''''
            Call FK03Prd.m_JokenFk03Prd.Initialize()

            ' Initialize runs first, so any field not set below keeps its cleared value. For
            ' example, JIGYOU_CD stays as initialized when the combo is at index 0. This shared
            ' structure is what FK03Prd.MakeSqlRead_FK03Prd reads in SearchData.
            With FK03Prd.m_JokenFk03Prd

                .DEN_NO_from = Me.txtDenNo_Fr.Text
                .DEN_NO_to = Me.txtDenNo_To.Text

                .DEN_YMD_from = Me.txtDenYmd_Fr.Text
                .DEN_YMD_to = Me.txtDenYmd_To.Text

                .KANSEIHIN_CD = Me.txtKanseihinCd.Text
                .JYU_NO = Me.txtJyuNo.Text

                .MEMO_Like = Me.txtMemo_Like.Text.Trim

                .LastChgYmd_from = Me.txtLastChgYmd_Fr.Text


                '------------------------------------------------------------
                ' 事業
                '------------------------------------------------------------
                If Me.cboJigyou.SelectedIndex > 0 Then
                    ' The code is taken from the selected item's Tag, not from its displayed text.
                    .JIGYOU_CD = Trim(CType(Me.cboJigyou.SelectedItem.Tag, String))
                End If

                .BUKA_CD = Trim(Me.txtBukaCd.Text)
                .TAN_CD = Trim(Me.txtTanCd.Text)

                .HIN_CD = Trim(Me.txtHinCd.Text)
                .HIN_NM1_like = Trim(Me.txtHinNm_Like.Text)

                .LOT_NO = Me.txtLotNo.Text.Trim
                .LOT_RENBAN = Me.txtLotRenban.Text.Trim

                ' MEMO_Like is set a second time here with the same trimmed memo text.
                .MEMO_Like = Trim(Me.txtMemo_Like.Text)
                .BIKOU_like = Trim(Me.txtBikou_Like.Text)

                .MARK_on = Me.chkMarkAri.Checked
                .MARK_off = Me.chkMarkNasi.Checked

                .TOTAL_KIN_from = Trim(Me.txtDenpyoKin_Fr.Text)
                .TOTAL_KIN_to = Trim(Me.txtDenpyoKin_To.Text)

                '------------------------------------------------------------
                ' 入力者
                '------------------------------------------------------------
                .INPMAN = Trim(Me.txtInpmanCd.Text)

                '------------------------------------------------------------
                ' 件数制限
                '------------------------------------------------------------
                If FK01.gunyDEN_SEARCH_TOP = 0 Then
                    ' A setting of 0 means no row limit. Any other value turns topN on, and
                    ' SearchData shows that limit in lblSrsrchTop.
                    .topN = False
                Else
                    .topN = True
                End If

                .LogData_Include = Me.radLogData_Include.Checked

                '------------------------------------------------------------
                ' ソートセット
                '------------------------------------------------------------
                If Me.radSortField_DenYmd.Checked Then
                    .SortField = FK03Prd.genmFK03PrdSort.DEN_YMD
                ElseIf Me.radSortField_ChgYmd.Checked Then
                    .SortField = FK03Prd.genmFK03PrdSort.CHG_YMD
                Else
                    ' If neither the voucher-date nor the change-date radio button is checked,
                    ' sorting falls back to DEN_NO.
                    .SortField = FK03Prd.genmFK03PrdSort.DEN_NO
                End If

                If Me.radSortOrder_Desc.Checked Then
                    .SortAsc = False
                Else
                    .SortAsc = True
                End If

            End With

            iReturn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod.ReflectedType.ToString + vbCrLf +
                        st.GetMethod.Name
        End Try

        ' A result of 0 means the conditions are valid and m_JokenFk03Prd is filled. Any other
        ' value means PO_ErrMsg is set, and PO_FocusCtl may point to the box to fix.
        ErrCheck_Joken = iReturn
    End Function


    '''' <summary>
    '''' データ抽出
    '''' </summary>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)


        Dim strErrMsg As String = ""
        Dim objFocusCtl As Control = Nothing
        Dim blnRetStarted As Boolean = False

        Try
            ' The whole form is disabled while a search is running. The Finally block enables it
            ' again only if the worker never started. Otherwise the form stays disabled after this
            ' method returns, while bgwKnsk runs.
            Me.Enabled = False

            ' When PI_RefreshOnly is True, the conditions are not checked and no new SQL is built.
            ' The existing m_sSql is run again, so a refresh repeats the last search with the rows
            ' as they are now.
            Me.m_RefreshOnly_On_Knsk = PI_RefreshOnly

            ' The grid is emptied before anything else, so old rows never stay on screen next to a
            ' new or failed search.
            Me.spd1_Main.RowCount = 0

            If Not Me.m_RefreshOnly_On_Knsk Then
                '-----------------------------------------------------------------------
                ' 抽出
                '-----------------------------------------------------------------------
                If ErrCheck_Joken(objFocusCtl, strErrMsg) <> 0 Then
                    ' Exit Sub still runs the Finally block, which re-enables the form, moves
                    ' focus to PO_FocusCtl and shows the message.
                    Exit Sub
                End If

                '------------------------------------------------------------
                ' ＳＱＬ作成
                '------------------------------------------------------------
                If FK03Prd.MakeSqlRead_FK03Prd(m_sSql, strErrMsg) <> 0 Then
                    Exit Sub
                End If
            End If

            ' The label shows the row limit with thousands separators, for example 1000 is shown
            ' as "1,000". It is blank when no limit is set.
            If FK01.gunyDEN_SEARCH_TOP = 0 Then
                Me.lblSrsrchTop.Text = ""
            Else
                Me.lblSrsrchTop.Text = "上位" & FK01.gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
            End If

            '------------------------------------------------------------
            ' データセットの生成
            '------------------------------------------------------------
            If Not Me.m_ds Is Nothing Then
                ' The old DataSet is disposed before a new empty one is made. bgwKnsk_DoWork fills
                ' this object on the worker thread, so it has to exist before RunWorkerAsync is
                ' called.
                Me.m_ds.Dispose()
                Me.m_ds = Nothing
            End If
            Me.m_ds = New DataSet

            '------------------------------------------------------------
            ' データ読み込み
            '------------------------------------------------------------
            Me.bgwKnsk.RunWorkerAsync()

            ' This is set only after RunWorkerAsync returns without throwing. It tells the Finally
            ' block to leave cleanup and re-enabling alone.
            blnRetStarted = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                            st.GetMethod.ReflectedType.ToString + vbCrLf +
                            st.GetMethod.Name
        Finally
            If Not blnRetStarted Then
                '-----------------------------------------------------------------------
                ' ＢＧＷ起動せず
                '-----------------------------------------------------------------------
                Try
                    Me.spd1_Main.RowCount = 0
                    ' When no worker started, the dataset and SQL are cleared and the select
                    ' button is disabled. SelectData and DenpyoHyouji then find no rows, and Enter
                    ' in the grid is ignored.
                    Me.m_ds = Nothing
                    Me.m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                    '以降の処理は継続
                End Try

                ' The form must be enabled again before Focus is called, because a disabled form
                ' cannot take focus.
                Me.Enabled = True

                Try
                    If Not objFocusCtl Is Nothing Then
                        ' The first 9 characters of the parent's name are compared with
                        ' "pnlJoken2". If they match and that panel is hidden, it is shown first
                        ' so the error field can be seen. A parent name shorter than 9 characters
                        ' throws, and the empty Catch skips moving the focus.
                        If objFocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                            If Not Me.m_IsDispJoken2 Then
                                Call DispJoken2(True)
                            End If
                        End If

                        ' Focus is given only to enabled controls. Controls inside a panel
                        ' collapsed by ShrinkJoken2Panel are disabled and are skipped.
                        If objFocusCtl.Enabled Then
                            objFocusCtl.Focus()
                        End If
                    End If
                    objFocusCtl = Nothing
                Catch ex As Exception
                    '以降の処理は継続（ただし、フォーカス移動など失敗してる可能性あり）
                End Try

                If Not strErrMsg = "" Then
                    MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub


    '''' <summary>
    '''' 行データの全選択、全解除
    '''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim strErrMsg As String = ""

        Try
            With Me.spd1_Main
                If PI_Select Then
                    ' Selecting all clears the current selection first, then adds one range
                    ' covering rows 0..RowCount-1 and every column. With an empty grid it ends
                    ' with no selection.
                    .Models.Selection.ClearSelection()

                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                            st.GetMethod.ReflectedType.ToString + vbCrLf +
                            st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '''' <summary>
    '''' データグリッドで選択された行の値を戻り値にセットする
    '''' </summary>
    Private Sub SelectData()

        Dim strErrMsg As String = ""
        Dim sgtSelRow As FK03Prd.ProductionRecord = Nothing

        Try
            '-----------------------------------------------------------------------
            ' リストクリア
            '-----------------------------------------------------------------------
            FK03Prd.m_SansyoInfo.SelLst.Clear()

            ' When multi-select is allowed, the rows come from every selection range. Otherwise
            ' only the active row is used. Both paths first clear SelLst and leave without closing
            ' when there is no data.
            If Me.m_InitialCond.CanMultiSelect Then
                '-----------------------------------------------------------------------
                ' 複数選択
                '-----------------------------------------------------------------------
                If Me.m_ds Is Nothing Then
                    Exit Sub
                ElseIf Me.m_ds.Tables.Count = 0 Then
                    Exit Sub
                ElseIf Me.m_ds.Tables(0).Rows.Count = 0 Then
                    Exit Sub
                ElseIf spd1_Main.SelectionCount = 0 Then
                    Exit Sub
                End If

                ' A grid row index is used directly as the row index into m_ds.Tables(0). The grid
                ' must therefore show the table rows in the same order.
                Dim objSelectedRngs() As FarPoint.Win.Spread.Model.CellRange =
                    Me.spd1_Main.GetSelections()

                For iRngIdx As Integer = 0 To objSelectedRngs.Length - 1
                    Dim objSelRng_Nth As FarPoint.Win.Spread.Model.CellRange =
                        objSelectedRngs(iRngIdx)

                    ' Each range covers rows Row to Row+RowCount-1 inclusive. For example, Row 2
                    ' with RowCount 3 adds rows 2, 3 and 4. A row covered by two ranges is added
                    ' once for each range.
                    For iRow As Integer = objSelRng_Nth.Row To objSelRng_Nth.Row + objSelRng_Nth.RowCount - 1
                        ' FK03Prd.SetToStruct fills sgtSelRow from the DataRow, and the record is
                        ' then appended to SelLst.
                        Call FK03Prd.SetToStruct(Me.m_ds.Tables(0).Rows(iRow), sgtSelRow)

                        FK03Prd.m_SansyoInfo.SelLst.Add(sgtSelRow)
                    Next
                Next
            Else

                '-----------------------------------------------------------------------
                ' 単一選択
                '-----------------------------------------------------------------------
                If Me.m_ds Is Nothing Then
                    Exit Sub
                ElseIf Me.m_ds.Tables.Count = 0 Then
                    Exit Sub
                ElseIf Me.m_ds.Tables(0).Rows.Count = 0 Then
                    Exit Sub
                ElseIf spd1_Main.ActiveRowIndex < 0 Then
                    Exit Sub
                End If


                ' Only the active row is taken, and the selection highlight is ignored here.
                Call FK03Prd.SetToStruct(Me.m_ds.Tables(0).Rows(Me.spd1_Main.ActiveRowIndex), sgtSelRow)

                FK03Prd.m_SansyoInfo.SelLst.Add(sgtSelRow)
            End If

            If FK03Prd.m_SansyoInfo.SelLst.Count > 0 Then
                '------------------------------------------------------------
                ' 1件以上選択されていたら、画面で選択されたとみなす
                '------------------------------------------------------------
                FK03Prd.m_SansyoInfo.IsSelected = True
                ' IsSelected is set before Close, so the caller can tell a real pick apart from
                ' closing the form with btnCancel or the window's close button.
                Me.Close()
            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                            st.GetMethod.ReflectedType.ToString + vbCrLf +
                            st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    Private Sub DenpyoHyouji()

        Dim strErrMsg As String = ""
        Dim nRet As Integer
        Dim strDataNo As String = ""
        Dim strPgPath As String = ""
        Dim strArg As String = ""

        Dim strKidoPgId As String = ""
        Dim strKidoPgNm As String = ""
        Dim blnEntry_PGID As Boolean = False
        Dim blnKickedStarted As Boolean = False
        Dim blnRetStarted As Boolean = False

        Try
            ' Opens the detail program for the active row. The form is disabled until the launch
            ' fails or bgwKick starts. The row checks below leave through the Finally block, which
            ' enables the form again.
            Me.Enabled = False

            '------------------------------------------------------------------------
            ' データ範囲内か
            '------------------------------------------------------------------------
            If Me.m_ds Is Nothing Then
                Exit Sub
            ElseIf Me.m_ds.Tables.Count = 0 Then
                Exit Sub
            ElseIf Me.m_ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            ElseIf spd1_Main.ActiveRowIndex < 0 Then
                Exit Sub
            End If

            '------------------------------------------------------------------------
            ' 伝票No取得
            '------------------------------------------------------------------------
            strDataNo = CStr(Me.m_ds.Tables(0).Rows(Me.spd1_Main.ActiveRowIndex).Item("DATA_NO"))

            '------------------------------------------------------------
            ' 引数文字列作成
            '------------------------------------------------------------
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_PRDDSP_EXENAME, strPgPath)

            ' The arguments are joined with single spaces in a fixed order. The fifth one is
            ' always 0 and the last one is the row's DATA_NO.
            strArg =
                FK01.gstrKaiCd + " " +
                FK01.gstrInpMan + " " +
                FK01.gstrTanmatu + " " +
                FK01.gstrTanmatuName + " " +
                CStr(0) + " " +
                strDataNo

            '------------------------------------------------------------------------------------------------------------------------------------------------
            ' 起動チェック
            '------------------------------------------------------------------------------------------------------------------------------------------------
            If Me.CheckHyojiPG(C_PRDDSP_PGID, "生産参照", "詳細表示", strErrMsg) <> 0 Then
                '------------------------------------------------------------
                ' 異常
                '------------------------------------------------------------
                Exit Sub
            End If

            '-----------------------------------------
            '自画面以外をアクティブにする
            '-----------------------------------------
            If FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            '-------------------------------------------------------------------
            '他PCの起動状況チェック
            '-------------------------------------------------------------------
            nRet = FK01.FK01_FncEntry_PGID(C_PRDDSP_PGID, strKidoPgId, strKidoPgNm, strErrMsg, False)

            ' A positive result means another terminal already runs the program, and the message
            ' uses the name returned in strKidoPgNm. A negative result keeps the message set by
            ' FK01_FncEntry_PGID.
            If nRet <> 0 Then
                If nRet > 0 Then
                    strErrMsg = "他の端末で 『" + strKidoPgNm + "』 が起動されているため、" + vbCrLf +
                                  "この端末で 『生産参照』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' From this point the program ID is registered. If the launch then fails, the Finally
            ' block has to clear the registration again with FK01_FncClear_PGID.
            blnEntry_PGID = True

            '------------------------------------------------------------
            ' 生産参照起動
            '------------------------------------------------------------
            If System.Diagnostics.Process.Start(strPgPath, strArg) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started. This is treated
                ' as a failed launch, so the registration is cleared.
                strErrMsg = "『生産参照』の起動に失敗しました。"
                Exit Sub
            End If

            blnKickedStarted = True

            '------------------------------------------------------------
            ' 起動した経緯で元帳の起動管理をクリアする
            '------------------------------------------------------------
            Me.bgwKick.RunWorkerAsync()
            ' After bgwKick starts, the Finally block does nothing. The form stays disabled here
            ' and the registration is not cleared.
            blnRetStarted = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                            st.GetMethod.ReflectedType.ToString + vbCrLf +
                            st.GetMethod.Name
        Finally
            ' Cleanup runs only on the paths where bgwKick did not start. The form is brought back
            ' to the front and enabled, and any error is shown before the registration is cleared.
            If Not blnRetStarted Then

                '------------------------------------------------------------
                ' 自画面以外をアクティブにする
                '------------------------------------------------------------
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' The registration is cleared only if it was made and the process was not
                ' launched. A failed clear shows a second message box.
                If blnEntry_PGID AndAlso Not blnKickedStarted Then
                    '------------------------------------------------------------
                    ' 起動管理クリア
                    '------------------------------------------------------------
                    nRet = FK01.FK01_FncClear_PGID(Me.C_PRDDSP_PGID, strErrMsg)
                    If nRet <> 0 Then
                        MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            End If
        End Try

    End Sub


    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            ' This runs on the worker thread. The result starts as Err, so an exception or an
            ' unexpected return code leaves Err with m_sBgErrMsg set. Only Ok and Inv are passed
            ' through as they are.
            e.Result = Com01Def.Com01Err.Err
            Me.m_sBgErrMsg = ""
            ' ExecuteAdapter runs m_sSql into the DataSet that SearchData created, using the
            ' shared FK01.gcnnMain connection.
            Select Case FK01.gcnnMain.ExecuteAdapter(Me.m_sSql, Me.m_ds, "")
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv

                Case Else
                    Me.m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The error text is kept in m_sBgErrMsg and not shown here, because this code is not
            ' on the UI thread.
            m_sBgErrMsg = ex.Message + vbCrLf + vbCrLf +
                          st.GetMethod.ReflectedType.ToString + vbCrLf +
                          st.GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

End Class
