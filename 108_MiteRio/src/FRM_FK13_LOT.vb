' Shows the lots in stock for one product and warehouse, and lets the user pick one of them. All
' input and output pass through the shared FK13Lot.m_SansyoInfo. The constructor reads the header
' fields and LotLst from it. SpdDataSetting fills one sheet row per lot, plus a trailing totals
' row, and sets the starting row. SelectData copies the chosen lot into SelLot and sets IsSelected
' before closing. m_SansyoInfo must therefore be filled before the form is constructed.
' Double-click, Enter on the sheet and the Select button all lead to SelectData.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Class FRM_FK13_LOT

    ''' <summary>
    ''' Caption used for every message box this form shows.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "ロット別在庫一覧"

    ''' <summary>
    ''' 表示列リスト
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum colIdx
        ''' <summary>
        ''' Each member's value is its sheet column index, so reordering members moves columns.
        ''' Count_All (17) is the column count. Count_Dsp and Dummy (15 and 16) are hidden columns
        ''' after the visible ones.
        ''' </summary>
        LOT_NO = 0
        KIKAKU
        LOT_IN_YMD
        SELL_BY_YMD
        GenTanka
        GenTanka_Jyu
        YukoZaiko
        YukoZaiko_Jyu
        JituZaiko
        TANI_NM
        JituZaiko2
        JUR_TANI_NM
        BIKOU
        BIKOU2
        LOT_RENBAN
        ''' <summary>
        ''' Count_Dsp - 1 equals LOT_RENBAN (14), which is used as the last visible column when
        ''' colouring the totals row.
        ''' </summary>
        Count_Dsp
        Dummy
        Count_All
    End Enum

    ''' <summary>
    ''' Decimal places for both cost-price columns. MyInitialize copies it from FK01 before calling
    ''' SpdDataSetting, which applies it.
    ''' </summary>
    Private m_nGentankaSyosuKeta As Integer = 0


#Region "画面ロード"

#Region "Initialize"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        ' Failures are detected by a non-empty strErrMsg, not by MyInitialize's return code. This
        ' covers both thrown exceptions and errors MyInitialize reports through the ByRef message.
        ' Either way the message is shown once in Finally and the dialog result becomes Abort.
        Try

            'Initialize
            Call MyInitialize(strErrMsg)

        Catch ex As Exception
            Dim st As StackFrame
            ' GetFrame(0) is the frame of the method running this code, so the message names this
            ' class and the constructor (.ctor).
            st = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "MyInitialize"

        ' Stays -255 unless every step succeeds; it becomes 0 only at the end.
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            ''タブ全体表示
            spd1.TabStripPolicy = TabStripPolicy.Always

            SpdComm.SetFocusIndicator(spd1)

            SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
            End With

            '行選択モードの設定
            spd1.SelectionBlockOptions = SelectionBlockOptions.Rows

            ' With row mode and row-block selection, the active row is the selection, and
            ' SelectData reads it through ActiveRowIndex.
            spd1_Main.OperationMode = OperationMode.RowMode

            'データの自動生成を無効
            spd1_Main.AutoGenerateColumns = False

            ' Cell types are not generated from data. The CurrencyCellType casts in SpdDataSetting
            ' therefore depend on the types already set on those columns.
            spd1_Main.DataAutoCellTypes = False
            spd1_Main.DataAutoSizeColumns = False

            '------------------------------------------------------
            'シート項目設定
            '------------------------------------------------------
            spd1_Main.ColumnCount = colIdx.Count_All

            ' Hides columns 15 and 16, so only LOT_NO through LOT_RENBAN are visible.
            spd1_Main.Columns(colIdx.Count_Dsp, colIdx.Dummy).Visible = False

            'Data Source
            spd1_Main.DataSource = Nothing

            'FrozenTrailingRowCount
            spd1_Main.FrozenTrailingRowCount = 1
            'Rowの数を設定
            spd1_Main.RowCount = 0

            ' Must be set before SpdDataSetting runs, because that method applies this value to
            ' the cost-price columns.
            m_nGentankaSyosuKeta = FK01.gKetaTANKA_SYOSU_DISP

            'LOT選択親画面よりの検索結果
            With FK13Lot.m_SansyoInfo
                ' Header labels come straight from the shared lookup info filled by the calling
                ' screen.
                lblHinCd.Text = .HIN_CD               '商品コード＆連番
                lblHinNm1.Text = .HIN_NM1                   '商品名1
                lblHinNm2.Text = .HIN_NM2                   '商品名2
                lblSoukoCd.Text = .SOUKO_CD            '倉庫コード
                lblSoukoRm.Text = .SOUKO_RM            '倉庫名
            End With

            'spread描画
            If SpdDataSetting(PO_ErrMsg) <> 0 Then Exit Function

            ' Reached only when SpdDataSetting returned 0 without throwing; its failures still
            ' surface through PO_ErrMsg.
            MyInitialize = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            ' Same error-message pattern as the constructor. It names the method that caught the
            ' exception, not the one that threw it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Load処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK13_LOT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Centres the form on screen when it loads.
        Com09_LocateForm(Me, Com09_PosH.Center, Com09_PosV.Center)
    End Sub

#End Region

#Region "KEYDOWN処理(Form定義)"

    ''' <summary>
    ''' KEYDOWN処理(Form定義)
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub FRM_FK13_LOT_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Escape closes the form only while Cancel is enabled, matching the button. Handled stops
        ' the key from being processed further.
        Select Case e.KeyCode
            Case Keys.Escape
                If btnCancel.Enabled = True Then
                    e.Handled = True
                    Me.btnCancel.Focus()
                    Me.Close()
                    Exit Sub
                End If
        End Select

    End Sub

#End Region

    '＜明細イベント＞

    ' データ選択
    ''' <summary>
    ''' データ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellDoubleClick
        ' btnSelect.Enabled is the single switch for all selection paths. It is false when the lot
        ' list is empty or CanSelect is false.
        If btnSelect.Enabled = False Then Exit Sub

        SelectData()
    End Sub

    ''' <summary>
    ''' データ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        ' Enter selects only under the same rule; otherwise the key keeps its default sheet
        ' behaviour.
        Select Case e.KeyCode
            Case Keys.Enter
                If btnSelect.Enabled = True Then
                    e.Handled = True
                    SelectData()
                    Exit Sub
                End If
        End Select
    End Sub

    ' フォーカスが隠し行に入らない

    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        With spd1_Main
            ' The last row is the totals row and has no LotLst entry. Cancelling the move keeps
            ' focus out of it, so the active row can still index LotLst in SelectData.
            If e.NewRow = .RowCount - 1 Then
                e.Cancel = True
                Exit Sub
            End If
        End With
    End Sub


    '＜ボタンイベント＞

    ''' <summary>
    ''' 選択クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        ' Same selection path as double-click and Enter.
        Call SelectData()
    End Sub

    ''' <summary>
    ''' キャンセルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without touching IsSelected or SelLot.
        Me.Close()
    End Sub

    '＜その他処理＞

#Region "データセット"

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        ' Row to activate. It stays -1 only when LotLst is empty, which also leaves Select
        ' disabled.
        Dim nDefaultRow As Integer = -1
        ' The function result is never assigned, so it returns 0. Failure is signalled only
        ' through PO_ErrMsg, which the constructor inspects.
        Try
            PO_ErrMsg = ""

            ''書式設定
            With spd1_Main

                '制御値
                .Columns(colIdx.KIKAKU).Label = FK01.gstrKIKAKU_TITLE

                '数量金額単価数量少数桁数
                CType(.Columns(colIdx.YukoZaiko).CellType, CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                ' The _Jyu and JituZaiko2 columns take gKetaJUR_SYOSU_DISP; the other two stock
                ' columns take gKetaSUR_SYOSU_DISP. A column without a CurrencyCellType makes the
                ' cast throw, and the exception is reported through PO_ErrMsg.
                CType(.Columns(colIdx.YukoZaiko_Jyu).CellType, CurrencyCellType).DecimalPlaces = FK01.gKetaJUR_SYOSU_DISP
                CType(.Columns(colIdx.JituZaiko).CellType, CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                CType(.Columns(colIdx.JituZaiko2).CellType, CurrencyCellType).DecimalPlaces = FK01.gKetaJUR_SYOSU_DISP
                CType(.Columns(colIdx.GenTanka).CellType, CurrencyCellType).DecimalPlaces = m_nGentankaSyosuKeta
                CType(.Columns(colIdx.GenTanka_Jyu).CellType, CurrencyCellType).DecimalPlaces = m_nGentankaSyosuKeta


                'Rowの数を設定
                .RowCount = FK13Lot.m_SansyoInfo.LotLst.Count + 1

            End With

            '******************************************
            'LOT毎のデータ
            With FK13Lot.m_SansyoInfo

                '該当レコード数分ループ
                For i = 0 To .LotLst.Count - 1
                    ' Sheet row i shows LotLst(i). The extra row at index LotLst.Count holds the
                    ' totals and is pinned at the bottom by FrozenTrailingRowCount = 1. For
                    ' example, 3 lots give RowCount 4 with the totals in row 3.
                    Dim LotMeisai As FK13Lot.gtypFK13LotMeisai = .LotLst(i)

                    SpdComm.SetCellValue_String(spd1_Main, i, colIdx.LOT_NO, LotMeisai.LOT_NO)

                    ' A serial of 0 is displayed as placeholder text instead of a number; the
                    ' value in LotLst stays 0.
                    If LotMeisai.LOT_RENBAN = 0 Then
                        SpdComm.SetCellValue_String(spd1_Main, i, colIdx.LOT_RENBAN, "(自動採番)")
                    Else
                        SpdComm.SetCellValue_String(spd1_Main, i, colIdx.LOT_RENBAN, LotMeisai.LOT_RENBAN)
                    End If
                    SpdComm.SetCellValue_Date(spd1_Main, i, colIdx.SELL_BY_YMD, LotMeisai.SELL_BY_YMD)
                    SpdComm.SetCellValue_String(spd1_Main, i, colIdx.KIKAKU, LotMeisai.KIKAKU)
                    SpdComm.SetCellValue_String(spd1_Main, i, colIdx.BIKOU, LotMeisai.BIKOU)
                    SpdComm.SetCellValue_String(spd1_Main, i, colIdx.BIKOU2, LotMeisai.BIKOU2)
                    SpdComm.SetCellValue_Date(spd1_Main, i, colIdx.LOT_IN_YMD, LotMeisai.LOT_IN_YMD)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, colIdx.GenTanka, LotMeisai.LOT_GENTANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, colIdx.GenTanka_Jyu, LotMeisai.LOT_GENTANKA_JYU)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, colIdx.YukoZaiko, LotMeisai.YukoSur)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, colIdx.YukoZaiko_Jyu, LotMeisai.YukoJur)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, colIdx.JituZaiko, LotMeisai.JituSur)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, colIdx.JituZaiko2, LotMeisai.JituJur)
                    SpdComm.SetCellValue_String(spd1_Main, i, colIdx.TANI_NM, LotMeisai.TANI_NM)
                    SpdComm.SetCellValue_String(spd1_Main, i, colIdx.JUR_TANI_NM, LotMeisai.Jur_TANI_NM)

                Next

            End With

            '******************************************


            '******************************************
            '合計行のデータ
            With FK13Lot.m_SansyoInfo.Total
                With spd1_Main
                    '最後の行はダミーのため最後からひとつ前を対象に設定する
                    .RowHeader.Cells(.RowCount - 1, 0).Value = ""   '合計行のヘッダーを空に
                End With
                ' The totals row gets only the "合計" label in BIKOU and four stock totals from
                ' Total; its other cells stay empty.
                SpdComm.SetCellValue_String(spd1_Main, spd1_Main.RowCount - 1, colIdx.BIKOU, "合計")

                SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, colIdx.YukoZaiko, .YukoSur)
                SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, colIdx.YukoZaiko_Jyu, .YukoJur)
                SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, colIdx.JituZaiko, .JituSur)
                SpdComm.SetCellValue_Decimal(spd1_Main, spd1_Main.RowCount - 1, colIdx.JituZaiko2, .JituJur)

                With spd1_Main
                    ' Label colours cover LOT_NO through LOT_RENBAN first. The next block then
                    ' recolours YukoZaiko through JUR_TANI_NM (6 to 11) with total colours, so
                    ' swapping the two blocks would lose the total colours.
                    With .Cells(.RowCount - 1, colIdx.LOT_NO, .RowCount - 1, colIdx.Count_Dsp - 1)
                        .BackColor = FK01.gcolorLabelBack
                        .ForeColor = FK01.gcolorLabelFore
                    End With
                    With .Cells(.RowCount - 1, colIdx.YukoZaiko, .RowCount - 1, colIdx.JUR_TANI_NM)
                        .BackColor = FK01.gcolorGokeiBack
                        .ForeColor = FK01.gcolorGokeiFore
                    End With
                End With

            End With
            '******************************************

            ''アクティブセルの設定
            With FK13Lot.m_SansyoInfo
                If .LotLst.Count > 0 Then
                    ' The first lot whose serial matches InitSel_LOT_RENBAN wins. With no match,
                    ' or when it equals Nothing, row 0 is used. For example, InitSel 5 with
                    ' serials 3 and 5 gives row 1.
                    If .InitSel_LOT_RENBAN <> Nothing Then
                        For i = 0 To .LotLst.Count - 1
                            If .LotLst(i).LOT_RENBAN = .InitSel_LOT_RENBAN Then
                                nDefaultRow = i
                                Exit For
                            End If
                        Next
                    End If
                    If nDefaultRow = -1 Then
                        nDefaultRow = 0
                    End If
                End If
                If nDefaultRow >= 0 Then
                    spd1_Main.SetActiveCell(nDefaultRow, 0)
                End If
            End With

            ' Select is enabled only when CanSelect is true and at least one lot row exists.
            btnSelect.Enabled = False
            If FK13Lot.m_SansyoInfo.CanSelect Then
                If nDefaultRow >= 0 Then
                    btnSelect.Enabled = True
                End If
            End If

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name

        End Try
    End Function

#End Region

    ''' <summary>
    ''' 選択
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectData()
        Dim strMsg As String = ""
        Try
            ' With zero lots RowCount is still 1 because of the totals row, so this guard alone
            ' does not stop selection; the disabled Select button does.
            If spd1_Main.RowCount = 0 OrElse spd1_Main.ActiveRowIndex < 0 Then Exit Sub

            ''データ行を設定します

            Dim selectedLot As FK13Lot.gtypFK13LotMeisai
            selectedLot = New FK13Lot.gtypFK13LotMeisai
            ' The sheet row index maps directly to the LotLst index.
            selectedLot = FK13Lot.m_SansyoInfo.LotLst(spd1_Main.ActiveRowIndex)

            With FK13Lot.m_SansyoInfo
                ' IsSelected and SelLot are filled before the expiry question. If the user answers
                ' No, IsSelected is cleared again while the dialog stays open.
                .IsSelected = True

                With .SelLot

                    ' Only LOT_NO is trimmed; the other fields are copied as they are.
                    .LOT_NO = Trim(selectedLot.LOT_NO)
                    .LOT_RENBAN = selectedLot.LOT_RENBAN

                    .SELL_BY_YMD = selectedLot.SELL_BY_YMD

                    .KIKAKU = selectedLot.KIKAKU
                    .BIKOU = selectedLot.BIKOU
                    .BIKOU2 = selectedLot.BIKOU2
                    .LOT_IN_YMD = selectedLot.LOT_IN_YMD

                    .LOT_GENTANKA = selectedLot.LOT_GENTANKA
                    .LOT_GENTANKA_JYU = selectedLot.LOT_GENTANKA_JYU

                    .LOT_SIR_JUR = selectedLot.SirJur
                    .LOT_SIR_SUR = selectedLot.SirSur

                    ' Average per unit, for example SirJur 12 and SirSur 4 give 3. The guard skips
                    ' the division when either value equals Nothing, which keeps a zero divisor
                    ' out.
                    If selectedLot.SirJur <> Nothing AndAlso selectedLot.SirSur <> Nothing Then
                        .LOT_SIR_AvJUR = selectedLot.SirJur / selectedLot.SirSur
                    Else
                        .LOT_SIR_AvJUR = 0
                    End If
                    .TANI_NM = selectedLot.TANI_NM
                End With

                '--------------------------------------------------------------------------------------
                '賞味期限は今日時点では～？
                '--------------------------------------------------------------------------------------
                With .SelLot
                    ' SELL_BY_YMD is a string, formatted by Com06_DayFmt and cast to Date. Only a
                    ' date strictly before today prompts: a date equal to today passes, and an
                    ' empty value skips the check.
                    If .SELL_BY_YMD <> "" AndAlso CType(Com06_DayFmt(.SELL_BY_YMD), Date) < Today Then

                        '本日（" & Today & "）時点では賞味期限が過ぎていますがよろしいですか？
                        If MessageBox.Show("本日（" & Today & "）時点では賞味期限が過ぎていますがよろしいですか？",
                                           C_GAMEN_NAME,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            ' The default button is No, and any answer but Yes clears IsSelected.
                            ' SelLot keeps the copied values and the form stays open for another
                            ' choice.
                            FK13Lot.m_SansyoInfo.IsSelected = False
                            Exit Sub
                        End If
                    End If
                End With

            End With

            ' Reached only when the expiry check passed or was skipped, so IsSelected is True on
            ' close.
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name

        Finally
            ' Errors are shown here and the form stays open.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
