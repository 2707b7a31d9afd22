' Sets up and controls one screen built on the common base form: a FarPoint Spread grid (spd1)
' plus condition and batch-change groups with function-key buttons. SpdMakeNamedStyle registers
' the named cell styles on spd1. SetSpdInfo fills the shared column table m_SpdInfo, giving each
' fldId a column position, a style name and a new-row value. SpdInitialize then reads that table
' to size the sheet, hide the trailing columns and apply the styles by name, so SetSpdInfo must
' succeed before SpdInitialize runs. SubChangeMode records the screen mode in m_Mode, which
' ChangeKosinBtnState later reads, and ShowEditor keeps the current cell and overlay editor in
' m_curRow, m_curCol and m_curEditor.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports CASTCommon
Imports CASTCommon.Message
Imports ORMDb
Imports FarPoint.Win.Spread.UpDownButtonsCellType

Partial Public Class FRM_D36_001
    Inherits FRM_COM01_001

#Region "定数定義"

    ''' <summary>
    ''' These names are registered on spd1 by SpdMakeNamedStyle and referenced through CellStyleNm
    ''' in the column table. SpdInitialize also compares against C_STYLENAME_CHK to decide which
    ''' columns stay unlocked.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    ''' <summary>
    ''' Despite its name, this is a currency-type style with zero decimals. It is used for DEN_NO
    ''' and for the hidden Dummy column.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
#End Region

#Region "【変数】"

#End Region

#Region "コントロール"
#End Region

#Region "【メソッド】スプレッド関連メソッド"

    ''' <summary>
    ''' スプレッド用名前付きスタイルを追加する関数
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' The failure code is preset. Every Exit Try after a non-zero helper result, and every
        ' caught exception, leaves -255 in place, and only reaching the end of the Try sets 0.
        SpdMakeNamedStyle = -255
        Dim RtnCode As Integer '処理結果
        Try
            PO_ErrMsg = ""

            '-- チェックボックス
            RtnCode = SpdComm.AddNamedStyle_CheckBox(spd1,
                                                     C_STYLENAME_CHK,
                                                     PO_ErrMsg,
                                                     False,
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                     FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Registration stops at the first failing helper, so the styles after it are never
            ' added. PO_ErrMsg is passed ByRef to each helper, so the caller receives whatever
            ' message that helper wrote.
            If RtnCode <> 0 Then Exit Try
            '-- テキスト（左寄せ入力可）
            RtnCode = SpdComm.AddNamedStyle_Text(spd1,
                                                 C_STYLENAME_TEXT,
                                                 PO_ErrMsg,
                                                 255,
                                                 True,
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                                 FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If RtnCode <> 0 Then Exit Try
            '-- テキスト（中寄せ入力可）
            RtnCode = SpdComm.AddNamedStyle_Text(spd1,
                                                 C_STYLENAME_TEXT_MID,
                                                 PO_ErrMsg,
                                                 255,
                                                 True,
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                 FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If RtnCode <> 0 Then Exit Try
            '-- テキスト（右寄せ入力可）
            RtnCode = SpdComm.AddNamedStyle_Text(spd1,
                                                 C_STYLENAME_TEXT_RIGHT,
                                                 PO_ErrMsg,
                                                 255,
                                                 True,
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                 FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' The three text styles differ only in horizontal alignment; each allows input with a
            ' length limit of 255.
            If RtnCode <> 0 Then Exit Try
            '-- 日時
            RtnCode = SpdComm.AddNamedStyle_DateTime(spd1,
                                                     C_STYLENAME_YMD,
                                                     PO_ErrMsg,
                                                     FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate,
                                                     True,
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                     FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Dates use the LongDate format and are centred, and both date columns (SIME_YMD and
            ' DEN_YMD) share this one style.
            If RtnCode <> 0 Then Exit Try

            '-- 金額(前ゼロ表示)
            RtnCode = SpdComm.AddNamedStyle_Currency(spd1,
                                                    C_STYLENAME_KIN,
                                                    0,
                                                    -99999999999.0R,
                                                    99999999999.0R,
                                                    True,
                                                    PO_ErrMsg,
                                                    True,
                                                    True,
                                                    True,
                                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                    FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            ' The amount style has 0 decimals and a range of -99,999,999,999 to 99,999,999,999. It
            ' is used by the three money columns DEN_KIN, KON_KESI_KIN and KESI_RUI.
            If RtnCode <> 0 Then Exit Try

            '-- 通常数量
            RtnCode = SpdComm.AddNamedStyle_Currency(spd1,
                                                     C_STYLENAME_INTEGER,
                                                     0,
                                                     -999999999.0R,
                                                     999999999.0R,
                                                     False,
                                                     PO_ErrMsg,
                                                     True,
                                                     True,
                                                     True,
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                     FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                     FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            ' Compared with the amount style, this one has a narrower range of ±999,999,999 and
            ' passes False in the flag position where the other currency styles pass True.
            If RtnCode <> 0 Then Exit Try

            '-- 数量
            RtnCode = SpdComm.AddNamedStyle_Currency(spd1,
                                                     C_STYLENAME_SUR,
                                                     gKetaSUR_SYOSU_DISP,
                                                     -9999999.0R,
                                                     9999999.0R,
                                                     True,
                                                     PO_ErrMsg,
                                                     True,
                                                     True,
                                                     True,
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                     FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                     FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            ' The decimal count comes from the global gKetaSUR_SYOSU_DISP, so that value must
            ' already be set when this runs; the range is ±9,999,999.
            If RtnCode <> 0 Then Exit Try

            '-- 重量
            RtnCode = SpdComm.AddNamedStyle_Currency(spd1,
                                                     C_STYLENAME_JUR,
                                                     gKetaJUR_SYOSU_DISP,
                                                     -9999999.0R,
                                                     9999999.0R,
                                                     True,
                                                     PO_ErrMsg,
                                                     True,
                                                     True,
                                                     True,
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                     FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                     FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            ' This works like the quantity style but takes its decimal count from
            ' gKetaJUR_SYOSU_DISP.
            If RtnCode <> 0 Then Exit Try

            '-- 単価
            RtnCode = SpdComm.AddNamedStyle_Currency(spd1,
                                                     C_STYLENAME_TANKA,
                                                     gKetaTANKA_SYOSU_DISP,
                                                     -999999999.0R,
                                                     999999999.0R,
                                                     True,
                                                     PO_ErrMsg,
                                                     True,
                                                     True,
                                                     True,
                                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                     FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                     FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            ' The unit-price style takes its decimals from gKetaTANKA_SYOSU_DISP and has a range
            ' of ±999,999,999. It is the last style, so passing this check means all ten styles
            ' were added.
            If RtnCode <> 0 Then Exit Try

            '終了
            SpdMakeNamedStyle = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message combines the
            ' exception text with this method's declaring type and name; the return value stays
            ' -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString &
                        vbNewLine & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 項目列制御情報テーブルを初期化する関数
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' As in the other setup functions, only a run with no mismatch and no exception returns 0.
        SetSpdInfo = -255
        Try
            PO_ErrMsg = ""

            '変数初期化
            With m_SpdInfo 'スプレッドのセル結合がない場合、1行＝1明細行＝1明細単位となる
                ' One tier per detail row; every field below sets Dan to 0 to match.
                .DanSuu = 1
                ' Both column counts start at zero and grow to the furthest right edge (Retu +
                ' ColSpan) seen in the loops below.
                .ColCnt_Dsp = 0     '実質的な表示データの列数（追加行データ用スタイル定義の参照開始位置となる）
                .ColCnt_All = 0     '全体の列数（項目インデックスではない）
                .FldCnt_Dsp = fldId.Count_Dsp     '表示データの列数
                .FldCnt_All = fldId.Count_Dsp + 1 '全体の列数
                ' The array holds FldCnt_All entries, indices 0 through Count_Dsp. The one slot past
                ' the visible fields is where the hidden field goes.
                .Fld = New gtypSpdFldInfo(.FldCnt_All - 1) {}                   '列制御情報テーブル
                .BlankCellStyleNm = C_STYLENAME_TEXT                            '空のセルの表示に適用するスタイル
                .BlankCellValue = ""                                            '空のセルの表示値
            End With
            'Index順ではなく、セルの左上位置順に設定をする
            For fldIndex As Integer = 0 To m_SpdInfo.FldCnt_Dsp - 1
                ' Initialize runs first for each entry; the code below relies on it for ColSpan,
                ' which is never set here.
                With m_SpdInfo.Fld(fldIndex)
                    .Initialize()
                    ' Each entry's name is the enum member's name, taken by casting the index back
                    ' to fldId.
                    .Nm = CType(fldIndex, fldId).ToString           '項目名称
                    .Dan = 0

                    'すべてのスプレッド項目を初期表示
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False

                    ' Retu gives each field a fixed grid column from 0 to 10, so moving a column
                    ' means changing these numbers, not the order of the enum.
                    Select Case fldIndex
                        Case fldId.KESI_KBN  '消込区分
                            .Retu = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""

                        ' This column's new-row value is the text 明細呼出, and it is the only field
                        ' with CanEditAsNewRow set to True.
                        Case fldId.YOBIDASI_BTN
                            .Retu = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = "明細呼出"
                            .IsSkip = False 'ボタン
                            .CanEditAsNewRow = True

                        Case fldId.DEN_KIN '伝票金額計
                            .Retu = 2
                            .CellStyleNm = C_STYLENAME_KIN
                            ' The money columns default to Decimal.Zero, DEN_NO to the integer 0,
                            ' and the text and date columns to an empty string.
                            .ValueAsNewRow = Decimal.Zero

                        Case fldId.KON_KESI_KIN   '今回消込額
                            .Retu = 3
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = Decimal.Zero

                        Case fldId.KESI_RUI '消込累計
                            .Retu = 4
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = Decimal.Zero

                        Case fldId.SIME_YMD  '支払締切日
                            .Retu = 5
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case fldId.DEN_YMD  '仕入日
                            .Retu = 6
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case fldId.DEN_NO  '伝票No
                            .Retu = 7
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.HTU_NO
                            .Retu = 8
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""

                        Case fldId.SIRSK_RM
                            .Retu = 9
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.TAN_RM
                            .Retu = 10
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' Any fldId below Count_Dsp without its own Case ends up here and fails the
                        ' whole setup. A new enum member needs a matching Case with its own Retu
                        ' and style.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" &
                                        vbNewLine &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select
                    ' The visible width becomes the largest right edge among the visible fields.
                    ' For example, TAN_RM at Retu 10 with ColSpan 1 gives ColCnt_Dsp = 11. At this
                    ' stage ColCnt_All always equals ColCnt_Dsp.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan         'カウントアップ
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan      '全体の列数も、同じ数ならば、カウントアップ
                    End If
                End With
            Next

            'Index順ではなく、セルの左上位置順に設定をする
            Dim RetuIndex As Integer = m_SpdInfo.ColCnt_Dsp - 1
            ' The loop runs through Count_Dsp inclusive and accepts only Dummy, while the first
            ' loop rejects any index below Count_Dsp that has no Case. Both loops can succeed only
            ' when Dummy equals Count_Dsp, which makes Dummy the single hidden field, stored in
            ' the last slot of Fld.
            For fldIndex As Integer = fldId.Dummy To fldId.Count_Dsp
                ' RetuIndex starts one column left of the first hidden column and is incremented
                ' before use, so hidden fields begin at ColCnt_Dsp. If the visible columns end at
                ' Retu 10 with ColSpan 1, ColCnt_Dsp is 11 and Dummy lands in column 11.
                RetuIndex += 1      '例えば、前の項目のColSpateが2ならば、その列はコンバインされ、もう1つ次の列から始まる
                With m_SpdInfo.Fld(fldIndex)
                    .Initialize()
                    .Nm = CType(fldIndex, fldId).ToString           '項目名称
                    .Retu = RetuIndex
                    .Dan = 0

                    '初期非表示項目（追加行用定義）
                    .IsDisp = False
                    ' Hidden fields get IsSkip True and IsDisp False, unlike every visible field,
                    ' which keeps IsSkip False.
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    If fldIndex = fldId.Dummy Then  '隠しID
                        .CellStyleNm = C_STYLENAME_INTEGER
                        .ValueAsNewRow = 0
                    Else
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" &
                                    vbNewLine &
                                    "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        Exit Try
                    End If
                    ' Each hidden column widens only the total count, so a Dummy at column 11
                    ' makes ColCnt_All 12 while ColCnt_Dsp stays 11.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then    '全体の列数も、越えてしまったならば、カウントアップ
                        m_SpdInfo.ColCnt_All = .Retu + 1        'ColSpan = 1
                    End If
                End With
            Next

            '終了
            SetSpdInfo = 0

        Catch ex As Exception
            ' The error text is built the same way as in SpdMakeNamedStyle, and the function still
            ' returns -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString &
                        vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' ショートカットキーバーの全ボタンのメニューを削除する関数
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255
        ' The list is always empty when it is passed, so the shortcut bar receives no menu entries
        ' for any button.
        Dim arry As New List(Of String)
        Try
            PO_ErrMsg = ""

            '全ボタンのメニュー内容を削除
            arry.Clear()
            ' The True flag is passed straight to CtlDef.SetShortcuts.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, arry.ToArray, True)

            '終了
            SetShortcutsAll = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                     vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString &
                     vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' スプレッド初期表示
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Reads m_SpdInfo, so SetSpdInfo must have succeeded first. Columns ColCnt_Dsp through
        ' ColCnt_All - 1, which hold the Dummy column, are created but hidden. Returns 0 on
        ' success, or -255 with PO_ErrMsg set.
        SpdInitialize = -255
        Try
            PO_ErrMsg = ""

            '全体のスプレッドの設定
            spd1.TabStripPolicy = TabStripPolicy.Never
            spd1.Dock = DockStyle.Fill                              'ドッキングスタイル
            SpdComm.SetFocusIndicator(spd1)                  'フォーカスインジケータ(四角枠)を表示
            SpdComm.ChangeInputmap(spd1)                     'スプレッドのキー設定変更
            ' Setting SelectionBlockOptions to None turns off block selection for the whole
            ' control, which goes with the single-cell selection policy below.
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            'スプレッドの基本設定
            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1    '列ヘッダーの参照形式
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single 'セル選択タイプ　単一
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell 'セル形式
                .OperationMode = OperationMode.Normal  '通常モード
                ' In FarPoint, index -1 addresses all columns or rows, so these lines fix the size
                ' of every data column, row and header.
                .Columns(-1).Resizable = False         'データ行のサイズ変換をさせない
                .RowHeader.Columns(-1).Resizable = False 'ヘッダー列のサイズ変換をさせない
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False             'データ列のサイズ変換をさせない
                .ColumnHeader.Rows(-1).Resizable = False 'ヘッダー行のサイズ変換をさせない
            End With

            '-- 列数設定
            spd1_Main.ColumnCount = m_SpdInfo.ColCnt_All

            '-- 非表示にするセル範囲
            spd1_Main.Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

            '-- セルスタイルあてこみ
            For colIndex As Integer = 0 To m_SpdInfo.FldCnt_All - 1
                With m_SpdInfo.Fld(colIndex)
                    ' Columns are addressed by Retu, not by field index, so the table's column
                    ' positions decide where each style lands.
                    Me.spd1_Main.Columns(.Retu).StyleName = .CellStyleNm

                    'Spreadとcheckboxを紐づける（デフォルトはクリックしないとチェックボックスが切り替わらない）
                    Me.spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)
                End With
            Next

            '終了
            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString &
                        vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 処理モード別に画面項目を制御する
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Any text set here, whether from the Case Else branch or the Catch, is shown once in the
        ' Finally block.
        Dim MsgText As String = ""
        Try
            Select Case PI_Mode

                ' In this mode both groups are hidden and disabled, and every button from F5 to
                ' F11 is set to OutOfUse.
                Case MyMode.InitErr     '動作保証対象外

                    '入力項目
                    With grpJoken
                        .Enabled = False
                        .Visible = False
                    End With
                    '一括変更項目
                    With grpDenpyo
                        .Enabled = False
                        .Visible = False
                    End With

                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' This mode shows the condition group and enables its inputs; the batch-change
                ' group stays hidden and every button from F5 to F11 is set to OutOfUse.
                Case MyMode.Joken

                    '入力項目
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(pnlJoken, True)
                    ' This runs after the recursive enable, so that call cannot leave the checkbox
                    ' enabled if it sits under pnlJoken.
                    chkKesiZumiFukumu.Enabled = False           'クリアボタン制御用チェック 20210205

                    '一括変更項目
                    With grpDenpyo
                        .Enabled = False
                        .Visible = False
                    End With

                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In results mode the conditions stay visible but read-only, the batch-change
                ' group opens, and only F6 is usable. F5 is enabled later, and only through
                ' ChangeKosinBtnState.
                Case MyMode.Kekka

                    '入力項目
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(pnlJoken, False)

                    '一括変更項目
                    With grpDenpyo
                        .Enabled = True
                        .Visible = True
                    End With

                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    MsgText = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' m_Mode is assigned after the Select for any value that gets past it without an
            ' exception. ChangeKosinBtnState reads it to decide whether F5 may be enabled.
            m_Mode = PI_Mode

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            MsgText = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If MsgText <> "" Then MessageBox.Show(MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' 指定されたコンテナ内のコントロールの使用可否を設定する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)
        ' Only the direct children are visited here; nested containers are handled by recursion
        ' below.
        For Each ctl As Control In PI_Container.Controls
            ' TypeName matches the exact runtime class name, so a derived class with a different
            ' name, or any type not listed (labels, for example), is left unchanged.
            Select Case TypeName(ctl)
                Case "Ctl_ColorCheck",
                     "Ctl_ColorRadio",
                     "Ctl_GcColorText",
                     "Ctl_GcColorNum",
                     "Ctl_GcColorDate",
                     "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Button"

                    ctl.Enabled = PI_ChildEnabled

                Case "Panel",
                     "GroupBox"

                    ' The pnlKesiKbn panel is not recursed into; ChangeEnabled_KesiKbn decides the
                    ' state of its contents instead.
                    If ctl.Name = pnlKesiKbn.Name Then
                        '消込区分
                        ChangeEnabled_KesiKbn(PI_ChildEnabled)
                    Else
                        If ctl.HasChildren Then
                            SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                        End If
                    End If

            End Select

        Next
    End Sub

    ''' <summary>
    ''' 指定されたコンテナ内すべてのコントロールの基底クラスのModifiedプロパティを初期化する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)
        ' Several containers can be passed at once, and each one's children are checked by exact
        ' type name.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                ' Checkbox, radio and Button controls have no case here, so their Modified state
                ' is not reset.
                Select Case TypeName(ctl)
                    Case "Ctl_GcColorText"
                        CType(ctl, Ctl_GcColorText).Modified = False

                    Case "Ctl_GcColorNum"
                        CType(ctl, Ctl_GcColorNum).Modified = False

                    Case "Ctl_GcColorDate"
                        CType(ctl, Ctl_GcColorDate).Modified = False

                    Case "Ctl_GcColorCombo"
                        CType(ctl, Ctl_GcColorCombo).Modified = False

                    Case "Ctl_GcCdBox"
                        CType(ctl, Ctl_GcCdBox).Modified = False

                    Case "Panel",
                         "GroupBox"
                        If ctl.HasChildren Then
                            ' The nested container is passed as a one-element ParamArray, so the
                            ' recursion reuses the same loop.
                            InitChildCtrlModified(ctl)
                        End If

                End Select
            Next
        Next

    End Sub

    ''' <summary>
    ''' 指定されたコンテナ内のドロップダウン付きテキストのドロップを許可する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                With ctl
                    ' Select Case True with TypeOf also matches subclasses, unlike the exact
                    ' TypeName checks in the two methods above.
                    Select Case True
                        Case TypeOf ctl Is Ctl_GcColorText
                            'ドロップダウンがある場合、AllowDrop=Trueでここに入ってくる 20210104
                            If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                                ' Only the first side button is checked; drop is allowed when that
                                ' button is shown in any form other than NotShown.
                                If CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                    CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                                End If
                            End If

                        Case TypeOf ctl Is Panel,
                             TypeOf ctl Is GroupBox

                            If ctl.HasChildren Then
                                InitChildCtrlAllowDrop(ctl)
                            End If

                    End Select
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' 更新処理は利用可能か
    ''' </summary>
    ''' <param name="PI_Enabled"></param>
    ''' <remarks></remarks>
    Private Sub ChangeKosinBtnState(ByVal PI_Enabled As Boolean)

        ' A request to enable is ignored unless the screen is in results mode and m_Kengen.Excute
        ' is set, while a request to disable always applies.
        If PI_Enabled Then

            If m_Mode = MyMode.Kekka AndAlso         '結果一覧表示時
               m_Kengen.Excute Then                     '更新権限あり

                ' The button state is changed only when F5 is currently disabled, so repeated
                ' calls make no further SyoriBtnChg calls.
                If btnF5.Enabled = False Then

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)    '更新ボタン

                End If

            End If

        Else
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

        End If

    End Sub

    ''' <summary>
    ''' スプレッド上で編集を開始する
    ''' </summary>
    ''' <param name="PI_Row">対象行インデックス</param>
    ''' <param name="PI_Col">対象列インデックス</param>
    ''' <param name="PI_EditorFocus">エディタにフォーカスを移すか</param>
    ''' <param name="PI_AutoSansyo">参照起動するか</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)

        Dim MsgText As String = ""
        Try
            ' The target cell is stored before anything else, and the editor is cleared so that
            ' only SetEditor can choose one for this cell.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing '全てのエディタを非表示として初期化

            ' When focus is not requested, the description text is not updated.
            If PI_EditorFocus Then
                '説明文設定
                Call ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column skips moving the active cell, but SetEditor still runs with
            ' those stored values.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then

                With spd1
                    '選択すべき行に移動
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)

                    'セルの可視化
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)
                End With

            End If

            Call SetEditor()

            ' When SetEditor picks no editor for the cell, the method ends here and nothing is
            ' shown.
            If m_curEditor Is Nothing Then Exit Try
            ' The editor is sized before Show so that it appears already fitted over the cell.
            Call ResizeEditor()

            'エディタ表示
            m_curEditor.Show()
            ' BringToFront keeps the editor drawn on top of the grid; focus moves to it only when
            ' PI_EditorFocus is True.
            m_curEditor.BringToFront()
            If PI_EditorFocus Then m_curEditor.Focus()

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            MsgText = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If MsgText <> "" Then MessageBox.Show(MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


#End Region

End Class
