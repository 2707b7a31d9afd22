''' <summary>
''' Shows a two-column grid of company codes and names and returns the code of the row the user
''' picks. The constructor clears the selection and lays out the grid through SetSpdDefine, and the
''' Load handler then fills one row per record from m_clsKaisya.GetKaisya. OK, F5, Cancel and Escape
''' all close the form, but only OK and F5 store a code in the public m_SelCd with DialogResult OK,
''' so callers should read m_SelCd only after an OK result.
''' </summary>
Public Class CompanyListForm
    Public m_SelCd As String

    Private Const C_STYLENAME_TEXT As String = "styText"

    '''=========================================================================
    '''<summary>コンストラクタ</summary>
    '''=========================================================================
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        Try
            ' Starts empty so that a cancelled or aborted dialog leaves the caller an empty code.
            Me.m_SelCd = ""

            ' Its return code is not checked here; a failure has already shown its own message box
            ' inside SetSpdDefine.
            Call SetSpdDefine()

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As New StackTrace()

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "会社登録", MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                ' Marks the dialog as aborted so the caller can tell setup failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    '''=========================================================================
    '''<summary>
    '''システム初期処理(コントロールの初期状態などの設定)
    '''</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''=========================================================================
    Private Sub CompanyListForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim p_lstKaisya As New List(Of CompanyRepository.CompanyRecord)

        Try
            ' On a negative result the Finally block still runs, so any message GetKaisya put in
            ' strErrMsg is shown and the dialog is set to Abort.
            If m_clsKaisya.GetKaisya(p_lstKaisya, strErrMsg) < 0 Then
                Exit Sub
            End If

            With spdMain.ActiveSheet
                ' Sizes the sheet to the record count; SetSpdDefine left it at zero rows and two
                ' columns.
                spdMain.ActiveSheet.RowCount = p_lstKaisya.Count
                ' Applies the left-aligned, vertically centred text style made in SetSpdDefine to
                ' every cell at once.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Column 0 holds the code that btnOk_Click later reads, and column 1 holds the
                ' name.
                For i As Integer = 0 To p_lstKaisya.Count - 1
                    .Cells(i, 0).Text = p_lstKaisya.Item(i).Code
                    .Cells(i, 1).Text = p_lstKaisya.Item(i).Name
                Next
            End With

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '''=========================================================================
    '''<summary>
    '''スプレッドシート内容初期化処理
    '''</summary>
    '''=========================================================================
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        ' Stays -255 unless every step reaches the success assignment below, so both an exception
        ' and the early Exit Try return -255.
        Dim intRet As Integer = -255

        Try
            Me.spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            Call SetFocusIndicator(Me.spdMain)
            Call ChangeInputmap(Me.spdMain)

            '書式のセット
            Me.spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
            'Formulas and custom names must be loaded with R1C1 reference style
            Me.spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            ' Registers the named style that CompanyListForm_Load applies to the filled cells.
            intRtn = AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strErrMsg,
                                         255, True,
                                         FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                         FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' A non-zero result skips the column setup, and Finally shows the message
            ' AddNamedStyle_Text left in strErrMsg.
            If intRtn <> 0 Then
                Exit Try
            End If

            ' Two columns fit the code and name; rows are added later by the Load handler.
            Me.spdMain.ActiveSheet.ColumnCount = 2
            Me.spdMain.ActiveSheet.RowCount = 0

            intRet = 0

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As New StackTrace()

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return (intRet)
    End Function

    '''=========================================================================
    '''<summary>フォームのキーイベント(KeyDown)</summary>
    '''=========================================================================
    Private Sub CompanyListForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Marking the key as handled keeps it from being processed further after the form
                ' reacts.
                e.Handled = True

                Close()
            Case Keys.F5
                e.Handled = True

                ' F5 acts as the OK button, taking the code from the current row and closing with
                ' DialogResult OK.
                btnOk_Click(Nothing, Nothing)
                Exit Select
            Case Else
        End Select
    End Sub

    '''=========================================================================
    '''<summary>OKボタンの処理</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''=========================================================================
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The grid selects whole rows, so the active row is the row the user chose.
        Dim intRowIndex = Me.spdMain.ActiveSheet.ActiveRowIndex

        Me.m_SelCd = Me.spdMain.ActiveSheet.Cells(intRowIndex, 0).Text
        ' Setting OK before Close is what tells the caller that m_SelCd holds a chosen code.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    '''=========================================================================
    '''<summary>キャンセル処理(ボタンClick)</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''=========================================================================
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without touching m_SelCd, so it keeps the empty value set in the constructor.
        Close()
    End Sub
End Class
