' Shared helpers for FarPoint Spread sheets: cell editability and tab stops, typed reading and
' writing of cell values, named style registration, focus-frame and Enter-key settings, and unique
' sheet names. The readers share IsEmptyValue, ToDecimal and ToDate, so every value type goes
' through the same empty test and the same number and date parsing. Each writer first reads the
' old value through the matching reader, which makes PO_IsChanged a comparison in that reader's
' normalised form. The style helpers only prepare a cell type and pass it to one private builder
' that sets lock and alignment and adds the style.
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' スプレッド共通処理：セルの値の読み書き（型ごとの変換）、セルの入力可否とタブ移動、
''' 名前付きスタイルの登録、キー操作の設定。
''' 値の読み出しは空・変換できない値を ""／0／False として返す。
''' 値の書き込みは PO_IsChanged に前の値と違ったかを返す。
''' </summary>
Partial Public Module SpdComm

    ''' <summary>
    ''' Used in error messages to name this module.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "SpdComm"

    ''' <summary>削除行の背景色</summary>
    Public ReadOnly spdDeathRowBackColor As Color = Color.FromArgb(192, 192, 192)
    ''' <summary>失注行の背景色</summary>
    Public ReadOnly spdLossRowBackColor As Color = Color.MistyRose

    ''' <summary>セルの状態（入力可否とタブで止まるか）。値はビットの和：Editable = 1、TabStop = 2</summary>
    <Flags>
    Public Enum genmCellState
        ''' <summary>入力不可・タブで止まらない</summary>
        UnEditable_Skip = 0
        ''' <summary>入力可</summary>
        Editable = 1
        ''' <summary>タブで止まる</summary>
        TabStop = 2
        ''' <summary>アクティブセルになれる（TabStop と同じ）</summary>
        ActiveCell = 2
        ''' <summary>入力可・タブで止まらない</summary>
        Editable_Skip = 1
        ''' <summary>入力不可・タブで止まる</summary>
        UnEditable_NoSkip = 2
        ''' <summary>入力可・タブで止まる</summary>
        Editable_NoSkip = 3
    End Enum

    ''' <summary>商品参照画面の並び順</summary>
    Public Enum HinDispRank
        ''' <summary>原価順</summary>
        GenkaShn
    End Enum

#Region "セルの状態"
    ''' <summary>セルの状態を設定する</summary>
    Public Sub SetCellState(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_State As genmCellState)
        ' A single cell is the range running from the cell to itself.
        SetCellState(PI_Sheet, PI_Row, PI_Col, PI_Row, PI_Col, PI_State)
    End Sub

    ''' <summary>範囲（行１,列１～行２,列２）のセルの状態を設定する</summary>
    Public Sub SetCellState(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                            ByVal PI_Row2 As Integer, ByVal PI_Col2 As Integer, ByVal PI_State As genmCellState)
        ' A reversed range, such as row 5 to row 3, changes nothing rather than raising an error.
        If PI_Row2 < PI_Row OrElse PI_Col2 < PI_Col Then Exit Sub
        With PI_Sheet.Cells(PI_Row, PI_Col, PI_Row2, PI_Col2)
            ' Locked is the inverse of the Editable bit and TabStop follows the TabStop bit:
            ' Editable_NoSkip (3) gives Locked False and TabStop True, UnEditable_NoSkip (2) gives
            ' Locked True and TabStop True.
            .Locked = (PI_State And genmCellState.Editable) = 0
            .TabStop = (PI_State And genmCellState.TabStop) <> 0
        End With
    End Sub

    ''' <summary>セルの状態を読む</summary>
    Public Function GetCellState(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As genmCellState
        Dim c As Cell = PI_Sheet.Cells(PI_Row, PI_Col)
        ' The state is rebuilt from the two cell flags, so the result is always one of the values
        ' 0 to 3.
        Dim st As genmCellState = genmCellState.UnEditable_Skip
        If Not c.Locked Then st = st Or genmCellState.Editable
        If c.TabStop Then st = st Or genmCellState.TabStop
        Return st
    End Function

    ''' <summary>セルを入力可（タブで止まる）／入力不可（止まらない）にする</summary>
    Public Sub SetCellState_Editable(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Editable As Boolean)
        ' Only two states are used here: editable with a tab stop, or neither.
        SetCellState(PI_Sheet, PI_Row, PI_Col, If(PI_Editable, genmCellState.Editable_NoSkip, genmCellState.UnEditable_Skip))
    End Sub

    ''' <summary>セルが入力可か</summary>
    Public Function GetCellState_Editable(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        ' Only the Editable bit is tested, so a locked cell that is a tab stop counts as not
        ' editable.
        Return (GetCellState(PI_Sheet, PI_Row, PI_Col) And genmCellState.Editable) <> 0
    End Function

    ''' <summary>
    ''' 今のセルの次（右へ、行の終わりで次の行の先頭へ）の、入力可でタブで止まる見えているセルを探す。
    ''' 無ければ今のセルを返す。
    ''' </summary>
    Public Sub SubSearchNextCell(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                 ByRef PO_Row As Integer, ByRef PO_Col As Integer)
        ' The outputs start as the current cell, so they stay unchanged when no later cell
        ' qualifies.
        PO_Row = PI_Row
        PO_Col = PI_Col
        Dim r As Integer = PI_Row
        Dim c As Integer = PI_Col
        Do
            ' Moves right and wraps to column 0 of the next row; from the last column of row 2 the
            ' next candidate is row 3, column 0.
            c += 1
            If c >= PI_Sheet.ColumnCount Then
                c = 0
                r += 1
            End If
            ' The search ends after the last row and does not wrap back to the top.
            If r >= PI_Sheet.RowCount OrElse r < 0 Then Exit Sub
            ' The state must equal Editable_NoSkip exactly, and hidden rows or columns are passed
            ' over.
            If PI_Sheet.Columns(c).Visible AndAlso PI_Sheet.Rows(r).Visible _
               AndAlso GetCellState(PI_Sheet, r, c) = genmCellState.Editable_NoSkip Then
                PO_Row = r
                PO_Col = c
                Exit Sub
            End If
        Loop
    End Sub
#End Region

#Region "セルの値"
    ''' <summary>文字列を書く</summary>
    Public Sub SetCellValue_String(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                   ByVal PI_Value As String, Optional ByRef PO_IsChanged As Boolean = False)
        ' Nothing is stored as "", so writing Nothing and writing an empty string give the same
        ' change result.
        Dim v As String = If(PI_Value, "")
        ' The comparison goes through GetCellValue_String, so a cell holding a Date is compared in
        ' its yyyy/MM/dd text form.
        PO_IsChanged = (GetCellValue_String(PI_Sheet, PI_Row, PI_Col) <> v)
        PI_Sheet.Cells(PI_Row, PI_Col).Value = v
    End Sub

    ''' <summary>金額・数量などを書く</summary>
    Public Sub SetCellValue_Decimal(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                    ByVal PI_Value As Decimal, Optional ByRef PO_IsChanged As Boolean = False)
        Dim old As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        ' An empty old cell always counts as changed, even when 0 is written; otherwise both sides
        ' are compared as numbers, so an old "5" and a new 5 report no change.
        PO_IsChanged = IsEmptyValue(old) OrElse ToDecimal(old) <> PI_Value
        PI_Sheet.Cells(PI_Row, PI_Col).Value = PI_Value
    End Sub

    ''' <summary>整数を書く</summary>
    Public Sub SetCellValue_Integer(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                    ByVal PI_Value As Integer, Optional ByRef PO_IsChanged As Boolean = False)
        Dim old As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        ' Same rule as the decimal writer: an old 3.0 and a new 3 report no change, while an empty
        ' old cell counts as changed.
        PO_IsChanged = IsEmptyValue(old) OrElse ToDecimal(old) <> PI_Value
        PI_Sheet.Cells(PI_Row, PI_Col).Value = PI_Value
    End Sub

    ''' <summary>チェックを書く</summary>
    Public Sub SetCellValue_Boolean(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                    ByVal PI_Value As Boolean, Optional ByRef PO_IsChanged As Boolean = False)
        ' An empty cell reads as False, so writing False into it reports no change.
        PO_IsChanged = (GetCellValue_Boolean(PI_Sheet, PI_Row, PI_Col) <> PI_Value)
        PI_Sheet.Cells(PI_Row, PI_Col).Value = PI_Value
    End Sub

    ''' <summary>日付（yyyyMMdd または yyyy/MM/dd、"" は空）を書く</summary>
    Public Sub SetCellValue_Date(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                 ByVal PI_Value As String, Optional ByRef PO_IsChanged As Boolean = False)
        Dim d As Date
        Dim v As Object = Nothing
        ' Empty or unparsable input leaves v as Nothing, which clears the cell.
        If ToDate(PI_Value, d) Then v = d
        ' The new value is put into yyyyMMdd so it compares with GetCellValue_Date; input in
        ' yyyy/MM/dd for the day the cell already holds reports no change.
        Dim newStr As String = If(v Is Nothing, "", d.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture))
        PO_IsChanged = (GetCellValue_Date(PI_Sheet, PI_Row, PI_Col) <> newStr)
        ' The cell receives a Date value, not the input text.
        PI_Sheet.Cells(PI_Row, PI_Col).Value = v
    End Sub

    ''' <summary>文字列で読む（空は ""）</summary>
    Public Function GetCellValue_String(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        ' Whitespace-only text also reads as "", through IsEmptyValue.
        If IsEmptyValue(v) Then Return ""
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        ' Invariant culture keeps "." as the decimal point whatever the regional settings.
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>数値で読む（空・数値でないものは 0）</summary>
    Public Function GetCellValue_Decimal(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Decimal
        Return ToDecimal(PI_Sheet.Cells(PI_Row, PI_Col).Value)
    End Function

    ''' <summary>整数で読む（空・数値でないものは 0、小数は切り捨て）</summary>
    Public Function GetCellValue_Integer(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Integer
        ' Math.Truncate cuts toward zero, so 2.7 gives 2 and -2.7 gives -2; a value outside the
        ' Integer range makes CInt throw OverflowException.
        Return CInt(Math.Truncate(GetCellValue_Decimal(PI_Sheet, PI_Row, PI_Col)))
    End Function

    ''' <summary>整数で読む（GetCellValue_Integer と同じ）</summary>
    Public Function GetCellValue_Int(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Integer
        Return GetCellValue_Integer(PI_Sheet, PI_Row, PI_Col)
    End Function

    ''' <summary>チェックで読む（True / "True" / 0 以外の数値が True）</summary>
    Public Function GetCellValue_Boolean(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        If IsEmptyValue(v) Then Return False
        ' A stored Boolean is returned as it is; text is tried next as True or False in any letter
        ' case, then as a number, so "1" gives True and "abc" gives False.
        If TypeOf v Is Boolean Then Return CBool(v)
        Dim b As Boolean
        If Boolean.TryParse(v.ToString, b) Then Return b
        Return ToDecimal(v) <> 0
    End Function

    ''' <summary>日付を yyyyMMdd で読む（空・日付でないものは ""）。伝票の日付項目・txt*Ymd.Text と同じ 8 桁で比べ・保存する</summary>
    Public Function GetCellValue_Date(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        If IsEmptyValue(v) Then Return ""
        Dim d As Date
        ' A Date cell is formatted directly; other values must match one of ToDate's formats,
        ' otherwise "" is returned.
        If TypeOf v Is Date Then
            d = CDate(v)
        ElseIf Not ToDate(v.ToString, d) Then
            Return ""
        End If
        ' Eight digits, the same form SetCellValue_Date compares against.
        Return d.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function IsEmptyValue(ByVal v As Object) As Boolean
        ' Nothing, DBNull and blank or whitespace-only strings all count as empty.
        Return v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v).Trim = "")
    End Function

    ''' <summary>セルの値を数値にする（空・数値でないものは 0、桁区切りは無視）</summary>
    Private Function ToDecimal(ByVal v As Object) As Decimal
        If IsEmptyValue(v) Then Return 0D
        ' True counts as 1 and False as 0.
        If TypeOf v Is Boolean Then Return If(CBool(v), 1D, 0D)
        ' Numeric types are converted directly without going through text.
        If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer _
           OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
            Return Convert.ToDecimal(v, Globalization.CultureInfo.InvariantCulture)
        End If
        Dim d As Decimal
        ' Commas are removed before parsing, and Number with AllowExponent accepts signs, a
        ' decimal point and exponents: "1,234.5" gives 1234.5 and "1.5E3" gives 1500; anything
        ' else falls through to 0.
        If Decimal.TryParse(v.ToString.Replace(",", "").Trim, Globalization.NumberStyles.Number Or Globalization.NumberStyles.AllowExponent,
                            Globalization.CultureInfo.InvariantCulture, d) Then Return d
        Return 0D
    End Function

    ''' <summary>yyyyMMdd・yyyy/MM/dd（時刻付きも）を日付にする</summary>
    Private Function ToDate(ByVal s As String, ByRef d As Date) As Boolean
        ' Nothing and blank strings fail before any parsing.
        If s Is Nothing Then Return False
        s = s.Trim
        If s = "" Then Return False
        ' Only these formats are accepted, with invariant culture; M and d also take two digits,
        ' so yyyy/M/d covers padded input too, while a time without seconds fails.
        Dim fmts As String() = {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d", "yyyy-MM-dd", "yyyy/MM/dd HH:mm:ss", "yyyy/M/d H:mm:ss"}
        Return Date.TryParseExact(s, fmts, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d)
    End Function
#End Region

#Region "名前付きスタイル"
    ''' <summary>文字列のスタイルを登録する。0 = 正常、-255 = 異常（PO_ErrMsg）</summary>
    Public Function AddNamedStyle_Text(ByVal PI_Spread As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                       Optional ByVal PI_MaxLength As Integer = 255,
                                       Optional ByVal PI_Locked As Boolean = True,
                                       Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Left,
                                       Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer
        ' Only the maximum length is set on the text cell type; lock and alignment go to the
        ' shared builder.
        Dim ct As New TextCellType
        ct.MaxLength = PI_MaxLength
        Return AddNamedStyle(PI_Spread, PI_StyleNm, ct, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>数値（桁区切り・小数桁・範囲）のスタイルを登録する。0 = 正常、-255 = 異常（PO_ErrMsg）</summary>
    Public Function AddNamedStyle_Currency(ByVal PI_Spread As FpSpread, ByVal PI_StyleNm As String,
                                           ByVal PI_DecimalPlaces As Integer, ByVal PI_MinValue As Double, ByVal PI_MaxValue As Double,
                                           ByVal PI_ShowSeparator As Boolean, ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_ShowZero As Boolean = True,
                                           Optional ByVal PI_FixedPoint As Boolean = True,
                                           Optional ByVal PI_Locked As Boolean = True,
                                           Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Right,
                                           Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center,
                                           Optional ByVal PI_LeadingZero As LeadingZero = LeadingZero.Yes) As Integer
        Dim ct As New CurrencyCellType
        ' The currency symbol is always hidden, so the cell shows plain numbers.
        ct.ShowCurrencySymbol = False
        ct.DecimalPlaces = PI_DecimalPlaces
        ct.MinimumValue = PI_MinValue
        ct.MaximumValue = PI_MaxValue
        ct.ShowSeparator = PI_ShowSeparator
        ct.FixedPoint = PI_FixedPoint
        ct.LeadingZero = PI_LeadingZero
        Return AddNamedStyle(PI_Spread, PI_StyleNm, ct, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>チェックボックスのスタイルを登録する。0 = 正常、-255 = 異常（PO_ErrMsg）</summary>
    Public Function AddNamedStyle_CheckBox(ByVal PI_Spread As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_Locked As Boolean = False,
                                           Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Center,
                                           Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer
        Return AddNamedStyle(PI_Spread, PI_StyleNm, New CheckBoxCellType, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>日付のスタイルを登録する。0 = 正常、-255 = 異常（PO_ErrMsg）</summary>
    Public Function AddNamedStyle_DateTime(ByVal PI_Spread As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_Format As DateTimeFormat = DateTimeFormat.ShortDate,
                                           Optional ByVal PI_Locked As Boolean = True,
                                           Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Center,
                                           Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer
        Dim ct As New DateTimeCellType
        ct.DateTimeFormat = PI_Format
        ' ShortDate and LongDate are swapped for fixed formats, yy/MM/dd and yyyy/MM/dd, so the
        ' display does not depend on regional settings; any other format is kept as given.
        If PI_Format = DateTimeFormat.ShortDate OrElse PI_Format = DateTimeFormat.LongDate Then
            ct.DateTimeFormat = DateTimeFormat.UserDefined
            ct.UserDefinedFormat = If(PI_Format = DateTimeFormat.LongDate, "yyyy/MM/dd", "yy/MM/dd")
        End If
        Return AddNamedStyle(PI_Spread, PI_StyleNm, ct, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    Private Function AddNamedStyle(ByVal PI_Spread As FpSpread, ByVal PI_StyleNm As String, ByVal PI_CellType As BaseCellType,
                                   ByVal PI_Locked As Boolean, ByVal PI_HAlign As CellHorizontalAlignment, ByVal PI_VAlign As CellVerticalAlignment,
                                   ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""
            ' Cell type, lock and alignment all go into one NamedStyle, which is then added to the
            ' spread's collection.
            Dim st As New NamedStyle(PI_StyleNm)
            st.CellType = PI_CellType
            st.Locked = PI_Locked
            st.HorizontalAlignment = PI_HAlign
            st.VerticalAlignment = PI_VAlign
            PI_Spread.NamedStyles.Add(st)
            Return 0
        Catch ex As Exception
            ' Any exception from building or adding the style becomes -255, with a message naming
            ' this module and the style name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & C_MODULE_NAME & ".AddNamedStyle(" & PI_StyleNm & ")"
            Return -255
        End Try
    End Function
#End Region

#Region "スプレッドの設定"
    ''' <summary>アクティブセルの枠を見えるようにする（セル単位で操作するシート）</summary>
    Public Sub SetFocusIndicator(ByVal PI_Spread As FpSpread)
        For Each sh As SheetView In PI_Spread.Sheets
            ' Row-mode, single-select and multi-select sheets keep their mode; every other sheet
            ' is switched to Normal.
            If sh.OperationMode = OperationMode.RowMode Then Continue For
            If sh.OperationMode = OperationMode.SingleSelect OrElse sh.OperationMode = OperationMode.MultiSelect Then Continue For
            sh.OperationMode = OperationMode.Normal
        Next
    End Sub

    ''' <summary>子シートのアクティブセルの枠を見えるようにする（ChildWorkbookCreated の e.Workbook）</summary>
    Public Sub SetFocusIndicator(ByVal PI_View As FarPoint.Win.Spread.SpreadView)
        Dim sh As SheetView = PI_View.GetSheetView()
        ' Without a sheet view there is nothing to change.
        If sh Is Nothing Then Exit Sub
        ' Read-only sheets are left alone here, as well as row-mode and selection-mode sheets.
        If sh.OperationMode = OperationMode.RowMode OrElse sh.OperationMode = OperationMode.ReadOnly Then Exit Sub
        If sh.OperationMode = OperationMode.SingleSelect OrElse sh.OperationMode = OperationMode.MultiSelect Then Exit Sub
        sh.OperationMode = OperationMode.Normal
    End Sub

    ''' <summary>Enter / Shift+Enter をスプレッドに処理させない（画面の KeyDown で次のセルへ移るため）</summary>
    Public Sub ChangeInputmap(ByVal PI_Spread As FpSpread)
        ' Both maps are changed: WhenFocused applies while the spread itself has focus,
        ' WhenAncestorOfFocused while a child control such as a cell editor has it.
        DisableEnter(PI_Spread.GetInputMap(InputMapMode.WhenFocused))
        DisableEnter(PI_Spread.GetInputMap(InputMapMode.WhenAncestorOfFocused))
    End Sub

    ''' <summary>親シートの Enter を無効にする（PI_Mode は今のシートの操作モード）</summary>
    Public Sub ChangeInputmap_Parent(ByVal PI_Spread As FpSpread, ByVal PI_Mode As OperationMode)
        ChangeInputmap(PI_Spread)
    End Sub

    ''' <summary>子シートの Enter を無効にする（PI_Mode は今のシートの操作モード）</summary>
    Public Sub ChangeInputmap_Child(ByVal PI_View As FarPoint.Win.Spread.SpreadView, ByVal PI_Mode As OperationMode)
        ' The same two maps as in ChangeInputmap, taken from the child view instead of the spread.
        DisableEnter(PI_View.GetInputMap(InputMapMode.WhenFocused))
        DisableEnter(PI_View.GetInputMap(InputMapMode.WhenAncestorOfFocused))
    End Sub

    Private Sub DisableEnter(ByVal PI_Map As InputMap)
        ' A missing map is skipped instead of raising an error.
        If PI_Map Is Nothing Then Exit Sub
        ' Mapping to SpreadActions.None makes the spread take no action for the key.
        PI_Map.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.None)
        PI_Map.Put(New Keystroke(Keys.Enter, Keys.Shift), SpreadActions.None)
    End Sub

    ''' <summary>
    ''' スプレッドに無いシート名を返す（同じ名前があれば "名前(2)"、"名前(3)" … と番号を付ける）。
    ''' </summary>
    ''' <param name="PI_Spread">スプレッド</param>
    ''' <param name="PI_SheetNm">付けたい名前</param>
    ''' <param name="PI_IsRetry">番号を付けて探している途中か</param>
    ''' <param name="PI_No">付けた番号</param>
    Public Function CheckSameSheetNm(ByVal PI_Spread As FpSpread, ByVal PI_SheetNm As String,
                                     Optional ByVal PI_IsRetry As Boolean = False, Optional ByVal PI_No As Integer = 0) As String
        ' A Nothing name is handled as "".
        Dim nm As String = If(PI_SheetNm, "")
        ' The first call checks the bare name; retries check the name with the number in
        ' parentheses.
        Dim cand As String = If(PI_IsRetry, nm & "(" & PI_No & ")", nm)
        For Each sh As SheetView In PI_Spread.Sheets
            ' Names are compared ignoring letter case, so "Sheet1" and "sheet1" collide.
            If String.Equals(sh.SheetName, cand, StringComparison.OrdinalIgnoreCase) Then
                ' On a clash the next number is tried: the first retry uses Max(0, 1) + 1 = 2,
                ' giving "name(2)"; if that clashes too, 3 follows, and so on until a free name is
                ' found.
                Return CheckSameSheetNm(PI_Spread, nm, True, Math.Max(PI_No, 1) + 1)
            End If
        Next
        Return cand
    End Function
#End Region

End Module
