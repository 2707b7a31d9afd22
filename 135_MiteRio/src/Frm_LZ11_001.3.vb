' Runs the stock list search. It validates the period and product-code range, loads aggregated
' stock data and optional grouping data into form-level datasets, and hands them to ShowData to
' fill the spreadsheet. btnSearch_Click calls FncErrCheck, then GetZanItiranData, then ShowData,
' and stops at the first negative result; each of these shows its own message. The progress form
' m_frmSyori is created in the click handler before GetZanItiranData, which drives it.
' GetZaikoGroup reads m_ds and m_dsGroup as loaded by GetZanItiranData and returns the rows for
' one group row, sorted by the settings in m_Joken.
Partial Public Class FRM_LZ11_001
    Inherits FRM_COM01_001

#Region "イベント"
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' The Finally block shows this only when it is non-empty. It is set only by an unexpected
        ' exception here, because the called functions display their own messages.
        Dim w_ErrMsg As String = ""

        Dim i As Integer
        Dim w_Frm As Form
        Dim l As IntPtr

        Try
            ' Disabling the form blocks a second click while the search runs. Finally restores the
            ' form and cursor on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If FncErrCheck() < 0 Then
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("集計", "期間: " &
                                          Me.txtYmdFr.Text &
                                          " ～ " &
                                          Me.txtYmdTo.Text &
                                          ", 商品コード: " &
                                          Me.txtHinCdFr.Text &
                                          " ～ " &
                                          Me.txtHinCdTo.Text)

            'シート数クリア
            Me.spdMain.Visible = False

            '初期状態(スプシ)のシートを残し、２シート目から後ろを削除
            For i = 1 To Me.spdMain.Sheets.Count - 1
                ' Index 1 is always removed because the sheets shift down after each removal. With
                ' 4 sheets the bound is evaluated once as 3, so three removals leave only sheet 0.
                Me.spdMain.Sheets.RemoveAt(1)
            Next

            w_Frm = Me
            ' This must exist before GetZanItiranData, which calls SetBarValue, CountUp and
            ' CancelClicked on it.
            m_frmSyori = New FRM_COM09_001(w_Frm, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If m_mode = MyMode.Hyoji Then SubChangeMode(MyMode.Init)

            'データ取得処理
            If GetZanItiranData() < 0 Then
                Exit Try
            End If

            If ShowData() < 0 Then
                Exit Try
            End If

            ' More than one sheet means ShowData added result sheets. The first one is scrolled to
            ' its top-left corner before the active cell is put on cell 0,0.
            If Me.spdMain.Sheets.Count > 1 Then
                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(1)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                ' With no result sheets, the kept initial sheet is made visible and active again.
                Me.spdMain.Sheets(0).Visible = True
                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(0)
            End If

            Me.spdMain.Visible = True

            l = Me.Handle
            FK01.FK01_FncToTopGamen(l, w_ErrMsg)

            ' Setting this to Nothing on success makes the Finally block skip its own close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Display mode is entered only when every step succeeded.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception

            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and method.
            Dim stF1 As StackFrame = New StackTrace().GetFrame(0)

            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf & stF1.GetMethod.ReflectedType.ToString & vbCrLf & stF1.GetMethod.Name

        Finally
            Try
                ' This runs only when the Try block exited early or threw, because the success
                ' path has already cleared m_frmSyori.
                If m_frmSyori IsNot Nothing Then
                    l = Me.Handle
                    FK01.FK01_FncToTopGamen(l, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Function FncErrCheck() As Integer

        Dim w_ErrMsg As String = ""

        ' -255 is returned whenever a message was shown or an exception occurred; 0 means the
        ' input is valid.
        FncErrCheck = -255

        Try
            'チェック
            If Trim(Me.txtYmdFr.Text) = "" Then
                '基本
                Me.ActiveControl = Me.txtYmdFr
                w_ErrMsg = "期間を指定してください"

            ElseIf Trim(Me.txtYmdTo.Text) = "" Then
                Me.ActiveControl = Me.txtYmdTo
                w_ErrMsg = "期間を指定してください"

            ElseIf Trim(Me.txtYmdFr.Text) < FK01.gunyZAIKO_KAISI_YMD Then
                Me.ActiveControl = Me.txtYmdFr
                w_ErrMsg = "在庫開始日：" & Com06.Com06_DayFmt(FK01.gunyZAIKO_KAISI_YMD) & " 移行の日付を指定してください"

            ElseIf Trim(Me.txtHinCdFr.Text) <> "" And Trim(Me.txtHinCdTo.Text) <> "" Then
                If Me.txtHinCdFr.Text > Me.txtHinCdTo.Text Then
                    Me.ActiveControl = Me.txtHinCdFr
                    w_ErrMsg = "商品の範囲指定が不正です"
                Else
                    Return 0
                End If

            Else
                Return 0
            End If

            ' This is reached only after a validation failure. The message is shown here and then
            ' cleared so Finally does not show it a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(w_ErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            w_ErrMsg = ""

        Catch ex As Exception

            Dim stF1 As StackFrame = New StackTrace().GetFrame(0)

            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf & stF1.GetMethod.ReflectedType.ToString & vbCrLf & stF1.GetMethod.Name

        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


#End Region

#Region "印刷用データ作成"
    ''' <summary>在庫一覧データ（マスタからデータを集計する）</summary>
    ''' <remarks></remarks>
    Private Function GetZanItiranData() As Integer

        Dim w_ErrMsg As String = ""

        ' -255 stays the result on data failure, on cancel and on exception.
        GetZanItiranData = -255

        Try

            m_frmSyori.SetBarValue(1, 0, 0)
            'パラメータ設定
            With m_Joken
                .KikanFr = Me.txtYmdFr.Text
                .KikanTo = Me.txtYmdTo.Text
                ' The combo's item order must match the TyohyoSyu enum, because the selected index
                ' is cast straight to it.
                .Tyohyo = CType(Me.cboTyohyo.SelectedIndex, MDL_LZ11_001.TyohyoSyu)
                If chkLotFl_Fukumu.Checked Then
                    .LotFlFukumu = True
                Else
                    .LotFlFukumu = False
                End If
                .SoukoCd = Trim(Me.txtSoukoCd.Text)
                .HinCdFr = Trim(Me.txtHinCdFr.Text)
                .HinCdTo = Trim(Me.txtHinCdTo.Text)
                .LotAimai = Me.txtLotNo_Aimai.Text
                .SellByYmd_Fr = Trim(Me.txtSellByYmd_Fr.Text)
                .SellByYmd_To = Trim(Me.txtSellByYmd_To.Text)
            End With

            ' Results from the previous search are disposed before new datasets are created.
            If m_ds Is Nothing = False Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            If m_dsSouko Is Nothing = False Then
                m_dsSouko.Dispose()
                m_dsSouko = Nothing
            End If

            If m_dsGroup Is Nothing = False Then
                m_dsGroup.Dispose()
                m_dsGroup = Nothing
            End If

            m_ds = New DataSet
            m_dsSouko = New DataSet

            Dim w_Msg As String = ""

            ' On a negative result, w_ErrMsg carries the message and Finally shows it.
            If MDL_LZ11_001.GetData(m_ds, w_Msg, w_ErrMsg) < 0 Then
                Exit Try
            End If

            ' Grouping data is loaded only when a page break by warehouse or product class is set.
            ' GetZaikoGroup tests the same condition, so it reads m_dsGroup only when that dataset
            ' was loaded.
            If m_Joken.KaiPage_Souko <> 0 Or m_Joken.KaiPage_Hinbnr <> 0 Then
                'グルーピング情報も取得する
                m_dsGroup = New DataSet
                If MDL_LZ11_001.GetBunrui(w_Msg, m_dsGroup, w_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            '終了時
            m_frmSyori.CountUp(0)

            ' DoEvents lets a pending click on the cancel button be processed before CancelClicked
            ' is read.
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                '中止ボタンが押された
                w_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            Return 0

        Catch ex As Exception

            Dim stF1 As StackFrame = New StackTrace().GetFrame(0)

            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf & stF1.GetMethod.ReflectedType.ToString & vbCrLf & stF1.GetMethod.Name

        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>集計したデータ（m_ds）から該当する行を返す</summary>
    ''' <remarks></remarks>
    Private Function GetZaikoGroup(ByVal PI_GroupRow As Integer, ByRef PO_dr() As DataRow) As Integer

        Dim w_ErrMsg As String = ""

        GetZaikoGroup = -255

        Dim w_Sort As String = ""

        Try
            ' The sort key is built up step by step. With both page breaks set and a lot report it
            ' is "SOUKO_CD,KAIPAGE_HIN_BNR_CD,HIN_CD,LOT_NO,LOT_RENBAN"; with neither set and no
            ' lot report it is just "HIN_CD".
            If m_Joken.KaiPage_Souko <> 0 Then
                w_Sort &= "SOUKO_CD,"
            End If

            If m_Joken.KaiPage_Hinbnr <> 0 Then
                w_Sort &= "KAIPAGE_HIN_BNR_CD,"
            End If

            w_Sort &= "HIN_CD"

            If m_Joken.Tyohyo = MDL_LZ11_001.TyohyoSyu.Lot Then
                w_Sort &= ",LOT_NO,LOT_RENBAN"
            End If

            If m_Joken.KaiPage_Souko <> 0 Or m_Joken.KaiPage_Hinbnr <> 0 Then
                Dim w_Filter As String = ""
                Dim GroupLabel() As String = {}
                Dim w_tmp As String = ""
                Dim w_str() As String
                Dim w_Val As String

                ' The column names of the grouping table become the filter field names, in column
                ' order.
                For wI As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                    If wI = 0 Then
                        w_tmp &= m_dsGroup.Tables(0).Columns(wI).ColumnName
                    Else
                        w_tmp = w_tmp & "," & m_dsGroup.Tables(0).Columns(wI).ColumnName
                    End If
                Next

                GroupLabel = w_tmp.Split(","c)
                w_str = {}
                w_Val = ""

                ' Each column of the chosen group row adds one equality. For example, columns
                ' SOUKO_CD and KAIPAGE_HIN_BNR_CD with values 01 and A'B give "SOUKO_CD = '01' AND
                ' KAIPAGE_HIN_BNR_CD = 'A''B'".
                For wI As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1

                    'Filter文字列を構築
                    If wI = 0 Then
                        w_Val = CType(m_dsGroup.Tables(0).Rows(PI_GroupRow).Item(wI), String)
                        ' Single quotes are doubled so the value stays inside its quoted literal
                        ' in the DataTable.Select expression.
                        w_Val = w_Val.Replace("'", "''")

                        w_Filter &= GroupLabel(wI) & " = '" & w_Val & "'"
                    Else
                        w_Val = CType(m_dsGroup.Tables(0).Rows(PI_GroupRow).Item(wI), String)
                        w_Val = w_Val.Replace("'", "''")


                        w_Filter &= " AND " & GroupLabel(wI) & " = '" & w_Val & "'"
                    End If
                Next

                ' PI_GroupRow must be a valid row index of the grouping table; an out-of-range
                ' index throws and is reported through the Catch block.
                PO_dr = m_ds.Tables(0).Select(w_Filter, w_Sort)

            Else
                ' Without grouping, every row for the current company is returned as a single
                ' group.
                PO_dr = m_ds.Tables(0).Select("KAISYA_CD = '" & FK01.gstrKaiCd & "'", w_Sort)
            End If

            Return 0

        Catch ex As Exception

            Dim stF1 As StackFrame = New StackTrace().GetFrame(0)

            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf & stF1.GetMethod.ReflectedType.ToString & vbCrLf & stF1.GetMethod.Name

        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

End Class
