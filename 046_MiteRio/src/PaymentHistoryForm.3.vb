' Payment-history form setup and screen-state control. SetSpdInfo fills m_SpdInfo with a
' two-row-per-record grid layout, and SpdInitialize reads its column counts and field slots to
' size and hide sheet columns, so SetSpdInfo must run first. The header helpers resize grpHd from
' the bottom edges of the panels in pnlHd, and HideControls_On_GaikokuFl does so after showing or
' hiding the panels tagged "海外" according to the supplier's foreign flag in m_Sirsk. SubChangeMode
' switches group visibility, the key panel's input state and the F6 button for four modes and
' records the mode in m_Mode; SubModeKeyInp clears the key and supplier state before entering
' key-input mode. Most functions return -255 unless they reach C_OK, with the reason placed in
' PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports SpdComm2
Imports MiteRio.FKDef
Partial Public Class PaymentHistoryForm
    Inherits FRM_COM01_001

#Region "メンバー定数"

#End Region

#Region "メンバー変数"
#End Region

#Region "メンバー関数(初期設定系)"
    ''' <summary>
    ''' スプレッドのシート情報の初期設定を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、0以外：失敗</returns>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result on every path except the one that reaches the C_OK assignment at
        ' the end. Both GoTo Exit_Function jumps and any caught exception therefore report
        ' failure, with PO_ErrMsg already filled in.
        SetSpdInfo = -255
        Try
            '----- エラーMSG初期化 -------------------------------------------------------------
            PO_ErrMsg = ""

            '【シート情報-スプレッドシート列定義】
            '----- スプレッドシート基本情報設定 ------------------------------------------------
            With m_SpdInfo
                'ヘッダ段数
                .DanSuu = 2
                '画面表示用の列数
                .ColCnt_Dsp = 0     '基本0にしておいて、列の定義時にインクリメントする
                .ColCnt_All = 0     '基本0にしておいて、列の定義時にインクリメントする
                '項目定義数
                .FldCnt_Dsp = FieldId.CHECK_MK + 1
                ' Fld is indexed by FieldId value, so every value from 0 to Dummy gets
                ' a slot, including any the loops below never fill.
                .FldCnt_All = FieldId.Dummy + 1
                '項目情報配列のサイズ設定
                .Fld = New gtypSpdFldInfo(.FldCnt_All - 1) {}
                'デフォルトのブランクセル設定
                .BlankCellStyleNm = C_STYLENAME_TEXT      '基本スタイル名
                .BlankCellValue = ""                     '基本値
            End With

            '----- スプレッドシート列情報設定 --------------------------------------------------
            '画面表示する項目の定義
            Dim loopFld As Integer
            ' Display fields must be exactly FieldId 0 through CHECK_MK, each with a Case
            ' below; an unhandled value in that range stops setup through Case Else.
            For loopFld = 0 To FieldId.CHECK_MK - 1 + 1
                ' Each slot index equals a FieldId value, so later code can address a field's
                ' settings as Fld(FieldId.X).
                With m_SpdInfo.Fld(loopFld)
                    ' Every display field except KOZA_NM keeps whatever ColSpan Initialize leaves.
                    ' The column-count step below and the column table in SpdInitialize both add
                    ' that ColSpan to Retu.
                    .Initialize()
                    ' Nm is the enum member's name, so renaming a FieldId member also changes the
                    ' name stored for that field.
                    .Nm = CType(loopFld, FieldId).ToString()
                    .IsDisp = True      '画面表示するか否か
                    .IsSkip = True      'スキップ設定
                    .CanEditAsNewRow = False

                    ' Retu is the sheet column and Dan the row within a record (0 or 1, matching
                    ' DanSuu = 2). Two fields can share a column when they sit in different rows,
                    ' as KOZA_SYU_NM and KIN do in column 4.
                    Select Case loopFld
                        Case FieldId.DENKU_RM
                            .Retu = 0
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case FieldId.KAZEI_RM
                            .Retu = 0
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case FieldId.KOZA_NM
                            .Retu = 1
                            .Dan = 0
                            ' KOZA_NM covers columns 1 to 3 in row 0, which is why FUR_YMD and
                            ' TEG_YMD sit only in row 1 of columns 2 and 3.
                            .ColSpan = 3
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case FieldId.TEG_NO
                            .Retu = 1
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case FieldId.FUR_YMD
                            .Retu = 2
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""
                        Case FieldId.TEG_YMD
                            .Retu = 3
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""
                        Case FieldId.KOZA_SYU_NM
                            .Retu = 4
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        ' Amount fields default to a Decimal zero for new rows, while the check
                        ' field at the end defaults to Boolean False. The default's type follows
                        ' the cell style chosen for the field.
                        Case FieldId.KIN
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case FieldId.MIHA_KIN
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case FieldId.BIKOU
                            .Retu = 6
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case FieldId.TOKSK_RM
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case FieldId.CHECK_MK
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                        Case Else
                            ' Reached only when a FieldId value in 0..CHECK_MK has no Case above.
                            ' The jump skips the C_OK assignment, so the function returns -255
                            ' with this message.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo Exit_Function
                    End Select

                    '全体の列数、表示列数の計算
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next loopFld

            '画面には表示しない項目の定義
            '        非表示行の列数を取得
            Dim Retu As Integer = m_SpdInfo.ColCnt_Dsp  '画面表示の最終列の次の列から非表示項目を設定する
            ' Hidden fields start in the first column after the last display column. With Dan
            ' starting at -1, the first hidden field lands in row 0 of that column.
            Dim Dan As Integer = -1                     '0から始められるよう、-1にしておく
            ' The range runs from Dummy to itself, so exactly one hidden field is laid
            ' out.
            For loopFld = FieldId.Dummy To FieldId.Dummy - 1 + 1
                '段、列の設定
                Dan += 1
                ' Two hidden fields fill one column (rows 0 and 1) before the next column is used.
                ' With the single Dummy field, Dan becomes 0 and Retu stays at ColCnt_Dsp.
                If Dan > 1 Then
                    Dan = 0
                    Retu += 1
                End If

                With m_SpdInfo.Fld(loopFld)
                    .Initialize()
                    .Nm = CType(loopFld, FieldId).ToString()
                    .Retu = Retu
                    .Dan = Dan
                    .IsDisp = False     '画面表示するか否か
                    .IsSkip = True      'スキップ設定
                    .CanEditAsNewRow = False

                    ' Dummy is the only hidden field with settings. Any other value in the loop
                    ' range takes the error branch, which leaves the result at -255.
                    If loopFld = FieldId.Dummy Then
                        .CellStyleNm = C_STYLENAME_INTEGER
                        .ValueAsNewRow = 0
                    Else
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                  & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        GoTo Exit_Function
                    End If

                    ' A hidden field always takes one column. For example, if ColCnt_Dsp came out
                    ' as 8, Dummy sits in column 8 and ColCnt_All becomes 9.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next loopFld

            SetSpdInfo = C_OK

Exit_Function:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this line. The message therefore
            ' ends with its declaring type and its name, a pattern each Catch block in this file
            ' repeats.
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' ショートカットを設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、0以外：失敗</returns>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Names put in this list are passed to CtlDef.SetShortcuts as the controls whose IME stays
        ' off. The list is cleared and left empty, so none are passed.
        Dim CtlsImeIngoreInp As New List(Of String)
        SetShortcutsAll = -255
        Try
            '----- エラーMSG初期化
            PO_ErrMsg = ""

            'IMEモードを常にオフにしておく（入力時にひらがなにならないようにする）コントロールリストの設定
            CtlsImeIngoreInp.Clear()

            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, CtlsImeIngoreInp.ToArray(), False)

            SetShortcutsAll = C_OK

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 伝票機能単位や顧客機能単位で、ボタン等のコントロールの表示設定に差異がある場合、この関数で対応する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、0以外：失敗</returns>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Makes no control changes; apart from clearing the message, it only returns C_OK. Callers
        ' still receive the usual success or failure result.
        DispSetting_By_DenpyoKinou = -255

        Try
            '----- エラーメッセージ初期化
            PO_ErrMsg = ""

            DispSetting_By_DenpyoKinou = C_OK

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 画面上端のパネル・グループボックスを縮小する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns>0:正常終了、0以外:失敗</returns>
    ''' <remarks>
    ''' 縮小可能な条件
    '''      → 表示対象のコントロールが１つも存在しないパネル
    ''' </remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        Dim WW_Ctrl As Windows.Forms.Control = New Windows.Forms.Control
        Dim WW_Pnl As Windows.Forms.Control = New Windows.Forms.Control
        Dim WW_bool As Boolean
        Dim WW_Height As Integer = 0
        ShrinkHeaderPanel = -255

        Try
            '----- エラーメッセージ初期化
            PO_ErrMsg = ""

            '----- パネル縮小可否の判定、パネルの非表示化 -----------------------------------
            For Each WW_Ctrl In pnlHd.Controls
                ' Matches on the exact runtime type name. A class derived from Panel with a
                ' different name is not examined here, unlike the TypeOf test in
                ' HideControls_On_GaikokuFl.
                If WW_Ctrl.GetType.Name = "Panel" Then
                    WW_bool = False
                    For Each WW_Pnl In WW_Ctrl.Controls
                        ' Only the panel's direct children are checked. One visible child is
                        ' enough to keep the panel at its size.
                        If WW_Pnl.Visible = True Then
                            WW_bool = True
                            Exit For
                        End If
                    Next
                    If WW_bool = False Then
                        ' A panel with no visible child is disabled and flattened rather than
                        ' hidden. Its Top still counts when the next loop measures bottom edges.
                        WW_Ctrl.Enabled = False
                        WW_Ctrl.Height = 0
                    End If
                End If
            Next

            '----- エリアの再配置 （パネル縮小時の余白を埋める）-------------------------------------------------------------------------
            For Each WW_Ctrl In pnlHd.Controls
                If WW_Ctrl.GetType.Name = "Panel" Then
                    With WW_Ctrl
                        ' Panels are not moved; only the lowest bottom edge among them is
                        ' measured. For example, panels at Top 0 and Height 40, and at Top 40 with
                        ' Height shrunk to 0, give 40, and grpHd becomes 40 + 37 = 77. With no
                        ' panels at all, grpHd becomes 37.
                        If .Top + .Height > WW_Height Then WW_Height = .Top + .Height
                    End With
                End If
            Next

            '----- ヘッダーグループボックス高さの再設定 --------------------------------------------------------------------------------
            grpHd.Height = WW_Height + 37

            ShrinkHeaderPanel = C_OK

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 外貨対象外の項目、外貨対象の項目を非表示化
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns>0:正常終了、0以外:失敗</returns>
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As genmGaikokuFl,
                                               ByRef PO_ErrMsg As String) As Integer
        Dim WW_Height As Integer
        Dim WW_bool As Boolean
        Dim WW_Ctrl As Windows.Forms.Control
        HideControls_On_GaikokuFl = -255

        Try
            '----- エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Tagged panels are shown only when the flag is Soto; every other flag value hides
            ' them.
            WW_bool = If(PI_GaikokuFl = genmGaikokuFl.Soto, True, False)

            '---> PANEL A <--- 海外 ----------------------------------------------------------------------------------------------
            For Each WW_Ctrl In pnlHd.Controls
                If (TypeOf WW_Ctrl Is Windows.Forms.Panel) = True Then
                    ' CStr turns a Nothing Tag into an empty string, so untagged panels never
                    ' match and keep their visibility.
                    If CStr(CType(WW_Ctrl, Windows.Forms.Panel).Tag) = "海外" Then
                        WW_Ctrl.Visible = WW_bool
                    End If
                End If
            Next

            '----- ヘッダーグループボックス高さの再設定 --------------------------------------------------------------------------------
            WW_Height = 0
            For Each WW_Ctrl In pnlHd.Controls
                If TypeOf WW_Ctrl Is Windows.Forms.Panel Then
                    ' Unlike ShrinkHeaderPanel, only visible panels count here. For example,
                    ' visible panels ending at 40 and 80, plus a hidden tagged one ending at 120,
                    ' give 80, so grpHd becomes 117.
                    If WW_Ctrl.Visible = True Then
                        If WW_Ctrl.Top + WW_Ctrl.Height > WW_Height Then
                            WW_Height = WW_Ctrl.Top + WW_Ctrl.Height
                        End If
                    End If
                End If
            Next

            grpHd.Height = WW_Height + 37


            HideControls_On_GaikokuFl = C_OK

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' スプレッド(シート)を初期化する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、0以外：失敗</returns>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim WW_ColPosTbl() As Boolean       '列ポジション表
        Dim WW_ColIdx As Integer            '汎用列インデックス
        Dim WW_FldIdx As Integer            '汎用項目インデックス
        SpdInitialize = -255

        Try
            '----- エラーメッセージ初期化
            PO_ErrMsg = ""

            '----- スプレッドを初期化 -------------------------------------------------------------------------------------------------
            'スプレッドの全体設定
            With Spreadsheet                                                'プロパティを反映
                .TabStripPolicy = TabStripPolicy.Always                     '全シートのタブを表示するか否か 
                .Dock = DockStyle.Fill                                      'ドッキング位置
            End With

            SpdComm.SetFocusIndicator(Spreadsheet)                          'フォーカスセルの設定
            SpdComm.ChangeInputmap(Spreadsheet)                             'カーソルキーの動作変更
            Spreadsheet.SelectionBlockOptions = SelectionBlockOptions.None  '全体選択を無効化

            'メインシートの設定
            With spd1_Main
                ' The main sheet is read-only, with single-cell selection and fixed row and column
                ' sizes, so users can only move the focus cell.
                .ReferenceStyle = ReferenceStyle.R1C1                           'A1セル表示形式変更（基本はA1形式）
                .SelectionPolicy = SelectionPolicy.Single                       '範囲選択の方式
                .SelectionUnit = SelectionUnit.Cell                             'フォーカス枠操作の単位 Cell or Row
                .OperationMode = OperationMode.[ReadOnly]                       '操作モード
                .Columns(-1).Resizable = False                                  '列幅を再設定するか否か
                .RowHeader.Columns(-1).Resizable = False                        '行ヘッダー　列幅を再設定するか否か
                .Rows.Default.Height = 20                                       '全ての行の行の高さ
                .Rows(-1).Resizable = False                                     '行高さを再設定するか否か
                .ColumnHeader.Rows(-1).Resizable = False                        '行ヘッダー　行高さを再設定するか否か

                ' Depends on SetSpdInfo having run. Until then ColCnt_All holds no layout and the
                ' sheet gets no field columns.
                .ColumnCount = m_SpdInfo.ColCnt_All                             '列数指定
                ' Hides the trailing columns that hold non-display fields such as Dummy. With
                ' ColCnt_Dsp 8 and ColCnt_All 9, only column 8 is hidden.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False     '非表示の列を制御

                '---------- 列ポジション表を作成し列作成の要否を判定 --------------------------
                ReDim WW_ColPosTbl(m_SpdInfo.ColCnt_Dsp - 1)

                ' The table covers only the display columns 0..ColCnt_Dsp-1.
                For WW_ColIdx = 0 To WW_ColPosTbl.Length - 1 Step 1
                    WW_ColPosTbl(WW_ColIdx) = False     'まず全ての列ポジション値を非表示状態にしておく
                Next

                ' Stops at CHECK_MK so that only display fields mark the table. Every Retu +
                ' ColSpan - 1 stays inside it, because ColCnt_Dsp is the largest right edge found
                ' in SetSpdInfo.
                For WW_FldIdx = 0 To FieldId.CHECK_MK Step 1
                    With m_SpdInfo.Fld(WW_FldIdx)
                        If .IsDisp = True Then
                            'ColSpan分も設定
                            For WW_ColIdx = .Retu To .Retu + .ColSpan - 1 Step 1
                                ' A spanning field marks every column it covers. KOZA_NM with Retu
                                ' 1 and ColSpan 3 marks columns 1, 2 and 3.
                                WW_ColPosTbl(WW_ColIdx) = True
                            Next
                        End If
                    End With
                Next WW_FldIdx


                '非表示にするスプレッド列を非表示化
                For WW_ColIdx = 0 To WW_ColPosTbl.Length - 1 Step 1
                    ' A display column that no visible field covers stays False and is hidden, so
                    ' gaps in the layout take no screen width.
                    If WW_ColPosTbl(WW_ColIdx) = False Then
                        spd1_Main.Columns(WW_ColIdx).Visible = False
                    End If
                Next
            End With

            SpdInitialize = C_OK

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
        End Try

    End Function

#End Region

#Region " 画面モード制御 "
    ''' <summary>
    ''' 画面を"Mode"の状態に移行する
    ''' </summary>
    ''' <param name="PI_Mode">画面モード割当(入力)</param>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim WW_ErrMsg As String = ""
        Dim WW_Ctrl As Windows.Forms.Control

        Try
            ' InitErr hides every group. KeyInp shows only the key group with its inputs enabled.
            ' RirekiDsp and QuickDsp lock the key inputs and show the header and body, and they
            ' differ only in the history panel and whether F6 can be used.
            Select Case PI_Mode
                Case MyMode.InitErr
                    grpKey.Enabled = False
                    grpKey.Visible = False
                    grpHd.Enabled = False
                    grpHd.Visible = False
                    grpBd.Enabled = False
                    grpBd.Visible = False
                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False
                    MaintenanceProgramIdLabel.Visible = False
                    MaintenancePcNameLabel.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.KeyInp
                    grpKey.Enabled = True
                    grpKey.Visible = True
                    WW_Ctrl = pnlKey
                    SetChildCtrlEnabled(WW_Ctrl, True)
                    grpHd.Enabled = False
                    grpHd.Visible = False
                    grpBd.Enabled = False
                    grpBd.Visible = False
                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False
                    MaintenanceProgramIdLabel.Visible = False
                    MaintenancePcNameLabel.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.RirekiDsp
                    grpKey.Enabled = True
                    grpKey.Visible = True
                    WW_Ctrl = pnlKey
                    SetChildCtrlEnabled(WW_Ctrl, False)
                    grpHd.Enabled = True
                    grpHd.Visible = True

                    ' The foreign flag of the loaded supplier decides which header panels appear.
                    ' If that call fails, the sub exits with the body still in its earlier state
                    ' and m_Mode unchanged; the Finally block shows the error.
                    If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, WW_ErrMsg) <> C_OK Then
                        Exit Sub
                    End If

                    grpBd.Enabled = True
                    grpBd.Visible = True
                    pnlRireki.Enabled = True
                    pnlRireki.Visible = True
                    MaintenanceProgramIdLabel.Visible = True
                    MaintenancePcNameLabel.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                Case MyMode.QuickDsp
                    grpKey.Enabled = True
                    grpKey.Visible = True
                    WW_Ctrl = pnlKey
                    SetChildCtrlEnabled(WW_Ctrl, False)
                    grpHd.Enabled = True
                    grpHd.Visible = True

                    If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, WW_ErrMsg) <> C_OK Then
                        Exit Sub
                    End If

                    grpBd.Enabled = True
                    grpBd.Visible = True
                    ' QuickDsp hides the history navigation panel and keeps F6 out of use, while
                    ' RirekiDsp shows the panel and enables F6.
                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False
                    MaintenanceProgramIdLabel.Visible = True
                    MaintenancePcNameLabel.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case Else
                    WW_ErrMsg = "入力パラメータが不正です。" & vbCrLf &
                                "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"
            End Select

            ' Reached only when no branch has exited early, so m_Mode changes only after the
            ' visibility changes above have been applied.
            m_Mode = PI_Mode

            Return

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
            Return
        Finally
            ' A single message box covers both the failed-call path and the exception path,
            ' because each one leaves its text in WW_ErrMsg.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' コントロールコレクションの配下にある全てのコントロールのEnabledプロパティを一括で設定する
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Windows.Forms.Control, PI_ChildEnabled As Boolean)
        Dim WW_Ctrl As Windows.Forms.Control

        For Each WW_Ctrl In PI_Container.Controls
            ' TypeName gives the runtime class name, so only these exact control classes are
            ' switched. Labels and any other types keep their Enabled state.
            Select Case TypeName(WW_Ctrl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    WW_Ctrl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' pnlShaDenSyuFl and everything inside it are skipped, so its radio buttons
                    ' keep their own Enabled state whichever mode is set.
                    If WW_Ctrl.Name <> pnlShaDenSyuFl.Name Then
                        ' Recursive
                        If WW_Ctrl.HasChildren Then
                            ' Recurses into nested panels and group boxes, so controls at any
                            ' depth below the container are reached.
                            SetChildCtrlEnabled(WW_Ctrl, PI_ChildEnabled)
                        End If
                    End If
                Case Else
                    '処理なし
            End Select
        Next

    End Sub

    Private Sub Set_radShaDenSyuFl(PI_ShaDenSyuFl As genmNyuShaDenSyuFl)

        ' Any value other than Maeuke or MaeFuri, including values outside the enum, selects the
        ' Normal radio button.
        Select Case PI_ShaDenSyuFl
            Case genmNyuShaDenSyuFl.Maeuke
                radShaDenSyuFl_Maeuke.Checked = True
            Case genmNyuShaDenSyuFl.MaeFuri
                radShaDenSyuFl_MaeFuri.Checked = True
            Case Else
                ' genmNyuShaDenSyuFl.Normal
                radShaDenSyuFl_Normal.Checked = True
        End Select

    End Sub

#End Region

#Region "コントロール初期化"
    ''' <summary>
    ''' コントロールコレクションの配下にある全てのコントロールのAllowDropプロパティがTrueになるよう
    ''' 子コントロールも含めて再帰的に設定する
    ''' </summary>
    ''' <remarks>Ctl_GcColorTextの場合、Shortcutプロパティに予め定義されているショートカットキーによる動作でドロップダウンを表示する場合、Trueである必要がある</remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Windows.Forms.Control)
        Dim WW_Ctrl As Windows.Forms.Control
        Dim ii As Integer

        ' Each container passed in is scanned in turn. GoTo Exit_ControlsLoop acts as a continue
        ' that moves on to the next child control.
        For ii = 0 To PI_Container.Length - 1
            For Each WW_Ctrl In PI_Container(ii).Controls
                Select Case True
                    Case TypeOf WW_Ctrl Is Ctl_GcColorText
                        ' Only the first side button is checked. A text control whose first side
                        ' button is hidden, or that has no side buttons, is left unchanged.
                        If CType(WW_Ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(WW_Ctrl, Ctl_GcColorText).SideButtons(0).Visible Then
                                ' NOP
                            Else
                                GoTo Exit_ControlsLoop
                            End If
                        Else
                            GoTo Exit_ControlsLoop
                        End If
                        CType(WW_Ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                    Case TypeOf WW_Ctrl Is Panel, TypeOf WW_Ctrl Is GroupBox
                        ' Recursive
                        If WW_Ctrl.HasChildren Then
                            ' A single nested container is passed as a one-element ParamArray, so
                            ' the same loop handles children at any depth.
                            InitChildCtrlAllowDrop(WW_Ctrl)
                        End If
                    Case Else
                        '操作対象のコントロールがSideButtonを持つ場合を除き、AllowDropプロパティの設定を行う必要がない
                        GoTo Exit_ControlsLoop
                End Select
Exit_ControlsLoop:
            Next
        Next

    End Sub

    ''' <summary>
    ''' 操作説明を表示する
    ''' </summary>
    ''' <param name="PI_CtrlName">説明を表示するコントロールのName</param>
    ''' <param name="PI_Row">説明を表示するスプレッドセル行、該当なしの場合0を指定可</param>
    ''' <param name="PI_Col">説明を表示するスプレッドセル列、該当なしの場合0を指定可</param>
    Private Sub ShowSetumei(PI_CtrlName As String, Optional PI_Row As Integer = -1, Optional PI_Col As Integer = -1)
        ' Cleared first, so names with no text here (F5, F7 to F11, and any name not listed) leave
        ' the label blank.
        lblSetumei.Text = ""

        Select Case PI_CtrlName

            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"


            Case Spreadsheet.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name

            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name

            Case btnF8.Name

            Case btnF9.Name

            Case btnF10.Name

            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select

    End Sub
#End Region

#Region "各モード用サブルーチン"

    Private Sub SubModeKeyInp()
        Dim WW_ErrMsg As String = ""
        Dim WW_SetFocusCtrl As System.Windows.Forms.Control = Nothing

        Try
            ' Clears the slip number, the data counter and the supplier display and record before
            ' the mode switch. That reset means the header panels hidden by the foreign flag are
            ' recalculated on the next load.
            txtDenNo.Text = ""
            txtDenNo.Modified = False
            m_nDataNo = 0
            lblSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            lblSirskNm.Text = ""

            WW_SetFocusCtrl = txtDenNo

            ' The key group must be enabled by this call before the Finally block tries to focus
            ' txtDenNo.
            SubChangeMode(MyMode.KeyInp)

            Return

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod.ReflectedType.ToString & vbCrLf & stMethod.GetMethod.Name
            Return
        Finally
            Try

                ' Runs whether or not the reset succeeded, so the form is always shown before
                ' focus is set and any error message appears.
                MyBase.Show()
                If WW_SetFocusCtrl IsNot Nothing AndAlso
                   WW_SetFocusCtrl.Enabled Then
                    WW_SetFocusCtrl.Focus()
                Else
                    ' Moves forward from pnlKey to the next tab-stop control, including nested
                    ' ones, wrapping if needed. Any exception in this focus block is swallowed by
                    ' the inner Try so the error message below still appears.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                WW_SetFocusCtrl = Nothing
            Catch ex As Exception

            End Try


            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
