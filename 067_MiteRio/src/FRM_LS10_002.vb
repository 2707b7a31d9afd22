' Shows a read-only sheet of per-closing-date payment figures for the supplier held in
' g_SansyoInfo. The constructor calls MyInitialize, which sets up spd1_Main, shows the supplier
' code and name, and calls SpdDataSetting to fill the rows. SpdDataSetting queries R22_SIHA
' grouped by closing date and document class. It carries a running balance from each date's row
' into the next one. Any error text is passed back through a ByRef string, shown in a message box,
' and sets DialogResult to Abort.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Class FRM_LS10_002
    Inherits System.Windows.Forms.Form

#Region "定数定義"

    Private Const C_GAMEN_NAME As String = "支払額参考"

#End Region

#Region "列挙体の定義"

    ''' <summary>
    ''' Column order of spd1_Main; ColCnt is not a column but the count (7), used to size the sheet.
    ''' </summary>
    Private Enum colIdx As Integer
        SIME_YMD
        ZEN_ZAN
        SHA_KIN
        KSIRKOSI
        SIR_KIN
        SIR_ZEI
        KON_SIHA
        ColCnt
    End Enum

#End Region

    Public Sub New()

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim sFuncName As String = ""

        Try
            '外部初期処理（コントロールの初期設定や変数の値の設定など）
            If (MyInitialize(sFuncName) < 0) Then Exit Try
        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names this class and method next to the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sFuncName = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If (sFuncName <> "") Then
                MessageBox.Show(sFuncName, C_GAMEN_NAME,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 外部初期処理（コントロールの初期設定や変数の値の設定など）
    ''' </summary>
    ''' <param name="PO_ErrMsg">PO エラーメッセージ</param>
    ''' <returns>0 = 正常終了、 0以外 = エラー</returns>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step below succeeds, so any early Exit Try reports failure to
        ' the constructor.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' タブが表示されないオプション設定
            spd1.TabStripPolicy = TabStripPolicy.Never

            'フォーカスインジケーターの設定
            SpdComm.SetFocusIndicator(spd1)

            'InputMapの設定
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main

                '----------------------------------------------------
                '初期表示に関する設定
                '----------------------------------------------------
                '
                'ワークシートの表示制御
                '
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                spd1.SelectionBlockOptions = SelectionBlockOptions.None

                ' シートのメニュー表示なし 
                .OperationMode = OperationMode.ReadOnly
                '----------------------------------------------------
                'データベースとのバインド時の設定
                '----------------------------------------------------
                '
                '自動的にカラムを生成するかどうか
                .AutoGenerateColumns = False
                '値が入ったときに規定のセルタイプを自動設定するかどうか
                .DataAutoCellTypes = False
                '値を表示するときに自動的に列幅を広げるかどうか
                .DataAutoSizeColumns = False
                '表示する列数
                .ColumnCount = colIdx.ColCnt
                ' Rows are added by hand in SpdDataSetting, so binding is cleared and the sheet
                ' starts empty.
                .DataSource = Nothing
                .RowCount = 0

            End With

            With g_SansyoInfo
                lblSirskCd.Text = .SIHSK_CD
                lblSirskRm.Text = .SIHSK_RM
            End With

            '画面の初期表示
            If SpdDataSetting(PO_ErrMsg) < 0 Then Exit Try

            iRtn = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function

    Private Sub FRM_LS10_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            '==============================================
            'ESCキー押下
            '==============================================
            Case Keys.Escape
                ' Escape closes the form only while the close button is enabled, and marks the key
                ' handled.
                If btnClose.Enabled = True Then
                    e.Handled = True
                    btnClose.Focus()
                    Me.Close()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' 閉じるボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

	''' <summary>
	''' スプレッドに表示するデータを取得する()
	''' </summary>
	''' <param name="PO_ErrMsg">PO エラーメッセージ</param>
	''' <returns type="Integer">0=正常終了、0以外=エラー、15(RTN_NO_DATA)=対象データ無し</returns>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

		Dim iRtn As Integer = -255

		Dim typResult As Com01Def.Com01Err
		Dim strSQL As String
		Dim dstRcrdSet As DataSet = Nothing
		Dim drRcrdSet As DataRow

		' Sentinel that no real date equals, so the first data row starts a group without writing
		' an empty sheet row.
		Dim keepYMD As String = "*---Dummy---*"
		Dim shakin As Decimal = 0D
		Dim Sir_kin As Decimal = 0D
		Dim zei As Decimal = 0D
		Dim dZEN_ZAN As Decimal = 0D
		Dim iSheetRow As Integer = 0

		Try
			PO_ErrMsg = ""

			'変更及びエラーのカラーをデフォルト色にするために前のエラー情報をクリアする
			spd1_Main.RowCount = 0

			' Opening balance before the first date in range; each written row's closing balance
			' becomes the next row's opening balance.
			dZEN_ZAN = g_SansyoInfo.ST_SHZN_KIN

			' SQL文の作成

			strSQL = ""
			strSQL += "SELECT "
			strSQL += " R22.SIH_SIMYMD, "
			strSQL += " R22.DEN_BNR_CD, "
			strSQL += " SUM(R22.ZEIOFF) AS ZEIOFF,"
			strSQL += " SUM(R22.ZEI) AS ZEI "
			strSQL += "FROM "
			strSQL += " R22_SIHA AS R22 "
			strSQL += "WHERE "

			With g_SansyoInfo
				' Single quotes are doubled so the supplier code cannot end the SQL string
				' literal.
				strSQL += " R22.SIHSK_CD = '" & Replace(.SIHSK_CD, "'", "''") & "' AND "
				' Strictly greater than the start date, so the date whose balance is ST_SHZN_KIN
				' is not counted again; the end date is included.
				strSQL += " R22.SIH_SIMYMD > '" & Com06_DDto99(.ST_SHZN_YMD) & "' AND "
				strSQL += " R22.SIH_SIMYMD <= '" & Com06_DDto99(.KON_SIME_YMD) & "' AND "
			End With
			strSQL += " R22.DEN_BNR_CD IN ('1', '3', '9') AND "
			strSQL += " R22.KEIJO_FL = " & 1 & " AND "
			strSQL += " R22.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL += "GROUP BY "
			strSQL += " R22.SIH_SIMYMD, R22.DEN_BNR_CD "
			strSQL += "ORDER BY"
			strSQL += " R22.SIH_SIMYMD, R22.DEN_BNR_CD "

			dstRcrdSet = New DataSet
			'実行
			typResult = gcnnMain.ExecuteAdapter(strSQL, dstRcrdSet, "")

			' An Inv result returns Com01Def.C_NOTHING with no message; any other failure sets the
			' message and keeps -255.
			If typResult <> Com01Def.Com01Err.Ok Then
				If typResult = Com01Def.Com01Err.Inv Then
					iRtn = Com01Def.C_NOTHING
				Else
					PO_ErrMsg = "仕入先支払累計の読み込みに失敗しました。"
				End If
				Exit Try
			End If

			' データより件数分表示処理
			For i As Integer = 0 To dstRcrdSet.Tables(0).Rows.Count - 1

				drRcrdSet = dstRcrdSet.Tables(0).Rows(i)

				' Rows arrive ordered by date then class, so a changed date means the previous
				' date's totals are complete and can be written.
				If CStr(drRcrdSet("SIH_SIMYMD")) <> keepYMD Then

					If keepYMD <> "*---Dummy---*" Then

						'行数の増加
						spd1_Main.Rows.Add(iSheetRow, 1)

						iSheetRow += 1

						SpdComm.SetCellValue_String(spd1_Main, iSheetRow - 1, colIdx.SIME_YMD, ToYMDFormat(Com06_99toDD(keepYMD), FORMAT_DATE_TYPE.SLASH_YMD), False)
						SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.ZEN_ZAN, dZEN_ZAN, False)
						SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.SHA_KIN, shakin, False)
						SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.KSIRKOSI, dZEN_ZAN - shakin, False)
						SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.SIR_KIN, Sir_kin, False)
						SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.SIR_ZEI, zei, False)
						' Example: opening 100000, SHA_KIN 33000, SIR_KIN 55000 gives KSIRKOSI
						' 67000 and KON_SIHA 122000, which is also the next row's ZEN_ZAN.
						dZEN_ZAN = dZEN_ZAN - shakin + Sir_kin
						SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.KON_SIHA, dZEN_ZAN, False)
					End If

					keepYMD = CStr(drRcrdSet("SIH_SIMYMD"))
					' Totals are reset after the flush so each sheet row holds one date only.
					shakin = 0D
					Sir_kin = 0D
					zei = 0D

				End If

				' Trim lets a padded class code still match. Codes 1 and 9 add their tax-inclusive
				' amount to SIR_KIN and their tax to SIR_ZEI. Code 3 is negated into SHA_KIN, so a
				' negative code 3 sum shows as a positive payment.
				Select Case CStr(drRcrdSet("DEN_BNR_CD")).Trim
					Case "1", "9"
						Sir_kin += CDec(drRcrdSet("ZEIOFF")) + CDec(drRcrdSet("ZEI"))
						zei = zei + CDec(drRcrdSet("ZEI"))
					Case "3"
						shakin += (CDec(drRcrdSet("ZEIOFF")) + CDec(drRcrdSet("ZEI"))) * -1
				End Select
			Next

			' The loop writes a date only when the next date appears, so the last date's totals
			' are written here after the loop.
			spd1_Main.Rows.Add(iSheetRow, 1)
			iSheetRow += 1

			SpdComm.SetCellValue_String(spd1_Main, iSheetRow - 1, colIdx.SIME_YMD, ToYMDFormat(Com06_99toDD(keepYMD), FORMAT_DATE_TYPE.SLASH_YMD), False)
			SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.ZEN_ZAN, dZEN_ZAN, False)
			SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.SHA_KIN, shakin, False)
			SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.KSIRKOSI, dZEN_ZAN - shakin, False)
			SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.SIR_KIN, Sir_kin, False)
			SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.SIR_ZEI, zei, False)
			dZEN_ZAN = dZEN_ZAN - shakin + Sir_kin
			SpdComm.SetCellValue_Decimal(spd1_Main, iSheetRow - 1, colIdx.KON_SIHA, dZEN_ZAN, False)

			' ソート
			spd1_Main.SortRows(colIdx.SIME_YMD, False, False)
			iRtn = RTN_OK

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
		Finally
			Try
				' The DataSet is disposed whether the read succeeded or failed; errors here are
				' ignored so they cannot hide the result or message.
				If dstRcrdSet IsNot Nothing Then
					dstRcrdSet.Dispose()
					dstRcrdSet = Nothing
				End If
			Catch ex As Exception
				' 後処理なので、例外は発生しても何も対応しない
			End Try
		End Try

		Return iRtn

	End Function

End Class
