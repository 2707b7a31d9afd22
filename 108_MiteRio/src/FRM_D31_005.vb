' Shows the per-tax-rate totals from g_TotalByZeirit in a spreadsheet, one row per entry, and lets
' the user edit only the lump-sum tax amounts; on OK the edited amounts are written back into
' g_TotalByZeirit. The constructor builds the named cell styles and the field layout in m_SpdInfo.
' Load then sets up the sheet, chooses which amount columns to show from the cash/credit flag and
' the tax mode, and fills the rows. While editing, a single numeric editor is laid over the
' current cell. ShowEditor, SetEditor and EditorUpdateFromCell open it, and HideEditor and
' CellUpdateFromEditor commit it, all sharing m_curRow, m_curCol and m_curEditor. Each commit
' recomputes m_nOverFlow and the row's editable cells, and SubOkSyori checks that total before
' writing back.
Option Strict On
Option Explicit On
Option Infer Off

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

''' <summary>
''' The caller reads the outcome from DialogResult: OK after a successful write-back, Abort if
''' construction failed. Edited amounts reach the caller only through the entries of g_TotalByZeirit
''' that SubOkSyori updates.
''' </summary>
Public Class FRM_D31_005

#Region " 定数定義 "

    Private Const C_GAMEN_NAME As String = "仕入入力－伝票税 入力画面"  '実行時のメッセージに表示する画面名称

    ''' <summary>
    ''' SpdMakeNamedStyle registers cell styles on spd1 under these names, and SetSpdInfo assigns
    ''' them to fields by the same names, so a renamed constant changes both places together.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

#End Region

    Private Enum bgKickType
        Empty
        Mst_NoWait  'マスタ取得(待ちなし)
        Sokuden    '速報
    End Enum

    'スプレッドのカラム見出し（列）
    Private Enum fldId
        ''' <summary>
        ''' Visible fields, in sheet-column order: SetSpdInfo places them in columns 0 to 7 in
        ''' exactly this order, and SpdInitialize indexes spd1_Main.Columns directly by these
        ''' members, so each member's value must equal its column.
        ''' </summary>
        KAZEI_RM
        ZEIRIT
        Genkin_ZEIOFF
        GENKIN_IKKATUZEI

        Kake_ZEIOFF
        KAIK_IKKATUZEI
        Syokeihi_ZEIOFF
        MIHA_IKKATUZEI
        ''' <summary>
        ''' Count_Dsp equals the number of visible members, 8, and is also the first index used for
        ''' hidden fields.
        ''' </summary>
        Count_Dsp

        'ここから↓画面表示されない項目
        KAZEI_CD = Count_Dsp
        Count_All
    End Enum

    ''' <summary>
    ''' Built once by SetSpdInfo in the constructor and read by almost every grid routine. Fld is
    ''' indexed by fldId, and each entry's Retu is its sheet column and Dan its row offset inside a
    ''' record of DanSuu sheet rows.
    ''' </summary>
    Private m_SpdInfo As gtypSpdInfo  '選択したスプレッド項目の情報

    ''' <summary>
    ''' A value of -1 means there is no current cell; SetEditor returns without choosing an editor
    ''' while either position is negative. ShowEditor sets both.
    ''' </summary>
    Private m_curRow As Integer = -1   'スプレッドのカレントセルの行位置
    Private m_curCol As Integer = -1   'スプレッドのカレントセルの列位置
    ''' <summary>
    ''' Nothing whenever no overlay editor is active. CellUpdateFromEditor, HideEditor,
    ''' EditorUpdateFromCell, ResizeEditor and the scroll handlers all do nothing in that case.
    ''' </summary>
    Private m_curEditor As Control = Nothing    'スプレッドの上に現在表示（使用）中のエディタコントロール
    ''' <summary>
    ''' Set by spd1_MouseDown and cleared by EnterCell, LeaveCell and spd1_Enter, so spd1_Enter can
    ''' tell an entry that began with a mouse press from one made by keyboard or focus movement.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False    'スプレッドにマウスダウンしたか
    ''' <summary>
    ''' Running total of lump-sum taxes, tested against ±99,999,999,999 before OK writes back.
    ''' SetSpdFromList seeds it and CellUpdateFromEditor recomputes it.
    ''' </summary>
    Private m_nOverFlow As Decimal = 0

    ''' <summary>
    ''' Tax mode from the caller. DenUti makes SetSpdFromList load the tax-included amounts and
    ''' SpdInitialize use tax-included labels, and it keeps every lump-sum tax cell read-only in
    ''' SpdSetCellState_OneLine.
    ''' </summary>
    Private m_TaxProcFl As genmTaxProcFl
    ''' <summary>
    ''' Cash shows only the cash column pair, and SubOkSyori then writes only IKKATUZEI. Any other
    ''' value shows the payable pair, and the unpaid pair too when the option allows it, and OK then
    ''' writes both and stores their sum in IKKATUZEI.
    ''' </summary>
    Private m_GenkakeFl As genmGenKakeFl

#Region " コンストラクタ "

    ''' <summary>
    ''' Work that needs no visible form happens here, before Load. SpdInitialize and SetSpdFromList
    ''' in Load both depend on the m_SpdInfo layout that SetSpdInfo fills. Any failure is shown at
    ''' once and sets DialogResult to Abort for the caller to test.
    ''' </summary>
    Public Sub New(ByVal PI_TaxProcFl As genmTaxProcFl, ByVal PI_GenkakeFl As genmGenKakeFl)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim sErrMsg As String = ""

        Try

            m_TaxProcFl = PI_TaxProcFl
            m_GenkakeFl = PI_GenkakeFl

            SetNrmCtlProperty()

            ' A style failure stops construction before the field layout is built; the helper's
            ' message is already in sErrMsg, so the Finally block reports it.
            If SpdMakeNamedStyle(sErrMsg) <> 0 Then Exit Sub

            SetSpdInfo(sErrMsg)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running now, so the message ends with this
            ' form's type name and the method name; every handler below builds its error text the
            ' same way.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            ' A non-empty sErrMsg is the single failure signal here, whether it came from a caught
            ' exception or from a step that returned non-zero.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Finishes setup in a fixed order: shortcuts, sheet configuration, centering on screen, then
    ''' the data rows. Each step returns non-zero and fills sErrMsg on failure, and the first
    ''' failure skips the rest.
    ''' </summary>
    Private Sub FRM_D31_005_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim sErrMsg As String = ""
        Dim ctlToFocus As Control = Nothing
        ' Becomes True only when SetSpdFromList has finished. Otherwise the Finally block disables
        ' btnOk, and F5 also checks btnOk.Enabled, so a partly loaded grid cannot be written back.
        Dim bSetSpdFromList_end As Boolean = False

        Try

            If SetShortcutsAll(sErrMsg) <> 0 Then Exit Sub

            If SpdInitialize(sErrMsg) <> 0 Then Exit Sub

            Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center)

            If SetSpdFromList(sErrMsg) <> 0 Then Exit Sub
            bSetSpdFromList_end = True

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally

            'データ不整合(フォームのOKボタンが Enabled = True でロードされた場合)の対策
            If Not bSetSpdFromList_end Then btnOk.Enabled = False
            '対策ここまで

            Try
                ' The form is shown before any error box so that the message appears over a
                ' visible dialog; exceptions from Show or Focus are swallowed.
                Me.Show()

                If ctlToFocus IsNot Nothing AndAlso ctlToFocus.Enabled Then ctlToFocus.Focus()
                ctlToFocus = Nothing

            Catch ex As Exception
                'Show、Focusで例外が発生してもユーザーへの通知は行わない
            End Try

            If sErrMsg <> "" Then
                '初期処理に失敗した場合は、メッセージを表示する
                Me.Show()
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Form-level keys: Escape closes and F5 confirms, each only while its button is enabled.
    ''' Nothing happens while a combo list is open or while the form is disabled, which SubOkSyori
    ''' does during its work, so F5 cannot start a second run.
    ''' </summary>
    Private Sub FRM_D31_005_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'コンボのドロップダウンリストが表示されている場合は処理を行わない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        'キーボード操作が可能な状態か
        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode

            'ESCキー
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    ' Focus goes to the button first so the active editor gives up focus before
                    ' the form closes.
                    btnCancel.Focus()
                    Me.Close()
                End If

                'F5:OK(確定)
            Case Keys.F5
                If btnOk.Enabled Then
                    e.Handled = True
                    ' Moving focus off the grid first gives leave handlers such as pnlBd_Spd_Leave
                    ' the chance to commit the editor's value before SubOkSyori reads the cells.
                    btnOk.Focus()
                    SubOkSyori()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Saves the window state, stored as its numeric enum value, and the position and size to the
    ''' program's ini file under this form's name. A failed write is ignored and does not cancel
    ''' closing.
    ''' </summary>
    Private Sub FRM_D31_005_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Catch ex As Exception
            'エラーが発生しても何もしない
        End Try

    End Sub

#Region " 初期処理 "

    ''' <summary>
    ''' Called with no containers, so the ParamArray is empty and InitChildCtrlAllowDrop's outer
    ''' loop runs zero times from here.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        InitChildCtrlAllowDrop()

    End Sub

    ''' <summary>
    ''' Registers every named style the layout can refer to, ten in all, on spd1. The steps run in
    ''' order and stop at the first one that returns non-zero, which leaves RtnInt at -255 and the
    ''' helper's message in PO_ErrMsg. A return of 0 means all ten were added.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' The money style allows whole numbers from -99,999,999,999 to 99,999,999,999. This is
            ' the same range SetEditor gives the numeric editor and the same bounds tested on
            ' m_nOverFlow.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            ' The integer style allows ±999,999,999 with no decimals; the tax-rate field ZEIRIT
            ' uses it.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            ' Decimal places for these three styles come from program-wide settings rather than
            ' from constants in this form.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            RtnInt = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Fills m_SpdInfo.Fld from fldId. Visible fields get fixed columns and styles, and hidden
    ''' fields are placed to the right of the last visible column. ColCnt_Dsp ends as the largest
    ''' Retu+ColSpan among visible fields, and ColCnt_All also covers hidden ones. For example, if
    ''' each ColSpan is 1, Retu 7 gives ColCnt_Dsp 8, KAZEI_CD then gets Retu 8, and ColCnt_All
    ''' becomes 9.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                ' One sheet row per record. The record-start formula used elsewhere, m_curRow -
                ' (m_curRow Mod DanSuu), therefore gives the current row itself; for row 3 it is 3
                ' - 0 = 3.
                .DanSuu = 1
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                .FldCnt_Dsp = fldId.Count_Dsp
                .FldCnt_All = fldId.Count_All
                ' One entry per fldId index from 0 to Count_All - 1, so 9 entries.
                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                'スプレッド項目（列）情報（各々 -->）

                'スプレッドに表示する項目情報
                For ii As Integer = 0 To fldId.Count_Dsp - 1
                    With .Fld(ii)
                        .Initialize()
                        ' Nm holds the enum member's name as text, for example "ZEIRIT" for index
                        ' 1.
                        .Nm = CType(ii, fldId).ToString
                        .IsDisp = True  '表示

                        .IsSkip = False 'スキップしない
                        .CanEditAsNewRow = False
                    End With

                    Select Case ii
                        Case fldId.KAZEI_RM
                            With .Fld(ii)
                                .Retu = 0
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "" 'セットしない
                            End With
                        Case fldId.ZEIRIT
                            With .Fld(ii)
                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        Case fldId.Genkin_ZEIOFF
                            With .Fld(ii)
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        Case fldId.GENKIN_IKKATUZEI
                            With .Fld(ii)
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        Case fldId.Kake_ZEIOFF
                            With .Fld(ii)
                                .Retu = 4
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        Case fldId.KAIK_IKKATUZEI
                            With .Fld(ii)
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        Case fldId.Syokeihi_ZEIOFF
                            With .Fld(ii)
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        Case fldId.MIHA_IKKATUZEI
                            With .Fld(ii)
                                .Retu = 7
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D  'セットしない
                            End With

                        ' Reached only if a visible fldId member has no case here. The layout is
                        ' then rejected with RtnInt still -255 and a message naming the mismatch.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & ControlChars.CrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    'ColCnt_Dsp、ColCnt_All 初期設定（→スプレッドの列数で必要最大数を設定）
                    If (.Fld(ii).Retu + .Fld(ii).ColSpan) > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Fld(ii).Retu + .Fld(ii).ColSpan
                        m_SpdInfo.ColCnt_All = .Fld(ii).Retu + .Fld(ii).ColSpan
                    End If
                Next

                Dim intColIdx_All As Integer = m_SpdInfo.ColCnt_Dsp   'スプレッドの列数
                Dim intRowIdx As Integer = -1
                ' intRowIdx starts at -1, so the first hidden field gets Dan 0 and Retu
                ' ColCnt_Dsp. Each later field resets intRowIdx to 0 and moves one column to the
                ' right. With KAZEI_CD alone, the loop runs once and places it at column 8, row
                ' offset 0.
                For ii As Integer = fldId.Count_Dsp To fldId.Count_All - 1  '非表示項目

                    intRowIdx += 1
                    If intRowIdx > 0 Then
                        intRowIdx = 0
                        intColIdx_All += 1
                    End If

                    With .Fld(ii)
                        .Initialize()
                        .Nm = CType(ii, fldId).ToString
                        .Retu = intColIdx_All
                        .Dan = intRowIdx

                        .IsDisp = False  '非表示
                        .IsSkip = True  'スキップ
                        .CanEditAsNewRow = False
                    End With

                    Select Case ii
                        Case fldId.KAZEI_CD
                            With .Fld(ii)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = "" 'セットしない
                            End With

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & ControlChars.CrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' Hidden fields occupy one column each, so ColCnt_All grows to the last hidden
                    ' Retu + 1.
                    If .Fld(ii).Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Fld(ii).Retu + 1
                    End If
                Next
            End With

            RtnInt = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Sets spd1 up for single-cell selection and editing through one overlay editor. It also
    ''' decides which amount columns are visible and how they are labelled, from gunyMIHARAI_OPTION,
    ''' m_GenkakeFl and m_TaxProcFl.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Sheet tabs are never shown, and the sheet fills its parent.
            spd1.TabStripPolicy = TabStripPolicy.Never
            spd1.Dock = DockStyle.Fill

            'フォーカスインジケータ設定
            SpdComm.SetFocusIndicator(spd1)
            'キーマップ設定
            SpdComm.ChangeInputmap(spd1)
            'スプレッド 選択単位のデフォルト値
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                .OperationMode = OperationMode.Normal

                ' Index -1 addresses all columns (and all rows below), so the user cannot resize
                ' any of them.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False
                '　高さのデフォルト値を設定
                .Rows.Default.Height = 20

                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '列数初期設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                ' Columns from ColCnt_Dsp onward, here only column 8 holding KAZEI_CD, are hidden
                ' but still read by SubOkSyori to match rows back to list entries.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                ' With the option on, cash shows only the cash pair, while credit shows both the
                ' payable and the unpaid pairs, with prefixed labels. Labels say tax-included
                ' amount and included tax under DenUti, and tax-excluded amount and tax otherwise.
                If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then

                    If m_GenkakeFl = genmGenKakeFl.Cash Then
                        '現金
                        spd1_Main.Columns(fldId.Genkin_ZEIOFF).Visible = True
                        spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Visible = True
                        spd1_Main.Columns(fldId.Kake_ZEIOFF).Visible = False
                        spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Visible = False
                        spd1_Main.Columns(fldId.Syokeihi_ZEIOFF).Visible = False
                        spd1_Main.Columns(fldId.MIHA_IKKATUZEI).Visible = False
                        If m_TaxProcFl = genmTaxProcFl.DenUti Then
                            '内税
                            spd1_Main.Columns(fldId.Genkin_ZEIOFF).Label = "(現金)税込金額"
                            spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Label = "(現金)内消費税"
                        Else
                            '外税・税抜
                            spd1_Main.Columns(fldId.Genkin_ZEIOFF).Label = "(現金)税抜金額"
                            spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Label = "(現金)消費税"
                        End If
                    Else
                        '掛け
                        spd1_Main.Columns(fldId.Genkin_ZEIOFF).Visible = False
                        spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Visible = False
                        spd1_Main.Columns(fldId.Kake_ZEIOFF).Visible = True
                        spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Visible = True
                        spd1_Main.Columns(fldId.Syokeihi_ZEIOFF).Visible = True
                        spd1_Main.Columns(fldId.MIHA_IKKATUZEI).Visible = True
                        If m_TaxProcFl = genmTaxProcFl.DenUti Then
                            '内税
                            spd1_Main.Columns(fldId.Kake_ZEIOFF).Label = "(買掛)税込金額"
                            spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Label = "(買掛)内消費税"
                            spd1_Main.Columns(fldId.Syokeihi_ZEIOFF).Label = "(未払)税込金額"
                            spd1_Main.Columns(fldId.MIHA_IKKATUZEI).Label = "(未払)内消費税"
                        Else
                            '外税・税抜
                            spd1_Main.Columns(fldId.Kake_ZEIOFF).Label = "(買掛)税抜金額"
                            spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Label = "(買掛)消費税"
                            spd1_Main.Columns(fldId.Syokeihi_ZEIOFF).Label = "(未払)税抜金額"
                            spd1_Main.Columns(fldId.MIHA_IKKATUZEI).Label = "(未払)消費税"
                        End If
                    End If

                Else

                    ' With the option off, the unpaid pair is hidden in both cases and the
                    ' remaining labels carry no prefix.
                    spd1_Main.Columns(fldId.Syokeihi_ZEIOFF).Visible = False
                    spd1_Main.Columns(fldId.MIHA_IKKATUZEI).Visible = False
                    If m_GenkakeFl = genmGenKakeFl.Cash Then
                        '現金
                        spd1_Main.Columns(fldId.Genkin_ZEIOFF).Visible = True
                        spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Visible = True
                        spd1_Main.Columns(fldId.Kake_ZEIOFF).Visible = False
                        spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Visible = False
                        If m_TaxProcFl = genmTaxProcFl.DenUti Then
                            '内税
                            spd1_Main.Columns(fldId.Genkin_ZEIOFF).Label = "税込金額"
                            spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Label = "内消費税"
                        Else
                            '外税・税抜
                            spd1_Main.Columns(fldId.Genkin_ZEIOFF).Label = "税抜金額"
                            spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Label = "消費税"
                        End If
                    Else
                        '掛け
                        spd1_Main.Columns(fldId.Genkin_ZEIOFF).Visible = False
                        spd1_Main.Columns(fldId.GENKIN_IKKATUZEI).Visible = False
                        spd1_Main.Columns(fldId.Kake_ZEIOFF).Visible = True
                        spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Visible = True
                        If m_TaxProcFl = genmTaxProcFl.DenUti Then
                            '内税
                            spd1_Main.Columns(fldId.Kake_ZEIOFF).Label = "税込金額"
                            spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Label = "内消費税"
                        Else
                            '外税・税抜
                            spd1_Main.Columns(fldId.Kake_ZEIOFF).Label = "税抜金額"
                            spd1_Main.Columns(fldId.KAIK_IKKATUZEI).Label = "消費税"
                        End If
                    End If

                End If

            End With

            '値を表示する項目を特定
            Dim blnUseColFlg() As Boolean = New Boolean(m_SpdInfo.ColCnt_Dsp - 1) {}
            ' A column stays visible only if some displayed field spans it. This pass only ever
            ' hides columns and never re-shows those hidden above. Because every visible field has
            ' IsDisp True, it hides only columns that no field covers.
            For ii As Integer = 0 To blnUseColFlg.Length - 1
                blnUseColFlg(ii) = False
            Next

            For ii As Integer = 0 To fldId.Count_Dsp - 1
                With m_SpdInfo.Fld(ii)
                    If .IsDisp Then
                        ' A field with ColSpan n marks its columns Retu to Retu+n-1 as used.
                        For jj As Integer = .Retu To .Retu + .ColSpan - 1
                            blnUseColFlg(jj) = True
                        Next
                    End If
                End With
            Next

            '値を表示しないカラムは非表示
            For ii As Integer = 0 To blnUseColFlg.Length - 1
                If blnUseColFlg(ii) = False Then
                    spd1_Main.Columns(ii).Visible = False
                End If
            Next

            RtnInt = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Walks the given containers and recurses into Panel and GroupBox children. It turns on
    ''' AllowDrop for the drop-down of each Ctl_GcColorText whose first side button is shown, and
    ''' leaves every other control type unchanged.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        For ii As Integer = 0 To PI_Container.Length - 1

            For Each objEdit As Control In PI_Container(ii).Controls

                Select Case True
                    Case TypeOf objEdit Is Ctl_GcColorText
                        With DirectCast(objEdit, Ctl_GcColorText)
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With

                    Case TypeOf objEdit Is Panel OrElse TypeOf objEdit Is GroupBox
                        If objEdit.HasChildren Then
                            'ドラッグアンドドロップを許可⇒プロパティ AllowDropに Trueを設定してないとドロップしたものが入力できない
                            InitChildCtrlAllowDrop(objEdit)
                        End If

                End Select
            Next

        Next

    End Sub

#End Region

#Region " オブジェクトControlEvents "

    ''' <summary>
    ''' The drop-down is always cancelled, and the event is replayed as an F4 keydown to the handler
    ''' of the editor that raised it, chosen by control name.
    ''' </summary>
    Private Sub txtEditor_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening, txtEditorStr_Cd.DropDownOpening

        'ドロップダウンは表示しない
        e.Cancel = True

        'F4キーとして各エディタのキー処理に渡す
        Dim e2 As KeyEventArgs
        e2 = New KeyEventArgs(Keys.F4)
        Select Case DirectCast(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, e2)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, e2)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, e2)
        End Select


    End Sub


    '----------------------
    '入力Editor GotFocus時処理
    '----------------------
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) _
    Handles txtEditorStr_Nm.GotFocus _
    , txtEditorStr_Cd.GotFocus _
    , txtEditorNum.GotFocus _
    , cboEditor_SeibiTnkM.GotFocus

        ' A date editor that holds a value gets the two characters from index 4 selected, so
        ' typing replaces them straight away. Other editor types keep their default selection.
        If TypeOf sender Is Ctl_GcColorDate Then
            '日付Editor
            With DirectCast(sender, Ctl_GcColorDate)
                '年月日のTextBox　初期Focus時に月にFocus
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    '２桁なのでイッキに選択すること
                    .SelectionLength = 2
                End If
            End With
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Used by the combo editor. Keys are passed to grid navigation unless the combo's list is open
    ''' or the key was already handled, for example by the shortcut component.
    ''' </summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_SeibiTnkM.KeyDown

        Dim blnRtn As Boolean

        'コンボのドロップダウンリストが表示されている場合は処理を行わない
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        '処理済みのキーイベント(VB)
        '※GcShortcutコントロールにて処理されたときも同じ
        If e.Handled Then Exit Sub

        blnRtn = FncItiranKeyDown(sender, e)

    End Sub

    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick
        Dim curSpdFldIdx As Integer = CInt(txtEditorStr_Cd.Tag)
    End Sub
    ''' <summary>
    ''' Reads whether the cell behind this editor is editable, then passes any key not yet handled
    ''' to FncItiranKeyDown for grid navigation.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

        Dim blnRtn As Boolean
        Dim sErrMsg As String = ""
        Dim sName As String = txtEditorStr_Cd.Text
        Dim row As Integer
        Dim col As Integer
        Dim flg_CanEdit As Boolean = False
        Try

            ' The record's first sheet row; with DanSuu 1 this is m_curRow itself.
            row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Tag holds the fldId index that SetEditor stored, so Fld(Tag) gives the Dan and Retu
            ' of the cell being edited.
            flg_CanEdit = SpdComm.GetCellState_Editable(Me.spd1_Main, row + m_SpdInfo.Fld(CInt(txtEditorStr_Cd.Tag)).Dan, m_SpdInfo.Fld(CInt(txtEditorStr_Cd.Tag)).Retu)

            Select Case e.KeyCode

                Case Keys.F3
                    col = CInt(txtEditorStr_Cd.Tag)

                Case Keys.F4, Keys.Space
                    col = CInt(txtEditorStr_Cd.Tag)

                Case Keys.Enter

                    If flg_CanEdit = True Then
                        col = CInt(txtEditorStr_Cd.Tag)
                    End If

            End Select

            If e.Handled = False Then
                'txtEditor_KeyDown
                blnRtn = FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' An ideographic (full-width) space is swallowed, so no character is inserted, and is handled
    ''' as a Space keydown instead.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim e2 As KeyEventArgs = New KeyEventArgs(Keys.Space)
            txtEditorStr_Cd_KeyDown(sender, e2)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the code editor: it reads the cell's editable state from the Tag field, then
    ''' lets unhandled keys move through the grid. Ctrl+F alone is tested for a row of at least
    ''' DanSuu, that is, any record but the first.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown

        Dim blnRtn As Boolean
        Dim sErrMsg As String = ""

        Try
            Dim row As Integer
            Dim col As Integer
            Dim flg_CanEdit As Boolean

            row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            flg_CanEdit = SpdComm.GetCellState_Editable(Me.spd1_Main, row + m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag)).Dan, m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag)).Retu)

            Select Case e.KeyCode

                Case Keys.F3
                    col = CInt(txtEditorStr_Nm.Tag)

                Case Keys.F4, Keys.Space
                    col = CInt(txtEditorStr_Nm.Tag)

                Case Keys.Enter
                    col = CInt(txtEditorStr_Nm.Tag)

                Case Keys.Delete, Keys.Back
                    col = CInt(txtEditorStr_Nm.Tag)

                Case Keys.F
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If row >= m_SpdInfo.DanSuu Then
                            col = CInt(txtEditorStr_Nm.Tag)
                        End If
                    End If

            End Select

            If e.Handled = False Then
                'txtEditor_KeyDown
                blnRtn = FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Also bound to KeyDownArrow, so arrow presses the editor raises separately reach the same
    ''' navigation path through FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDownArrow, txtEditorNum.KeyDown

        Dim blnRtn As Boolean
        Dim sErrMsg As String = ""

        Try
            Dim row As Integer
            Dim col As Integer

            row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode

                ' Only for the payable and unpaid lump-sum tax fields: deleting the whole value
                ' resets ValueSign to NoControl, undoing any sign setting EditorUpdateFromCell
                ' made. The cash field is not listed.
                Case Keys.Delete, Keys.Back
                    With txtEditorNum
                        ' SelectedText equals Text only when the whole value is selected, so a
                        ' partial delete leaves the sign setting as it is.
                        If .SelectedText = .Text Then
                            Select Case CInt(txtEditorNum.Tag)
                                Case fldId.KAIK_IKKATUZEI, fldId.MIHA_IKKATUZEI
                                    If .ValueSign <> ValueSignControl.NoControl Then .ValueSign = ValueSignControl.NoControl
                            End Select
                        End If
                    End With

                ' A plus key on the same two fields also resets ValueSign to NoControl.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        Select Case CInt(txtEditorNum.Tag)
                            Case fldId.KAIK_IKKATUZEI, fldId.MIHA_IKKATUZEI
                                If .ValueSign <> ValueSignControl.NoControl Then .ValueSign = ValueSignControl.NoControl
                        End Select
                    End With

                Case Keys.F4, Keys.Space
                    col = CInt(txtEditorNum.Tag)

                Case Keys.F3
                    col = CInt(txtEditorNum.Tag)

            End Select

            If e.Handled = False Then
                'txtEditor_KeyDown
                blnRtn = FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' An ideographic space is swallowed and toggles the combo's list open or closed instead of
    ''' typing a character.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_SeibiTnkM.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True
            With DirectCast(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

#End Region

#Region " スプレッドControlEvents "


    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spd1.ButtonClicked

        Dim curSpdFldIdx_f As Integer
        Dim curSpdFldIdx_ff As Integer

        GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, curSpdFldIdx_f, curSpdFldIdx_ff)

    End Sub

    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellClick

        Dim sErrMsg As String = ""

        Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged
    End Sub

    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter

        '前回スプレッド上にカーソルキーのみで移動した場合に
        ' spd1_EnterCell →　spd1_Enter →spd1_Main_CellClick と処理が発生する
        '前回spd1_EnterCell処理中にエディタの表示処理が行われるが、この段階では通常カーソルは
        'スプレッドの上にあるので spd1_Main_CellClick で2度呼ばれることはない

        '一方でエディタ上にカーソルがある状態で、ちょうど次にフォーカスが移ろうとしていた
        '入力可能なセルにマウスでクリックされた場合に spd1_Enter→ spd1_Main_CellClick と処理が発生する
        'spd1_EnterCell時にエディタにフォーカスがある場合はエディタを再表示しない
        'したがって、ここでカレントセルへフォーカスを移しエディタの再表示を行う

        '前回処理がマウスによる spd1_Main_CellClick の場合は、エディタにフォーカス移動するとEditor_GotFocusが発生するので
        '現在処理もしたの処理を行い(フォーカスは移動済みなので特に処理は必要ない)、それで m_SpdMouseDownFlg.は初期化される
        'したがってここでは処理不要
        If Not m_SpdMouseDownFlg Then
            ' Only reached when the sheet was entered without a mouse press. The editor kept for
            ' the current cell gets focus back if it is visible and enabled.
            If m_curEditor IsNot Nothing Then
                '（前回処理がマウスクリックによるものでない場合）
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    m_curEditor.Focus()
                End If
            End If
        End If
        ' Cleared on every entry so the next Enter is judged afresh.
        m_SpdMouseDownFlg = False

    End Sub

    ''' <summary>
    ''' Each cell entry replaces the editor with the one for the new cell and gives it focus. Cells
    ''' without an editor leave m_curEditor Nothing.
    ''' </summary>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell

        '-- 行追加(SpdAddNewRow)があるので NewRowエラーにはならない

        'フラグ初期化
        m_SpdMouseDownFlg = False

        'クリックされたセルに対応するエディタを表示する
        ShowEditor(e.Row, e.Column, True, False)

    End Sub

    ''' <summary>
    ''' Keys pressed on the sheet itself follow the same navigation rules as keys pressed in an
    ''' editor.
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Leaving a cell commits the editor's value to the cell, hides the editor and returns focus to
    ''' spd1, in that order, through HideEditor.
    ''' </summary>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell

        'フラグ初期化
        m_SpdMouseDownFlg = False
        'カレントセルのエディタを閉じセルを更新する
        HideEditor()

    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll, so the editor is repositioned only when it sits over a
    ''' scrolling column.
    ''' </summary>
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spd1.LeftChange
        '-- 行追加(SpdAddNewRow)があるので NewRowエラーにはならない

        'スクロールして左端が移動したときは、
        '編集中のセルが左端に隠れていても
        'エディタがスプレッドから外に出ないようにしている

        If m_curEditor Is Nothing Then Exit Sub
        If m_curCol >= spd1_Main.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' The flag is raised before EnterCell or Enter runs for the same click.
    ''' </summary>
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown

        'フラグセット
        m_SpdMouseDownFlg = True

    End Sub

    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles spd1.TopChange
        '-- 行追加(SpdAddNewRow)があるので NewRowエラーにはならない

        'スクロールして上端が移動したときは、
        '編集中のセルが上端に隠れていても
        'エディタがスプレッドから外に出ないようにしている

        If m_curEditor Is Nothing Then Exit Sub

        ' Same rule for rows: only an editor below the frozen rows moves with vertical scrolling.
        If m_curRow >= spd1_Main.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

#End Region

#Region " パネル、コントロール移動系（GotFocus、Leave等） "

    Private Sub pnlBd_Spd_Enter(sender As Object, e As EventArgs) Handles pnlBd_Spd.Enter

        'Spd上のエディタ使用時の処理はpnlBd_Spd_Leaveで行うため、本イベントでは行わない

        '本イベントでは特に何もしない

    End Sub

    ''' <summary>
    ''' Commits the editor's value without hiding it. m_curEditor stays set, so spd1_Enter can give
    ''' that editor focus again when the grid is re-entered.
    ''' </summary>
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave

        'このパネル上のコントロールから、他のコントロールへのカーソル移動の場合もまずこのパネルからフォーカスが外れる

        'カレントセルのエディタの内容をデータに反映
        CellUpdateFromEditor(ActiveControl)

    End Sub


#End Region


#Region " その他のイベント処理 "

#End Region

#Region " スプレッドOperationMode.Normal時のエディタ制御 "

    ''' <summary>
    ''' The order matters. The active cell is set first, SetEditor picks the editor for it,
    ''' EditorUpdateFromCell loads the cell value while the editor is still hidden, and only then is
    ''' the editor sized, shown and raised above the sheet. Cells without an editor end with
    ''' m_curEditor Nothing and are shown by the sheet alone.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                           Optional ByVal PI_EditorFocus As Boolean = True, _
                           Optional ByVal PI_AutoSansyo As Boolean = False)
        'カレントセルの行/列位置を記憶し、対応するエディタを表示する
        '（カレントセルに対応するエディタがない場合はHide）

        Dim sErrMsg As String = ""

        Try

            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Cleared first so that an early exit in SetEditor cannot leave the previous cell's
            ' editor active.
            m_curEditor = Nothing

            'スプレッド上でのカレントセル設定(他のコントロールへのカーソル移動の場合はアクティブでないことがある)
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Scrolls only as far as needed to bring the active cell into view.
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            'カレントセルに対応するエディタ選択
            SetEditor()

            'エディタを表示しない場合は終了
            If m_curEditor Is Nothing Then Exit Sub

            'エディタにデータを転記
            'スプレッドのプロパティを確認し適切な編集モードを設定する
            EditorUpdateFromCell()

            ResizeEditor()
            m_curEditor.Show()
            m_curEditor.BringToFront()

            ' SetSpdFromList passes False at load time so the initial positioning does not pull
            ' focus into the grid.
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only the three lump-sum tax fields get an editor, and only while their cell is editable,
    ''' which SpdSetCellState_OneLine decides. Every other field, and every locked cell, leaves
    ''' m_curEditor Nothing.
    ''' </summary>
    Private Sub SetEditor()
        '現在のセルを編集するのに適切なエディタコントロールを選択する

        Dim sErrMsg As String = ""
        Dim curSpdFldIdx_f As Integer
        Dim curSpdFldIdx_ff As Integer
        Dim flg_CanEdit As Boolean = False

        Try

            m_curEditor = Nothing
            'スプレッド上でのカレントセル設定(他のコントロールへのカーソル移動の場合はアクティブでないことがある)
            If m_curRow < 0 OrElse m_curCol < 0 Then Exit Sub

            ' The first output is used as the fldId of the field at the current row and column;
            ' the Select below branches on it.
            GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, curSpdFldIdx_f, curSpdFldIdx_ff)
            flg_CanEdit = SpdComm.GetCellState_Editable(Me.spd1_Main, m_curRow, m_curCol)

            Select Case curSpdFldIdx_f

                Case fldId.GENKIN_IKKATUZEI, fldId.KAIK_IKKATUZEI, fldId.MIHA_IKKATUZEI

                    '金額、数量等
                    If flg_CanEdit Then
                        With txtEditorNum
                            ' The editor's bounds match the money style's ±99,999,999,999 range,
                            ' so an accepted value also fits the cell.
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            ' The side button is hidden and the editor is made writable each time,
                            ' because the same control instance is reused for every editable cell.
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.KAZEI_RM
                Case fldId.ZEIRIT
                Case fldId.Genkin_ZEIOFF
            End Select

            If m_curEditor Is txtEditorStr_Cd Or m_curEditor Is txtEditorStr_Nm Then
                With DirectCast(m_curEditor, Ctl_GcColorText)
                    If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                        .DropDown.AllowDrop = True
                    End If
                End With
            End If


            ' The field index travels with the editor in Tag; CellUpdateFromEditor and the key
            ' handlers read it back to find the target cell.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Tag = curSpdFldIdx_f
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current cell into whichever editor type is active and resets Modified.
    ''' CellUpdateFromEditor then writes back only if the user changes something after this point.
    ''' </summary>
    Private Sub EditorUpdateFromCell()
        '現在のセルの内容をエディタに転記
        '（スプレッドのプロパティを確認し適切な編集モードを設定する）

        Dim sErrMsg As String = ""
        Dim curSpdFldIdx_f As Integer
        Dim curSpdFldIdx_ff As Integer

        Dim sigCtrl As ValueSignControl = ValueSignControl.NoControl
        Dim nvalue As Decimal

        Try

            If m_curEditor Is Nothing Then Exit Sub

            GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, curSpdFldIdx_f, curSpdFldIdx_ff)

            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    nvalue = SpdComm.GetCellValue_Decimal(Me.spd1_Main, m_curRow, m_curCol)
                    Select Case curSpdFldIdx_f

                        Case fldId.GENKIN_IKKATUZEI, fldId.KAIK_IKKATUZEI, fldId.MIHA_IKKATUZEI
                            If nvalue = -1D AndAlso nvalue <= 0D Then

                                sigCtrl = ValueSignControl.Negative
                            Else

                                sigCtrl = ValueSignControl.NoControl
                            End If

                    End Select

                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = sigCtrl
                        .Value = nvalue
                        .Modified = False
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorCombo
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lays the editor over the current cell. A button fills the cell rectangle exactly, and any
    ''' other editor is inset by 2 pixels on each side. For a rectangle at (100, 40) sized 120×20, a
    ''' text editor goes to (102, 42) at 116×16.
    ''' </summary>
    Private Sub ResizeEditor()
        'カレントセルに併せてエディタのサイズを変える

        Dim sRect As Rectangle = Nothing

        sRect = New System.Drawing.Rectangle

        If m_curEditor IsNot Nothing Then

            sRect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            If TypeOf m_curEditor Is Button Then
                With m_curEditor
                    .Width = sRect.Width
                    .Height = sRect.Height
                    .Left = sRect.Left
                    .Top = sRect.Top
                End With
            Else
                With m_curEditor
                    .Width = sRect.Width - 4
                    .Height = sRect.Height - 4
                    .Left = sRect.Left + 2
                    .Top = sRect.Top + 2
                End With
            End If

        End If

    End Sub

    ''' <summary>
    ''' After the commit and hide, m_curEditor is cleared, so later calls to CellUpdateFromEditor,
    ''' for example from pnlBd_Spd_Leave, do nothing until ShowEditor opens another editor. With
    ''' PI_SpdFocus False, focus is left where it is.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim sErrMsg As String = ""

        Try

            If m_curEditor Is Nothing Then Exit Sub

            CellUpdateFromEditor()
            'セルへの書き込みが終了してからエディタを移動
            'さもないとスプレッドのセルへの書き込みでエラーが出る
            m_curEditor.Hide()
            If PI_SpdFocus Then spd1.Focus()
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the numeric editor's value into the field named by its Tag in the current record, but
    ''' only when the editor reports Modified. It then re-sums that field's column over all records
    ''' into m_nOverFlow. autoSyoukei is handed to SetCellValue_Decimal and tested afterwards; when
    ''' it is True, the total is range-checked and the row's editable states are re-derived.
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        Dim sErrMsg As String = ""
        Dim intSpdFldIdx As Integer = -1
        Dim intRowStt As Integer
        Dim blnModifyFlg As Boolean = False
        Dim ZeiOffVal As Decimal = 0
        Dim autoSyoukei As Boolean = False

        Try

            If m_curEditor Is Nothing Then Exit Sub

            ' Start row of the record being edited; adding a field's Dan gives that field's sheet
            ' row.
            intRowStt = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            If IsNumeric(m_curEditor.Tag) Then intSpdFldIdx = CInt(m_curEditor.Tag)

            ' Without a numeric Tag the target column is unknown, so nothing is written and a
            ' message is shown instead.
            If intSpdFldIdx = -1 Then
                sErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & ControlChars.CrLf & _
                          "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        blnModifyFlg = .Modified
                        Trim(.Text)
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        blnModifyFlg = .Modified
                        Dim d1 As Nullable(Of Decimal) = .Value
                        ' An editor with no value makes d1.Value throw. The catch below turns that
                        ' into a message, and the cell is not written.
                        ZeiOffVal = d1.Value
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        blnModifyFlg = .Modified
                        Dim d1 As Nullable(Of Date) = .Value
                        If d1.HasValue Then Trim(.Text)
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        blnModifyFlg = .Modified
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim intIDX As Integer = .SelectedIndex
                            If intIDX >= 0 Then
                                Dim str1 As String = CStr(.SelectedItem.Tag)
                                Dim str2 As String = .SelectedItem.Text
                            End If
                        Else
                            Trim(.Text)
                        End If
                    End With
            End Select

            ' An unchanged editor writes nothing and leaves m_nOverFlow as it was.
            If blnModifyFlg = False Then Exit Sub

            ' Each branch writes its own column and re-sums only that column. m_nOverFlow
            ' therefore reflects whichever lump-sum column was edited last; for example, rows
            ' holding 1,000 and 2,500 give 3,500.
            Select Case intSpdFldIdx
                Case fldId.GENKIN_IKKATUZEI
                    With m_SpdInfo.Fld(fldId.GENKIN_IKKATUZEI)
                        SpdComm.SetCellValue_Decimal(spd1_Main, intRowStt + .Dan, .Retu, ZeiOffVal, autoSyoukei)
                    End With
                    m_nOverFlow = 0

                    ' Visits the first sheet row of every record, from 0 to RowCount - DanSuu in
                    ' steps of DanSuu. With DanSuu 1 and 3 rows this reads rows 0, 1 and 2. Each
                    ' row's lump-sum tax is summed into m_nOverFlow, the figure SubOkSyori tests
                    ' before writing back.
                    For ix As Integer = 0 To spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu
                        Dim dblIkatuZei As Decimal = 0
                        With m_SpdInfo.Fld(fldId.GENKIN_IKKATUZEI)
                            dblIkatuZei = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ix + .Dan, .Retu)
                            m_nOverFlow += dblIkatuZei
                        End With

                    Next

                    If autoSyoukei Then
                        If -99999999999D > m_nOverFlow OrElse m_nOverFlow > 99999999999D Then
                            sErrMsg = "消費税の自動計算でオーバーフローしました。" & ControlChars.CrLf &
                                "消費税を再入力して下さい。"
                            Exit Sub
                        End If
                    End If
                Case fldId.KAIK_IKKATUZEI
                    With m_SpdInfo.Fld(fldId.KAIK_IKKATUZEI)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, intRowStt + .Dan, .Retu, ZeiOffVal, autoSyoukei)
                    End With
                    ' Same recomputation as the cash branch, over the payable lump-sum column.
                    m_nOverFlow = 0

                    For ix As Integer = 0 To spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu
                        Dim dblIkatuZei As Decimal = 0
                        With m_SpdInfo.Fld(fldId.KAIK_IKKATUZEI)
                            dblIkatuZei = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ix + .Dan, .Retu)
                            m_nOverFlow += dblIkatuZei
                        End With

                    Next

                    If autoSyoukei Then
                        If -99999999999D > m_nOverFlow OrElse m_nOverFlow > 99999999999D Then
                            sErrMsg = "消費税の自動計算でオーバーフローしました。" & ControlChars.CrLf &
                                "消費税を再入力して下さい。"
                            Exit Sub
                        End If
                    End If
                Case fldId.MIHA_IKKATUZEI
                    With m_SpdInfo.Fld(fldId.MIHA_IKKATUZEI)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, intRowStt + .Dan, .Retu, ZeiOffVal, autoSyoukei)
                    End With
                    ' Same recomputation again, over the unpaid lump-sum column.
                    m_nOverFlow = 0

                    For ix As Integer = 0 To spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu
                        Dim dblIkatuZei As Decimal = 0
                        With m_SpdInfo.Fld(fldId.MIHA_IKKATUZEI)
                            dblIkatuZei = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ix + .Dan, .Retu)
                            m_nOverFlow += dblIkatuZei
                        End With

                    Next

                    If autoSyoukei Then
                        If -99999999999D > m_nOverFlow OrElse m_nOverFlow > 99999999999D Then
                            sErrMsg = "消費税の自動計算でオーバーフローしました。" & ControlChars.CrLf &
                                "消費税を再入力して下さい。"
                            Exit Sub
                        End If
                    End If
                ' Any Tag other than the three lump-sum tax fields is reported as an unknown
                ' field, and nothing further happens.
                Case Else
                    sErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & ControlChars.CrLf & _
                              "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select

            ' Reached only after the range check above has passed. The record's editable states
            ' are then recalculated from its current amounts and rate.
            If autoSyoukei Then
                SpdSetCellState_OneLine(intRowStt)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one record at PI_RowPos through SpdComm2, using the layout in m_SpdInfo and a top
    ''' border style, then renumbers the row headers so numbering stays consecutive.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)

        Dim sErrMsg As String = ""

        Try

            SpdComm2.AddNewRow(m_SpdInfo, _
                                Me.spd1_Main, _
                                PI_RowPos, _
                                SpdComm2.cellBorderType.Meisai_Top, _
                                "*")

            SpdReNumber()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Locks every cell of the record except the lump-sum tax cells. Each of those is editable only
    ''' when the mode is not DenUti, its matching base amount is non-zero and the rate is non-zero.
    ''' Outside DenUti, rate 10 with a cash amount of 5,000 leaves GENKIN_IKKATUZEI editable, while
    ''' a rate or amount of 0 locks it.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        '１行を対象に各セルの状態を設定する

        Dim sErrMsg As String = ""
        Dim intTaxRit As Integer = 0
        Dim dblZeiOff As Decimal = 0
        Dim dblZeiOff_Kake As Decimal = 0
        Dim dblZeiOff_Syokeihi As Decimal = 0

        Try

            With m_SpdInfo

                With .Fld(fldId.ZEIRIT)
                    ' The rate is read as an integer, matching the integer style of its column.
                    intTaxRit = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(fldId.Genkin_ZEIOFF)
                    dblZeiOff = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(fldId.Kake_ZEIOFF)
                    dblZeiOff_Kake = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(fldId.Syokeihi_ZEIOFF)
                    dblZeiOff_Syokeihi = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                'スキップ状態等に書き換える
                With .Fld(fldId.KAZEI_RM)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                With .Fld(fldId.ZEIRIT)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                With .Fld(fldId.Genkin_ZEIOFF)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                With .Fld(fldId.GENKIN_IKKATUZEI)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, m_TaxProcFl <> genmTaxProcFl.DenUti AndAlso dblZeiOff <> 0D AndAlso intTaxRit <> 0)
                End With

                With .Fld(fldId.Kake_ZEIOFF)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                With .Fld(fldId.KAIK_IKKATUZEI)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, m_TaxProcFl <> genmTaxProcFl.DenUti AndAlso dblZeiOff_Kake <> 0D AndAlso intTaxRit <> 0)
                End With

                With .Fld(fldId.Syokeihi_ZEIOFF)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                With .Fld(fldId.MIHA_IKKATUZEI)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Dan, .Retu, m_TaxProcFl <> genmTaxProcFl.DenUti AndAlso dblZeiOff_Syokeihi <> 0D AndAlso intTaxRit <> 0)
                End With
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Numbers the row headers 1, 2, 3 and so on by record, writing only to each record's first
    ''' sheet row. With DanSuu 1 and three rows, the headers of rows 0, 1 and 2 become 1, 2 and 3.
    ''' </summary>
    Private Sub SpdReNumber()
        Dim sErrMsg As String = ""

        Dim intColCnt As Integer = 0

        Try
            For ix As Integer = 0 To spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                With m_SpdInfo.Fld(fldId.KAZEI_RM)
                    intColCnt = intColCnt + 1
                    spd1_Main.RowHeader.Cells(ix, 0).Value = intColCnt
                End With

            Next

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Takes over Tab and Enter before the default dialog handling. For the button named btnEditor,
    ''' keys go to FncItiranKeyDown first, and only unhandled ones fall through, with Tab moving to
    ''' the control after spd1. Returning True marks a key as consumed, and every other key goes to
    ''' the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        Dim e As KeyEventArgs
        e = New KeyEventArgs(keyData)

        If TypeOf Me.ActiveControl Is Button Then
            If DirectCast(Me.ActiveControl, Button).Name = "btnEditor" Then

                If FncItiranKeyDown(Me.ActiveControl, e) = False Then
                    If keyData = Keys.Tab Then
                        ' Arguments: start from spd1, go forward, stop only at tab stops, include
                        ' nested controls, and wrap at the end.
                        Me.SelectNextControl(spd1, True, True, True, True)
                    Else
                        Return MyBase.ProcessDialogKey(keyData)
                    End If
                End If

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else

            ' Characters 4 to 9 of the name are tested, so "txtEditorNum" and
            ' "cboEditor_SeibiTnkM" both match "Editor". Tab then jumps past spd1, and Enter goes
            ' to that editor's KeyDown handler so it can move to the next cell.
            If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
                Select Case keyData
                    Case Keys.Tab
                        'エディタ上で以下のキーを押した場合は通常（KeyPreview = True の）キー操作
                        Me.SelectNextControl(spd1, True, True, True, True)
                    Case Keys.Enter
                        Select Case Me.ActiveControl.Name
                            Case "cboEditor_SeibiTnkM"
                                txtEditor_KeyDown(Me.ActiveControl, e)
                            Case "txtEditorNum"
                                txtEditorNum_KeyDown(Me.ActiveControl, e)
                            Case "txtEditorStr_Nm"
                                txtEditorStr_Nm_KeyDown(Me.ActiveControl, e)
                        End Select

                    Case Else
                        Return MyBase.ProcessDialogKey(keyData)
                End Select
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        End If

        Return True

    End Function

#Region "キーイベント操作"

    ''' <summary>
    ''' スプレッド上での項目一覧操作関連のキー操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns>キーを処理した時、True</returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
                            As Boolean
        Dim sErrMsg As String = ""
        Dim row As Integer
        Dim col As Integer

        Try

            'コンボのドロップダウンリストが表示されている場合は処理を行わない
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            ' Each navigation key follows the same sequence. It finds the target with
            ' SearchNextCell and stops if that is the current cell. Otherwise it marks the key
            ' handled, commits and hides the current editor, moves the active cell, and shows the
            ' new cell's editor. A held Ctrl, Alt or Shift leaves the key unhandled.
            Select Case e.KeyCode

                Case Keys.Return
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Select
                    ' Enter commits before searching, so the value is already in the cell even
                    ' when no next editable cell exists and the editor stays open.
                    CellUpdateFromEditor()
                    SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, row, col)
                    If row = m_curRow AndAlso col = m_curCol Then Exit Try
                    e.Handled = True

                    HideEditor()
                    spd1_Main.SetActiveCell(row, col)
                    ShowEditor(row, col, True, True)

                Case Keys.Up
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Select
                    ' Up on the first row and Down on the last row return before any search.
                    If m_curRow = 0 Then Exit Try
                    SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Up, row, col)
                    If row = m_curRow AndAlso col = m_curCol Then Exit Try
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(row, col)
                    ShowEditor(row, col, True, False)

                Case Keys.Down
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Select
                    If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
                    SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Down, row, col)
                    If row = m_curRow AndAlso col = m_curCol Then Exit Try
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(row, col)
                    ShowEditor(row, col)

                Case Keys.Left
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Select
                    ' Left leaves the editor only when the caret is at the very start with nothing
                    ' selected, or when the editor is read-only. Otherwise the key stays inside
                    ' the text.
                    If m_curCol = 0 Then Exit Try
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With DirectCast(sender, GcTextBox)
                            If .ReadOnly = True OrElse (.SelectionStart = 0 And .SelectionLength = 0) Then

                                '行の端でカーソルキーを押した場合は隣のフィールドに移動してよい。
                            Else

                                'KeyDownイベントが発生したタイミングで、まだフィールドフォーカスは移動しない。
                                Exit Try

                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With DirectCast(sender, GcNumber)
                            If .ReadOnly = False AndAlso (.SelectionStart = 0 And .SelectionLength = 0) = False Then
                                'KeyDownイベントが発生したタイミングで、まだフィールドフォーカスは移動しない。
                                Exit Try
                            End If
                        End With
                    End If
                    SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Left, row, col)
                    If row = m_curRow AndAlso col = m_curCol Then Exit Try
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(row, col)
                    ShowEditor(row, col, True, False)

                Case Keys.Right
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Select
                    ' Right stops at the last visible column, ColCnt_Dsp - 1, which is column 7.
                    ' In a text box holding "123", it leaves only when SelectionStart is 3 with no
                    ' selection.
                    If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With DirectCast(sender, GcTextBox)
                            If .ReadOnly = True OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                '行の端でカーソルキーを押した場合は隣のフィールドに移動してよい。
                            Else
                                'KeyDownイベントが発生したタイミングで、まだフィールドフォーカスは移動しない。
                                Exit Try
                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With DirectCast(sender, GcNumber)
                            If .ReadOnly = False AndAlso (.SelectionStart = .Text.Length And .SelectionLength = 0) = False Then
                                'KeyDownイベントが発生したタイミングで、まだフィールドフォーカスは移動しない。
                                Exit Try
                            End If
                        End With
                    End If
                    SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Right, row, col)
                    If row = m_curRow AndAlso col = m_curCol Then Exit Try
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(row, col)
                    ShowEditor(row, col)
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The caller learns whether the key was consumed; ProcessDialogKey uses this to decide
        ' whether default handling still applies.
        Return e.Handled

    End Function

#End Region

    ''' <summary>
    ''' Rebuilds the sheet from g_TotalByZeirit. Entries whose KAZEI_RM is blank after trimming are
    ''' skipped, and every other entry becomes one record. Amount columns take the tax-included
    ''' figures (KIN, Kake_KIN, Syokeihi_KIN) under DenUti and the tax-excluded figures otherwise,
    ''' and lump-sum taxes are copied as stored.
    ''' </summary>
    Private Function SetSpdFromList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Clearing the rows first means a repeat call does not append to old rows.
            spd1_Main.RowCount = 0

            'スプレッドにデータを設定
            Dim idx_zei As Integer = 0
            With m_SpdInfo
                For ix As Integer = 0 To g_TotalByZeirit.Count - 1
                    If g_TotalByZeirit(ix).KAZEI_RM.Trim <> "" Then

                        SpdAddNewRow(spd1_Main.RowCount)

                        SpdReNumber()

                        ' Skipped entries do not advance idx_zei. If entry 1 is blank, entries 0
                        ' and 2 land in rows 0 and 1.
                        Dim designRt As Integer = idx_zei * .DanSuu

                        '課税区分
                        With .Fld(fldId.KAZEI_RM)
                            SpdComm.SetCellValue_String(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).KAZEI_RM, False)
                        End With
                        '税率
                        With .Fld(fldId.ZEIRIT)
                            SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).ZEIRIT, False)
                        End With
                        '消費税
                        With .Fld(fldId.Genkin_ZEIOFF)
                            If m_TaxProcFl = genmTaxProcFl.DenUti Then
                                SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).KIN, False)
                            Else
                                SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).ZEIOFF, False)
                            End If
                        End With
                        '一括消費税
                        With .Fld(fldId.GENKIN_IKKATUZEI)
                            SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).IKKATUZEI, False)
                        End With

                        '消費税 掛け
                        With .Fld(fldId.Kake_ZEIOFF)
                            If m_TaxProcFl = genmTaxProcFl.DenUti Then
                                SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).Kake_KIN, False)
                            Else
                                SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).Kake_ZEIOFF, False)
                            End If
                        End With
                        '一括消費税　掛け
                        With .Fld(fldId.KAIK_IKKATUZEI)
                            SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).Kake_IKKATUZEI, False)
                        End With

                        '消費税 未払
                        With .Fld(fldId.Syokeihi_ZEIOFF)
                            If m_TaxProcFl = genmTaxProcFl.DenUti Then
                                SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).Syokeihi_KIN, False)
                            Else
                                SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).Syokeihi_ZEIOFF, False)
                            End If
                        End With
                        '一括消費税 未払
                        With .Fld(fldId.MIHA_IKKATUZEI)
                            SpdComm.SetCellValue_Decimal(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).Syokeihi_IKKATUZEI, False)
                        End With

                        ' The hidden tax code is stored alongside each record so that SubOkSyori
                        ' can match the row back to its list entry.
                        With .Fld(fldId.KAZEI_CD)
                            SpdComm.SetCellValue_String(spd1_Main, designRt + .Dan, .Retu, g_TotalByZeirit(ix).KAZEI_CD, False)
                        End With

                        ' Only the cash lump-sum tax is added here, one entry at a time.
                        m_nOverFlow += g_TotalByZeirit(ix).IKKATUZEI

                        ' Editable states are set after all values are written, because they
                        ' depend on the row's rate and amounts.
                        SpdSetCellState_OneLine(designRt)
                        idx_zei += 1

                    End If
                Next
            End With

            ' With at least one row, the view scrolls to the frozen origin and the active cell
            ' moves to the KAZEI_RM field of row 0. That field has no editor, so ShowEditor leaves
            ' m_curEditor Nothing and takes no focus.
            If spd1_Main.RowCount > 0 Then
                Dim row As Integer = 0

                With spd1
                    Dim vwFroz_r As Integer = 0
                    Dim vwFroz_c As Integer = 0

                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then vwFroz_r = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then vwFroz_c = .FrozenColumnCount

                        .SetActiveCell(vwFroz_r, vwFroz_c)

                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    m_curRow = row + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                    m_curCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)

                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    ShowEditor(m_curRow, m_curCol, False, False)
                End With
            End If

            RtnInt = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        Return RtnInt

    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        SubOkSyori()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Registers the form's shortcuts on GcShortcut1 through SetShortcuts, passing an empty
    ''' control-name list. Any exception is returned as -255 with its message.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Dim arr_scActiveEnableCtls As New List(Of String)

        Try

            PO_ErrMsg = ""

            arr_scActiveEnableCtls.Clear()
            SetShortcuts(Me, Me.GcShortcut1, arr_scActiveEnableCtls.ToArray, False)

            RtnInt = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Refuses to continue when m_nOverFlow is outside ±99,999,999,999. Otherwise, for each record
    ''' it reads the hidden KAZEI_CD and the rate and finds the first list entry with the same code
    ''' and rate. It replaces only that entry's lump-sum tax fields and keeps its other fields.
    ''' </summary>
    Private Sub SubOkSyori()

        Dim sErrMsg As String = ""

        Dim ctlToFocus As Control = Nothing

        Dim bSuccess As Boolean = False

        Dim TotalByZeirit As New typTotalByZeirit
        Dim curKazei_CD As String = ""
        Dim curZeiRit As Integer = 0

        Try

            ' The form stays disabled for the whole write-back, so keys and clicks are ignored
            ' until the Finally block enables it again.
            Me.Enabled = False

            If -99999999999D > m_nOverFlow OrElse m_nOverFlow > 99999999999D Then
                sErrMsg = "税額の自動計算でオーバーフローしました。" & ControlChars.CrLf &
                             "税額を再入力して下さい。"
                ' Exit Sub inside Try still runs Finally, so the message is shown, bSuccess stays
                ' False and the dialog stays open for re-entry.
                Exit Sub
            End If

            For ix As Integer = 0 To spd1_Main.RowCount - 1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                With m_SpdInfo.Fld(fldId.KAZEI_CD)
                    curKazei_CD = SpdComm.GetCellValue_String(Me.spd1_Main, ix + .Dan, .Retu)
                End With

                With m_SpdInfo.Fld(fldId.ZEIRIT)
                    curZeiRit = SpdComm.GetCellValue_Integer(Me.spd1_Main, ix + .Dan, .Retu)
                End With

                For intCnt As Integer = 0 To g_TotalByZeirit.Count - 1

                    TotalByZeirit.Initialize()
                    ' Each entry is fetched into a local, changed there and stored back at intCnt
                    ' further down.
                    TotalByZeirit = g_TotalByZeirit.Item(intCnt)
                    If TotalByZeirit.KAZEI_CD = curKazei_CD AndAlso TotalByZeirit.ZEIRIT = curZeiRit Then

                        If m_GenkakeFl = genmGenKakeFl.Cash Then
                            With m_SpdInfo.Fld(fldId.GENKIN_IKKATUZEI)
                                TotalByZeirit.IKKATUZEI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ix + .Dan, .Retu)
                            End With
                        Else
                            With m_SpdInfo.Fld(fldId.KAIK_IKKATUZEI)
                                TotalByZeirit.Kake_IKKATUZEI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ix + .Dan, .Retu)
                            End With
                            With m_SpdInfo.Fld(fldId.MIHA_IKKATUZEI)
                                TotalByZeirit.Syokeihi_IKKATUZEI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ix + .Dan, .Retu)
                            End With
                            ' Under credit, IKKATUZEI becomes the sum of the payable and unpaid
                            ' parts; for example, 800 and 200 give 1,000.
                            TotalByZeirit.IKKATUZEI = TotalByZeirit.Kake_IKKATUZEI + TotalByZeirit.Syokeihi_IKKATUZEI
                        End If

                        g_TotalByZeirit.Item(intCnt) = TotalByZeirit
                        ' Only the first entry matching both code and rate is updated; later
                        ' entries with the same pair are left as they are.
                        Exit For
                    End If
                Next
            Next

            bSuccess = True

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True

            Try
                If ctlToFocus IsNot Nothing AndAlso ctlToFocus.Enabled Then ctlToFocus.Focus()
                ctlToFocus = Nothing

            Catch ex As Exception
                'フォーカスの設定でエラーが発生してもユーザーへの通知は行わない
            End Try

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The dialog closes with OK only after the whole loop has finished. Any failure leaves
            ' it open with the message shown.
            If bSuccess Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        End Try

    End Sub


End Class
