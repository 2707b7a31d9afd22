' Shows the monthly process execution history as a read-only grid. The constructor runs
' MyInitialize, which sets up the spread grid and then calls SpdDataSetting to load every C15_UNYO
' row whose key starts with the history prefix for the current company. Errors from either step
' come back as a message string, which the constructor shows before setting the dialog result to
' Abort. Escape or the close button closes the form.
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors

Public Class ProcessHistoryForm
    'このフォームに関するプロパティを追加
    '2008.01.16 追加開始 -------------------------------------------
    Private Const C_GAMEN_NAME As String = "月次処理実行履歴"
    '2008.01.16 追加終了 -------------------------------------------

    '♦2023.01.25 ver4.30タグ追加
    Private Enum colIdx
        NENGETU = 0
        TAN_NM
        ExecutedAt
        Content
        ColCnt
    End Enum


    ''' <summary>
    ''' Escape closes the form only while btnClose is enabled; focus moves to the button first and
    ''' the key is marked handled.
    ''' </summary>
    Private Sub FRM_F21_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '---------------------------------------------------------------------
        'キーダウン(KeyDown)時の処理
        '
        '[ARGUMENT]
        'sender, e : ignore
        '[RETURN]
        '    なし
        '---------------------------------------------------------------------
        Select Case e.KeyCode
            Case Keys.Escape
                If btnClose.Enabled Then
                    e.Handled = True
                    btnClose.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim errMsg As String = ""
        Try

            'フォーム単位で初期化が必要な処理はここに記述
            MyInitialize(errMsg)

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this constructor itself, so the message carries the
            ' form type name and the constructor's method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Any non-empty error text, whether from MyInitialize or from an exception here,
                ' marks the form with Abort so the caller can tell initialization failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns 0 on success and leaves -255 on failure; the caller decides by whether PO_ErrMsg is
    ''' non-empty rather than by this code.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        '---------------------------------------------------------------------
        'フォームで初期化が必要な項目を処理するサブルーチン
        '
        '[ARGUMENT]
        '    PO_ErrMsg : エラーメッセージ
        '[RETURN]
        '    0       : 正常終了
        '---------------------------------------------------------------------
        Dim RtnCode As Integer = -255     'IN:初期値/OUT:処理件数

        Try

            PO_ErrMsg = ""

            SpreadGrid.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'SSにフォーカスがある時、選択されたセルを視覚的に表すカーソルを表示
            SpdComm.SetFocusIndicator(SpreadGrid)

            '入力が可能なセルをキー(Tab、Enter)を使用して移動する順番
            SpdComm.ChangeInputmap(SpreadGrid)


            '---------------------
            'スプレッドの初期設定
            '---------------------
            With SpreadGrid.ActiveSheet

                .Columns(-1).Resizable = False                     '列幅大きさ変更NG
                .RowHeader.Columns(-1).Resizable = False           '行ヘッダー大きさ変更NG

                .Rows.Default.Height = 20                          '行サイズ
                .Rows(-1).Resizable = False                        '行インデックス変更NG
                .ColumnHeader.Rows(-1).Resizable = False           '列インデックス変更NG
                SpreadGrid.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None  '選択範囲に行列全て指定時の抑止
                .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly    '読み取り専用モード
                'Multiについては、単一列に対して複数のコントロールはサポートされていないので、コードで指定
                .AutoGenerateColumns = False                            '自動で列は作成しない
                .DataAutoCellTypes = False                              '自動で表示タイプを割り付けない
                .DataAutoSizeColumns = False                            '自動で幅を割り付けない
                ' The sheet gets 4 columns and starts with no rows before the data is loaded.
                .ColumnCount = colIdx.ColCnt
                .DataSource = Nothing
                .RowCount = 0

            End With

            ' Only negative codes stop here; 15 (no data) is not negative, so an empty history
            ' still counts as a successful start.
            If SpdDataSetting(PO_ErrMsg) < 0 Then
                Exit Try

            End If

            RtnCode = 0          '戻り値を設定

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally

        End Try

        Return RtnCode

    End Function


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Queries the history rows, sizes the sheet to the result and writes four text cells per row.
    ''' Returns 0 on success, 15 when the query reports Inv, and keeps -255 on any other failure.
    ''' </summary>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        '---------------------------------------------------------------------
        'スプレッドにデータの設定を行う
        '
        '[ARGUMENT]
        '    PO_ErrMsg : エラーメッセージ
        '[RETURN]
        '    INTEGER 戻り値　-1 データベースエラー
        '　　　　　　　　　 0 正常終了
        '　　　　　　　　　 15 対象データなし
        '---------------------------------------------------------------------
        Dim RtnCode As Integer = -255        'IN:初期値/OUT:処理件数
        Dim ComErr As Com01Def.Com01Err    '共通関数復帰値退避用
        Dim SqlStr As String              'SQL文
        Dim dsDataSet As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '----------------------------------
            'スプレッドを初期化
            '----------------------------------
            spd1_Main.RowCount = 0


            SqlStr = ""
            SqlStr += "SELECT  "
            SqlStr += "UNYO_KEY, "
            SqlStr += "BIKOU_2 AS NENGETU, "
            SqlStr += "BIKOU_1 AS TAN_NM, "
            SqlStr += "MNT_YMD AS MNT_YMD, "
            SqlStr += "UNYO_VAL AS NAIYOU "
            SqlStr += " "
            SqlStr += "FROM C15_UNYO "
            SqlStr += " "
            SqlStr += "WHERE  "
            SqlStr += "UNYO_KEY LIKE '月次処理履歴%'  AND "
            ' Single quotes in the company code are doubled so it stays one SQL literal, e.g. A'B
            ' becomes A''B.
            SqlStr += "KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            SqlStr += "ORDER BY  "
            ' Rows appear oldest first by maintenance timestamp.
            SqlStr += "MNT_YMD  "


            dsDataSet = New DataSet


            ComErr = FK01.gcnnMain.ExecuteAdapter(SqlStr, dsDataSet, "")

            ' Inv sets code 15 with an empty message; any other error leaves -255 and uses the
            ' screen name as the message so the constructor still shows a warning.
            If ComErr <> 0 Then
                If ComErr = Com01Def.Com01Err.Inv Then
                    RtnCode = 15
                Else
                    PO_ErrMsg = C_GAMEN_NAME
                End If
                Exit Try
            End If


            Dim stv As FarPoint.Win.Spread.FpSpread

            stv = SpreadGrid
            With stv

                ' One sheet row per result row, so row index lp in the table matches row lp in the
                ' sheet.
                .ActiveSheet.RowCount = dsDataSet.Tables.Item(0).Rows.Count


                For lp As Integer = 0 To dsDataSet.Tables.Item(0).Rows.Count - 1

                    Dim dr As DataRow = dsDataSet.Tables(0).Rows(lp)

                    ' NENGETU must hold at least six characters as year then month, e.g. 202301
                    ' becomes 2023年01月; a shorter value makes Substring throw, which the Catch
                    ' below turns into the error message.
                    SpdComm.SetCellValue_String(.ActiveSheet, lp, colIdx.NENGETU, _
                    CStr(dr.Item("NENGETU")).Substring(0, 4) & "年" & CStr(dr.Item("NENGETU")).Substring(4, 2) & "月", False)

                    SpdComm.SetCellValue_String(.ActiveSheet, lp, colIdx.TAN_NM, _
                     CStr(dr.Item("TAN_NM")), False)

                    ' The timestamp is shown with seconds, e.g. 2023/01/25 09:05:03.
                    SpdComm.SetCellValue_String(.ActiveSheet, lp, colIdx.ExecutedAt, _
                    Format((dr.Item("MNT_YMD")), "yyyy/MM/dd HH:mm:ss"), False)

                    SpdComm.SetCellValue_String(.ActiveSheet, lp, colIdx.Content, _
                    CStr(dr.Item("NAIYOU")), False)

                Next

            End With

            RtnCode = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name

        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message set
            ' above.
            Try
                If Not dsDataSet Is Nothing Then
                    dsDataSet.Dispose()
                    dsDataSet = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try
        ' Still -255 if an exception occurred before either code was set.
        Return RtnCode

    End Function
End Class
