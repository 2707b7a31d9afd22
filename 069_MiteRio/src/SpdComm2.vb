' Describes a spread sheet whose data rows come in fixed blocks of DanSuu rows, each block laying
' out the same fields by column, row offset and span. The gtypSpdInfo table drives everything.
' CheckSpdInfo validates it, and GetSpdFldIdx maps any sheet cell back to the field that covers
' it. SearchNextCell combines that mapping with row and column visibility and cell states to
' choose where the cursor moves next. AddNewRow inserts one block and sets its cells, merges,
' states and borders from the same table. The table is read but never changed by these routines,
' and each routine catches its own exceptions and reports them through an error message or a
' message box.
Option Strict On

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Public Module SpdComm2

#Region "１．定数・・・"

    ''' <summary>
    ''' Used as the caption of every message box shown by the routines below.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "SpdComm2"
#End Region

#Region "２．構造体型・・・"


    ''' <summary> スプレッドの項目情報 </summary>
    Public Structure gtypSpdFldInfo
        ''' <summary> 項目名 </summary>
        Public Nm As String
        ''' <summary> 列No. </summary>
        Public Retu As Integer
        ''' <summary> 項目の相対行No. (Retu、Danを順に増やしていって、左上が 0,0 で、右下が最後の行) </summary>
        Public Dan As Integer
        ''' <summary> 結合する項目の列数 </summary>
        Public ColSpan As Integer
        ''' <summary> 結合する項目の行数 </summary>
        Public RowSpan As Integer
        ''' <summary> 有効な項目かどうか </summary>
        Public IsYuko As Boolean
        ''' <summary> 画面に表示するかどうか
        ''' <para>アプリケーション側ではSpdInfo.FldCnt_Dspの数だけユーザーに表示される項目のように見える
        ''' （その他の項目数はColCnt_ALL-FldCnt_Dsp＝非表示項目）</para>
        ''' </summary>
        Public IsDisp As Boolean
        ''' <summary> スキップ項目かどうか </summary>
        Public IsSkip As Boolean
        ''' <summary> 項目で使用するセルスタイル名 </summary>
        Public CellStyleNm As String
        ''' <summary> 項目のセルに設定する値 </summary>
        Public ValueAsNewRow As Object
        ''' <summary> 行の新規作成 (AddNewRowメソッド) を行った際に項目の値を有効にするか（＝編集可にするか）の判定 </summary>
        Public CanEditAsNewRow As Boolean

        ''' <summary> 初期値設定 </summary>
        Public Sub Initialize()
            ' The defaults describe a one-cell field at column 0, row offset 0, that is valid but
            ' hidden, skipped and not editable on a new row. Because IsDisp is False, AddNewRow
            ' would give such a field the UnEditable_Skip state until the caller sets the flags
            ' and position.
            Nm = ""
            Retu = 0
            Dan = 0
            ' Spans of 1 matter because the routines below compute a field's last column as Retu +
            ' ColSpan - 1 and its last row as Dan + RowSpan - 1. With a span of 0, CheckSpdInfo's
            ' claiming loop would cover no cell for the field.
            ColSpan = 1
            RowSpan = 1
            IsYuko = True
            IsDisp = False
            IsSkip = True
            CellStyleNm = ""
            ValueAsNewRow = Nothing
            CanEditAsNewRow = False
        End Sub

    End Structure


    ''' <summary> スプレッド項目検索結果 </summary>
    Public Enum FldIdxSearchResult
        ''' <summary>
        ''' JustHit is the field's top-left cell, SpanCell is any other cell inside its merged
        ''' range, and BlankCell means no field covers the cell. SearchNextCell relies on SpanCell
        ''' to snap a position back to the field's top-left cell.
        ''' </summary>
        JustHit
        SpanCell
        BlankCell
    End Enum

    ''' <summary> 方向 </summary>
    Public Enum SearchDirection
        ''' <summary>
        ''' Up, Down, Left and Right move by row or column visibility only. NextEditableNoSkip
        ''' instead walks the field table for a cell whose state is Editable_NoSkip.
        ''' </summary>
        Up
        Down
        Left
        Right
        NextEditableNoSkip '次の編集可項目（スキップ項目・非スキップ項目は問わない）
    End Enum

    ''' <summary> AddNewRowメソッドの罫線の引き方パターン </summary>
    Public Enum cellBorderType
        ''' <summary>
        ''' Each value selects one branch of the border Select Case in AddNewRow. The EveryCell_
        ''' values border every cell of the new block within the displayed columns, the Meisai_
        ''' values outline the block as a whole, and None draws nothing.
        ''' </summary>
        None
        EveryCell_Top
        EveryCell_LeftTop
        EveryCell_RightBottom
        Meisai_Top
        Meisai_LeftTop
        Meisai_RightBottom
    End Enum

    ''' <summary> スプレッド管理情報 </summary>
    Public Structure gtypSpdInfo
        ''' <summary> １明細あたりの行数 </summary>
        Public DanSuu As Integer
        ''' <summary> スプレッドの実際に表示する列数（内部列数のここまでのものがユーザーに見える）</summary>
        Public ColCnt_Dsp As Integer
        ''' <summary> スプレッドの全内部列数（１明細の全行で共通）</summary>
        Public ColCnt_All As Integer
        ''' <summary> ユーザーに見える項目数 </summary>
        Public FldCnt_Dsp As Integer
        ''' <summary> 全項目数 </summary>
        Public FldCnt_All As Integer
        ''' <summary> 項目情報 </summary>
        Public Fld() As gtypSpdFldInfo
        ''' <summary> 何も入っていないときのセルデフォルトスタイル名 </summary>
        Public BlankCellStyleNm As String
        ''' <summary> 何も入っていないときのセルデフォルト値 </summary>
        Public BlankCellValue As Object
    End Structure

#End Region


    ''' <summary>
    ''' スプレッドの管理情報の値の妥当性チェックを行う
    ''' </summary>
    ''' <param name="PI_SpdInfo">(input)値チェックを行うスプレッドの管理情報</param>
    ''' <param name="PO_ErrMsg">(output)異常時にエラーメッセージがセットされる</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Public Function CheckSpdInfo(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PO_ErrMsg As String) As Integer

        ' RtnSts stays -255 unless every check passes. Each failed check fills PO_ErrMsg and
        ' leaves by Exit Try, so the caller gets either 0 with an empty message or -255 with the
        ' reason and the offending values.
        Dim RtnSts          As Integer
        Const C_PROC_NAME   As String = C_MODULE_NAME & ".SpdjCheckSpdInfo"
        Dim i, r, c         As Integer
        Dim wFldIdxByPos(,) As Integer

        RtnSts = -255
        Try
            PO_ErrMsg = ""

            '従来SpdjCheckSpdArea（行列数チェック）もここで行う

            '１明細あたりの行数は１行以上
            If PI_SpdInfo.DanSuu < 1 Then
                ' DanSuu is checked first because every later step splits rows into blocks of
                ' DanSuu and sizes the occupancy grid by it.
                PO_ErrMsg = "スプレッド管理情報の1明細あたりの行数の設定が不正です。" + vbCrLf + vbCrLf + _
                            "（.DanSuu = " & PI_SpdInfo.DanSuu & "）"
                Exit Try
            End If

            '列数＞０、全列数＞０、実際に表示する列数（内部列数のここまでのものがユーザーに見える）≦全列数
            If PI_SpdInfo.ColCnt_Dsp < 1 _
            OrElse PI_SpdInfo.ColCnt_All < 1 _
            OrElse PI_SpdInfo.ColCnt_Dsp > PI_SpdInfo.ColCnt_All Then
                ' ColCnt_Dsp may equal ColCnt_All but not exceed it. For example, 4 displayed
                ' columns out of 6 internal ones passes, while 7 out of 6 is rejected.
                PO_ErrMsg = "スプレッド管理情報の列数の設定が不正です。" + vbCrLf + vbCrLf + _
                            "（.ColCnt_Dsp = " & PI_SpdInfo.ColCnt_Dsp & "、" & _
                                ".ColCnt_All = " & PI_SpdInfo.ColCnt_All & "）"
                Exit Try
            End If

            '表示項目数＞０、全項目数＞０、表示項目数≦全項目数、全項目配列数＝全項目数
            If PI_SpdInfo.FldCnt_Dsp < 1 _
            OrElse PI_SpdInfo.FldCnt_All < 1 _
            OrElse PI_SpdInfo.FldCnt_Dsp > PI_SpdInfo.FldCnt_All _
            OrElse PI_SpdInfo.FldCnt_All <> PI_SpdInfo.Fld.Length Then
                ' Requiring FldCnt_All to equal Fld.Length lets the loop below index Fld from 0 to
                ' FldCnt_All - 1 without leaving the array.
                PO_ErrMsg = "スプレッド管理情報の項目数の設定が不正です。" + vbCrLf + vbCrLf + _
                            "（.FldCnt_Dsp = " & PI_SpdInfo.FldCnt_Dsp & "、" & _
                                ".FldCnt_All = " & PI_SpdInfo.FldCnt_All & "、" & _
                                ".Fld.Length = " & PI_SpdInfo.Fld.Length & "）"
                Exit Try
            End If

            'スプレッドの項目の範囲が０＆（１明細あたりの行数-1）まで取られていることをチェック
            ReDim wFldIdxByPos(PI_SpdInfo.ColCnt_All - 1, PI_SpdInfo.DanSuu - 1)
            '↑この配列の各要素を.Fldの添え字で埋める（同じ位置に項目配置がされていたらエラー）
            '  .Fldの添え字＝wFldIdxByPosの要素の初期値は-1にしておく
            For c = 0 To PI_SpdInfo.ColCnt_All - 1
                For r = 0 To PI_SpdInfo.DanSuu - 1
                    ' The grid is indexed by (column, row offset) and covers exactly one block. A
                    ' value of -1 marks a free cell because 0 is a valid Fld index.
                    wFldIdxByPos(c, r) = -1
                Next
            Next
            For i = 0 To PI_SpdInfo.FldCnt_All - 1
                With PI_SpdInfo.Fld(i)
                    ' The field's last column and last row offset must fall inside the block. For
                    ' example, with ColCnt_All = 5, a field with Retu = 3 and ColSpan = 3 ends at
                    ' column 3 + 3 - 1 = 5, which is not below 5, so it is rejected.
                    If .Retu + .ColSpan - 1 >= PI_SpdInfo.ColCnt_All _
                    OrElse .Dan + .RowSpan - 1 >= PI_SpdInfo.DanSuu Then
                        PO_ErrMsg = "スプレッド管理情報の位置情報の設定が不正です。" + vbCrLf + vbCrLf + _
                                    "項目Idx=" & i & "（" & .Nm & "）--- " + vbCrLf + _
                                    "  .Retu = " & .Retu & "、" & _
                                    ".ColSpan = " & .ColSpan & "、" & _
                                    ".Dan = " & .Dan & "、" & _
                                    ".RowSpan = " & .RowSpan
                        Exit Try
                    End If
                    '表示が有効な項目の場合、表示項目数の範囲内に入っていることをチェック
                    If .IsDisp AndAlso (.Retu + .ColSpan - 1) >= PI_SpdInfo.ColCnt_Dsp Then
                        ' Only fields with IsDisp must fit inside the displayed columns. With
                        ' ColCnt_Dsp = 4, Retu = 3 and ColSpan = 2, the last column is 4, so the
                        ' field fails, whereas a hidden field may sit in columns 4 and above.
                        PO_ErrMsg = "スプレッド管理情報の項目Idx=" & i & "（" & .Nm & "）の表示設定が不正です。" + vbCrLf + vbCrLf + _
                                    "（.Retu = " & .Retu & "、" & _
                                    ".ColSpan = " & .ColSpan & "、" & _
                                    ".ColCnt_Dsp = " & PI_SpdInfo.ColCnt_Dsp & "）"
                        Exit Try
                    End If
                    ' Every cell a field covers is claimed in the grid, and the first field to
                    ' claim a cell keeps it. For example, if field 0 at Retu 1, ColSpan 2 holds
                    ' columns 1 and 2, a field 3 at Retu 2 hits column 2 and stops validation with
                    ' a message that describes both fields.
                    For c = .Retu To .Retu + .ColSpan - 1
                        For r = .Dan To .Dan + .RowSpan - 1
                            If wFldIdxByPos(c, r) = -1 Then
                                wFldIdxByPos(c, r) = i          '.Fldの添え字をセット
                            Else
                                PO_ErrMsg = "スプレッド管理情報の項目の位置が重複しています。" + vbCrLf + vbCrLf + _
                                            "項目Idx=" & i & "（" & .Nm & "）--- " + vbCrLf + _
                                            "  .Retu = " & .Retu & "、" & _
                                            ".ColSpan = " & .ColSpan & "、" & _
                                            ".Dan = " & .Dan & "、" & _
                                            ".RowSpan = " & .RowSpan & vbCrLf & _
                                            "項目Idx=" & wFldIdxByPos(c, r) & "（" & PI_SpdInfo.Fld(wFldIdxByPos(c, r)).Nm & "）--- " + vbCrLf + _
                                            "  .Retu = " & PI_SpdInfo.Fld(wFldIdxByPos(c, r)).Retu & "、" & _
                                            ".ColSpan = " & PI_SpdInfo.Fld(wFldIdxByPos(c, r)).ColSpan & "、" & _
                                            ".Dan = " & PI_SpdInfo.Fld(wFldIdxByPos(c, r)).Dan & "、" & _
                                            ".RowSpan = " & PI_SpdInfo.Fld(wFldIdxByPos(c, r)).RowSpan
                                Exit Try
                            End If
                        Next
                    Next
                End With
            Next

            ' This is reached only when every field passed. Grid cells still at -1 are not an
            ' error, so a block may have cells that belong to no field.
            RtnSts = 0

        Catch ex As Exception
            'キャッチした例外をエラーメッセージにセット
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ' Any exception gives the same -255 result. The message holds the exception text
                ' plus the type and name of this method, taken from frame 0 of a fresh stack
                ' trace.
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            .GetMethod().ReflectedType.ToString & vbCrLf & _
                            .GetMethod().Name
            End With
        End Try

        Return RtnSts
    End Function


    ''' <summary>
    ''' スプレッド上の行列位置から該当する項目のインデックスを取得する
    ''' </summary>
    ''' <param name="PI_SpdInfo">(input)項目情報が格納されたスプレッド管理情報</param>
    ''' <param name="PI_Row">(input)スプレッドの行No.</param>
    ''' <param name="PI_Col">(input)スプレッドの列No.</param>
    ''' <param name="PO_FldIdx">(output)該当する項目インデックスが返る</param>
    ''' <param name="PO_FirstRow">(output)１明細の最初の行</param>
    ''' <returns>検索結果（JustHit=項目の左上セル、SpanCell=項目の結合範囲内のセル、BlankCell=該当項目なし）</returns>
    ''' <remarks></remarks>
    Public Function GetSpdFldIdx(ByRef PI_SpdInfo As gtypSpdInfo, _
                                 ByVal PI_Row As Integer, _
                                 ByVal PI_Col As Integer, _
                                 ByRef PO_FldIdx As Integer, _
                                 ByRef PO_FirstRow As Integer) As FldIdxSearchResult

        ' The result starts as BlankCell and PO_FldIdx is set to -1 first, so a cell that no field
        ' covers reports BlankCell with index -1.
        Dim RtnSts          As FldIdxSearchResult
        Dim ErrMsg          As String
        Dim i               As Integer

        RtnSts = FldIdxSearchResult.BlankCell
        ErrMsg = ""
        Try
            ' PO_FirstRow rounds the row down to the start of its block. With DanSuu = 3, row 7
            ' gives 7 - 7 Mod 3 = 6. A DanSuu of 0 makes Mod throw, which ends in the message box
            ' below.
            PO_FldIdx = -1
            '１明細の最初の行を求める
            PO_FirstRow = PI_Row - PI_Row Mod PI_SpdInfo.DanSuu

            'スプレッドの項目分検索
            For i = 0 To PI_SpdInfo.Fld.Length - 1
                ' Fields are tried in array order over the whole Fld array, and the first match
                ' wins. For example, with DanSuu 3 and a field at Retu 2, Dan 0, RowSpan 2, cell
                ' (6,2) is JustHit, cell (7,2) is SpanCell and cell (8,2) matches neither.
                With PI_SpdInfo.Fld(i)
                    ' The JustHit test compares only the field's top-left position. Any other
                    ' covered cell falls through to the span range test.
                    If .Retu = PI_Col AndAlso PO_FirstRow + .Dan = PI_Row Then
                        'ピンポイントでヒット
                        RtnSts = FldIdxSearchResult.JustHit
                        PO_FldIdx = i
                        Exit For
                    ElseIf .Retu <= PI_Col _
                    AndAlso PI_Col <= (.Retu + .ColSpan - 1) _
                    AndAlso PO_FirstRow + .Dan <= PI_Row _
                    AndAlso PI_Row <= (PO_FirstRow + .Dan + .RowSpan - 1) Then
                        'ひとつの項目の中のセルにヒット
                        RtnSts = FldIdxSearchResult.SpanCell
                        PO_FldIdx = i
                        Exit For
                    End If
                End With
            Next

            ' This is the normal exit. The Finally block shows a message only when the Catch has
            ' filled ErrMsg, and the function still returns the current RtnSts.
            Exit Try
        Catch ex As Exception
            'キャッチした例外をエラーメッセージにセット
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod().ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With
        Finally
            'エラーが発生している場合はMsgBox
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnSts
    End Function


    ''' <summary>
    ''' ある行列位置から指定の方向の次のセルの位置を求める
    ''' <para>見つからない場合は現在の位置を返す。</para>
    ''' <para>また、左＆右方向に検索する場合、行SPANする項目について次の項の行位置にSPANされていることとなる</para>
    ''' </summary>
    ''' <param name="PI_SpdInfo">(input)項目情報が格納されたスプレッド管理情報</param>
    ''' <param name="PI_Sheet">(input)アクティブシート</param>
    ''' <param name="PI_Row">(input)現在のスプレッドの行No.</param>
    ''' <param name="PI_Col">(input)現在のスプレッドの列No.</param>
    ''' <param name="PI_Direction">(input)方向</param>
    ''' <param name="PO_NextRow">(output)次の行No.</param>
    ''' <param name="PO_NextCol">(output)次の列No.</param>
    ''' <remarks></remarks>
    Public Sub SearchNextCell(ByRef PI_SpdInfo As gtypSpdInfo, _
                              ByRef PI_Sheet As SheetView, _
                              ByVal PI_Row As Integer, _
                              ByVal PI_Col As Integer, _
                              ByVal PI_Direction As SearchDirection, _
                              ByRef PO_NextRow As Integer, _
                              ByRef PO_NextCol As Integer)

        ' The target row and column stay -1 until a branch finds one. The outputs are overwritten
        ' after the Try only when the column is non-negative, so a failed search keeps the start
        ' position.
        Dim ErrMsg              As String
        Dim LastEditAbleNoSkipRow As Integer = -1
        Dim LastEditAbleNoSkipCol As Integer = -1
        Dim CurFldIdx As Integer
        Dim CurFirstRow As Integer
        Dim NextFldIdx As Integer
        Dim NextFirstRow As Integer
        Dim pos As Integer

        ErrMsg = ""
        Try
            '初期値
            PO_NextRow = PI_Row
            PO_NextCol = PI_Col

            '今来ている場所がSPANセルだった場合は左上の行列に変換する
            If SpdComm2.GetSpdFldIdx(PI_SpdInfo, PI_Row, PI_Col, CurFldIdx, CurFirstRow) = FldIdxSearchResult.SpanCell Then
                ' A start inside a merged field is moved, in both the locals and the outputs, to
                ' the field's top-left cell. Later scans then begin from that cell, and a failed
                ' search returns it instead of the original cell. CurFldIdx and CurFirstRow from
                ' this call are reused below; CurFldIdx is -1 when the start cell lies in no
                ' field.
                With PI_SpdInfo.Fld(CurFldIdx)
                    PI_Row = CurFirstRow + .Dan
                    PI_Col = .Retu
                    PO_NextRow = PI_Row
                    PO_NextCol = PI_Col
                End With
            End If

            Select Case PI_Direction
                Case SearchDirection.Up
                    ' Up takes the nearest visible row above in the same column and checks neither
                    ' column visibility nor cell state. A hit inside a merged field snaps to its
                    ' top-left. For example, with a field at Dan 0, RowSpan 2 occupying rows 4–5,
                    ' moving up from row 6 lands on row 5 and becomes row 4.
                    If PI_Row > 0 Then
                        For pos = PI_Row - 1 To 0 Step -1
                            If PI_Sheet.Rows(pos).Visible = True Then
                                LastEditAbleNoSkipRow = pos     'チェックする行の行No.を格納
                                LastEditAbleNoSkipCol = PI_Col  'チェックする列の列No.を格納
                                'セルの配置されている行番号、列番号(upperleft)
                                'スプレッドの項目の場所を検索する
                                If SpdComm2.GetSpdFldIdx(PI_SpdInfo, LastEditAbleNoSkipRow, LastEditAbleNoSkipCol, NextFldIdx, NextFirstRow) = FldIdxSearchResult.SpanCell Then
                                    '行SPANしたセルにヒットした場合は圧縮パワーで行列を設定してあげる
                                    With PI_SpdInfo.Fld(NextFldIdx)
                                        LastEditAbleNoSkipRow = NextFirstRow + .Dan
                                        LastEditAbleNoSkipCol = .Retu
                                    End With
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Case SearchDirection.Down
                    'チェックする最初の行
                    pos = PI_Row + 1
                    If CurFldIdx <> -1 Then
                        ' Down starts below the current field's last row. A field at row 6 with
                        ' RowSpan 2 gives 6 + 2 - 1 + 1 = 8, skipping row 7 inside the same merge.
                        ' With no current field, the scan simply starts at the next row.
                        pos = PI_Row + PI_SpdInfo.Fld(CurFldIdx).RowSpan - 1 + 1
                    End If
                    ' The scan runs to the sheet's last row, and an empty range leaves the start
                    ' position unchanged.
                    If pos <= PI_Sheet.RowCount - 1 Then
                        For pos = pos To PI_Sheet.RowCount - 1
                            If PI_Sheet.Rows(pos).Visible = True Then
                                LastEditAbleNoSkipRow = pos     'チェックする行の行No.を格納
                                LastEditAbleNoSkipCol = PI_Col  'チェックする列の列No.を格納
                                'セルの配置されている行番号、列番号(upperleft)
                                'スプレッドの項目の場所を検索する
                                If SpdComm2.GetSpdFldIdx(PI_SpdInfo, LastEditAbleNoSkipRow, LastEditAbleNoSkipCol, NextFldIdx, NextFirstRow) = FldIdxSearchResult.SpanCell Then
                                    '行SPANしたセルにヒットした場合は圧縮パワーで行列を設定してあげる
                                    With PI_SpdInfo.Fld(NextFldIdx)
                                        LastEditAbleNoSkipRow = NextFirstRow + .Dan
                                        LastEditAbleNoSkipCol = .Retu
                                    End With
                                End If
                                '可視行行列を求めた
                                Exit For
                            End If
                        Next
                    End If
                Case SearchDirection.Left
                    ' Left mirrors Up over columns: it takes the nearest visible column to the
                    ' left in the same row and snaps to the top-left of any merged field it lands
                    ' in.
                    If PI_Col > 0 Then
                        '左方向にチェックする
                        For pos = PI_Col - 1 To 0 Step -1
                            If PI_Sheet.Columns(pos).Visible = True Then
                                LastEditAbleNoSkipRow = PI_Row     'チェックする行の行No.を格納
                                LastEditAbleNoSkipCol = pos        'チェックする列の列No.を格納
                                'セルの配置されている行番号、列番号(upperleft)
                                'スプレッドの項目の場所を検索する
                                If SpdComm2.GetSpdFldIdx(PI_SpdInfo, LastEditAbleNoSkipRow, LastEditAbleNoSkipCol, NextFldIdx, NextFirstRow) = FldIdxSearchResult.SpanCell Then
                                    '行SPANしたセルにヒットした場合は圧縮パワーで行列を設定してあげる
                                    With PI_SpdInfo.Fld(NextFldIdx)
                                        LastEditAbleNoSkipRow = NextFirstRow + .Dan
                                        LastEditAbleNoSkipCol = .Retu
                                    End With
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Case SearchDirection.Right
                    'チェックする最初の列
                    pos = PI_Col + 1
                    If CurFldIdx <> -1 Then
                        ' Right starts past the current field's columns. For example, a field at
                        ' Retu 2 with ColSpan 3 gives 2 + 3 - 1 + 1 = 5.
                        pos = PI_Col + PI_SpdInfo.Fld(CurFldIdx).ColSpan - 1 + 1
                    End If
                    '右方向にチェックする
                    If pos <= PI_SpdInfo.ColCnt_Dsp - 1 Then
                        ' The scan stops at ColCnt_Dsp - 1, so internal columns beyond the
                        ' displayed count are never targets even when visible.
                        For pos = pos To PI_SpdInfo.ColCnt_Dsp - 1
                            If PI_Sheet.Columns(pos).Visible = True Then
                                LastEditAbleNoSkipRow = PI_Row     'チェックする行の行No.を格納
                                LastEditAbleNoSkipCol = pos        'チェックする列の列No.を格納
                                'セルの配置されている行番号、列番号(upperleft)
                                'スプレッドの項目の場所を検索する
                                If SpdComm2.GetSpdFldIdx(PI_SpdInfo, LastEditAbleNoSkipRow, LastEditAbleNoSkipCol, NextFldIdx, NextFirstRow) = FldIdxSearchResult.SpanCell Then
                                    '行SPANしたセルにヒットした場合は圧縮パワーで行列を設定してあげる
                                    With PI_SpdInfo.Fld(NextFldIdx)
                                        LastEditAbleNoSkipRow = NextFirstRow + .Dan
                                        LastEditAbleNoSkipCol = .Retu
                                    End With
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Case SearchDirection.NextEditableNoSkip '次の編集可項目（スキップ項目・非スキップ項目は問わない）
                    ' StartRowIdx holds the index into Fld where the candidate scan begins. It is
                    ' the field after the current one when the start cell lies in a field, and
                    ' otherwise the first field found nearby.
                    Dim StartRowIdx As Integer = -1
                    'スプレッドの項目数分ループ
                    If CurFldIdx <> -1 Then
                        '現在行があるとき
                        StartRowIdx = CurFldIdx + 1
                    Else
                        '1明細のスプレッドの項目のサーチ
                        For pos = PI_Row To CurFirstRow + PI_SpdInfo.DanSuu - 1
                            ' On a cell with no field, the code first looks down the same column
                            ' through the rest of the current block. Failing that, it checks
                            ' columns to the right within the displayed count, each across all
                            ' rows of the block. The field found is itself a candidate. PI_Col is
                            ' ByVal, so reusing it as a loop variable changes only the local copy.
                            If GetSpdFldIdx(PI_SpdInfo, pos, PI_Col, NextFldIdx, NextFirstRow) <> FldIdxSearchResult.BlankCell Then
                                StartRowIdx = NextFldIdx
                                Exit For
                            End If
                        Next
                        If StartRowIdx = -1 Then
                            '編集可視項目数分ループ
                            For PI_Col = PI_Col + 1 To PI_SpdInfo.ColCnt_Dsp - 1
                                'スプレッドの項目行の位置のサーチ
                                For pos = CurFirstRow To CurFirstRow + PI_SpdInfo.DanSuu - 1
                                    If GetSpdFldIdx(PI_SpdInfo, pos, PI_Col, NextFldIdx, NextFirstRow) <> FldIdxSearchResult.BlankCell Then
                                        StartRowIdx = NextFldIdx
                                        Exit For
                                    End If
                                Next
                                If StartRowIdx <> -1 Then
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    If StartRowIdx <> -1 Then
                        ' Candidates are tried in Fld order from StartRowIdx up to FldCnt_Dsp - 1,
                        ' so the table order, not the screen position, decides which field comes
                        ' next. A candidate needs a visible row, a visible column, and
                        ' GetCellState returning Editable_NoSkip.
                        For i As Integer = StartRowIdx To PI_SpdInfo.FldCnt_Dsp - 1
                            If PI_Sheet.Rows(CurFirstRow + PI_SpdInfo.Fld(i).Dan).Visible _
                            AndAlso PI_Sheet.Columns(PI_SpdInfo.Fld(i).Retu).Visible _
                            AndAlso GetCellState(PI_Sheet, CurFirstRow + PI_SpdInfo.Fld(i).Dan, PI_SpdInfo.Fld(i).Retu) = genmCellState.Editable_NoSkip Then
                                LastEditAbleNoSkipRow = CurFirstRow + PI_SpdInfo.Fld(i).Dan
                                LastEditAbleNoSkipCol = PI_SpdInfo.Fld(i).Retu
                                Exit For
                            End If
                        Next
                    End If


                    '見つからなければ下の行へ進む
                    If LastEditAbleNoSkipRow = -1 AndAlso _
                        (CurFirstRow + PI_SpdInfo.DanSuu) <= (PI_Sheet.RowCount - PI_SpdInfo.DanSuu) Then
                        ' Later blocks are scanned from field 0, stepping a whole block at a time
                        ' and stopping at RowCount - DanSuu so that only complete blocks are read.
                        ' For example, with DanSuu 2, RowCount 10 and CurFirstRow 4, blocks at
                        ' rows 6 and 8 are tried. Earlier blocks are never revisited.
                        For pos = CurFirstRow + PI_SpdInfo.DanSuu To PI_Sheet.RowCount - PI_SpdInfo.DanSuu Step PI_SpdInfo.DanSuu
                            For i As Integer = 0 To PI_SpdInfo.FldCnt_Dsp - 1
                                If PI_Sheet.Rows(pos + PI_SpdInfo.Fld(i).Dan).Visible _
                                AndAlso PI_Sheet.Columns(PI_SpdInfo.Fld(i).Retu).Visible _
                                AndAlso GetCellState(PI_Sheet, pos + PI_SpdInfo.Fld(i).Dan, PI_SpdInfo.Fld(i).Retu) = genmCellState.Editable_NoSkip Then
                                    LastEditAbleNoSkipRow = pos + PI_SpdInfo.Fld(i).Dan
                                    LastEditAbleNoSkipCol = PI_SpdInfo.Fld(i).Retu
                                    ' Exit Select leaves both loops at once on the first match.
                                    Exit Select
                                End If
                            Next
                        Next
                    End If
            End Select
        Catch ex As Exception
            'キャッチした例外をエラーメッセージにセット
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ' An exception is shown in the message box from Finally. Whatever target was found
                ' before it is still applied below.
                ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod().ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With
        Finally
            'エラーが発生している場合はMsgBox
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' This runs after the Try, so the outputs move only when some branch set a target.
        ' Otherwise they keep the start cell or its top-left cell.
        If LastEditAbleNoSkipCol >= 0 Then
            PO_NextRow = LastEditAbleNoSkipRow
            PO_NextCol = LastEditAbleNoSkipCol
        End If
    End Sub

    ''' <summary>
    ''' スプレッドの指定の行位置に新たに１明細分の行を追加し、項目の初期化も行う
    ''' </summary>
    ''' <param name="PI_SpdInfo">(input)項目情報が格納されたスプレッド管理情報</param>
    ''' <param name="P_Sheet">(input)行追加対象のシート</param>
    ''' <param name="PI_RowPos">(input)挿入する行位置</param>
    ''' <param name="PI_cellBorderType">(input)挿入した範囲に対する罫線のつけ方</param>
    ''' <param name="PI_RowHeaderStr">(input:OP)追加する行のヘッダに表示する文字列（省略可）</param>
    ''' <remarks></remarks>
    Public Sub AddNewRow(ByRef PI_SpdInfo As gtypSpdInfo, _
                         ByRef P_Sheet As SheetView, _
                         ByVal PI_RowPos As Integer, _
                         ByVal PI_cellBorderType As cellBorderType, _
                         Optional ByVal PI_RowHeaderStr As String = Nothing)

        Dim ErrMsg                      As String
        Dim i                           As Integer
        Dim wCellState                  As genmCellState

        Dim wRowHeaderObj As Cell

        ErrMsg = ""
        Try
            '追加する行の位置範囲チェック
            If PI_RowPos < 0 _
            OrElse P_Sheet.RowCount < PI_RowPos Then
                ' PI_RowPos may equal RowCount, which appends the block at the end. Any position
                ' outside 0 to RowCount is reported through the message box, and the sheet is left
                ' untouched.
                ErrMsg = "SpdAddNewRow関数の呼出し引数が不正です。" + vbCrLf + _
                         "（PI_RowPos＝" & PI_RowPos & "）"
                Exit Try
            End If
            '行追加
            P_Sheet.AddRows(PI_RowPos, PI_SpdInfo.DanSuu)

            ' The header cell of the first new row spans the whole block, so the block shows one
            ' header. Its value is written only when a string is passed.
            wRowHeaderObj = P_Sheet.RowHeader.Cells(PI_RowPos, 0)
            wRowHeaderObj.RowSpan = PI_SpdInfo.DanSuu
            If PI_RowHeaderStr IsNot Nothing Then
                wRowHeaderObj.Value = PI_RowHeaderStr
            End If
            wRowHeaderObj = Nothing

            '追加した行範囲内のセルを初期化
            With P_Sheet.Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_All - 1)
                ' The whole block, including the hidden internal columns, first gets the blank
                ' style and value. The SetCellState call that follows marks every cell
                ' UnEditable_Skip, so cells that no field covers keep that state.
                .StyleName = PI_SpdInfo.BlankCellStyleNm
                .Value = PI_SpdInfo.BlankCellValue
            End With
            '追加した行範囲内のセルの編集状態を初期化
            SetCellState(P_Sheet, PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_All - 1, genmCellState.UnEditable_Skip)
            '項目の設定

            For i = 0 To PI_SpdInfo.Fld.Length - 1
                'セルステートの設定
                With PI_SpdInfo.Fld(i)
                    ' A valid, displayed field takes Editable_ or UnEditable_ from
                    ' CanEditAsNewRow, and _Skip or _NoSkip from IsSkip. For example,
                    ' CanEditAsNewRow True with IsSkip False gives Editable_NoSkip, the state
                    ' SearchNextCell's NextEditableNoSkip case compares GetCellState against. Any
                    ' other field gets UnEditable_Skip.
                    If .IsYuko AndAlso .IsDisp Then
                        If .CanEditAsNewRow Then
                            If .IsSkip Then
                                wCellState = genmCellState.Editable_Skip
                            Else
                                wCellState = genmCellState.Editable_NoSkip
                            End If
                        Else
                            If .IsSkip Then
                                wCellState = genmCellState.UnEditable_Skip
                            Else
                                wCellState = genmCellState.UnEditable_NoSkip
                            End If
                        End If
                    Else
                        wCellState = genmCellState.UnEditable_Skip
                    End If
                End With
                '値＆スタイルの設定
                With P_Sheet.Cells(PI_RowPos + PI_SpdInfo.Fld(i).Dan, PI_SpdInfo.Fld(i).Retu)
                    ' Spans are applied for every field, valid or not, so the merge layout always
                    ' follows the table. Style, value and state are written only for IsYuko
                    ' fields, so invalid ones keep the blank style, the blank value and the
                    ' block-wide state.
                    .RowSpan = PI_SpdInfo.Fld(i).RowSpan
                    .ColumnSpan = PI_SpdInfo.Fld(i).ColSpan
                    If PI_SpdInfo.Fld(i).IsYuko Then
                        .StyleName = PI_SpdInfo.Fld(i).CellStyleNm
                        .Value = PI_SpdInfo.Fld(i).ValueAsNewRow
                        SetCellState(P_Sheet, PI_RowPos + PI_SpdInfo.Fld(i).Dan, PI_SpdInfo.Fld(i).Retu, wCellState)
                    End If
                End With
            Next

            '罫線設定
            With P_Sheet
                ' Borders cover only the displayed columns. Each assignment replaces a cell's
                ' whole border, which is why the Meisai cases give the corner cells one combined
                ' border instead of layering separate assignments.
                Select Case PI_cellBorderType
                    ' The LineBorder flags after the colour and width are left, top, right and
                    ' bottom. Here each cell of the block gets only a top line.
                    Case cellBorderType.EveryCell_Top
                        '追加した範囲の罫線を設定
                        .Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_Dsp - 1).Border = _
                            New LineBorder(Color.Black, 1, False, True, False, False)
                        Exit Select
                    Case cellBorderType.EveryCell_LeftTop
                        '追加した範囲の罫線を設定
                        .Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_Dsp - 1).Border = _
                            New LineBorder(Color.Black, 1, True, True, False, False)
                        Exit Select
                    Case cellBorderType.EveryCell_RightBottom
                        '追加した範囲の罫線を設定
                        .Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_Dsp - 1).Border = _
                            New LineBorder(Color.Black, 1, False, False, True, True)
                        Exit Select
                    ' Only the first row of the block gets a top line, which separates this block
                    ' from the one above.
                    Case cellBorderType.Meisai_Top
                        '追加した行の罫線を設定
                        .Cells(PI_RowPos, 0, PI_RowPos, PI_SpdInfo.ColCnt_Dsp - 1).Border = _
                            New LineBorder(Color.Black, 1, False, True, False, False)
                        Exit Select
                    Case cellBorderType.Meisai_LeftTop
                        '行の先頭列を見つける
                        Dim firstcol = -1
                        For i = 0 To PI_SpdInfo.ColCnt_Dsp - 1
                            If .Columns(i).Visible Then
                                firstcol = i
                                Exit For
                            End If
                        Next
                        ' For example, with DanSuu 3, RowPos 10, firstcol 1 and ColCnt_Dsp 5, cell
                        ' (10,1) gets left and top, cells (10,2) to (10,4) get top, and cells
                        ' (11,1) to (12,1) get left. Nothing is drawn when no displayed column is
                        ' visible.
                        If firstcol <> -1 Then
                            '行の先頭セルの罫線設定
                            .Cells(PI_RowPos, firstcol).Border = _
                                New LineBorder(Color.Black, 1, True, True, False, False)
                            If PI_SpdInfo.ColCnt_Dsp - 1 > firstcol Then
                                '次の列から終わりの列まで上枠を設定
                                .Cells(PI_RowPos, firstcol + 1, PI_RowPos, PI_SpdInfo.ColCnt_Dsp - 1).Border = _
                                    New LineBorder(Color.Black, 1, False, True, False, False)
                            End If
                            '２行以上ある明細だった場合は、先頭列の２行目以降に左枠を設定
                            If PI_SpdInfo.DanSuu > 1 Then
                                .Cells(PI_RowPos + 1, firstcol, PI_RowPos + PI_SpdInfo.DanSuu - 1, firstcol).Border = _
                                    New LineBorder(Color.Black, 1, True, False, False, False)
                            End If
                        End If
                        Exit Select
                    Case cellBorderType.Meisai_RightBottom
                        '行の最終列を見つける
                        Dim endcol = -1
                        For i = PI_SpdInfo.ColCnt_Dsp - 1 To 0 Step -1
                            If .Columns(i).Visible Then
                                endcol = i
                                Exit For
                            End If
                        Next
                        ' For example, with DanSuu 2, RowPos 10 and endcol 4, cell (11,4) gets
                        ' right and bottom, cells (11,0) to (11,3) get bottom, and cell (10,4)
                        ' gets right.
                        If endcol <> -1 Then
                            '最終行の罫線設定
                            .Cells(PI_RowPos + PI_SpdInfo.DanSuu - 1, endcol).Border = _
                                New LineBorder(Color.Black, 1, False, False, True, True)
                            If endcol > 0 Then
                                '最終行の始まりの列から最終列の一つ前までの下枠を設定
                                .Cells(PI_RowPos + PI_SpdInfo.DanSuu - 1, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, endcol - 1).Border = _
                                    New LineBorder(Color.Black, 1, False, False, False, True)
                            End If
                            If PI_SpdInfo.DanSuu > 1 Then
                                '先頭行～最終行の一つ前の行までの最終列に右枠を設定する
                                .Cells(PI_RowPos, endcol, PI_RowPos + PI_SpdInfo.DanSuu - 2, endcol).Border = _
                                    New LineBorder(Color.Black, 1, False, False, True, False)
                            End If
                            ' Merged fields get their edges on the top-left cell. A displayed
                            ' field with a span whose last column is endcol gets a right line, and
                            ' one whose last row is the block's last row gets a bottom line. For
                            ' example, with DanSuu 2, a field at Dan 0 with RowSpan 2 gives 0 + 2
                            ' = 2, so bottom is True. This pass is skipped for a one-row,
                            ' one-column block.
                            If PI_SpdInfo.DanSuu > 1 OrElse endcol > 0 Then
                                Dim bottom As Boolean
                                Dim right As Boolean
                                'スプレッドの項目分ループ
                                For i = 0 To PI_SpdInfo.FldCnt_Dsp - 1
                                    With PI_SpdInfo.Fld(i)
                                        If .ColSpan > 1 OrElse .RowSpan > 1 Then
                                            '結合されてるセル
                                            bottom = False
                                            right = False
                                            If .Retu + .ColSpan - 1 = endcol Then
                                                right = True
                                            End If
                                            If .Dan + .RowSpan = PI_SpdInfo.DanSuu Then
                                                bottom = True
                                            End If
                                            If right Or bottom Then
                                                ' This replaces any border the range assignments
                                                ' above put on the field's top-left cell. The new
                                                ' border has no left or top line.
                                                P_Sheet.Cells(PI_RowPos + .Dan, .Retu).Border = _
                                                    New LineBorder(Color.Black, 1, False, False, right, bottom)
                                            End If
                                        End If
                                    End With
                                Next
                            End If
                        End If
                        Exit Select
                End Select
            End With

        Catch ex As Exception
            'キャッチした例外をエラーメッセージにセット
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ' An exception, like a bad row position, ends in the message box, and any rows
                ' added before it stay in the sheet.
                ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod().ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With
        Finally
            'エラーが発生している場合はMsgBox
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


End Module
