''' <summary>
''' Lists change-history entries in a Spread grid and lets the user reload them filtered by the item
''' chosen in a combo box. The constructor sets up the grid and a left-aligned text style, then
''' calls ShowData with an empty name. The re-display button and F1 call ShowData with the selected
''' item's text. ShowData fills three parallel lists through ReadRireki and copies them into the
''' sheet row by row. Failures become message strings shown in warning boxes, and Escape closes the
''' form with an OK result.
''' </summary>
Public Class FRM_F70_002
    ''' <summary>
    ''' 文字列左寄スタイル
    ''' </summary>
    Private Const C_STYLENAME_LEFT As String = "styLeft"
    ''' <summary>
    ''' These three lists are parallel, and index i of each gives columns 0, 1 and 2 of row i.
    ''' ShowData sizes the sheet from m_info, so the other two lists must hold at least as many
    ''' entries.
    ''' </summary>
    Dim m_date_Inpman As New List(Of String)
    Dim m_info As New List(Of String)
    Dim m_Nm As New List(Of String)

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim StrErrMsg As String = ""    '呼び出し元に返すエラーメッセージ文字列

        Try
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(spd1)
            Call SpdComm.ChangeInputmap(spd1)

            ' A non-zero result skips the initial load. The Finally block then aborts only if
            ' StrErrMsg was filled.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_LEFT, StrErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            'データ表示（初期表示は全件表示）
            Call ShowData("", StrErrMsg)
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace
            ' The message joins the exception text with the declaring type and name of frame 0 of
            ' a new stack trace.
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort is set when any message exists, so a caller showing the form can tell that
                ' setup failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_F70_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '初期設定

        'キーイベントの設定
        Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
    End Sub

    ''' <summary>
    ''' 「ＯＫ」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Dim strErrMsg As String = ""    '呼び出し元に返すエラーメッセージ文字列

        Try
            ' The result is set before Close so that the caller's dialog call returns OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' ＥＳＣキーで画面を閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through the same path as the close button and F1 through the re-display
        ' button. Setting Handled stops the key from being processed further.
        Select Case e.KeyCode
            Case Keys.Escape
                btnOk_Click(Nothing, Nothing)
                e.Handled = True
            Case Keys.F1
                btnSearch_Click(Nothing, Nothing)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 変更履歴の内容を一覧に表示する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData(PO_TaisyoNm As String,
                              ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 on any early exit or exception and becomes 0 only after the grid
        ' is filled.
        ShowData = -255

        Try
            PO_ErrMsg = ""

            ' A negative result leaves the grid unchanged and keeps whatever message ReadRireki
            ' put in PO_ErrMsg.
            If ReadRireki(PO_TaisyoNm, m_date_Inpman, m_info, m_Nm, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            With spd1.ActiveSheet

                '明細の初期化
                .RowCount = 0
                ' Clearing to zero first drops the previous rows, so a search returning 3 entries
                ' leaves exactly rows 0 to 2.
                .RowCount = m_info.Count

                '文字列系は左寄スタイル設定
                If .RowCount > 0 Then
                    ' The guard matters because an empty result would make the range end at row
                    ' -1.
                    .Cells(0, 0, .RowCount - 1, 2).StyleName = C_STYLENAME_LEFT
                End If
                For i As Integer = 0 To m_info.Count - 1
                    .Cells(i, 0).Text = m_date_Inpman(i)
                    .Cells(i, 1).Text = m_info(i)
                    .Cells(i, 2).Text = m_Nm(i)
                Next

            End With

            ShowData = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 再表示ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""    '呼び出し元に返すエラーメッセージ文字列

        ' ShowData's return value is ignored here, so only a non-empty message signals failure.
        Try
            'データ表示（初期表示は全件表示）
            Call ShowData(cboTaisyo.SelectedItem.Text, strErrMsg)
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' Unlike the constructor, an error here leaves the form open and its DialogResult
            ' untouched.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
End Class
