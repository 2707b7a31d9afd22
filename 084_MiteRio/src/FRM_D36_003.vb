' Shows a locked grid listing the entries of g_SirBd.SirKesi from index 1 onward (SHA_DEN_NO,
' SHA_DEN_YMD, KESI_KIN), under labels filled from g_SirHd and g_SirBd, and moves to the entry at
' g_SirBd.ShaHitIdx_in_SirKesi. The constructor registers named cell styles on spd1 and builds the
' column layout in m_SpdInfo. Load then applies that layout to spd1_Main, restores the window
' placement from the ini file at gstrMyPgIniFullPath, fills the labels and writes the rows.
' FormClosing writes the placement back. The layout must be built before SpdInitialize runs,
' because the column count, hidden columns and styles all come from m_SpdInfo. The helper
' functions return 0 on success or -255 on failure and pass error text through a ByRef argument,
' which the callers show in a message box titled C_GAMEN_NAME.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread.CellType


Public Class FRM_D36_003

#Region " 変数宣言 "
    '-------------------------------------------------------------------------------
    '   定数宣言
    '-------------------------------------------------------------------------------
    Private Const C_GAMEN_NAME As String = "個別支払消込－消込履歴"

    '-------------------------------------------------------------------------------
    '   変数宣言
    '-------------------------------------------------------------------------------
    '-- Spread定義体 --
    Private m_SpdInfo As gtypSpdInfo

#End Region

#Region "構造体定義"
    ''' <summary>
    ''' スプレッドの項目列挙体
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum fldId
        ''' <summary>
        ''' Field ids double as indexes into m_SpdInfo.Fld and, through SetSpdInfo, as display
        ''' column numbers. Displayed fields fill 0 to Count_Dsp - 1, and SetSpdFromArray reads
        ''' Fld(0), Fld(1) and Fld(2) by position, so reordering these three changes which column
        ''' each value lands in.
        ''' </summary>
        SHA_DEN_NO = 0
        SHA_DEN_YMD = 1
        KESI_KIN = 2
        Count_Dsp = 3   '■0始まりのため項目数Count_Dspと要素番号Count_Dspとは重複してはいけない
        ''' <summary>
        ''' Hidden fields are numbered from Count_Dsp upward, so the first hidden field takes the
        ''' same value as Count_Dsp. Count_All is the total of displayed plus hidden fields and
        ''' sizes the Fld array.
        ''' </summary>
        Dummy = 3
        Count_All = 4
    End Enum
#End Region

#Region " 共通定数宣言 "
    ''' <summary>
    ''' スプレッドのスタイル名
    ''' </summary>
    ''' <remarks>（Namedstyle）</remarks>
    Private Const C_STYLENAME_CHK As String = "styChk"                                 'セルスタイル名：チェックボックス
    ''' <summary>
    ''' These names must match the styles registered in SpdMakeNamedStyle, because SetSpdInfo stores
    ''' them in CellStyleNm and SpdInitialize assigns them to columns by name. In this form only the
    ''' text, integer, date and amount styles are actually given to a column or to blank cells.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                                'セルスタイル名：テキスト
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"                         'セルスタイル名：テキスト（MID詰め）
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"                     'セルスタイル名：テキスト（RIGHT詰め）
    Private Const C_STYLENAME_YMD As String = "styYmd"                                  'セルスタイル名：日付（yyyy/MM/dd）
    Private Const C_STYLENAME_KIN As String = "styKin"                                  'セルスタイル名：金額
    Private Const C_STYLENAME_INTEGER As String = "styNum"                              'セルスタイル名：数値
    Private Const C_STYLENAME_SUR As String = "stySur"                                  'セルスタイル名：数量
    Private Const C_STYLENAME_JUR As String = "styJur"                                  'セルスタイル名：順序
    Private Const C_STYLENAME_TANKA As String = "styTanka"                              'セルスタイル名：単価
#End Region


#Region " フォーム処理 "
    '-------------------------------------------------------------------------------
    '//フォーム生成、破棄処理
    '-------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strRtn As String = ""    'メッセージ
        ' Styles must be registered before any column refers to them, so the layout is built only
        ' after SpdMakeNamedStyle succeeds.
        Try
            'スプレッドのスタイル作成
            If SpdMakeNamedStyle(strRtn) <> 0 Then
                ' Return inside the Try still runs the Finally block, so the error text from
                ' SpdMakeNamedStyle is shown and SetSpdInfo is skipped.
                Return
            End If
            'スプレッドの項目定義体の初期化
            SetSpdInfo(strRtn)
        Catch ex As Exception
            ' A fresh StackTrace taken here has this method as frame 0, so the message names the
            ' method that caught the exception, not the one that threw it. The same pattern is
            ' repeated in every Catch block of the form.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' This path runs on any failure, because both helpers put their error text in strRtn
            ' and the return value of SetSpdInfo is not checked separately.
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the form as aborted so a caller that checks DialogResult can tell that
                ' construction did not complete.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '//フォームロード時
    '-------------------------------------------------------------------------------
    Private Sub FRM_D36_003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' strBuf is reused for each ini value read below; each read is checked separately before
        ' its value is used.
        Dim strRtn As String = ""               'メッセージ
        Dim strBuf As String = ""               'iniファイルより読み込み用
        Dim actObject As Control = Nothing      '初期フォーカス設定時のオブジェクト
        ' blnSuccess stays False on every early Return and on any exception, and the Finally block
        ' uses it to hide pnl1.
        Dim blnSuccess As Boolean = False       '初期処理実行フラグ

        ' The grid must be configured from m_SpdInfo before SetSpdFromArray writes rows into it
        ' further down.
        Try
            'スプレッドの初期化
            If SpdInitialize(strRtn) <> 0 Then
                ' Exits through the Finally block, which hides pnl1 and shows strRtn.
                Return
            End If

            'Windowサイズ＆位置復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 AndAlso _
                IsNumeric(strBuf) Then
                ' The saved value is the numeric form of FormWindowState written by FormClosing. A
                ' saved Minimized state restores nothing, so the form keeps its default placement.
                ' Maximized restores only the state, and any other value restores the saved
                ' bounds.
                Select Case CInt(strBuf)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        ' Each bound is applied on its own, so a missing or non-numeric key leaves
                        ' just that dimension at its designer value.
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 AndAlso _
                            IsNumeric(strBuf) Then
                            Me.Left = CInt(strBuf)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 AndAlso _
                            IsNumeric(strBuf) Then
                            Me.Top = CInt(strBuf)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 AndAlso _
                            IsNumeric(strBuf) Then
                            Me.Width = CInt(strBuf)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 AndAlso _
                            IsNumeric(strBuf) Then
                            Me.Height = CInt(strBuf)
                        End If
                End Select
            Else
                ' With no usable saved state, the form is placed through COM09_LocateForm using
                ' the Right and Top positions.
                Call COM09_LocateForm(Me, COM09_PosH.Right, COM09_PosV.Top)
            End If

            With g_SirHd
                ' Both name parts are trimmed and joined with one space, so an empty second part
                ' leaves a trailing space.
                Me.lblSirskNm.Text = .SIRSK_NM1.Trim & " " & .SIRSK_NM2.Trim
            End With

            With g_SirBd
                Me.lblHin.Text = .HIN_CD.Trim & " " & .HIN_NM1.Trim
                ' SetNumericLabelText picks the number format by label name: quantity and unit
                ' price use the global display formats, and the other labels use whole-number
                ' grouping.
                Call SetNumericLabelText(Me.lblSirSur, .SUR)
                Call SetNumericLabelText(Me.lblSirTanka, .TANKA)
                Call SetNumericLabelText(Me.lblSirKin, .MeiKin)
                Me.lblSirKazeiRm.Text = .KAZEI_RM
                Call SetNumericLabelText(Me.lblSirZeirit, .ZEIRIT)
            End With
            ' The cumulative value is shown with the "#,##0" whole-number format and turns red
            ' when negative.
            Call SetNumericLabelText(Me.lblKesiRui, g_SirBd.KesiRui)

            'スプレッドのデータセット
            If SetSpdFromArray(strRtn) <> 0 Then
                Return
            End If

            ' Focus goes to the grid only after a full successful load; otherwise actObject stays
            ' Nothing and the Finally block picks a control itself.
            actObject = Me.spd1
            blnSuccess = True   '初期処理完了
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' On failure the whole working panel is disabled and hidden, leaving only the controls
            ' outside pnl1 usable.
            If blnSuccess = False Then
                With Me.pnl1
                    .Enabled = False
                    .Visible = False
                End With
            End If

            ' Show is called explicitly so that Focus works during Load. Focus and selection
            ' errors are swallowed so they cannot hide the error message that follows.
            Try
                Call Me.Show()  '--表示処理，初期フォーカス設定
                If Not actObject Is Nothing AndAlso actObject.Enabled Then
                    actObject.Focus()
                Else
                    ' Starting after pnlTitle, this selects the next tab stop, including nested
                    ' controls, and wraps around. If nothing is selected, ActiveControl is Nothing
                    ' and the next line throws into the empty Catch.
                    Call Me.SelectNextControl(Me.pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                actObject = Nothing
            Catch ex2 As Exception
                ' SelectNextControlに失敗するケースが有るので無視する
            End Try

            ' Show is called again so that the message box appears over a visible form.
            If strRtn <> "" Then
                Call Me.Show()
                MessageBox.Show(strRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '//フォーム有効化時
    '-------------------------------------------------------------------------------
    Private Sub FRM_D36_003_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged

        ' Disabling the form is the busy signal: it shows a wait cursor and starts the progress
        ' animation. Enabling it reverses both.
        If Me.Enabled = True Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Me.Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Me.Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '//キー押下時処理
    '-------------------------------------------------------------------------------
    Private Sub FRM_D36_003_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Escape closes the form only while btnCancel is enabled. The form receives this key while
        ' a child control has focus only if KeyPreview is set.
        Select Case e.KeyCode
            Case Keys.Escape    '閉じる(Esc)
                If btnCancel.Enabled Then
                    e.Handled = True
                    ' Focus moves to btnCancel before closing, so the grid or another control
                    ' loses focus first.
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    '//フォームクローズ時
    '-------------------------------------------------------------------------------
    Private Sub FRM_D36_003_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'Windowサイズ＆位置保存
        Try
            ' CStr on the enum writes its numeric value, which is the form Load expects from
            ' IsNumeric and CInt. When the form is maximized, the bounds saved here are the
            ' maximized ones, but Load ignores them for that state.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            ' Write errors are swallowed so that saving the placement can never block the form
            ' from closing.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region " イベント処理 "
    '-------------------------------------------------------------------------------
    '//閉じるボタンクリック時
    '-------------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Closing here goes through FormClosing, so the window placement is saved just as it is
        ' for Escape.
        Me.Close()

    End Sub

#End Region

#Region " 自作関数 "

    '-------------------------------------------------------------------------------
    '   スプレッドのスタイル登録
    '-------------------------------------------------------------------------------
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        '   戻り値    :  0    =  OK
        '             : -255  =  NG

        Dim WW_FuncRet As Integer = -255

        ' Styles are registered in a fixed order, and the first helper that returns non-zero ends
        ' the chain through Exit Try. The result then stays -255, the styles registered so far
        ' remain, and PO_ErrMsg holds whatever that helper wrote.
        Try
            '初期化
            PO_ErrMsg = ""

            '-- チェックボックスセル：スタイル作成
            If AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Every style in this method is registered on spd1, so this must run before
                ' SpdInitialize assigns the names to columns.
                Exit Try
            End If

            '-- テキストセル：スタイル作成
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' The text styles differ only in horizontal alignment (left, centre, right);
                ' length 255 and the other flag are the same for all three.
                Exit Try
            End If

            '-- テキストセル：スタイル作成（MID詰め）
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Any style whose registration fails leaves the columns that use it without that
                ' style, so all registrations must succeed before the layout is applied.
                Exit Try
            End If

            '-- テキストセル：スタイル作成（RIGHT詰め）
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' The right-aligned text style is the last plain text style; the remaining ones
                ' use date and numeric cell types.
                Exit Try
            End If

            '-- 日付セル：スタイル作成（yyyy / MM / dd）
            If AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.ShortDate, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' The numeric styles below use different bounds. The amount style allows
                ' ±99999999999 with 0 decimal places, and the integer style allows ±999999999.
                ' Quantity, order and unit price take their decimal places from the global gKeta
                ' values.
                Exit Try
            End If

            '-- 金額セル：スタイル作成
            If AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, _
                                    -99999999999, 99999999999, _
                                    True, PO_ErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                    LeadingZero.Yes) <> 0 Then Exit Try

            '-- 数値セル：スタイル作成
            If AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, _
                                    -999999999, 999999999, _
                                    False, PO_ErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                    LeadingZero.Yes) <> 0 Then Exit Try

            '-- 数量セル：スタイル作成
            If AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, _
                                    -9999999, 9999999, _
                                    True, PO_ErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                    LeadingZero.Yes) <> 0 Then Exit Try

            '-- 順序セル：スタイル作成
            If AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, _
                                    -9999999, 9999999, _
                                    True, PO_ErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                    LeadingZero.Yes) <> 0 Then Exit Try

            '-- 単価セル：スタイル作成
            If AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, _
                                    -999999999, 999999999, _
                                    True, PO_ErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                    LeadingZero.Yes) <> 0 Then Exit Try

            '（終了処理）
            WW_FuncRet = 0

        Catch ex As Exception
            ' The exception text replaces any message a helper had already written, and the result
            ' stays -255.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        ' 0 only when every style was registered; any Exit Try or exception leaves -255.
        Return WW_FuncRet

    End Function

    '-------------------------------------------------------------------------------
    '   スプレッドの項目情報の初期化
    '-------------------------------------------------------------------------------
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        '   戻り値    :  0    =  OK
        '             : -255  =  NG

        Dim WW_FuncRet As Integer = -255
        ' lngRow walks field ids, not sheet rows, despite its name.
        Dim lngRow As Integer
        ' lngCol tracks the next sheet column to give to a hidden field.
        Dim lngCol As Integer

        ' Displayed fields are laid out first, so that hidden fields can be placed after the last
        ' displayed column.
        Try
            '初期化
            PO_ErrMsg = ""

            '   スプレッドの項目数（定数定義）
            With m_SpdInfo
                ' One tier per record, so every field uses Dan 0.
                .DanSuu = 1                             'スプレッドの１レコードに対する段数
                ' Both column counts start at 0 and only grow, each to the largest end column seen
                ' in the loops below.
                .ColCnt_Dsp = 0                         'スプレッドの列数（画面表示用）
                .ColCnt_All = 0                         'スプレッドの列数（隠し項目を含む）
                .FldCnt_Dsp = fldId.Count_Dsp           'スプレッドの項目数（画面表示用）
                .FldCnt_All = fldId.Count_All           'スプレッドの項目数（隠し項目を含む）
                ' ReDim with Count_All - 1 gives indexes 0 to Count_All - 1, one slot per fldId
                ' value; here that is Fld(0) to Fld(3).
                ReDim .Fld(.FldCnt_All - 1)             'スプレッドの項目情報の定義

                '   スプレッドの空白セルに対するスタイル
                .BlankCellStyleNm = C_STYLENAME_TEXT
                ' Blank cells get the plain text style and an empty value.
                .BlankCellValue = ""
            End With

            '   スプレッドの項目情報の初期化
            For lngRow = CInt(fldId.SHA_DEN_NO) To CInt(fldId.Count_Dsp - 1)
                With m_SpdInfo.Fld(lngRow)
                    ' Initialize runs first, so any property not set below, such as ColSpan, keeps
                    ' the value Initialize gives it.
                    .Initialize()
                    ' The enum name becomes the internal field name, so renaming an enum member
                    ' changes Nm.
                    .Nm = CType(lngRow, fldId).ToString                         '項目内部名
                    .Dan = 0                                                    '項目を設定する段（0～）
                    ' Displayed fields are visible and reachable by the cursor; the hidden loop
                    ' below sets the opposite.
                    .IsDisp = True                                              '初期表示(固定)
                    .IsSkip = False                                             'カーソル移動可能(固定)
                    .CanEditAsNewRow = False                                    '新規行入力可能項目か否か

                    ' Every displayed fldId needs a case here. Adding an enum member without one
                    ' falls to Case Else, which sets PO_ErrMsg and leaves the result at -255.
                    Select Case lngRow
                        Case CInt(fldId.SHA_DEN_NO)
                            .Retu = CInt(fldId.SHA_DEN_NO)                      '項目の表示開始位置（列）
                            .CellStyleNm = C_STYLENAME_INTEGER                  'セルスタイル名（スタイルを設定しない場合、空文字）
                            .ValueAsNewRow = 0                                  '新規入力行に初期表示する値
                        Case CInt(fldId.SHA_DEN_YMD)
                            .Retu = CInt(fldId.SHA_DEN_YMD)                     '項目の表示開始位置（列）
                            .CellStyleNm = C_STYLENAME_YMD                      'セルスタイル名（スタイルを設定しない場合、空文字）
                            .ValueAsNewRow = ""                                 '新規入力行に初期表示する値
                        Case CInt(fldId.KESI_KIN)
                            .Retu = CInt(fldId.KESI_KIN)                        '項目の表示開始位置（列）
                            .CellStyleNm = C_STYLENAME_KIN                      'セルスタイル名（スタイルを設定しない場合、空文字）
                            .ValueAsNewRow = 0D                                 '新規入力行に初期表示する値
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' The displayed width becomes the furthest end column, Retu + ColSpan.
                    ' ColCnt_All is raised with it so that hidden columns always start after the
                    ' displayed ones.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan     'スプレッドの列数（画面表示用）
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan     'スプレッドの列数（隠し項目を含む）
                    End If

                    '   隠し項目に情報開始列が含まれている場合を想定し、スプレッドの列数（隠し項目を含む）を再設定する場合があるため、
                    '以降の設定は行わない。
                    '    差異業種区分の追加（隠し項目の情報開始列を動的に設定するため）
                End With
            Next

            '   隠し項目（画面表示に使用されない隠し項目）
            lngCol = m_SpdInfo.ColCnt_Dsp - 1
            ' lngCol starts one before ColCnt_Dsp and is incremented before use, so the first
            ' hidden field lands exactly at ColCnt_Dsp. For example, if the displayed columns end
            ' at 3, Dummy gets column 3 and ColCnt_All becomes 4.
            For lngRow = CInt(fldId.Count_Dsp) To CInt(fldId.Count_All - 1)
                lngCol += 1

                With m_SpdInfo.Fld(lngRow)
                    .Initialize()
                    .Nm = CType(lngRow, fldId).ToString         '項目内部名
                    .Retu = lngCol                              '項目の表示開始位置（列）
                    .Dan = 0                                    '項目を設定する段（0～）
                    ' Hidden fields are invisible and skipped by the cursor; SpdInitialize also
                    ' hides their columns by position.
                    .IsDisp = False                             '初期表示(非表示)
                    .IsSkip = True                              'カーソル移動可能(移動不可）
                    .CanEditAsNewRow = False                    '新規行入力可能項目か否か

                    Select Case lngRow
                        ' Dummy is the only hidden field; any other hidden id reaches Case Else
                        ' and fails the layout.
                        Case fldId.Dummy
                            .CellStyleNm = C_STYLENAME_INTEGER          'セルスタイル名（スタイルを設定しない場合、空文字）
                            .ValueAsNewRow = 0                          '新規入力行に初期表示する値
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' Hidden fields are one column wide, so the total column count is the last
                    ' hidden column plus one.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1    'スプレッドの列数（隠し項目を含む）
                    End If
                End With
            Next

            '（終了処理）
            WW_FuncRet = 0

        Catch ex As Exception
            ' An exception leaves m_SpdInfo partly filled and the result at -255.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        ' 0 only when every field matched a case; the constructor relies on PO_ErrMsg, not on this
        ' value, to detect failure.
        Return WW_FuncRet

    End Function


    '-------------------------------------------------------------------------------
    '   スプレッド関連初期化
    '-------------------------------------------------------------------------------
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        '   戻り値    :  0    =  OK
        '             : -255  =  NG

        Dim WW_FuncRet As Integer = -255

        ' Grid behaviour is set first, then the columns are sized and styled from m_SpdInfo, so
        ' SetSpdInfo must already have succeeded.
        Try
            '初期化
            PO_ErrMsg = ""

            '明細スプレッドの初期化
            '   基本設定
            Me.spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' The grid fills its container, and only single-cell selection is allowed; block
            ' selection is turned off below.
            Me.spd1.Dock = DockStyle.Fill
            Call SetFocusIndicator(Me.spd1)
            Call ChangeInputmap(Me.spd1)
            Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With Me.spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                ' Index -1 addresses all columns and rows in this Spread API, so no column, row,
                ' row-header column or column-header row can be resized.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False
                ' Every row added later, including those from SetSpdFromArray, starts at height
                ' 20.
                CType(.Rows.Default, FarPoint.Win.Spread.Row).Height = 20
                .Rows(-1).Resizable = False                             '行は拡張出来ない
                .ColumnHeader.Rows(-1).Resizable = False                '行は拡張出来ない

                '項目スタイル設定
                .ColumnCount = m_SpdInfo.ColCnt_All                     'スプレッドの列数（隠し項目を含む）
                ' Columns from ColCnt_Dsp to ColCnt_All - 1 hold hidden fields; here that is the
                ' single Dummy column.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
                ' Each field's style is applied to its start column only, using Retu, so any extra
                ' spanned columns keep the default style.
                For lngRow As Integer = 0 To m_SpdInfo.FldCnt_All - 1
                    With m_SpdInfo.Fld(lngRow)
                        Me.spd1_Main.Columns(.Retu).StyleName = .CellStyleNm

                        ' Only checkbox-styled columns are left editable. No field in this form
                        ' uses that style, so every column is locked.
                        If (.CellStyleNm = C_STYLENAME_CHK) Then
                            Me.spd1_Main.Columns(.Retu).Locked = False
                        Else
                            Me.spd1_Main.Columns(.Retu).Locked = True
                        End If
                    End With
                Next
            End With


            '（終了処理）
            WW_FuncRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return WW_FuncRet

    End Function

    '-------------------------------------------------------------------------------
    '   コンテナの子コントロールのEnabled値一括設定処理
    '-------------------------------------------------------------------------------
    Private Sub SetChildCtrlEnabled( _
        ByRef PI_Container As Control, _
        ByVal PI_ChildEnabled As Boolean)

        ' Each iteration of the loop reuses ParentCtrl for the child being visited.
        Dim ParentCtrl As Control
        Dim strTypeName As String

        ' Only direct children are visited here; deeper controls are reached through the recursion
        ' into Panel and GroupBox.
        For Each ParentCtrl In PI_Container.Controls
            ' Matching is by exact runtime type name, so a subclass with a different name is not
            ' affected.
            strTypeName = TypeName(ParentCtrl)
            Select Case strTypeName
                Case "Ctl_GcColorText", "Ctl_GcColorNum", _
                        "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                        "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio",
                        "Button"
                    ' Input controls and buttons take the new state, while the containers
                    ' themselves keep their own Enabled value.
                    ParentCtrl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If ParentCtrl.HasChildren Then
                        ' Recursion only goes into containers that have children, so empty panels
                        ' are skipped.
                        Call SetChildCtrlEnabled(ParentCtrl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '   子コントロール変更フラグ初期化メソッド（再帰処理）
    '-------------------------------------------------------------------------------
    Private Sub InitChildCtrlModified( _
        ByVal ParamArray PI_Container() As Control)

        ' ctrlName holds the runtime type name used to choose the matching cast.
        Dim ctrlName As String
        Dim parentCtrl As Control
        Dim i As Integer        'カウンタ

        ' Each container in the ParamArray is processed in turn, and all the direct children of
        ' each are checked.
        For i = 0 To PI_Container.Length - 1
            For Each parentCtrl In PI_Container(i).Controls
                ctrlName = TypeName(parentCtrl)
                Select Case ctrlName
                    Case "Ctl_GcColorText"
                        ' The type name check guarantees that DirectCast succeeds for each listed
                        ' type.
                        DirectCast(parentCtrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(parentCtrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(parentCtrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(parentCtrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(parentCtrl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If parentCtrl.HasChildren Then
                            ' The nested container is passed on its own as a single-element
                            ' ParamArray, so the recursion clears flags at any depth.
                            Call InitChildCtrlModified(parentCtrl)
                        End If
                End Select
            Next
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '   数値コントロールの表示処理
    '-------------------------------------------------------------------------------
    Private Sub SetNumericLabelText( _
        ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' A missing label is ignored, so callers can pass controls without checking them first.
        If PI_Label Is Nothing Then
            Exit Sub
        End If

        With PI_Label
            ' Colour is set before the text: negative numbers are red, and everything else,
            ' including non-numeric values, is black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' The text is cleared first, so a non-numeric or Nothing value leaves the label empty
            ' instead of keeping old text.
            .Text = ""
            If IsNumeric(PI_Value) Then
                ' The format is chosen by the label's Name. Only the quantity and unit-price
                ' labels use the global decimal formats.
                Select Case PI_Label.Name
                    Case Me.lblSirSur.Name
                        .Text = Format(CDec(PI_Value), gstrFmtSurSyosuDisp)
                    Case Me.lblSirTanka.Name
                        .Text = Format(CDec(PI_Value), gstrFmtTankaSyosuDisp)
                    Case Else
                        ' Whole-number grouping rounds any fraction away; for example, 1234567.8
                        ' is shown as "1,234,568".
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If
        End With

    End Sub

    '-------------------------------------------------------------------------------
    '   スプレッドに支払伝票情報をセット
    '-------------------------------------------------------------------------------
    Private Function SetSpdFromArray(ByRef PO_ErrMsg As String) As Integer
        '   戻り値    :  0    =  OK
        '             : -255  =  NG

        Dim WW_FuncRet As Integer = -255
        ' intRow is the number of grid rows, one less than the number of SirKesi elements.
        Dim intRow As Integer       'スプレッドの行数

        ' Any exception, including a SirKesi array that is Nothing, ends in the Catch block with
        ' the result -255.
        Try
            '初期化
            PO_ErrMsg = ""

            With spd1_Main
                ' Rows are cleared first, so a reload never leaves entries from an earlier call.
                .RowCount = 0
            End With

            ' Element 0 is never shown, so fewer than two elements means no rows. That case counts
            ' as success and skips the focus step below.
            If g_SirBd.SirKesi.Length < 2 Then
                WW_FuncRet = 0
                Exit Try
            End If

            '明細の列数分データセット
            With Me.spd1_Main
                '行数設定
                intRow = g_SirBd.SirKesi.Length - 1
                ' Element i goes to grid row i - 1; for example, a Length of 4 gives 3 rows filled
                ' from elements 1 to 3.
                .RowCount = intRow

                '編集可能に変更
                For lngRow As Integer = 0 To m_SpdInfo.FldCnt_All - 1
                    ' Each field's column is given, for all rows, a genmCellState value built from
                    ' its CanEditAsNewRow and IsSkip flags.
                    Call SpdComm.SetCellState(Me.spd1_Main, _
                                                0, m_SpdInfo.Fld(lngRow).Retu, _
                                                Me.spd1_Main.RowCount - 1, m_SpdInfo.Fld(lngRow).Retu, _
                                                CType(CInt(m_SpdInfo.Fld(lngRow).CanEditAsNewRow) * 1 _
                                                Or CInt(Not m_SpdInfo.Fld(lngRow).IsSkip) * 2, SpdComm.genmCellState))
                Next

                With m_SpdInfo
                    ' Fld(0) to Fld(2) are read by position and must follow the fldId order
                    ' SHA_DEN_NO, SHA_DEN_YMD, KESI_KIN; the hidden Dummy column receives no
                    ' value.
                    For lngRow As Integer = 1 To g_SirBd.SirKesi.Length - 1
                        '   支払伝票No
                        SetCellValue_Integer(Me.spd1_Main, lngRow - 1, .Fld(0).Retu, _
                                                g_SirBd.SirKesi(lngRow).SHA_DEN_NO, False)
                        '   支払日
                        SetCellValue_Date(Me.spd1_Main, lngRow - 1, .Fld(1).Retu, _
                                                g_SirBd.SirKesi(lngRow).SHA_DEN_YMD, False)
                        '   消込額
                        SetCellValue_Decimal(Me.spd1_Main, lngRow - 1, .Fld(2).Retu, _
                                                g_SirBd.SirKesi(lngRow).KESI_KIN, False)
                    Next lngRow
                End With
            End With

            ' The active cell is first set to the first unfrozen cell and scrolled into view; only
            ' then does it move to the target row.
            If spd1_Main.RowCount > 0 Then
                '先頭行の先頭列へ移動と、スクロールバー補正
                With Me.spd1
                    Dim intActiveRowIndex As Integer = 0
                    Dim intActiveColIndex As Integer = 0
                    Dim shtBuf As FarPoint.Win.Spread.SheetView
                    shtBuf = .ActiveSheet
                    If shtBuf.FrozenRowCount > 0 Then
                        intActiveRowIndex = shtBuf.FrozenRowCount
                    End If
                    If shtBuf.FrozenColumnCount > 0 Then
                        intActiveColIndex = shtBuf.FrozenColumnCount
                    End If
                    ' With no frozen rows or columns, this is cell 0,0.
                    shtBuf.SetActiveCell(intActiveRowIndex, intActiveColIndex)

                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With

                With Me.spd1
                    'フォーカスを該当行へ遷移
                    .ActiveSheet.SetActiveCell(g_SirBd.ShaHitIdx_in_SirKesi - 1, Me.m_SpdInfo.Fld(fldId.KESI_KIN).Retu)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            '（終了処理）
            WW_FuncRet = 0

        Catch ex As Exception
            ' Rows already written stay in the grid when an exception occurs; Load then hides pnl1
            ' because the result is -255.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        ' Returns 0 both when rows were loaded and when there were none to load.
        Return WW_FuncRet

    End Function

#End Region

End Class
