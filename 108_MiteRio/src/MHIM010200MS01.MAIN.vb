' Builds the display settings and search conditions for a purchase-order detail inquiry form, then
' starts the background search. SpdMakeNamedStyle, SetNrmCtlProperty and SetShortcutsAll prepare
' the grid styles, input limits and shortcut keys. InitJoken, DispJoken2 and ShrinkJoken2Panel set
' up the conditions area. RestoreColWidth and SaveColWidth move column widths between the grid,
' the m_nBdColumnWidth array and the program's ini section. SearchData ties these together:
' ErrCheck_Joken validates, the MakeSqlRead functions fill m_sBaseSql, m_sHdSql and m_sBdSql, and
' bgwKnsk runs the query against a fresh m_ds.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.ComponentModel

Partial Public Class FRM_FK03_HTU_MEI
    Inherits System.Windows.Forms.Form

    '-----------------------------------
    '定数
    '-----------------------------------

    'Spreadのスタイル名
    '-----------------------------------
    '変数
    '-----------------------------------

    '===============================================================
    '関数名　：SpdMakeNamedStyle
    '処理内容：Spreadの表示に使用する名前付きスタイルを作成する
    '引数　　：PO_ErrMsg（OUT）：メッセージ
    '戻り値　：0:正常、0以外:異常
    '===============================================================
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Starts as C_ERROR so that any exit before the final assignment reports failure.
        Dim RtnSts As Integer
        RtnSts = C_ERROR

        Try
            ' Cleared first so a caller sees text only when a step has failed.
            PO_ErrMsg = ""

            'チェックボックス
            RtnSts = SpdComm.AddNamedStyle_CheckBox(spd1,
                C_STYLENAME_CHK, PO_ErrMsg, False,
                CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            ' Each style step follows the same pattern: a nonzero status jumps straight to the
            ' return, leaving the helper's message in PO_ErrMsg, and any later styles are not
            ' created.
            If RtnSts <> 0 Then GoTo ExitRtn

            'テキスト
            RtnSts = SpdComm.AddNamedStyle_Text(spd1,
                C_STYLENAME_TEXT, PO_ErrMsg, 255, True,
                CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            If RtnSts <> 0 Then GoTo ExitRtn

            'テキスト
            RtnSts = SpdComm.AddNamedStyle_Text(spd1,
                C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
                CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If RtnSts <> 0 Then GoTo ExitRtn

            'テキスト
            RtnSts = SpdComm.AddNamedStyle_Text(spd1,
                C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center)
            If RtnSts <> 0 Then GoTo ExitRtn

            '日付
            RtnSts = SpdComm.AddNamedStyle_DateTime(spd1,
                C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True,
                CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If RtnSts <> 0 Then GoTo ExitRtn

            '金額
            RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If RtnSts <> 0 Then GoTo ExitRtn

            '数値（小数以下０を表示）
            RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If RtnSts <> 0 Then GoTo ExitRtn

            '数値（小数以下０を非表示）
            RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999, 999999999, False, PO_ErrMsg, False, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.No)
            If RtnSts <> 0 Then GoTo ExitRtn

            ' Quantity-type styles take their decimal places from the FK01 display-digit settings,
            ' so their display precision follows those globals rather than a fixed count.
            RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If RtnSts <> 0 Then GoTo ExitRtn

            RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If RtnSts <> 0 Then GoTo ExitRtn

            RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If RtnSts <> 0 Then GoTo ExitRtn

            ' The two foreign-currency styles exist only when the locked currency code is not
            ' "JPY", so code that applies C_STYLENAME_GAI_TANKA or C_STYLENAME_GAI_KIN must do so
            ' under the same condition.
            If m_InitialCond.Lock_TukaCd <> "JPY" Then  '自社通貨が外貨の場合のみ作成する
                ' Fills FK02.gusrFK02_Tuka for the locked currency so that its TANKA_KETA and
                ' KIN_KETA can supply the decimal places of the two styles below; the call's
                ' return value is not checked.
                Call FK02.FK02_Search_Tuka(m_InitialCond.Lock_TukaCd, False, "")
                '外貨単価
                RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                    C_STYLENAME_GAI_TANKA, FK02.gusrFK02_Tuka.TANKA_KETA, -999999999, 999999999, True, PO_ErrMsg, True, True, True,
                    CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
                If RtnSts <> 0 Then GoTo ExitRtn
                '外貨金額
                RtnSts = SpdComm.AddNamedStyle_Currency(spd1,
                    C_STYLENAME_GAI_KIN, FK02.gusrFK02_Tuka.KIN_KETA, -999999999, 999999999, True, PO_ErrMsg, True, True, True,
                    CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
                If RtnSts <> 0 Then GoTo ExitRtn
            End If

            ' Reached only when every applicable style was created.
            RtnSts = C_NORMAL

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

' Both the GoTo exits and the normal path return through this label.
ExitRtn:
        Return RtnSts

    End Function


    '===============================================================
    '関数名　：SetNrmCtlProperty
    '処理内容：標準コントロールのプロパティ設定する
    '引数　　：なし
    '戻り値　：なし
    '===============================================================
    Private Sub SetNrmCtlProperty()

        ' The two order-number boxes and the received-order box share the document-number format
        ' and IME mode, and each accepts at most 9 characters, which matches the 9-wide padding
        ' used in ErrCheck_Joken.
        With txtHtuNo_Fr
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode '### 2020/08/26 1行追加 #########################
            .MaxLength = 9      '### 2020/08/26 発注Noは最大9文字 #########################
        End With
        With txtHtuNo_To
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode '### 2020/08/26 1行追加 #########################
            .MaxLength = 9      '### 2020/08/26 発注Noは最大9文字 #########################
        End With
        With txtJyuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode '### 2020/08/26 1行追加 #########################
            .MaxLength = 9      '### 2020/08/26 受注Noは最大9文字 #########################
        End With

        ' The date boxes are limited to the range 1901/01/01 through 2999/12/31, given as text.
        With txtHtuYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtHtuYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtNoukiYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtNoukiYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

    End Sub


    '===============================================================
    '関数名　：SetShortcutsAll
    '処理内容：フォーム上のショートカットキーをすべて設定する
    '引数　　：PO_ErrMsg（OUT）：メッセージ
    '戻り値　：0:正常、0以外:異常
    '===============================================================
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer
        RtnSts = C_ERROR

        ' Collects the names of controls that already have their own shortcuts, so the form-wide
        ' call can be told about them.
        Dim tParentCtrls As New List(Of String)

        Try
            PO_ErrMsg = ""

            '処理開始 -------------------------------------------------------------
            tParentCtrls.Clear()
            ' The name is recorded before the control-level shortcut is set; both must stay paired
            ' for each control that gets its own shortcuts.
            tParentCtrls.Add(txtInpmanCd.Name)
            Call CtlDef.SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)
            '処理終了 -------------------------------------------------------------

            'コントロールのショートカット設定が完了した後に実行する。
            Call CtlDef.SetShortcuts(Me, GcShortcut1, tParentCtrls.ToArray(), True) 'コントロールのショートカットは優先しない

            ' An exception skips this line, so the function returns C_ERROR with the message
            ' filled.
            RtnSts = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnSts

    End Function
    '===============================================================
    '関数名　：RestoreColWidth
    '処理内容：Spreadの列幅を復元する
    '引数　　：なし
    '戻り値　：なし
    '===============================================================
    Private Sub RestoreColWidth()

        Dim sErrMsg As String = ""
        Dim sVal As String = ""

        Try
            Dim Clm As Column
            ' Header columns 0 to 9 are restored only when visible; each ini key is "ColWidth_"
            ' plus the fldIdHd enum name for that index.
            For i As Integer = 0 To 9
                Clm = spd1_Main.Columns(i)
                If Clm.Visible Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, fldIdHd).ToString, sVal) = C_NORMAL Then
                        ' A stored value that is not numeric or is below 5 is ignored, and the
                        ' column keeps its current width; for example, "3" is skipped and "120"
                        ' becomes 120.
                        If IsNumeric(sVal) AndAlso CInt(sVal) >= 5 Then Clm.Width = CInt(sVal)
                    End If
                End If
                Clm = Nothing
            Next

            ' Body widths go into m_nBdColumnWidth instead of onto a grid column, keyed by the
            ' fldIdBd enum names.
            For Idx As Integer = 0 To 12
                ' A valid stored value of 5 or more wins. Otherwise the index picks a fixed
                ' default; for example, index 4 falls back to 200 and index 6 to 20.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(Idx, fldIdBd).ToString, sVal) = 0 _
                AndAlso IsNumeric(sVal) AndAlso CInt(sVal) >= 5 Then
                    m_nBdColumnWidth(Idx) = CInt(sVal)
                ElseIf Idx = 0 Then
                    m_nBdColumnWidth(Idx) = 40
                ElseIf Idx = 1 Then
                    m_nBdColumnWidth(Idx) = 50
                ElseIf Idx = 2 Then
                    m_nBdColumnWidth(Idx) = 40
                ElseIf Idx = 3 Then
                    m_nBdColumnWidth(Idx) = 100
                ElseIf Idx = 4 Then
                    m_nBdColumnWidth(Idx) = 200
                ElseIf Idx = 5 Then
                    m_nBdColumnWidth(Idx) = 80
                ElseIf Idx = 6 Then
                    m_nBdColumnWidth(Idx) = 20
                ElseIf Idx = 7 Then
                    m_nBdColumnWidth(Idx) = 80
                ElseIf Idx = 8 Then
                    m_nBdColumnWidth(Idx) = 80
                ElseIf Idx = 9 Then
                    m_nBdColumnWidth(Idx) = 80
                ElseIf Idx = 10 Then
                    m_nBdColumnWidth(Idx) = 80
                ElseIf Idx = 11 Then
                    m_nBdColumnWidth(Idx) = 80
                ElseIf Idx = 12 Then
                    m_nBdColumnWidth(Idx) = 80
                End If
            Next

            ' Finally still runs after this Exit Sub, but sErrMsg is empty, so no message appears.
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Errors are shown to the user here instead of being returned, because this Sub has no
            ' status result.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    '===============================================================
    '関数名　：SaveColWidth
    '処理内容：Spreadの列幅を保存する
    '引数　　：なし
    '戻り値　：なし
    '===============================================================
    Private Sub SaveColWidth()

        ' All ten header widths are written whether or not the column is visible. A hidden
        ' column's saved width is then skipped on restore only while it stays hidden.
        For i As Integer = 0 To 9
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, fldIdHd).ToString, CStr(spd1_Main.Columns(i).Width))
        Next

        ' Body widths are saved from the array, not from a grid, so they persist whatever
        ' RestoreColWidth or other code last put there.
        For Idx As Integer = 0 To 12
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(Idx, fldIdBd).ToString, CStr(m_nBdColumnWidth(Idx)))
        Next

    End Sub
    '===============================================================
    '関数名　：ChangeEnabled_NyuukaFl
    '処理内容：入荷フラグ指定パネルの使用可・不可を切り替える
    '引数　　：PI_Enabled（IN）：使用可:TRUE、使用不可:FALSE
    '戻り値　：なし
    '===============================================================
    Private Sub ChangeEnabled_NyuukaFl(ByVal PI_Enabled As Boolean)

        With pnlNyuukaFl
            ' Disabling also paints the panel with the shared locked color, so the disabled state
            ' is visible. Enabling returns it to transparent.
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub
    '===============================================================
    '関数名　：DispJoken2
    '処理内容：グループボックス「抽出条件２」を表示／非表示にする
    '引数　　：PI_IsDisp（IN）：表示:TRUE、非表示:FALSE
    '戻り値　：なし
    '===============================================================
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        ' Showing uses m_nGrpJoken2Height_Disp, which ShrinkJoken2Panel recalculates. That method
        ' must run first for the collapsed layout to take effect.
        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－(F8)"
            ' m_IsDispJoken2 records the current state, and SearchData reads it to decide whether
            ' to expand the panel before focusing an error control.
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If

    End Sub
    '===============================================================
    '関数名　：InitJoken
    '処理内容：初期条件に基づいて抽出条件をセットする
    '引数　　：なし
    '戻り値　：なし
    '===============================================================
    Private Sub InitJoken()

        Dim sErrMsg As String = ""

        Try
            ' CdCheck runs right after each code box's text is set, so the box is evaluated
            ' against the default or cleared value.
            With txtSirskCd
                .Text = m_InitialCond.Default_SirskCd
                Call .CdCheck()
            End With
            txtSirskNm_Like.Text = ""
            txtHtuNo_Fr.Text = ""
            txtHtuNo_To.Text = ""
            txtJyuNo.Text = ""

            ' The bits are tested in order: Any wins if its bit is set, then All, and anything
            ' else selects Mi. For example, a default holding both the Any and All bits selects
            ' Any.
            If (m_InitialCond.Default_NyuukaFl And FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.Any) = FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.Any Then
                radNyuukaFl_Any.Checked = True
            ElseIf (m_InitialCond.Default_NyuukaFl And FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.All) = FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.All Then
                radNyuukaFl_All.Checked = True
            Else
                radNyuukaFl_Mi.Checked = True
            End If

            ' The order-date range starts from the stored default dates, while the delivery-date
            ' range starts empty.
            txtHtuYmd_Fr.Text = m_sSearchYmd_1_Def
            txtHtuYmd_To.Text = m_sSearchYmd_2_Def
            txtNoukiYmd_Fr.Text = ""
            txtNoukiYmd_To.Text = ""
            With txtChokusoCd
                .Text = ""
                Call .CdCheck()
            End With

            ' When the setting asks for the login office, the combo is positioned on
            ' FK01.gstrInpJigyou by the FK04 helper.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0 '事業指定無し
            End If
            With txtBukaCd
                .Text = ""
                Call .CdCheck()
            End With
            With txtTanCd
                .Text = ""
                Call .CdCheck()
            End With
            txtTekiNm_Like.Text = ""

            '### 2020/08/25 1行追加 #########################
            With txtHinCd
                .Text = ""
                Call .CdCheck()
            End With
            txtKenmei_Like.Text = ""

            txtHinNm_Like.Text = ""
            cboHinSyu.SelectedIndex = 0
            txtBikou_Like.Text = ""

            radCheckMk_Any.Checked = True
            With txtInpmanCd
                .Text = ""
                Call .CdCheck()
            End With

            ' The default sort is by document date, newest first.
            radSortField_DenYmd.Checked = True
            radSortOrder_Desc.Checked = True

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    '===============================================================
    '関数名　：ShrinkJoken2Panel
    '処理内容：パネル内のコントロールが全て非表示ならそのパネルを縮退する
    '引数　　：PO_ErrMsg（OUT）：メッセージ
    '戻り値　：0:正常、0以外:異常
    '===============================================================
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer
        RtnSts = C_ERROR

        Dim ctlPanel As Control = New Control
        Dim ctl As Control = New Control
        Dim bVisible As Boolean
        Dim nBottom As Integer = 0

        Try
            PO_ErrMsg = ""

            '非表示パネルを縮退する -----------------------------------------------------
            For Each ctlPanel In pnlJoken2.Controls
                ' Matching the exact type name "Panel" means only plain Panel children are
                ' considered; other controls and Panel subclasses are left alone.
                If ctlPanel.GetType.Name = "Panel" Then
                    bVisible = False
                    For Each ctl In ctlPanel.Controls
                        If ctl.Visible Then
                            bVisible = True
                            Exit For
                        End If
                    Next
                    ' A panel with no visible child is disabled and given zero height. Its Top is
                    ' unchanged, and the other panels are not moved by this code.
                    If Not bVisible Then
                        ctlPanel.Enabled = False
                        ctlPanel.Height = 0
                    End If
                End If
            Next
            '---------------------------------------------------------------------------

            '縮退状態での高さを計算する -------------------------------------------------
            For Each ctlPanel In pnlJoken2.Controls
                ' The second pass takes the lowest bottom edge of all Panel children, including
                ' collapsed ones at Top + 0.
                If ctlPanel.GetType.Name = "Panel" Then
                    With ctlPanel
                        If (.Top + .Height) > nBottom Then
                            nBottom = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' Adds a 24-pixel margin. For example, panels ending at 90 and 150 give a display
            ' height of 174.
            m_nGrpJoken2Height_Disp = nBottom + 24
            '---------------------------------------------------------------------------

            RtnSts = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnSts

    End Function
    '===============================================================
    '関数名　：ErrCheck_Joken
    '処理内容：抽出条件のフォーマットエラーをチェックする
    '引数　　：PO_ErrMsg（OUT）：メッセージ
    '戻り値　：0:正常、0以外:異常
    '===============================================================
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer
        RtnSts = C_ERROR

        Try
            ' Cleared so the caller can tell whether a failure points at a specific control.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '各条件の入力値設定が揃った後で実施すべき処理をここに入れる

            With txtSirskCd
                ' The text boxes are trimmed in place before any check. The range tests and the
                ' SQL built afterwards in SearchData then see the same trimmed values.
                .Text = .Text.Trim()
            End With
            With txtSirskNm_Like
                .Text = .Text.Trim()
            End With
            With txtHtuNo_Fr
                .Text = .Text.Trim()
            End With
            With txtHtuNo_To
                .Text = .Text.Trim()
            End With
            With txtJyuNo
                .Text = .Text.Trim()
            End With
            With txtChokusoCd
                .Text = .Text.Trim()
            End With
            With txtBukaCd
                .Text = .Text.Trim()
            End With
            With txtTanCd
                .Text = .Text.Trim()
            End With
            With txtTekiNm_Like
                .Text = .Text.Trim()
            End With

            '### 2020/08/25 4行追加 #########################
            With txtHinCd
                .Text = .Text.Trim()
            End With
            With txtKenmei_Like
                .Text = .Text.Trim()
            End With

            With txtHinNm_Like
                .Text = .Text.Trim()
            End With
            With txtBikou_Like
                .Text = .Text.Trim()
            End With
            With txtInpmanCd
                .Text = .Text.Trim()
            End With


            ' Both order numbers are right-aligned to width 9 before the string comparison so that
            ' shorter numbers sort first. For example, "99" becomes seven spaces plus "99", which
            ' is less than six spaces plus "100". Without padding, "99" would compare greater.
            If txtHtuNo_Fr.Text <> "" AndAlso txtHtuNo_To.Text <> "" _
            AndAlso txtHtuNo_Fr.Text.PadLeft(9) > txtHtuNo_To.Text.PadLeft(9) Then
                PO_ErrMsg = "発注Noの範囲指定が不正です。"
                PO_FocusCtl = txtHtuNo_To
                GoTo ExitRtn

            ElseIf Trim(txtHtuYmd_Fr.Text) <> "" AndAlso Trim(txtHtuYmd_To.Text) <> "" _
            AndAlso txtHtuYmd_Fr.Text > txtHtuYmd_To.Text Then
                ' Only the first failing range is reported, and focus goes to its "To" box.
                PO_ErrMsg = "発注日の範囲指定が不正です。"
                PO_FocusCtl = txtHtuYmd_To
                GoTo ExitRtn

            ElseIf Trim(txtNoukiYmd_Fr.Text) <> "" AndAlso Trim(txtNoukiYmd_To.Text) <> "" _
            AndAlso txtNoukiYmd_Fr.Text > txtNoukiYmd_To.Text Then
                ' The date ranges are compared as strings, so their order matches date order only
                ' for fixed-width year/month/day text. The emptiness test trims, but the
                ' comparison uses the untrimmed text.
                PO_ErrMsg = "納入期日の範囲指定が不正です。"
                PO_FocusCtl = txtNoukiYmd_To
                GoTo ExitRtn

            End If

            RtnSts = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ExitRtn:
        Return RtnSts

    End Function
    '===============================================================
    '関数名　：SearchData
    '処理内容：抽出条件に基づいてデータベースからデータを検索する
    '引数　　：PI_RefreshOnly[省略可]（IN）：得意先変更時など、条件指定再表示のスルーフラグ
    '戻り値　：なし
    '===============================================================
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)

        Dim sErrMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim blnCanDisp As Boolean = False

        Try
            ' Disabling the whole form blocks input while the background search runs. This method
            ' does not re-enable it on success.
            Enabled = False '1分以上処理がかかる場合に途中で操作されるとまずい所は使用不可にする

            ' Stored in a field so the background search can see whether this run only refreshes.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            ' The grid is emptied before any check, so a failed validation also leaves the grid
            ' blank.
            With spd1_Main
                .DataSource = Nothing

                .RowCount = 0
            End With

            '（入力パラメータが）得意先変更などによる条件指定再表示でない場合：条件検証、検索処理を行う
            If m_RefreshOnly_On_Knsk = False Then
                ' A refresh-only run skips validation and SQL building and reuses the m_sBaseSql,
                ' m_sHdSql and m_sBdSql strings from the previous search. The header and body SQL
                ' are both derived from the base SQL, so MakeSqlRead must run before the other
                ' two.
                If ErrCheck_Joken(FocusCtl, sErrMsg) <> C_NORMAL Then
                    Exit Sub
                End If
                If MakeSqlRead(m_sBaseSql, sErrMsg) <> C_NORMAL Then
                    Exit Sub
                End If

                If MakeSqlRead_Hd(m_sBaseSql, m_sHdSql, sErrMsg) <> C_NORMAL Then
                    Exit Sub
                End If

                If MakeSqlRead_Bd(m_sBaseSql, m_sBdSql, sErrMsg) <> C_NORMAL Then
                    Exit Sub
                End If

            End If

            '以前取得したデータがあればクリアする
            If m_ds IsNot Nothing Then
                ' The previous DataSet is disposed and replaced before the worker starts, so the
                ' worker always fills a new, empty set.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            ' BackgroundWorker throws InvalidOperationException if it is already busy. That lands
            ' in the Catch, and blnCanDisp stays False.
            bgwKnsk.RunWorkerAsync()
            blnCanDisp = True

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Cleanup runs only when the worker was not started, whether because of a validation
            ' error, an SQL build error or an exception. It resets the grid, the data and the SQL
            ' strings, disables btnSelect and re-enables the form.
            If blnCanDisp = False Then
                Try
                    With spd1_Main
                        .DataSource = Nothing

                        .RowCount = 0
                    End With

                    m_ds = Nothing
                    m_sBaseSql = ""
                    m_sHdSql = ""
                    m_sBdSql = ""

                    btnSelect.Enabled = False
                Catch ex2 As Exception
                End Try

                Enabled = True

                Try
                    If FocusCtl IsNot Nothing Then
                        ' If the error control sits inside pnlJoken2 while that area is hidden,
                        ' the area is shown first so the control can take focus. A parent name
                        ' shorter than nine characters makes Substring throw, and the empty Catch
                        ' then skips the focus move.
                        If FocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso
                            Not m_IsDispJoken2 Then
                            Call DispJoken2(True)
                        End If

                        ' Focus is attempted only on an enabled control, since a disabled one
                        ' cannot take it.
                        If FocusCtl.Enabled Then
                            FocusCtl.Focus()
                        End If
                    End If
                    FocusCtl = Nothing

                Catch ex3 As Exception
                End Try

                ' The message is shown last, after the form is re-enabled and focus has been
                ' placed.
                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End Try

    End Sub


End Class
