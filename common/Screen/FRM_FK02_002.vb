' Lists the rows of the caller's SQL, shows only the first two columns, and on selection copies
' the chosen row into FK02's record for the current mode. Load runs the query and places the
' cursor on the initial code; double-click, Enter in the grid and the select button all go to
' SelectRow, which writes the record, sets the selected flag and closes. The close button and
' Escape close without setting the flag. Fields are copied by column name where the row has them,
' so the caller's SELECT list decides which fields change.
Option Explicit On

''' <summary>
''' マスタデータ参照（コードと名称だけのマスタ：担当者、部課、事業所、倉庫、地区、各分類、回収方法、通貨、部署、見積摘要）。
''' FK02 の FK02_Search_* が genmFK02_Mode、gstrFK02_Sql、gblnFK02_initCd を設定して ShowDialog する。
''' 行が選ばれたら、そのモードの gusrFK02_* レコードに行の値を入れ、gblnFK02_Select を True にする。
''' 呼び出し元が前もって入れた項目（倉庫の JIGYOU_CD、品名分類の BNR_KBN など）は、行に列がなければそのまま残る。
''' </summary>
Public Class FRM_FK02_002
    Inherits Form

    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to controls created in this class rather than
    ''' in a designer file.
    ''' </summary>
    Private WithEvents grdList As New DataGridView
    Private WithEvents btnSelect As New Button
    Private WithEvents btnClose As New Button
    Private m_dt As DataTable

    Public Sub New()
        Me.Text = C_MSGBOX_TITLE
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(520, 420)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        With grdList
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .RowHeadersVisible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With

        Dim pnlFoot As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        btnSelect.Text = "選択"
        btnSelect.SetBounds(300, 6, 100, 28)
        btnClose.Text = "閉じる"
        btnClose.SetBounds(410, 6, 100, 28)
        pnlFoot.Controls.Add(btnSelect)
        pnlFoot.Controls.Add(btnClose)

        ' The grid is added before the panel, so it sits first in the z-order, which WinForms
        ' docks last; Fill then takes only the space above the panel.
        Me.Controls.Add(grdList)
        Me.Controls.Add(pnlFoot)
        ' Enter in a non-grid control presses Select; Escape reaches Close both through
        ' CancelButton and through the form's KeyDown handler.
        Me.AcceptButton = btnSelect
        Me.CancelButton = btnClose
    End Sub

    Private Sub FRM_FK02_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ds As New DataSet
        Dim strSql As String = FK02.gstrFK02_Sql
        Dim prms As New List(Of SqlClient.SqlParameter)
        ' The caller's SQL is wrapped as a derived table here, so it must return JIGYOU_CD and
        ' BUKA_CD columns.
        If FK02.genmFK02_Mode = FK02.FK02Mode.Tanto Then
            ' 担当者：渡された事業所（事業所が空の担当者も。FRM_FK02_001 の事業所の絞り込みと同じ）・部課の担当者だけ
            strSql = "SELECT * FROM (" & strSql & ") AS T WHERE (@JIGYOU_CD = '' OR T.JIGYOU_CD = @JIGYOU_CD OR T.JIGYOU_CD = '') AND (@BUKA_CD = '' OR T.BUKA_CD = @BUKA_CD)"
            prms.Add(New SqlClient.SqlParameter("@JIGYOU_CD", FK02.gusrFK02_Tanto.JIGYOU_CD))
            prms.Add(New SqlClient.SqlParameter("@BUKA_CD", FK02.gusrFK02_Tanto.BUKA_CD))
        End If
        ' Only a negative adapter result counts as failure; the form then closes straight from
        ' Load.
        If FK01.gcnnMain.ExecuteAdapter(strSql, ds, "", prms.ToArray()) < 0 Then
            MsgBox("マスタの読み込みに失敗しました。", MsgBoxStyle.Critical, C_MSGBOX_TITLE)
            Me.Close()
            Exit Sub
        End If
        ' The table name was passed empty, so the result is taken by index.
        m_dt = ds.Tables(0)
        grdList.DataSource = m_dt
        For i As Integer = 0 To grdList.Columns.Count - 1
            ' コードと名称（先頭の 2 列）だけを見せる
            grdList.Columns(i).Visible = (i < 2)
            ' 隠した列は Fill の幅を分け合わない（Mono は隠れた列にも幅を割り当てる）
            If i >= 2 Then grdList.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Next
        If grdList.Columns.Count > 0 Then grdList.Columns(0).HeaderText = "コード"
        If grdList.Columns.Count > 1 Then grdList.Columns(1).HeaderText = "名称"

        ' 入力されていたコードの行に合わせる
        Dim initCd As String = Trim(FK02.gblnFK02_initCd)
        ' Prefix match on the trimmed first column: the first row in query order that starts with
        ' the typed code gets the cursor. Example: typed 1 lands on the first of 10, 11, 12.
        If initCd <> "" Then
            For r As Integer = 0 To m_dt.Rows.Count - 1
                If Trim(CStr(m_dt.Rows(r)(0))).StartsWith(initCd) Then
                    grdList.CurrentCell = grdList.Rows(r).Cells(0)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub grdList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdList.CellDoubleClick
        ' Header clicks have RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then SelectRow(e.RowIndex)
    End Sub

    Private Sub grdList_KeyDown(sender As Object, e As KeyEventArgs) Handles grdList.KeyDown
        If e.KeyCode = Keys.Enter AndAlso grdList.CurrentRow IsNot Nothing Then
            ' Handled keeps the grid from moving to the next row before the current one is read.
            e.Handled = True
            SelectRow(grdList.CurrentRow.Index)
        End If
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        If grdList.CurrentRow IsNot Nothing Then SelectRow(grdList.CurrentRow.Index)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>選ばれた行をモードのレコードに入れて閉じる</summary>
    Private Sub SelectRow(ByVal PI_Row As Integer)
        ' Each mode reads the current FK02 record, overwrites only fields present and non-NULL in
        ' the row, then assigns the record back to FK02.
        Dim dr As DataRow = m_dt.Rows(PI_Row)
        Select Case FK02.genmFK02_Mode
            Case FK02.FK02Mode.Souko
                Dim rec As FK02.gtypSouko_Rec = FK02.gusrFK02_Souko
                rec.SOUKO_CD = Col(dr, "SOUKO_CD", rec.SOUKO_CD)
                rec.SOUKO_NM = Col(dr, "SOUKO_NM", rec.SOUKO_NM)
                rec.SOUKO_RM = Col(dr, "SOUKO_RM", rec.SOUKO_RM)
                rec.JIGYOU_CD = Col(dr, "JIGYOU_CD", rec.JIGYOU_CD)
                rec.SOUKO_BNR_CD = Col(dr, "SOUKO_BNR_CD", rec.SOUKO_BNR_CD)
                rec.EIG_TNT_CD = Col(dr, "EIG_TNT_CD", rec.EIG_TNT_CD)
                rec.SOUKO_KBN = Col(dr, "SOUKO_KBN", rec.SOUKO_KBN)
                rec.MAIL = Col(dr, "MAIL", rec.MAIL)
                ' SIYO_KBN is cast straight to the enum instead of going through Col, which
                ' handles strings only.
                If dr.Table.Columns.Contains("SIYO_KBN") AndAlso Not IsDBNull(dr("SIYO_KBN")) Then
                    rec.SIYO_KBN = CType(dr("SIYO_KBN"), FKDef.genmSiyoKbn)
                End If
                FK02.gusrFK02_Souko = rec
            Case FK02.FK02Mode.Tuka
                Dim rec As FK02.gtypTuka_Rec = FK02.gusrFK02_Tuka
                rec.TUKA_CD = Col(dr, "TUKA_CD", rec.TUKA_CD)
                rec.TUKA_NM = Col(dr, "TUKA_NM", rec.TUKA_NM)
                rec.TUKA_KIGO = Col(dr, "TUKA_KIGO", rec.TUKA_KIGO)
                If dr.Table.Columns.Contains("TANKA_KETA") AndAlso Not IsDBNull(dr("TANKA_KETA")) Then rec.TANKA_KETA = CInt(dr("TANKA_KETA"))
                If dr.Table.Columns.Contains("KIN_KETA") AndAlso Not IsDBNull(dr("KIN_KETA")) Then rec.KIN_KETA = CInt(dr("KIN_KETA"))
                If dr.Table.Columns.Contains("RATE") AndAlso Not IsDBNull(dr("RATE")) Then rec.RATE = CDec(dr("RATE"))
                FK02.gusrFK02_Tuka = rec
            Case FK02.FK02Mode.Tanto
                FK02.SetTantoRec(dr, FK02.gusrFK02_Tanto)
            Case FK02.FK02Mode.Buka
                Dim rec As FK02.gtypBuka_Rec = FK02.gusrFK02_Buka
                rec.BUKA_CD = Col(dr, "BUKA_CD", rec.BUKA_CD)
                rec.BUKA_NM = Col(dr, "BUKA_NM", rec.BUKA_NM)
                rec.BUKA_RM = Col(dr, "BUKA_RM", rec.BUKA_RM)
                rec.JIGYOU_CD = Col(dr, "JIGYOU_CD", rec.JIGYOU_CD)
                FK02.gusrFK02_Buka = rec
            Case FK02.FK02Mode.Jigyou
                Dim rec As FK02.gtypJigyou_Rec = FK02.gusrFK02_Jigyou
                rec.JIGYOU_CD = Col(dr, "JIGYOU_CD", rec.JIGYOU_CD)
                rec.JIGYOU_NM = Col(dr, "JIGYOU_NM", rec.JIGYOU_NM)
                rec.JIGYOU_RM = Col(dr, "JIGYOU_RM", rec.JIGYOU_RM)
                FK02.gusrFK02_Jigyou = rec
            Case Else
                ' 分類型のマスタ：先頭列がコード、2 列目が名称
                Dim rec As FK02.gtypBnr_Rec = BnrRec(FK02.genmFK02_Mode)
                rec.BNR_CD = Trim(CStr(If(IsDBNull(dr(0)), "", dr(0))))
                rec.BNR_NM = If(dr.Table.Columns.Count > 1 AndAlso Not IsDBNull(dr(1)), Trim(CStr(dr(1))), "")
                SetBnrRec(FK02.genmFK02_Mode, rec)
        End Select
        ' Set only on a real selection; every other way of closing leaves it as it was.
        FK02.gblnFK02_Select = True
        Me.Close()
    End Sub

    Private Shared Function Col(ByVal dr As DataRow, ByVal nm As String, ByVal org As String) As String
        ' Falls back to the old value when the column is absent or NULL, so a narrower query
        ' leaves earlier fields in place.
        If Not dr.Table.Columns.Contains(nm) OrElse IsDBNull(dr(nm)) Then Return org
        Return Trim(CStr(dr(nm)))
    End Function

    Private Shared Function BnrRec(ByVal PI_Mode As FK02.FK02Mode) As FK02.gtypBnr_Rec
        ' The To ranges follow the enum's numeric order, so any mode whose value lies between the
        ' first and last member of a range uses that record; every mode not matched falls to
        ' gusrFK02_MitTekiyo.
        Select Case PI_Mode
            Case FK02.FK02Mode.Tiku : Return FK02.gusrFK02_Tiku
            Case FK02.FK02Mode.TokskBnr1 To FK02.FK02Mode.TokskBnr5 : Return FK02.gusrFK02_TokskBnr
            Case FK02.FK02Mode.SirskBnr1 To FK02.FK02Mode.SirskBnr5 : Return FK02.gusrFK02_SirskBnr
            Case FK02.FK02Mode.HinBnr1 To FK02.FK02Mode.HinBnr6 : Return FK02.gusrFK02_HinBnr
            Case FK02.FK02Mode.SoukoBnr : Return FK02.gusrFK02_SoukoBnr
            Case FK02.FK02Mode.Kaisyu : Return FK02.gusrFK02_Kaisyu
            Case FK02.FK02Mode.Busyo : Return FK02.gusrFK02_Busyo
            Case Else : Return FK02.gusrFK02_MitTekiyo
        End Select
    End Function

    Private Shared Sub SetBnrRec(ByVal PI_Mode As FK02.FK02Mode, ByVal PI_Rec As FK02.gtypBnr_Rec)
        ' Must match BnrRec case for case, so a mode writes back to the same global it was read
        ' from.
        Select Case PI_Mode
            Case FK02.FK02Mode.Tiku : FK02.gusrFK02_Tiku = PI_Rec
            Case FK02.FK02Mode.TokskBnr1 To FK02.FK02Mode.TokskBnr5 : FK02.gusrFK02_TokskBnr = PI_Rec
            Case FK02.FK02Mode.SirskBnr1 To FK02.FK02Mode.SirskBnr5 : FK02.gusrFK02_SirskBnr = PI_Rec
            Case FK02.FK02Mode.HinBnr1 To FK02.FK02Mode.HinBnr6 : FK02.gusrFK02_HinBnr = PI_Rec
            Case FK02.FK02Mode.SoukoBnr : FK02.gusrFK02_SoukoBnr = PI_Rec
            Case FK02.FK02Mode.Kaisyu : FK02.gusrFK02_Kaisyu = PI_Rec
            Case FK02.FK02Mode.Busyo : FK02.gusrFK02_Busyo = PI_Rec
            Case Else : FK02.gusrFK02_MitTekiyo = PI_Rec
        End Select
    End Sub

    Private Sub FRM_FK02_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets this handler see Escape even while the grid has focus.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
