Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_FK18_URI

#Region "定数定義"

	'== 画面定義 ========================================
	Private Const C_GAMEN_NAME As String = "売上単価履歴"

	Private Const C_DISPCOL_WIDTH_MIN As Integer = 5		'列幅最小値

#End Region

#Region "列位置定義"

	'== 列位置 ==========
	''' <summary>
	''' 列位置[fpList_Main]
	''' </summary>
	Private Enum colIdx As Integer
		''' <summary>
		''' These member names are also used as the grid DataField names and as the INI keys
		''' "ColWidth_&lt;name&gt;". Each name must match a column alias returned by both SQL parts.
		''' Renaming one leaves its grid column unbound and its saved width unread. The member order
		''' sets each column's grid position, so it must match the designer's column headers.
		''' </summary>
		DENPYO_TYPE			' 01:伝票種別
		DEN_YMD_Dsp			' 02:伝票日付
		JYU_NO_Dsp			' 03:受注No
		DEN_NO_Dsp			' 04:伝票No
		IRI_SUR				' 05:入数
		CASE_SUR			' 06:ケース数(隠し)
		SUR					' 07:数量
		JUR					' 08:重量
		TANKA_FL			' 09:単区
		TANKA				' 10:単価
		KIN					' 11:金額
		ZEI_KBN_Dsp			' 12:税区分
		TOKSK_NM			' 13:得意先名(非表示)
		NOUNYU_NM1			' 14:納入先名
		''' <summary>
		''' This member must stay last. Its value, 14, is the column count and the bound of every
		''' column loop.
		''' </summary>
		ColCnt				' 総列数
	End Enum

#End Region

#Region "変数宣言"

	'== 入力用 ==========
	Private m_ds As System.Data.DataSet = Nothing			' 売上データセット
	Private m_sSql As String = ""							' 検索SQL

	Private m_sBgErrMsg As String = ""						' BackgroundWorker用エラーメッセージ

#End Region

	'=========================================================================
	'	メソッド
	'=========================================================================
	Public Sub New()

		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。
		Dim sErrMsg As String = ""

		Try
			'初期処理[MyInitialize]
			MyInitialize(sErrMsg)
		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			sErrMsg = ex.Message & vbCrLf _
						& vbCrLf _
						& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
						& st.GetFrame(0).GetMethod.Name
		Finally
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				' Abort tells a caller using ShowDialog that initialisation failed; the form
				' object still exists.
				Me.DialogResult = DialogResult.Abort
			End If
		End Try

	End Sub

#Region "Initialize"
	'-------------------------------------------------------------------------
	' 機能：初期処理
	' 引数：なし
	' 戻値：0 = 正常、0以外 = 異常
	'-------------------------------------------------------------------------
	Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

		' The constructor looks only at PO_ErrMsg, so this return value is not used there. An exit
		' at the shortcut step leaves -255 with SetShortcutsAll's message.
		MyInitialize = -255

		Try

			'PO_ErrMsg初期化
			PO_ErrMsg = ""

			'フォーカスインジケータとIMEモード設定
			spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always		' タブは常時表示
			spd1.Dock = DockStyle.Fill
			SpdComm.SetFocusIndicator(spd1)
			SpdComm.ChangeInputmap(spd1)

			'スプレッドの初期設定
			With spd1_Main

				' 列・行のサイズ変更不可
				.Columns(-1).Resizable = True
				.RowHeader.Columns(-1).Resizable = False
				.Rows.Default.Height = 20
				.Rows(-1).Resizable = False
				.ColumnHeader.Rows(-1).Resizable = False
				spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

				' 行モード
				.OperationMode = OperationMode.RowMode

				'自動行作成なし
				.AutoGenerateColumns = False
				'自動セル型設定なし
				.DataAutoCellTypes = False
				'データバインドなどを自動設定した場合に列幅が自動設定されるが、この機能を無効とする
				.DataAutoSizeColumns = False

				'列数
				.ColumnCount = CInt(colIdx.ColCnt)

				' 列とDataTable内のカラムの関連付け
				For iCnt As Integer = 0 To CInt(colIdx.ColCnt) - 1
					' The enum member name becomes the DataField, for example column 9 binds to
					' "TANKA".
					.Columns(iCnt).DataField = CType(iCnt, colIdx).ToString
				Next

				' 小数点桁数を再設定
				DirectCast(.Columns(CInt(colIdx.SUR)).CellType, CurrencyCellType).DecimalPlaces = gKetaSUR_SYOSU_DISP
				' MyInitialize runs inside the constructor, so m_SansyoInfo.TUKA_CD has to be set
				' before the form is created. For JPY, amounts show 0 decimals.
				If (FK18Uri.m_SansyoInfo.TUKA_CD = "JPY") Then
					DirectCast(.Columns(CInt(colIdx.TANKA)).CellType, CurrencyCellType).DecimalPlaces = gKetaTANKA_SYOSU_DISP
					DirectCast(.Columns(CInt(colIdx.KIN)).CellType, CurrencyCellType).DecimalPlaces = 0
				Else
					' For a foreign currency, the unit-price and amount decimals are read from
					' gusrFK02_Tuka right after this lookup.
					Call FK02_Search_Tuka(FK18Uri.m_SansyoInfo.TUKA_CD, False, "")
					DirectCast(.Columns(CInt(colIdx.TANKA)).CellType, CurrencyCellType).DecimalPlaces = gusrFK02_Tuka.TANKA_KETA
					DirectCast(.Columns(CInt(colIdx.KIN)).CellType, CurrencyCellType).DecimalPlaces = gusrFK02_Tuka.KIN_KETA
				End If
				DirectCast(.Columns(CInt(colIdx.JUR)).CellType, CurrencyCellType).DecimalPlaces = gKetaJUR_SYOSU_DISP

				' データのクリア
				.DataSource = Nothing
				.RowCount = 0

				'非表示とする列は非表示にしておく
				.Columns(CInt(colIdx.TOKSK_NM)).Visible = False

				'ラベル設定（通貨コードが「JPY」以外の場合、ヘッダー名称変更）
				If (FK18Uri.m_SansyoInfo.TUKA_CD = "JPY") Then
					.Columns(CInt(colIdx.TANKA)).Label = "単価"
					.Columns(CInt(colIdx.KIN)).Label = "金額"
				Else
					.Columns(CInt(colIdx.TANKA)).Label = "外貨単価"
					.Columns(CInt(colIdx.KIN)).Label = "外貨金額"
				End If

			End With

			' 初期値をセット
			Call SetNrmCtlProperty()

			'ファンクションキーに機能を割り当てる
			If SetShortcutsAll(PO_ErrMsg) <> 0 Then
				Exit Function
			End If

			'入数ケースを使っていない場合は非表示にする
			If (gunyUSE_IRISU_CASE <> genmKyokaKbn.Ari) Then
				' Hidden columns are skipped by RestoreColWidth and by the minimum-width rule.
				spd1_Main.Columns(CInt(colIdx.IRI_SUR)).Visible = False
				spd1_Main.Columns(CInt(colIdx.CASE_SUR)).Visible = False
			End If

			'初期状態ボタン制御
			btnSelect.Enabled = False

			'正常終了
			MyInitialize = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
						& vbCrLf _
						& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
						& st.GetFrame(0).GetMethod.Name
		End Try

	End Function

	' ===============================================================================
	'   処 理 名 : フォームロード処理
	'   関 数 名 : FRM_FK18_URI_Load( _
	'            : ByVal sender As System.Object, _
	'            : ByVal e As System.EventArgs _
	'            : ) 
	'   機能     : フォームロードイベント
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.EventArgs    : (I) イベント引数
	'   機能説明 :
	'   備    考 :
	'   写し元　 : 
	' ===============================================================================
	Private Sub FRM_FK18_URI_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		'エラーログ用変数
		Dim sErrMsg As String = ""
		Dim sWkSize As String = ""
		Dim sTokskNm1 As String = ""
		Dim sTokskNm2 As String = ""
		Dim sHinNm1 As String = ""
		Dim sHinNm2 As String = ""

		Dim iWkSize As Int32

		' 初期検索済フラグ
		Dim sngSearchFlg As Boolean = False

		Try

			'================================================================================================
			'取得した参照情報を設定
			'================================================================================================
			lblTokskCd.Text = FK18Uri.m_SansyoInfo.TOKSK_CD
			lblHinCd.Text = FK18Uri.m_SansyoInfo.HIN_CD
			lblTukaCd.Text = FK18Uri.m_SansyoInfo.TUKA_CD
			'外貨利用しない場合、通貨関連項目を非表示にする
			If (gunyGAIKOKU_RIYO = 0) Then
				lblTukaCd_Title.Visible = False
				lblTukaCd.Visible = False
			End If

			'================================================================================================
			'得意先名称を取得して設定
			'================================================================================================
			If (GetTokskNm(FK18Uri.m_SansyoInfo.TOKSK_CD _
						   , sTokskNm1 _
						   , sTokskNm2 _
						   , sErrMsg) <> 0) Then
				' GetTokskNm returns 15 with an empty message when no customer row exists. Load
				' then exits silently, and the Finally disables search and select because the flag
				' is still False.
				Exit Sub
			End If
			lblTokskNm.Text = sTokskNm1 & " " & sTokskNm2

			'================================================================================================
			'商品名称を取得して設定
			'================================================================================================
			If (GetHinNm(FK18Uri.m_SansyoInfo.HIN_CD _
						 , sHinNm1 _
						 , sHinNm2 _
						 , sErrMsg) <> 0) Then
				Exit Sub
			End If
			lblHinNm.Text = sHinNm1 & " " & sHinNm2

			'================================================================================================
			'画面の開始位置とサイズ復元
			'================================================================================================
			'列幅復元
			Call RestoreColWidth()

			'前回の状態を取得
			If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sWkSize) = 0 AndAlso IsNumeric(sWkSize) Then
				' The stored value is FormWindowState as a number: 0 Normal, 1 Minimized, 2
				' Maximized. Saved bounds are restored only for Normal and any other number. A
				' form closed minimized is placed at the top right instead.
				iWkSize = CInt(sWkSize)

				Select Case iWkSize

					'常に一定の場所に表示する場合（最後を右上にする）
					Case 1
						Call Com09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

					'最大化の場合
					Case 2
						Me.WindowState = FormWindowState.Maximized

					'常に前回終了位置に表示する場合（最小化でも、前回位置に表示する）
					Case Else
						'前回の位置を復元する
						'Left取得
						If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sWkSize) = 0 AndAlso IsNumeric(sWkSize) Then
							Me.Left = CInt(sWkSize)
						End If
						'Top取得
						If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sWkSize) = 0 AndAlso IsNumeric(sWkSize) Then
							Me.Top = CInt(sWkSize)
						End If
						'サイズ取得
						If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sWkSize) = 0 AndAlso IsNumeric(sWkSize) Then
							Me.Width = CInt(sWkSize)
						End If
						If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sWkSize) = 0 AndAlso IsNumeric(sWkSize) Then
							Me.Height = CInt(sWkSize)
						End If

				End Select

			Else
				' With no stored state, or a non-numeric one, the form goes to the top right.
				Call Com09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
			End If

			'初期条件セット
			chkAllToksk.Checked = False
			chkTarget_Jyu.Checked = True
			chkTarget_Uri.Checked = True

			'初期検索
			Call SearchData()

			' 初期検索済
			sngSearchFlg = True

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			sErrMsg = ex.Message & vbCrLf _
							& vbCrLf _
							& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
							& st.GetFrame(0).GetMethod.Name
		Finally

			' This flag records only that Load reached its end. SearchData shows its own errors,
			' so a failed search still leaves the flag True.
			If Not sngSearchFlg Then
				btnSearch.Enabled = False
				btnSelect.Enabled = False
			End If

			If sErrMsg <> "" Then
				' The form is shown first so the message box has a visible form behind it during
				' Load.
				Me.Show()
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If

		End Try

	End Sub

	' ===============================================================================
	'   処 理 名 :画面使用可処理
	'   関 数 名 : FRM_FK18_URI_EnabledChanged( _
	'            : ByVal sender As Object, _
	'            : ByVal e As System.EventArgs _
	'            : ) 
	'   機能     : 子画面表示時用処理(EnableChanged)
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.EventArgs : (I) イベント引数
	'   機能説明 :
	'   備    考 :
	'   写し元　 : 
	' ===============================================================================
	Private Sub FRM_FK18_URI_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged

		If Me.Enabled Then
			Me.Cursor = Cursors.Default
			Ani_ProgressRev1.EndDsp()
		Else
			Me.Cursor = Cursors.WaitCursor
			Ani_ProgressRev1.StartDsp()
		End If

	End Sub

	' ===============================================================================
	'   処 理 名 : キーダウン処理
	'   関 数 名 : FRM_FK18_URI_KeyDown( _
	'            : ByVal sender As System.Object, _
	'            : ByVal e As System.Windows.Forms.KeyEventArgs _
	'            : ) 
	'   機能     : フォームキーダウンイベント
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.Windows.Forms.KeyEventArgs : (I) イベント引数
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub FRM_FK18_URI_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

		Select Case e.KeyCode

			' F1キー
			Case Keys.F1
				' KeyPreview lets the form see F1, F5 and Esc first. Each acts only while its
				' button is enabled, so disabled buttons also block the shortcut.
				If btnSearch.Enabled Then
					e.Handled = True
					btnSearch.Focus()
					Call SearchData()
				End If

			' F5キー
			Case Keys.F5
				If btnSelect.Enabled Then
					e.Handled = True
					btnSelect.Focus()
					Call SelectData()
				End If

			' Escキー
			Case Keys.Escape
				If btnCancel.Enabled Then
					e.Handled = True
					btnCancel.Focus()
					Me.Close()
				End If

		End Select

	End Sub

	' ===============================================================================
	'   処 理 名 : フォームクローズ処理
	'   関 数 名 : FRM_FK18_URI_FormClosing(
	'            : ByVal sender As System.Object, _
	'            : ByVal e As System.Windows.Forms.FormClosingEventArgs _
	'            : ) 
	'   機能     : 画面クローズイベント
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.Windows.Forms.FormClosingEventArgs : (I) イベント引数
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub FRM_FK18_URI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

		' Every exception is swallowed, so a failing INI write never blocks the form from closing.
		Try
			'DataSet 破棄・初期化
			If m_ds IsNot Nothing Then
				m_ds.Dispose()
				m_ds = Nothing
			End If

			'列幅保存
			Call SaveColWidth()

			' 画面の状態を保存
			Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
			' 通常時
			Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))
			Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
			Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
			Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))

		Catch ex As Exception

		End Try

	End Sub

	' ===============================================================================
	'   処 理 名 : GotFocus処理
	'   関 数 名 : NrmCtl_GotFocus( _
	'            : ByVal sender As System.Object, _
	'            : ByVal e As Event _
	'            : ) 
	'   機能     : 各種コントロールGotFocusイベント
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.Windows.Forms.Object : (I) イベント引数
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub NrmCtl_GotFocus(ByVal sender As Object, e As EventArgs)

		If TypeName(sender) = "Ctl_GcColorDate" Then
			Dim ctrl As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)

			'月を選択する
			If Not IsNothing(ctrl.Value) Then
				ctrl.SelectionStart = 4
				ctrl.SelectionLength = 2
			End If

			ctrl = Nothing
		End If

	End Sub

	' ===============================================================================
	'   処 理 名 : 全て得意先で検索コントロール処理
	'   関 数 名 : chkAllSirsk_CheckedChanged( _
	'            : ByVal sender As Object, _
	'            : ByVal e As System.EventArgs _
	'            : ) 
	'   機能     : 全て得意先で検索チェックボックスチェック変更処理
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.EventArgs : (I) イベント引数
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub chkAllSirsk_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllToksk.CheckedChanged

		With chkAllToksk
			lblTokskCd.Visible = (Not .Checked)
			lblTokskNm.Visible = (Not .Checked)
		End With

	End Sub

#End Region

	'-------------------------------------------------------------------------
	' 機能：検索ボタン処理
	'-------------------------------------------------------------------------
	Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

		Call SearchData()

	End Sub

	'-------------------------------------------------------------------------
	' 機能：明細行ダブルクリック処理
	' 備考：
	' 　機能　：ダブルクリックした行の単価を採用します
	'-------------------------------------------------------------------------
	Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spd1.CellDoubleClick

		' A double-click is ignored while the select button is disabled.
		If btnSelect.Enabled Then
			Call SelectData()
		End If

	End Sub

	' ===============================================================================
	'   処 理 名 : 幅を変更した場合の最小幅制御処理
	'   関 数 名 : spd1_ColumnWidthChanged(
	'            : ByVal sender As System.Object, _
	'            : ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs _
	'            : ) 
	'   機能     : 列幅をマウスで手動設定した場合、最小幅を守る
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs : (I) イベント引数
	'   機能説明 : 
	'   備    考 : 
	'   写し元　 : 
	' ===============================================================================
	Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

		With spd1_Main
			For Each c As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
				For iCnt As Integer = c.FirstColumn To c.LastColumn
					With .Columns(iCnt)

						'最小幅を守る
						If .Visible Then
							' The minimum of 5 is kept only for visible columns, since a hidden
							' column's width is not shown.
							If .Width < C_DISPCOL_WIDTH_MIN Then
								.Width = C_DISPCOL_WIDTH_MIN
							End If
						End If

					End With
				Next
			Next
		End With

	End Sub

	' ===============================================================================
	'   処 理 名 : キーダウン処理
	'   関 数 名 : spd1_KeyDown( _
	'            : ByVal sender As System.Object, _
	'            : ByVal e As System.Windows.Forms.KeyEventArgs _
	'            : ) 
	'   機能     : スプレッドのキーダウンイベント
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As System.Windows.Forms.KeyEventArgs : (I) イベント引数
	'   機能説明 : エンター押下時、選択処理を行う
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown

		' Enter in the grid adopts the price only while the select button is enabled, that is,
		' when rows are present.
		If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled Then
			e.Handled = True
			Call SelectData()
		End If

	End Sub

	'-------------------------------------------------------------------------
	' 機能：単価採用処理
	'-------------------------------------------------------------------------
	Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

		Call SelectData()

	End Sub

	'-------------------------------------------------------------------------
	' 機能：閉じるボタン処理
	'-------------------------------------------------------------------------
	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

		Me.Close()

	End Sub

	'-------------------------------------------------------------------------
	' 機能：列幅セット処理
	'-------------------------------------------------------------------------
	Private Sub RestoreColWidth()

		Dim sMsg As String = ""
		Dim sColWidth As String = ""

		Try

			With spd1_Main
				For iCnt As Integer = 0 To CInt(colIdx.ColCnt) - 1
					With .Columns(iCnt)
						If .Visible Then
							' A width is restored only for a visible column whose stored value is
							' numeric and at least 5. Otherwise the designer width stays.
							If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(iCnt, colIdx).ToString, sColWidth) = 0 _
								AndAlso IsNumeric(sColWidth) _
								AndAlso CInt(sColWidth) >= C_DISPCOL_WIDTH_MIN Then
								.Width = CInt(sColWidth)
							End If
						End If
					End With
				Next
			End With

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			sMsg = ex.Message & vbCrLf _
								& vbCrLf _
								& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
								& st.GetFrame(0).GetMethod.Name
		Finally
			If sMsg <> "" Then
				MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	'-------------------------------------------------------------------------
	' 機能：列幅保存処理
	'-------------------------------------------------------------------------
	Private Sub SaveColWidth()

		With spd1_Main
			' Every column is saved, hidden ones included, even though RestoreColWidth reads back
			' only visible ones.
			For iCnt As Integer = 0 To CInt(colIdx.ColCnt) - 1
				'終了時にINIファイル更新
				Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(iCnt, colIdx).ToString, CType(.Columns(iCnt).Width, String))
			Next
		End With

	End Sub

	'-------------------------------------------------------------------------
	' 機能：表示対象操作
	'-------------------------------------------------------------------------
	Private Sub ChangeEnabled_Target(PI_Enabled As Boolean)

		With pnlTarget
			If PI_Enabled Then
				.Enabled = True
				.BackColor = System.Drawing.Color.Transparent
			Else
				.Enabled = False
				.BackColor = lockedBackColor
			End If
		End With

	End Sub

	' =======================================================================================
	'   処 理 名 : 通常のコントロールのプロパティ設定
	'   関 数 名 : SetNrmCtlProperty()
	'   機能     : 
	'   返 り 値 : 
	'   引    数 : 
	'   機能説明 : 
	'   備    考 : 
	'   更新履歴 :
	'   写し元　 : 
	' =======================================================================================
	Private Sub SetNrmCtlProperty()

	End Sub

	' =======================================================================================
	'   処 理 名 : コントロールのショートカットキー設定
	'   関 数 名 : SetShortcutsAll(
	'            : ByRef PO_ErrMsg As String _
	'            : ) As Integer
	'   機能     : 
	'   返 り 値 : 0=OK 0以外=NG
	'   引    数 : ByRef PO_ErrMsg As String    : (O)   エラー時エラーメッセージ
	'   機能説明 : 
	'   備    考 : 
	'   更新履歴 :
	'   写し元　 : 
	' =======================================================================================
	Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

		SetShortcutsAll = -255

		Dim lstShortCut As New List(Of String)

		Try

			PO_ErrMsg = ""

			lstShortCut.Clear()

			Call SetShortcuts(Me, GcShortcut1, lstShortCut.ToArray, True)

			SetShortcutsAll = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
						& vbCrLf _
						& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
						& st.GetFrame(0).GetMethod.Name
		End Try

	End Function

	' ===============================================================================
	'   処 理 名 : 得意先名称取得処理
	'   関 数 名 : GetTokskNm( _
	'            : ByVal PI_TokskCd As String, _
	'            : ByRef PO_TokskNm1 As String, _
	'            : ByRef PO_TokskNm2 As String, _
	'            : ByRef PO_ErrMsg As String) As Integer
	'   機能     : (M32_TOKSK)テーブルの該当レコードから、
	'            : 得意先名称を取得する
	'   返 り 値 : 0 = 正常、0<>異常データなし、-1 < 異常
	'   引    数 : ByVal PI_TokskCd As String  : (I)   得意先CD
	'            : ByRef PO_TokskNm1 As String  : (O)   得意先名称１
	'            : ByRef PO_TokskNm2 As String  : (O)   得意先名称２
	'            : ByRef PO_ErrMsg As String    : (O)   エラー時エラーメッセージ
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Function GetTokskNm(ByVal PI_TokskCd As String,
							   ByRef PO_TokskNm1 As String,
							   ByRef PO_TokskNm2 As String,
							   ByRef PO_ErrMsg As String) As Integer

		' === 変数定義 ===
		Dim eRet As Com01Def.Com01Err
		Dim sSQL As New System.Text.StringBuilder
		Dim ds As System.Data.DataSet = Nothing

		GetTokskNm = -255

		Try
			'PO_TokskNm初期化
			PO_TokskNm1 = ""
			PO_TokskNm2 = ""
			'PO_ErrMsg初期化
			PO_ErrMsg = ""

			'SQL文の編集
			'SELECT
			sSQL.Length = 0
			sSQL.AppendLine("SELECT ")
			sSQL.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2 ")
			sSQL.AppendLine("FROM ")
			sSQL.AppendLine(" M32_TOKSK AS M32 ")
			sSQL.AppendLine("WHERE ")
			' Single quotes are doubled so the code can sit inside a SQL string literal. Only the
			' first returned row is used.
			sSQL.AppendLine(" M32.TOKSK_CD = '" & Replace(Trim(PI_TokskCd), "'", "''") & "' AND ")
			sSQL.AppendLine(" M32.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

			'SQL実行
			ds = New DataSet
			eRet = gcnnMain.ExecuteAdapter(sSQL.ToString, ds, "")
			' No data returns 15 with PO_ErrMsg empty. Any other failure returns -255 with a
			' message.
			If eRet <> 0 Then
				If eRet = Com01Def.Com01Err.Inv Then
					'データなし
					GetTokskNm = 15
					Exit Function
				End If
				PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
				Exit Function
			End If

			With ds.Tables(0).Rows(0)
				' A NULL name reaches CType as DBNull and throws. The Catch turns that into
				' PO_ErrMsg.
				PO_TokskNm1 = CType(.Item("TOKSK_NM1"), String).Trim
				PO_TokskNm2 = CType(.Item("TOKSK_NM2"), String).Trim
			End With

			GetTokskNm = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
						& vbCrLf _
						& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
						& st.GetFrame(0).GetMethod.Name
		Finally
			Try
				If ds IsNot Nothing Then
					ds.Dispose()
					ds = Nothing
				End If
			Catch ex As Exception
			End Try
		End Try

	End Function

	' ===============================================================================
	'   処 理 名 : 商品名称取得処理
	'   関 数 名 : GetHinNm( _
	'            : ByVal PI_HinCd As String, _
	'            : ByRef PO_HinNm As String, _
	'            : ByRef PO_HinNm2 As String, _
	'            : ByRef PO_ErrMsg As String) As Integer
	'   機能     : (M52_HIN)テーブルの該当レコードから、
	'            : 商品名称を取得する
	'   返 り 値 : 0 = 正常、0<>異常データなし、-1 < 異常
	'   引    数 : ByVal PI_HinCd As String    : (I)   商品CD
	'            : ByRef PO_HinNm As String     : (O)   商品名称
	'            : ByRef PO_HinNm2 As String    : (O)   商品名称２
	'            : ByRef PO_ErrMsg As String    : (O)   エラー時エラーメッセージ
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Function GetHinNm(ByVal PI_HinCd As String,
							  ByRef PO_HinNm As String,
							  ByRef PO_HinNm2 As String,
							  ByRef PO_ErrMsg As String) As Integer

		' === 変数定義 ===
		Dim eRet As Com01Def.Com01Err
		Dim sSQL As New System.Text.StringBuilder
		Dim ds As System.Data.DataSet = Nothing

		GetHinNm = -255

		Try
			'PO_HinNm初期化
			PO_HinNm = ""
			PO_HinNm2 = ""
			'PO_ErrMsg初期化
			PO_ErrMsg = ""

			'SQL文の編集
			'SELECT
			sSQL.Length = 0
			sSQL.AppendLine("SELECT ")
			sSQL.AppendLine(" M52.HIN_NM, M52.HIN_NM2 ")
			sSQL.AppendLine("FROM ")
			sSQL.AppendLine(" M52_HIN AS M52 ")
			sSQL.AppendLine("WHERE ")
			sSQL.AppendLine(" M52.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND ")
			sSQL.AppendLine(" M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

			'SQL実行
			ds = New DataSet
			eRet = gcnnMain.ExecuteAdapter(sSQL.ToString, ds, "")
			If eRet <> 0 Then
				' As in GetTokskNm, no data returns 15 with PO_ErrMsg empty.
				If eRet = Com01Def.Com01Err.Inv Then
					'データなし
					GetHinNm = 15
					Exit Function
				End If
				PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
				Exit Function
			End If

			With ds.Tables(0).Rows(0)
				PO_HinNm = CType(.Item("HIN_NM"), String).Trim
				PO_HinNm2 = CType(.Item("HIN_NM2"), String).Trim
			End With

			GetHinNm = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
						& vbCrLf _
						& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
						& st.GetFrame(0).GetMethod.Name
		Finally
			Try
				If ds IsNot Nothing Then
					ds.Dispose()
					ds = Nothing
				End If
			Catch ex As Exception
			End Try
		End Try

	End Function

	''' <summary>
	''' 検索条件エラーチェック処理
	''' </summary>
	''' <param name="PO_FocusCtl">(O)   エラー時フォーカス設定先コントロール</param>
	''' <param name="PO_ErrMsg">(O)   エラー時エラーメッセージ</param>
	''' <returns>0 = 正常、0以外 = 異常</returns>
	''' <remarks></remarks>
	Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control,
								   ByRef PO_ErrMsg As String) As Integer

		ErrCheck_Joken = -255

		Try
			PO_FocusCtl = Nothing
			PO_ErrMsg = ""

			'表示対象のチェック
			If chkTarget_Jyu.Checked = False AndAlso chkTarget_Uri.Checked = False Then
				' This check stops a search with no target before MakeSqlRead could build an empty
				' query.
				PO_ErrMsg = "表示対象が全てOFFだと該当するデータはありません。"
				PO_FocusCtl = chkTarget_Uri
				Exit Function
			End If

			ErrCheck_Joken = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
								& vbCrLf _
								& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
								& st.GetFrame(0).GetMethod.Name
		End Try

	End Function

	'-------------------------------------------------------------------------
	' 機能：検索処理（検索ボタンイベントから呼ばれる）
	'-------------------------------------------------------------------------
	Private Sub SearchData()

		'エラーログ用変数
		Dim sErrMsg As String = ""
		Dim oFocusCtl As Control = Nothing

		'検索済フラグ
		Dim sngSearchFlg As Boolean = False

		Try
			' Disabling the form blocks input while the worker runs, and EnabledChanged shows the
			' wait cursor and animation. After a successful start, RunWorkerCompleted re-enables
			' the form; on an earlier failure, the Finally below does.
			Me.Enabled = False

			'結果をクリア
			spd1_Main.RowCount = 0

			'================================================================================================
			'検索条件チェック
			'================================================================================================
			If ErrCheck_Joken(oFocusCtl, sErrMsg) <> 0 Then
				Exit Sub
			End If

			'================================================================================================
			'SQL文の編集
			'================================================================================================
			If MakeSqlRead(m_sSql, sErrMsg) <> 0 Then
				Exit Sub
			End If

			' The old DataSet is disposed and a new one created before the worker starts. The
			' worker fills m_ds, so the UI thread must not touch it until RunWorkerCompleted.
			If m_ds IsNot Nothing Then
				m_ds.Dispose()
				m_ds = Nothing
			End If
			m_ds = New DataSet

			'================================================================================================
			'検索処理
			'================================================================================================
			'showDialogしていると、以下のセンテンスが動かないため、バックグラウンドでの動作を開始する
			'検索処理→バックグラウンド処理[bgwKnsk_DoWork]
			bgwKnsk.RunWorkerAsync()

			sngSearchFlg = True

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			sErrMsg = ex.Message & vbCrLf _
								& vbCrLf _
								& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
								& st.GetFrame(0).GetMethod.Name
		Finally

			' This clean-up covers only failures before RunWorkerAsync. Once the worker has
			' started, clean-up, focus and messages are left to RunWorkerCompleted.
			If Not sngSearchFlg Then
				Try
					'DataSource解放
					spd1_Main.RowCount = 0
					'データ全解放
					m_ds = Nothing
					m_sSql = ""
					'初期状態ボタン制御
					btnSelect.Enabled = False
				Catch ex As Exception
				End Try

				' コントロール操作許可
				Me.Enabled = True

				'エラーのコントロールにフォーカスを設定する
				Try
					If oFocusCtl IsNot Nothing AndAlso oFocusCtl.Enabled Then
						oFocusCtl.Focus()
					End If

					oFocusCtl = Nothing
				Catch ex As Exception
				End Try

				'エラー報告
				If sErrMsg <> "" Then
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				End If

			End If

		End Try

	End Sub

	' ===============================================================================
	'   処 理 名 : SQL文（読み込み）作成処理
	'   関 数 名 : MakeSqlRead( _
	'            : ByRef PO_Sql As String, _
	'            : ByRef PO_ErrMsg As String _
	'            : ) As Integer
	'   機能     : SQL文（読み込み）作成処理
	'   返 り 値 : 0 = 正常、0以外 = 異常
	'   引    数 : ByRef PO_Sql As String : (O) SQL文
	'            : ByRef PO_ErrMsg As String    : (O)   エラー時エラーメッセージ
	'   機能説明 :
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Function MakeSqlRead(ByRef PO_Sql As String,
								 ByRef PO_ErrMsg As String) As Integer

		Dim sSQL As New System.Text.StringBuilder
		Dim sSql_Jyu As String = ""
		Dim sSql_Uri As String = ""
		Dim sSql_Union As String = ""

		' === 変数定義 ===
		MakeSqlRead = -255

		Try

			PO_Sql = ""
			PO_ErrMsg = ""

			If chkTarget_Jyu.Checked AndAlso MakeSqlRead_JyuData(sSql_Jyu, PO_ErrMsg) <> 0 Then
				Exit Function
			End If

			If chkTarget_Uri.Checked AndAlso MakeSqlRead_UriData(sSql_Uri, PO_ErrMsg) <> 0 Then
				Exit Function
			End If

			'双方のSQL指定ありの場合
			If sSql_Jyu <> "" And sSql_Uri <> "" Then
				sSQL.Length = 0
				sSQL.AppendLine("( ")
				sSQL.AppendLine(sSql_Jyu)
				sSQL.AppendLine(") ")
				sSQL.AppendLine("UNION ALL ")
				sSQL.AppendLine("( ")
				sSQL.AppendLine(sSql_Uri)
				sSQL.AppendLine(") ")

				sSql_Union = sSQL.ToString

			ElseIf sSql_Jyu <> "" Then
				sSql_Union = sSql_Jyu

			Else
				sSql_Union = sSql_Uri

			End If

			'新しい順に上部100件に絞る
			sSQL.Length = 0
			' The outer ORDER BY sorts order lines and sales lines together before TOP 100 cuts
			' the list. Order lines carry DEN_NO 0, so on the same date and order number they sort
			' after sales lines. MNT_YMD breaks any tie that remains.
			sSQL.AppendLine("SELECT TOP 100 ")
			sSQL.AppendLine(" JYU_URI.* ")
			sSQL.AppendLine("FROM ")
			sSQL.AppendLine(" ( ")
			sSQL.AppendLine(sSql_Union)
			sSQL.AppendLine(" ) AS JYU_URI ")
			sSQL.AppendLine("ORDER BY ")
			sSQL.AppendLine(" JYU_URI.DEN_YMD DESC, JYU_URI.JYU_NO DESC, ")
			sSQL.AppendLine(" JYU_URI.DEN_NO DESC, JYU_URI.MNT_YMD DESC ")

			PO_Sql = sSQL.ToString

			MakeSqlRead = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
										& vbCrLf _
										& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
										& st.GetFrame(0).GetMethod.Name
		End Try

	End Function

	' ===============================================================================
	'   処 理 名 : SQL文（読み込み）作成処理（受注データ）
	'   関 数 名 : MakeSqlRead_JyuData( _
	'            : ByRef PO_Sql As String, _
	'            : ByRef PO_ErrMsg As String _
	'            : ) As Integer
	'   機能     : SQL文（読み込み）作成処理
	'   返 り 値 : 0 = 正常、0以外 = 異常
	'   引    数 : ByRef PO_Sql As String : (O) SQL文
	'            : ByRef PO_ErrMsg As String    : (O)   エラー時エラーメッセージ
	'   機能説明 : 
	'   備    考 :
	'   写し元　 : 
	' ===============================================================================
	Private Function MakeSqlRead_JyuData(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

		Dim sSQL As New System.Text.StringBuilder

		' === 変数定義 ===
		MakeSqlRead_JyuData = -255

		Try

			PO_Sql = ""
			PO_ErrMsg = ""

			'================================================================================================
			' SELECT
			'================================================================================================
			sSQL.Length = 0
			sSQL.AppendLine("SELECT ")
			sSQL.AppendLine("  '受注' AS DENPYO_TYPE, ")
			sSQL.AppendLine(" D06.DEN_YMD, ")
			' DEN_YMD is taken as an 8-character YYYYMMDD string. Characters 1-4, 5-6 and 7-8 are
			' joined with slashes to give YYYY/MM/DD.
			sSQL.AppendLine(" (SUBSTRING(D06.DEN_YMD, 1, 4) + '/' + ")
			sSQL.AppendLine("  SUBSTRING(D06.DEN_YMD, 5, 2) + '/' + ")
			sSQL.AppendLine("  SUBSTRING(D06.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
			sSQL.AppendLine(" D06.JDATA_NO, ")
			sSQL.AppendLine(" D06.JYU_NO, ")
			sSQL.AppendLine("  SPACE(1) + D06.JYU_NO + SPACE(1) AS JYU_NO_Dsp, ")
			' Order lines have no slip number. The 0 and the nine spaces keep this SELECT's column
			' count, order and types matching the sales SELECT, because UNION ALL pairs columns by
			' position.
			sSQL.AppendLine(" 0 AS DEN_NO, ")
			sSQL.AppendLine(" SPACE(9) AS DEN_NO_Dsp, ")
			sSQL.AppendLine(" D06.TAX_PROC_FL, ")
			' Only TAX_PROC_FL 2 shows 内. Every other value, NULL included, falls to ELSE and
			' shows 外.
			sSQL.AppendLine(" (CASE D06.TAX_PROC_FL ")
			sSQL.AppendLine("   WHEN " & CStr(2) & " THEN '内' ")
			sSQL.AppendLine("   ELSE '外' ")
			sSQL.AppendLine("  END) AS ZEI_KBN_Dsp, ")
			sSQL.AppendLine(" D07.TANKA_FL, ")
			sSQL.AppendLine(" D07.IRI_SUR, ")
			sSQL.AppendLine(" D07.CASE_SUR, ")
			sSQL.AppendLine(" D07.SUR, ")
			sSQL.AppendLine(" D07.JUR, ")
			' This JPY test must agree with the one in MakeSqlRead_UriData and MyInitialize. The
			' foreign columns are aliased TANKA and KIN so the grid binding and SelectData work
			' unchanged.
			If (FK18Uri.m_SansyoInfo.TUKA_CD = "JPY") Then
				sSQL.AppendLine(" D07.TANKA, ")
				sSQL.AppendLine(" D07.KIN, ")
			Else
				sSQL.AppendLine(" D07.GAI_TANKA AS TANKA, ")
				sSQL.AppendLine(" D07.GAI_KIN AS KIN, ")
			End If
			sSQL.AppendLine(" D06.TOKSK_NM1 + ' ' + D06.TOKSK_NM2 AS TOKSK_NM, ")
			sSQL.AppendLine(" D06.NOUNYU_NM1, ")
			sSQL.AppendLine(" D07.MNT_YMD ")

			'================================================================================================
			' FROM
			'================================================================================================
			sSQL.AppendLine("FROM ")
			sSQL.AppendLine(" D06_JYU_HD AS D06 ")
			sSQL.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
			sSQL.AppendLine("  (D06.KAISYA_CD = D07.KAISYA_CD AND ")
			sSQL.AppendLine("   D06.JDATA_NO = D07.JDATA_NO) ")

			'================================================================================================
			' WHERE
			'================================================================================================
			sSQL.AppendLine("WHERE ")
			' With all customers checked, only the product, currency and company filters remain.
			If chkAllToksk.Checked = False Then
				sSQL.AppendLine(" D06.TOKSK_CD = '" & Replace(FK18Uri.m_SansyoInfo.TOKSK_CD.Trim, "'", "''") & "' AND ")
			End If
			sSQL.AppendLine(" D07.HIN_CD = '" & Replace(FK18Uri.m_SansyoInfo.HIN_CD.Trim, "'", "''") & "' AND ")
			sSQL.AppendLine(" D06.TUKA_CD = '" & Replace(FK18Uri.m_SansyoInfo.TUKA_CD.Trim, "'", "''") & "' AND ")
			' Order lines are limited to these three DENKU_CD values; the sales part uses 510, 520
			' and 530.
			sSQL.AppendLine(" D07.DENKU_CD IN ('410', '420', '430') AND ")
			sSQL.AppendLine(" D06.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

			PO_Sql = sSQL.ToString()

			MakeSqlRead_JyuData = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
										& vbCrLf _
										& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
										& st.GetFrame(0).GetMethod.Name
		End Try

	End Function

	' ===============================================================================
	'   処 理 名 : SQL文（読み込み）作成処理（売上データ）
	'   関 数 名 : MakeSqlRead_UriData( _
	'            : ByRef PO_Sql As String, _
	'            : ByRef PO_ErrMsg As String _
	'            : ) As Integer
	'   機能     : SQL文（読み込み）作成処理
	'   返 り 値 : 0 = 正常、0以外 = 異常
	'   引    数 : ByRef PO_Sql As String : (O) SQL文
	'            : ByRef PO_ErrMsg As String    : (O)   エラー時エラーメッセージ
	'   機能説明 : 
	'   備    考 :
	'   写し元　 : 
	' ===============================================================================
	Private Function MakeSqlRead_UriData(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

		Dim sSQL As New System.Text.StringBuilder

		' === 変数定義 ===
		MakeSqlRead_UriData = -255

		Try

			PO_Sql = ""
			PO_ErrMsg = ""

			'================================================================================================
			'SELECT
			'================================================================================================
			sSQL.Length = 0
			sSQL.AppendLine("SELECT ")
			sSQL.AppendLine(" '売上' AS DENPYO_TYPE, ")
			sSQL.AppendLine(" D11.DEN_YMD, ")
			sSQL.AppendLine(" (SUBSTRING(D11.DEN_YMD, 1, 4) + '/' + ")
			sSQL.AppendLine("  SUBSTRING(D11.DEN_YMD, 5, 2) + '/' + ")
			sSQL.AppendLine("  SUBSTRING(D11.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
			sSQL.AppendLine(" D12.JDATA_NO, ")
			sSQL.AppendLine(" D12.JYU_NO, ")
			sSQL.AppendLine(" ' ' + D12.JYU_NO + ' ' AS JYU_NO_Dsp, ")
			sSQL.AppendLine(" D11.DEN_NO, ")
			sSQL.AppendLine(" CAST(D11.DEN_NO AS varchar(9)) AS DEN_NO_Dsp, ")
			sSQL.AppendLine(" D11.TAX_PROC_FL, ")
			sSQL.AppendLine(" (CASE D11.TAX_PROC_FL ")
			sSQL.AppendLine("   WHEN " & CStr(2) & " THEN '内' ")
			sSQL.AppendLine("   ELSE '外' ")
			sSQL.AppendLine("  END) AS ZEI_KBN_Dsp, ")
			sSQL.AppendLine(" D12.TANKA_FL, ")
			sSQL.AppendLine(" D12.IRI_SUR, ")
			sSQL.AppendLine(" D12.CASE_SUR, ")
			sSQL.AppendLine(" D12.SUR, ")
			sSQL.AppendLine(" D12.JUR, ")
			If (FK18Uri.m_SansyoInfo.TUKA_CD = "JPY") Then
				sSQL.AppendLine(" D12.TANKA, ")
				sSQL.AppendLine(" D12.KIN, ")
			Else
				sSQL.AppendLine(" D12.GAI_TANKA AS TANKA, ")
				sSQL.AppendLine(" D12.GAI_KIN AS KIN, ")
			End If
			sSQL.AppendLine(" D11.TOKSK_NM1 + ' ' + D11.TOKSK_NM2 AS TOKSK_NM, ")
			sSQL.AppendLine(" D11.NOUNYU_NM1, ")
			sSQL.AppendLine(" D12.MNT_YMD ")

			'================================================================================================
			' FROM
			'================================================================================================
			sSQL.AppendLine("FROM ")
			sSQL.AppendLine(" D11_URI_HD AS D11 ")
			sSQL.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
			sSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
			sSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")

			'================================================================================================
			' WHERE
			'================================================================================================
			sSQL.AppendLine("WHERE ")
			If chkAllToksk.Checked = False Then
				sSQL.AppendLine(" D11.TOKSK_CD = '" & Replace(FK18Uri.m_SansyoInfo.TOKSK_CD.Trim, "'", "''") & "' AND ")
			End If
			sSQL.AppendLine(" D12.HIN_CD = '" & Replace(FK18Uri.m_SansyoInfo.HIN_CD.Trim, "'", "''") & "' AND ")
			sSQL.AppendLine(" D11.TUKA_CD = '" & Replace(FK18Uri.m_SansyoInfo.TUKA_CD.Trim, "'", "''") & "' AND ")
			sSQL.AppendLine(" D12.DENKU_CD IN ('510', '520', '530') AND ")
			sSQL.AppendLine(" D11.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

			PO_Sql = sSQL.ToString()

			MakeSqlRead_UriData = 0

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf _
										& vbCrLf _
										& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
										& st.GetFrame(0).GetMethod.Name
		End Try

	End Function

	' ===============================================================================
	'   処 理 名 : 単価採用処理
	'   関 数 名 : SelectData()
	'   機能     : 単価採用処理
	'   返 り 値 : 
	'   引    数 : 
	'   機能説明 : 選択中の行の単価（採用単価、採用単価区分）を
	'            : 参照情報として保持しておく
	'   備    考 : 
	'   更新履歴 :
	'   写し元　 : 
	' ===============================================================================
	Private Sub SelectData()

		Dim sErrMsg As String = ""

		Try

			' With no data or no active row there is nothing to adopt, and the form stays open.
			If m_ds Is Nothing OrElse
							m_ds.Tables.Count = 0 OrElse
							m_ds.Tables(0).Rows.Count = 0 OrElse
							spd1_Main.ActiveRowIndex < 0 Then

				Exit Sub

			End If

			With FK18Uri.m_SansyoInfo
				' IsSelected is set only here. Closing with Esc or the close button leaves
				' m_SansyoInfo as it was.
				.IsSelected = True
				' ActiveRowIndex is used directly as the DataTable row index. This holds only
				' while grid rows stay in bound DataTable order. When the currency is not JPY,
				' TANKA holds the foreign unit price, because both SQL parts alias GAI_TANKA as
				' TANKA.
				.SelTanka = CDec(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("TANKA"))
				.SelTankaFl = CType(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("TANKA_FL"), String)
			End With

			'閉じる
			Me.Close()

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			sErrMsg = ex.Message & vbCrLf _
							& vbCrLf _
							& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
							& st.GetFrame(0).GetMethod.Name

		Finally

			'例外発生時はメッセージを表示
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If

		End Try

	End Sub

	' ===============================================================================
	'   処 理 名 : バックグラウンド処理
	'   関 数 名 : bgwKnsk_DoWork( _
	'            : ByVal sender As System.Object, _
	'            : ByVal e As System.ComponentModel.DoWorkEventArgs  _
	'            : )
	'   機能     : バックグラウンド処理
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As DoWorkEventArgs : (O) (I) イベント引数
	'   機能説明 : BASICの「GOSUB」に相当する
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

		Try
			'処理
			e.Result = Com01Def.Com01Err.Err
			' e.Result was preset to Err, so any path that does not reach Ok or Inv, including the
			' Catch, is reported as a failure.
			m_sBgErrMsg = ""

			'SELECT
			Select Case gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")

				Case Com01Def.Com01Err.Ok
					e.Result = Com01Def.Com01Err.Ok

				Case Com01Def.Com01Err.Inv
					'データ無し
					e.Result = Com01Def.Com01Err.Inv

				Case Else
					m_sBgErrMsg = "データの読み込みに失敗しました。"

			End Select

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			m_sBgErrMsg = ex.Message & vbCrLf _
							& vbCrLf _
							& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
							& st.GetFrame(0).GetMethod.Name
		End Try

	End Sub

	' ===============================================================================
	'   処 理 名 : バックグラウンド処理 (処理状況)
	'   関 数 名 : bgwKnsk_ProgressChanged( _
	'            : sender As Object, _
	'            : ByVal e As System.ComponentModel.ProgressChangedEventArgs  _
	'            : )
	'   機能     : バックグラウンド処理 (処理状況)
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As ProgressChangedEventArgs : (O) (I) イベント引数
	'   機能説明 : BASICの「GOSUB」に相当する
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged
	End Sub

	' ===============================================================================
	'   処 理 名 : バックグラウンド処理 (終了処理)
	'   関 数 名 : bgwKnsk_RunWorkerCompleted( _
	'            : sender As Object, _
	'            : ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs  _
	'            : )
	'   機能     : バックグラウンド処理 (終了処理)
	'   返 り 値 :
	'   引    数 : ByVal sender As System.Object : (I) イベント発生元オブジェクト
	'            : ByVal e As RunWorkerCompletedEventArgs : (O) (I) イベント引数
	'   機能説明 : BASICの「GOSUB」に相当する
	'   備    考 :
	'   写し元　 :
	' ===============================================================================
	Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted

		'エラーログ用変数
		Dim sErrMsg As String = ""

		'表示済フラグ
		Dim sngDispFlg As Boolean = False

		Try
			'処理結果がエラーの場合
			If CInt(e.Result) = -255 Then
				If m_sBgErrMsg <> "" Then
					sErrMsg = m_sBgErrMsg
				Else
					sErrMsg = "バックグラウンド処理でエラーが発生しました。"
				End If
				Exit Sub
			End If

			'スプレッド出力
			spd1_Main.DataSource = m_ds

			' This is called even when no rows came back.
			spd1_Main.SetActiveCell(0, CInt(colIdx.TANKA))

			'得意先制御
			If chkAllToksk.Checked Then
				' Customer names are shown only for an all-customer search, where rows can belong
				' to different customers.
				spd1_Main.Columns(CInt(colIdx.TOKSK_NM)).Visible = True
			Else
				spd1_Main.Columns(CInt(colIdx.TOKSK_NM)).Visible = False
			End If

			'選択ボタン制御
			btnSelect.Enabled = spd1_Main.RowCount > 0

			'取得処理　正常終了時の処理
			sngDispFlg = True

		Catch ex As Exception
			'エラーメッセージ退避
			Dim st As New StackTrace(0)
			sErrMsg = ex.Message & vbCrLf _
							& vbCrLf _
							& st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
							& st.GetFrame(0).GetMethod.Name
		Finally

			Try
				If Not sngDispFlg Then
					'DataSource解放
					spd1_Main.RowCount = 0
					'データ全解放
					m_ds = Nothing
					m_sSql = ""
					'初期状態ボタン制御
					btnSelect.Enabled = False
				End If
			Catch ex As Exception
			End Try

			' コントロール操作許可
			Me.Enabled = True
			' 画面表示
			Me.Show()

			'明細にフォーカスを設定
			Try
				If spd1_Main.RowCount > 0 Then
					spd1.Focus()
				Else
					' With no rows, focus goes to the next tab stop after the conditions panel,
					' wrapping if needed.
					Me.SelectNextControl(pnlJoken1, True, True, True, True)
					Me.ActiveControl.Focus()
				End If
			Catch ex As Exception
			End Try

			'エラー報告
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If

		End Try

	End Sub

End Class
