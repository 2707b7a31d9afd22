' Maintains the rows of the product master spread grid (spdMaster). SetLineBackColor recolours and
' locks one existing row, SpdAddRow appends a new row filled with default codes, names and prices,
' and ShowSetumei puts help text for the column under the cursor into lblSetumei. Both row methods
' hand their final lock state to SetSpdCellLock and use the same error pattern: the Catch block
' builds a message in strDate, and the Finally block shows it in a dialog only when it is
' non-empty. In SpdAddRow, SetSpdCellLock runs last, after all defaults and the lot-based locks
' are written. Its rules therefore see the finished row and apply on top of them.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "定数を定義"

#End Region

#Region "変数を定義"
#End Region

#Region "行の背景色・属性の設定"
	'********************************************************************************
	'機能      :行の状態に応じてセルの背景色・属性を設定する
	'
	'返り値     :なし
	'**********************************************************************************
	Private Sub SetLineBackColor(ByVal PI_Row As Integer)
		' Despite its name, strDate carries the error message text; while it stays empty, no
		' dialog is shown in Finally.
		Dim strDate As String = ""

		Try

			' Every cell reference below works on the sheet currently active in spdMaster.
			With spdMaster.ActiveSheet

				'削除行のセル背景色の設定
				If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
					' A row whose delete checkbox is on becomes read-only and is skipped by the
					' cursor, from the Code column through the last column. This call also sets
					' the editing background, which the next line then replaces.
					SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.Code, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)	'ReadOnly & 編集背景
					' This must follow SetCellState, or the editing background set there would
					' hide the deleted-row colour.
					.Cells(PI_Row, enmCol.Code, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
					' The row header is coloured as well, so a row marked for deletion is visible
					' even when its cells are scrolled out of view.
					.RowHeader.Rows.Item(PI_Row).BackColor = gcolorChangeRow

				Else

					''確定や削除・マスタでの使用によりセルの属性を設定
					If SetSpdCellLock(PI_Row, PI_Row, strDate) < 0 Then Exit Sub

				End If


			End With

		Catch ex As Exception
			' A StackTrace created here has the current method at frame 0, so the message names
			' this class and method.
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			' Message layout: the exception text, a blank line, the reflected type name, then the
			' method name on its own line.
			strDate = ex.Message & vbCrLf & vbCrLf _
					& sf.GetMethod.ReflectedType.ToString & vbCrLf _
					& sf.GetMethod.Name

		Finally

			' The dialog is raised in Finally, so it also appears when the Try block left early
			' through Exit Sub.
			If strDate <> "" Then
				MessageBox.Show(strDate, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

			End If

		End Try

	End Sub
#End Region

#Region "行追加時の編集不可状態をセット"
	'********************************************************************************
	'機能      :「追加」ボタンクリック・他のマスタから登録クリック時に編集不可状態をセット
	'
	'返り値     :0:正常終了 / -255:エラー
	'
	'機能説明   :スプレッドの行追加をし、画面上からの追加時は編集不可状態をセットする
	'**********************************************************************************
	Private Function SpdAddRow() As Integer
		' strDate is the error text, shown at the end when non-empty; intRet starts at -255 and
		' becomes 0 only on the paths that set it explicitly.
		Dim strDate As String = ""
		' -255 stays the result if an exception occurs or SetSpdCellLock reports failure.
		Dim intRet As Integer = -255
        Dim typHin As CLS_M52_Hin.gtypHin

		Try

			'行追加権限チェック
			If Not m_kengenAdd Then
				' Without add permission the function returns 0, the same as success, but no row
				' is added and no message is shown.
				intRet = 0
				' Exit Try jumps straight to Finally; strDate is still empty, so no dialog
				' appears.
				Exit Try
			End If

			' The new row is always appended after the last existing row.
			With spdMaster.ActiveSheet

				'行追加
				.AddRows(.RowCount, 1)
				' Index of the row just added, for example, 5 rows before AddRows gives RowCount 6
				' and intRow 5.
				Dim intRow As Integer = .RowCount - 1

                '行スタイルの設定
                .Cells.Item(intRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
				' The text style is applied to the whole row from Code onward first; the lines
				' after it override single columns, so this order must be kept.
				.Cells(intRow, enmCol.Code, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

				'右寄せ
				.Cells.Item(intRow, enmCol.TaniJur).StyleName = C_STYLENAME_JUR
				.Cells.Item(intRow, enmCol.HiriSur).StyleName = C_STYLENAME_IRISUR

				' These two flag columns use the same checkbox style as the delete column, so they
				' are stored as Boolean values (set False below).
				.Cells.Item(intRow, enmCol.SyokeihiFl).StyleName = C_STYLENAME_DELCHK
				.Cells.Item(intRow, enmCol.BugyoKariKmk).StyleName = C_STYLENAME_TEXT_RIGHT
				.Cells.Item(intRow, enmCol.DaijinKariKmk).StyleName = C_STYLENAME_TEXT_RIGHT
				.Cells.Item(intRow, enmCol.KariHjoFl).StyleName = C_STYLENAME_DELCHK
				.Cells.Item(intRow, enmCol.BugyoKariHjo).StyleName = C_STYLENAME_TEXT_RIGHT
				.Cells.Item(intRow, enmCol.DaijinKariHjo).StyleName = C_STYLENAME_TEXT_RIGHT

				'単価
                .Cells(0, enmCol.HgenTnkNuki, .RowCount - 1, enmCol.ZaikoJurTnkNuki).StyleName = C_STYLENAME_TANKA
                ' The counter cell gets integer style. The price-style line just above covers
                ' every row from 0 to the last, not only the new one, across HgenTnkNuki through
                ' ZaikoJurTnkNuki.
                .Cells.Item(intRow, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER


                '初期表示文字列をセット
                .Cells.Item(intRow, enmCol.JigyouCd).Text = cboItiranJigyou.SelectedItem.Tag	'事業所
				' The new row's office comes from the item selected in cboItiranJigyou: its Tag as
				' the code and its Text as the name.
				.Cells.Item(intRow, enmCol.JigyouRm).Text = cboItiranJigyou.SelectedItem.Text
				'在庫管理
                Dim intWk As String
				' intWk is a String, so 1 is stored as "1". Each code cell gets this text, and its
				' paired Nm cell gets the name that GetValListNm finds for it in the matching
				' value list.
				intWk = 1
				.Cells.Item(intRow, enmCol.ZaikoYouhi).Text = intWk
				.Cells.Item(intRow, enmCol.ZaikoYouhiNm).Text = GetValListNm(m_listZaikoYouhi, intWk)
				intWk = 0
				.Cells.Item(intRow, enmCol.LotFl).Text = intWk
				.Cells.Item(intRow, enmCol.LotFlNm).Text = GetValListNm(m_listLotFl, intWk)

				' Both flag checkboxes start off for a new product.
				.Cells.Item(intRow, enmCol.SyokeihiFl).Value = False
				.Cells.Item(intRow, enmCol.KariHjoFl).Value = False
				' Tax, inventory and costing defaults come from global constants rather than
				' literals.
				intWk = gunyKAZEI_URI_CD
				.Cells.Item(intRow, enmCol.KazeiUriCd).Text = intWk
				.Cells.Item(intRow, enmCol.KazeiUriRm).Text = GetValListNm(m_listKazeiUri, intWk)
				intWk = gunyKAZEI_SIR_CD
				.Cells.Item(intRow, enmCol.KazeiSirCd).Text = intWk
				.Cells.Item(intRow, enmCol.KazeiSirRm).Text = GetValListNm(m_listKazeiSir, intWk)
				intWk = 0
                .Cells.Item(intRow, enmCol.KngHsuFl).Text = intWk
                .Cells.Item(intRow, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFl, intWk)
                intWk = 1
                .Cells.Item(intRow, enmCol.KakerituYouhi).Text = intWk
                .Cells.Item(intRow, enmCol.KakerituYouhiNm).Text = GetValListNm(m_listKakerituYouhi, intWk)
                intWk = gunyTANA_HOU
                .Cells.Item(intRow, enmCol.TanaHou).Text = intWk
                .Cells.Item(intRow, enmCol.TanaHouNm).Text = GetValListNm(m_listTanaHou, intWk)
                intWk = gunyGENKA_HOU
                .Cells.Item(intRow, enmCol.GenkaHou).Text = intWk
                .Cells.Item(intRow, enmCol.GenkaHouNm).Text = GetValListNm(m_listGenkaHou, intWk)
                ' The three price-basis pairs start as "P" with a fixed label. Further down,
                ' TankaFl, GenTankaFl and ZaiTankaFl are overwritten from the default product
                ' record.
                .Cells.Item(intRow, enmCol.TankaFl).Text = "P"
                .Cells.Item(intRow, enmCol.TankaFlNm).Text = "P:数量×単価"
                .Cells.Item(intRow, enmCol.GenTankaFl).Text = "P"
                .Cells.Item(intRow, enmCol.GenTankaFlNm).Text = "P:数量×単価"
                .Cells.Item(intRow, enmCol.ZaiTankaFl).Text = "P"
                .Cells.Item(intRow, enmCol.ZaiTankaFlNm).Text = "P:数量×単価"

                ' Unit weight starts at 0, the per-case count at 1, and every price below at 0.
                .Cells.Item(intRow, enmCol.TaniJur).Value = 0
                .Cells.Item(intRow, enmCol.HiriSur).Value = 1
                .Cells.Item(intRow, enmCol.HgenTnkNuki).Value = 0
                .Cells.Item(intRow, enmCol.HgenJurTnkNuki).Value = 0 '追加
                .Cells.Item(intRow, enmCol.HuriTnkNuki).Value = 0
                .Cells.Item(intRow, enmCol.HuriTnkKomi).Value = 0
                .Cells.Item(intRow, enmCol.HuriCaseTnkNuki).Value = 0
                .Cells.Item(intRow, enmCol.HuriCaseTnkKomi).Value = 0
                .Cells.Item(intRow, enmCol.HuriJurTnkNuki).Value = 0
                .Cells.Item(intRow, enmCol.HuriJurTnkKomi).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk1_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk1_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk2_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk2_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk3_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk3_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk4_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriTnk4_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk1_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk1_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk2_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk2_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk3_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk3_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk4_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriCaseTnk4_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk1_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk1_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk2_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk2_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk3_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk3_Komi).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk4_Nuki).Value = 0
                .Cells.Item(intRow, enmCol.UriJurTnk4_Komi).Value = 0
                .Cells.Item(intRow, enmCol.HsirTnkNuki).Value = 0
                .Cells.Item(intRow, enmCol.HsirTnkKomi).Value = 0
                .Cells.Item(intRow, 102).Value = 0
                .Cells.Item(intRow, 103).Value = 0
                .Cells.Item(intRow, enmCol.ZaikoTnkNuki).Value = 0
                .Cells.Item(intRow, enmCol.ZaikoJurTnkNuki).Value = 0 '追加
                ' SiyoKbn starts at 1, and its name comes from m_listSiyoKbn.
                intWk = 1
                .Cells.Item(intRow, enmCol.SiyoKbn).Text = intWk
                .Cells.Item(intRow, enmCol.SiyoKbnNm).Text = GetValListNm(m_listSiyoKbn, intWk)
                ' Only the label is written for the finished-product column; no code cell is set
                ' for it here.
                .Cells.Item(intRow, enmCol.KouseiFlNm).Text = "関係なし"

				'デフォルト商品の内容をセット
                typHin.Initialize(True)

				'単位
				.Cells.Item(intRow, enmCol.TaniNm).Text = typHin.TANI_NM
                .Cells.Item(intRow, enmCol.ZaiTankaFl).Text = typHin.ZAI_TANKA_FL
                ' Any value other than "P" gets the "K" label here, since only two labels exist
                ' for the stock price basis.
                If .Cells.Item(intRow, enmCol.ZaiTankaFl).Text = "P" Then
                    .Cells.Item(intRow, enmCol.ZaiTankaFlNm).Text = "P:数量×単価"
                Else
                    .Cells.Item(intRow, enmCol.ZaiTankaFlNm).Text = "K:重量×単価"
                End If

                '単価区分
                .Cells.Item(intRow, enmCol.TankaFl).Text = typHin.TANKA_FL
                ' The sales price basis has three labels: "P", "C", and "K" for every other value.
                If .Cells.Item(intRow, enmCol.TankaFl).Text = "P" Then
                    .Cells.Item(intRow, enmCol.TankaFlNm).Text = "P:数量×単価"
                ElseIf .Cells.Item(intRow, enmCol.TankaFl).Text = "C" Then
                    .Cells.Item(intRow, enmCol.TankaFlNm).Text = "C:ケース×単価"
                Else
                    .Cells.Item(intRow, enmCol.TankaFlNm).Text = "K:重量×単価"
                End If
                .Cells.Item(intRow, enmCol.GenTankaFl).Text = typHin.G_TANKA_FL
                ' The cost price basis, like the stock one, has only "P" or the "K" label for
                ' every other value.
                If .Cells.Item(intRow, enmCol.GenTankaFl).Text = "P" Then
                    .Cells.Item(intRow, enmCol.GenTankaFlNm).Text = "P:数量×単価"
                Else
                    .Cells.Item(intRow, enmCol.GenTankaFlNm).Text = "K:重量×単価"
                End If

                '数値単位端数
                .Cells.Item(intRow, enmCol.KngHsuFl).Text = typHin.KNG_HSU_FL
				' Each Nm cell is looked up from typHin's own code, so the code and its displayed
				' name stay in step.
				.Cells.Item(intRow, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFl, typHin.KNG_HSU_FL)

				'棚卸方法
				.Cells.Item(intRow, enmCol.TanaHou).Text = typHin.TANA_HOU
				.Cells.Item(intRow, enmCol.TanaHouNm).Text = GetValListNm(m_listTanaHou, typHin.TANA_HOU)
				'原価計算方法
				.Cells.Item(intRow, enmCol.GenkaHou).Text = typHin.GENKA_HOU
				.Cells.Item(intRow, enmCol.GenkaHouNm).Text = GetValListNm(m_listGenkaHou, typHin.GENKA_HOU)

				'ロット区分
				.Cells.Item(intRow, enmCol.LotFl).Text = typHin.LOT_FL
				.Cells.Item(intRow, enmCol.LotFlNm).Text = GetValListNm(m_listLotFl, typHin.LOT_FL)

				' When the default product is a lot item, the stock-control columns and the
				' overhead flag are made read-only and skipped. Locked is also set on the name
				' cell and the flag directly.
				If typHin.LOT_FL = genmLotFl.Lot Then
					SpdComm.SetCellState(spdMaster.ActiveSheet, intRow, enmCol.ZaikoYouhi, intRow, enmCol.ZaikoYouhiNm, SpdComm.genmCellState.UnEditable_Skip)	'ReadOnly & 編集背景
					spdMaster.ActiveSheet.Cells.Item(intRow, enmCol.ZaikoYouhiNm).Locked = True
					'諸経費区分/ロット管理が「する」の場合
					SpdComm.SetCellState(spdMaster.ActiveSheet, intRow, enmCol.SyokeihiFl, intRow, enmCol.SyokeihiFl, SpdComm.genmCellState.UnEditable_Skip)	'ReadOnly & 編集背景
					spdMaster.ActiveSheet.Cells.Item(intRow, enmCol.SyokeihiFl).Locked = True

				End If

				'確定や削除・マスタでの使用によりセルの属性を設定
				If SetSpdCellLock(intRow, intRow, strDate) < 0 Then Exit Try


				' Reached only after every default and lock has been applied without error.
				intRet = 0

			End With


		Catch ex As Exception
			' Same message construction as in SetLineBackColor: frame 0 is this method.
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			strDate = ex.Message & vbCrLf & vbCrLf _
					& sf.GetMethod.ReflectedType.ToString & vbCrLf _
					& sf.GetMethod.Name

		Finally

			' The dialog is shown whether the Try block ended normally, by Exit Try, or through
			' the Catch block.
			If strDate <> "" Then
				MessageBox.Show(strDate, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

			End If

		End Try

        ' The caller receives 0 (row added, or no add permission) or -255 (exception or lock
        ' failure).
        SpdAddRow = intRet

    End Function
#End Region

#Region "各項目の説明表示"
    '********************************************************************************
    'Name ShowSetumei
    '割  当      各項目及び列の説明表示を行う
    '返り値      なし
    '機  能      該当の列上にカーソルがあった場合にその列の説明を表示する
    '********************************************************************************
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Maps the column index to a help sentence. Length limits are read from the MaxLength of
        ' the matching text box, with full-width characters at half the count, for example
        ' MaxLength 40 gives "全角20文字、半角40文字".
        Select Case PI_Col

            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.Code
                ' The code length in the help text follows txtCd.MaxLength, so changing that box's
                ' limit changes this text too.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case enmCol.Name1
                lblSetumei.Text = "【品名】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case enmCol.Name2
                ' The heading for Name2 comes from gstrKIKAKU_TITLE instead of a fixed word.
                lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case enmCol.AccountItem
                lblSetumei.Text = "【カナ】全角" & KanaNameText.MaxLength / 2 & "文字、半角" & KanaNameText.MaxLength & "文字まで指定できます"
            Case enmCol.Remark
                lblSetumei.Text = "【略名】全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case enmCol.TaniNm
                lblSetumei.Text = "【単位】全角" & txtTaniNm.MaxLength / 2 & "文字、半角" & txtTaniNm.MaxLength & "文字まで指定できます"
            Case enmCol.JigyouRm                  '事業所(大区分)
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            Case enmCol.ZaikoYouhiNm            '在庫管理
                lblSetumei.Text = "【在庫管理】この商品を在庫管理する場合は「必要」を選択してください"
            ' The code and name columns of a pair (warehouse, customer, supplier) show the same
            ' help text.
            Case enmCol.SoukoCd, enmCol.SoukoRm       '倉庫
                lblSetumei.Text = "【倉庫】商品の主倉庫です。伝票入力時に初期設定されます。在庫管理が必要な場合は必須入力です"
            Case enmCol.LotFlNm                  'ﾛｯﾄ区分
                lblSetumei.Text = "【ﾛｯﾄ区分】ﾛｯﾄ商品を指定すると、入力画面でﾛｯﾄNoの指定が必須になります"

            ' All six product classification columns share one message.
            Case enmCol.HinBnrCd1, enmCol.HinBnrCd2 _
                , enmCol.HinBnrCd3, enmCol.HinBnrCd4 _
                , enmCol.HinBnrCd5, enmCol.HinBnrCd6    '商品分類
                lblSetumei.Text = "【商品分類】必須入力です。帳票によっては商品分類ごとに出力・集計されます"

            ' The overhead flag's text explains that it enables the debit-account columns
            ' described next.
            Case enmCol.SyokeihiFl             '金額値引区分
                lblSetumei.Text = "【諸経費区分】未払金管理を行う場合に発注伝票、仕入伝票で伝区が「諸経費」の場合に使用できる商品を登録します。ONにすると借方科目を指定できます。伝票で使用された後は変更できません"
            ' The Bugyo, Yayoi and Daijin debit-account columns share one message.
            Case enmCol.BugyoKariKmk _
                 , enmCol.YayoiKariKmk _
                 , enmCol.DaijinKariKmk        '借方科目
                lblSetumei.Text = "【借方科目】諸経費区分がONの場合に指定できます。直接入力するか、会計ソフトに登録されている借方科目を参照画面より選択できます"
            Case enmCol.KariHjoFl            '補助科目使用区分
                lblSetumei.Text = "【補助科目使用】諸経費区分がONの場合に使用できます。ONにすると借方科目の補助科目を指定できます"
            Case enmCol.BugyoKariHjo, 45, enmCol.DaijinKariHjo           '補助科目
                lblSetumei.Text = "【補助科目】補助科目「使用する」ONの場合に指定できます。直接入力するか、会計ソフトに登録されている補助科目を参照画面より選択できます"
            Case enmCol.KazeiUriRm           '課税区分売上
                lblSetumei.Text = "【課税区分売上】商品の売上時の税率を設定している課税区分を設定します"
            Case enmCol.KazeiSirRm           '課税区分仕入
                lblSetumei.Text = "【課税区分仕入】商品の仕入時の税率を設定している課税区分を設定します"
            Case enmCol.HinKbn1 _
                , enmCol.HinKbn2 _
                , enmCol.HinKbn3 _
                , enmCol.HinKbn4 _
                , enmCol.HinKbn5          '商品区分
                lblSetumei.Text = "【商品区分】半角1文字を指定できます。検索に利用できます"
            Case enmCol.TaniJur           '重量
                lblSetumei.Text = "【単位重量】商品１つあたりの重量です"
            Case enmCol.JurTaniNm         '重量単位
                lblSetumei.Text = "【重量単位】重量の単位です"
            Case enmCol.HiriSur           '入数
                lblSetumei.Text = "【標準入数】商品１ケースあたりの入数です"
            Case enmCol.CaseTaniNm       'ケース単位
                lblSetumei.Text = "【ケース単位】ケースの単位です"
            Case enmCol.KngHsuFlNm           '金額端数区分
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case enmCol.KakerituYouhiNm             '掛率使用
                lblSetumei.Text = "【掛率使用】得意先マスタ、仕入先マスタの単価掛率を使用するかを選択してください"
            Case enmCol.TanaHouNm           '棚卸評価法
                lblSetumei.Text = "【棚卸評価法】在庫金額の計算方法をリストから選択してください"
            Case enmCol.GenkaHouNm             '売上原価計算方法
                lblSetumei.Text = "【売上原価計算法】売上原価の計算方法をリストから選択してください"
            Case enmCol.TankaFlNm             '売上単価区分
                lblSetumei.Text = "【売上単価区分】受注・売上時に初期設定される単価区分をリストから選択してください"
            Case enmCol.GenTankaFlNm              '原単価区分
                lblSetumei.Text = "【原単価区分】受注・売上・発注・仕入時に初期設定される原単価区分をリストから選択してください"
            Case enmCol.ZaiTankaFlNm              '在庫単価区分
                lblSetumei.Text = "【在庫単価区分】在庫管理で使用する在庫単価区分をリストから選択してください"
            Case enmCol.TokskCd, enmCol.TokskRm       '主得意先
                lblSetumei.Text = "【得意先】この商品の主得意先です。検索に利用できます"
            Case enmCol.SirskCd, enmCol.SirskRm       '主仕入先
                lblSetumei.Text = "【仕入先】この商品の主仕入先です。検索に利用できます"
            Case enmCol.HgenTnkNuki                  '標準原価単価
                lblSetumei.Text = "【標準原価単価】売上原価計算法で標準原価を選択していると初期設定されます。棚卸評価法で標準原価を選択していると採用されます"
            Case enmCol.HgenJurTnkNuki              '標準原価重量単価
                lblSetumei.Text = "【標準原価重量単価】売上原価計算法で標準原価を選択していると初期設定されます。棚卸評価法で標準原価を選択していると採用されます"

            ' Each price with tax excluded (Nuki) and with tax included (Komi) share one message
            ' per price type.
            Case enmCol.HuriTnkNuki, enmCol.HuriTnkKomi                         '標準売上単価
                lblSetumei.Text = "【標準売上単価】得意先マスタ、仕入先マスタで単価種類に標準売上単価を指定している場合初期設定されます"
            Case enmCol.HuriCaseTnkNuki, enmCol.HuriCaseTnkKomi               '標準売上ｹｰｽ単価
                lblSetumei.Text = "【標準売上ｹｰｽ単価】得意先マスタ、仕入先マスタで単価種類に標準売上単価を指定している場合初期設定されるｹｰｽ単価です"
            Case enmCol.HuriJurTnkNuki, enmCol.HuriJurTnkKomi                 '標準売上重量単価
                lblSetumei.Text = "【標準売上重量単価】得意先マスタ、仕入先マスタで単価種類に標準売上単価を指定している場合初期設定される重量単価です"

            Case enmCol.UriTnk1_Nuki, enmCol.UriTnk1_Komi                 '売上単価1
                lblSetumei.Text = "【売上単価１】得意先マスタで単価種類に売上単価１を指定している場合初期設定されます"
            Case enmCol.UriTnk2_Nuki, enmCol.UriTnk2_Komi       '売上単価2
                lblSetumei.Text = "【売上単価２】得意先マスタで単価種類に売上単価２を指定している場合初期設定されます"
            Case enmCol.UriTnk3_Nuki, enmCol.UriTnk3_Komi         '売上単価3
                lblSetumei.Text = "【売上単価３】得意先マスタで単価種類に売上単価３を指定している場合初期設定されます"

            Case enmCol.UriTnk4_Nuki, enmCol.UriTnk4_Komi                 '売上単価4
                lblSetumei.Text = "【売上単価４】得意先マスタで単価種類に売上単価４を指定している場合初期設定されます"
            Case enmCol.UriCaseTnk1_Nuki, enmCol.UriCaseTnk1_Komi       '売上ｹｰｽ単価1
                lblSetumei.Text = "【売上ｹｰｽ単価１】得意先マスタで単価種類に売上単価１を指定している場合初期設定されるｹｰｽ単価です"
            Case enmCol.UriCaseTnk2_Nuki, enmCol.UriCaseTnk2_Komi         '売上ｹｰｽ単価2
                lblSetumei.Text = "【売上ｹｰｽ単価２】得意先マスタで単価種類に売上単価２を指定している場合初期設定されるｹｰｽ単価です"

            Case enmCol.UriCaseTnk3_Nuki, enmCol.UriCaseTnk3_Komi                       '売上ｹｰｽ単価3
                lblSetumei.Text = "【売上ｹｰｽ単価３】得意先マスタで単価種類に売上単価３を指定している場合初期設定されるｹｰｽ単価です"
            Case enmCol.UriCaseTnk4_Nuki, enmCol.UriCaseTnk4_Komi             '売上ｹｰｽ単価4
                lblSetumei.Text = "【売上ｹｰｽ単価４】得意先マスタで単価種類に売上単価４を指定している場合初期設定されるｹｰｽ単価です"
            Case enmCol.UriJurTnk1_Nuki, enmCol.UriJurTnk1_Komi               '売上重量単価1
                lblSetumei.Text = "【売上重量単価１】得意先マスタで単価種類に売上単価１を指定している場合初期設定される重量単価です"

            Case enmCol.UriJurTnk2_Nuki, enmCol.UriJurTnk2_Komi                         '売上重量単価2
                lblSetumei.Text = "【売上重量単価２】得意先マスタで単価種類に売上単価２を指定している場合初期設定される重量単価です"
            Case enmCol.UriJurTnk3_Nuki, enmCol.UriJurTnk3_Komi               '売上重量単価3
                lblSetumei.Text = "【売上重量単価３】得意先マスタで単価種類に売上単価３を指定している場合初期設定される重量単価です"
            Case enmCol.UriJurTnk4_Nuki, enmCol.UriJurTnk4_Komi                 '売上重量単価4
                lblSetumei.Text = "【売上重量単価４】得意先マスタで単価種類に売上単価４を指定している場合初期設定される重量単価です"

            Case enmCol.HsirTnkNuki, enmCol.HsirTnkKomi                         '標準仕入単価
                lblSetumei.Text = "【標準仕入単価】仕入先マスタで単価種類に標準仕入単価を指定している場合初期設定されます"

            Case enmCol.ZaikoTnkNuki                   '在庫単価
                lblSetumei.Text = "【在庫単価】棚卸評価法で在庫単価を選択していると採用されます"
            Case enmCol.ZaikoJurTnkNuki               '在庫重量単価
                lblSetumei.Text = "【在庫重量単価】棚卸評価法で在庫単価を選択していると採用される重量単価です"

            Case enmCol.Note              '備考
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            ' Note2 and Note3 show the same heading as Note, but their limits come from their own
            ' text boxes.
            Case enmCol.Note2               '備考
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case enmCol.Note3               '備考
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"
            ' The usage flag's code and name columns give the same text.
            Case enmCol.SiyoKbnNm, enmCol.SiyoKbn        '使用区分
                lblSetumei.Text = "【使用区分】「使用しない」にすると伝票入力時や検索時に表示されません"
            Case enmCol.KouseiFlNm           '完成品
                lblSetumei.Text = "【完成品/ｾｯﾄ品】構成品登録で完成品またはｾｯﾄ品として登録されている場合は表示されます。商品登録では変更できません"
            Case enmCol.RegisteredDate               '登録日時
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.UpdatedDate               '更新日時
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman               '登録担当者コード
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter                '更新回数
                lblSetumei.Text = "【更新回数】更新された回数です"
            ' Any column not listed clears the label, so text from the previous column does not
            ' stay visible.
            Case Else

                lblSetumei.Text = ""    '各項目以外にカーソルがある時は説明をクリア
        End Select

    End Sub
#End Region

End Class
