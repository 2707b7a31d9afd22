' Runs the ledger search: it checks input, logs the run, rebuilds the grid definition, loads data,
' then draws one spreadsheet sheet per customer from a template. btnSearch_Click calls
' GetDaityoData, which fills m_Joken, m_ds (detail rows) and m_dsZan (one row per customer). It
' then calls ShowData_S or ShowData_T, chosen by the same chkToksk_Out checkbox that chose the
' loaders. Sheet 0 is the template: each customer sheet is an XML copy of it, and the template is
' hidden afterwards. Every method shows its own error message and returns a negative value, so
' callers only exit, while the shared progress form m_frmSyori is advanced and polled for cancel
' between steps.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Color
Imports FarPoint.CalcEngine
Imports System.Data
Imports System.Data.SqlClient
Imports VBReport
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    'データセット
    '表示用集計用項目定義
    ' 項目定義

    '///*******************************************************************************
    '///*  名称  : 検索 ボタンクリック時処理
    '///*  機能  : 
    '///*******************************************************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Collects exception text only; the Finally block shows it when non-empty, so early exits
        ' after a callee has already shown its own message add nothing here.
        Dim sErrMsg As String = ""
        Try
            ' The form stays disabled with a wait cursor for the whole run, and the Finally block
            ' restores both even after Exit Sub or an exception.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力チェック
            If Me.FncErrCheck() < 0 Then
                Exit Sub
            End If

            'ログ書き込み
            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            'スプレッドの定義をセット
            If SetSpdDefine() <> 0 Then
                ' The definition must be set before sheets are cleared, because sheet 0 is the
                ' template that ShowData_T copies for each customer.
                Exit Sub
            End If

            '表示クリア
            spdMain.Visible = False
            spdMain.Sheets(0).RowCount = 0

            ' The loop index only counts the passes, and each pass removes the sheet now at index
            ' 1. For example, with 4 sheets, i runs 3, 2, 1 and leaves only sheet 0.
            For i = spdMain.Sheets.Count - 1 To 1 Step -1
                spdMain.Sheets.RemoveAt(1)
            Next

            '処理実行中画面
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})   '20110630 追加
            m_frmSyori.SetBarValue(1, 0, 0)

            '帳票データを取得する。
            If GetDaityoData() < 0 Then
                Exit Sub
            End If

            'データ表示
            If Me.chkToksk_Out.Checked = False Then
                ' Unchecked uses ShowData_S, checked uses ShowData_T. This must match
                ' GetDaityoData, which picks its loaders from m_Joken.chkToksk_Out, a copy of the
                ' same checkbox.
                If ShowData_S() < 0 Then
                    Exit Sub
                End If
            Else
                If ShowData_T() < 0 Then
                    Exit Sub
                End If
            End If

            'アクティブシートのデータが０件でなければ
            If Me.spdMain.ActiveSheetIndex > 0 AndAlso Me.spdMain.ActiveSheet.RowCount > 0 Then
                'シートの先頭にスクロール
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                ' Showing column 1 at the top left scrolls the sheet to its start. Moving to
                ' column 0 with Nearest then places the active cell without scrolling again.
                Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                ' When no customer sheet is active, or it is empty, the template sheet is shown
                ' again so the grid is not blank; ShowData_T hides it on success.
                Me.spdMain.Sheets(0).Visible = True
                Me.spdMain.ActiveSheetIndex = 0
            End If

            'スプレッドをクリックする
            FK01_FncToTopGamen(Me.Handle, sErrMsg)

            '処理実行中画面表示終了
            m_frmSyori.Close()
            ' Setting this to Nothing keeps the Finally block from closing the form a second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '表示モードにする
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method together with the
            ' exception text.
            Dim st As StackFrame = (New StackTrace).GetFrame(0) '現在のメソッド情報
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            Try
                ' The form is still open only when an early exit or an exception skipped the
                ' normal close above.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '途中で失敗しても、メッセージ表示しない
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '///*******************************************************************************
    '///*  名称  : GetDaityoData
    '///*  機能  : データを取得する。
    '///*  戻り値: 0:正常終了  -1:取得データ０件  -1以外:処理失敗
    '///*******************************************************************************
    Private Function GetDaityoData() As Integer

        Dim sErrMsg As String = ""

        Try
            ' Every Exit Function before the end returns -255, including zero results and cancel,
            ' and the caller treats any negative value as a stop.
            GetDaityoData = -255

            '条件をコピーする
            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)

            m_Joken.SeqskCdFr = Trim(Me.txtSeqskCdFr.Text)
            m_Joken.SeqskCdTo = Trim(Me.txtSeqskCdTo.Text)


            m_Joken.chkToksk_Out = Me.chkToksk_Out.Checked '得意先合計は「得意先コード」を条件としない

            ' The customer code range is copied only when checked; otherwise m_Joken keeps the
            ' values from the previous search.
            If Me.chkToksk_Out.Checked = True Then
                m_Joken.TokskCdFr = Trim(Me.txtTokskCdFr.Text)
                m_Joken.TokskCdTo = Trim(Me.txtTokskCdTo.Text)
            End If
            m_Joken.UrikakeUri = Me.chkUriKake.Checked
            m_Joken.MaeukeUri = Me.chkMaeUke.Checked
            m_Joken.GenkinUri = Me.chkGenkin.Checked
            ' If no item is selected, SelectedItem is Nothing, and the resulting exception is
            ' caught below and shown.
            m_Joken.TokJigyouCd = CStr(Me.cboTokJigyou.SelectedItem.Tag)

            ' Taisyo becomes Mae only when MaeUke is on and UriKake is off, Uri only when UriKake
            ' is on and MaeUke is off, and All otherwise; chkGenkin never changes it. Example:
            ' UriKake on, MaeUke off, Genkin on reaches the ElseIf and gives Uri.
            If Me.chkUriKake.Checked = False OrElse Me.chkMaeUke.Checked = False OrElse Me.chkGenkin.Checked = False Then
                If chkMaeUke.Checked = True Then
                    If chkUriKake.Checked = False Then
                        m_Joken.Taisyo = Taisyo.Mae '前受仮受を対象とする
                    Else
                        m_Joken.Taisyo = Taisyo.All
                    End If
                ElseIf chkUriKake.Checked = True Then
                    If chkMaeUke.Checked = False Then
                        m_Joken.Taisyo = Taisyo.Uri '売掛を対象とする
                    Else
                        m_Joken.Taisyo = Taisyo.All
                    End If
                Else
                    m_Joken.Taisyo = Taisyo.All
                End If
            Else
                m_Joken.Taisyo = Taisyo.All
            End If

            m_frmSyori.SetBarValue(2, 0, 0)

            ' Earlier results are disposed so a repeated search starts from fresh data sets.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            If m_Joken.chkToksk_Out = True Then
                m_ds = New DataSet
                If GetData_T(m_ds, sErrMsg) < 0 Then
                    Exit Function
                End If
            Else
                m_ds = New DataSet
                If GetData_S(m_ds, sErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            'プライマリー
            m_ds.Tables(0).PrimaryKey = New DataColumn() {m_ds.Tables(0).Columns("DATA_TYPE"), m_ds.Tables(0).Columns("DATA_NO"), m_ds.Tables(0).Columns("LINE_NO")}

            m_frmSyori.CountUp(0)
            Application.DoEvents() '他の処理をさせる

            '処理中止の場合。
            If m_frmSyori.CancelClicked = True Then
                sErrMsg = "処理を中止しました。"
                Exit Function
            End If


            If Not m_dsZan Is Nothing Then
                m_dsZan.Dispose()
                m_dsZan = Nothing
            End If
            ' m_dsZan holds the per-customer rows that drive the sheet loop in ShowData_T.
            If m_Joken.chkToksk_Out = True Then
                m_dsZan = New DataSet
                If GetToksk(m_dsZan, sErrMsg) < 0 Then
                    Exit Function
                End If
            Else
                m_dsZan = New DataSet
                If GetZandaka_S(m_dsZan, sErrMsg) < 0 Then
                    Exit Function
                End If

            End If

            ' Zero customer rows end the search with a message even if m_ds holds detail rows.
            If Me.m_dsZan.Tables(0).Rows.Count = 0 Then
                sErrMsg = "集計結果は０件でした。"
                Exit Function
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents() '他の処理をさせる

            '処理中止の場合。
            If m_frmSyori.CancelClicked = True Then
                sErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' In detail mode, LAST_LINE marks the last row of each slip. A row gets "1" when the
            ' next row differs in TOKSK_CD, DATA_TYPE or DATA_NO. Example: (A,1,10), (A,1,10),
            ' (A,1,11) gives "", "1", "1". This relies on rows of one slip being adjacent.
            If m_Joken.DenKei = DenpyoKei.Meisai Then '明細の場合
                'データテーブルの取得
                Dim dt As DataTable = m_ds.Tables(0) '元データのテーブル
                dt.Columns.Add(New DataColumn("LAST_LINE", Type.GetType("System.String")))  '最終行
                If dt.Rows.Count <> 0 Then
                    For i = 1 To dt.Rows.Count - 1

                        ' And evaluates all three comparisons, so a DBNull in any of the columns
                        ' throws.
                        If CStr(dt.Rows(i - 1)("TOKSK_CD")) = CStr(dt.Rows(i)("TOKSK_CD")) And CInt(dt.Rows(i - 1)("DATA_TYPE")) = CInt(dt.Rows(i)("DATA_TYPE")) And CInt(dt.Rows(i - 1)("DATA_NO")) = CInt(dt.Rows(i)("DATA_NO")) Then
                            dt.Rows(i - 1)("LAST_LINE") = ""
                        Else
                            dt.Rows(i - 1)("LAST_LINE") = "1"
                        End If
                    Next

                    ' The final row always closes a slip, since it has no following row to compare
                    ' against.
                    dt.Rows(dt.Rows.Count - 1)("LAST_LINE") = "1"

                End If
            End If

            '復帰する値を設定
            GetDaityoData = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0) '現在のメソッド情報
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '///*******************************************************************************
    '///*  名称  : ShowData_T
    '///*  機能  : データを表示する。
    '///*  戻り値: 0:正常終了 -1:処理失敗
    '///*******************************************************************************
    Private Function ShowData_T() As Integer

        Dim sErrMsg As String = ""

        Try
            ShowData_T = -255

            Dim dt As DataTable   '明細行データのテーブル
            Dim dtSeq As DataTable   '得意先別データのテーブル

            Dim drMei As DataRow    '明細行のデータ
            Dim drSeq As DataRow    '得意先別のデータ
            Dim TmpSheet As SheetView
            Dim sheet As SheetView

            ' dt holds the detail rows; dtSeq holds one row per customer and decides which sheets
            ' are built.
            dt = m_ds.Tables(0)
            dtSeq = m_dsZan.Tables(0)

            sheet = spdMain.ActiveSheet

            m_tokKei.TokskCd = "12345678901234567890"  '初めはデータがない事を表す。

            ' The bar is sized to the customer count and advanced once per customer by CountUp(1).
            m_frmSyori.SetBarValue(dtSeq.Rows.Count, 0, 0)

            'ex.ヘッダー行があった場合を除く
            '得意先別末締め残高の件数分繰り返し
            For iLoop As Integer = 0 To dtSeq.Rows.Count - 1

                drMei = Nothing '明細行データ
                ' Linear search for the customer's first detail row by trimmed code. The Do loop
                ' below then assumes that customer's rows follow it contiguously.
                For i = 0 To dt.Rows.Count - 1
                    If Trim(dtSeq.Rows(iLoop)("TOKSK_CD")) = Trim(dt.Rows(i)("TOKSK_CD")) Then
                        drMei = dt.Rows(i)
                        Exit For
                    End If
                Next i

                'm_Joken.Jogai_Hassei0が「採用する」を選択 かつ 該当データが未発生であれば、シートを作成しない
                If Not (m_Joken.Jogai_Hassei0 And (drMei Is Nothing)) Then

                    '集計部に得意先別残高データをセット
                    'なぜか得意先関連のKEY項目のみセットです。
                    m_tokKei.Initialize(False, dtSeq.Rows(iLoop), 0, 0)

                    TmpSheet = Nothing
                    '*** シートのコピー ***
                    TmpSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)

                    If TmpSheet Is Nothing Then
                        sErrMsg = "シートのコピーに失敗しました"
                        Exit Function
                    End If

                    '*** シート名を設定 ***

                    TmpSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_tokKei.KeiNm, False, 0)

                    TmpSheet.Visible = True
                    'データのコピー
                    spdMain.Sheets.Add(CType(TmpSheet, FarPoint.Win.Spread.SheetView))
                    ' The new sheet is made active and emptied before the row-adding calls below
                    ' run.
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    spdMain.ActiveSheet.RowCount = 0

                    If drMei Is Nothing Then

                        'データテーブル上は得意先データ。グリッド上は最初の伝票集計部にセット
                        m_denKei.Initialize(True, Nothing, 0, 0)
                    Else
                        m_denKei.Initialize(True, drMei, m_tokKei.UriStartZan, m_tokKei.MaeStartZan)    '20130901 修正

                        '最初の１行
                        Dim iRecIndex As Integer = dt.Rows.IndexOf(drMei)   '最初の伝票の位置を示す

                        Dim i As Integer = iRecIndex
                        Dim SaveNo As Integer = 0
                        Dim SaveType As Integer = 0

                        ' Walks the rows from the customer's first row until the customer code
                        ' changes or the table ends.
                        Do While dt.Rows.Count > i

                            'データテーブルの得意先、日付でなくなった場合
                            If m_tokKei.TokskCd <> Trim(dt.Rows(i)("TOKSK_CD")) Then
                                Exit Do
                            End If

                            '最初の１行はアイテム集計作成しない
                            If CInt(SaveType) = CInt(dt.Rows(i)("DATA_TYPE")) And CInt(SaveNo) = CInt(dt.Rows(i)("DATA_NO")) Then

                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    If AddRowMeisai(dt.Rows(i), sErrMsg) < 0 Then
                                        Exit Function
                                    End If
                                End If

                            Else

                                ' A new slip other than the first closes the previous one: its
                                ' total row, folding into the customer total, then re-initializing
                                ' with the current balances.
                                If i <> iRecIndex Then

                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                        If AddRowKei(False, sErrMsg) < 0 Then       '20130807 追加
                                            Exit Function
                                        End If
                                    End If
                                    CalcAddTokKei()
                                    '最期の１行２行目作成

                                    m_denKei.Initialize(True, dt.Rows(i), m_tokKei.UriCurrentZan, m_tokKei.MaeCurrentZan)
                                    '伝票の表示を行う

                                End If

                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    If AddRowMeisai(dt.Rows(i), sErrMsg) < 0 Then
                                        Exit Function
                                    End If
                                End If

                            End If
                            '集計部分に得意先データをセット

                            CalcAddDenKei(dt.Rows(i))


                            SaveType = CInt(dt.Rows(i)("DATA_TYPE"))
                            SaveNo = CInt(dt.Rows(i)("DATA_NO"))
                            i = i + 1
                        Loop

                        '集計作成

                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                            If AddRowKei(False, sErrMsg) < 0 Then
                                Exit Function
                            End If
                        End If

                    End If
                    ' The customer total row is added whether or not the customer had detail rows.
                    CalcAddTokKei()
                    If AddRowKei(True, sErrMsg) < 0 Then
                        Exit Function
                    End If


                End If

                m_frmSyori.CountUp(1)
                Application.DoEvents() '他の処理をさせる

                '処理中止の場合。
                If m_frmSyori.CancelClicked = True Then
                    sErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next iLoop

            'フリーズ行設定
            For i1 As Integer = 0 To spdMain.Sheets.Count - 1
                ' The last two rows stay on screen while scrolling, on every sheet including the
                ' template.
                spdMain.Sheets(i1).FrozenTrailingRowCount = 2 '一番下に集計行を表示するので、計、累計を常に表示する
            Next

            '０シート目は元データ
            spdMain.Sheets(0).Visible = False
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheetIndex = 1
            End If

            ShowData_T = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0) '現在のメソッド情報
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
