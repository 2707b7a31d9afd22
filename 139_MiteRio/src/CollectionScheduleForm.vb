''' <summary>
''' Shows a read-only grid listing either scheduled collections or scheduled settlements for one
''' code, picked by the constructor's Boolean flag, and lets the user delete the selected row. Load
''' first calls SetSpdDefine to register cell styles and set column titles and visibility for the
''' chosen mode, then looks up the display name and fills m_ds through SettlementDataAccess, then
''' calls SetToSpread to copy m_ds.Tables(0) into the sheet. Delete removes the record behind the
''' active row, reloads m_ds and redraws the sheet the same way. Errors travel as message strings
''' and are shown in each handler's Finally block.
''' </summary>
Public Class CollectionScheduleForm
    ''' <summary>
    ''' Sheet column indices in display order, DataNo = 0 through SeqskRm = 10; SetToSpread also
    ''' styles columns 3 and 7 to 9 by bare number, so reordering members changes which columns
    ''' those styles reach.
    ''' </summary>
    Public Enum enmCol
        DataNo = 0
        SimeYmd_NoDisp
        SimeYmd
        DenNo
        KaisyuYmd
        KaisyuSyuFl
        KaisyuSyuNm
        KaisyuKin
        UtiKaikakeKin
        UtiMiharaiKin
        SeqskRm
    End Enum
    Private Const C_STYLENAME_TEXT As String = "styLeft"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styCenter"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    '   メンバー変数
    Private m_KaisyuItiran As Boolean
    Private m_TaisyoCd As String
    ''' <summary>
    ''' Holds the rows shown in the sheet; the delete handler reads it by the sheet's active row
    ''' index, so it must stay in the same row order as the sheet.
    ''' </summary>
    Private m_ds As DataSet

    Public Sub New(ByVal PI_IsKaisyu As Boolean, ByVal PI_TaisyoCd As String, ByVal PI_NeedDelBtn As Boolean)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent()呼び出しの後で初期化を追加します。
        m_KaisyuItiran = PI_IsKaisyu
        If m_KaisyuItiran Then
            Me.Text = "回収予定一覧"
        Else
            Me.Text = "決済予定一覧"
        End If
        m_TaisyoCd = PI_TaisyoCd
        ' The delete button is shown only when the caller asks for it; Load and SetToSpread can
        ' still hide or disable it later.
        btnDelete.Visible = PI_NeedDelBtn
        lblNyukinGrpKbn.Text = ""
    End Sub

    Private Sub CollectionScheduleForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' m_ds stays Nothing when Load fails before the data is fetched, so it is only disposed
        ' when it was filled.
        If m_ds IsNot Nothing Then
            m_ds.Dispose()
        End If
    End Sub

    Private Sub CollectionScheduleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ErrMsg As String = ""
        Dim SeqskNm As String = ""
        Dim NyukinGrpKbnNm As String = ""
        Try
            ' SetSpdDefine must run before the group check below, because it hides the SeqskRm
            ' column and the check may show it again.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            If m_KaisyuItiran = True Then
                ' A nonzero return stops the load; any text put into ErrMsg is shown by the
                ' Finally block.
                If SettlementDataAccess.GetSeqskNm(m_TaisyoCd, SeqskNm, NyukinGrpKbnNm, ErrMsg) <> 0 Then
                    Exit Sub
                End If
                lblSeqskCdNm.Text = m_TaisyoCd & " " & SeqskNm
                ' The remarks column and group labels appear only when a group name came back;
                ' lblNyukinGrpKbn.Text keeps this value so the delete handler can pass it again
                ' when it reloads.
                If NyukinGrpKbnNm <> "" Then
                    lblTitle_NyukinGrpKbn.Visible = True
                    lblNyukinGrpKbn.Visible = True
                    lblNyukinGrpKbn.Text = NyukinGrpKbnNm
                    Spread.ActiveSheet.Columns(enmCol.SeqskRm).Visible = True
                End If
                If SettlementDataAccess.GetKaisyuData(m_TaisyoCd, NyukinGrpKbnNm, m_ds, ErrMsg) <> 0 Then
                    Exit Sub
                End If
            Else
                If SettlementDataAccess.GetSihskNm(m_TaisyoCd, SeqskNm, ErrMsg) <> 0 Then
                    Exit Sub
                End If
                lblSeqskCdNm.Text = m_TaisyoCd & " " & SeqskNm
                If SettlementDataAccess.GetKesaiData(m_TaisyoCd, m_ds, ErrMsg) <> 0 Then
                    Exit Sub
                End If
            End If

            ' SetToSpread reports failure only through ErrMsg, so its return code is not checked
            ' and the Finally block shows the message.
            SetToSpread(ErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() _
                     & vbCrLf & sf.GetMethod().Name
        Finally
            ' On any error the grid and delete button are hidden, leaving only the message and the
            ' OK button.
            If ErrMsg <> "" Then
                Spread.Visible = False
                btnDelete.Visible = False
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub CollectionScheduleForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Enter acts as the OK button, and Escape closes the form without setting DialogResult
            ' to OK.
            Case Windows.Forms.Keys.Enter
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
            Case Windows.Forms.Keys.Escape
                e.Handled = True
                Me.Close()
                Exit Sub
        End Select

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim ErrMsg As String = ""
        Dim RowNr As Integer

        Try
            ' The second button (No) is the default, so pressing Enter in the dialog does not
            ' delete.
            If MessageBox.Show("選択中の行を削除してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, _
                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' The active sheet row is used directly as an index into m_ds.Tables(0), which holds
            ' because SetToSpread writes one sheet row per table row in the same order.
            RowNr = Spread.ActiveSheet.ActiveRowIndex
            If m_KaisyuItiran = True Then
                ' Only a negative return is treated as failure here, while the reload below stops
                ' on any nonzero return.
                If SettlementDataAccess.DeleteKaisyuData(m_TaisyoCd, CInt(m_ds.Tables(0).Rows(RowNr)("DATA_NO")), _
                                         CStr(m_ds.Tables(0).Rows(RowNr)("SIME_YMD")), CStr(m_ds.Tables(0).Rows(RowNr)("KAISYU_YMD")), _
                                         CType(m_ds.Tables(0).Rows(RowNr)("KAISYU_SYU_FL"), FKDef.genmKaisyuSyuFl), ErrMsg) < 0 Then
                    Exit Sub
                End If
                ' After deleting, the list is read again with the same group name that Load used,
                ' then redrawn, so the sheet shows what the store now holds.
                If SettlementDataAccess.GetKaisyuData(m_TaisyoCd, lblNyukinGrpKbn.Text, m_ds, ErrMsg) <> 0 Then
                    Exit Sub
                End If
            Else
                If SettlementDataAccess.DeleteKesaiData(m_TaisyoCd, CInt(m_ds.Tables(0).Rows(RowNr)("DATA_NO")), _
                                         CStr(m_ds.Tables(0).Rows(RowNr)("SIME_YMD")), CStr(m_ds.Tables(0).Rows(RowNr)("KAISYU_YMD")), _
                                         CType(m_ds.Tables(0).Rows(RowNr)("KAISYU_SYU_FL"), FKDef.genmKaisyuSyuFl), ErrMsg) < 0 Then
                    Exit Sub
                End If
                If SettlementDataAccess.GetKesaiData(m_TaisyoCd, m_ds, ErrMsg) <> 0 Then
                    Exit Sub
                End If
            End If

            SetToSpread(ErrMsg)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() _
                     & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                ' After an error the delete button is disabled for the rest of the form's life,
                ' since only SetToSpread enables it again.
                btnDelete.Enabled = False
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when every style and column setting succeeds and -255 otherwise; each Exit Try
    ''' after a failed style call skips the rest and goes to Finally with the message in ErrMsg.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim ErrMsg As String = ""
        Dim RtnCod As Integer = -255

        Try
            Spread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            SpdComm.SetFocusIndicator(Spread)
            SpdComm.ChangeInputmap(Spread)
            ' Registers named styles that SetToSpread later assigns by name; a style that was not
            ' registered here cannot be applied to cells.
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                         FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_RIGHT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                         FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_CENTER, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                         FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_INTEGER, 0, _
                                             0, 999999999, True, ErrMsg, _
                                             True, True, True, _
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                             FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                             FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                Exit Try
            End If

            ' Both modes share the same columns and only change their titles; the settlement
            ' breakdown columns are shown only when FK01.gunyMIHARAI_OPTION equals
            ' FKDef.genmMiharaiOption.Ari.
            If m_KaisyuItiran = True Then
                'タイトル
                Spread.ActiveSheet.Columns(enmCol.DenNo).Label = "売上伝票No"
                Spread.ActiveSheet.Columns(enmCol.SimeYmd).Label = "請求締切日"
                Spread.ActiveSheet.Columns(enmCol.KaisyuYmd).Label = "回収予定日"
                Spread.ActiveSheet.Columns(enmCol.KaisyuSyuNm).Label = "回収種別"
                Spread.ActiveSheet.Columns(enmCol.KaisyuKin).Label = "回収予定額"
                Spread.ActiveSheet.Columns(enmCol.UtiKaikakeKin).Visible = False
                Spread.ActiveSheet.Columns(enmCol.UtiMiharaiKin).Visible = False
            Else
                '決済
                Spread.ActiveSheet.Columns(enmCol.DenNo).Label = "仕入伝票No"
                Spread.ActiveSheet.Columns(enmCol.SimeYmd).Label = "支払締切日"
                Spread.ActiveSheet.Columns(enmCol.KaisyuYmd).Label = "決済予定日"
                Spread.ActiveSheet.Columns(enmCol.KaisyuSyuNm).Label = "決済種別"
                Spread.ActiveSheet.Columns(enmCol.KaisyuKin).Label = "決済予定額"
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    Spread.ActiveSheet.Columns(enmCol.UtiKaikakeKin).Visible = True
                    Spread.ActiveSheet.Columns(enmCol.UtiMiharaiKin).Visible = True
                Else
                    Spread.ActiveSheet.Columns(enmCol.UtiKaikakeKin).Visible = False
                    Spread.ActiveSheet.Columns(enmCol.UtiMiharaiKin).Visible = False
                End If
            End If
            ' These hidden columns still hold each row's record number, raw closing date and type
            ' flag, which the sheet keeps alongside the shown text.
            Spread.ActiveSheet.Columns(enmCol.DataNo).Visible = False
            Spread.ActiveSheet.Columns(enmCol.SimeYmd_NoDisp).Visible = False
            Spread.ActiveSheet.Columns(enmCol.KaisyuSyuFl).Visible = False
            Spread.ActiveSheet.Columns(enmCol.SeqskRm).Visible = False

            RtnCod = 0
            Exit Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() _
                     & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return RtnCod
    End Function

    ''' <summary>
    ''' Redraws the whole sheet from m_ds.Tables(0) and returns 0, or -255 with the exception text
    ''' in PO_ErrMsg.
    ''' </summary>
    Private Function SetToSpread(ByRef PO_ErrMsg As String) As Integer
        Dim tbl As DataTable
        Dim sheet1 As FarPoint.Win.Spread.SheetView
        Dim RtnCod As Integer = -255

        Try
            PO_ErrMsg = ""
            tbl = m_ds.Tables(0)

            sheet1 = Spread.ActiveSheet
            ' Setting RowCount to the table's count removes rows left from an earlier draw, which
            ' matters after a delete.
            sheet1.RowCount = tbl.Rows.Count
            If sheet1.RowCount <> 0 Then
                ' Styles are applied widest first: all cells get left text, then columns 7 to 9
                ' (the three amounts) get the numeric style and column 3 (slip number) is right
                ' aligned, each later assignment overriding the earlier one.
                sheet1.Cells(0, 0, sheet1.RowCount - 1, sheet1.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                sheet1.Cells(0, 7, sheet1.RowCount - 1, 9).StyleName = C_STYLENAME_INTEGER
                sheet1.Cells(0, 3, sheet1.RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT
            End If

            For i As Integer = 0 To tbl.Rows.Count - 1
                ' The raw closing date goes into a hidden column so the next row can compare
                ' against it even when the shown date cell was left blank.
                sheet1.Cells(i, enmCol.SimeYmd_NoDisp).Text = CStr(tbl.Rows(i)("SIME_YMD"))
                ' A closing date is shown only on the first row of each run of equal dates; for
                ' dates A, A, B the shown cells are A, blank, B.
                If i <> 0 AndAlso sheet1.Cells(i - 1, enmCol.SimeYmd_NoDisp).Text = CStr(tbl.Rows(i)("SIME_YMD")) Then
                    sheet1.Cells(i, enmCol.SimeYmd).Text = ""
                Else
                    sheet1.Cells(i, enmCol.SimeYmd).Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(tbl.Rows(i)("SIME_YMD"))))
                End If
                sheet1.Cells(i, enmCol.DataNo).Text = CStr(tbl.Rows(i)("DATA_NO"))
                ' A slip number of "0" is shown as a blank cell.
                If CStr(tbl.Rows(i)("DEN_NO")) = "0" Then
                    sheet1.Cells(i, enmCol.DenNo).Text = ""
                Else
                    sheet1.Cells(i, enmCol.DenNo).Text = CStr(tbl.Rows(i)("DEN_NO"))
                End If
                sheet1.Cells(i, enmCol.KaisyuYmd).Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(tbl.Rows(i)("KAISYU_YMD"))))
                sheet1.Cells(i, enmCol.KaisyuSyuFl).Text = CStr(tbl.Rows(i)("KAISYU_SYU_FL"))
                sheet1.Cells(i, enmCol.KaisyuSyuNm).Text = CStr(tbl.Rows(i)("KAISYU_SYU_NM"))
                sheet1.Cells(i, enmCol.KaisyuKin).Value = CDec(tbl.Rows(i)("KAISYU_KIN"))
                sheet1.Cells(i, enmCol.UtiKaikakeKin).Value = CDec(tbl.Rows(i)("UTI_KAIK_KIN"))
                sheet1.Cells(i, enmCol.UtiMiharaiKin).Value = CDec(tbl.Rows(i)("UTI_MIHA_KIN"))
                ' Remarks are copied only when the group label is not blank, which is the same
                ' case in which Load makes that column visible.
                If lblNyukinGrpKbn.Text.Trim <> "" Then
                    sheet1.Cells(i, enmCol.SeqskRm).Text = CStr(tbl.Rows(i)("SEQSK_RM"))
                End If
            Next
            If sheet1.RowCount <> 0 Then
                ' Every cell is locked after filling, so the grid cannot be edited.
                sheet1.Cells(0, 0, sheet1.RowCount - 1, sheet1.ColumnCount - 1).Locked = True
            End If

            ' The first row's date cell becomes active and scrolled into view; with no rows the
            ' delete button is disabled, so the delete handler never reads an empty table.
            If sheet1.RowCount <> 0 Then
                Spread.ActiveSheet.SetActiveCell(0, enmCol.SimeYmd)
                Spread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                btnDelete.Enabled = True
            Else
                btnDelete.Enabled = False
            End If

            sheet1 = Nothing
            RtnCod = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() _
                     & vbCrLf & sf.GetMethod().Name
        End Try
        Return RtnCod
    End Function

End Class
