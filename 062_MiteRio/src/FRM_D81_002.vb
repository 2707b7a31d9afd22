' Lists the payee's purchase slips from one grouped query as checkable lines and, on OK, writes
' the checked slips and their totals back to g_SirDenSelect. m_Ds holds the query result from Load
' until OK. Each row adds exactly one list item in the same order, so a checked index is also a
' row index, and btnOk_Click relies on that. Slips already cleared by the payment number given to
' the constructor come back pre-checked.
Imports System.Data.SqlClient

''' <summary>
''' 仕入伝票指定：支払先の仕入伝票から、この支払で消し込む伝票を選択する。
''' 選択結果は MDL_Main.g_SirDenSelect（SelLst・仕入合計・通貨・IsOkClick）に返す。
''' </summary>
Public Class FRM_D81_002
    Inherits System.Windows.Forms.Form

    Private Const C_GAMEN_NAME As String = "支払入力－仕入伝票指定"

    Private m_nShaDataNo As Integer             '支払伝票のデータNo（修正時、既に消し込まれた伝票を選択済みにする）
    ''' <summary>
    ''' Rows stay in query order (date, then slip number) and match the list items index for index.
    ''' </summary>
    Private m_Ds As DataSet

    Private WithEvents lstSirDen As System.Windows.Forms.CheckedListBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private lblSihsk As System.Windows.Forms.Label

    Public Sub New(ByVal PI_ShaDataNo As Integer)
        m_nShaDataNo = PI_ShaDataNo

        lblSihsk = New System.Windows.Forms.Label With {.Location = New Point(12, 9), .Size = New Size(560, 20)}
        lstSirDen = New System.Windows.Forms.CheckedListBox With {.Location = New Point(12, 32), .Size = New Size(560, 300), .CheckOnClick = True}
        btnOk = New System.Windows.Forms.Button With {.Text = "OK(F5)", .Location = New Point(396, 340), .Size = New Size(85, 28)}
        ' Cancel closes through its DialogResult without touching g_SirDenSelect.
        btnCancel = New System.Windows.Forms.Button With {.Text = "キャンセル", .Location = New Point(487, 340), .Size = New Size(85, 28), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {lblSihsk, lstSirDen, btnOk, btnCancel})
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New Size(584, 380)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' KeyPreview lets the form's KeyDown see F5 even when the list has focus.
        Me.KeyPreview = True
        Me.CancelButton = btnCancel
        Me.Text = C_GAMEN_NAME
    End Sub

    Private Sub FRM_D81_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try
            With MDL_Main.g_SirDenSelect
                lblSihsk.Text = "支払先：" & Trim(.Sihsk.CD) & " " & Trim(.Sihsk.NM1) & " " & Trim(.Sihsk.NM2) & "　通貨：" & .TUKA_CD
            End With

            Dim wSb As New Text.StringBuilder
            wSb.AppendLine("SELECT D31.DATA_NO, D31.CNTER, D31.DEN_NO, D31.DEN_YMD, D31.TUKA_CD, ")
            ' The yen amount is ZEIOFF plus IKKATUZEI summed over every body line of the slip; the
            ' foreign amount sums GAI_KIN.
            wSb.AppendLine(" SUM(D32.ZEIOFF + D32.IKKATUZEI) AS DENPYO_KIN_YEN, ")
            wSb.AppendLine(" SUM(D32.GAI_KIN) AS DENPYO_KIN_GAIKA, ")
            ' MAX gives 1 if any line is cleared by this payment. For example, three lines whose
            ' CASE values are 0, 1 and 0 give SEL_FL 1, so the slip starts checked.
            wSb.AppendLine(" MAX(CASE WHEN D36.SHA_DATA_NO IS NULL THEN 0 ELSE 1 END) AS SEL_FL ")
            wSb.AppendLine("FROM D31_SIR_HD AS D31 ")
            wSb.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON (D31.KAISYA_CD = D32.KAISYA_CD AND D31.DATA_NO = D32.DATA_NO) ")
            ' The payment number is tested in the ON clause rather than WHERE, so slips with no
            ' clearance row are kept with SEL_FL 0 instead of being dropped.
            wSb.AppendLine(" LEFT JOIN D36_SIR_KESI AS D36 ON (D32.KAISYA_CD = D36.KAISYA_CD AND D32.DATA_NO = D36.DATA_NO AND ")
            wSb.AppendLine("  D32.MEI_SEQ = D36.MEI_SEQ AND D36.SHA_DATA_NO = @SHA_DATA_NO) ")
            wSb.AppendLine("WHERE D31.KAISYA_CD = @KAISYA_CD AND D31.SIHSK_CD = @SIHSK_CD ")
            wSb.AppendLine("GROUP BY D31.DATA_NO, D31.CNTER, D31.DEN_NO, D31.DEN_YMD, D31.TUKA_CD ")
            wSb.AppendLine("ORDER BY D31.DEN_YMD, D31.DEN_NO ")

            m_Ds = New DataSet
            Dim CC As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(wSb.ToString, m_Ds, "",
                New SqlParameter("@SHA_DATA_NO", m_nShaDataNo),
                New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd),
                New SqlParameter("@SIHSK_CD", Trim(MDL_Main.g_SirDenSelect.Sihsk.CD)))
            ' An Inv result leaves quietly with OK still enabled; any other non-Ok result shows a
            ' message and disables OK.
            If CC = Com01Def.Com01Err.Inv Then Exit Try
            If CC <> Com01Def.Com01Err.Ok Then
                strErrMsg = "仕入伝票の読み込みに失敗しました。"
                Exit Try
            End If

            For Each wrow As DataRow In m_Ds.Tables(0).Rows
                Dim strYmd As String = CStr(wrow("DEN_YMD")).Trim
                ' An 8-character yyyyMMdd value becomes yyyy/MM/dd; any other length is shown as
                ' stored.
                If strYmd.Length = 8 Then strYmd = strYmd.Substring(0, 4) & "/" & strYmd.Substring(4, 2) & "/" & strYmd.Substring(6, 2)
                ' Items.Add returns the new item's index, which is then used to set its check
                ' state; the line shows only the yen amount.
                Dim idx As Integer = lstSirDen.Items.Add("伝票No " & CStr(wrow("DEN_NO")) & "　" & strYmd & "　" &
                                                         CStr(wrow("TUKA_CD")).Trim & "　" & CDec(wrow("DENPYO_KIN_YEN")).ToString("#,##0"))
                lstSirDen.SetItemChecked(idx, CInt(wrow("SEL_FL")) = 1)
            Next

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' Disabling OK also stops F5, because KeyDown checks btnOk.Enabled.
                btnOk.Enabled = False
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_D81_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 AndAlso btnOk.Enabled Then
            e.Handled = True
            btnOk.PerformClick()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim wSirDen As MDL_Main.typSirDen = Nothing

        With MDL_Main.g_SirDenSelect
            ' The list and totals are reset first, so pressing OK again rebuilds them from the
            ' checked rows instead of adding to earlier values.
            .SelLst.Clear()
            .SirGokei_Yen = 0
            .SirGokei_Gaika = 0

            For Each idx As Integer In lstSirDen.CheckedIndices
                Dim wrow As DataRow = m_Ds.Tables(0).Rows(idx)
                ' The same variable is reset for each row before its DATA_NO and CNTER are filled.
                wSirDen.Initialize()
                wSirDen.DATA_NO = CInt(wrow("DATA_NO"))
                wSirDen.CNTER = CInt(wrow("CNTER"))
                .SelLst.Add(wSirDen)

                .SirGokei_Yen = .SirGokei_Yen + CDec(wrow("DENPYO_KIN_YEN"))
                .SirGokei_Gaika = .SirGokei_Gaika + CDec(wrow("DENPYO_KIN_GAIKA"))
                ' The currency is overwritten for each checked row, so it ends as the last checked
                ' slip's currency; with nothing checked it keeps its earlier value.
                .TUKA_CD = CStr(wrow("TUKA_CD")).Trim
            Next

            ' IsOkClick is set even when nothing is checked; in that case SelLst is empty and both
            ' totals are 0.
            .IsOkClick = True
        End With

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
