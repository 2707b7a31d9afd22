' Shows one payment history entry in the Spread grid and moves between entries. The shared index
' m_nRirekiPos selects the entry in m_Rireki: the move buttons change it and then call
' RefreshRireki. SetSpdFromList first fits spd1_Main to the current entry through
' SpdResizeRowCount. It then writes each body line across m_SpdInfo.DanSuu rows, placing each
' value at the row offset and column that m_SpdInfo.Fld holds for its FieldId. The grid, button
' and link procedures catch exceptions and turn them into message text.
#Region "Imports宣言"
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Input
#End Region
Partial Public Class PaymentHistoryForm
    Inherits FRM_COM01_001

#Region "列挙子宣言"
    ''' <summary>
    ''' QuickDsp has no explicit value, so it follows RirekiDsp and takes 3.
    ''' </summary>
    Private Enum MyMode     '画面初期化時の実行モード
        InitErr = 0         'ファイル読込エラー
        KeyInp = 1          '検索キー入力（初期入力）
        RirekiDsp = 2       '履歴表示モード
        QuickDsp            '履歴クイック表示モード
    End Enum
    Enum bgKickType
        'BgKick！！！
        Empty
    End Enum
    Enum bgKickResult
        'BgKickError！！！
        Ok
        Err
    End Enum
    ''' <summary>
    ''' The members before Count_Dsp index m_SpdInfo.Fld, numbered from DENKU_RM = 0 to CHECK_MK =
    ''' 11, so Count_Dsp is 12. Dummy repeats 12 so that Count_All comes out as 13. A new display
    ''' column must go above Count_Dsp to be counted.
    ''' </summary>
    Private Enum FieldId
        'In Mem 項目
        DENKU_RM                 '伝区
        KAZEI_RM                 '課税
        KOZA_NM                  '口座名
        TEG_NO                   '手形番号
        FUR_YMD                 '振出日
        TEG_YMD                  '手形期日
        KOZA_SYU_NM             '口座種別
        KIN                      '金額
        MIHA_KIN                  '未払金額
        BIKOU               '備考
        TOKSK_RM                     '摘要
        CHECK_MK                  'チェックマーク

        'Spread表示項目
        Count_Dsp      '（内部）Spread表示項目数
        Dummy = Count_Dsp

        '（内部）すべてのカラム定義数
        Count_All
    End Enum
#End Region

#Region "構造体宣言"
    '手形情報構造体
    Private Structure PaymentBody
        ''' <summary>
        ''' One body line per displayed record. SetSpdFromList shows every field except DENKU_CD,
        ''' KAZEI_CD, KOZA_CD and TOKSK_CD, and it shows KOZA_SYU as a name through GetKozaSyuNm.
        ''' </summary>
        Public LINE_NO As Integer '行番号
        Public DENKU_CD As String '伝区コード
        Public DENKU_RM As String '伝区略名
        Public KAZEI_CD As String '課税コード
        Public KAZEI_RM As String '課税略名
        Public KOZA_CD As String '口座コード
        Public KOZA_NM As String '口座名
        Public KOZA_SYU As FKDef.genmKozaSyu '口座種別
        Public TEG_NO As String '手形番号
        Public FUR_YMD As String '振出日
        Public TEG_YMD As String '手形期日
        Public KIN As Decimal '金額
        Public MIHA_KIN As Decimal '未払金額
        Public BIKOU As String '備考
        Public TOKSK_CD As String '摘要コード
        Public TOKSK_RM As String '摘要略名
        Public CHECK_MK As Integer 'チェックマーク
    End Structure
    '取引情報構造体
    Private Structure PaymentHeader
        ''' <summary>
        ''' Header of one history entry; its body lines are kept in Bd.
        ''' </summary>
        Public KAISYA_CD As String '会社コード
        Public DATA_NO As Integer 'データ番号
        Public DEN_NO As Integer '伝票番号
        Public SETL_YMD As String '決算処理日
        Public MON_SIMYMD As String '月初日付
        Public DEN_YMD As String '伝票日付
        Public SIRSK_CD As String '仕入先コード
        Public TAN_CD As String '担当コード
        Public TAN_RM As String '担当略名
        Public BUKA_CD As String '部課コード
        Public JIGYOU_CD As String '事業コード
        Public JIGYOU_RM As String '事業略名
        Public SIME_YMD As String '締め日
        Public SHADEN_SYU_FL As FKDef.genmNyuShaDenSyuFl '入出金伝票種別フラグ
        Public TEKI_CD As String '摘要コード
        Public TEKI_NM1 As String '摘要名１
        Public TEKI_NM2 As String '摘要名２
        Public TUKA_CD As String '通貨コード
        Public RATE As Decimal 'レート
        Public FILE_PATH As String 'ファイルパス
        Public FB_FL As Integer 'ＦＢフラグ
        Public DENH_FL As Integer '電発フラグ
        Public TENSO_FL As FKDef.genmTensoFl '転送フラグ
        Public SIH_FL As Integer '支払更新済フラグ
        Public LOG_FL As FKDef.genmLogKbn 'ログフラグ
        Public MNT_YMD As String 'メンテナンス日
        Public MNT_PG_ID As String 'メンテナンス時プログラムID
        Public MNT_PC_NM As String 'メンテナンス時端末コード
        Public INPMAN As String '入力者
        Public INPMAN_RM As String '入力者略名
        Public CNTER As Integer '手形枚数
        Public GokeiKin As Decimal '合計金額
        ''' <summary>
        ''' A List is a reference type, so a copied PaymentHeader shares the same Bd list. Bd stays
        ''' Nothing until it is assigned, and SpdResizeRowCount reads Bd.Count of the current entry.
        ''' </summary>
        Public Bd As List(Of PaymentBody) '明細部
    End Structure
#End Region

#Region "内クラス宣言"
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public DoujiHtuIdx As Integer
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' Resets every field to an empty state; the structure's default would leave the strings
        ''' Nothing and DoujiHtuIdx at 0, whereas this sets "" and -1.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
#End Region

#Region "イベント宣言"
    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)  'データ更新処理イベント
#End Region

#Region "Enum宣言"

#End Region

#Region "Const宣言"
#End Region

    ' ******************************************************************************
    '   【変数定義】
    ' ******************************************************************************

#Region "Controls"
#End Region

#Region "Mems"
#End Region
    ' ******************************************************************************
    '   【PROCEDURE】
    ' ******************************************************************************
#Region "Functionｰ共通処理"
    ' ******************************************************************************
    ' * Spread表示リストから画面表示用データ構造体へ転記
    ' ******************************************************************************
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of PaymentBody), ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success and stays -255 on any failure, with the reason in PO_ErrMsg; a
        ' failed resize also leaves -255 and skips all cell writes.
        SetSpdFromList = -255 ': Return値初期設定(異常終了値)
        Try
            '■初期処理
            PO_ErrMsg = ""

            'スプレッド行数調節
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            Dim iNowDan As Integer 'スタート行（段落）index

            With m_SpdInfo
                '表示
                For iLoop As Integer = 0 To PI_Bd.Count - 1
                    ' Record iLoop starts at row iLoop * DanSuu: with DanSuu 2, record 3 starts at
                    ' row 6, and a field whose Dan is 1 lands on row 7 in column Retu.
                    iNowDan = iLoop * .DanSuu

                    '行番号
                    spd1_Main.RowHeader.Cells(iNowDan, 0).Value = PI_Bd(iLoop).LINE_NO
                    '伝区
                    With .Fld(FieldId.DENKU_RM)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).DENKU_RM, False)
                    End With
                    '課税
                    With .Fld(FieldId.KAZEI_RM)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).KAZEI_RM, False)
                    End With
                    '口座名
                    With .Fld(FieldId.KOZA_NM)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).KOZA_NM, False)
                    End With
                    '口座種別
                    With .Fld(FieldId.KOZA_SYU_NM)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, GetKozaSyuNm(PI_Bd(iLoop).KOZA_SYU), False)
                    End With
                    '手形番号
                    With .Fld(FieldId.TEG_NO)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).TEG_NO, False)
                    End With
                    '振出日
                    With .Fld(FieldId.FUR_YMD)
                        SpdComm.SetCellValue_Date(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).FUR_YMD, False)
                    End With
                    '手形期日
                    With .Fld(FieldId.TEG_YMD)
                        SpdComm.SetCellValue_Date(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).TEG_YMD, False)
                    End With
                    '金額
                    With .Fld(FieldId.KIN)
                        SpdComm.SetCellValue_Decimal(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).KIN, False)
                    End With
                    '未払金額
                    With .Fld(FieldId.MIHA_KIN)
                        SpdComm.SetCellValue_Decimal(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).MIHA_KIN, False)
                    End With
                    '備考
                    With .Fld(FieldId.BIKOU)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).BIKOU, False)
                    End With
                    '摘要
                    With .Fld(FieldId.TOKSK_RM)
                        SpdComm.SetCellValue_String(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).TOKSK_RM, False)
                    End With

                    'チェックマーク
                    With .Fld(FieldId.CHECK_MK)
                        ' Any non-zero CHECK_MK shows as ticked and zero as unticked.
                        SpdComm.SetCellValue_Boolean(spd1_Main, iNowDan + .Dan, .Retu, PI_Bd(iLoop).CHECK_MK <> 0, False)
                    End With
                Next
            End With
            '■終了処理
            SetSpdFromList = 0          '戻り値 = 正常終了
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            ' The message holds the exception text, then the declaring type and name of this
            ' method, taken from frame 0 of a fresh stack trace.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Makes spd1_Main hold exactly Bd.Count * DanSuu rows for the current entry and returns 0, or
    ''' -255 with PO_ErrMsg set; an out-of-range m_nRirekiPos ends in that error path.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer
        SpdResizeRowCount = -255 ': Return値初期設定(異常終了値)
        Try
            PO_ErrMsg = ""
            Dim nowRowCnt As Integer = spd1_Main.RowCount
            ' Example: 5 body lines with DanSuu 2 need 10 rows; 10 existing rows are left as they
            ' are, and an empty Bd gives 0 rows.
            Dim newRowCnt As Integer = m_Rireki(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu
            If nowRowCnt > newRowCnt Then
                ' Shrinking simply cuts the rows beyond the new count; the rows kept are not
                ' restyled.
                spd1_Main.RowCount = newRowCnt
            ElseIf nowRowCnt < newRowCnt Then
                Dim rowline As Integer = nowRowCnt
                Do While rowline < newRowCnt
                    ' Each pass appends a new record block at rowline with the Meisai_Top border.
                    Call SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, rowline, SpdComm2.cellBorderType.Meisai_Top, Nothing)
                    With spd1_Main
                        ' The first two rows of each new block get the upper and lower band
                        ' colours, across all ColCnt_Dsp display columns.
                        .Cells(rowline, 0, rowline, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(rowline + 1, 0, rowline + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' The loop re-reads RowCount rather than adding a fixed step, so it advances
                    ' by however many rows AddNewRow created.
                    rowline = spd1_Main.RowCount
                Loop
            End If
            SpdResizeRowCount = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Moves m_nRirekiPos according to the clicked button and redisplays; at a boundary it beeps
    ''' and returns without refreshing.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As System.Windows.Forms.Button)
        Dim sErrMsg As String = ""                  'エラーMsg
        Try
            ' The match is on the control Name, so a button whose name matches none of the four
            ' does nothing.
            Select Case PI_Button.Name
                Case btnMoveFirst.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        ' Already at the first entry, so there is nothing to move to.
                        Beep()
                        Exit Sub
                    End If
                Case btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case btnMoveNext.Name
                    ' With 5 entries the last index is 4, so Next at 4 beeps. With no entries the
                    ' bound is -1 and Next also beeps.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select
            ' Runs only after the position has changed; any text left in sErrMsg is shown by the
            ' Finally block.
            Call RefreshRireki(sErrMsg)
            Exit Sub
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub
        Finally
            'エラー発生時はエラーMsgBox表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "ユーザーイベント処理(関数)"
#Region "初期化処理"

#End Region

#Region "Spread処理"
#End Region

#Region "ファンクション取得処理"

#End Region
#End Region
#Region "ユーザーイベント処理(サブルーチン)"
#Region "初期化処理"

#End Region

#Region "コントロール初期処理"


#End Region

#Region "ファンクションボタン押下処理"


#End Region

#Region "ボタン処理"
    ''' <summary>
    ''' A blank or space-only label does nothing; otherwise the trimmed text is passed to
    ''' COM08_OpenFile as the path to open.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
        Dim sErrMsg As String = ""                  'エラーMsg
        Try
            If lblFilePath.Text.Trim <> "" Then
                COM08_OpenFile(lblFilePath.Text.Trim)
            End If
            Exit Sub
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub
        Finally
            'エラー発生時はエラーMsgBox表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "浮動処理"

#End Region

#End Region

End Class
