' Converts foreign-currency sales and transfer fees into yen rows of the spread, fills the footer
' collection figures, and switches a record's cell state when its delete checkbox changes. The
' spread groups its rows into records of m_SpdInfo.DanSuu rows each, and every field is reached as
' the record's first row plus Fld(n).Dan in column Fld(n).Retu. The auto-add routine runs the same
' find-or-append step three times, matching each record by the slip-type code in field 12 and
' skipping deleted records. After any cell change the routines call SpdReNumber and then
' RefreshTotal, so row numbers and totals follow the edited cells.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '帳票出力用パラメータ

#Region "スプレッドフォームのオーバーライド"

    '-------------------------------------------------------------------------------
    '　　機能：外貨入金の明細自動追加処理
    '  　引数：PI_UriGokei_Yen ... 売上合計（円）
    '  　　　：PI_UriGokei_Gaika ...売上合計（外貨）
    '  　　　：PI_Rate ... 為替レート
    '  　　　：PI_GaiTesuryo ... 外貨振込手数料（外貨）
    '　備考　：スプレッド自動追加
    '　　　　：外貨売上後に呼び出します
    '-------------------------------------------------------------------------------
    Private Sub SpdAutoAdd_GaikaMeisai(
                                        ByVal PI_UriGokei_Yen As Decimal, _
                                        ByVal PI_UriGokei_Gaika As Decimal, _
                                        ByVal PI_Rate As Decimal, _
                                        ByVal PI_GaiTesuryo As Decimal _
                                      )
        ' strMsg stays empty unless an exception is caught; the Finally block shows a message box
        ' only when it is non-empty, so errors are reported to the user and never rethrown to the
        ' caller.
        Dim strMsg As String = ""

        Try

            ' The editor is hidden before any cell is written and shown again at m_curRow/m_curCol
            ' once all three rows are done.
            HideEditor(False)

            'ガイド部（外貨売上利益）
            Const GAIDO_DENKU As String = "61A"

            'ガイド部（外貨売上損失）
            Const GAIDO_SONSITU_DENKU As String = "61B"

            '外貨振込額
            Const SHIHARAI_DENKU As String = "610"

            '外貨振込手数料
            Const SHIHARAI_GAI_DENKU As String = "611"

            Dim nGaikaFurikomi As Decimal
            Dim nGaikaFurikomiTesuryo As Decimal
            ' Worked example: 100.50 foreign at rate 150 gives 15075 yen, and a fee of 2.00 gives
            ' 300; both are rounded to 0 places using m_Toksk.KNG_HSU_FL. With a yen sales total
            ' of 15500 the difference is 15500 - 15075 - 300 = 125.
            Dim nSaTaisyaku As Decimal
            Dim strGaidoDenku As String

            '外貨振込収入額の円換算額求める
            nGaikaFurikomi = Com07.COM07_RoundDecimal(PI_UriGokei_Gaika * PI_Rate, 0, m_Toksk.KNG_HSU_FL, False)

            '外貨振込手数料の円換算額求める
            nGaikaFurikomiTesuryo = Com07.COM07_RoundDecimal(PI_GaiTesuryo * PI_Rate, 0, m_Toksk.KNG_HSU_FL, False)


            '差額〖44302:外貨売上利益〗又は〖74302:外貨売上損失〗
            nSaTaisyaku = PI_UriGokei_Yen - nGaikaFurikomi - nGaikaFurikomiTesuryo

            ' A positive difference selects code 61A and a negative one 61B. For zero the code
            ' stays empty, so the third block appends nothing and only resets the amount of a
            ' guide row that already exists.
            If nSaTaisyaku = 0 Then
                strGaidoDenku = ""
            ElseIf nSaTaisyaku > 0 Then
                strGaidoDenku = GAIDO_DENKU
            Else
                strGaidoDenku = GAIDO_SONSITU_DENKU
            End If


            '----------------------------------------------------------------------
            '外貨振込額（円換算額）
            '----------------------------------------------------------------------
        
            With m_SpdInfo
                Dim nRow As Integer
                Dim nRowCnt As Integer
                Dim nDenkuIdx As Integer
                Dim strDENKU_CD As String  '伝区コード
                ' nID = -1 means no matching record has been found yet. Each block declares its
                ' own locals inside its With, so nothing carries over from one block to the next.
                Dim nID As Integer = -1
                Dim bDel As Boolean

                ' 伝区コード
                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, SHIHARAI_DENKU)
                ' nRowCnt starts as the index of the last sheet row.
                nRowCnt = spd1_Main.RowCount - 1 '（設定行数）
  
                ' When rows may be added, the last record is kept as the blank input record, so
                ' the search stops before it and a new row is appended into it.
                If m_GamenKyoka.RowAdd = True Then
                    '行追加可能な時は末尾の1行をとばす
                    nRowCnt = nRowCnt - m_SpdInfo.DanSuu
                End If
                'ID埋込位置は仮計行、引当金行、未収金行を除く
                For nRow = 0 To nRowCnt - .DanSuu + 1 Step .DanSuu
                    ' nRow steps by DanSuu, so it is always the first row of a record. Example:
                    ' RowCount 10, DanSuu 2 and RowAdd on give nRowCnt 7, a loop over 0, 2, 4 and
                    ' 6, and an appended row at 8.
                    With .Fld(0) '削除チェックボックス
                        bDel = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    With .Fld(12) '伝票区分コード列
                        strDENKU_CD = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    '削除がONでない
                    If bDel = False AndAlso strDENKU_CD = SHIHARAI_DENKU Then
                        nID = nRow
                        Exit For
                    End If
                Next

                ' No live record matched, so a new record is created at nRowCnt + 1 with the code
                ' and name taken from the m_Denku entry for 610.
                If nID = -1 Then
                    'データがなかったのでブランク行に追加
                    nID = nRowCnt + 1
                    With m_Denku(nDenkuIdx)
                        SpdAddNewRow(nID, .DENKU_CD, .DENKU_RM)
                    End With
                End If
                ' Only the amount field is written. A reused record keeps its other cells.
                With .Fld(7)  '①金額 
                    SpdComm.SetCellValue_Decimal(spd1_Main, nID + .Dan, .Retu, nGaikaFurikomi, False)
                End With
            End With

            '----------------------------------------------------------------------
            '　外貨振込手数料
            '----------------------------------------------------------------------
      
            With m_SpdInfo
                ' Same find-or-append step as above, keyed on code 611 and writing the yen fee.
                Dim nRow As Integer
                Dim nRowCnt As Integer
                Dim nDenkuIdx As Integer
                Dim strDENKU_CD As String  '伝区コード
                Dim nID As Integer = -1
                Dim bDel As Boolean

                ' 伝区コード
                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, SHIHARAI_GAI_DENKU)
                nRowCnt = spd1_Main.RowCount - 1 '（設定行数）
   
                If m_GamenKyoka.RowAdd = True Then
                    '行追加可能な時は末尾の1行をとばす
                    nRowCnt = nRowCnt - m_SpdInfo.DanSuu
                End If
                'ID埋込位置は仮計行、引当金行、未収金行を除く
                For nRow = 0 To nRowCnt - .DanSuu + 1 Step .DanSuu
                    With .Fld(0) '削除チェックボックス
                        bDel = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    With .Fld(12) '伝票区分コード列
                        strDENKU_CD = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    '削除がONでない
                    If bDel = False AndAlso strDENKU_CD = SHIHARAI_GAI_DENKU Then
                        nID = nRow
                        Exit For
                    End If
                Next

                If nID = -1 Then
                    'データがなかったのでブランク行に追加
                    nID = nRowCnt + 1
                    With m_Denku(nDenkuIdx)
                        SpdAddNewRow(nID, .DENKU_CD, .DENKU_RM)
                    End With
                End If
                With .Fld(7)  '①金額 
                    SpdComm.SetCellValue_Decimal(spd1_Main, nID + .Dan, .Retu, nGaikaFurikomiTesuryo, False)
                End With
            End With

            '----------------------------------------------------------------------
            '　差額をガイド行に追加
            '----------------------------------------------------------------------

            With m_SpdInfo
                ' The guide row is matched on either 61A or 61B. When the difference changes sign,
                ' the existing row is recoded instead of a second guide row being added.
                Dim nRow As Integer
                Dim nRowCnt As Integer
                Dim nDenkuIdx As Integer
                Dim strDENKU_CD As String  '伝区コード
                Dim nID As Integer = -1
                Dim bDel As Boolean

                ' 伝区コード
                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, strGaidoDenku)
                nRowCnt = spd1_Main.RowCount - 1 '（設定行数）
      
                If m_GamenKyoka.RowAdd = True Then
                    '行追加可能な時は末尾の1行をとばす
                    nRowCnt = nRowCnt - m_SpdInfo.DanSuu
                End If
                'ID埋込位置は仮計行、引当金行、未収金行を除く
                For nRow = 0 To nRowCnt - .DanSuu + 1 Step .DanSuu
                    With .Fld(0) '削除チェックボックス
                        bDel = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    With .Fld(12) '伝票区分コード列
                        strDENKU_CD = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    If bDel = False Then
                        '削除がONでない
                        If strDENKU_CD = GAIDO_DENKU OrElse strDENKU_CD = GAIDO_SONSITU_DENKU Then
                            nID = nRow
                            Exit For
                        End If
                    End If
                Next

                ' A guide row is appended only for a non-zero difference. With zero and no
                ' existing row, nID stays -1 and nothing is written.
                If nID = -1 AndAlso nSaTaisyaku <> 0 Then
                    'データがなかったのでブランク行に追加
                    nID = nRowCnt + 1
                    With m_Denku(nDenkuIdx)
                        SpdAddNewRow(nID, .DENKU_CD, .DENKU_RM)
                    End With
                End If

                ' When strGaidoDenku is set, code and name are overwritten, so a 61A row becomes
                ' 61B once the difference turns negative. For zero the row keeps its code and only
                ' its amount becomes 0.
                If nID <> -1 Then
                    'データがあります
                    'ガイドの場合のみコードを設定
                    If strGaidoDenku <> "" Then
                        With .Fld(12)  '修正しました（COM002_002）2011.09.05
                            SpdComm.SetCellValue_String(spd1_Main, nID + .Dan, .Retu, m_Denku(nDenkuIdx).DENKU_CD, False)
                        End With

                        With .Fld(1)
                            SpdComm.SetCellValue_String(spd1_Main, nID + .Dan, .Retu, m_Denku(nDenkuIdx).DENKU_RM, False)
                        End With
                    End If

                    ' The difference is stored with its sign, so a loss is written as a negative
                    ' amount, for example -125.
                    With .Fld(7)  '①金額
                        SpdComm.SetCellValue_Decimal(spd1_Main, nID + .Dan, .Retu, nSaTaisyaku, False)
                    End With
                End If
            End With

            ShowEditor(m_curRow, m_curCol, False, False)

            '行番号の設定-------------------------
            SpdReNumber()

            ' RefreshTotal gets -1 here, while the delete handler passes the first row of its
            ' record.
            RefreshTotal(-1)


            Return

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message names its class and
            ' method after the exception text.
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
               objStack.GetMethod.ReflectedType.ToString & vbCrLf & _
               objStack.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    '-------------------------------------------------------------------------------
    '　機能：フッターのプロパティ設定（仮計行の設定）
    '　備考：起動時に読込、及び一括保存後に呼び出し
    '-------------------------------------------------------------------------------
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result unless all three lookups succeed. Any early Exit Function or
        ' caught exception returns -255, with PO_ErrMsg describing the failure.
        SetFooterPropaties = -255

        Try
            PO_ErrMsg = ""

            If GetTougetuKaisyuGak(m_Toksk.CD, txtDenYmd.Text, m_nTougetuKaisyu, PO_ErrMsg, m_Target.DATA_NO) <> 0 Then
                ' The callee's own message is kept after a fixed prefix, so the caller can show
                ' both.
                PO_ErrMsg = "当月回収額の算出に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Function
            End If

            '-------------------------------------------------------------------------------
            '   画面下段に回収予定額を表示
            '-------------------------------------------------------------------------------

            If GetKaisyuYoteiGak(m_Toksk.SEQSK_CD, "", txtDenYmd.Text, m_nKaisyuYotei, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "回収予定額の算出に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Function
            End If

            ' m_nKaisyuYotei first holds the amount looked up by SEQSK_CD and is shown here. It is
            ' then overwritten by the group lookup, so after return it holds the group figure.
            SetNumericLabelText(lblKaisyuYotei, m_nKaisyuYotei)

            '入金グループ回収予定額の表示制御
            If m_Toksk.NYUKIN_GRP_KBN.Trim <> "" Then

                ' The group labels are shown only when NYUKIN_GRP_KBN is non-blank. The group
                ' lookup still runs with a blank code, and its result goes into the hidden label.
                lblGrpKaisyuYotei.Visible = True
                lblGrpKaisyuYotei_Title.Visible = True

            Else

                lblGrpKaisyuYotei.Visible = False
                lblGrpKaisyuYotei_Title.Visible = False

            End If

            ' A failure here returns -255 even though the first label has already been updated.
            If GetKaisyuYoteiGak("", m_Toksk.NYUKIN_GRP_KBN.Trim, txtDenYmd.Text, m_nKaisyuYotei, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "回収予定額の算出に失敗しました。（入金グループ）" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Function
            End If

            SetNumericLabelText(lblGrpKaisyuYotei, m_nKaisyuYotei)

            '-------------------------------------------------------------------------------
            '  　ここまで
            '-------------------------------------------------------------------------------

            SetFooterPropaties = 0
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                              objStack.GetMethod.ReflectedType.ToString & vbCrLf & _
                              objStack.GetMethod.Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：削除チェックボックス変更時の呼び出し処理
    '　引数：PI_FirstRow ... データ先頭行
    '　戻値：
    '　備考：
    '-------------------------------------------------------------------------------
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        ' Same error reporting as the auto-add routine: a message box in Finally, no rethrow.
        Dim strMsg As String = ""

        Try
            With m_SpdInfo
                Dim nRow As Integer
                Dim nCol As Integer
                Dim bDel As Boolean

                With .Fld(0)  '削除チェックボックス
                    ' Only the checkbox of the record is read. PI_FirstRow must be the first row
                    ' of the record, because the Dan offsets are added to it.
                    bDel = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                If bDel = True Then
                    'チェック時はデータ入力可(削除を解除するため)
                    For nRow = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        ' Every cell of the record from the column after the checkbox to
                        ' ColCnt_Dsp - 1 is passed to SetCellState_Editable. The checkbox column
                        ' is outside this range, so it can still be unchecked.
                        For nCol = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, nRow, nCol, False)
                        Next nCol
                    Next nRow

                    With m_SpdInfo.Fld(10)
                        ' Field 10 is locked after the loop, so the loop does not override its
                        ' state.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With

                    '削除行の背景色設定
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor

                Else

                    '削除チェック解除
                    'ロックをかけない列の背景色設定
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor

                    '行単位のスプレッドロックチェック
                    SpdSetCellState_OneLine(PI_FirstRow, False)

                End If

                '行番号の設定-------------------------
                SpdReNumber()

                ' Renumbering and the total refresh run in both branches, after the cell states
                ' have changed.
                RefreshTotal(PI_FirstRow)

            End With

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
               objStack.GetMethod.ReflectedType.ToString & vbCrLf & _
               objStack.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

End Class
