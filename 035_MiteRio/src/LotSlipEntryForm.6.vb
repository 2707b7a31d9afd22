' Shows stored history entries for a lot slip, one at a time, on a read-only form. RefreshRireki
' copies the entry at m_nRirekiPos in m_Rireki into the header labels. It then calls
' SetSpdFromList, which first calls SpdResizeRowCount and then writes each detail line of the
' entry into the grid spd1_Main. SubMoveBtnSyori moves m_nRirekiPos for the four navigation
' buttons and redraws through RefreshRireki. All of these read the same m_Rireki, m_nRirekiPos and
' m_SpdInfo, so m_Rireki must be non-empty and m_nRirekiPos a valid index before any of them runs.
Option Explicit On
Option Strict On

Imports MiteRio.FK01
Imports MiteRio.SpdComm2

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports GrapeCity
Imports System.Drawing

Partial Public Class LotSlipEntryForm
    Inherits FRM_COM01_001

#Region " 定数"
    Private Enum MyMode
        InitErr     '初期処理エラー
        KeyInp      'キー入力
        RirekiDsp   '履歴表示
        QuickDsp    'クイック表示
    End Enum
#End Region

#Region " 構造体定義"
    ''' <summary>
    ''' One history entry. The scalar fields feed the header labels in RefreshRireki, and Bd holds
    ''' the entry's detail lines for the grid.
    ''' </summary>
    Private Structure HeaderRecord
        Dim KAISYA_CD As String
        Dim DATA_NO As Integer
        Dim SETL_YMD As String
        Dim MON_SIMYMD As String
        Dim DEN_YMD As String
        Dim DEN_NO As Integer
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim KANSEIHIN_CD As String
        Dim KANSEIHIN_NM1 As String
        Dim KANSEIHIN_KIKAKU As String
        Dim LOT_RENBAN As Integer
        Dim LOT_NO As String
        Dim SELL_BY_YMD As String
        Dim G_TANKA_FL As String
        Dim TANI As String
        Dim JURTANI As String
        Dim KIKAKU As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim JYU_NO As String
        Dim JLINE_NO As Integer
        Dim SUR As Decimal
        Dim JUR As Decimal
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim BIKOU As String
        Dim START_YMD As String
        Dim END_YMD As String
        Dim MEMO As String
        Dim CHECK_FL As Integer
        Dim DENH_FL As Integer
        Dim LOG_FL As FKDef.genmLogKbn
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer
        Dim Bd As List(Of BodyRecord)
    End Structure

    ''' <summary>
    ''' One detail line of a history entry. SetSpdFromList writes it into a block of
    ''' m_SpdInfo.DanSuu grid rows, and a nonzero CHECK_MK shows as a checked cell.
    ''' </summary>
    Private Structure BodyRecord
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim HIN_CD As String
        Dim LOT_RENBAN As Integer
        Dim LOT_NO As String
        Dim SELL_BY_YMD As String
        Dim G_TANKA_FL As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim KOUSEI_SUR As Decimal
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim KOUSEI_JUR As Decimal
        Dim JUR As Decimal
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim CHECK_MK As Integer
    End Structure

    ''' <summary>
    ''' Indexes into m_SpdInfo.Fld, which gives each field its Dan offset and Retu column. The 20
    ''' members above Count_Dsp take values 0–19, so Count_Dsp is 20. Dummy repeats 20, so Count_All
    ''' becomes 21.
    ''' </summary>
    Private Enum fldId
        DENKU_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_CD
        SOUKO_RM
        LOT_NO
        LOT_RENBAN
        SELL_BY_YMD
        G_TANKA_FL
        KOUSEI_SUR
        SUR
        TANI_NM
        KOUSEI_JUR
        JUR
        TANKA
        KIN
        BIKOU
        BIKOU2
        CHECK_MK

        Count_Dsp '↑表示フィールド
        Dummy = Count_Dsp
        Count_All '↑全フィールド数
    End Enum

    Private Enum bgKickResult
        Ok
        Err
    End Enum

    Private Enum bgKickType
        Empty = 0
    End Enum

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' Resets every field, so a reused value carries nothing over from its last use.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = LotSlipEntryForm.bgKickType.Empty
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

#End Region

#Region " プライベート変数定義"

#End Region

#Region " コントロール"
#End Region

#Region " 共通処理"

    ''' <summary>
    ''' 履歴情報更新処理
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer
        ' Starts as an error code, so the jump to Exit_Function and the Catch path both return
        ' RTN_ERR. Only the full run reaches RTN_OK.
        Dim FUNCTION_RETURN As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            With Me.m_Rireki(Me.m_nRirekiPos)
                Me.lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Me.lblTanCd.Text = .TAN_CD
                Me.lblTanRm.Text = .TAN_RM
                Me.lblJigyouRm.Text = .JIGYOU_RM
                Me.lblJyuNo_Hd.Text = .JYU_NO
                ' A JLINE_NO of zero is shown as a blank label rather than "0".
                If .JLINE_NO = 0 Then
                    Me.lblJLineNo_Hd.Text = ""
                Else
                    Me.lblJLineNo_Hd.Text = CStr(.JLINE_NO)
                End If
                Me.lblStartYmd.Text = Com06.ToYMDFormat(.START_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Me.lblEndYmd.Text = Com06.ToYMDFormat(.END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Me.lblSoukoRm.Text = .SOUKO_RM
                Me.lblLotNo.Text = .LOT_NO
                Me.lblLotRenban.Text = CStr(.LOT_RENBAN)
                Me.lblSellByYmd.Text = Com06.ToYMDFormat(.SELL_BY_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Me.lblGTankaFl.Text = .G_TANKA_FL
                Me.lblTani.Text = .TANI
                Me.lblJurTani.Text = .JURTANI
                Me.lblKikaku.Text = .KIKAKU
                SetNumericLabelText(Me.SurLabel, .SUR)
                SetNumericLabelText(Me.JurLabel, .JUR)
                SetNumericLabelText(Me.lblTanka, .TANKA)
                SetNumericLabelText(Me.lblKin, .KIN)
                Me.lblBikou.Text = .BIKOU
                Me.lblMemo.Text = .MEMO
            End With

            ' If the grid fill fails, the header labels above already show the new entry. The
            ' position counter, log label and button fonts below keep their previous state.
            If SetSpdFromList(Me.m_Rireki(Me.m_nRirekiPos).Bd, PO_ErrMsg) <> RTN_OK Then GoTo Exit_Function


            With Me.m_Rireki(Me.m_nRirekiPos)

            End With

            ' The position is zero-based and shown one-based, so index 0 appears as "1".
            Me.lblRirekiPos.Text = CStr(Me.m_nRirekiPos + 1)

            Me.lblInpManRm.Text = Me.m_Rireki(Me.m_nRirekiPos).INPMAN_RM
            Me.lblMntYmd.Text = Me.m_Rireki(Me.m_nRirekiPos).MNT_YMD

            With Me.lblLogFl
                ' Each known log kind gets its own text and colour. Any other value falls back to
                ' a black "(不明)", so an unexpected code still shows something.
                Select Case Me.m_Rireki(Me.m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Drawing.Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Drawing.Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Drawing.Color.Red
                    Case FKDef.genmLogKbn.Cur
                        .Text = "現在"
                        .ForeColor = Drawing.Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Drawing.Color.Black
                End Select
            End With

            ' Bold fonts mark the directions that still have somewhere to go, matching the beep
            ' rule in SubMoveBtnSyori. With 3 entries at index 2, first and previous are bold,
            ' while next and last are plain.
            If Me.m_nRirekiPos > 0 Then
                Me.btnMoveFirst.Font = Me.m_fntBold
                Me.btnMovePrevious.Font = Me.m_fntBold
            Else
                Me.btnMoveFirst.Font = Me.m_fntUnBold
                Me.btnMovePrevious.Font = Me.m_fntUnBold
            End If
            If Me.m_nRirekiPos < m_Rireki.Count - 1 Then
                Me.btnMoveLast.Font = Me.m_fntBold
                Me.btnMoveNext.Font = Me.m_fntBold
            Else
                Me.btnMoveLast.Font = Me.m_fntUnBold
                Me.btnMoveNext.Font = Me.m_fntUnBold
            End If

            Me.lblMntPgId.Text = Me.m_Rireki(Me.m_nRirekiPos).MNT_PG_ID
            Me.lblMntPcNm.Text = Me.m_Rireki(Me.m_nRirekiPos).MNT_PC_NM

            FUNCTION_RETURN = RTN_OK
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class name
            ' and the method name.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
              sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
Exit_Function:
        Return FUNCTION_RETURN
    End Function

    Private Function SetSpdFromList(ByVal PI_Bd As List(Of BodyRecord), ByRef PO_ErrMsg As String) As Integer
        Dim FUNCTION_RETURN As Integer = RTN_ERR             'function戻り値

        Dim nRow As Integer

        Try
            PO_ErrMsg = ""

            ' The grid size comes from the Bd of the entry at m_nRirekiPos, not from PI_Bd.
            ' Callers must pass that same list, or rows will be missing or left over.
            If SpdResizeRowCount(PO_ErrMsg) <> RTN_OK Then GoTo Exit_Function

            With Me.m_SpdInfo
                For i As Integer = 0 To PI_Bd.Count - 1
                    ' Each record takes DanSuu rows. With DanSuu 2, record i = 3 starts at row 6,
                    ' and each field lands at that row plus its Dan, in its Retu column.
                    nRow = i * .DanSuu

                    ' The line number goes only in the row header of the first row of each block.
                    Me.spd1_Main.RowHeader.Cells(nRow, 0).Value = PI_Bd(i).LINE_NO

                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(i).DENKU_RM, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(i).HIN_CD, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(i).HIN_NM1, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(i).KIKAKU, False)
                    ' Warehouse cells are written only when gunyUSE_SOUKO is Ari. Otherwise those
                    ' cells are left untouched.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(i).SOUKO_CD, False)
                        SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(i).SOUKO_RM, False)
                    End If
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.LOT_NO).Dan, .Fld(fldId.LOT_NO).Retu, PI_Bd(i).LOT_NO, False)
                    SpdComm.SetCellValue_Integer(Me.spd1_Main, nRow + .Fld(fldId.LOT_RENBAN).Dan, .Fld(fldId.LOT_RENBAN).Retu, PI_Bd(i).LOT_RENBAN, False)
                    SpdComm.SetCellValue_Date(Me.spd1_Main, nRow + .Fld(fldId.SELL_BY_YMD).Dan, .Fld(fldId.SELL_BY_YMD).Retu, PI_Bd(i).SELL_BY_YMD, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu, PI_Bd(i).G_TANKA_FL, False)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_Bd(i).KOUSEI_SUR, False)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(i).SUR, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(i).TANI_NM, False)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nRow + .Fld(fldId.KOUSEI_JUR).Dan, .Fld(fldId.KOUSEI_JUR).Retu, PI_Bd(i).KOUSEI_JUR, False)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu, PI_Bd(i).JUR, False)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(i).TANKA, False)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(i).KIN, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(i).BIKOU, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nRow + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu, PI_Bd(i).BIKOU2, False)
                    ' The integer flag becomes a boolean for the cell: any nonzero value shows as
                    ' checked.
                    SpdComm.SetCellValue_Boolean(Me.spd1_Main, nRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, PI_Bd(i).CHECK_MK <> 0, False)

                Next i
            End With

            FUNCTION_RETURN = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                 sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

Exit_Function:
        Return FUNCTION_RETURN
    End Function

    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer
        Dim FUNCTION_RETURN As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            Dim nRowCountNow As Integer = Me.spd1_Main.RowCount
            Dim nRowCountNew As Integer

            ' The target is the number of detail lines times DanSuu. For example, 4 lines with
            ' DanSuu 2 need 8 rows.
            nRowCountNew = Me.m_Rireki(Me.m_nRirekiPos).Bd.Count * Me.m_SpdInfo.DanSuu
            ' Surplus rows are cut off the end, and missing rows are added from the current count
            ' upward. Rows already present are reused as they are, because SetSpdFromList
            ' overwrites their values.
            If nRowCountNow > nRowCountNew Then
                Me.spd1_Main.RowCount = nRowCountNew
            ElseIf nRowCountNow < nRowCountNew Then
                Dim i As Integer = nRowCountNow
                While i < nRowCountNew
                    ' The loop takes its next index from the grid's actual RowCount after each
                    ' AddNewRow, not a fixed step, so it stops once the grid reaches the target.
                    AddNewRow(Me.m_SpdInfo, Me.spd1_Main, i, cellBorderType.Meisai_Top, Nothing)

                    With Me.spd1_Main
                        ' The new block's first row gets the upper colour and the following row
                        ' the lower colour, so the blocks alternate visibly.
                        .Cells(i, 0, i, Me.m_SpdInfo.ColCnt_Dsp - 1).BackColor = Me.m_SpdRowBakcColor_Upper
                        .Cells(i + 1, 0, i + 1, Me.m_SpdInfo.ColCnt_Dsp - 1).BackColor = Me.m_SpdRowBakcColor_Lower
                    End With

                    i = Me.spd1_Main.RowCount
                End While
            End If

            FUNCTION_RETURN = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                 sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return FUNCTION_RETURN
    End Function
#End Region

#Region "コマンドボタン(移動系)"

    ''' <summary>
    ''' Picks the move by comparing the button's Name. Every move keeps m_nRirekiPos within 0 to
    ''' m_Rireki.Count - 1. At a boundary it beeps and leaves without redrawing.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)

        Dim ERRMSG As String = ""

        Try
            Select Case PI_Button.Name
                Case Me.btnMoveFirst.Name
                    If Me.m_nRirekiPos > 0 Then
                        Me.m_nRirekiPos = 0
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Me.btnMovePrevious.Name
                    If Me.m_nRirekiPos > 0 Then
                        Me.m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Me.btnMoveNext.Name
                    If Me.m_nRirekiPos < Me.m_Rireki.Count - 1 Then
                        Me.m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Me.btnMoveLast.Name
                    If Me.m_nRirekiPos < Me.m_Rireki.Count - 1 Then
                        Me.m_nRirekiPos = Me.m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                ' A button that is not one of the four is ignored.
                Case Else
                    Exit Sub
            End Select

            ' RefreshRireki reports failure through ERRMSG, and the Finally block shows any
            ' message. An Exit Sub above also passes through Finally, but ERRMSG is still empty
            ' then, so nothing appears.
            RefreshRireki(ERRMSG)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            ERRMSG = ex.Message + vbCrLf + vbCrLf + _
              sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If ERRMSG <> "" Then
                System.Windows.Forms.MessageBox.Show(ERRMSG, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region


End Class
