' Sets up and switches the display of a read-only purchase history screen. SetSpdInfo builds the
' layout table m_SpdInfo, which places each field at a column (Retu) and a row (Dan) of a two-row
' grid record. DispSetting_By_DenpyoKinou switches fields off according to system settings.
' SpdInitialize then sizes spd1_Main and hides the columns that no displayed field uses.
' SubChangeMode moves the form between init-error, key entry, history display and quick display
' layouts, and in the two display modes calls HideControls_On_GaikokuFl to show or hide overseas
' items and refit the header group. Each function returns 0 on success and -255 otherwise, with
' the reason in PO_ErrMsg, and SetSpdInfo must run before any code that reads m_SpdInfo.Fld.
#Region "インポート"
Option Explicit On
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports SpdComm2
Imports MiteRio.FKDef
Imports MiteRio.FK01
#End Region

Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "モジュール変数：コントロール関連"
#End Region

#Region "モジュール変数：データ関連"
#End Region

#Region "コントロール"
#End Region

#Region ""

#Region "初期設定（スプレッド情報）"
    ''' <summary>
    ''' List配列の初期設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' The function starts at -255 so that an early Exit Function or a caught exception reports
        ' failure. Only the assignment after both loops have finished sets 0.
        SetSpdInfo = -255
        Try
            ' Clearing the message first means a message from an earlier call is never returned
            ' alongside a success code.
            PO_ErrMsg = ""
            'スプレッドフレームワーク情報
            With m_SpdInfo
                ' Each grid record takes two sheet rows, so every Dan assigned below is either 0
                ' or 1.
                .DanSuu = 2             '1項目につき最大2行とする（出力時）
                ' Both column counts restart at 0 and are raised by the loops below to just past
                ' the rightmost column used, so they are recomputed on every call.
                .ColCnt_Dsp = 0         '確定後の表示列数
                .ColCnt_All = 0         '確定後の全列数（非表示含む）
                ' There are 32 cases below, one per displayed field; the single hidden field
                ' Dummy brings the total to 33.
                .FldCnt_Dsp = 32        '表示項目数
                .FldCnt_All = 33        '全項目数（非表示含む）
                ' Fld gets FldCnt_All entries, indices 0 to 32. Any FieldId used as an index must
                ' fall in that range; otherwise the access throws, and the Catch returns -255 with
                ' the exception text.
                ReDim .Fld(.FldCnt_All - 1)       '項目情報
                ' Cells beyond the supplied data get the plain text style and an empty value.
                .BlankCellStyleNm = C_STYLENAME_TEXT      'List不足分に対するスタイル名称
                .BlankCellValue = ""      'List不足分に対する初期値（valueTypeは見ない）
            End With
            'スプレッドフィールド情報
            For n_iLoop As Integer = 0 To CInt(FieldId.TRADE_COST_FL)
                With m_SpdInfo.Fld(n_iLoop)
                    .Initialize()
                    ' Nm is the enum member's name, for example "HIN_CD" for FieldId.HIN_CD.
                    .Nm = CType(n_iLoop, FieldId).ToString
                    ' Every field in this range starts displayed, with IsSkip set and new-row
                    ' editing off, which matches the read-only operation mode set in
                    ' SpdInitialize. DispSetting_By_DenpyoKinou may later switch IsDisp off for
                    ' some of them.
                    .IsDisp = True
                    .IsSkip = True
                    .CanEditAsNewRow = False
                    ' Every FieldId from 0 to TRADE_COST_FL needs a case here. A value without one
                    ' aborts through Case Else and the function returns -255.
                    Select Case n_iLoop
                        ' Each case places the field at column Retu and row Dan and picks a cell
                        ' style and a new-row default whose type fits it: "" for text, 0D for
                        ' amounts and quantities, 0 for integers, and False for the check mark.
                        ' Fields that share a Retu stack in rows 0 and 1 of one column, for
                        ' example HTU_NO above HLINE_NO in column 0.
                        Case CInt(FieldId.HTU_NO)
                            .Retu = 0                               '項番号
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.HLINE_NO)
                            .Retu = 0                               '行-（仕入のみ）
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.DENKU_RM)
                            .Retu = 1                               '税区分
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.HIN_CD)
                            .Retu = 2                               'コード
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.HIN_NM1)
                            .Retu = 2                               '部門コード
                            .Dan = 1
                            ' HIN_NM1 covers columns 2 and 3 in the lower row, under HIN_CD (column
                            ' 2) and KIKAKU (column 3), because column 3 has no Dan 1 field of its
                            ' own.
                            .ColSpan = 2                            '２行分表示
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.KIKAKU)
                            .Retu = 3                               '科目名
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.SOUKO_CD)
                            .Retu = 4                               '品名（取引先名）
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.SOUKO_RM)
                            .Retu = 4                               '品名（取引先名）
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.LOT_NO)
                            .Retu = 5                               '品名（取引先名）-SiireNo
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.LOT_RENBAN)
                            .Retu = 5                               '数量（ＳＩ／ＦＡ）
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            .ValueAsNewRow = 0
                        ' SELL_BY_YMD and G_TANKA_FL fill only row 1 of columns 6 and 7; no field
                        ' is placed in row 0 of those columns.
                        Case CInt(FieldId.SELL_BY_YMD)
                            .Retu = 6                               '税率
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.G_TANKA_FL)
                            .Retu = 7                               '例：repoCode
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.IRI_SUR)
                            .Retu = 8                               '内消費税額
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.CASE_SUR)
                            .Retu = 8                               '含データ区分
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.JUR)
                            .Retu = 9                               '純数量
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D
                        ' The cases are not in column order: JUR (column 9, row 0) pairs with SUR
                        ' (column 9, row 1), and JUR_TANI_NM (column 10, row 0) pairs with TANI_NM
                        ' (column 10, row 1).
                        Case CInt(FieldId.JUR_TANI_NM)
                            .Retu = 10                               '摘要
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.SUR)
                            .Retu = 9                                '率
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.TANI_NM)
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        ' GAI_TANKA and GAI_KIN share column 11, which HideControls_On_GaikokuFl
                        ' shows or hides as a whole.
                        Case CInt(FieldId.GAI_TANKA)
                            .Retu = 11                              'repoTanka
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GAI_TANKA
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.GAI_KIN)
                            .Retu = 11                              '単位
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_GAI_KIN
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.HAIFU_TANKA)
                            .Retu = 12                              '税抜単価
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.TANKA)
                            .Retu = 12                              'Goukei
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D
                        ' KIN is the row 1 cell of column 13, and SubChangeMode rewrites its
                        ' header text depending on the slip number.
                        Case CInt(FieldId.KIN)
                            .Retu = 13                              '内消費税率
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.BIKOU)
                            .Retu = 14                              '計上通貨単位
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.BIKOU2)
                            .Retu = 14                              '計上通貨単位
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.JYU_NO)
                            .Retu = 15                              '国コード
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.JLINE_NO)
                            .Retu = 15                              '国名称
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""
                        ' CHECK_MK is the only check-box field, so its new-row default is the
                        ' Boolean False rather than a string or number.
                        Case CInt(FieldId.CHECK_MK)
                            .Retu = 16                      '仮払消費税額相殺処理
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                        Case CInt(FieldId.KAZEI_RM)
                            .Retu = 16                              '通貨名称
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case CInt(FieldId.HAIFUGO_KIN)
                            .Retu = 17                              '外貨単価
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case CInt(FieldId.HAIFU_KIN)
                            .Retu = 17                              '外貨金額
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        ' TRADE_COST_FL is also the upper bound of the loop, and at column 18 it
                        ' sets the rightmost displayed column.
                        Case CInt(FieldId.TRADE_COST_FL)
                            .Retu = 18                              '担当者
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case Else
                            '上記に無い場合は異常な状態なので、エラーとする（処理を中止）
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            ' Leaving here keeps the return value at -255 with the message filled
                            ' in, and the fields after the unmatched one are not set up.
                            Exit Function
                    End Select
                    ' The displayed column count is the largest Retu + ColSpan over all fields;
                    ' HIN_NM1, for example, reaches 2 + 2 = 4. ColCnt_All tracks it here because no
                    ' hidden field has been placed yet.
                    If (.Retu + .ColSpan) > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan        '確定後の表示列数
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan        '確定後の全列数（非表示含む）
                    End If
                End With
            Next

            ' Hidden fields start just to the right of all displayed columns.
            Dim nRetu As Integer = m_SpdInfo.ColCnt_Dsp
            ' Starting at -1 makes the first hidden field land in row 0 once the loop increments
            ' it.
            Dim nDan As Integer = -1
            ' The range holds only Dummy; any other field added to it must also be handled in
            ' the If below, or the function fails.
            For n_iLoop As Integer = CInt(FieldId.Dummy) To CInt(FieldId.Dummy)
                nDan += 1
                ' With three hidden fields, the positions would be (ColCnt_Dsp, 0), (ColCnt_Dsp,
                ' 1) and (ColCnt_Dsp + 1, 0). With Dummy alone, this branch is never entered.
                If nDan > 1 Then        '１項目あたり２行とする
                    nDan = 0
                    nRetu += 1      '行（Dan）をまたぐ場合、１列移動する
                End If
                With m_SpdInfo.Fld(n_iLoop)
                    .Initialize()
                    .Nm = CType(n_iLoop, FieldId).ToString
                    .Retu = nRetu
                    .Dan = nDan
                    .IsDisp = False                         'column非表示としているので、初期化において「非表示」は意味を持たない。
                    .IsSkip = True
                    .CanEditAsNewRow = False
                    If n_iLoop = CInt(FieldId.Dummy) Then   'セキュリティレベル
                        .CellStyleNm = C_STYLENAME_INTEGER
                        .ValueAsNewRow = 0
                    Else
                        '上記に無い場合は異常な状態なので、エラーとする（処理を中止）
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                    "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        Exit Function
                    End If
                    ' ColCnt_All ends one past the last hidden column; with only Dummy this is
                    ' ColCnt_Dsp + 1.
                    If (.Retu + 1) > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next

            '正常終了
            SetSpdInfo = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the frame of this method, so the message ends
            ' with the declaring type and the name SetSpdInfo. The return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Exit Function
    End Function
#End Region

#Region "初期設定（ショートカットキー）"
    ''' <summary>
    ''' 個々のショートカットキーを設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The same pattern applies: -255 unless the call below completes without throwing.
        SetShortcutsAll = -255     'デフォルトはエラー
        Dim arrwk As New List(Of String)
        Try
            PO_ErrMsg = ""
            ' The list stays empty, so SetShortcuts receives a zero-length array of keys for this
            ' form and GcShortcut1.
            arrwk.Clear()
            CtlDef.SetShortcuts(Me, GcShortcut1, arrwk.ToArray, False)
            SetShortcutsAll = 0 '正常終了
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text plus this method's type and name is returned to the caller;
            ' nothing is shown here.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Exit Function
    End Function
#End Region

#Region "画面制御"
    ''' <summary>
    ''' 電票機能により項目の非表示制御
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:正常終了、0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Only the title of KIKAKU and the two optional field groups are touched here; all other
        ' fields keep the settings from SetSpdInfo.
        DispSetting_By_DenpyoKinou = -255     'デフォルトはエラー
        Try
            PO_ErrMsg = ""

            '規格タイトルの設定
            With m_SpdInfo.Fld(CInt(FieldId.KIKAKU))
                ' Header cells are addressed by the field's own Dan and Retu, so moving a field in
                ' SetSpdInfo also moves the header text set here (for KIKAKU, row 0 of column 3).
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            '倉庫管理
            '  使用しない場合、該当項目は表示しない
            If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then
                ' Both fields in column 4 (Dan 0 and Dan 1) are cleared, so SpdInitialize can hide
                ' the whole column; LOT_NO in column 5 stays. IsDisp only affects the
                ' grid if this runs before SpdInitialize reads it.
                With m_SpdInfo.Fld(CInt(FieldId.SOUKO_CD))
                    ' Any setting other than Ari counts as unused. IsYuko and IsDisp are both
                    ' cleared, and the header cell at the field's own position is emptied, for
                    ' example row 0 of column 4 for SOUKO_CD.
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(CInt(FieldId.SOUKO_RM))
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            '入数・ケース管理
            '  使用しない場合、該当項目は表示しない
            If gunyUSE_IRISU_CASE <> genmKyokaKbn.Ari Then
                ' IRI_SUR and CASE_SUR are the two fields in column 8, so clearing both lets
                ' SpdInitialize hide that column entirely.
                With m_SpdInfo.Fld(CInt(FieldId.IRI_SUR))
                    ' As with the warehouse fields, the header cell at each field's Dan and Retu
                    ' is blanked, here row 0 and row 1 of column 8.
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(CInt(FieldId.CASE_SUR))
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            DispSetting_By_DenpyoKinou = 0  '正常終了

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Exit Function
    End Function
#End Region

#Region "画面制御"
    ''' <summary>
    ''' ヘッダ部の縦幅を表示中のPanelコントロールに合わせて調整
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ' The default return marks failure; only a pass through both loops and the resize sets 0.
        ShrinkHeaderPanel = -255     'デフォルトはエラー
        Dim ctrl As New Control
        Dim sub_ctrl As New Control
        Dim bVisible As Boolean
        Dim nMaxControlBottom As Integer = 0
        Try
            PO_ErrMsg = ""
            'Panelコントロール内のPanelコントロールの表示・非表示を制御（Panelコントロール内に１つも表示項にコントロールがないPanelコントロールは非表示に）
            For Each ctrl In pnlHd.Controls
                ' The type name must equal "Panel" exactly, so controls of a class derived from
                ' Panel are left unchanged, unlike the TypeOf test used in
                ' HideControls_On_GaikokuFl.
                If ctrl.GetType.Name = "Panel" Then
                    ' The flag is reset for each panel, so a panel with no child controls at all
                    ' stays False and is hidden.
                    bVisible = False
                    For Each sub_ctrl In ctrl.Controls
                        ' In WinForms a child's Visible reads False while any of its parents is
                        ' hidden, so the outcome depends on pnlHd and the panel being shown when
                        ' this runs.
                        If sub_ctrl.Visible Then
                            bVisible = True
                            Exit For
                        End If
                    Next
                    If bVisible = False Then
                        ctrl.Visible = False
                    Else
                        ctrl.Visible = True
                    End If
                End If
            Next
            '全てのPanelコントロールの表示後、下端に接するPanelコントロールを求める
            For Each ctrl In pnlHd.Controls
                ' Only visible Panels count toward the bottom edge; other controls placed directly
                ' in pnlHd are ignored.
                If ctrl.GetType.Name = "Panel" And ctrl.Visible = True Then
                    With ctrl
                        ' The bottom edge is Top + Height. For example, panels ending at 60 and
                        ' 120 leave nMaxControlBottom at 120.
                        If .Top + .Height > nMaxControlBottom Then
                            nMaxControlBottom = .Top + .Height
                        End If
                    End With
                End If
            Next
            'GroupBoxの縦幅を縮める
            With grpHd
                ' With a bottom edge of 120 the group becomes 157 high; if no panel is visible,
                ' its height is just 37.
                .Height = nMaxControlBottom + 37    '上下の余白
            End With
            ShrinkHeaderPanel = 0 '正常終了
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Exit Function
    End Function
#End Region

#Region "画面制御"
    ''' <summary>
    ''' 海外制御
    ''' ・【内、外】の制御を行い、画面項目の表示の切り替えを行う
    ''' ・処理実行の前提：画面ロード後の項目初期化済み
    ''' </summary>
    ''' <param name="PI_GaikokuFl"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:正常終了、0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As genmGaikokuFl, ByRef PO_ErrMsg As String) As Integer
        HideControls_On_GaikokuFl = -255     'デフォルトはエラー
        Dim nMaxCtrlBtm As Integer
        Dim bShow As Boolean
        Try
            PO_ErrMsg = ""

            ' Only Soto shows the overseas items; every other value of PI_GaikokuFl hides them.
            bShow = (PI_GaikokuFl = genmGaikokuFl.Soto)

            '項目初期化後、内と外によって初期値が異なる項目の対応
            '   内外制御（内の場合には表示しない）
            '   項目の初期値が決まってる部分（表示するか否か、１件目の初期値）
            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel Then
                    ' Only panels tagged with the string 海外 are switched. CStr of an empty Tag
                    ' gives "", so untagged panels keep their current visibility.
                    If CStr(CType(ctl, Panel).Tag) = "海外" Then
                        ctl.Visible = bShow
                    End If
                End If
            Next

            With m_SpdInfo.Fld(CInt(FieldId.GAI_TANKA))
                ' Hiding the column of GAI_TANKA (column 11) also hides GAI_KIN, which sits below it
                ' in Dan 1 of the same column.
                spd1_Main.Columns(.Retu).Visible = bShow
            End With

            ' The foreign-currency total and its title follow the same flag as the overseas panels
            ' and column.
            lblGokeiGaika_Title.Visible = bShow
            lblGokeiGaika.Visible = bShow

            '海外の表示制御により１行広げていた部分を元に戻す
            nMaxCtrlBtm = 0
            ' This repeats the bottom-edge search of ShrinkHeaderPanel, but uses TypeOf Panel and
            ' does not re-check child controls, so it measures after the 海外 panels above have been
            ' switched.
            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel Then
                    If ctl.Visible = True Then
                        If ctl.Top + ctl.Height > nMaxCtrlBtm Then
                            nMaxCtrlBtm = ctl.Top + ctl.Height
                        End If
                    End If
                End If
            Next
            ' For example, a lowest visible panel ending at 90 gives a group height of 127.
            grpHd.Height = nMaxCtrlBtm + 37

            HideControls_On_GaikokuFl = 0 '正常終了

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Exit Function
    End Function
#End Region

#Region "画面制御（スプレッド）"
    ''' <summary>
    ''' スプレッドの初期化
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' The default return marks failure until every grid setting and column decision has been
        ' applied.
        SpdInitialize = -255     'デフォルトはエラー
        Try
            PO_ErrMsg = ""

            'その他設定
            DetailSpread.TabStripPolicy = TabStripPolicy.Always
            ' Docking with Fill makes the spread take up its whole container.
            DetailSpread.Dock = DockStyle.Fill

            SpdComm.SetFocusIndicator(DetailSpread)
            SpdComm.ChangeInputmap(DetailSpread)

            ' Block selection is turned off, and together with the single-cell selection settings
            ' below, only one cell can be selected at a time.
            DetailSpread.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = Model.ReferenceStyle.R1C1
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
                .OperationMode = OperationMode.ReadOnly     '操作モード=読み取り専用
                .RowHeader.Columns(-1).Resizable = False
                ' Every record row gets a fixed height of 20, and the row size locks below stop
                ' the user from changing it.
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False                         '行のサイズ変更を不可にする
                .ColumnHeader.Rows(-1).Resizable = False            '行のサイズ変更を不可にする
                ' The column count includes the hidden field columns to the right of ColCnt_Dsp;
                ' the next line hides them, for example the column that holds Dummy.
                .ColumnCount = m_SpdInfo.ColCnt_All                 '列数
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False    '非表示の列
            End With

            '全項目を見て、表示が必要な列を算出
            Dim bNeedToShow As Boolean()
            ' nLoop is reused, first to clear the flags, then to walk each field's spanned
            ' columns, and last to hide columns.
            Dim nLoop As Integer, nFld As Integer

            ' There is one flag per displayed column, 0 to ColCnt_Dsp - 1. The loop below covers
            ' only fields up to TRADE_COST_FL, so the hidden field columns never index past the array.
            ReDim bNeedToShow(m_SpdInfo.ColCnt_Dsp - 1)

            ' All flags start False, so a column stays hidden unless some displayed field marks
            ' it.
            For nLoop = 0 To bNeedToShow.Length - 1
                bNeedToShow(nLoop) = False
            Next nLoop

            ' This reads IsDisp as left by SetSpdInfo and by DispSetting_By_DenpyoKinou, so both
            ' must have run before this point.
            For nFld = 0 To CInt(FieldId.TRADE_COST_FL)
                With m_SpdInfo.Fld(nFld)
                    If .IsDisp = True Then
                        ' A field marks every column it spans; HIN_NM1 marks columns 2 and 3. A
                        ' ColSpan of 0 marks no column.
                        For nLoop = .Retu To .Retu + .ColSpan - 1
                            ' The index stays in range because SetSpdInfo raised ColCnt_Dsp to at
                            ' least Retu + ColSpan for every field in this range.
                            bNeedToShow(nLoop) = True
                        Next
                    End If
                End With
            Next nFld

            ' Columns are only ever hidden here, never set visible. A column is hidden only when
            ' no displayed field in either row touches it; for example, column 4 hides once both
            ' SOUKO_CD and SOUKO_RM have IsDisp False.
            For nLoop = 0 To bNeedToShow.Length - 1
                If bNeedToShow(nLoop) = False Then           '項目に対応していない列は非表示
                    ' For example, column 8 is hidden here when DispSetting_By_DenpyoKinou has
                    ' switched off both IRI_SUR and CASE_SUR.
                    spd1_Main.Columns(nLoop).Visible = False
                End If
            Next nLoop

            SpdInitialize = 0  '正常終了
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Errors are returned through PO_ErrMsg with -255; this function shows no message
            ' itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Exit Function
    End Function
#End Region

#Region "画面制御"
    ''' <summary>
    ''' 画面制御モードの適用
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' strErrMsg serves both as the output message of HideControls_On_GaikokuFl and as this
        ' Sub's own error text; Finally shows it once if it is not empty.
        Dim strErrMsg As String = ""
        Try
            ' Each mode sets Enabled and Visible on grpKey, grpHd, grpBd and pnlRireki, plus the
            ' F6 button state; only RirekiDsp makes F6 usable.
            Select Case PI_Mode
                ' The init-error layout hides all four groups and both maintenance labels, leaving
                ' only the function buttons.
                Case MyMode.InitErr
                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False
                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' Key entry shows only the key group, with its child controls enabled so search
                ' keys can be typed.
                Case MyMode.KeyInp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, True)
                    End With
                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False
                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' The key group stays visible, but its children are disabled so the keys shown
                ' cannot be edited while a history record is displayed.
                Case MyMode.RirekiDsp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With Me.grpHd
                        .Enabled = True
                        .Visible = True
                        ' A failure here leaves through Exit Try, so the rest of the layout, the
                        ' label texts and m_Mode are not updated, and Finally shows the message.
                        If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, strErrMsg) <> 0 Then
                            Exit Try
                        End If

                    End With
                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With Me.pnlRireki
                        .Enabled = True
                        .Visible = True
                    End With
                    ' m_Rireki(m_nRirekiPos) must be a valid entry before this mode is applied.
                    ' The slip number labels appear only for import cost and export cost slips.
                    If (m_Rireki(m_nRirekiPos).SIR_DEN_TYPE_FL = genmSirDenTypeFl.ImportCost) Then
                        lblSirDenType.Text = "【輸入経費】"
                        lblSirDenNo_Title.Visible = True
                        lblSirDenNo.Visible = True
                    ElseIf (m_Rireki(m_nRirekiPos).SIR_DEN_TYPE_FL = genmSirDenTypeFl.ExportCost) Then
                        lblSirDenType.Text = "【輸出経費】"
                        lblSirDenNo_Title.Visible = True
                        lblSirDenNo.Visible = True
                    Else
                        lblSirDenType.Text = "【通常仕入】"
                        lblSirDenNo_Title.Visible = False
                        lblSirDenNo.Visible = False
                    End If
                    ' 1000000000 - 1 is 999999999. For this slip number the header cell of KIN
                    ' (column 13, row 1) reads 消費税額 and both sum rows are hidden.
                    If (m_Rireki(m_nRirekiPos).DEN_NO = 1000000000 - 1) Then   '貼付明細用伝票番号
                        ' For that special slip number, the KIN column heading changes and the
                        ' amount total labels are hidden; any other number restores the purchase
                        ' amount heading and shows the amount total.
                        With m_SpdInfo.Fld(CInt(FieldId.KIN))
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        lblInpKinSum_Title.Visible = False
                        lblInpKinSum.Visible = False
                        lblZeiSum_Title.Visible = False
                        lblZeiSum.Visible = False
                    Else
                        With m_SpdInfo.Fld(CInt(FieldId.KIN))
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "仕入金額"
                        End With
                        lblInpKinSum_Title.Visible = True
                        lblInpKinSum.Visible = True
                    End If
                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True
                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                ' Quick display lays out the same as history display, except that pnlRireki is
                ' hidden and disabled and F6 stays out of use.
                Case MyMode.QuickDsp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With Me.grpHd
                        .Enabled = True
                        .Visible = True
                        If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, strErrMsg) <> 0 Then
                            Exit Try
                        End If
                    End With
                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With Me.pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    If (m_Rireki(m_nRirekiPos).SIR_DEN_TYPE_FL = genmSirDenTypeFl.ImportCost) Then
                        lblSirDenType.Text = "【輸入経費】"
                        lblSirDenNo_Title.Visible = True
                        lblSirDenNo.Visible = True
                    ElseIf (m_Rireki(m_nRirekiPos).SIR_DEN_TYPE_FL = genmSirDenTypeFl.ExportCost) Then
                        lblSirDenType.Text = "【輸出経費】"
                        lblSirDenNo_Title.Visible = True
                        lblSirDenNo.Visible = True
                    Else
                        lblSirDenType.Text = "【通常仕入】"
                        lblSirDenNo_Title.Visible = False
                        lblSirDenNo.Visible = False
                    End If
                    If (m_Rireki(m_nRirekiPos).DEN_NO = 1000000000 - 1) Then '貼付明細用伝票番号
                        With m_SpdInfo.Fld(CInt(FieldId.KIN))
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        lblInpKinSum_Title.Visible = False
                        lblInpKinSum.Visible = False
                        lblZeiSum_Title.Visible = False
                        lblZeiSum.Visible = False
                    Else
                        With m_SpdInfo.Fld(CInt(FieldId.KIN))
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "仕入金額"
                        End With
                        lblInpKinSum_Title.Visible = True
                        lblInpKinSum.Visible = True
                    End If
                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True
                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case Else
                    ' The message is only recorded here; the rest of the Try still runs, and
                    ' Finally then shows it.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & CType(PI_Mode, Integer) & "  SubChangeModeプロシージャ"
            End Select
            Select Case PI_Mode
                Case MyMode.RirekiDsp, MyMode.QuickDsp
                    ' Any nonzero IMPORT_FL marks the record as imported; every mode that is not a
                    ' display mode clears the label.
                    If (m_Rireki(m_nRirekiPos).IMPORT_FL <> 0) Then
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If

                Case Else
                    lblDenpyoSyu.Text = ""
            End Select
            ' m_Mode changes only when the Try reaches this line, so after an Exit Try or an
            ' exception the previous mode is kept.
            m_Mode = PI_Mode
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text, with this method's type and name, goes to the message box shown
            ' in Finally.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Exit Sub
    End Sub
#End Region

#End Region

End Class
