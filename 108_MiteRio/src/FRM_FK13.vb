' Shows one item's stock per warehouse, read from FK13.m_SansyoInfo, and lets the user pick a
' warehouse back into that same shared object. The constructor runs MyInitialize, which sets up
' the spd1_Main sheet, fills the item labels and calls SpdDataSetting to add one row for each
' warehouse with any nonzero figure, plus a frozen total row at the bottom. m_RowMeisaiIdx maps
' grid rows back to Meisai entries, and every later lookup of a row's data goes through it.
' Double-click, Enter and the select button all end in SelectData, which writes the chosen
' warehouse to SelData, sets IsSelected and closes. Cancel and Escape close without touching them.
Option Strict On
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Public Class FRM_FK13

#Region "コントロール定義"
    ''' <summary>
    ''' Column positions of the sheet. Count_Dsp is the number of visible columns (8), and the
    ''' hidden columns continue from there, so Count_All comes to 10.
    ''' </summary>
    Private Enum colIdx As Integer
        'ビュー情報
        SoukoCd = 0             '倉庫CD
        SoukoRm                 '倉庫略称名称
        JituZaiko               '実在庫数量
        HtuZan                  '入荷予定数量
        JyuZan                  '出荷予定数量
        YukoZaiko               '有効在庫数量
        SouHtuZan               '総入荷予定数量
        JigyouRm                '事業所
        Count_Dsp

        '非表示
        JigyouCd = Count_Dsp    '事業所CD
        ''' <summary>
        ''' Holds CInt of the row's Boolean CanSelect, so True is stored as -1 and False as 0. The
        ''' total row always stores 0.
        ''' </summary>
        CanSelect               '選択可否

        '総数
        Count_All
    End Enum
#End Region

#Region "定数定義"

    'MSGBOXタイトル
    Private Const C_GAMEN_NAME As String = "倉庫別在庫一覧"

#End Region
    ''' <summary>
    ''' Decimal places for every quantity column. MyInitialize copies it from
    ''' FK01.gKetaSUR_SYOSU_DISP before it calls SpdDataSetting, which reads it.
    ''' </summary>
    Private m_nZaikoSyosuKeta As Integer = 0
    ''' <summary>
    ''' The Meisai index of each detail row, since all-zero warehouses get no row.
    ''' </summary>
    Private m_RowMeisaiIdx As New List(Of Integer)

#Region "初期処理"
    ''' <summary>
    ''' Any setup failure, whether returned through strErrMsg or thrown, is shown in a message box
    ''' titled C_GAMEN_NAME, and the form's DialogResult is set to Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            '初期処理
            Call MyInitialize(strErrMsg)

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message ends with
            ' this class name and the method name under the exception text. The same pattern is
            ' used in every catch block here.
            strErrMsg = CStr(ex.Message) & vbNewLine & vbNewLine & _
                        CStr(New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name)
        Finally
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. The error text goes back through PO_ErrMsg, which
    ''' is cleared first so the caller can test it against an empty string.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim lngFncRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            'デフォルトタブ選択を非表示
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            'スプレッドのフォーカス表示設定
            Call SpdComm.SetFocusIndicator(spd1)


            '前後列の欧米/非欧米切替対応
            Call SpdComm.ChangeInputmap(spd1)

            With spd1_Main

                .Columns(-1).Resizable = False              'コラムサイズ変更しない
                .RowHeader.Columns(-1).Resizable = False    'ローヘッダサイズ変更しない

                'Rowサイズ
                CType(.Rows.Default, FarPoint.Win.Spread.Row).Height = 20

                .Rows(-1).Resizable = False              'ロウサイズ変更しない
                .ColumnHeader.Rows(-1).Resizable = False 'ロウヘッダサイズ変更しない

                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
                .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode

                'オートファイル量無効化
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                ' The sheet needs all ten columns, hidden ones included, before SpdDataSetting can
                ' write the JigyouCd and CanSelect cells.
                .ColumnCount = colIdx.Count_All

                '最終列の非表示
                .Columns(colIdx.JigyouCd, colIdx.CanSelect).Visible = False

                'データソースを設定
                .DataSource = Nothing

                ' Pins the last row to the bottom of the view while detail rows scroll.
                ' SpdDataSetting always fills that row with the totals.
                .FrozenTrailingRowCount = 1

                ' Starting from zero rows lets SpdDataSetting insert each row at its running
                ' count, so the rows end up in Meisai order.
                .RowCount = 0

                '数量表示桁数の取得
                m_nZaikoSyosuKeta = FK01.gKetaSUR_SYOSU_DISP

                ' The item code, name and office come from the same shared object the grid rows
                ' are built from.
                With FK13.m_SansyoInfo
                    lblHinCd.Text = .HIN_CD
                    lblHinNm1.Text = .HIN_NM1
                    lblJigyouRm.Text = .Hin_JIGYOU_RM
                End With

                ' The notice matches the formula SpdDataSetting uses for the outgoing column under
                ' the same setting.
                If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                    '引当前
                    lblNotice.Text = "※ 有効在庫 ＝ 実在庫 ＋ 入荷予定 － 出荷予定 で表示しています。"
                Else
                    '引当後
                    lblNotice.Text = "※ 有効在庫 ＝ 実在庫 － 出荷予定 で表示しています。"
                End If

                'スプレッドデータ設定
                If SpdDataSetting(PO_ErrMsg) <> 0 Then
                    ' Leaves lngFncRtn at -255, with SpdDataSetting's message already in
                    ' PO_ErrMsg.
                    Exit Try    '異常終了
                End If

            End With

            lngFncRtn = 0
        Catch ex As Exception
            PO_ErrMsg = CStr(ex.Message) & vbNewLine & vbNewLine & _
                        CStr(New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name)
        End Try

        Return lngFncRtn

    End Function
    Private Sub FRM_FK13_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '画面中央
        Call COM09_LocateForm(Me, COM09_PosH.Center, COM09_PosV.Center)
    End Sub
#End Region
#Region "画面イベント"
    ''' <summary>
    ''' Escape closes the form only while the cancel button is enabled. Setting Handled stops the
    ''' key from being processed again.
    ''' </summary>
    Private Sub FRM_FK13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                'ｷｬﾝｾﾙ
                If btnCancel.Enabled Then
                    '一回しか押させないように
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Double-clicking selects the row only when the select button is enabled. LeaveCell and
    ''' SpdDataSetting keep that button in step with the active row.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If btnSelect.Enabled Then
            Call SelectData()
        End If
    End Sub
    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        If e.KeyCode = Keys.Enter Then
            '選択可能の場合
            If btnSelect.Enabled Then
                '一回しか押させないように
                e.Handled = True
                'データの選択処理
                Call SelectData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs as the active cell moves. A move onto the last row, which is the total row, is
    ''' cancelled, so the active row stays on a detail row. Otherwise the select button follows the
    ''' target row's own CanSelect, looked up through m_RowMeisaiIdx, but only when the screen as a
    ''' whole allows selection.
    ''' </summary>
    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        If e.NewRow = spd1_Main.RowCount - 1 Then
            e.Cancel = True
            Exit Sub
        End If

        If FK13.m_SansyoInfo.CanSelect Then
            If e.NewRow = spd1_Main.RowCount - 1 Then
                btnSelect.Enabled = False
            Else
                ' e.NewRow is a grid row, not a Meisai index. If Meisai 0 is all zero and Meisai 1
                ' and 2 are shown, grid row 1 maps to Meisai 2.
                btnSelect.Enabled = FK13.m_SansyoInfo.Meisai(m_RowMeisaiIdx(e.NewRow)).CanSelect
            End If
        End If
    End Sub
    ''' <summary>選択ボタン押下</summary>
    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        Call SelectData()

    End Sub
    ''' <summary>キャンセルボタン押下</summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

#End Region
#Region "スプレッド表示設定"
    ''' <summary>
    ''' スプレッドデータ設定
    ''' </summary>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer
        Dim j As Integer
        ' Counts the detail rows added so far. It is also the insert position for the next row
        ' and, after the loop, for the total row.
        Dim intRow As Integer
        Dim lngFncRtn As Integer
        ' Stays -1 when Meisai is Nothing. In that case no row is made active and the select
        ' button stays disabled.
        Dim intDefaultSel As Integer = -1
        Try

            PO_ErrMsg = ""

            '現在の行数を保持
            intRow = 0

            With spd1_Main

                '実在庫数量
                .Columns(colIdx.JituZaiko).Label = "実在庫数量"
                '入荷予定数量
                .Columns(colIdx.HtuZan).Label = "入荷予定数量"
                '出荷予定数量
                .Columns(colIdx.JyuZan).Label = "出荷予定数量"
                '有効在庫数量
                .Columns(colIdx.YukoZaiko).Label = "有効在庫数量"
                '総入荷予定数量
                .Columns(colIdx.SouHtuZan).Label = "総入荷予定数量"
                ' These casts need each quantity column to already carry a CurrencyCellType. If
                ' one does not, the error is caught below and returned in PO_ErrMsg.
                CType(.Columns(colIdx.JituZaiko).CellType, CurrencyCellType).DecimalPlaces = m_nZaikoSyosuKeta
                CType(.Columns(colIdx.HtuZan).CellType, CurrencyCellType).DecimalPlaces = m_nZaikoSyosuKeta
                CType(.Columns(colIdx.JyuZan).CellType, CurrencyCellType).DecimalPlaces = m_nZaikoSyosuKeta
                CType(.Columns(colIdx.YukoZaiko).CellType, CurrencyCellType).DecimalPlaces = m_nZaikoSyosuKeta
                CType(.Columns(colIdx.SouHtuZan).CellType, CurrencyCellType).DecimalPlaces = m_nZaikoSyosuKeta


                ' ZaikoSyosu is what the outgoing-quantity column shows, and it is derived from
                ' the other figures. With the Yes setting, actual 100, incoming 30 and effective
                ' 110 give 100 + 30 - 110 = 20. With the other setting, actual 100 and effective
                ' 80 give 100 - 80 = 20.
                Dim ZaikoSyosu As Decimal
                Dim ZaikoSyosuJ As Decimal
                With FK13.m_SansyoInfo
                    ' When Meisai is Nothing, no detail rows are added and the grid holds only the
                    ' total row.
                    If Not .Meisai Is Nothing Then

                        ' intRow counts only the rows actually added, so it falls behind i each
                        ' time a warehouse is skipped.
                        For i = 0 To .Meisai.Length - 1
                            With .Meisai(i)
                                '全てゼロの場合表示しない
                                If .JituSur = 0 And _
                                   .JituJur = 0 And _
                                   .HtuZanSur = 0 And _
                                   .HtuZanJur = 0 And _
                                   .JyuZanSur = 0 And _
                                   .JyuZanJur = 0 And _
                                   .SyukkaSumiSur = 0 And _
                                   .SyukkaSumiJur = 0 And _
                                   .YukoSur = 0 And _
                                   .YukoJur = 0 And _
                                   .SouHtuZanSur = 0 And _
                                   .SouHtuZanJur = 0 Then Continue For

                                '行追加（デリミタ行がある）
                                spd1_Main.AddRows(intRow, 1)
                                Call SpdComm.SetCellValue_String(spd1_Main, intRow, CInt(colIdx.SoukoCd), .SOUKO_CD, False)
                                Call SpdComm.SetCellValue_String(spd1_Main, intRow, CInt(colIdx.SoukoRm), .SOUKO_RM, False)

                                '出荷予定数量を求める
                                If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                                    '引当前
                                    ZaikoSyosu = .JituSur + .HtuZanSur - .YukoSur
                                    ZaikoSyosuJ = .JituJur + .HtuZanJur - .YukoJur
                                Else
                                    '引当後
                                    ZaikoSyosu = .JituSur - .YukoSur
                                    ZaikoSyosuJ = .JituJur - .YukoJur
                                End If
                                '実在庫
                                Call SpdComm.SetCellValue_Decimal(spd1_Main, intRow, CInt(colIdx.JituZaiko), .JituSur, False)
                                '入荷予定数量
                                Call SpdComm.SetCellValue_Decimal(spd1_Main, intRow, CInt(colIdx.HtuZan), .HtuZanSur, False)
                                '出荷予定数量
                                Call SpdComm.SetCellValue_Decimal(spd1_Main, intRow, CInt(colIdx.JyuZan), ZaikoSyosu, False)
                                '有効在庫（数量）
                                Call SpdComm.SetCellValue_Decimal(spd1_Main, intRow, CInt(colIdx.YukoZaiko), .YukoSur, False)
                                '総入荷予定在庫（数量）
                                Call SpdComm.SetCellValue_Decimal(spd1_Main, intRow, CInt(colIdx.SouHtuZan), .SouHtuZanSur, False)


                                '事業所
                                Call SpdComm.SetCellValue_String(spd1_Main, intRow, CInt(colIdx.JigyouRm), .Souko_JIGYOU_RM, False)
                                '事業所CD
                                Call SpdComm.SetCellValue_String(spd1_Main, intRow, CInt(colIdx.JigyouCd), .Souko_JIGYOU_CD, False)

                                '選択可否
                                Call SpdComm.SetCellValue_Integer(spd1_Main, intRow, CInt(colIdx.CanSelect), CInt(.CanSelect), False)
                                ' Records which Meisai entry this grid row came from. It must be
                                ' added exactly once per added row, so that the list position
                                ' equals the grid row index.
                                m_RowMeisaiIdx.Add(i)
                                intRow = intRow + 1
                            End With
                        Next
                    End If
                End With


                ' The total row takes its figures from Total as given, rather than summing the
                ' shown rows. It uses the same outgoing formula as the detail rows.
                With FK13.m_SansyoInfo.Total
                    'デリミタ行をセットする
                    spd1_Main.AddRows(intRow, 1)
                    '行数を設定
                    With spd1_Main
                        ' Blanks the automatic row number so the total row shows nothing in its
                        ' header.
                        .RowHeader.Cells(.RowCount - 1, 0).Value = CStr("")
                    End With

                    Call SpdComm.SetCellValue_String(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.SoukoCd), CStr(""), False)
                    Call SpdComm.SetCellValue_String(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.SoukoRm), CStr("合計"), False)

                    '出荷予定数量を求める
                    If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                        '引当前
                        ZaikoSyosu = .JituSur + .HtuZanSur - .YukoSur
                        ZaikoSyosuJ = .JituJur + .HtuZanJur - .YukoJur
                    Else
                        '引当後
                        ZaikoSyosu = .JituSur - .YukoSur
                        ZaikoSyosuJ = .JituJur - .YukoJur
                    End If
                    '実在庫
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.JituZaiko), .JituSur, False)
                    '入荷予定数量
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.HtuZan), .HtuZanSur, False)
                    '出荷予定数量
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.JyuZan), ZaikoSyosu, False)
                    '有効在庫（数量）
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.YukoZaiko), .YukoSur, False)
                    '総入荷予定在庫（数量）
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.SouHtuZan), .SouHtuZanSur, False)

                    '事業所
                    Call SpdComm.SetCellValue_String(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.JigyouRm), CStr(""), False)
                    '事業所CD
                    Call SpdComm.SetCellValue_String(spd1_Main, spd1_Main.RowCount - 1, CInt(colIdx.JigyouCd), CStr(""), False)

                    '選択可否
                    Call SpdComm.SetCellValue_Integer(spd1_Main, CInt(spd1_Main.RowCount - 1), CInt(colIdx.CanSelect), CInt(0), False)


                    '合計セル設定
                    ' ロック項目　合計セル
                    With spd1_Main
                        ' Columns 0 through JigyouRm get the label colors. The next block then
                        ' recolors columns 2 to 6 with the total colors, so the label colors
                        ' remain only on the code, name and office columns.
                        With .Cells(.RowCount - 1, 0, .RowCount - 1, CInt(colIdx.JigyouRm))
                            .BackColor = FK01.gcolorLabelBack
                            .ForeColor = FK01.gcolorLabelFore
                        End With
                        With .Cells(.RowCount - 1, CInt(colIdx.JituZaiko), .RowCount - 1, CInt(colIdx.SouHtuZan))
                            .BackColor = FK01.gcolorGokeiBack
                            .ForeColor = FK01.gcolorGokeiFore
                        End With
                    End With
                End With
                ' Picks the row to activate: a caller-given warehouse code first, then the first
                ' selectable row, then row 0.
                With FK13.m_SansyoInfo
                    If Not .Meisai Is Nothing Then
                        '事前選択がある場合
                        If Trim(.InitSel_SOUKO_CD) <> "" Then
                            ' A warehouse passed in by the caller is matched on trimmed code among
                            ' the rows shown, and the first match wins.
                            For j = 0 To m_RowMeisaiIdx.Count - 1
                                With .Meisai(m_RowMeisaiIdx(j))
                                    If Trim(.SOUKO_CD) = Trim(FK13.m_SansyoInfo.InitSel_SOUKO_CD) Then
                                        intDefaultSel = j
                                        Exit For
                                    End If
                                End With
                            Next
                        End If
                        ' Without a match, the first selectable row is chosen, and failing
                        ' that, the first one.
                        If intDefaultSel = -1 Then
                            'デフォルト選択
                            For i = 0 To m_RowMeisaiIdx.Count - 1
                                With .Meisai(m_RowMeisaiIdx(i))
                                    If .CanSelect Then
                                        intDefaultSel = i
                                        Exit For
                                    End If
                                End With
                            Next
                        End If
                        ' If every warehouse was skipped, row 0 is the total row and it becomes
                        ' active. The check below still leaves the button disabled, because 0 is
                        ' not below the count of an empty list.
                        If intDefaultSel = -1 Then intDefaultSel = 0

                    End If
                End With

                If intDefaultSel >= 0 Then
                    spd1_Main.SetActiveCell(intDefaultSel, 0)
                End If

                ' The button ends up enabled only when both the screen-level CanSelect and the
                ' default row's own CanSelect are true.
                btnSelect.Enabled = False
                With FK13.m_SansyoInfo
                    If .CanSelect Then
                        '選択可否
                        If intDefaultSel >= 0 AndAlso intDefaultSel < m_RowMeisaiIdx.Count AndAlso .Meisai(m_RowMeisaiIdx(intDefaultSel)).CanSelect Then
                            btnSelect.Enabled = True
                        End If
                    End If
                End With
            End With

        Catch ex As Exception
            PO_ErrMsg = CStr(ex.Message) & vbNewLine & vbNewLine & _
                        CStr(New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name)
        End Try

        Return lngFncRtn
    End Function
#End Region
#Region "当画面の関数"
    ''' <summary>
    ''' 画面の選択ボタンを押されたかと同じ動作
    ''' 選択データを取得し、コントロールの情報に設定をする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectData()
        Dim ErrMsg As String = ""
        ' Nothing happens when there is no active row, when the active row is the total row, or
        ' when its warehouse cannot be selected. The OrElse order matters: the m_RowMeisaiIdx
        ' lookup runs last, because the total row has no entry in that list.
        Try
            '選択データがない場合
            If spd1_Main.RowCount = 0 OrElse
                spd1_Main.ActiveRowIndex < 0 OrElse
                spd1_Main.ActiveRowIndex = spd1_Main.RowCount - 1 OrElse
                Not FK13.m_SansyoInfo.Meisai(m_RowMeisaiIdx(spd1_Main.ActiveRowIndex)).CanSelect Then
                Exit Try
            End If

            Dim kaMeisai As gtypFK13Meisai = Nothing
            kaMeisai = FK13.m_SansyoInfo.Meisai(m_RowMeisaiIdx(spd1_Main.ActiveRowIndex))

            With FK13.m_SansyoInfo
                ' The result is left in FK13.m_SansyoInfo. Codes and names are trimmed before they
                ' are stored.
                .IsSelected = True
                With .SelData
                    .SOUKO_CD = Trim(kaMeisai.SOUKO_CD)
                    .SOUKO_RM = Trim(kaMeisai.SOUKO_RM)
                    .Souko_JIGYOU_CD = Trim(kaMeisai.Souko_JIGYOU_CD)
                    .Souko_JIGYOU_RM = Trim(kaMeisai.Souko_JIGYOU_RM)
                End With
            End With

            '画面を閉じる
            Me.Close()

        Catch ex As Exception
            ErrMsg = CStr(ex.Message) & vbNewLine & vbNewLine & _
                        CStr(New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name)
        Finally
            If ErrMsg <> "" Then
                Call MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

End Class
