' Shows the change history of a lot in a two-row-per-entry Spread grid on a dialog. The
' constructor registers the grid's two named cell styles, and the search button and F1 key both
' run ShowData. ShowData reads the lot number from the search box, fetches the history through
' LotDataModule.GrtLotRireki and fills the grid while a progress form runs. The close button and
' Escape end the dialog with an OK result. Every handler turns an exception into a message box
' text with the same stack-frame format.
Option Explicit On
Imports System.Data.OleDb
Imports GrapeCity.Win.Editors

Public Class FRM_F33_002

    ''' <summary>
    ''' The constructor registers both style names on spd1, and ShowData applies them cell by cell,
    ''' so they must stay matched.
    ''' </summary>
    Private Const C_STYLENAME_LEFT As String = "styLeft"
    Private Const C_STYLENAME_TANKA As String = "styTnk"

    ''' <summary>
    ''' 列番号
    ''' </summary>
    Private Enum enmCol As Integer
        ''' <summary>
        ''' The values are grid column indices from 0 to 11. ShowData shades the range 0..11 with a
        ''' literal 11, which equals Bikou2.
        ''' </summary>
        LotRenban = 0
        MntYmd = 1
        Inpman = 2
        LotInYmd = 3
        Kikaku = 4
        LotGenankaSur = 5
        LotGenankaJur = 6
        SurTaniNm = 7
        JurTaniNm = 8
        SellByYmd = 9
        Bikou = 10
        Bikou2 = 11
    End Enum

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim ErrMsg As String = ""
        Try
            'フォーカスの表示方法を決定するプロパティ
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'アクティブセルの色を有効にする
            SpdComm.SetFocusIndicator(spd1)

            'テンキー入力可能
            SpdComm.ChangeInputmap(spd1)

            ' A nonzero return means the style could not be added. Exit Sub leaves the rest of
            ' setup undone, but the Finally block still shows any message the helper wrote into
            ' ErrMsg.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_LEFT, ErrMsg, 255, True,
                               FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Sub
            End If
            ' Cells in this style hold values from -999,999,999 to 999,999,999, shown with the
            ' number of decimals held in FK01.gKetaTANKA_SYOSU_DISP.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, ErrMsg,
                               True, True, True,
                               FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Sub
            End If
            ' The grid panel stays hidden until the first search, and ShowData makes it visible.
            pnlMain.Visible = False

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the form
            ' type and the method that caught the error.
            Dim objSTF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & objSTF.GetMethod().ReflectedType.ToString & vbCrLf & objSTF.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The Abort result is kept only when setup produced a message, so a failed setup
                ' can be told apart from a normal close.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub FRM_F33_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
    End Sub
    ''' <summary>
    ''' This handler is wired to btnClose, and the Escape key also calls it directly with Nothing
    ''' arguments, which it never reads.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim ErrMsg As String = ""
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim objSTF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & objSTF.GetMethod().ReflectedType.ToString & vbCrLf & objSTF.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームのキーダウン(全てに共通な部分)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape follows the same path as the close button. F1 runs the search as if the search
        ' button had been clicked.
        Select Case e.KeyCode
            Case Keys.Escape
                Call btnOk_Click(Nothing, Nothing)
                e.Handled = True
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' LOT情報の変更履歴を表示する
    ''' </summary>
    ''' <param name="PO_TaisyoNm">(I)テーブル名</param>
    ''' <param name="PO_ErrMsg">(O)エラーメッセージ</param>
    ''' <returns>0:正常終了 15:対象データなし -255/その他:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ShowData(ByVal PO_TaisyoNm As String, ByRef PO_ErrMsg As String) As Integer
        ' The default stays -255 on every exit that does not reach success, such as a bad input,
        ' an error, a cancel or an exception. The only other return is 15 for no data.
        ShowData = -255

        Dim intRtn As Integer
        Dim ds As New DataSet
        Dim WK_LotRenban As Integer = 0
        Try
            pnlMain.Visible = True
            PO_ErrMsg = ""
            ' A blank box leaves WK_LotRenban at 0, and 0 is the value GrtLotRireki receives.
            ' IsNumeric accepts text such as "1.5", which CInt then rounds to 2.
            If txtSearch_LotRenban.Text.Trim <> "" Then
                If IsNumeric(txtSearch_LotRenban.Text) Then
                    WK_LotRenban = CInt(txtSearch_LotRenban.Text)
                Else
                    PO_ErrMsg = "LOT連番は数値を入力してください"
                    ' Jumping out of the Try still runs the Finally block, so the form is enabled
                    ' again and the cursor is reset.
                    GoTo ExitProc
                End If
            End If
            ' Old results are cleared before fetching, so a failed or empty search leaves the grid
            ' empty.
            spd1.ActiveSheet.RowCount = 0
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The progress form has two stages. Stage 0 is counted once after the fetch, and stage
            ' 1 is counted once for each record.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            'バー表示
            m_frmSyori.SetBarValue(1, 0, 0)

            ' A return of 0 means success and 15 means no history. Any other code keeps -255 along
            ' with whatever message the module wrote.
            intRtn = LotDataModule.GrtLotRireki(WK_LotRenban, ds, PO_ErrMsg)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    ShowData = 15
                    PO_ErrMsg = "対象のLOT連番の変更履歴はありません"
                End If
                GoTo ExitProc
            End If

            m_frmSyori.CountUp(0)

            'データ設定
            With spd1.ActiveSheet
                ' Each record takes two grid rows. For example, 3 records give 6 rows, and record
                ' i fills rows 2i and 2i+1.
                .RowCount = ds.Tables(0).Rows.Count * 2
                Dim row As Integer = 0
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                    ' This range covers LotRenban, MntYmd and Inpman on the first row only,
                    ' because the second row leaves those three columns empty.
                    .Cells(row, 0, row, enmCol.Inpman).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.LotInYmd).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.LotInYmd).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.Kikaku).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.Kikaku).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.SurTaniNm).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.SurTaniNm).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.JurTaniNm).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.JurTaniNm).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.SellByYmd).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.SellByYmd).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.Bikou).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.Bikou).StyleName = C_STYLENAME_LEFT
                    .Cells(row, enmCol.Bikou2).StyleName = C_STYLENAME_LEFT
                    .Cells(row + 1, enmCol.Bikou2).StyleName = C_STYLENAME_LEFT

                    .Cells(row, enmCol.LotGenankaSur).StyleName = C_STYLENAME_TANKA
                    .Cells(row + 1, enmCol.LotGenankaSur).StyleName = C_STYLENAME_TANKA
                    .Cells(row, enmCol.LotGenankaJur).StyleName = C_STYLENAME_TANKA
                    .Cells(row + 1, enmCol.LotGenankaJur).StyleName = C_STYLENAME_TANKA

                    Dim dr As DataRow = ds.Tables(0).Rows(i)
                    ' The first row of each pair takes the columns without a suffix.
                    .Cells(row, enmCol.LotRenban).Text = dr("LOT_RENBAN")
                    .Cells(row, enmCol.MntYmd).Text = dr("MNT_YMD")
                    .Cells(row, enmCol.Inpman).Text = dr("INPMAN")
                    .Cells(row, enmCol.LotInYmd).Value = Com06_DayFmt(dr("LOT_IN_YMD"))
                    .Cells(row, enmCol.Kikaku).Text = dr("KIKAKU")
                    .Cells(row, enmCol.LotGenankaSur).Text = dr("LOT_GENTANKA_SUR")
                    .Cells(row, enmCol.LotGenankaJur).Text = dr("LOT_GENTANKA_JUR")
                    .Cells(row, enmCol.SurTaniNm).Text = dr("SUR_TANI_NM")
                    .Cells(row, enmCol.JurTaniNm).Text = dr("JUR_TANI_NM")
                    .Cells(row, enmCol.SellByYmd).Text = Com06_DayFmt(dr("SELL_BY_YMD"))
                    .Cells(row, enmCol.Bikou).Text = dr("BIKOU")
                    .Cells(row, enmCol.Bikou2).Text = dr("BIKOU2")

                    '2行目
                    .Cells(row + 1, enmCol.LotInYmd).Value = Com06_DayFmt(dr("LOT_IN_YMD_BF"))
                    ' The second row takes the matching _BF columns in the same grid columns, so
                    ' each value can be compared with the one directly above it.
                    .Cells(row + 1, enmCol.Kikaku).Text = dr("KIKAKU_BF")
                    .Cells(row + 1, enmCol.LotGenankaSur).Text = dr("LOT_GENTANKA_SUR_BF")
                    .Cells(row + 1, enmCol.LotGenankaJur).Text = dr("LOT_GENTANKA_JUR_BF")
                    .Cells(row + 1, enmCol.SurTaniNm).Text = dr("SUR_TANI_NM_BF")
                    .Cells(row + 1, enmCol.JurTaniNm).Text = dr("JUR_TANI_NM_BF")
                    .Cells(row + 1, enmCol.SellByYmd).Text = Com06_DayFmt(dr("SELL_BY_YMD_BF"))
                    .Cells(row + 1, enmCol.Bikou).Text = dr("BIKOU_BF")
                    .Cells(row + 1, enmCol.Bikou2).Text = dr("BIKOU2_BF")

                    ' Only the first row of each pair is shaded, which marks where each pair
                    ' starts.
                    .Cells(row, 0, row, 11).BackColor = Color.FromArgb(248, 203, 173)

                    row += 2
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the progress form handle a cancel click during the loop.
                    ' Without it, CancelClicked could not change until the loop ended.
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        ' After a cancel, the pairs already filled stay visible and the remaining
                        ' rows stay blank, because RowCount was set before the loop.
                        GoTo ExitProc
                    End If
                Next i

            End With

            ' This call runs before the progress form closes, both here and in the Finally path,
            ' where it gets an empty message.
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            'バーを閉じる
            m_frmSyori.Close()
            ' Clearing the field makes the Finally block skip a second Close.
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ShowData = 0

        Catch ex As Exception
            Dim objSTF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objSTF.GetMethod().ReflectedType.ToString & vbCrLf & objSTF.GetMethod().Name
        Finally
            ' Errors while closing the progress form are ignored, so re-enabling the form and
            ' resetting the cursor always run.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    ''バーを閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
' The label sits after the Try block, so each GoTo ExitProc runs the Finally block before the
' function returns.
ExitProc:

    End Function

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim ErrMsg As String = ""
        Try
            ' The return code is ignored. The outcome reaches the user only through ErrMsg, which
            ' covers bad input, no history, a cancel or an error.
            ShowData("", ErrMsg)

        Catch ex As Exception
            Dim objSTF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & objSTF.GetMethod().ReflectedType.ToString & vbCrLf & objSTF.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
