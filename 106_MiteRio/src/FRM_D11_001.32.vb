' These methods react to edits in single cells of the spd1_Main grid. One clears a row's dependent
' cells when the item code changes. One handles the warehouse cell: it reloads the denku index and
' may let the user pick a lot. One writes the picked lot's values into the row, and one recomputes
' the quantity from the pack and case cells. Each cell is addressed as PI_FirstRow plus
' m_SpdInfo.Fld(n).Dan for the row and Fld(n).Retu for the column, so one record can span several
' sheet rows. Lot data passes through the shared field m_MeisaiInput_LotNo: SpdInput_On_Souko sets
' it before calling SpdInput_On_LotNo, which reads it. Each method reports an exception in a
' message box from its Finally block instead of rethrowing it.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports LornefenCommon
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.SpdComm
Imports LornefenCommon.MDBAccess
Imports MiteRio.SpdComm2
Imports MiteRio.FKDef
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '画面全体で使用
    '**************** 定数定義 ****************

    '****************共通構造体定義 ****************
    'SPREAD情報構造体


#Region "Spread入力セルEnterイベント"

    ''' <summary>入力処理用Spread１行目初期処理（品目コード、品名、入数、小数、納品日）</summary>
    ''' <param name="PI_FirstRow">対象Spread行</param>
    ''' <param name="PI_RefreshTotal">フッター処理（数量合計、伝区明細残）を実行するか？</param>
    ''' <remarks>
    '''   品目コード変更時の入力初期処理を行う。
    ''' </remarks>
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer _
                                      , Optional ByVal PI_RefreshTotal As Boolean = True)

        ' StrMsg stays empty unless the Catch block fills it, and Finally shows a box only when it
        ' is not empty, so an exception never reaches the caller.
        Dim StrMsg As String = ""

        ' An exit from anywhere in this Try, including the Exit Sub below, still runs Finally,
        ' which stays silent while StrMsg is empty.
        Try


            ' Every cell offset is added to PI_FirstRow, so the argument must be the record's
            ' first sheet row. The item code cell Fld(4) is left as it is. The cells Fld(7),
            ' Fld(8) and Fld(40) are cleared only when warehouse use is enabled, and Fld(14) and
            ' Fld(15) only when case use is enabled; otherwise they keep their old values. Both
            ' unit cells go back to "P" rather than to blank.
            With m_SpdInfo

                'ＳＰＲＥＡＤ入力初期処理（品目コード以外）
                'JANコード
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")
                'ブランド
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")

                'FK01.INI参照 倉庫使用
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    '標準規格
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                    '入目(現在はOHENより仕入先、品目ごとに入目取得）
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                    'DB従属規格コード
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "")
                End If
                'タグ
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, "")
                'タグ連番
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, 0)
                '販売期限日
                SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "")

                '入庫日
                SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(63).Dan, m_SpdInfo.Fld(63).Retu, "")

                'FK01.INI参照 入数ケース数
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    'ケース数
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0)
                    '入数
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0)
                End If

                '数単位
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "P")
                '重量単位
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, "P")
                '数量（バラ）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)
                '単位
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "")
                'サ数
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0)
                '数単位名
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, "")

                '換算重量
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, 0)
                '原価単価（数）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)
                '原単価（重量）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, 0)
                '原価額
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, 0)
                '売上単価（数）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, 0)
                '売上単価（重量）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0)
                '登録前品目チェックＯＫ
                SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, False)

                'Ｖ２上代単価(数)
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, "")

                '納品書名
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, "")

                '納品書集約元行No(ADD 2009.05.19)
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, 0)
                '納品書集約先行No(ADD 2009.05.19)
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 0)

                '原価反映済数量(ADD 2009.05.19)
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, 0)
                '原価反映済重量(ADD 2009.05.19)
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, 0)

                '--------------
                '2009.06.02 ADD Start
                '--------------
                'EDI発注No
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, "")
                'EDI累計枝番
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, 0)

                '--------------
                '2009.10.02 ADD Start
                '--------------
                '表示_原単価
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, "")
                'I_更新
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, 0)

                '数換算率
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, 0)
                '重量換算率
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0)
                '数増減幅
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0)
                '単価変更FL（主）
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, 0)
                '単価変更FL（従）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, 0)
                'ｹｰｽ数（仮）
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, 0)
                '原価単価変更前
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, 0)

            End With

            'スプレッドセル状態制御処理
            SpdSetCellState_OneLine(PI_FirstRow)

            ' The footer is refreshed only after the cell states are reset, so the totals see the
            ' zeroed quantities. Passing False leaves the footer as it was.
            If PI_RefreshTotal = True Then
                'スプレッドのフッター処理(数量合計、残)
                RefreshTotal(PI_FirstRow)
            End If

            Exit Sub

        Catch ex As Exception

            ' Frame 0 is the running method, so the message names this method and its declaring
            ' type rather than the caller.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) '自分 = 0、呼び出し元 = 1
            ' The message is laid out as the exception text, a blank line, the type name, and then
            ' the method name.
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            ' Every failure path ends here, and the box uses C_GAMEN_NAME as its caption.
            If StrMsg <> "" Then
                'エラーがあればメッセージ表示
                MessageBox.Show(StrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

        ' This line is reached only after an exception, because the normal path has already left
        ' at the earlier Exit Sub.
        Exit Sub
    End Sub

    ''' <summary>仕入先セル入力処理</summary>
    ''' <param name="PI_FirstRow">対象Spread行</param>
    ''' <param name="PI_RefreshTotal">フッター処理（数量合計、伝区明細残）を実行するか？</param>
    ''' <remarks>
    '''   仕入先変更時の入力初期処理を行う。
    ''' </remarks>
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer _
                                  , Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim StrMsg As String = ""

        ' SoukoCd is read from Fld(39). It is used both to rebuild the denku index and as the
        ' PI_DenkuCd argument of SpdInput_On_LotNo.
        Dim SoukoCd As String

        '数単位
        Dim SU_TANI As String = "P"

        ' The message-box-in-Finally pattern is the same as in SpdInput_On_HinCd_Clear.
        Try

            With m_SpdInfo

                ' The warehouse code is read first so that FK07_GetDenkuIdx updates m_Denku before
                ' anything else runs.
                SoukoCd = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)

                'セル内容変更による伝区インデックス再取得
                FK07.FK07_GetDenkuIdx(m_Denku, SoukoCd)

                'JANコード
                Dim JaN_Cd As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)

                '品コード
                Dim HinCd As String = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)

                '入数
                Dim Irisu As Decimal = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)

                '数単位
                SU_TANI = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                '更新
                Dim _Update As Integer = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu)
                '単価
                Dim _tanka As Decimal = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu)
                '仕入区分
                Dim _shiire As Integer = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu)

                ' The lot dialog opens only when the integer in Fld(55) is exactly 1. For any
                ' other value, this method only refreshes the denku index and the cell states.
                If _shiire = 1 Then
                    Dim SELECT_LOT As FK13Lot.gtypFK13SelLot
                    ' SELECT_LOT starts empty and is used as the chosen lot only when
                    ' ShowLotZaikoBox returns 0. Any other result leaves the row's lot cells
                    ' unchanged.
                    SELECT_LOT = Nothing

                    'ロット参照画面呼び出し
                    '実仕入時にのみ LOT_NOは実データがふられるので注意

                    If ShowLotZaikoBox(PI_FirstRow _
                                      , False _
                                      , SELECT_LOT _
                                      , False _
                                      , False _
                                      ) = 0 Then

                        'ロット参照にてOK ボタン押下時
                        '選択ロットの品目情報を入力する。
                        m_MeisaiInput_LotNo = SELECT_LOT

                        ' The selection is copied into m_MeisaiInput_LotNo because
                        ' SpdInput_On_LotNo reads every lot field except the number from that
                        ' shared field. SU_TANI, the row's count unit from Fld(12), decides which
                        ' lot price is used. ReCalc_GenkaFl is False, so no cost recalculation
                        ' follows.
                        Call SpdInput_On_LotNo(PI_FirstRow, SoukoCd, SU_TANI, m_MeisaiInput_LotNo.LOT_NO, False, False)

                    End If

                End If

            End With

            'スプレッドセル状態制御処理
            SpdSetCellState_OneLine(PI_FirstRow)

            ' The cell states are reset whether or not a lot was chosen. This path calls no footer
            ' refresh.
            Exit Sub

        Catch ex As Exception

            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) '自分 = 0、呼び出し元 = 1
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            If StrMsg <> "" Then
                'エラーがあればメッセージ表示
                MessageBox.Show(StrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Sub

    End Sub

    ''' <summary>ロットNoセル入力処理</summary>
    ''' <param name="PI_FirstRow">対象Spread行</param>
    ''' <remarks>
    '''   ロット参照ボックス選択してきた品目情報を設定する。
    ''' </remarks>
    Private Sub SpdInput_On_LotNo(ByVal PI_FirstRow As Integer _
                                  , ByVal PI_DenkuCd As String _
                                  , ByVal PI_GTankaFl As String _
                                  , ByVal PI_LotNo As String _
                                  , ByRef PO_UpdCell As Boolean _
                                  , Optional ByVal ReCalc_GenkaFl As Boolean = False)

        Dim StrMsg As String = ""

        ' WkGenka holds the lot price picked by unit. It is written to both Fld(22) and Fld(62).
        Dim WkGenka As Decimal      'ロットマスタ.原価が金額固定の列か
        ' WkCalc_Flg is filled in by SetCellValue_Decimal for Fld(22). It triggers a recalculation
        ' only together with ReCalc_GenkaFl.
        Dim WkCalc_Flg As Boolean = False               '行再設定が必要かのフラグ

        ' Errors here are shown from this method's own Finally, so a caller such as
        ' SpdInput_On_Souko carries on to its cell-state step.
        Try

            With m_SpdInfo

                'ロットNO
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, PI_LotNo)
                'ロット連番
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, m_MeisaiInput_LotNo.LOT_RENBAN, PO_UpdCell)
                '販売期限日
                SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, m_MeisaiInput_LotNo.SELL_BY_YMD)
                '原単価は P C なら LOTの原単価、D なら LOTの原単価（重量）
                If PI_GTankaFl = "P" OrElse PI_GTankaFl = "C" Then
                    ' For example, a PI_GTankaFl of "P" or "C" takes the per-count price
                    ' LOT_GENTANKA.
                    WkGenka = m_MeisaiInput_LotNo.LOT_GENTANKA
                Else
                    ' Any other value, such as "D" or an empty string, takes the weight price
                    ' LOT_GENTANKA_JYU.
                    WkGenka = m_MeisaiInput_LotNo.LOT_GENTANKA_JYU
                End If
                ' The value of WkCalc_Flg is passed in and comes back to gate the recalculation
                ' below. Fld(62) is then written with a literal True instead.
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, WkGenka, WkCalc_Flg)

                '原単価 更新フラグを 1
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, WkGenka, True)

                '品名（規格）  
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, m_MeisaiInput_LotNo.KIKAKU, True)
                '単位名
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, m_MeisaiInput_LotNo.TANI_NM, True)
                'DB入庫日
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, m_MeisaiInput_LotNo.LOT_IN_YMD, True)

                ' An empty lot number clears the pre-registration check flag in Fld(28), so the
                ' row has to pass that check again. A non-empty lot number leaves the flag as it
                ' is.
                If PI_LotNo = "" Then
                    '登録前品目チェックＯＫの値をFalseにする
                    SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, False)
                End If

                ' Both flags must be True before the row is recalculated. The call from
                ' SpdInput_On_Souko passes False, so that path never recalculates here.
                If ReCalc_GenkaFl = True Then
                    If WkCalc_Flg = True Then
                        ' The cost recalculation for the row is delegated to SpdInput_On_GenTanka,
                        ' with True as its second argument.
                        SpdInput_On_GenTanka(PI_FirstRow, True)
                    End If
                End If

            End With

            ' This method does no cell-state or footer work itself; SpdInput_On_Souko resets the
            ' cell states after calling it.
            Exit Sub

        Catch ex As Exception

            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) '自分 = 0、呼び出し元 = 1
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            If StrMsg <> "" Then
                'エラーがあればメッセージ表示
                MessageBox.Show(StrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

        Exit Sub
    End Sub


    ''' <summary>入数ケース数セル入力処理</summary>
    ''' <param name="PI_FirstRow">対象Spread行</param>
    ''' <param name="PI_RefreshTotal">フッター処理（数量合計、伝区明細残）を実行するか？</param>
    ''' <remarks>
    '''   入数ケース数計算する。
    ''' </remarks>
    Private Sub SpdInput_On_IriSur_CaseSur(ByVal PI_FirstRow As Integer _
                                           , Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim StrMsg As String = ""


        ' IRISU is read from Fld(14) and CASE_SU from Fld(15). AutoCalc_Sur derives SUR from the
        ' two, and SUR is written into Fld(16).
        Dim IRISU As Decimal
        Dim CASE_SU As Decimal
        Dim SUR As Decimal
        ' SetCellValue_Decimal reports through Sur_Change_Flg whether writing Fld(16) should
        ' cascade.
        Dim Sur_Change_Flg As Boolean = False


        ' Failures are handled as in the other methods: the text is shown once from Finally, and
        ' nothing is rethrown.
        Try

            With m_SpdInfo

                '入数
                IRISU = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)
                'ケース数
                CASE_SU = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                '数計算
                Call AutoCalc_Sur(IRISU, CASE_SU, SUR)

                '数
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, SUR, Sur_Change_Flg)


                ' When the flag comes back False, SpdInput_On_Sur is not called, so the footer is
                ' not refreshed even when PI_RefreshTotal is True. When it is True,
                ' PI_RefreshTotal is passed through unchanged.
                If Sur_Change_Flg = True Then
                    '数単価セル入力処理
                    Call SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            Exit Sub

        Catch ex As Exception

            ' The message names this method, taken from stack frame 0.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) '自分 = 0、呼び出し元 = 1
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            ' The box appears only on the exception path, because StrMsg is empty otherwise.
            If StrMsg <> "" Then
                'エラーがあればメッセージ表示
                MessageBox.Show(StrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Sub
    End Sub


#End Region

End Class
