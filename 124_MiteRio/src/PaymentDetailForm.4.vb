' Part of a form that shows payment details and lets the user work from them: it binds and formats
' a summary sheet, draws spread borders, copies the saved conditions in m_Joken into the input
' controls, switches function-key buttons by mode, recolors row bands after a sort, opens the
' payment-input program on a double-click, and handles export (F9) and printing (F10). m_Joken is
' the shared state: the controls are filled from it, the display reads its keys and line count,
' and F9 writes the controls back into it before fetching data. Every method turns an exception
' into a message string, and its Finally block shows that string in one dialog, so an early Exit
' Sub that sets strErrMsg still reaches the user.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

#Region "定数"

#End Region

#Region "変数"
    '処理モード

    '作業用データセットオブジェクト

    'シートオブジェクト

    '個数合計/金額合計金額


#End Region

#Region "コントロール"
#End Region

#Region "合計行用関数"
    ''' <summary>
    ''' Binds the first table of _dataSet to m_shtSum and formats it as a summary with up to three
    ''' key columns and one amount column. Returns 0 on success and keeps -255 if any step throws.
    ''' </summary>
    Private Function ShowDataGokei() As Integer

        Const THIS_PROCEDURE_NAME As String = "ShowDataGokei"

        Dim strErrMsg As String = ""
        Dim nRetc As Integer = -255

        Try

            ' Clears the old rows before binding, so the loops below count only the rows of the
            ' new data source.
            m_shtSum.RowCount = 0

            '構造体を初期化
            _subtotalGroups(0).Initialize()

            With _dataSet.Tables(0)
                m_shtSum.DataSource = _dataSet.Tables(0)
            End With

            '列タイトル(行継続の場合は非表示)
            m_shtSum.ColumnHeader.Rows(0).Height = 21.0F

            'キー１名称
            m_shtSum.ColumnHeader.Cells(0, 1).Text = m_Joken.Key(1)

            ' Key columns come in pairs: 1–2 for key 1, 3–4 for key 2 and 5–6 for key 3. An empty
            ' key hides its pair; otherwise the pair is shown and the key's name becomes the
            ' header of the first column.
            If m_Joken.Key(2) = "" Then
                m_shtSum.Columns(3).Visible = False
                m_shtSum.Columns(4).Visible = False
            Else
                m_shtSum.Columns(3).Visible = True
                m_shtSum.Columns(4).Visible = True
                'キー２名称
                m_shtSum.ColumnHeader.Cells(0, 3).Text = m_Joken.Key(2)
            End If

            If m_Joken.Key(3) = "" Then
                m_shtSum.Columns(5).Visible = False
                m_shtSum.Columns(6).Visible = False
            Else
                m_shtSum.Columns(5).Visible = True
                m_shtSum.Columns(6).Visible = True
                'キー３名称
                m_shtSum.ColumnHeader.Cells(0, 5).Text = m_Joken.Key(3)
            End If

            ' Columns 1 to 6 get the width their content prefers, which runs after the hiding
            ' above. Column 7, the amount, gets a fixed width and the currency style.
            For i As Integer = 1 To 6
                m_shtSum.Columns(i).Width = m_shtSum.Columns(i).GetPreferredWidth
            Next

            m_shtSum.Columns(7).Width = 110.0F

            m_shtSum.Cells(0, 1, m_shtSum.RowCount - 1, 6).StyleName = C_STYLENAME_TEXT
            m_shtSum.Cells(0, 7, m_shtSum.RowCount - 1, 7).StyleName = C_STYLENAME_CURRENCY

            '空白行の色設定

            For i As Integer = 0 To m_shtSum.RowCount - 1
                ' A row whose column 0 value converts to 1 is painted light blue across every
                ' column. For example, a value of "1" colors the row, while 0 or 2 leaves it
                ' unchanged.
                If CInt(m_shtSum.Cells(i, 0).Value) = 1 Then
                    m_shtSum.Cells(i, 0, i, m_shtSum.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            Next

            '合計行の色設定
            m_shtSum.FrozenTrailingRowCount = 1
            ' The last row is treated as the total row. It is frozen as a trailing row so it stays
            ' visible while scrolling, and it gets the total colors.
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).BackColor = gcolorGokeiBack
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).ForeColor = gcolorGokeiFore

            nRetc = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message adds this class's
            ' name and the method's name to the exception text.
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            ' Finally always runs, so the message is shown once, whether the code left by the
            ' Catch or by a normal exit.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRetc

    End Function

#End Region

#Region "スプレッド用関数"

    '----------------------------------------------------------------------
    ' 機能      : Spreadの罫線処理(外枠罫線と一番左側に線)
    '
    ' 返り値    : Integer  : 0 =正常
    '                      : 1 <>正常
    '
    ' 機能説明  : 罫線作成している
    '
    ' 備考      :
    '----------------------------------------------------------------------
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, _
                                    ByVal PI_TopRow As Integer, _
                                    ByVal PI_LeftCol As Integer, _
                                    ByVal PI_RowCount As Integer, _
                                    ByVal PI_ColCoount As Integer, _
                                    ByVal PI_LineTop As Boolean, _
                                    ByVal PI_LineLeft As Boolean, _
                                    ByVal PI_LineRight As Boolean, _
                                    ByVal PI_LineBottom As Boolean) As Integer

        ' Draws double lines on the chosen outer sides of a block of spdMain's active sheet, and
        ' thin lines inside it. The block starts at PI_TopRow and PI_LeftCol and is PI_RowCount by
        ' PI_ColCoount cells.
        Const THIS_PROCEDURE_NAME As String = "SpdWriteKeisen"

        Dim strErrMsg As String = ""
        Dim nRetc As Integer = -255

        Try

            ' A side left as Nothing is passed to ComplexBorder as Nothing, so that outer edge
            ' gets no double line.
            Dim lt As ComplexBorderSide = Nothing
            Dim lf As ComplexBorderSide = Nothing
            Dim rt As ComplexBorderSide = Nothing
            Dim bm As ComplexBorderSide = Nothing

            With spdMain.ActiveSheet()

                Dim Range As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                If PI_LineTop = True Then
                    lt = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If

                If PI_LineLeft = True Then
                    lf = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If

                If PI_LineRight = True Then
                    rt = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If

                '集計シートは下罫線は表示しない
                If PI_LineBottom = True And PI_Kei = False Then
                    bm = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If

                ' The sides are passed in the order left, top, right, bottom, so the left flag
                ' goes first.
                .SetOutlineBorder(Range, New ComplexBorder(lf, lt, rt, bm))

                Dim line As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                ' Only the first side, the same position the left flag fills above, is given to
                ' the inside border. The inside lines are therefore drawn on that one side of each
                ' cell.
                .SetInsideBorder(Range, New ComplexBorder(line, Nothing, Nothing, Nothing))
            End With

            nRetc = 0

        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRetc

    End Function

#End Region

#Region "画面制御"

    '----------------------------------------------------------------------
    ' 機能      : 動的選択可能項目の作成処理
    '
    ' 返り値    :
    '
    ' 機能説明  : 動作制御内の抽出条件(現在、支払先・項目・借方勘定科目・発生日)
    '             ,表示順番と初期選択状態から選択用のコンボボックスを作成
    '
    ' 備考      : 2002.12.02
    '----------------------------------------------------------------------

    Private Sub SetCtrlFromJoken()

        ' Shows the current m_Joken conditions in the input controls. Each combo box is set by its
        ' value through FK04_GetComboSelectIndex.
        Const THIS_PROCEDURE_NAME As String = "SetCtrlFromJoken"

        Dim strErrMsg As String = ""

        Try

            With m_Joken

                'キー1
                FK04_GetComboSelectIndex(cboKey1, .Key(1))
                'キー2
                FK04_GetComboSelectIndex(cboKey2, .Key(2))
                'キー3
                FK04_GetComboSelectIndex(cboKey3, .Key(3))
                '支払先コード
                txtSihskCd.Text = .SihskCd
                ' Calls the Validated handler directly, with Nothing for both sender and event
                ' args. This runs the same follow-up as when the user leaves the payee-code box,
                ' so that handler must not rely on those arguments.
                txtSihskCd_Validated(Nothing, Nothing)

                '事業部
                FK04_GetComboSelectIndex(cboJigyou, .JigyouCd)

            End With

        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------
    ' 機能      : 処理モードに応じた表示/入力制御
    '
    ' 返り値    :
    '
    ' 機能説明  : 処理モードに応じて表示/入力制御を行う
    '
    ' 備考      :
    '----------------------------------------------------------------------
    Private Sub SubChangeMode( _
       ByVal PI_Mode As MyMode _
   )
        ' Sets the panel, the function-key states and the focus for the given mode. InitErr
        ' disables F5 to F11 and hides pnl1. Init allows only F9. Hyoji allows F9, F10 and F11 and
        ' shows spdMain.
        Const THIS_PROCEDURE_NAME As String = "SubChangeMode"
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = cboJoken

                Case MyMode.Hyoji

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True

                    Me.ActiveControl = spdMain

                ' An unknown mode changes no control and only builds the message. m_mode is still
                ' assigned after the Select, for every value of PI_Mode.
                Case Else
                    strErrMsg = _
                       "入力パラメータが不正です。" & vbCrLf & _
                       "PI_Mode = " & PI_Mode & _
                       "  " & THIS_PROCEDURE_NAME & "プロシージャ"

            End Select
            '処理モードの更新    
            m_mode = PI_Mode

        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the alternating row bands after the user sorts a column, so the bands follow the
    ''' new row order. Each row with text in column 0 starts a block of m_Joken.LineCount rows,
    ''' colored from column 1 to the last column.
    ''' </summary>
    Private Sub spdMain_AutoSortedColumn(sender As Object, e As AutoSortedColumnEventArgs) Handles spdMain.AutoSortedColumn
        ' スプレッドのセルカラーの設定処理
        ' ※AutoSortedColumnイベントで実行しないと再ソート時に色が更新されないため
        ' ※塗りつぶしに条件付き書式を設定していた場合は、条件の見直しが必要

        ' 会計単位の行数分ループ
        For row As Integer = 0 To _tableSheet.RowCount - 1
            ' A block is white when it is the first row, or when the row above has an empty column
            ' 0. Otherwise it takes the color opposite to column 1 of the row above. With
            ' LineCount 1 and text in rows 0, 1 and 2, the colors are white, light blue, white.
            If (_tableSheet.Cells(row, 0).Text <> "") Then
                If (row = 0) Then
                    _tableSheet.Cells(row, 1, row + m_Joken.LineCount - 1, _tableSheet.ColumnCount - 1).BackColor = Color.White
                Else
                    If _tableSheet.Cells(row - 1, 0).Text = "" Then
                        _tableSheet.Cells(row, 1, row + m_Joken.LineCount - 1, _tableSheet.ColumnCount - 1).BackColor = Color.White
                    Else
                        If _tableSheet.Cells(row - 1, 1).BackColor = gcolorLightBlue Then
                            _tableSheet.Cells(row, 1, row + m_Joken.LineCount - 1, _tableSheet.ColumnCount - 1).BackColor = Color.White
                        Else
                            _tableSheet.Cells(row, 1, row + m_Joken.LineCount - 1, _tableSheet.ColumnCount - 1).BackColor = gcolorLightBlue
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' On a double-click, opens the payment-input program for the row's entry number, which is read
    ''' from column 0. It does nothing for a totals-only view, for a user without edit or view
    ''' permission, or for a row with a blank column 0.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick

        Const THIS_PROCEDURE_NAME As String = "spdMain_CellDoubleClick"

        Dim strErrMsg As String = ""

        Dim strEntryArg As String
        Dim nEntryExeHandle As IntPtr
        Dim nRetc As Integer

        Try

            If m_Joken.SyukeiGokei = True Then Exit Sub

            '入力権限の判定
            If (FK01_Kengen_CanEdit(_permissionKindNknInp) = False) And (FK01_Kengen_CanSyokai(_permissionKindNknInp) = False) Then
                Exit Sub
            End If

            Dim nkn As String = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
            If nkn = "" Then Exit Sub       '[ver.8]不要な空行は表示されている場合があります

            ' The form is disabled while the program starts. Finally turns it back on for every
            ' exit path, including each Exit Sub below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '引数=会社コード   ＋" "＋
            '      入力者      ＋" "＋
            '      端末識別名称＋" "＋
            '      権限区分    ＋" "＋
            '      更新モード  ＋" "＋
            '      仕訳No
            strEntryArg = gstrKaiCd & " " & _
                          gstrInpMan & " " & _
                          gstrTanmatu & " " & _
                          gstrTanmatuName & " 0 即時修正 " & _
                          nkn

            '該当PGが稼働中かの判定と稼働中の場合、そのウィンドウハンドルの取得
            nRetc = FK01_FncCheckHyojiPG(C_NKNINP_PGID, nEntryExeHandle, strErrMsg)
            ' A negative result stops here, and Finally shows any message the check set. A result
            ' of 15 means the payment-input screen is already open, so the user is asked to close
            ' it first.
            If nRetc < 0 Then Exit Sub

            If nRetc = 15 Then
                MessageBox.Show("支払入力画面は表示中です。先に支払入力画面を閉じてください", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '------------------------------------------------------------------------
            'メニューから立ち上げる
            'PGIDと引数からexeファイルと起動時の引数を組み立て起動
            '           ↓
            'スケジューラに起動情報書き込み
            '------------------------------------------------------------------------

            Dim strPgId, strAddInfo, strActivePgName As String

            '会社コード、端末識別名称、プログラムIDが同一で起動中の他のＰＧの起動時引数を取得する
            '自分と同じPGIDの他に、自分と同じPGIDから起動されるPGIDも含めて問い合わせること
            strAddInfo = ""
            strActivePgName = ""
            strPgId = C_NKNINP_PGID
            nRetc = FK01_FncEntry_PGID(strPgId, strAddInfo, strActivePgName, strErrMsg, False)

            ' 0 allows the launch. A positive result means the program is running on another
            ' terminal, and that program's name is put into the message. A negative result is a
            ' database error and leaves quietly, unless the call set strErrMsg.
            Select Case nRetc
                Case 0
                    '起動可能
                Case Is > 0
                    '起動不可 自分と同じPGIDの他で起動されているPGIDが存在する
                    strErrMsg = "他の端末で 『" & strActivePgName & "』 が起動されているため、" & vbCrLf & "この端末で 『支払入力』 を起動することはできません。"
                    Exit Sub
                Case Else
                    'ＤＢエラー
                    Exit Sub
            End Select

            'D81(支払入力)の起動&スケジューラへの起動情報の書き込み
            If (System.Diagnostics.Process.Start(m_exePath_NknInp, strEntryArg) Is Nothing) Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If

            '制御を戻す
            '支払入力のメインフォームが立ち上がったらループを抜ける
            Dim nTimeOutCount As Integer = 0
            ' Polls the active-program table every 100 ms until the new program's main window is
            ' recorded. 0 ends the wait. 15, meaning not recorded yet, counts up and stops after
            ' 51 tries, about 5 seconds. Any other result leaves the method.
            Do
                '制御を一旦返す
                System.Threading.Thread.Sleep(100)
                '支払入力のメインフォームが立ち上がったかの判定
                nRetc = ReadPgHandle(C_NKNINP_PGID, strErrMsg)
                If nRetc = 0 Then
                    'メインフォームの表示を確認
                    Exit Do
                ElseIf nRetc = 15 Then
                    nTimeOutCount += 1      '最大5秒待つ。(100 x 50)
                    If nTimeOutCount > 50 Then
                        Exit Do
                    End If
                Else
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------
    ' 機能      : 指定されたプログラムのメインフォームのウィンドウハンドル
    '             を読み出す。
    ' 返り値    :
    '
    ' 機能説明  :(１)起動PGテーブルからプログラムのウィンドウハンドルを読み出す
    '
    ' 備考      :
    '            1.  既に該当プログラムが起動されていない場合、15 が返る
    '            2.  スプレッドに表示中の自動仕訳結果をダブルクリックした時に、既に
    '                表示中の支払入力画面を表示するために使用
    '----------------------------------------------------------------------
    Private Function ReadPgHandle( _
                                  ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String _
                                  ) As Integer
        ' Looks up whether the program PI_PgId has a recorded window handle for this terminal and
        ' company. Returns 0 when it does, 15 when it does not, and -255 for an empty ID, a read
        ' failure or an exception.
        Const THIS_PROCEDURE_NAME As String = "ReadPgHandle"

        Dim nRecCount As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim nRetc As Integer = -255

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            ' The ID is trimmed first, so an ID of only spaces counts as not given.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo THIS_PROC_EXIT
            End If

            '該当プログラムが起動されているかの判定
            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            '起動中のＰＧ、会社コード、プログラムＩＤ、端末識別名称が同一である
            strSQL = strSQL & " WHERE"
            ' Only rows with a non-zero HWND count, so a program that is registered but has no
            ' window yet still gives 15. Single quotes in each value are doubled to keep them
            ' inside their SQL string literals.
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            ' ExecuteAdapter's result is checked in two steps: first a negative value, which is a
            ' failure, then the Com01Err.Inv value, which means no matching row.
            nRecCount = gcnnMain.ExecuteAdapter(strSQL, ds, "")

            '検索結果判定
            If nRecCount < 0 Then
                '検索失敗
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo THIS_PROC_EXIT
            ElseIf nRecCount = Com01Def.Com01Err.Inv Then
                '検索成功;該当プログラムは起動中ではない
                nRetc = 15
                GoTo THIS_PROC_EXIT
            End If

            nRetc = 0
' The GoTo exits land here, inside the Try. This skips setting nRetc to 0 and keeps the code
' already chosen.
THIS_PROC_EXIT:
        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            ' Any message is shown here and then cleared, so PO_ErrMsg is always empty when the
            ' method returns. Callers learn about failures only from the return code.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
        Return nRetc
    End Function

#End Region

#Region "処理ボタン"

    ''' <summary>
    ''' F5, F6 and F8 are overridden with empty bodies, so pressing those keys does nothing on this
    ''' form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    '----------------------------------------------------------------------
    ' 機能      : 出力処理
    '----------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()

        ' Export: checks the input, lets the user confirm the output settings in a dialog, copies
        ' the controls into m_Joken, fetches the export data with a progress window, and writes it
        ' directly to an Excel file.
        Const THIS_PROCEDURE_NAME As String = "SubF9Syori"

        Dim strErrMsg As String = ""
        Dim nRetc As Integer
        Dim ds As DataSet = Nothing
        Dim frmExport As FRM_FK12_001 = Nothing

        Try

            '入力チェック
            nRetc = FncErrCheck()
            ' A negative result from FncErrCheck stops the export before any dialog opens.
            If nRetc < 0 Then Exit Sub

            SubSetExportCol_Edit()
            SubSetExportCol_Pivt()

            '出力設定画面
            frmExport = New FRM_FK12_001("LS04", "支払明細表")
            ' F9 is shown as in use while the settings dialog is open. Finally resets it to usable
            ' on every path.
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
            If frmExport.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            ' On OK the dialog is disposed here. On cancel it is still set, so Finally closes and
            ' disposes it.
            frmExport.Dispose()
            frmExport = Nothing
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

            '処理中画面
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            ' The progress window has two stages, fetching and writing. CountUp(0) below moves it
            ' past the first stage.
            m_frmSyori.SetBarValue(1, 0, 0)

            '抽出条件
            With m_Joken
                ' m_Joken is refreshed from the controls before the log line and the data fetch,
                ' so the export uses what is on screen now, not what was last displayed.
                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .SihskCd = txtSihskCd.Text
            End With

            FK01_WriteOpeLog("出力", "支払日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 支払先コード: " & txtSihskCd.Text)

            'データ取得
            ds = New DataSet
            ' A negative result leaves with the message from GetExportData. A result of 15, or a
            ' table with zero rows, is reported as having no data to output.
            nRetc = PaymentDetailModule.GetExportData(ds, strErrMsg)
            If nRetc < 0 Then Exit Sub
            If nRetc = 15 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            If ds.Tables(0).Rows.Count = 0 Then
                strErrMsg = "出力データは０件でした。"
                Exit Sub
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress window handle a pending Cancel click before CancelClicked
            ' is read. Cancelling here stops the export before Excel output starts.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            'Excel出力
            nRetc = Export_ExcelDirect(ds, FK12.gstrFK12_ExportFileNm, strErrMsg)

        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
            ' Each clean-up step has its own Try, so a failure while disposing one object does not
            ' stop the others, or the final message.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If m_frmSyori IsNot Nothing Then
                    ' FK01_FncToTopGamen with this form's handle runs before the progress window
                    ' closes.
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If frmExport IsNot Nothing Then
                    frmExport.Close()
                    frmExport.Dispose()
                    frmExport = Nothing
                End If
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------
    ' 機能      : 印刷処理
    '----------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

        ' Printing: uses the last printer saved for this form, or a fallback, as the default
        ' printer. It then builds the report with PrintCommon and previews it or prints it
        ' directly, depending on chkPreview. Finally restores the default printer.
        Const THIS_PROCEDURE_NAME As String = "SubF10Syori"

        Dim strErrMsg As String = ""

        Try

            ' An empty sheet stops here, before the form is disabled or the printer is changed.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "印刷するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", cboJoken.Text & ", 支払日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            '前回プリンタ
            Dim strZenkaiPrinter As String = ""
            Dim bWanPrinter As Boolean = False
            Dim strAltPrinter As String = ""
            ' The last printer name is read from the program's ini file, in the section named
            ' after this form.
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinter)

            Dim strPrinterName As String = ""
            ' Com02_CheckWanPrinter returns a usable printer name or an empty string, and passes
            ' back a fallback through strAltPrinter. When both are empty, only a preview can go
            ' on: direct printing stops with its own dialog, and strErrMsg stays empty, so no
            ' second dialog appears.
            strPrinterName = Com02.Com02_CheckWanPrinter(strZenkaiPrinter, strAltPrinter, bWanPrinter)
            If strPrinterName = "" Then
                strPrinterName = strAltPrinter
                If (chkPreview.Checked = False) And (strPrinterName = "") Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "支払明細表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer becomes the system default for this run. Finally sets
            ' gstrDefaultPrinterNm back on every exit.
            FK01_SetDefaultPrinter(strPrinterName)

            ' PrintCommon fills the report. A negative result stops before the preview form is
            ' created, and its message is shown by Finally.
            If PrintCommon(False, strErrMsg) < 0 Then Exit Sub

            Dim frmPreview As New FRM_COM01_Preview("支払明細表", gstrMyTmpDirNm & "\支払明細表", strPrinterName)
            ' The inner Finally disposes the preview form whether it was shown as a dialog or
            ' printed directly, even if either step throws.
            Try
                frmPreview.SetDocument(XlsxReport1.GetDocument("支払明細表"))
                If chkPreview.Checked Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
            Finally
                frmPreview.Dispose()
                frmPreview = Nothing
            End Try

        Catch ex As Exception
            Dim fr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & fr.GetMethod.ReflectedType.ToString() & vbCrLf & fr.GetMethod.Name
        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                ' m_frmSyori is closed here if it is still open, and FK01_FncToTopGamen runs
                ' first, as in the export.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
