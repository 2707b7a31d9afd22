' Shows a read-only, two-column list of slips built from comma-separated strings; the constructor
' sets up the Spread grid, then writes one row per entry, and the close button just closes the
' form.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Class UnbilledSlipListForm

    Public Sub New(ByVal PI_MikeijoList As List(Of String))

        InitializeComponent()

        '書式変更
        Me.SlipGrid.TabStripPolicy = TabStripPolicy.Always

        'フォーカスインジケータ設定
        SpdComm.SetFocusIndicator(Me.SlipGrid)

        'INPUTMAPを再設定
        SpdComm.ChangeInputmap(Me.SlipGrid)

        '行列設定
        With Me.spd1_Main
            .Columns(-1).Resizable = False
            .RowHeader.Columns(-1).Resizable = False
            .Rows.Default.Height = 20
            .Rows(-1).Resizable = False
            .ColumnHeader.Rows(-1).Resizable = False
            Me.SlipGrid.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' With block selection off and read-only mode, the list can be viewed but not edited.
            .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
            .AutoGenerateColumns = False
            .DataAutoCellTypes = False
            .DataAutoSizeColumns = False
            .ColumnCount = 2
            ' Unbinding and clearing the rows leaves them to be filled by code below.
            .DataSource = Nothing
            .RowCount = 0
        End With

        '***********
        '* 初期表示 *
        '***********
        '行数設定
        Me.SlipGrid.ActiveSheet.RowCount = PI_MikeijoList.Count

        '伝票、伝票Noの表示
        For LC_i As Integer = 0 To PI_MikeijoList.Count - 1
            ' An entry like "A,123" puts A in column 0 and 123 in column 1; fields past the second
            ' are dropped, and an entry without a comma throws when index 1 is read.
            Dim LC_Ary() As String = PI_MikeijoList.Item(LC_i).ToString.Split(","c)
            Me.SlipGrid.ActiveSheet.Cells(LC_i, 0).Text = LC_Ary(0)
            Me.SlipGrid.ActiveSheet.Cells(LC_i, 1).Text = LC_Ary(1)
        Next LC_i

    End Sub

    '=========================================================================================
    '= イベント
    '=========================================================================================
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
