' Handles the right-click menu on the detail sheet's row headers, sends function keys F5 to F10 to
' mode actions, and sets up the header controls, the combo items, the named cell styles and the
' field layout table m_SpdInfo. Each row-menu handler finds the first sheet row of the record
' under the cursor from m_curRow and m_SpdInfo.DanSuu, because one record spans DanSuu sheet rows.
' SpdMakeNamedStyle registers the style names that SetSpdInfo then assigns to each field's
' CellStyleNm. DispSetting_By_DenpyoKinou changes fields that SetSpdInfo built, so it has to run
' after SetSpdInfo. The setup functions share one contract: they return -255 unless they reach
' Return 0, and they put error text in PO_ErrMsg. System.Text is imported for the StringBuilder in
' mnuHint_Click.
Imports System.Text

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region " 定数定義 "

    'スプレッドシートに使用する NamedStyle 名称定数

#End Region

#Region " 変数定義 "

#End Region

#Region " コントロール "

#End Region

#Region "明細行メニュー処理 イベント処理"

    ''' <summary>
    ''' 行ヘッダ右クリックメニュー[倉庫別在庫情報]を押下する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuZaiko_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockMenu.Click
        'ローカル宣言
        Dim sMsg As String = ""
        Try
            ' Rounds m_curRow down to the first sheet row of its record, so either row of the
            ' record gives the same result. With DanSuu 2, m_curRow 5 gives 5 - (5 Mod 2) = 4, and
            ' the record covers rows 4 and 5.
            Dim intSelRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '在庫情報ボックスの表示
            ShowZaikoBox(intSelRow)
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the method now running, so the message ends with
            ' this handler's class and method name, which tells the user where the error came
            ' from.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        Finally
            ' sMsg is still empty when no exception occurred, so the box appears only after the
            ' Catch has filled it.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行ヘッダ右クリックメニュー[行の挿入]を押下する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuRowIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowIns.Click
        'ローカル宣言
        Dim sMsg As String = ""
        Try
            ' Uses the same rounding as mnuZaiko_Click. The new record is added at the first row
            ' of the clicked record, so that record and all later ones move down.
            Dim intSelRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '行挿入処理
            SpdAddNewRow(intSelRow)
            ' Renumbering runs straight after the insert, before the editor is placed and before
            ' totals are updated, so both of those work on the shifted layout.
            SpdReNumber()
            ' The editor is closed first so ShowEditor can reopen it on the new record instead of
            ' leaving it on a cell whose record has moved down.
            HideEditor(True)
            '挿入した行に入力フォーカスを移す。
            With m_SpdInfo.Fld(fldId.HIN_CD)
                ' Places the editor on the HIN_CD cell of the inserted record. That cell is
                ' Dan 0, Retu 2, so it is at sheet row intSelRow and column 2.
                ShowEditor(intSelRow + .Dan, .Retu, True, False)
            End With
            '合計を更新
            RefreshTotal(-1)

            ' Each edit handler in this region calls this only after its sheet change; if an
            ' exception is thrown above, execution jumps to the Catch and this call is skipped.
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行ヘッダ右クリックメニュー[行を上に移動]を押下する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuRowUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowUp.Click
        'ローカル宣言
        Dim sMsg As String = ""
        Try
            ' SwapRange exchanges the DanSuu rows that start at intSelRow with the DanSuu rows
            ' just above them, which moves the whole record up by one record.
            Dim intSelRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '行を上に移動
            spd1_Main.SwapRange(intSelRow, -1, intSelRow - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            ' Renumbering follows the swap so the row numbers match the new record order.
            SpdReNumber()
            HideEditor(True)
            ' Subtracting DanSuu keeps the editor on the same Dan and column, now in the record
            ' above. With DanSuu 2, m_curRow 5 goes to 3, the second row of the record that now
            ' holds the moved data.
            ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行ヘッダ右クリックメニュー[行を下に移動]を押下する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuRowDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowDown.Click
        'ローカル宣言
        Dim sMsg As String = ""
        Try
            ' Same rounding as the other handlers. The SwapRange call below exchanges this record
            ' with the DanSuu rows just after it.
            Dim intSelRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '行を下に移動
            spd1_Main.SwapRange(intSelRow, -1, intSelRow + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            SpdReNumber()
            HideEditor(True)
            ' Adding DanSuu follows the moved record down. m_curRow 4 with DanSuu 2 goes to 6, the
            ' same Dan and column in the next record.
            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 行ヘッダ右クリックメニュー[明細の入力ヒント]を押下する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuHint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHint.Click
        ' Builds the help text in one StringBuilder. Each section is a bracketed heading followed
        ' by indented lines, and each line ends in vbCrLf.
        Dim sbMsg As New StringBuilder

        sbMsg.Append("【倉庫別在庫一覧】").Append(vbCrLf)
        sbMsg.Append("  ・商品コード入力済みの行で、Ctrl＋S キーを押すか、もしくは、").Append(vbCrLf)
        sbMsg.Append("  　行ヘッダを右クリック→倉庫別在庫一覧 で、その商品の倉庫別の").Append(vbCrLf)
        sbMsg.Append("  　在庫を確認できます。").Append(vbCrLf)

        ' A lone vbCrLf puts a blank line between sections; the same step is repeated before each
        ' heading.
        sbMsg.Append(vbCrLf)
        sbMsg.Append("【前行コピー】").Append(vbCrLf)
        sbMsg.Append("  ・品名、備考のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を").Append(vbCrLf)
        sbMsg.Append("  　コピー入力できます。").Append(vbCrLf)

        sbMsg.Append(vbCrLf)
        sbMsg.Append("【行の挿入】").Append(vbCrLf)
        sbMsg.Append("  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、").Append(vbCrLf)
        sbMsg.Append("  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。").Append(vbCrLf)

        sbMsg.Append(vbCrLf)
        sbMsg.Append("【行を上に移動】").Append(vbCrLf)
        sbMsg.Append("  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、").Append(vbCrLf)
        sbMsg.Append("  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。").Append(vbCrLf)

        sbMsg.Append(vbCrLf)
        sbMsg.Append("【行を下に移動】").Append(vbCrLf)
        sbMsg.Append("  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、").Append(vbCrLf)
        ' The last line has no trailing vbCrLf, so the dialog text does not end with an empty
        ' line.
        sbMsg.Append("  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。")

        ' The caption is a fixed string rather than C_GAMEN_NAME, and MessageBoxIcon.None shows
        ' the help with no icon. Unlike the other handlers, this one has no Try block.
        MessageBox.Show(sbMsg.ToString, "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

#End Region

#Region "オーバーライドPROCEDURE群"

    ''' <summary>
    ''' SubF5Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' Only the three entry modes do anything. Any other m_Mode value, such as the
        ' select-voucher modes set by SubF8Syori and SubF9Syori, makes F5 do nothing because there
        ' is no Case Else.
        Select Case m_Mode
            Case MyMode.AddEntry       'データ登録モード
                Call SubDataInsert()               'データの登録

            Case MyMode.EditEntry      'データ更新モード
                Call SubDataUpdate()               'データの更新

            Case MyMode.DeleteEntry    'データ削除モード
                Call SubDataDelete()

        End Select
    End Sub

    ''' <summary>
    ''' SubF6Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        ' F6 calls SubModeInit and does not check the current mode.
        Call SubModeInit()
    End Sub

    ''' <summary>
    ''' SubF7Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
        ' F7 starts add mode directly, with no check of the current mode here.
        Call BeginAddMode()
    End Sub

    ''' <summary>
    ''' SubF8Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
        ' F8 and F9 both go through BeginEditMode; the only difference is the mode they pass.
        Call BeginEditMode(MyMode.EditSelectVoucher)             '変更モード(1回目)の呼び出し
    End Sub

    ''' <summary>
    ''' SubF9Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori() '削除モード(1回目)の呼び出し
        ' Passes DeleteSelectVoucher, so the delete path shares the voucher-selection step with
        ' the edit path.
        Call BeginEditMode(MyMode.DeleteSelectVoucher)
    End Sub

    ''' <summary>
    ''' SubF10Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' F10 calls BeginCopyAddMode with no mode check here.
        Call BeginCopyAddMode()                 '複写モード2回目の呼び出し
    End Sub

    ''' <summary>
    ''' SubF11Syori のオーバーライド
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region '==== OVERRIDEされる関数 ========================================

#Region " 画面内ボップロジック "

#Region " 初期設定 "

    ''' <summary>
    ''' 通常項目コントロール初期設定（バリデートプロパティ設定等）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()

        '出庫倉庫コード
        txtSyuSoukoCd.MaxLength = 4

        '入庫倉庫コード
        txtNyuSoukoCd.MaxLength = 4

        '日付範囲を適切化
        With txtDenYmd
            ' The bounds are date strings in yyyy/MM/dd form. The same range, 1901/01/01 to
            ' 2999/12/31, is set on all four date controls in this method.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '出庫日付
        With txtOutYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '入庫日付
        With txtInYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' Like txtSyuSoukoCd and txtNyuSoukoCd, this code box is capped at 4 characters. txtTekiCd
        ' allows 7, and the two txtTekiNm boxes allow 20 each.
        txtIdoSoukoCd.MaxLength = 4

        txtTanCd.MaxLength = 4

        txtTekiCd.MaxLength = 7

        txtTekiNm1.MaxLength = 20

        txtTekiNm2.MaxLength = 20

        '登録日付範囲を適切化
        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        'ドラッグ＆ドロップによる文字列コピー・移動を抑止
        InitChildCtrlAllowDrop(grpKey)
        ' Drag-and-drop is turned off group by group, so only controls inside grpKey, HeaderGroup
        ' and grpBd are affected.
        InitChildCtrlAllowDrop(HeaderGroup)
        InitChildCtrlAllowDrop(grpBd)

    End Sub

    ''' <summary>
    ''' コンボボックスを設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時の内容を返す（クライアント表示用）</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Assigning to the function name sets the value returned when execution leaves through the
        ' Catch. So any exception gives -255, and only reaching Return 0 reports success.
        SetStaticCombo = -255

        Try
            PO_ErrMsg = ""

            '処理区分
            With cboSyoriKbn
                ' The list is cleared first so that calling this method again does not duplicate
                ' the entries.
                .Items.Clear()
                ' The blank pair puts an empty first entry in the list, so the combo can show no
                ' processing type.
                .AddList("", "")
                ' Each AddList call pairs a displayed label with a code string. The codes are not
                ' added in numeric order, so code it by the value, not the list position.
                .AddList("入庫処理", "711")
                .AddList("出庫処理", "712")
                .AddList("倉庫間移動", "710")
                .AddList("在庫振替", "714")
                .AddList("棚卸処理", "713")
            End With

            Return 0

        Catch ex As Exception
            ' On failure the error text goes back through PO_ErrMsg and no box is shown here; the
            ' caller decides how to display it.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' スプレッドシートの NamedStyle を作成する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時の内容を返す（クライアント表示用）</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Uses the same -255 / Return 0 contract as SetStaticCombo.
        SpdMakeNamedStyle = -255

        Try
            '共通関数を呼び出し基本的なスタイルを一括定義
            PO_ErrMsg = ""
            ' pc_Retu holds each helper's result. The first non-zero result exits with -255 and
            ' keeps whatever PO_ErrMsg that helper set, so the styles after it are not created.
            Dim pc_Retu As Integer
            'チェックボックス
            pc_Retu = SpdComm.AddNamedStyle_CheckBox(MainSpread, C_STYLENAME_CHK, PO_ErrMsg, False, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If pc_Retu <> 0 Then Exit Function
            'テキスト（デフォルトとして左寄せ）
            pc_Retu = SpdComm.AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, _
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If pc_Retu <> 0 Then Exit Function
            'テキスト（センタリング）
            pc_Retu = SpdComm.AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, _
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If pc_Retu <> 0 Then Exit Function
            'テキスト（右寄せ）
            pc_Retu = SpdComm.AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, _
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If pc_Retu <> 0 Then Exit Function

            '年月日
            pc_Retu = SpdComm.AddNamedStyle_DateTime(MainSpread, C_STYLENAME_YMD, PO_ErrMsg, _
                                                     CType(1, FarPoint.Win.Spread.CellType.DateTimeFormat), True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If pc_Retu <> 0 Then Exit Function

            '金額
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            ' C_STYLENAME_KIN allows ±99999999999 with no decimals. SetSpdInfo uses it for
            ' IRI_SUR, CASE_SUR, KIN and the hidden Hin_HIRI_SUR.
            If pc_Retu <> 0 Then Exit Function

            'スプレッドセットのビットフィールド(数量用)
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            ' C_STYLENAME_INTEGER has no decimals and a range of ±999999999. SetSpdInfo uses it
            ' for the hidden MEI_SEQ, the flag fields and the lot counts.
            If pc_Retu <> 0 Then Exit Function
            '2015.07.14 Start 金額型に合わせて数量も0非表示とする
            'スプレッドセットのビットフィールド(数量用)　（ゼロ非表示）
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(1, FarPoint.Win.Spread.CellType.LeadingZero))
            ' Has the same range and decimal count as C_STYLENAME_INTEGER. It differs only in the
            ' eighth argument, False here, and in the LeadingZero value it passes.
            If pc_Retu <> 0 Then Exit Function
            '2015.07.14 End

            '数量
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            ' The decimal count for quantity comes from FK01.gKetaSUR_SYOSU_DISP, so changing that
            ' setting changes how many decimals the SUR column shows.
            If pc_Retu <> 0 Then Exit Function

            '重量
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            ' Weight uses the same ±9999999 range as quantity, but its decimal count comes from
            ' FK01.gKetaJUR_SYOSU_DISP.
            If pc_Retu <> 0 Then Exit Function

            '単価
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            If pc_Retu <> 0 Then Exit Function

            '重量単価
            pc_Retu = SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_JUR_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, _
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                     CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            ' C_STYLENAME_TANKA and C_STYLENAME_JUR_TANKA both take FK01.gKetaTANKA_SYOSU_DISP and
            ' ±999999999, so the two price styles look the same.
            If pc_Retu <> 0 Then Exit Function

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' スプレッドシートの項目情報をセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時の内容を返す（クライアント表示用）</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' Uses the same contract: -255 on any early exit or exception, 0 only after both loops
        ' finish.
        SetSpdInfo = -255

        Try
            PO_ErrMsg = ""

            'スプレッドシートの項目情報
            With m_SpdInfo
                ' The row-menu handlers divide by this value, so it sets how many sheet rows one
                ' record spans. The Dan values below (0 or 1) must stay below it.
                .DanSuu = 2             '1レコード当たりの総Dan数(Spd上に見えない行数も含める)
                ' ColCnt_Dsp and ColCnt_All start at 0 and are increased by the two loops below as
                ' fields are placed.
                .ColCnt_Dsp = 0         '画面で見える列数
                .ColCnt_All = 0         '画面で見える列数＋見えない列数(Max)
                .FldCnt_Dsp = 22        '画面で見えるコントロール数
                .FldCnt_All = 39        '画面で見えるコントロール数＋見えないコントロール数
                ' ReDim with FldCnt_All - 1 gives indices 0 to 38. The loops fill them: 0 to 21
                ' hold visible fields, 22 to 38 hidden ones. The fixed loop bounds must change
                ' together with FldCnt_Dsp and FldCnt_All.
                ReDim .Fld(.FldCnt_All - 1)

                '未入力行の際以降行を走査する時の、ブランクとみなす値（デフォルト値）
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            Dim i As Integer
            '見える項目の定義
            For i = 0 To 21
                With m_SpdInfo.Fld(i)
                    .Initialize()
                    ' Nm is the fldId member name for index i, and Select Case compares i with
                    ' fldId values. So the enum members must be numbered 0 to 38 in this layout
                    ' order; any mismatch falls into Case Else.
                    .Nm = CType(i, fldId).ToString
                    .IsDisp = True
                    .IsSkip = False
                    ' These defaults are set before the Select, and each case changes only what
                    ' differs. For example, CanEditAsNewRow becomes True only for DENKU_RM,
                    ' HIN_CD, BIKOU, BIKOU2 and CHECK_MK.
                    .CanEditAsNewRow = False

                    Select Case i
                        Case fldId.DelChk
                            'チェックボックス
                            .Retu = 0
                            .Dan = 0
                            ' RowSpan 2 makes the delete check box cover both Dan rows of the
                            ' record in column 0. IsSkip True is the only visible field here that
                            ' is set to skip.
                            .RowSpan = 2
                            .IsSkip = True
                            .CellStyleNm = C_STYLENAME_CHK
                            ' Each ValueAsNewRow matches its style's type: False for check boxes,
                            ' "" for text styles and 0D for numeric styles.
                            .ValueAsNewRow = False

                        Case fldId.DENKU_RM
                            '処理区分(入庫処理・出庫処理等)
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.HIN_CD
                            ' Fields with the same Retu and different Dan are stacked in one sheet
                            ' column across the record's two rows. Examples are HIN_CD over
                            ' HIN_NM1, SOUKO_CD over SOUKO_RM, LOT_NO over LOT_RENBAN, and JUR
                            ' over SUR.
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.HIN_NM1
                            .Retu = 2
                            .Dan = 1
                            ' This field spans columns 2 and 3 on Dan 1. KIKAKU sits at column 3
                            ' on Dan 0, so the two do not overlap.
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KIKAKU
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_CD
                            .Retu = 4
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_RM
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.LOT_NO
                            .Retu = 5
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.LOT_RENBAN
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""

                        Case fldId.SELL_BY_YMD
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case fldId.G_TANKA_FL
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""

                        Case fldId.IRI_SUR
                            .Retu = 8
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.CASE_SUR
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.JUR
                            .Retu = 9
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.JUR_TANI_NM
                            .Retu = 10
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SUR
                            .Retu = 9
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D

                        Case fldId.TANI_NM
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.TANKA
                            .Retu = 11
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.KIN
                            .Retu = 12
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.BIKOU
                            '入庫倉庫コード
                            .Retu = 13
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.BIKOU2
                            .Retu = 13
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.CHECK_MK
                            .Retu = 14
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True

                        Case Else
                            ' This is reached only when a fldId value from 0 to 21 has no case
                            ' here. The function exits with -255 and this message, and fields
                            ' after index i are left uninitialized.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                   & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    ' Tracks the widest visible extent. HIN_NM1 at Retu 2 with ColSpan 2 reaches
                    ' 4. The largest Retu + ColSpan of all visible fields becomes both counts, so
                    ' the hidden columns start right after the last visible one.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            ' Hidden fields are packed two per column, starting at ColCnt_Dsp. intForDan cycles 0,
            ' 1, and j moves to the next column when intForDan would reach 2.
            Dim j As Integer = m_SpdInfo.ColCnt_Dsp
            Dim intForDan As Integer = -1
            For i = 22 To 38
                intForDan += 1
                ' Trace with j0 = ColCnt_Dsp: i=22 goes to (j0, Dan 0), 23 to (j0, Dan 1), 24 to
                ' (j0+1, Dan 0). The 17 hidden fields fill columns j0 to j0+8, with index 38 alone
                ' on Dan 0.
                If intForDan > 1 Then
                    intForDan = 0
                    j += 1
                End If

                '見えない項目の定義
                With m_SpdInfo.Fld(i)
                    .Initialize()
                    .Nm = CType(i, fldId).ToString
                    .Retu = j
                    .Dan = intForDan
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    ' Hidden fields take their Retu and Dan from the packing above, so each case
                    ' sets only the style and the new-row value.
                    Select Case i
                        Case fldId.MEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.DENKU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_BNR
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.Hin_JIGYOU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.Hin_LOT_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            ' Flag fields start new rows with FKDef enum members rather than a
                            ' bare 0, so the default stays correct if those enums change.
                            .ValueAsNewRow = FKDef.genmLotFl.Normal

                        Case fldId.Hin_TANI_JUR
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HIRI_SUR
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_ZAIKO_YOUHI    '在庫要否
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed

                        Case fldId.Hin_GENKA_HOU   '原価方法
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmGenkaHou.StandardCost

                        Case fldId.Hin_KNG_HSU_FL      '金額端数処理
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmKngHsuFl.Down

                        Case fldId.GenTnk_Standard  '標準原価単価
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.GenTnk_Zaiko  '在庫原価単価
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.LotUriCnt
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.LotNskCnt
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.LotPrdCnt
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.LOT_IN_YMD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                   & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            ' Same mismatch check as the visible loop, here for values 22 to 38.
                            Exit Function
                    End Select

                    ' ColCnt_All only increases. After the last hidden field at column j0+8 it
                    ' ends at j0+9.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' GcShortcutレイアウトのセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Uses the same -255 / Return 0 contract as the other setup functions.
        SetShortcutsAll = -255
        Dim lst_ShortcutCtl As New List(Of String)
        Try
            PO_ErrMsg = ""
            'ショートカットキーを適用しないコントロールをリスト化
            lst_ShortcutCtl.Clear()

            ' Names in this list are excluded when the shortcut layout is applied. Only
            ' cboEditor_Bikou is excluded at present.
            lst_ShortcutCtl.Add("cboEditor_Bikou")


            'コントロールへのショートカット-エディタの適用
            CtlDef.SetShortcuts(Me, GcShortcut1, lst_ShortcutCtl.ToArray, False)

            Return 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        End Try
    End Function


#End Region

    ''' <summary>伝票機能(設定Xml内容)に応じた表示・入力制御（TextやComboのコントロール特性変更）</summary>
    ''' <remarks>この関数内では他の関数を呼ばないこと　必要な場合はSubModeInitやSubLoadMain行う</remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        ' Uses the same -255 / Return 0 contract. Its remark asks that no other functions be
        ' called from here.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            '規格項目名称の変更
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' The KIKAKU header cell is found by that field's Dan and Retu, so if KIKAKU moves
                ' in SetSpdInfo, this title follows it.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            '在庫数量のフォーマット
            Select Case FK01.gunyTANA_SUR_KBN
                ' Picks the display format for stock amounts based on gunyTANA_SUR_KBN: Jur,
                ' Nagasa, or the quantity format for any other value.
                Case FKDef.genmTanaSurKbn.Jur : m_sZaikoSurFormat = FK01.gstrFmtJurSyosuDisp
                Case FKDef.genmTanaSurKbn.Nagasa : m_sZaikoSurFormat = FK01.gstrFmtNagasaSyosuDisp
                Case Else : m_sZaikoSurFormat = FK01.gstrFmtSurSyosuDisp
            End Select

            '入り数
            If FK01.gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then
                ' Hides IRI_SUR and CASE_SUR only by changing their flags and blanking their
                ' header cells. This must run after SetSpdInfo, because its Initialize and IsDisp
                ' = True would undo these settings.
                With m_SpdInfo.Fld(fldId.IRI_SUR)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(fldId.CASE_SUR)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            Return 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf & st.GetMethod().Name
        End Try

    End Function

#End Region '==== 画面内ボップロジック ==================================================

End Class
