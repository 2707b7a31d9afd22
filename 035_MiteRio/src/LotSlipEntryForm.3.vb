' Builds the layout of a read-only spreadsheet whose rows stack fields in two tiers, and switches
' the form between its screen modes. SetSpdInfo fills the shared m_SpdInfo table with a column,
' tier, cell style and new-row value for each fldId field, then places the hidden fields to the
' right of the displayed columns. DispSetting_By_DenpyoKinou and SpdInitialize then read that
' table: the first clears header text and IsDisp for SOUKO_CD and SOUKO_RM, and the second sizes
' the sheet and hides unused columns. The functions report failure through a nonzero return value
' and an error-message string, while the subs show their own message box. SubModeKeyInp resets the
' key input and calls SubChangeMode, which sets group visibility, the key panel's child controls
' and the F6 button for each mode.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class LotSlipEntryForm
    Inherits FRM_COM01_001

#Region "定数定義"
    '------------------------------------------------------------------------------------------------
    'スプレッドのスタイル名
    '------------------------------------------------------------------------------------------------
#End Region

#Region "変数定義"
#End Region

#Region "プロシージャ定義（関数プロシージャ）"

    '################################################################################################
    '機能：スプレッドシートの属性を設定する
    '　　　※ Spread Designer は使用せず、プログラムで直接設定します
    '　　　　処理内容は、列（ALL）を分かりやすく列挙するためだけの構成になっています
    '　　　　（処理速度や容量が気になるようであれば、プログラム自動生成に移行）
    '第１引数：(O)エラーメッセージ
    '戻り値  ：0=Success, 0以外=Error
    '################################################################################################
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim lngRtn As Integer                                                           '戻り値

        '初期処理
        lngRtn = -255
        ' lngRtn stays at -255 on every early exit (Case Else or exception), so the caller gets 0
        ' only when both loops finish for all 21 fields.
        Try

            'メンバー変数の初期化
            PO_ErrMsg = ""

            '行数、列数を設定
            With m_SpdInfo
                ' Two tiers per column matches the Dan values 0 and 1 used below. The hidden-field
                ' loop has its own hard-coded wrap at d > 1, so changing DanSuu alone does not
                ' change where hidden fields go.
                .DanSuu = 2                                                             '段組の数
                ' Both column counts start at 0 and only grow. The displayed loop raises them to
                ' the widest Retu + ColSpan, and the hidden loop raises ColCnt_All further.
                .ColCnt_Dsp = 0                                                         '(列数)列数(段組幅)
                .ColCnt_All = 0                                                         '(列数)段組幅+hidden
                .FldCnt_Dsp = 20                                                        '(項目数)単一表示項目の数
                .FldCnt_All = 21                                                       '(項目数)単一表示項目＋隠し項目の数
                ' Fld holds indices 0 to 20. Indices 0 to 19 are the displayed fields and 20 is
                ' the hidden Dummy. Raising FldCnt_All without adding a case in the hidden
                ' loop ends in its error branch.
                ReDim .Fld(.FldCnt_All - 1)
                '新規行追加時のCELL設定
                .BlankCellStyleNm = C_STYLENAME_TEXT
                ' New rows start with the plain text style and an empty value in any cell that no
                ' field claims.
                .BlankCellValue = ""
            End With

            '単一項目 (fldId列挙体定義の順)
            For i As Integer = 0 To m_SpdInfo.FldCnt_Dsp - 1

                'メンバー変数の初期化
                m_SpdInfo.Fld(i).Initialize()

                'バインド情報を設定
                m_SpdInfo.Fld(i).Nm = CType(i, fldId).ToString

                '表示・入力情報を設定
                With m_SpdInfo.Fld(i)
                    ' Every displayed field starts visible. DispSetting_By_DenpyoKinou may later
                    ' turn IsDisp off, and SpdInitialize hides a column only when no visible field
                    ' covers it.
                    .IsDisp = True                                                      '表示
                    .IsSkip = True                                                      'TAB移動対象
                    .CanEditAsNewRow = False                                            '新規行の入力可否初期値
                End With

                'スプレッド上の位置、表示形式、書式変換を設定
                Select Case CType(i, fldId)
                    ' Each case sets a column (Retu) and a tier (Dan). Fields sharing a Retu stack
                    ' in one column, e.g. LOT_NO above LOT_RENBAN at column 4.
                    Case fldId.DENKU_RM                                            '未実績表示
                        With m_SpdInfo.Fld(i)
                            .Retu = 0
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.HIN_CD            '製品登録番号
                        With m_SpdInfo.Fld(i)
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.HIN_NM1                   '変更テーブル
                        With m_SpdInfo.Fld(i)
                            .Retu = 1
                            .Dan = 1
                            ' ColSpan 2 makes HIN_NM1 on tier 1 cover columns 1 and 2, below
                            ' HIN_CD (column 1, tier 0) and KIKAKU (column 2, tier 0). The column
                            ' count check below then gives 1 + 2 = 3.
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.KIKAKU                '状態
                        With m_SpdInfo.Fld(i)
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.SOUKO_CD            '受取日
                        With m_SpdInfo.Fld(i)
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.SOUKO_RM            '受取番号
                        With m_SpdInfo.Fld(i)
                            .Retu = 3
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.LOT_NO            '登録日
                        With m_SpdInfo.Fld(i)
                            .Retu = 4
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.LOT_RENBAN            '登録時製品数
                        With m_SpdInfo.Fld(i)
                            .Retu = 4
                            .Dan = 1
                            ' LOT_RENBAN is the only displayed field with the integer style that
                            ' hides zero, so its new-row value is the integer 0 rather than an
                            ' empty string.
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            .ValueAsNewRow = 0
                        End With
                    ' Columns 5, 6, 8, 10 and 11 are given a field only on tier 1, so their tier-0
                    ' cells belong to no field.
                    Case fldId.SELL_BY_YMD              '有効期限
                        With m_SpdInfo.Fld(i)
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.G_TANKA_FL              '更新区分
                        With m_SpdInfo.Fld(i)
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.KOUSEI_SUR             '数量
                        With m_SpdInfo.Fld(i)
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_SUR
                            ' Quantity, weight, unit-price and amount fields start new rows at
                            ' Decimal 0 (0D), to match their numeric styles.
                            .ValueAsNewRow = 0D
                        End With
                    Case fldId.SUR           '単位
                        With m_SpdInfo.Fld(i)
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D
                        End With
                    Case fldId.TANI_NM        '単位（ｋｇ）
                        With m_SpdInfo.Fld(i)
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.KOUSEI_JUR      '重量
                        With m_SpdInfo.Fld(i)
                            .Retu = 9
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D
                        End With
                    Case fldId.JUR          '単位（ｋｇ）
                        With m_SpdInfo.Fld(i)
                            .Retu = 9
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D
                        End With
                    Case fldId.TANKA                  '標準単価（元単位）
                        With m_SpdInfo.Fld(i)
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D
                        End With
                    Case fldId.KIN                 '製品原価
                        With m_SpdInfo.Fld(i)
                            .Retu = 11
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        End With
                    Case fldId.BIKOU                '試作品番
                        With m_SpdInfo.Fld(i)
                            .Retu = 12
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With
                    Case fldId.BIKOU2          '試作品在庫数
                        With m_SpdInfo.Fld(i)
                            .Retu = 12
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        End With

                    Case fldId.CHECK_MK            '成品反応フラグ
                        With m_SpdInfo.Fld(i)
                            .Retu = 13
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            ' The check-box field starts new rows as Boolean False, not as text.
                            .ValueAsNewRow = False
                        End With
                    ' The 20 cases above cover fldId values 0 to 19. This branch runs only if the
                    ' enum's order or members no longer match them, and the function then returns
                    ' -255 with the fields after i left unset.
                    Case Else
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & ControlChars.NewLine _
                                   & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        GoTo Exit_Function
                End Select

                '列数が増えた時はカウントアップ
                If (m_SpdInfo.Fld(i).Retu + m_SpdInfo.Fld(i).ColSpan) > m_SpdInfo.ColCnt_Dsp Then
                    m_SpdInfo.ColCnt_Dsp = m_SpdInfo.Fld(i).Retu + m_SpdInfo.Fld(i).ColSpan
                    m_SpdInfo.ColCnt_All = m_SpdInfo.Fld(i).Retu + m_SpdInfo.Fld(i).ColSpan
                End If

            Next

            '設定のための変数（初期値）
            Dim r As Integer = m_SpdInfo.ColCnt_Dsp     'スプレッドシートの現在の列数
            ' Starting at -1 makes the first increment put the first hidden field at tier 0 of
            ' column ColCnt_Dsp, the first column past the displayed ones. For example, with
            ' ColCnt_Dsp = 14, Dummy lands at column 14, tier 0, and ColCnt_All becomes 15.
            Dim d As Integer = -1                       '段組上の位置（あらかじめプラス１しておく）

            '隠し項目の属性を設定
            '  　明細情報の連続取得制御のための【完了フラグ】を設定
            For i As Integer = m_SpdInfo.FldCnt_Dsp To m_SpdInfo.FldCnt_All - 1

                '段組上の位置を進める（段組を超えたら右の列へ）
                d += 1
                ' Each hidden field takes the next tier of the current column. After tier 1 it
                ' wraps to tier 0 of the next column, so two hidden fields share each hidden
                ' column.
                If d > 1 Then
                    d = 0
                    r += 1
                End If

                'メンバー変数の初期化
                m_SpdInfo.Fld(i).Initialize()

                '前設定
                m_SpdInfo.Fld(i).Nm = CType(i, fldId).ToString

                'バインド情報を設定
                With m_SpdInfo.Fld(i)
                    ' Hidden fields take their position from the r and d counters, not from a
                    ' Select Case, so their placement depends only on their order after
                    ' FldCnt_Dsp.
                    .Retu = r                       '列
                    .Dan = d                        '段
                    ' IsDisp False is what SpdInitialize's column scan relies on to leave hidden
                    ' columns out of the displayed range.
                    .IsDisp = False                 '表示しない
                    .IsSkip = True                  'TAB移動ＯＮ
                    .CanEditAsNewRow = False        '新規行の入力可否
                End With

                Select Case CType(i, fldId)
                    ' Dummy is the only hidden field. Any other index past FldCnt_Dsp
                    ' reaches the error branch.
                    Case fldId.Dummy                                '完了フラグ（隠し項目）
                        '（明細を一括表示する場合は、不要のため表示OFF）
                        '行数が少ない場合は不要かもしれないが、移行を考慮して残しておく
                        With m_SpdInfo.Fld(i)
                            ' The hidden field uses the plain integer style and starts at 0 on new
                            ' rows, unlike the displayed LOT_RENBAN, which hides zero.
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        End With
                    Case Else
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & ControlChars.NewLine _
                                   & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        GoTo Exit_Function
                End Select

                '列数が増えた時はカウントアップ
                If (m_SpdInfo.Fld(i).Retu + 1) > m_SpdInfo.ColCnt_All Then
                    '前項目より下の段なら、非表示項目の右に１段（１列）追加
                    '前項目と同じ段なら、最大列数（表示項目の列数）の右に１段（１列）追加
                    m_SpdInfo.ColCnt_All = m_SpdInfo.Fld(i).Retu + 1
                End If
            Next

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created inside this method is this method's own frame,
            ' so the message names this class and this function after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Function
        End Try

        '終了処理
        lngRtn = 0

' Both the success path and every error path meet here. lngRtn is -255 unless the code after the
' Try block ran.
Exit_Function:
        SetSpdInfo = lngRtn
        Exit Function
    End Function

    ''' <summary>
    ''' Registers the form's shortcuts through CtlDef.SetShortcuts, passing the form, GcShortcut1,
    ''' the contents of lSht as an array, and False. It returns 0 on success, or -255 with an error
    ''' message if that call throws.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim lngRtn As Integer                                                           '戻り値
        ' The list is cleared right after and nothing is added to it, so SetShortcuts receives a
        ' zero-length array.
        Dim lSht As New List(Of String)                                                 'ショートカット一覧

        '初期処理
        lngRtn = -255
        ' PO_ErrMsg is reset at the start so that a successful call never hands back a stale
        ' message.
        Try

            'メンバー変数の初期化
            PO_ErrMsg = ""

            'すべてのショートカットを退避
            lSht.Clear()

            'すべてのショートカットを設定
            CtlDef.SetShortcuts(Me, GcShortcut1, lSht.ToArray, False)

        Catch ex As Exception
            ' The message names this method through its own stack frame, as in the other functions
            ' here.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Function
        End Try

        '終了処理
        lngRtn = 0

Exit_Function:
        SetShortcutsAll = lngRtn
        Exit Function
    End Function

    '################################################################################################
    '機能：伝区に応じて非表示設定を行う
    '第１引数：(O)エラーメッセージ
    '戻り値  ：0=Success, 0以外=Error
    '################################################################################################
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim lngRtn As Integer                                                           '戻り値

        '初期処理
        lngRtn = -255

        ' Both changes below write into the spreadsheet's column header and into m_SpdInfo.
        ' SetSpdInfo must have filled Fld first, because Dan and Retu are read from it.
        Try
            'メンバー変数の初期化
            PO_ErrMsg = ""

            'ヘッダー図番表示
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' The title for KIKAKU is taken from FK01.gstrKIKAKU_TITLE at run time,
                ' placed in header row Dan and column Retu of that field.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            'コントロールの初期化
            If Not FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                ' Any value of gunyUSE_SOUKO other than Ari hides these labels and takes SOUKO_CD
                ' and SOUKO_RM out of the sheet.
                lblSouko_Title.Visible = False                      '棚名固定ラベル
                lblSoukoRm.Visible = False
                With m_SpdInfo.Fld(fldId.SOUKO_CD)
                    .IsYuko = False
                    ' Clearing IsDisp only affects the sheet if SpdInitialize runs afterwards.
                    ' Both fields sit in column 3, and no other displayed field covers it, so that
                    ' column is then hidden.
                    .IsDisp = False
                    ' The header cell is found by the field's tier (header row) and column, so the
                    ' header must already have at least Dan + 1 rows and Retu + 1 columns.
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            ' Success is set inside the Try and again after it. Only an exception, which jumps
            ' straight to Exit_Function, leaves -255.
            lngRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Function
        End Try

        '終了処理
        lngRtn = 0

Exit_Function:
        DispSetting_By_DenpyoKinou = lngRtn
        Exit Function
    End Function

    '################################################################################################
    '機能：ヘッダー部パネルを調整する
    '第１引数：(O)エラーメッセージ
    '戻り値  ：0=Success, 0以外=Error
    '################################################################################################
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim lngRtn As Integer                                                           '戻り値
        Dim ctl As New Control
        Dim subCtl As New Control                       '子コントロール
        Dim blnVisible As Boolean                       '描画中フラグ
        Dim maxBottom As Integer = 0                    '最大Bottom（top + height）

        '初期処理
        lngRtn = -255
        ' Runs in two passes over pnlHd: first it collapses each Panel whose children are all
        ' hidden, then it sizes grpHd to the lowest panel bottom.
        Try

            'メンバー変数の初期化
            PO_ErrMsg = ""


            'パネル内のテキストボックスが１つも表示されていない場合は、パネル自体を消す
            For Each ctl In pnlHd.Controls
                ' GetType.Name must be exactly "Panel", so controls of classes derived from Panel
                ' are neither collapsed nor counted for the height.
                If ctl.GetType.Name = "Panel" Then

                    '同じパネル内のテキストが１つも表示されていなければ、コントロール自体を消す
                    blnVisible = False
                    For Each subCtl In ctl.Controls
                        ' Control.Visible reads False while any parent is hidden, so this result
                        ' depends on the header being shown when the function runs.
                        If subCtl.Visible = True Then
                            blnVisible = True
                            Exit For
                        End If
                    Next

                    If Not blnVisible Then
                        ' A collapsed panel keeps its Top. In the second pass its bottom is Top +
                        ' 0, so it can still set maxBottom.
                        ctl.Enabled = False
                        ctl.Height = 0
                    End If
                End If
            Next

            'ヘッダー部パネルの縦幅を初期化し、最も縦幅が大きいパネルに合わせる
            '（表示/非表示の設定は、個別にきめ細やかに設定したほうが良い）
            For Each ctl In pnlHd.Controls
                If ctl.GetType.Name = "Panel" Then
                    With ctl
                        ' Tracks the largest Top + Height. For example, panels ending at 40 and 85
                        ' give maxBottom = 85.
                        If .Top + .Height > maxBottom Then
                            maxBottom = .Top + .Height
                        End If
                    End With
                End If
            Next

            'ヘッダー部パネルの縦幅が最も大きい（Bottomが最も下の）パネルに合わせる
            grpHd.Height = maxBottom + 37

            ' Continuing the example, maxBottom 85 plus the fixed 37 gives grpHd a height of 122.
            lngRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Function
        End Try

        '終了処理
        lngRtn = 0

Exit_Function:
        ShrinkHeaderPanel = lngRtn
    End Function

    '################################################################################################
    '機能：スプレッドを初期化する
    '戻り値  ：0=Success, 0以外=Error
    '################################################################################################
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim lngRtn As Integer                                                           '戻り値
        Dim i As Integer
        Dim j As Integer
        Dim blnColALLUse() As Boolean                                                   'スプレッドの各列の表示フラグ(最大列数分)

        '初期処理
        lngRtn = -255
        ' Sets the spread's shared behaviour first, then sizes spd1_Main from the column counts in
        ' m_SpdInfo. SetSpdInfo must therefore have run, and DispSetting_By_DenpyoKinou must run
        ' first for its IsDisp changes to hide columns.
        Try

            'メンバー変数の初期化
            PO_ErrMsg = ""

            'スプレッドの初期化
            MainSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' Fill docking makes the spread take the whole client area of its container.
            MainSpread.Dock = DockStyle.Fill

            'スプレッドにカーソルの表示をつける
            SpdComm.SetFocusIndicator(MainSpread)

            '矢印・エンターキー操作時に、フォーカスを次のセルに自動移動する
            Call SpdComm.ChangeInputmap(MainSpread)

            'クリックによるセル選択を無効化
            MainSpread.SelectionBlockOptions = SelectionBlockOptions.None

            '第１明細（単独明細）
            With spd1_Main

                'ＯＰ・列ヘッダー・行ヘッダーのリサイズを禁止
                .ReferenceStyle = ReferenceStyle.R1C1
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
                ' ReadOnly mode lets the user move around the sheet but not edit any cell,
                ' whatever CanEditAsNewRow says.
                .OperationMode = OperationMode.[ReadOnly]
                .RowHeader.Columns(-1).Resizable = False        '行ヘッダー部
                .Rows.Default.Height = 20                       '標準行高さを変更
                .Rows(-1).Resizable = False                     '列見出し行
                .ColumnHeader.Rows(-1).Resizable = False        '列ヘッダー部

                ' The sheet gets every column, hidden fields included, so their cells exist for
                ' binding. The next line then hides columns ColCnt_Dsp through ColCnt_All - 1.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False


                'シートビューの列表示設定
                '（段組前の最大列数分、配列を宣言する）
                ReDim blnColALLUse(m_SpdInfo.ColCnt_Dsp - 1)
                ' Each flag stands for one displayed column and starts False. Only columns marked
                ' True by a visible field stay shown.
                For i = 0 To blnColALLUse.Length - 1
                    blnColALLUse(i) = False
                Next
                ' The upper bound assumes CHECK_MK is the last displayed field. Hidden
                ' fields sit at column ColCnt_Dsp and above, past the end of blnColALLUse, so
                ' including them would index out of range.
                For i = 0 To fldId.CHECK_MK
                    With m_SpdInfo.Fld(i)
                        If .IsDisp = True Then
                            ' Marks every column a visible field spans. HIN_NM1 at Retu 1 with
                            ' ColSpan 2 marks columns 1 and 2.
                            For j = .Retu To .Retu + .ColSpan - 1
                                blnColALLUse(j) = True
                            Next
                        End If
                    End With
                Next
                For i = 0 To blnColALLUse.Length - 1
                    ' A column is hidden only if no visible field on either tier covers it. If
                    ' both SOUKO fields are off, column 3 is hidden.
                    If Not blnColALLUse(i) Then spd1_Main.Columns(i).Visible = False
                Next
            End With

            ' The normal path sets 0 here and again after the Try, so only an exception returns
            ' -255.
            lngRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Function
        End Try

        '終了処理
        lngRtn = 0

Exit_Function:
        SpdInitialize = lngRtn
        Exit Function
    End Function


#End Region

#Region "プロシージャ定義（サブプロシージャ）"

    '################################################################################################
    '機能：初期表示以外の画面モードに切り替える
    '第１引数：(I)画面モード
    '戻り値  ：--
    '################################################################################################
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim strErrMsg As String
        Dim ctl As Control

        '初期処理
        strErrMsg = ""

        ' The four modes differ as follows. InitErr hides every group. KeyInp shows only the key
        ' group, with its inputs enabled. RirekiDsp shows all groups, locks the key inputs, shows
        ' the history panel and enables F6. QuickDsp is like RirekiDsp but with the history panel
        ' hidden and F6 out of use.
        Try

            'パラメータのチェックは省略

            Select Case PI_Mode

                '################################################################################################
                Case MyMode.InitErr

                    ' After an initialisation error every group is both disabled and hidden, so
                    ' nothing on the form can take input.
                    grpKey.Enabled = False                                          '項目グループ
                    grpKey.Visible = False                                          '項目グループ
                    grpHd.Enabled = False                                           '項目グループ
                    grpHd.Visible = False                                           '項目グループ
                    grpBd.Enabled = False                                           '項目グループ
                    grpBd.Visible = False                                           '項目グループ
                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                    '################################################################################################
                Case MyMode.KeyInp

                    grpKey.Enabled = True                                           '項目グループ
                    grpKey.Visible = True                                           '項目グループ
                    ' The key group is enabled, but its inputs are switched one by one from the
                    ' root panel, so the inputs that SetChildCtrlEnabled recognises are toggled
                    ' while other controls in it keep their own state.
                    ctl = pnlKey : Call SetChildCtrlEnabled(ctl, True)  'キ項目パネル（ルートから個別に制御）
                    grpHd.Enabled = False                                           '項目グループ
                    grpHd.Visible = False                                           '項目グループ
                    grpBd.Enabled = False                                           '項目グループ
                    grpBd.Visible = False                                           '項目グループ
                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                    '################################################################################################
                Case MyMode.RirekiDsp

                    grpKey.Enabled = True                                           '項目グループ
                    grpKey.Visible = True                                           '項目グループ
                    ' The key inputs are locked while a record is displayed, so the record number
                    ' cannot change until F6 returns to key input.
                    ctl = pnlKey : Call SetChildCtrlEnabled(ctl, False) 'キ項目パネル（ルートから個別に制御）
                    grpHd.Enabled = True                                            '項目グループ
                    grpHd.Visible = True                                            '項目グループ
                    grpBd.Enabled = True                                            '項目グループ
                    grpBd.Visible = True
                    pnlRireki.Enabled = True                                        '履歴操作パネル
                    pnlRireki.Visible = True                                        '履歴操作パネル
                    lblMntPgId.Visible = True                                       '更新PG-ID
                    lblMntPcNm.Visible = True                                       '更新PC人

                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)            '取消

                    '################################################################################################
                Case MyMode.QuickDsp   '照会

                    grpKey.Enabled = True                                           '項目グループ
                    grpKey.Visible = True                                           '項目グループ
                    ctl = pnlKey : Call SetChildCtrlEnabled(ctl, False) 'キ項目パネル（ルートから個別に制御）
                    grpHd.Enabled = True                                            '項目グループ
                    grpHd.Visible = True                                            '項目グループ
                    grpBd.Enabled = True                                            '項目グループ
                    grpBd.Visible = True
                    pnlRireki.Enabled = False                                       '履歴操作パネル
                    pnlRireki.Visible = False                                       '履歴操作パネル
                    lblMntPgId.Visible = True                                       '更新PG-ID
                    lblMntPcNm.Visible = True                                       '更新PC人

                    'ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' An unknown mode changes no control. The message is shown at Exit_Sub.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & ControlChars.NewLine _
                              & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' This runs for every mode that reaches it, including one matched by Case Else, so
            ' m_Mode holds the requested value even when no control was changed.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Sub
        End Try
Exit_Sub:

        '終了処理
        If strErrMsg <> "" Then
            ' At most one message box appears per call, whether the message came from a bad mode
            ' or from an exception.
            MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    '################################################################################################
    '機能：コントロールコンテナに属する子コントロールの入力許可・禁止を切り替える
    '　　　（入力不可→色変更なし／入力不可→色変更）
    '第１引数：(I)コントロールコンテナ
    '第２引数：(I)子の入力可・不可(Enabled)
    '戻り値  ：--
    '################################################################################################
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim ctl As Control

        '初期処理
        '（なし）

        For Each ctl In PI_Container.Controls
            ' TypeName returns the runtime class name, so only controls whose class names are
            ' listed here are toggled. Derived classes with other names fall through and keep
            ' their state.
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    '入力許可・禁止制御

                    'すべてのコントロールを書き換えるのではなく、グレー表示とするものについては常時OFF
                    ctl.Enabled = PI_ChildEnabled

                ' Nested containers are searched recursively, but their own Enabled is left alone,
                ' so only the leaf inputs inside them change.
                Case "Panel", "GroupBox"
                    If ctl.HasChildren Then
                        Call SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                    End If
            End Select
        Next

Exit_Sub:

        '終了処理
        '（なし）

    End Sub

    '''################################################################################################
    '''機能：子コントロールのAllowDropの初期化をまとめて行う
    '''第１引数（複数設定可）：(I)コントロールコンテナ
    '''戻り値  ：--
    '################################################################################################
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim ctl As Control
        Dim i As Integer

        '初期処理
        '（なし）

        For i = 0 To PI_Container.Length - 1
            ' Unlike SetChildCtrlEnabled, this uses TypeOf, so classes derived from
            ' Ctl_GcColorText, Panel or GroupBox also match.
            For Each ctl In PI_Container(i).Controls
                '全てのコントロールは把握できないため、全ての子が存在するLoop対象コントロールはPanel/GroupBoxに限定する
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        ' Drop is allowed on the drop-down only when the control has at least one
                        ' side button and the first one is not NotShown. A text box with no side
                        ' buttons is left untouched.
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then
                            ' The ParamArray takes a single container here, so the recursion walks
                            ' nested panels and group boxes to any depth.
                            Call InitChildCtrlAllowDrop(ctl)
                        End If

                    ' Any other control type is skipped without change.
                    Case Else
                End Select
            Next
        Next

Exit_Function:

        '終了処理
        '（なし）

    End Sub


    '################################################################################################
    '機能：設定を表示する
    '　注：以下のプロシージャにより呼び出されている
    '　　　(1)Form load
    '　　　(2)各コントロールのEnterイベント
    '第１引数：(I)コントロール名称
    '第２引数：(I)行番号（スプレッド等の場合）
    '第３引数：(I)列番号（スプレッド等の場合）
    '戻り値  ：--
    '################################################################################################
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        '備考：ステータスバーは使用せず

        'ローカル定数
        '（なし）

        'ローカル変数
        '（なし）

        '初期処理
        lblSetumei.Text = ""

        ' The label is cleared before the match, so a control name that matches no case, or a case
        ' with no text such as btnF5 and btnF7, leaves it blank. The row and column arguments are
        ' not read here.
        Select Case PI_CtrlName
            Case txtDenNo.Name
                'キー部
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"

            ' Matching is done on the Name property of the spread, so one message covers every
            ' cell of it.
            Case MainSpread.Name
                '全体
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                '履歴選択
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"

            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"

            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"

            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name
                '共通：ファンクションボタン

            Case btnF6.Name
                ' The F6 text matches SubChangeMode, where F6 is usable only in RirekiDsp mode.
                lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name

            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                ' Of btnF8 to btnF12, only btnF12 sets text. The other Case lines match and leave
                ' the label blank.
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

End Sub

    '################################################################################################
    '機能：新規（１レコードごと）入力モードに遷移する
    '戻り値  ：--
    '################################################################################################
    Private Sub SubModeKeyInp()

        'ローカル定数
        '（なし）

        'ローカル変数
        Dim strErrMsg As String
        Dim ctlFocused As Control

        '初期処理
        strErrMsg = ""
        ctlFocused = Nothing

        ' Clears the key input and the product labels, picks txtDenNo for focus, and switches to
        ' KeyInp. Focus itself is applied at Exit_Sub, after the mode has enabled the key
        ' controls.
        Try

            '電票Noの表示部情報初期化
            With txtDenNo
                .Text = ""
                ' Resetting Modified lets later code tell whether the user has typed a new record
                ' number since the reset.
                .Modified = False                                   '未変更
            End With
            ' Resetting m_nDataNo to 0 drops the record position held before returning to key
            ' input.
            m_nDataNo = 0


            '品番Hのクリア
            lblKanseihinCd.Text = ""
            lblKanseihinNm.Text = ""

            ' Focus is only recorded here. Calling Focus before SubChangeMode enables pnlKey's
            ' inputs would act on a disabled control.
            ctlFocused = txtDenNo

            '生産更新履歴照会期入力モードに設定する
            Call SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & sf.GetMethod.Name
            GoTo Exit_Sub
        End Try
Exit_Sub:

        '終了処理
        Try
            ' Focus only succeeds on a visible control, so the form is shown first.
            Me.Show()
            ' If txtDenNo could not be enabled, focus moves to the next tab stop after pnlKey,
            ' searching nested controls and wrapping around.
            If ctlFocused IsNot Nothing AndAlso ctlFocused.Enabled Then
                ctlFocused.Focus()
            Else
                SelectNextControl(pnlKey, True, True, True, True)
                ActiveControl.Focus()
            End If
            ' Any failure in this block is swallowed, so a focus problem never stops the error
            ' message below from showing.
            ctlFocused = Nothing
        Catch ex As Exception
        End Try

        ' The message box appears after the form is shown and focus is set, so it opens over the
        ' reset key-input screen.
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

End Class
