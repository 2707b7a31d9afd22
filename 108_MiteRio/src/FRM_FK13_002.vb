' Shows a dialog listing the warehouses of company gstrKaiCd that have no M53_SOUKO_HIN row for
' the item code in FK13.m_SansyoInfo.HIN_CD, and returns the one the user picks. The constructor
' sets up a three-column grid with no data, and Load runs the query through SpdDataSetting, which
' binds the result to the grid. It also pre-selects the row named by InitSel_SOUKO_CD and enables
' Select only when CanSelect allows it and rows exist. Double-click, Enter or the Select button
' all go through SelectData. SelectData copies the active row into FK13.m_SansyoInfo.SelData, sets
' IsSelected and closes the form. The field m_ds carries the query result from the loader to
' SelectData.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Math
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports FarPoint.Win

Public Class FRM_FK13_002

#Region "定数"
    '   マジック･ナンバー
    Private Enum colIdx
        ''' <summary>
        ''' Member order gives the grid column position and member names give the bound field names,
        ''' so each must match a column alias in MakeSqlRead.
        ''' </summary>
        SOUKO_CD
        SOUKO_RM
        JIGYOU_RM
        ''' <summary>
        ''' Not a column: its value, 3, is the column count.
        ''' </summary>
        ColCnt

    End Enum

    '   画面名
    Private Const C_GAMEN_NAME As String = "未登録倉庫一覧"
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Holds the last query result and is read by SelectData; Nothing means there is no usable
    ''' data, which makes selection do nothing.
    ''' </summary>
    Private m_ds As DataSet = Nothing
#End Region


#Region "処理モード"
    ''' <summary>
    ''' フォームの初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '----------------------------
        '   初期処理
        '----------------------------
        '・変数定義
        Dim strErrMsg As String = ""

        Try

            '・初期化処理
            Call MyInitialize(strErrMsg)

        Catch ex As Exception
            ' Frame 0 is the current method, so the message ends with this type and method name.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Marks the dialog as aborted so a caller checking DialogResult can tell that
                ' setup failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try


    End Sub

    ''' <summary>
    ''' フォームの初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step succeeds; the constructor ignores this value and looks only
        ' at PO_ErrMsg.
        MyInitialize = -255

        Try

            '・引数のクリア
            PO_ErrMsg = ""

            '参照スプレッドの設定
            Me.spd1.TabStripPolicy = TabStripPolicy.Never
            Me.spd1.Dock = DockStyle.Fill
            Call SpdComm.SetFocusIndicator(Me.spd1)
            Call SpdComm.ChangeInputmap(Me.spd1)
            With Me.spd1_Main
                ' Index -1 addresses all columns or rows, so sizing is locked grid-wide.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False
                CType(.Rows.Default, Row).Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                Me.spd1.SelectionBlockOptions = SelectionBlockOptions.Columns
                .OperationMode = OperationMode.SingleSelect
                ' With auto-generation off, only the three configured columns show, so JIGYOU_CD
                ' stays in the DataSet but is not displayed.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                .ColumnCount = CInt(colIdx.ColCnt)

                For col As Integer = 0 To CInt(colIdx.ColCnt) - 1

                    ' Binds by enum name: for example, col 0 becomes "SOUKO_CD" and col 2 becomes
                    ' "JIGYOU_RM".
                    .Columns(col).DataField = CType(col, colIdx).ToString

                Next

                ' Starts empty; rows appear only when Load runs SpdDataSetting.
                .DataSource = Nothing
                .RowCount = 0

            End With

           
            '・ボタンの設定
            btnSelect.Enabled = False


            StartPosition = FormStartPosition.CenterParent

            '・終了処理
            MyInitialize = 0

        Catch ex As System.Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Form_Loadイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK13_002_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'スプレッドの設定(DB アクセス時のみ必要な処理)
        Call SpdDataSetting()

    End Sub

#End Region

#Region "キーイベント"

    ''' <summary>
    ''' フォームのキー制御
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントによって発生するデータ</param>
    ''' <remarks></remarks>
    Private Sub FRM_FK13_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
       
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape closes only while Cancel is enabled, so it matches what the Cancel button
                ' allows.
                If btnCancel.Enabled = True Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 参照スプレッドクリックダブルイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick

        ' Select stays disabled when there are no rows or CanSelect is false, so a double-click
        ' then does nothing.
        If btnSelect.Enabled = True Then
            Call SelectData()
        End If

    End Sub

    ''' <summary>
    ''' 参照スプレッドキーダウンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown

        If e.KeyCode = Keys.Enter Then
            If btnSelect.Enabled = True Then
                ' Marks the key as handled so the grid does not also act on Enter.
                e.Handled = True
                Call SelectData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' 選択ボタンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        Call SelectData()
    End Sub

    ''' <summary>
    ''' キャンセルボタンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "スプレッド処理"
    ''' <summary>
    ''' SPREADデータ設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SpdDataSetting()

        Dim strErrMsg As String = ""
        Dim sql As String = ""
        Dim InitSelRowIdx As Integer = -1
        ' Set only after binding succeeds; the Finally block uses it to decide whether to clear
        ' the grid.
        Dim OkFlag As Boolean = False

        Try

            '・ボタンの設定
            btnSelect.Enabled = False

            '・スプレッドの初期化
            With Me.spd1_Main
                .RowCount = 0
            End With

            '・検索条件の設定
            sql = MakeSqlRead()

            '・データセット
            If m_ds IsNot Nothing Then
                ' Frees the previous result before reloading.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            Select Case gcnnMain.ExecuteAdapter(sql, m_ds, "")
                ' Both result codes are treated as a readable result, and the returned set is
                ' bound even when it is empty.
                Case Com01Err.Ok, Com01Err.Inv
                    With Me.spd1_Main
                        .DataSource = m_ds
                        If .RowCount > 0 Then


                            With FK13.m_SansyoInfo

                                ' A blank initial code skips the search, and row 0 is used.
                                If Trim(.InitSel_SOUKO_CD) <> "" Then

                                    For Idx As Integer = 0 To m_ds.Tables(0).Rows.Count - 1

                                        With m_ds.Tables(0).Rows(Idx)

                                            ' Both sides are trimmed, so " A01" matches "A01 ";
                                            ' the first match wins.
                                            If CStr(.Item("SOUKO_CD")).Trim = Trim(FK13.m_SansyoInfo.InitSel_SOUKO_CD) Then
                                                InitSelRowIdx = Idx
                                                Exit For
                                            End If

                                        End With

                                    Next

                                End If

                            End With

                            If InitSelRowIdx = -1 Then
                                InitSelRowIdx = 0
                            End If

                            ' The active cell is set before ShowActiveCell so the scroll has a
                            ' target row.
                            .SetActiveCell(InitSelRowIdx, 0)
                            Me.spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                            .SetActiveCell(InitSelRowIdx, 0)
                            
                        End If
                        ' Non-short-circuit And on two Booleans: Select is enabled only when the
                        ' caller allows selection and at least one row was loaded.
                        btnSelect.Enabled = FK13.m_SansyoInfo.CanSelect And (.RowCount > 0)


                        OkFlag = True

                    End With

                Case Else
                    strErrMsg = "倉庫マスタの読み込みに失敗しました。"

            End Select


        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            Try
                ' On any failure, the grid is emptied and m_ds is dropped, so a later SelectData
                ' exits at its null check.
                If OkFlag = False Then
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception

            End Try

            ' The error is shown after cleanup, so the dialog stays open with an empty,
            ' unselectable list.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
#End Region

#Region "ＳＱＬ"

    ''' <summary>
    ''' ＳＱＬ文作成(マスタ存在チェック)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead() As String

        Dim Sb As New StringBuilder
        Sb.Length = 0

        Sb.AppendLine("SELECT ")
        Sb.AppendLine(" M50.SOUKO_CD, M50.SOUKO_RM, M50.JIGYOU_CD, ")
        Sb.AppendLine(" ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM ")
        Sb.AppendLine("FROM ")
        ' Takes every warehouse of the company, with the business office name from M20 when one
        ' exists; ISNULL turns a missing office name into an empty string instead of NULL.
        Sb.AppendLine(" M50_SOUKO AS M50 ")
        Sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        Sb.AppendLine("  (M50.KAISYA_CD = M20.KAISYA_CD AND ")
        Sb.AppendLine("   M50.JIGYOU_CD = M20.JIGYOU_CD) ")
        ' Anti-join: the subquery lists warehouses that already have a row for this item whose
        ' item also exists in M52. Warehouses with no match get NULL in M53S and are kept by the
        ' IS NULL test below.
        Sb.AppendLine(" LEFT JOIN ( ")
        Sb.AppendLine("SELECT ")
        Sb.AppendLine(" M53.KAISYA_CD, M53.SOUKO_CD ")
        Sb.AppendLine("FROM ")
        Sb.AppendLine(" M53_SOUKO_HIN AS M53 ")
        Sb.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        Sb.AppendLine("  (M53.KAISYA_CD = M52.KAISYA_CD AND ")
        Sb.AppendLine("   M53.HIN_CD = M52.HIN_CD) ")
        Sb.AppendLine("WHERE ")
        ' Quotes are doubled before splicing the value in, so an item code A'B becomes 'A''B' in
        ' the SQL text.
        Sb.AppendLine(" M53.HIN_CD = '" & Replace(FK13.m_SansyoInfo.HIN_CD, "'", "''") & "' AND ")
        Sb.AppendLine(" M53.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
        Sb.AppendLine(" ) AS M53S ON ")
        Sb.AppendLine("  (M50.KAISYA_CD = M53S.KAISYA_CD AND ")
        Sb.AppendLine("   M50.SOUKO_CD = M53S.SOUKO_CD) ")
        Sb.AppendLine("WHERE ")
        Sb.AppendLine(" M53S.SOUKO_CD IS NULL AND ")
        Sb.AppendLine(" M50.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
        Sb.AppendLine("ORDER BY ")
        ' Sorted by warehouse code, so grid row i is table row i, which SelectData relies on.
        Sb.AppendLine(" M50.SOUKO_CD ")


        Return Sb.ToString

    End Function

#End Region

#Region "関数"


    ''' <summary>
    ''' 選択したデータを設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectData()

        Dim strErrMsg As String = ""
        Dim m_Dr As DataRow

        Try
            ' Each guard leaves the form open without touching the selection data: no dataset, no
            ' table, no rows, or no active row.
            If m_ds Is Nothing Then
                Exit Sub
            End If

            If m_ds.Tables.Count = 0 Then
                Exit Sub
            End If

            If m_ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            If spd1_Main.ActiveRowIndex < 0 Then
                Exit Sub
            End If

            With spd1_Main

                ' Uses the grid's active row index directly as the table row index, so grid and
                ' table row order must match.
                m_Dr = m_ds.Tables(0).Rows(.ActiveRowIndex)

                With FK13.m_SansyoInfo

                    ' Flags the selection before copying the values, and the form closes only
                    ' after all four fields are copied.
                    .IsSelected = True

                    With .SelData

                        .SOUKO_CD = CStr(m_Dr("SOUKO_CD")).Trim
                        .SOUKO_RM = CStr(m_Dr("SOUKO_RM")).Trim
                        .Souko_JIGYOU_CD = CStr(m_Dr("JIGYOU_CD")).Trim
                        ' JIGYOU_RM comes from ISNULL in the query, so CStr here never gets DBNull
                        ' from an unmatched office join.
                        .Souko_JIGYOU_RM = CStr(m_Dr("JIGYOU_RM")).Trim

                    End With

                End With

            End With

            ' Closes without setting DialogResult, so callers learn of a selection through
            ' IsSelected.
            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, FRM_FK13_002.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

End Class
