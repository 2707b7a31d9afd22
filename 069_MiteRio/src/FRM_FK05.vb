' Shows a dialog that lists the several slips sharing the entered number and records which one the
' user picks. All displayed data comes from the shared FK05.m_SansyoInfo. The constructor runs
' MyInitialize, which sets the captions and spread options, then calls SpdColumnSetting to build
' nine columns from ColStyles and SpdDataSetting to fill one row per DataLst entry. Each step
' reports failure through a ByRef message string, which the constructor shows before setting
' DialogResult to Abort. FormClosing writes the active row index back to m_SansyoInfo.SelIdx so
' the caller can pick the matching DataLst entry.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Public Class FRM_FK05
    ''' <summary>
    ''' Used as the caption of the error message box raised from the constructor.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "伝票No重複"

    ''' <summary>
    ''' [1]イニシャライズ
    ''' </summary>
    Sub New()
        '　[0]初期処理

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim ErrMsg As String = ""
        ' Only the ErrMsg text decides whether an error is shown. The integer MyInitialize returns
        ' is ignored here, so every failure path must leave a non-empty message.
        Try
            Call MyInitialize(ErrMsg)
        Catch ex As Exception
            ' Frame 0 is the method that creates the StackTrace. Here that is the constructor,
            ' whose reflected name is ".ctor", not the method that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' The Finally block runs on both the normal and the exception path, so a message set
            ' by MyInitialize and one built in the Catch are handled the same way.
            If Not ErrMsg = "" Then
                'エラー処理
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' ダイアログを起動するポスタ画面に抜けたことを値渡しする
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' [2]初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">実行結果</param>
    ''' <returns>0：正常終了 , -255：異常終了</returns>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' 関数戻り値
        MyInitialize = -255

        ' The return value is preset to -255, so any Exit Function before the final assignment
        ' reports failure.
        Try
            ' [2-1]変数初期化
            PO_ErrMsg = ""

            ' [2-3]処理
            '--------------------------
            ' タイトル初期処理
            '--------------------------
            Me.Text = FK05.m_SansyoInfo.DenNoJpnNm & "重複"
            ' The caption text is built from DenNoJpnNm, so the window title and label name the
            ' same kind of slip number the caller is resolving.
            Me.lblTitle.Text = "入力された" & FK05.m_SansyoInfo.DenNoJpnNm & "の伝票は複数存在します。" & vbNewLine _
                             & "目的の伝票を以下から選択して下さい。"

            '--------------------------
            ' スプレッド基本設定
            '--------------------------
            With Me.spd1
                '---------------------------------------------------------
                ' 固定情報
                '---------------------------------------------------------
                ' タブ表示
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                ' FIT
                .Dock = System.Windows.Forms.DockStyle.Fill
                ' FOCUS
                Call SetFocusIndicator(Me.spd1)
                ' IM
                Call ChangeInputmap(Me.spd1)
            End With

            '------------------------------------
            ' スプレッドシート独自設定
            '------------------------------------
            With Me.spd1_Main
                ' MARK
                .Columns(-1).Resizable = True
                ' FIT
                .RowHeader.Columns(-1).Resizable = False
                ' Row height is fixed at 20 and, on the next lines, row and header resizing is
                ' disabled, so the list keeps a uniform layout.
                .Rows.Default.Height = 20
                ' UNRESIZE
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                ' MODE
                spd1.SelectionBlockOptions = SelectionBlockOptions.Columns
                ' RowMode selects whole rows. As a result ActiveRowIndex identifies the chosen
                ' slip, which is exactly what FormClosing reads.
                .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                ' ITEM
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .DataSource = Nothing
                .RowCount = 0
            End With

            ' [2-3]処理
            '------------------------------
            ' 列設定
            '------------------------------
            If Not SpdColumnSetting(PO_ErrMsg) = 0 Then
                ' Leaving here keeps the return value at -255.
                Exit Function
            End If

            '------------------------------
            ' データ設定
            '------------------------------
            If Not SpdDataSetting(PO_ErrMsg) = 0 Then
                ' PO_ErrMsg already holds the message from SpdDataSetting, and the return value is
                ' still -255.
                Exit Function
            End If

        Catch ex As Exception
            ' The message names MyInitialize as the failing method, even when the exception came
            ' from a call it made.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            Exit Function
        End Try

        ' [4]後処理

        ' [5]関数終了
        MyInitialize = 0
    End Function

    Private Sub FRM_FK05_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' ActiveRowIndex is -1 when no row is active. In that case SelIdx is left unchanged.
        ' Otherwise it becomes the sheet row, which equals the DataLst index.
        If Me.spd1_Main.ActiveRowIndex >= 0 Then
            FK05.m_SansyoInfo.SelIdx = Me.spd1_Main.ActiveRowIndex
        End If
    End Sub

    ''' <summary>
    ''' A double-click confirms the row only while the OK button is enabled, so it cannot bypass a
    ''' disabled OK.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellDoubleClick
        If Me.btnOk.Enabled = True Then
            Me.Close()
        End If
    End Sub

    '----------------------------------------------------------------------
    ' 機能      : スプレッドのキーダウンイベント
    '----------------------------------------------------------------------
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Me.btnOk.Enabled = True Then
            ' Marking the key handled stops the spread from also acting on Enter before the form
            ' closes.
            e.Handled = True

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' OK just closes the form. The selection itself is captured in FormClosing, so closing by any
    ''' route records the active row.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    '----------------------------------------------------------------------
    ' 機能      : 列データ設定
    '
    ' 返り値    : 0：正常終了 , -255：異常終了
    '
    ' 機能説明  : 列データ設定
    '----------------------------------------------------------------------
    Private Function SpdColumnSetting(ByRef PO_ErrMsg As String) As Integer
        ' On success the result is never assigned, so the Integer function returns its default of
        ' 0, which the caller treats as success.
        Try
            ' [2-1]変数初期化
            PO_ErrMsg = ""

            ' [2-2]ローカル変数の宣言
            '---------------------------------
            Dim sprdView As FarPoint.Win.Spread.SheetView = Me.spd1_Main

            ' There are nine columns to match Col_0 through Col_8 here and Fld_0 through Fld_8 in
            ' SpdDataSetting. Changing one side means changing the other two, and the frozen
            ' column count comes from the same ColStyles.
            With sprdView
                '-----------------------------------------------
                ' 列数
                '-----------------------------------------------
                .ColumnCount = 9

                '-----------------------------------------------
                ' 固定列
                '-----------------------------------------------
                .FrozenColumnCount = FK05.m_SansyoInfo.ColStyles.FrozenColCnt

                '-----------------------------------------------
                ' 列データ設定
                '-----------------------------------------------
                'タイトル行0にCol_0の値を設定
                .Columns(0).Label = FK05.m_SansyoInfo.ColStyles.Col_0.Title
                ' Each column takes its label, alignment, width and visibility from its own
                ' ColStyles entry. A column that is hidden or has zero width is later skipped when
                ' SpdDataSetting chooses the active cell.
                With .Columns(0)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_0.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_0.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_0.Visible
                End With

                'タイトル行0にCol_1の値を設定
                .Columns(1).Label = FK05.m_SansyoInfo.ColStyles.Col_1.Title
                With .Columns(1)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_1.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_1.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_1.Visible
                End With

                'タイトル行0にCol_2の値を設定
                .Columns(2).Label = FK05.m_SansyoInfo.ColStyles.Col_2.Title
                With .Columns(2)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_2.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_2.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_2.Visible
                End With

                'タイトル行0にCol_3の値を設定
                .Columns(3).Label = FK05.m_SansyoInfo.ColStyles.Col_3.Title
                With .Columns(3)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_3.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_3.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_3.Visible
                End With

                'タイトル行0にCol_4の値を設定
                .Columns(4).Label = FK05.m_SansyoInfo.ColStyles.Col_4.Title
                With .Columns(4)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_4.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_4.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_4.Visible
                End With

                'タイトル行0にCol_5の値を設定
                .Columns(5).Label = FK05.m_SansyoInfo.ColStyles.Col_5.Title
                With .Columns(5)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_5.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_5.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_5.Visible
                End With

                'タイトル行0にCol_6の値を設定
                .Columns(6).Label = FK05.m_SansyoInfo.ColStyles.Col_6.Title
                With .Columns(6)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_6.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_6.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_6.Visible
                End With

                'タイトル行0にCol_7の値を設定
                .Columns(7).Label = FK05.m_SansyoInfo.ColStyles.Col_7.Title
                With .Columns(7)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_7.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_7.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_7.Visible
                End With

                'タイトル行0にCol_8の値を設定
                .Columns(8).Label = FK05.m_SansyoInfo.ColStyles.Col_8.Title
                With .Columns(8)
                    .HorizontalAlignment = FK05.m_SansyoInfo.ColStyles.Col_8.HAlign
                    .Width = FK05.m_SansyoInfo.ColStyles.Col_8.Width
                    .Visible = FK05.m_SansyoInfo.ColStyles.Col_8.Visible
                End With

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            ' The failure code is only set here. PO_ErrMsg names SpdColumnSetting through frame 0.
            SpdColumnSetting = -255
            Exit Function
        End Try

        ' [4]後処理

        ' [5]関数終了
    End Function

    '----------------------------------------------------------------------
    ' 機能      : データ設定
    '
    ' 返り値    : 0：正常終了 , -255：異常終了
    '
    ' 機能説明  : スプレッドに表示するデータを設定する
    '----------------------------------------------------------------------
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        ' As in SpdColumnSetting, the normal path leaves the return value at its default of 0.
        Try

            ' [2-1]変数初期化
            PO_ErrMsg = ""

            ' [2-3]処理
            Me.spd1_Main.RowCount = FK05.m_SansyoInfo.DataLst.Count
            ' The row count is sized to DataLst before the loop. Row lngCnt therefore holds entry
            ' lngCnt, which keeps ActiveRowIndex and SelIdx valid as DataLst indexes.
            With FK05.m_SansyoInfo
                Dim lngCnt As Integer
                Dim typData As FK05.gtypFK05Data
                For lngCnt = 0 To .DataLst.Count - 1
                    typData = .DataLst.Item(lngCnt)
                    ' Field n is written to column n through SetCellValue_String, one call per
                    ' column.
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 0, typData.Fld_0)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 1, typData.Fld_1)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 2, typData.Fld_2)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 3, typData.Fld_3)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 4, typData.Fld_4)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 5, typData.Fld_5)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 6, typData.Fld_6)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 7, typData.Fld_7)
                    Call SetCellValue_String(Me.spd1_Main, lngCnt, 8, typData.Fld_8)
                    typData = Nothing
                Next lngCnt
            End With

            With Me.spd1_Main
                ' If no column is both visible and wider than 0, the loop never assigns a value
                ' and column 0 is used.
                Dim intActiveColIdx As Integer = 0

                '1行も表示されていない場合は、0列目をアクティブとする
                For lngCnt As Integer = 0 To .ColumnCount - 1
                    ' The first column that is visible and has width is chosen. For example, if
                    ' Col_0 is hidden, Col_1 has width 0 and Col_2 is visible with width 80, the
                    ' active cell lands in column 2.
                    If .Columns(CInt(lngCnt)).Visible = True AndAlso .Columns(CInt(lngCnt)).Width > 0 Then
                        intActiveColIdx = CInt(lngCnt)
                        Exit For
                    End If
                Next

                ' Row 0 is made active, so closing without moving the cursor stores SelIdx = 0,
                ' the first listed slip.
                .SetActiveCell(0, intActiveColIdx)
            End With

        Catch ex As Exception
            ' The failure message names SpdDataSetting, and the -255 below tells MyInitialize to
            ' stop.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            SpdDataSetting = -255
            Exit Function
        End Try
    End Function

End Class
