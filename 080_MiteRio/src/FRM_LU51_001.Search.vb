' Builds the order-number cost report: it sets up the two-sheet spread grid, checks the
' order-number and order-date ranges, gathers cost data into a DataSet and hands it to the summary
' or detail display. btnSearch_Click drives the flow: FncErrCheck, an operation log entry, a
' progress form in m_frmSyori, GetGenkaData, then ShowData_Gokei or ShowData_Meisai depending on
' m_Joken.Tyohyo. GetGenkaData copies the screen criteria into the shared m_Joken and fills m_ds
' with JYU_NO, JYU or URI, SIR, SYUKKO, PRD and a merged GENKA table, which the search handler
' then tests for empty results. The functions return -255 until they reach their success line and
' set 0, and they show their own message boxes, so callers simply stop on a negative result.
' btnSyosai_Click fills m_Joken, opens FRM_LU51_002 modally and reruns the search when that dialog
' returns OK.
Imports System.Reflection

Partial Public Class FRM_LU51_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Configures spdMain before use and returns 0 on success or -255 on failure. If a SpdComm call
    ''' returns nonzero the function exits early, and any text left in strErrMsg, by that call or by
    ''' the Catch block, is shown in Finally.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        SetSpdDefine = -255
        Try
            With Me.spdMain
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

                SpdComm.SetFocusIndicator(Me.spdMain)
                SpdComm.ChangeInputmap(Me.spdMain)

                ' Sheets 0 and 1 are configured the same way; if spdMain has fewer than two
                ' sheets, the indexer throws and the Catch block reports it.
                For ii As Integer = 0 To 1
                    .Sheets(ii).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    .Sheets(ii).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                    .Sheets(ii).RowHeader.Visible = False
                Next

                If SpdComm.AddNamedStyle_Text(Me.spdMain,
                                          C_STYLENAME_TEXT,
                                          strErrMsg,
                                          255,
                                          True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

                If SpdComm.AddNamedStyle_Text(Me.spdMain,
                                          C_STYLENAME_TEXT_RIGHT,
                                          strErrMsg,
                                          255,
                                          True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

                ' The three currency styles differ in range: C_STYLENAME_SUR allows ±9,999,999,
                ' C_STYLENAME_TANKA ±999,999,999 and C_STYLENAME_KIN ±99,999,999,999,999. The
                ' third argument comes from FK01 settings for the first two and is fixed at 0 for
                ' KIN.
                If SpdComm.AddNamedStyle_Currency(Me.spdMain,
                                                      C_STYLENAME_SUR,
                                                      FK01.gKetaSUR_SYOSU_DISP,
                                                      -9999999,
                                                      9999999,
                                                      True,
                                                      strErrMsg,
                                                      True,
                                                      True,
                                                      True,
                                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                      FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Function
                If SpdComm.AddNamedStyle_Currency(Me.spdMain,
                                                      C_STYLENAME_TANKA,
                                                      FK01.gKetaTANKA_SYOSU_DISP,
                                                      -999999999,
                                                      999999999,
                                                      True,
                                                      strErrMsg,
                                                      True,
                                                      True,
                                                      True,
                                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                      FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Function
                If SpdComm.AddNamedStyle_Currency(Me.spdMain,
                                                      C_STYLENAME_KIN,
                                                      0,
                                                      -99999999999999,
                                                      99999999999999,
                                                      True,
                                                      strErrMsg,
                                                      True,
                                                      True,
                                                      True,
                                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                      FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Function

                ' Gives the column headers of sheet 1, columns 9 through 16 (eight columns), a
                ' light-blue background.
                For ii As Integer = 9 To 16
                    .Sheets(1).ColumnHeader.Columns(ii).BackColor = FK01.gcolorLightBlue
                Next

                ' Hides column 0 of sheet 0 and columns 0 to 3 of sheet 1 from view.
                .Sheets(0).Columns(0).Visible = False
                .Sheets(1).Columns(0).Visible = False
                .Sheets(1).Columns(1).Visible = False
                .Sheets(1).Columns(2).Visible = False
                .Sheets(1).Columns(3).Visible = False
            End With
            SetSpdDefine = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that builds it, so the message names this
            ' class and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function



    ''' <summary>
    ''' Stores the current criteria in m_Joken before creating FRM_LU51_002 and showing it modally.
    ''' When that dialog returns OK, the same search as the Search button runs.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frmCallChild As FRM_LU51_002 = Nothing
        Try

            ' Select Case True takes the first checked radio button. The two line-number report
            ' types also clear NouhinKanno and the SumiYmd range. If no button is checked, Tyohyo
            ' keeps its previous value.
            Select Case True
                Case radJyuNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei
                Case radJyuNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai
                Case radJyuLineNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""

                Case radJyuLineNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""

            End Select

            ' The order numbers are stored as typed here. GetGenkaData later overwrites them with
            ' the nine-wide, right-aligned form.
            m_Joken.JyuNoFr = txtJyuNoFr.Text
            m_Joken.JyuNoTo = txtJyuNoTo.Text
            m_Joken.JyuYmdFr = txtJyuYmdFr.Text.Trim
            m_Joken.JyuYmdTo = txtJyuYmdTo.Text.Trim
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.HinCd = txtHinCd.Text


            frmCallChild = New FRM_LU51_002
            If frmCallChild.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ' GetGenkaData re-reads the screen into m_Joken. Fields it does not set, such as
            ' UriTiahi, keep whatever value m_Joken already holds.
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' Re-enables the form in case the exception happened while the search it called had
            ' disabled it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs whether or not the dialog returned OK, because a form shown with ShowDialog is
            ' not disposed when it closes.
            If frmCallChild Is Nothing = False Then
                frmCallChild.Dispose()
                frmCallChild = Nothing
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Disables the form and shows a wait cursor for the whole search. Every Exit Sub still passes
    ''' through Finally, which closes any open progress form and re-enables the form.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            ' FncErrCheck has already shown its message and restored the form, so leaving with
            ' strErrMsg empty avoids a second message box.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            Select Case True
                Case radJyuNoGokei.Checked
                    ' The log text combines the checked radio button's caption with the raw
                    ' order-number and order-date range text.
                    FK01_WriteOpeLog("集計", radJyuNoGokei.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
                Case radJyuNoMeisai.Checked
                    FK01_WriteOpeLog("集計", radJyuNoMeisai.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
                Case radJyuLineNoGokei.Checked
                    FK01_WriteOpeLog("集計", radJyuLineNoGokei.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
                Case radJyuLineNoMeisai.Checked
                    FK01_WriteOpeLog("集計", radJyuLineNoMeisai.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
            End Select


            spdMain.Visible = False
            ' The three labels name the steps the progress form shows: building work table 1,
            ' fetching data and displaying data.
            m_frmSyori = New FRM_COM09_001(Me, True,
                                           New String() {"ワーク１作成中",
                                                         "データ取得中",
                                                         "データ表示中"})


            m_frmSyori.SetBarValue(1, 0, 0)

            If GetGenkaData() < 0 Then
                Exit Sub
            End If
            ' Two empty checks apply. First, no order numbers found. Second, the source table (URI
            ' when UriTiahi is True, JYU otherwise) and GENKA are both empty. For example, with
            ' UriTiahi False, 0 JYU rows and 5 GENKA rows, the search continues.
            If m_ds.Tables("JYU_NO").Rows.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If
            If (m_Joken.UriTiahi = False AndAlso (m_ds.Tables("JYU").Rows.Count = 0 And
                m_ds.Tables("GENKA").Rows.Count = 0)) Or
               (m_Joken.UriTiahi = True AndAlso (m_ds.Tables("URI").Rows.Count = 0 And
                m_ds.Tables("GENKA").Rows.Count = 0)) Then
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            ' Both summary report types use ShowData_Gokei. JyuNoMeisai and JyuLineNoMeisai fall
            ' to ShowData_Meisai.
            If m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei Or
                m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                '受注No別原価表　表示
                If ShowData_Gokei() < 0 Then
                    Exit Sub
                End If
            Else
                '受注No別原価表　表示
                If ShowData_Meisai() < 0 Then
                    Exit Sub
                End If
            End If

            spdMain.Visible = True

            m_frmSyori.CountUp(3)

            ' DoEvents lets the progress form process a pending cancel click before CancelClicked
            ' is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' Showing cell (0,1) at top-left first scrolls the sheet to its origin. Moving back to
            ' (0,0) with Nearest then places the active cell without scrolling further.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)


            FK01_FncToTopGamen(Me.Handle, strErrMsg)

            ' Closing and clearing m_frmSyori here means the cleanup block in Finally skips it on
            ' the success path.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Switching to display mode is reached only after the data has been shown and no
            ' cancel was requested.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The inner Try ignores errors from closing the progress form so the form is still
            ' re-enabled and any message is still shown.
            Try
                If m_frmSyori Is Nothing = False Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when both ranges are in order. Otherwise it focuses the offending To box, restores
    ''' the form, shows the message and returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""

        FncErrCheck = -255
        Try
            '受注No
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                ' Both values are right-aligned to nine characters before the string comparison,
                ' so shorter numbers sort first. For example, "99" and "100" become "       99"
                ' and "      100", and the space sorts below "1". Values longer than nine
                ' characters are not padded.
                If String.Format("{0, " & CStr(9) & "}", txtJyuNoFr.Text) > String.Format("{0, " & CStr(9) & "}", txtJyuNoTo.Text) Then
                    Me.ActiveControl = txtJyuNoTo
                    strErrMsg = "受注Noの範囲指定が不正です"
                    GoTo Exit_path
                End If
            End If

            '受注年月日
            If Trim(txtJyuYmdFr.Text) <> "" And Trim(txtJyuYmdTo.Text) <> "" Then
                ' The dates are compared as text without trimming, so the order is correct only
                ' when both boxes use the same fixed-width, year-first format.
                If txtJyuYmdFr.Text > txtJyuYmdTo.Text Then
                    Me.ActiveControl = txtJyuYmdTo
                    strErrMsg = "受注日の範囲指定が不正です"
                    GoTo Exit_path
                End If
            End If

            FncErrCheck = 0
            GoTo Exit_path

' Clearing strErrMsg after the message box keeps Finally from showing it a second time. The form
' is re-enabled here because btnSearch_Click disabled it before calling.
Exit_path:
            If strErrMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills m_Joken from the screen, builds work table 1, then loads a fresh m_ds and merges the
    ''' cost tables into GENKA. A cancel at any checkpoint sets a message and leaves the result at
    ''' -255.
    ''' </summary>
    Private Function GetGenkaData() As Integer
        Dim strErrMsg As String = ""

        GetGenkaData = -255
        Try
            Select Case True
                Case radJyuNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei
                Case radJyuNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai
                Case radJyuLineNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""

                Case radJyuLineNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""

            End Select
            ' Uses the same nine-wide right alignment as FncErrCheck. An empty box becomes nine
            ' spaces, not an empty string.
            m_Joken.JyuNoFr = String.Format("{0, " & CStr(9) & "}", txtJyuNoFr.Text)
            m_Joken.JyuNoTo = String.Format("{0, " & CStr(9) & "}", txtJyuNoTo.Text)
            m_Joken.JyuYmdFr = txtJyuYmdFr.Text.Trim
            m_Joken.JyuYmdTo = txtJyuYmdTo.Text.Trim
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.HinCd = txtHinCd.Text
            ' Needs a selected item in cboJigyou. With no selection, SelectedItem is Nothing and
            ' the resulting exception is reported by the Catch block.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            '「ワーク１」ＤＴ 作成
            If FncMakeWkTbl_1(strErrMsg) <> 0 Then
                Exit Function
            End If

            m_frmSyori.SetBarValue(3, 0, 0)

            ' Each search starts from a new DataSet. A reused one would already hold a GENKA
            ' table, and Tables.Add would reject the duplicate name.
            If m_ds Is Nothing = False Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            '受注Noを取得
            If GetJyuNo(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(1)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Function
            End If


            ' UriTiahi decides whether URI or JYU rows are loaded. btnSearch_Click checks the
            ' matching table for the empty case.
            If m_Joken.UriTiahi Then
                '売上データに存在するもの
                If GetData_Uri(m_ds, strErrMsg) < 0 Then
                    Exit Function
                End If
            Else
                '受注データに存在するもの
                If GetData_Jyu(m_ds, strErrMsg) < 0 Then
                    Exit Function
                End If

            End If

            m_frmSyori.CountUp(1)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '仕入処理
            If GetData_Sir(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If
            '出庫データ
            If GetData_Syukko(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If
            '生産データ
            If GetData_Prd(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            ' GENKA starts as a copy of SIR's schema and rows, and SYUKKO and PRD rows are
            ' appended with ImportRow, which fills columns by name. For example, 10 SIR, 3 SYUKKO
            ' and 2 PRD rows give 15 GENKA rows.
            Dim dtTmp As New DataTable
            dtTmp = New DataView(m_ds.Tables("SIR")).ToTable
            dtTmp.TableName = "GENKA"

            For ii As Integer = 0 To m_ds.Tables("SYUKKO").Rows.Count - 1
                dtTmp.ImportRow(m_ds.Tables("SYUKKO").Rows(ii))
            Next
            For ii As Integer = 0 To m_ds.Tables("PRD").Rows.Count - 1
                dtTmp.ImportRow(m_ds.Tables("PRD").Rows(ii))
            Next
            m_ds.Tables.Add(dtTmp)


            m_frmSyori.CountUp(1)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Function
            End If

            GetGenkaData = 0

            GoTo Exit_path

Exit_path:


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' Shows the text set by a failed helper call, a cancel or the Catch block.
            ' btnSearch_Click then exits with its own message empty.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


End Class
