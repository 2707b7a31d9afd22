' Prepares the deposit entry form's detail sheet and header, and decides which row menu items are
' on. The named cell styles are registered first. Next, m_SpdInfo is filled with one entry per
' field, giving its column, its row within a two-row record, and its style. Rows of the
' C11_KOUMOKU skip table then turn on skip flags in those entries or take header text boxes out of
' the tab order. SpdInitialize builds the columns from the counts in m_SpdInfo, so SetSpdInfo must
' run before it and before the skip step, which writes into the Fld array. Every method returns 0
' on success, or -255 with a message in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------------------
    ' DepositEntryForm(入力部) : クラス変数宣言部
    '---------------------------------------------------------------------------------------

    '----------------------------------------------------------
    ' 定数宣言
    '----------------------------------------------------------

    '----------------------------------------------------------
    ' スプレッドシート関連変数
    '----------------------------------------------------------

    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' ret stays -255 unless every step succeeds, so any Exit Try, whether from a failed helper
        ' or from the Catch, returns failure.
        Dim ret As Integer
        ret = -255

        Try

            PO_ErrMsg = ""
            ' Each SpdComm helper returns nonzero on failure and leaves its message in PO_ErrMsg.
            ' The first failure stops the chain, so the styles after it are never registered.
            If SpdComm.AddNamedStyle_CheckBox(DetailSheet, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If


            ' The three text styles pass the same arguments except the horizontal alignment: left,
            ' center, right.
            If SpdComm.AddNamedStyle_Text(DetailSheet, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(DetailSheet, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(DetailSheet, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' Dates use the long-date format, centered.
            If SpdComm.AddNamedStyle_DateTime(DetailSheet, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' The amount style and the integer style below differ only in their range (about
            ' ±99,999,999,999 against ±999,999,999) and in the Boolean that follows the maximum.
            If SpdComm.AddNamedStyle_Currency(DetailSheet, C_STYLENAME_KIN, 0, -99999999999.0R, 99999999999.0R, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Currency(DetailSheet, C_STYLENAME_INTEGER, 0, -999999999.0R, 999999999.0R, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If


            ret = 0
        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method that creates it, so the message ends with
            ' this form's type and this method's name. Every Catch in this file builds its message
            ' the same way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            Exit Try
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' The first loop places the eleven shown fields (indexes 0 to 10) at fixed positions. The
    ''' second loop places the four hidden fields (11 to 14) in columns after them. The code assumes
    ''' the FieldId values follow that split.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        ret = -255

        Try
            Dim fld_Idx As Integer

            PO_ErrMsg = ""

            With m_SpdInfo
                ' Each record spans two sheet rows, and Dan chooses the upper (0) or lower (1)
                ' one. Fields that share a Retu, such as KOZA_SYU_NM and KIN at column 5, sit
                ' stacked in one column.
                .DanSuu = 2
                ' Both column counts start at 0 and are only raised by the two loops below.
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' The loop bounds below are the literals 10 and 14, not these counts, so adding or
                ' removing a field means changing both places.
                .FldCnt_Dsp = 11
                .FldCnt_All = 15

                ' Fld gets 15 entries, indexes 0 to 14, one per FieldId value.
                ReDim .Fld(.FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                For fld_Idx = 0 To 10

                    With m_SpdInfo.Fld(fld_Idx)
                        ' Initialize resets the entry before the Case sets it. Only KOZA_NM sets
                        ' ColSpan and only DelChk sets RowSpan; every other field keeps what
                        ' Initialize leaves.
                        .Initialize()

                        ' Nm is the enum member's name, so the FieldId numbering must match these
                        ' indexes.
                        .Nm = CType(fld_Idx, FieldId).ToString
                        .IsDisp = True
                        .IsSkip = False
                        .CanEditAsNewRow = False

                        Select Case fld_Idx

                            ' The delete check box takes column 0 across both rows of a record and
                            ' is always skipped.
                            Case FieldId.DelChk
                                '削除チェックボックス
                                .Retu = 0
                                .Dan = 0
                                .RowSpan = 2
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                            Case FieldId.DENKU_RM
                                '電区（略称）
                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FieldId.KOZA_NM
                                '口座名
                                .Retu = 2
                                .Dan = 0
                                .ColSpan = 3
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FieldId.TEG_NO
                                '手形番号
                                .Retu = 2
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FieldId.FUR_YMD
                                '振日
                                .Retu = 3
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case FieldId.TEG_YMD
                                '手形期日
                                .Retu = 4
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            ' This field is shown but always skipped, and it sits above KIN in the
                            ' same column.
                            Case FieldId.KOZA_SYU_NM
                                .Retu = 5
                                .Dan = 0
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FieldId.KIN
                                '金額
                                .Retu = 5
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                                .CanEditAsNewRow = True

                            Case FieldId.BIKOU
                                '備考
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FieldId.SIRSK_RM
                                '仕入先略称
                                .Retu = 6
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FieldId.CHECK_MK
                                'ﾁｪｯｸ
                                .Retu = 7
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True

                            Case Else
                                ' This is reached only when an index has no Case. Exiting here
                                ' leaves m_SpdInfo partly filled and returns -255.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select

                        ' ColCnt_Dsp becomes the furthest column any shown field reaches. KOZA_NM
                        ' at Retu 2 with ColSpan 3 covers columns 2 to 4. ColCnt_All is raised
                        ' together with it so that it never falls below ColCnt_Dsp before the
                        ' hidden fields are placed.
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With
                Next fld_Idx

                Dim iRetu, iDan As Integer

                ' The hidden fields start at the first column after the shown ones. iDan starts at
                ' -1 so the first pass lands on Dan 0.
                iRetu = m_SpdInfo.ColCnt_Dsp
                iDan = -1

                For fld_Idx = 11 To 14

                    ' Dan alternates 0,1,0,1 and the column advances every second field. With
                    ' ColCnt_Dsp = C, MEI_SEQ and DENKU_CD take column C (upper, lower), and
                    ' KOZA_CD and SIRSK_CD take column C+1.
                    iDan = iDan + 1
                    If iDan > 1 Then
                        iDan = 0
                        iRetu = iRetu + 1
                    End If

                    With m_SpdInfo.Fld(fld_Idx)
                        .Initialize()

                        .Nm = CType(fld_Idx, FieldId).ToString
                        .Retu = iRetu
                        .Dan = iDan
                        ' IsDisp False keeps these fields out of SpdInitialize's visibility pass,
                        ' and their columns fall in the range it hides outright.
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case fld_Idx
                            Case FieldId.MEI_SEQ
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FieldId.DENKU_CD
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FieldId.KOZA_CD
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FieldId.SIRSK_CD
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select

                        ' After the loop, ColCnt_All is the last hidden column plus one, e.g. C+2
                        ' in the example above.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With
                Next fld_Idx

            End With

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            Exit Try
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Registers the form's shortcut list on GcShortcut1 through CtlDef.SetShortcuts.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        ret = -255

        Dim lst_Shortcuts As New List(Of String)

        Try
            PO_ErrMsg = ""

            lst_Shortcuts.Clear()

            ' The list is empty at this point, so a zero-length array is passed. Entries added to
            ' lst_Shortcuts before this call are what would be registered.
            CtlDef.SetShortcuts(Me, GcShortcut1, lst_Shortcuts.ToArray, False)


            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try

        Return ret
    End Function

    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        ret = -255

        Dim workDs As DataSet = Nothing

        Try
            Dim strSQL As String
            Dim iRow As Integer

            Dim iRet As Com01Def.Com01Err

            PO_ErrMsg = ""


            '項目スキップテーブル（C11_KOUMOKU）を検索
            strSQL = ""
            ' The first query reads the enabled skip rows for this operator (FK01.gstrInpMan) and
            ' company. Single quotes in both values are doubled so they stay inside the SQL string
            ' literals.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " A.* "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " C11_KOUMOKU AS A "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.DEN_BNR_CD = '6' AND"
            strSQL = strSQL & " A.TAN_CD = '" & Replace(FK01.gstrInpMan, "'", "''") & "' AND"
            strSQL = strSQL & " A.SIYO_KBN = 1 AND"
            strSQL = strSQL & " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            workDs = New DataSet

            iRet = FK01.gcnnMain.ExecuteAdapter(strSQL, workDs, "")
            ' ExecuteAdapter returns 0 on success. Only Com01Err.Inv, the code this method treats
            ' as "no data", leads to the fallback query; any other nonzero code fails.
            If CInt(iRet) <> 0 Then
                If iRet = Com01Def.Com01Err.Inv Then

                    '担者に登録がない場合は、担者'*'で再度検索を掛ける。
                    strSQL = ""
                    strSQL = strSQL & "SELECT"
                    strSQL = strSQL & " A.* "
                    strSQL = strSQL & "FROM"
                    strSQL = strSQL & " C11_KOUMOKU AS A "
                    strSQL = strSQL & "WHERE"
                    strSQL = strSQL & " A.DEN_BNR_CD = '6' AND"
                    ' The fallback differs from the first query only in the TAN_CD condition: it
                    ' reads the rows not tied to an operator.
                    strSQL = strSQL & " RTRIM(A.TAN_CD) = '' AND"
                    strSQL = strSQL & " A.SIYO_KBN = 1 AND"
                    strSQL = strSQL & " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                    workDs = New DataSet
                    iRet = FK01.gcnnMain.ExecuteAdapter(strSQL, workDs, "")
                    ' For the fallback, 0 goes on to the loop below, Inv returns success with no
                    ' skip changes, and anything else fails.
                    Select Case CInt(iRet)

                        Case 0
                            '成功なら何もしない

                        Case Com01Def.Com01Err.Inv
                            '該当データ無し
                            ret = 0
                            Exit Try

                        Case Else
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            Exit Try

                    End Select

                Else

                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try

                End If

            End If

            '読み込んだデータに対して
            '処理
            For iRow = 0 To workDs.Tables(0).Rows.Count - 1

                ' Only rows with CHECK_FL 1 act. CInt throws on a DBNull CHECK_FL, and the Catch
                ' turns that into failure. KOUMOKU names not listed below are ignored, and this
                ' method only ever turns skipping on.
                If CInt(workDs.Tables(0).Rows(iRow).Item("CHECK_FL")) = 1 Then

                    Select Case Trim(CStr(workDs.Tables(0).Rows(iRow).Item("KOUMOKU")))

                        Case "DEN_YMD"
                            ' Header items are skipped by taking their text box out of the tab
                            ' order, while detail items set IsSkip on their m_SpdInfo entry.
                            txtDenYmd.TabStop = False

                        Case "SIME_YMD"
                            txtSimeYmd.TabStop = False

                        Case "TAN_CD"
                            txtTanCd.TabStop = False      '担者CD

                        Case "TEKI_CD"
                            txtTekiCd.TabStop = False     '摘要CD

                        Case "TEKI_NM1"
                            txtTekiNm1.TabStop = False    '摘要名１

                        Case "TEKI_NM2"
                            txtTekiNm2.TabStop = False    '摘要名２

                        Case "DENKU_CD"
                            ' Code columns map to the field that shows them: DENKU_CD skips
                            ' DENKU_RM, KOZA_NO skips KOZA_NM, and SIRSK_CD skips SIRSK_RM.
                            m_SpdInfo.Fld(FieldId.DENKU_RM).IsSkip = True

                        Case "KOZA_NO"
                            m_SpdInfo.Fld(FieldId.KOZA_NM).IsSkip = True

                        Case "TEG_NO"
                            m_SpdInfo.Fld(FieldId.TEG_NO).IsSkip = True

                        Case "FUR_YMD"
                            m_SpdInfo.Fld(FieldId.FUR_YMD).IsSkip = True

                        Case "TEG_YMD"
                            m_SpdInfo.Fld(FieldId.TEG_YMD).IsSkip = True

                        Case "KIN"
                            m_SpdInfo.Fld(FieldId.KIN).IsSkip = True

                        Case "BIKOU"
                            m_SpdInfo.Fld(FieldId.BIKOU).IsSkip = True

                        Case "SIRSK_CD"
                            m_SpdInfo.Fld(FieldId.SIRSK_RM).IsSkip = True

                        Case "CHECK_MK"
                            'ﾁｪｯｸ
                            m_SpdInfo.Fld(FieldId.CHECK_MK).IsSkip = True

                    End Select

                End If

            Next


            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
            Exit Try
        Finally
            ' The DataSet is disposed on every exit path. The inner Try swallows disposal errors
            ' so they cannot replace ret or PO_ErrMsg.
            Try
                If Not workDs Is Nothing Then
                    workDs.Dispose()
                    workDs = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Hides each header Panel that has no visible child and shows the rest, then sizes HeaderGroup
    ''' to fit the visible panels.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        ret = -255

        Dim ctl As Control = New Control
        Dim ctlSearch As Control = New Control
        Dim flg As Boolean
        Dim iBottom As Integer
        iBottom = 0

        Try
            PO_ErrMsg = ""

            For Each ctl In HeaderPanel.Controls
                ' The test matches only controls whose runtime type name is exactly Panel, so
                ' controls of other types, including ones derived from Panel, are left alone.
                If ctl.GetType.Name = "Panel" Then
                    flg = False
                    For Each ctlSearch In ctl.Controls
                        ' Control.Visible also reads False while any ancestor is hidden, so the
                        ' result depends on the panel's and the form's visibility at the time of
                        ' the call. A panel with no children counts as empty.
                        If ctlSearch.Visible = True Then
                            flg = True
                            Exit For
                        End If
                    Next
                    If flg = False Then
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If
                End If
            Next

            ' This second pass runs after the first so that only panels now visible set the bottom
            ' edge.
            For Each ctl In HeaderPanel.Controls
                If ctl.GetType.Name = "Panel" And ctl.Visible = True Then
                    With ctl
                        If .Top + .Height > iBottom Then
                            iBottom = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' Example: visible panels ending at 60 and 95 give a height of 95 + 37 = 132. With no
            ' visible panel, the height is 37.
            HeaderGroup.Height = iBottom + 37

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            Exit Try
        End Try

        Return ret
    End Function

    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        ret = -255

        Try
            Dim iCol As Integer
            Dim aryColVisible() As Boolean
            Dim iFld As Integer

            PO_ErrMsg = ""

            DetailSheet.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'DockプロパティをFill設定
            DetailSheet.Dock = DockStyle.Fill

            'フォーカスセル設定
            SpdComm.SetFocusIndicator(DetailSheet)
            SpdComm.ChangeInputmap(DetailSheet)

            DetailSheet.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            ' Every column setting below depends on the counts that SetSpdInfo leaves in
            ' m_SpdInfo.
            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single                                      '選択範囲
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '行ヘッダ調整
                .RowHeader.Columns(-1).Resizable = False

                '行高さ調整
                .Rows.Default.Height = 20

                .Rows(-1).Resizable = False

                '列ヘッダ調整
                .ColumnHeader.Rows(-1).Resizable = False

                '列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '表示範囲外の列は非表示
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '列毎に表示・非表示を判定し、全行非表示の列は非表示にする
                ReDim aryColVisible(m_SpdInfo.ColCnt_Dsp - 1)
                ' The array covers only the shown columns, 0 to ColCnt_Dsp - 1. The hidden-field
                ' columns were already hidden by the range call above.
                For iCol = 0 To aryColVisible.Length - 1
                    aryColVisible(iCol) = False
                Next

                ' Each shown field marks columns Retu to Retu + ColSpan - 1; KOZA_NM, for example,
                ' marks 2, 3 and 4. Since ColCnt_Dsp is the largest Retu + ColSpan, no index
                ' passes the end of the array.
                For iFld = 0 To 10
                    With m_SpdInfo.Fld(iFld)
                        If .IsDisp = True Then
                            For iCol = .Retu To .Retu + .ColSpan - 1
                                aryColVisible(iCol) = True
                            Next
                        End If
                    End With
                Next

                ' A shown column stays visible only if some field with IsDisp True lies on it, so
                ' gap columns are hidden.
                For iCol = 0 To aryColVisible.Length - 1
                    If aryColVisible(iCol) = False Then
                        spd1_Main.Columns(iCol).Visible = False
                    End If
                Next

            End With

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            Exit Try
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Moves the editor to the record holding PI_Row, then turns the insert, move-up and move-down
    ''' menu items on or off from the screen permissions in m_GamenKyoka and PI_Row's position.
    ''' </summary>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        ret = -255

        Try

            PO_ErrMsg = ""

            Dim rowNow, rowNew As Integer

            ' Both rows are rounded down to the first row of their two-row record. Example:
            ' m_curRow 5 and PI_Row 8 give rowNow 4 and rowNew 8, so the editor reopens at row 9,
            ' on the same Dan of the new record.
            rowNow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            rowNew = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)
            ' The editor is hidden before it is shown again, at the same column m_curCol.
            HideEditor(True)
            ShowEditor(m_curRow + (rowNew - rowNow), m_curCol, True, False)

            Dim j As Integer
            ' j is the last row index. When rows may be added, the trailing blank record is not
            ' counted. Example: RowCount 10 gives j = 7.
            j = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                j -= m_SpdInfo.DanSuu           '空行を除く
            End If

            '行挿入
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowAdd AndAlso PI_Row <= j Then
                mnuRowIns.Enabled = True
            Else
                mnuRowIns.Enabled = False
            End If

            '行移動(上へ)
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov AndAlso m_SpdInfo.DanSuu - 1 < PI_Row AndAlso PI_Row <= j Then
                mnuRowUp.Enabled = True
            Else
                mnuRowUp.Enabled = False
            End If

            '行移動(下へ)
            If m_GamenKyoka.EditValue = True AndAlso m_GamenKyoka.RowMov AndAlso 0 <= PI_Row AndAlso PI_Row <= j - m_SpdInfo.DanSuu Then
                mnuRowDown.Enabled = True
            Else
                mnuRowDown.Enabled = False
            End If

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            Exit Try
        End Try

        Return ret

    End Function
End Class
