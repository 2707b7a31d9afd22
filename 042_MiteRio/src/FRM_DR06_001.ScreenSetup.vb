' Defines and applies the layout of the read-only detail spread and the visibility of header and
' body areas for this inquiry screen. SetSpdInfo fills the shared field table m_SpdInfo: 31
' display fields are placed in a grid where each column can hold two stacked tiers, and one hidden
' field follows them. SpdInitialize sizes spd1_Main from that table and hides columns that no
' displayed field covers. DispSetting_By_DenpyoKinou and HideControls_On_GaikokuFl hide fields,
' columns and line panels according to feature flags and the customer's domestic/foreign flag.
' SubChangeMode switches group boxes, panels and the F6 button per screen mode. The functions
' return C_OK or C_ERROR with text in PO_ErrMsg, and the table must be built by SetSpdInfo before
' the other methods read it.
Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

    ' ********************************************************************************
    '　クラス名     ：FRM_DR06_001
    '　クラス概要   ：見積入力照会
    '　作　成　日   ：2021/08/02
    ' ********************************************************************************

#Region " 定数 "

#End Region

#Region " 変数 "

#End Region

#Region " コントロール "

#End Region

#Region " プロパティ "

#End Region

#Region " 列挙体の定義 "

#End Region

#Region " 型定義 "

#End Region

#Region " クラス内 Shared変数 "

#End Region

#Region " クラス内 Shared 定数 "

#End Region

#Region " スプレッド見出し定義 "

    ''--------------------------------------------------------------------------------
    '' <summary>
    ''     スプレッド項目情報設定</summary>
    '' <param name="PO_ErrMsg">         (OUT)エラーメッセージ</param>
    '' <returns>        0=OK, 0<>NG</returns>
    '' <remarks></remarks>
    ''--------------------------------------------------------------------------------
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' The result starts as C_ERROR and becomes C_OK only on the last step, so a jump to
        ' proc_exit or an exception both report failure to the caller.
        SetSpdInfo = C_ERROR
        Try
            PO_ErrMsg = ""

            ' DanSuu = 2 means every logical detail row uses two tiers, Dan 0 on top and Dan 1
            ' below, within the same spread column.
            With m_SpdInfo
                ' 明細行情報
                .DanSuu = 2

                ' 列数
                .ColCnt_Dsp = 0
                ' Both column counts start at zero and are raised in the loop below to the
                ' furthest column edge any field reaches.
                .ColCnt_All = 0

                ' 項目数
                .FldCnt_Dsp = 31
                ' There are 32 entries: indexes 0 to 30 are display fields and index 31 is the
                ' hidden trailing field, which is why the display count is one less.
                .FldCnt_All = 32

                ' The array is re-created with indexes 0 to FldCnt_All - 1, that is 0 to 31, and
                ' any earlier field settings are discarded.
                ReDim .Fld(.FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            ' Only the display fields are handled here. Index 31 gets its own loop below so that
            ' it is placed after all display columns.
            For fld As Integer = 0 To 30 ' 最終フィールドは非表示
                With m_SpdInfo.Fld(fld)
                    .Initialize()

                    ' The field name comes from the fldId enum member with the same numeric value,
                    ' so the enum order must match these indexes.
                    .Nm = CType(fld, fldId).ToString()
                    .IsDisp = True
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    ' Each case fixes a column (Retu) and tier (Dan). For example, field 7 sits at
                    ' column 4 tier 0 and field 8 directly below it at column 4 tier 1.
                    Select Case fld

                        Case 0
                            .Retu = 0
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 1
                            .Retu = 0
                            .Dan = 1
                            .IsSkip = True
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = "未納"

                        Case 2
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' Field 3 spans columns 1 and 2 on tier 1. Column 2 therefore has only
                        ' field 4 of its own on tier 0.
                        Case 3
                            .Retu = 1
                            .Dan = 1
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 4
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 5
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 6
                            .Retu = 3
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 7
                            .Retu = 4
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 8
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            ' The value is an integer zero, and the hide-zero style keeps such a
                            ' cell visually empty.
                            .ValueAsNewRow = 0

                        Case 9
                            .Retu = 5
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case 10
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case 11
                            .Retu = 6
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""

                        Case 12
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""

                        Case 13
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_KIN
                            ' Amount-style fields use a Decimal zero (0D) as their new-row value,
                            ' unlike the Integer zero used for field 8.
                            .ValueAsNewRow = 0D

                        Case 14
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case 15
                            .Retu = 8
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = ""

                        Case 16
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D

                        Case 17
                            .Retu = 9
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 18
                            .Retu = 9
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 19
                            .Retu = 10
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GAI_TANKA
                            .ValueAsNewRow = 0D

                        Case 20
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_GAI_KIN
                            .ValueAsNewRow = 0D

                        Case 21
                            .Retu = 11
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        ' Field 23 goes under field 21 in column 11, while field 22 takes column
                        ' 12 tier 0. Select Case matches by value, so the order in which the cases
                        ' are written has no effect.
                        Case 23
                            .Retu = 11
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case 22
                            .Retu = 12
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case 24
                            .Retu = 12
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case 25
                            .Retu = 13
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 26
                            .Retu = 13
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 27
                            .Retu = 14
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 28
                            .Retu = 14
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 29
                            .Retu = 15
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            ' The check-box style field gets a Boolean False as its new-row value.
                            .ValueAsNewRow = False

                        Case 30
                            .Retu = 15
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' Any index without its own case stops the setup with a message, so the
                        ' result stays C_ERROR.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo proc_exit

                    End Select

                    ' The display width is the furthest right edge so far. With a span of one,
                    ' fields 29 and 30 at column 15 give 16 display columns.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        ' ColCnt_All is kept equal to the display width here and only grows past
                        ' it when the hidden field is placed below.
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan ' 隠し項目への配慮
                    End If

                End With

            Next

            With m_SpdInfo
                ' 非表示最終フィールド (最終フィールド)
                Dim r As Integer = m_SpdInfo.ColCnt_Dsp
                ' The tier counter starts at -1 so that the first increment gives tier 0. Every
                ' third field would move to the next column, but with only index 31 it lands at
                ' tier 0 of column r.
                Dim b As Integer = -1
                ' This loop runs exactly once, for index 31.
                For fld As Integer = 31 To 31
                    b += 1
                    If b > 1 Then
                        b = 0
                        r += 1
                    End If

                    With .Fld(fld)
                        .Initialize()

                        .Nm = CType(fld, fldId).ToString()
                        .Retu = r
                        .Dan = b
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        ' Only index 31 has a definition here. Any other index in the loop range
                        ' exits through proc_exit with the result still C_ERROR.
                        If fld = 31 Then
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo proc_exit

                        End If

                        ' The total column count is widened to include the hidden column. For
                        ' example, a hidden field at column 16 gives ColCnt_All = 17.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            ' 隠し項目への配慮
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If

                    End With
                Next

            End With

            SetSpdInfo = C_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names its declaring type
            ' and method after the exception text. The other methods below build their message in
            ' the same way.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                     sf.GetMethod.ReflectedType.ToString & vbNewLine &
                     sf.GetMethod.Name

        End Try

' Both the success path and the early GoTo jumps end here. The return value tells them apart.
proc_exit:
    End Function

    ''--------------------------------------------------------------------------------
    '' <summary>
    '''    Shortcut設定</summary>
    '' <param name="PO_ErrMsg">           (OUT)エラーメッセージ</param>
    '' <remarks></remarks>
    ''--------------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        SetShortcutsAll = C_ERROR

        ' The list of key definitions is left empty, so SetShortcuts receives an empty array for
        ' GcShortcut1.
        Dim keyDefs As New List(Of String)

        Try
            PO_ErrMsg = ""

            keyDefs.Clear()

            CtlDef.SetShortcuts(Me, GcShortcut1, keyDefs.ToArray, False)

            ' C_OK is returned once the SetShortcuts call completes without throwing.
            SetShortcutsAll = C_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                     sf.GetMethod.ReflectedType.ToString & vbNewLine &
                     sf.GetMethod.Name

        End Try

    End Function

    ''--------------------------------------------------------------------------------
    '' <summary>
    '''    DISPﾌﾟﾛﾊﾟﾃｨ 自動設定</summary>
    '' <param name="PO_ErrMsg">         (OUT)エラーメッセージ</param>
    '' <returns>        0=OK, 0<>NG</returns>
    '' <remarks></remarks>
    ''--------------------------------------------------------------------------------
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        DispSetting_By_DenpyoKinou = C_ERROR
        Try
            PO_ErrMsg = ""

            ' The header cell is addressed as (tier, column) from the field table, so field 4 uses
            ' header row 0, column 2. It receives the title held in gstrKIKAKU_TITLE.
            With m_SpdInfo.Fld(4)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE

            End With

            ' 倉庫機能が利用不可の場合、該当項目を非表示
            If gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                ' Fields 5 and 6 share column 3 and are both marked not valid and not displayed,
                ' with their header text cleared. The column itself is hidden only by a later run
                ' of SpdInitialize, which reads IsDisp.
                With m_SpdInfo.Fld(5)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(6)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            ' 入数ケース機能が利用不可の場合、該当項目を非表示
            If gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then
                ' Fields 13 and 14 share column 7 and are switched off together, in the same way
                ' as the warehouse fields.
                With m_SpdInfo.Fld(13)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(14)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            DispSetting_By_DenpyoKinou = C_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name

        End Try

    End Function

    ''--------------------------------------------------------------------------------
    '' <summary>
    ''     ヘッダー部の高さを変更する v0.005~</summary>
    '' <param name="PO_ErrMsg">           (OUT)エラーメッセージ</param>
    '' <returns>        0=OK, 0<>NG</returns>
    '' <remarks></remarks>
    ''--------------------------------------------------------------------------------
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ShrinkHeaderPanel = C_ERROR

        Dim ctl As New Control
        Dim ctl_VisibleCtrlExists As New Control
        Dim bVisibleCtrlExists As Boolean
        Dim newTop As Integer = 0

        Try
            PO_ErrMsg = ""

            ' ヘッダパネル内に可視コントロールが存在するか、ラインパネル毎に検出し
            ' 検出OKなら可視フラグをONに、NGならOFFにする。
            For Each ctl In pnlHd.Controls
                ' Panels are matched by exact runtime type name, so a class derived from Panel is
                ' skipped here. HideControls_On_GaikokuFl uses TypeOf instead and does match such
                ' classes.
                If ctl.GetType.Name = "Panel" Then
                    bVisibleCtrlExists = False
                    ' A line panel counts as visible if any one child reports Visible.
                    ' Control.Visible reads False while an ancestor is hidden, so the result
                    ' depends on the header being shown at that time.
                    For Each ctl_VisibleCtrlExists In ctl.Controls
                        If ctl_VisibleCtrlExists.Visible Then
                            bVisibleCtrlExists = True
                            Exit For
                        End If
                    Next

                    If bVisibleCtrlExists = False Then
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If
                End If
            Next
            ' 可視パネルの下端座標の最大値からグループボックス高さを調整
            For Each ctl In pnlHd.Controls
                If ctl.GetType.Name = "Panel" And ctl.Visible = True Then
                    With ctl
                        ' The lowest bottom edge among visible panels decides the height. For
                        ' example, bottoms of 60 and 90 give newTop = 90 and grpHd.Height = 90 +
                        ' 37 = 127. With no visible panel the height is just 37.
                        If .Top + .Height > newTop Then
                            newTop = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' ヘッダグループボックス再配置
            grpHd.Height = newTop + (16 * 2 + 5)

            ShrinkHeaderPanel = C_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name

        End Try

    End Function

    ''--------------------------------------------------------------------------------
    '' <summary>
    ''     内外フラグに応じてヘッダーの顧客区分情報欄を再配置する</summary>
    '' <param name="PI_GaikokuFl">        (IN)顧客マスタの内外フラグ</param>
    '' <param name="PO_ErrMsg">           (OUT)エラーメッセージ</param>
    '' <returns>        0=OK, 0<>NG</returns>
    '' <remarks></remarks>
    ''--------------------------------------------------------------------------------
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl,
                                               ByRef PO_ErrMsg As String) As Integer

        HideControls_On_GaikokuFl = C_ERROR

        Dim brwsLastRow As Integer
        Dim isForeign As Boolean
        Dim pnl As Control

        Try
            PO_ErrMsg = ""

            ' 顧客マスタの内外フラグ
            isForeign = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            ' 海外専用ラインパネル
            ' 海外ならば表示
            For Each pnl In pnlHd.Controls
                ' isForeign is True only for the Soto flag, and every other flag value is treated
                ' as domestic. Only panels tagged "海外" are toggled, and all other panels keep
                ' their current visibility.
                If TypeOf pnl Is Panel Then
                    If CStr(pnl.Tag) = "海外" Then
                        pnl.Visible = isForeign
                    End If
                End If
            Next

            ' 合計額列
            With m_SpdInfo.Fld(19)
                ' Field 19 is at column 10, so hiding the whole column also hides field 20 on the
                ' lower tier of the same column.
                spd1_Main.Columns(.Retu).Visible = isForeign
            End With

            ' 合計額ラベル 
            lblGokeiGaika_Title.Visible = isForeign
            ' The foreign-currency total labels and the discount total labels are shown
            ' exclusively: exactly one pair is visible for either flag value.
            lblGokeiGaika.Visible = isForeign

            ' 値引き額計ラベル 
            lblNebikiSum_Title.Visible = Not isForeign
            lblNebikiSum.Visible = Not isForeign

            ' ヘッダグループボックス再配置
            brwsLastRow = 0
            ' The group box height is recomputed from the panels' current Visible values, using
            ' the same 37-pixel padding as ShrinkHeaderPanel. Panel visibility is not re-derived
            ' from the child controls here.
            For Each pnl In pnlHd.Controls
                If TypeOf pnl Is Panel Then
                    If pnl.Visible Then
                        With pnl
                            If .Top + .Height > brwsLastRow Then
                                brwsLastRow = .Top + .Height
                            End If
                        End With
                    End If
                End If
            Next
            grpHd.Height = brwsLastRow + (16 * 2 + 5)

            HideControls_On_GaikokuFl = C_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name

        End Try

    End Function

    ''--------------------------------------------------------------------------------
    '' <summary>
    ''     スプレッド全体 初期化</summary>
    '' <param name="PO_ErrMsg">           (OUT)エラーメッセージ</param>
    '' <returns>        0=OK, 0<>NG</returns>
    '' <remarks></remarks>
    ''--------------------------------------------------------------------------------
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        SpdInitialize = C_ERROR

        Try
            PO_ErrMsg = ""

            With spd1
                ' The outer spread control always shows its sheet tab strip, fills its container
                ' and gets the focus indicator and input map set up by SpdComm.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                .Dock = DockStyle.Fill
                SpdComm.SetFocusIndicator(spd1)
                SpdComm.ChangeInputmap(spd1)
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None   ' 2013-05-31
            End With
            With spd1_Main
                ' R1C1 references, single-cell selection and ReadOnly operation make the main
                ' sheet a browse-only grid.
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.[ReadOnly]
                ' Index -1 applies the setting to every row-header column, every row or every
                ' column-header row, so none of them can be resized by the user.
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20.0F
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                ' The column count comes from SetSpdInfo, which must already have run. Otherwise
                ' ColCnt_All holds whatever m_SpdInfo contained before.
                .ColumnCount = m_SpdInfo.ColCnt_All

                ' 隠しキー項目は非表示
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                ' Columns from ColCnt_Dsp up to ColCnt_All - 1 hold hidden key fields and are
                ' hidden above. This array keeps one flag for each display column.
                Dim flgVisible(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                Dim i As Integer

                For i = 0 To flgVisible.Length - 1
                    flgVisible(i) = False
                Next i

                ' A column stays visible if any displayed field covers it, spans included. Field 3
                ' marks columns 1 and 2, while column 3 is left unmarked when fields 5 and 6 are
                ' both switched off.
                For fld As Integer = 0 To 30 ' 末項目は非表示
                    With m_SpdInfo.Fld(fld)
                        If .IsDisp Then
                            For i = .Retu To .Retu + .ColSpan - 1
                                flgVisible(i) = True
                            Next
                        End If

                    End With

                Next
                ' Columns are only hidden here and never shown again, so a column hidden earlier
                ' stays hidden even if a field covering it is displayed now.
                For i = 0 To flgVisible.Length - 1
                    If Not flgVisible(i) Then
                        .Columns(i).Visible = False
                    End If
                Next i

            End With

            SpdInitialize = C_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                     sf.GetMethod.ReflectedType.ToString & vbNewLine &
                     sf.GetMethod.Name
        End Try

    End Function

    ''--------------------------------------------------------------------------------
    '' <summary>
    '''     画面モードに応じたコントロールの活性状態設定</summary>
    '' <remarks>
    ''</remarks>
    ''--------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Errors are collected in strErrMsg and shown once at proc_exit, because this Sub returns
        ' no status.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode

                ' After an initialization error every area is hidden and disabled, and F6 is put
                ' out of use.
                Case MyMode.InitErr

                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    ' 操作ボタン 状態変更
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' In key-input mode only the key group is usable. Its input children are
                ' re-enabled recursively because a display mode disables them.
                Case MyMode.KeyInp

                    ' ヘッダキー 入力有効
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, True)
                    End With

                    ' ヘッダ部，明細部，ページング部 入力無効
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    ' 操作ボタン 状態変更
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' Both display modes keep the key group visible but disable its input children, so
                ' the displayed key cannot be edited.
                Case MyMode.RirekiDsp, MyMode.QuickDsp

                    ' ヘッダキー 入力無効
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, False)
                    End With

                    ' ヘッダー項目の内外区分に応じた表示制御
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' If relayout fails, control jumps to proc_exit with the returned message.
                    ' m_Mode and lblDenpyoSyu are then left unchanged.
                    If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, strErrMsg) <> 0 Then
                        GoTo proc_exit
                    End If

                    ' ヘッダ部, 明細部
                    With grpBd
                        .Enabled = True
                        .Visible = True

                    End With

                    ' History display shows the paging panel and enables F6. Quick display hides
                    ' paging and keeps F6 out of use. Both modes show the maintenance program and
                    ' PC labels.
                    If PI_Mode = MyMode.RirekiDsp Then
                        ' ページング部 入力有効
                        With pnlRireki
                            .Enabled = True
                            .Visible = True
                        End With

                        lblMntPgId.Visible = True
                        lblMntPcNm.Visible = True

                        ' 操作ボタン 状態変更
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                    Else
                        ' ページング部 入力無効
                        With pnlRireki
                            .Enabled = False
                            .Visible = False
                        End With

                        lblMntPgId.Visible = True
                        lblMntPcNm.Visible = True

                        ' 操作ボタン 状態変更
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                    End If

                ' For an unknown mode the message is set, but the rest of the method still runs,
                ' including the assignment of m_Mode. The message appears at proc_exit.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine &
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' In the display modes, a non-zero IMPORT_FL on the current history entry
            ' m_Rireki(m_nRirekiPos) shows "インポート". m_nRirekiPos must index an existing entry at
            ' this point.
            Select Case PI_Mode
                Case MyMode.RirekiDsp, MyMode.QuickDsp
                    '///// 2016/01/26 入力種別情報追加 /////////////////////////////////////////////////////////
                    If m_Rireki(m_nRirekiPos).IMPORT_FL <> 0 Then
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If
                    '/////////////////////////////////////////////////////////////////////////////////////////
                Case Else
                    lblDenpyoSyu.Text = ""

            End Select

            ' モードステータス
            m_Mode = PI_Mode

            ' The normal path also passes through proc_exit so that message display happens in
            ' only one place.
            GoTo proc_exit

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                     sf.GetMethod.ReflectedType.ToString & vbNewLine &
                     sf.GetMethod.Name
            GoTo proc_exit

        End Try

proc_exit:
        If strErrMsg <> "" Then
            ' A message box appears only when some step left text in strErrMsg.
            MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''--------------------------------------------------------------------------------
    '' <summary>
    '''     再帰呼び出し　子コントロールの入力可否設定</summary>
    '' <param name="PI_Container">   (IN)コンテナ（フォームなど）</param>
    '' <param name="PI_ChildEnabled"> (IN)コンテナ内コントロールのEnabledプロパティ設定 True=入力可 False=入力不可</param>
    '' <remarks>
    '''</remarks>
    ''--------------------------------------------------------------------------------
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control,
                                    ByVal PI_ChildEnabled As Boolean)

        Dim ctl_Child As System.Windows.Forms.Control

        '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        ' フォーム内のコントロールループ
        For Each ctl_Child In PI_Container.Controls

            ' TypeName gives the exact runtime class name, so only these listed input controls and
            ' buttons get Enabled changed directly. Other types, such as labels, are left
            ' untouched.
            Select Case TypeName(ctl_Child)
                Case "Ctl_GcColorText", _
                     "Ctl_GcColorNum", _
                     "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", _
                     "Ctl_ColorRadio", _
                     "Button"
                    ctl_Child.Enabled = PI_ChildEnabled

                ' Panels and group boxes are not disabled themselves. The method recurses into
                ' them so that their contained inputs change while the containers stay enabled.
                Case "Panel", _
                     "GroupBox"
                    If ctl_Child.HasChildren Then
                        SetChildCtrlEnabled(ctl_Child, PI_ChildEnabled)
                    End If

            End Select

        Next

    End Sub

#End Region
End Class
