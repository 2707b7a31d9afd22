' Works out current stock for one item so the inventory entry screen can show it: per warehouse in
' CalcAllZaiko, and per lot for one warehouse in CalcAllLotZaiko. Both start from stored stock,
' then fold in the entry being edited. That means the saved entry (m_NskOld) or the lines on the
' grid (spd1_Main), as chosen by the processing type index of cboSyoriKbn and by m_Mode.
' CalcAllZaiko calls Read_M52_HIN first so item and office names are filled. ShowZaikoBox feeds
' CalcAllZaiko's result to the FK13 reference window. Each function returns 0 on success, 15 for
' no data and -255 on failure, with the message in the ByRef error string.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields


Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001


#Region "インスタンス変数"

#End Region

#Region "コントロール"

#End Region

#Region "ユーザー定義FUNCTION"
    ''' <summary>
    ''' 指定商品の倉庫を問わない現在在庫を得る
    ''' </summary>
    ''' <param name="PI_HinCd">[IN ]商品コード</param>
    ''' <param name="PI_SoukoCd">[IN ]操作倉庫コード</param>
    ''' <param name="PI_KJnYmd">[IN ]基準年月日[YYYYMMDD]</param>
    ''' <param name="PO_ZaikoArg">[OUT]現在在庫</param>
    ''' <param name="PO_ErrMsg">[OUT]メッセージ文字列</param>
    ''' <returns> =0:取得成功
    '''           >0:該当データなし
    '''           <0:エラー
    '''          </returns>
    Private Function CalcAllZaiko(ByVal PI_HinCd As String, _
                                  ByVal PI_SoukoCd As String, _
                                  ByVal PI_KJnYmd As String, _
                                  ByRef PO_ZaikoArg As FK13.gtypFK13ZaikoArg, _
                                  ByRef PO_ErrMsg As String _
                                  ) As Integer

        ''グローバル変数にアクセスするので注意する事。

        Dim RtnSts As Integer = -255

        ' The result is always a fresh PO_ZaikoArg: one Meisai entry per warehouse stocking the
        ' item, plus a running Total; the stored totals come from the warehouse/item master plus
        ' cumulative movements.
        Dim Com01Err As Com01Def.Com01Err
        Dim SQL_SENTENCE As String
        Dim DsFK13 As DataSet = Nothing
        Dim strKjnYmd As String = ""
        Dim Ruikei As New FK11.gtypFK11RuikeiSum
        Dim Buf_NYUSOUKO_CD As String = ""
        Dim Buf_SYUSOUKO_CD As String = ""
        ' Stays 0 in the add modes; otherwise holds the saved entry's DATA_NO and is passed to
        ' GetRuikeiSum below.
        Dim Buf_NSK_DATANO As Integer = 0
        ' Quantity and amount of the item currently entered on screen, filled by GetMeisaiSur and
        ' added to or subtracted from one or two warehouses below.
        Dim Work_Sur As Decimal = 0
        Dim Work_Jur As Decimal = 0

        ' Any Exit Try before RtnSts = 0 leaves the -255 default (or 15) as the result.
        Try

            ''初期処理
            PO_ErrMsg = ""
            ' Trimming here means both the stored HIN_CD and the SQL literal use the trimmed code.
            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)

            ''在庫情報の初期化
            PO_ZaikoArg.Initialize()
            ''引数スキーマの設定
            PO_ZaikoArg.HIN_CD = PI_HinCd
            strKjnYmd = PI_KJnYmd

            ''構成商品画面の処理区分に応じて、入出庫の指定を行う
            Select Case cboSyoriKbn.SelectedIndex
                ' Receiving only moves stock into the inbound warehouse, so only that code is
                ' kept; the other buffer stays blank and can never match a warehouse row.
                Case 1   '入荷
                    Buf_NYUSOUKO_CD = Trim(Me.txtNyuSoukoCd.Text)    '入庫倉庫

                ' Indexes 2 and 5 only take stock out of the outbound warehouse.
                Case 2, 5   '出荷
                    Buf_SYUSOUKO_CD = Trim(Me.txtSyuSoukoCd.Text)    '出庫倉庫

                ' Any other index, such as a warehouse transfer, keeps both codes; the adjustment
                ' further down decides which are used.
                Case Else
                    Buf_NYUSOUKO_CD = Trim(Me.txtNyuSoukoCd.Text)    '入庫倉庫
                    Buf_SYUSOUKO_CD = Trim(Me.txtSyuSoukoCd.Text)    '出庫倉庫

            End Select

            ''画面動作モードによる処理分け
            Select Case m_Mode
                ''追加処理中の場合
                Case MyMode.AddSelectWarehouse, MyMode.AddEntry
                    ''何もしない

                    ''更新処理中の場合
                Case Else
                    ''更新前のデータNoを取得する（入庫を元に戻してから計算する！）
                    Buf_NSK_DATANO = m_NskOld.DATA_NO

            End Select

            ''今回入力中の入出庫数量を得る
            If GetMeisaiSur(PI_HinCd, PI_SoukoCd, Work_Sur, Work_Jur, PO_ErrMsg) < 0 Then Exit Try

            ''故意に在庫計算前に、商品の情報を取得しておく
            If Read_M52_HIN( _
                            PI_HinCd, _
                            PO_ZaikoArg.HIN_NM1, _
                            PO_ZaikoArg.Hin_JIGYOU_CD, _
                            PO_ZaikoArg.Hin_JIGYOU_RM, _
                            PO_ErrMsg) < 0 Then Exit Try

            ' Lists every warehouse holding the item for the current company, ordered by warehouse
            ' code so Meisai follows that order. The INNER JOIN drops rows whose warehouse is
            ' missing from M50. The LEFT JOIN with ISNULL turns a missing office name into a blank
            ' instead of DBNull.
            SQL_SENTENCE = ""
            SQL_SENTENCE = SQL_SENTENCE & "SELECT "
            SQL_SENTENCE = SQL_SENTENCE & " M53.*, "
            SQL_SENTENCE = SQL_SENTENCE & " M50.SOUKO_RM, M50.JIGYOU_CD, "
            SQL_SENTENCE = SQL_SENTENCE & " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            SQL_SENTENCE = SQL_SENTENCE & "FROM "
            SQL_SENTENCE = SQL_SENTENCE & " M53_SOUKO_HIN AS M53 "
            SQL_SENTENCE = SQL_SENTENCE & " INNER JOIN M50_SOUKO AS M50 ON "
            SQL_SENTENCE = SQL_SENTENCE & "  (M53.KAISYA_CD = M50.KAISYA_CD AND "
            SQL_SENTENCE = SQL_SENTENCE & "   M53.SOUKO_CD = M50.SOUKO_CD) "
            SQL_SENTENCE = SQL_SENTENCE & " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            SQL_SENTENCE = SQL_SENTENCE & "  (M50.KAISYA_CD = M20.KAISYA_CD AND "
            SQL_SENTENCE = SQL_SENTENCE & "   M50.JIGYOU_CD = M20.JIGYOU_CD) "
            SQL_SENTENCE = SQL_SENTENCE & "WHERE "
            ' Doubling single quotes keeps a code containing an apostrophe inside the SQL string
            ' literal.
            SQL_SENTENCE = SQL_SENTENCE & " M53.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            SQL_SENTENCE = SQL_SENTENCE & " M53.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            SQL_SENTENCE = SQL_SENTENCE & "ORDER BY "
            SQL_SENTENCE = SQL_SENTENCE & " M53.SOUKO_CD "

            ''商品マスタの検索
            DsFK13 = New DataSet
            ' Result rows land in table 0 of DsFK13.
            Com01Err = FK01.gcnnMain.ExecuteAdapter(SQL_SENTENCE, DsFK13, "")

            ''結果の判定
            If Com01Err <> 0 Then
                ''対象データなしの場合
                If Com01Err = Com01Def.Com01Err.Inv Then
                    ''戻り値を設定して抜ける
                    RtnSts = 15
                    ' The Inv result is treated as no matching data, so 15 is returned and
                    ' PO_ZaikoArg keeps only the item code and names set above.
                    Exit Try
                End If

                PO_ErrMsg = "倉庫別商品在庫マスタ、倉庫マスタ、事業所マスタの読み込みに失敗しました。"

                ''復帰処理へ
                Exit Try

            End If

            ' Sizes Meisai to the row count; with zero rows ReDim (-1) gives an empty array and
            ' the loop does not run.
            ReDim PO_ZaikoArg.Meisai(DsFK13.Tables(0).Rows.Count - 1)

            ''得られた倉庫マスタをシーケンシャルに読んでいく
            For i As Integer = 0 To DsFK13.Tables(0).Rows.Count - 1

                ''行の取り出し
                Dim work_Table As DataRow = DsFK13.Tables(0).Rows(i)

                ' Trims the codes and names for display; a DBNull in any of these columns throws
                ' and is reported through the Catch.
                With PO_ZaikoArg.Meisai(i)
                    ''倉庫マスタより得られる各項目
                    .Initialize()
                    .SOUKO_CD = CType(work_Table.Item("SOUKO_CD"), String).Trim
                    .SOUKO_RM = CType(work_Table.Item("SOUKO_RM"), String).Trim
                    .Souko_JIGYOU_CD = CType(work_Table.Item("JIGYOU_CD"), String).Trim
                    .Souko_JIGYOU_RM = CType(work_Table.Item("JIGYOU_RM"), String).Trim
                End With

                ' Each warehouse row is selectable; ShowZaikoBox turns selection off at the
                ' argument's top level.
                PO_ZaikoArg.Meisai(i).CanSelect = True

                ' Gets the movement totals for this warehouse from its ST_KAZN_YMD up to the base
                ' date. Buf_NSK_DATANO is passed so the saved entry can be allowed for in update
                ' modes. Ruikei is one variable reused for every row, and what it holds after this
                ' call is what the adjustment below changes.
                If FK11.GetRuikeiSum(PO_ZaikoArg.Meisai(i).SOUKO_CD, _
                                     PI_HinCd, _
                                     CType(work_Table.Item("ST_KAZN_YMD"), String).Trim, _
                                     strKjnYmd, _
                                     Ruikei, _
                                     PO_ErrMsg, _
                                     "7", _
                                     Buf_NSK_DATANO, True, _
                                     "", 0 _
                                     ) < 0 Then Exit Try

                ' Adds the on-screen quantity to the warehouse it enters and subtracts it from the
                ' warehouse it leaves, so the total reflects the unsaved entry.
                Select Case cboSyoriKbn.SelectedIndex
                    ' For a change entry only the operated warehouse PI_SoukoCd gains the
                    ' on-screen amounts.
                    Case 4   '変更
                        If PO_ZaikoArg.Meisai(i).SOUKO_CD = PI_SoukoCd Then
                            Ruikei.SUR += Work_Sur
                            Ruikei.JUR += Work_Jur
                        End If
                    ' For a transfer both tests can fire on different rows. Example: with 5
                    ' entered, the inbound warehouse gains 5 and the outbound warehouse loses 5,
                    ' so the item total is unchanged.
                    Case 3   '倉庫移動
                        ''入庫倉庫の処理
                        If PO_ZaikoArg.Meisai(i).SOUKO_CD = Buf_NYUSOUKO_CD Then
                            Ruikei.SUR += Work_Sur
                            Ruikei.JUR += Work_Jur
                        End If
                        ''出庫倉庫の処理
                        If PO_ZaikoArg.Meisai(i).SOUKO_CD = Buf_SYUSOUKO_CD Then
                            Ruikei.SUR -= Work_Sur
                            Ruikei.JUR -= Work_Jur
                        End If

                    Case 1   '入荷
                        If PO_ZaikoArg.Meisai(i).SOUKO_CD = Buf_NYUSOUKO_CD Then
                            Ruikei.SUR += Work_Sur
                            Ruikei.JUR += Work_Jur
                        End If

                    ' Covers index 0 as well as 2 and 5; for index 0 the outbound code was filled
                    ' by the Case Else at the top.
                    Case Else   '出荷
                        If PO_ZaikoArg.Meisai(i).SOUKO_CD = Buf_SYUSOUKO_CD Then
                            Ruikei.SUR -= Work_Sur
                            Ruikei.JUR -= Work_Jur
                        End If

                End Select

                ''得られた商品に対応した実在庫を得る
                With PO_ZaikoArg.Meisai(i)
                    ' Physical stock is the stored figure at ST_KAZN_YMD plus the adjusted
                    ' movements. Example: ST_KAZN_SUR 100, Ruikei.SUR 20, outbound entry of 5
                    ' gives 100 + 15 = 115.
                    .JituSur = CType(work_Table.Item("ST_KAZN_SUR"), Decimal) + Ruikei.SUR
                    .JituJur = CType(work_Table.Item("ST_KAZN_JUR"), Decimal) + Ruikei.JUR

                    ' Total is the sum over every warehouse row, so it includes warehouses other
                    ' than PI_SoukoCd.
                    PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(i).JituSur
                    PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(i).JituJur
                End With
            Next

            ''戻り値の設定と終了処理へ
            RtnSts = 0
            Exit Try
        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message ends with the class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name

        Finally
            ' Disposal errors are swallowed so they cannot replace the return value or message
            ' already set.
            Try
                'Dataset の開放
                If Not DsFK13 Is Nothing Then
                    DsFK13.Dispose()
                    DsFK13 = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

        ' Callers only treat a negative value as an error, so 15 still reaches the caller as a
        ' usable, possibly empty, result.
        Return RtnSts

    End Function

    ''' <summary>
    ''' 指定商品コードの事業所コード、事業所名などを得る
    ''' </summary>
    ''' <param name="PI_HinCd">[IN ]対象商品コード</param>
    ''' <param name="PO_HinNm1">[OUT]品名１(該当なしの場合はブランク)</param>
    ''' <param name="PO_JigyouCd">[OUT]商品の事業所コード(該当なしの場合はブランク)</param>
    ''' <param name="PO_JiryouRm">[OUT]商品の事業所略名(該当なしの場合はブランク)</param>
    ''' <param name="PO_ErrMsg">[OUT]メッセージ文字列(該当なしの場合はブランク)</param>
    ''' <returns> =0:該当データあり
    '''           >0:該当データなし
    '''           <0:エラー
    '''          </returns>
    Private Function Read_M52_HIN(ByVal PI_HinCd As String, _
                            ByRef PO_HinNm1 As String, _
                            ByRef PO_JigyouCd As String, _
                            ByRef PO_JiryouRm As String, _
                            ByRef PO_ErrMsg As String _
                            ) As Integer
        ''グローバル変数にアクセスするので注意する事。

        Dim RtnSts As Integer = -255
        ' Reads the item master row for the current company, with the office short name from the
        ' office master.
        Dim Com01Err As Com01Def.Com01Err

        Dim SQL_SENTENCE As String
        Dim Ds_M52 As DataSet = Nothing

        Try

            ''初期処理
            PO_ErrMsg = ""
            ' Outputs are blanked first, so on no data (15) or failure the caller sees blanks
            ' rather than old values.
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""

            PI_HinCd = Trim(PI_HinCd)

            SQL_SENTENCE = ""
            SQL_SENTENCE = SQL_SENTENCE & "SELECT "
            SQL_SENTENCE = SQL_SENTENCE & " M52.HIN_NM, M52.JIGYOU_CD, "
            SQL_SENTENCE = SQL_SENTENCE & " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            SQL_SENTENCE = SQL_SENTENCE & "FROM "
            SQL_SENTENCE = SQL_SENTENCE & " M52_HIN AS M52 "
            SQL_SENTENCE = SQL_SENTENCE & " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            SQL_SENTENCE = SQL_SENTENCE & "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            SQL_SENTENCE = SQL_SENTENCE & "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            SQL_SENTENCE = SQL_SENTENCE & "WHERE "
            ' Same quote doubling as in CalcAllZaiko; the company code comes from the global
            ' FK01.gstrKaiCd.
            SQL_SENTENCE = SQL_SENTENCE & " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            SQL_SENTENCE = SQL_SENTENCE & " M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ''商品マスタの検索
            Ds_M52 = New DataSet
            ' Runs on the shared connection FK01.gcnnMain.
            Com01Err = FK01.gcnnMain.ExecuteAdapter(SQL_SENTENCE, Ds_M52, "")

            ''結果の判定
            If Com01Err <> 0 Then
                ''対象データなしの場合
                If Com01Err = Com01Def.Com01Err.Inv Then
                    ''戻り値を設定して抜ける
                    RtnSts = 15
                    ' No item row gives 15; CalcAllZaiko continues in that case and only stops on
                    ' a negative result.
                    Exit Try
                End If

                PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"

                ''復帰処理へ
                Exit Try

            End If


            ' Only the first returned row is used.
            With Ds_M52.Tables(0).Rows(0)

                ''得られたデータの設定
                PO_HinNm1 = CType(.Item("HIN_NM"), String).Trim
                PO_JigyouCd = CType(.Item("JIGYOU_CD"), String).Trim
                ' JIGYOU_RM is never DBNull thanks to ISNULL in the query; HIN_NM or JIGYOU_CD
                ' being DBNull throws and is caught below.
                PO_JiryouRm = CType(.Item("JIGYOU_RM"), String).Trim

            End With

            ''戻り値の設定と終了処理へ
            RtnSts = 0
            Exit Try

        Catch ex As Exception

            ' Builds the same message form as CalcAllZaiko: exception text, then class and method
            ' name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name

        Finally
            Try
                'Dataset の開放
                If Not Ds_M52 Is Nothing Then
                    ' Runs on every path, including the early Exit Try exits.
                    Ds_M52.Dispose()
                    Ds_M52 = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

        ' -255 unless the row was read or 15 was set.
        Return RtnSts

    End Function


#End Region

#Region "在庫参照"
    ''' <summary>
    ''' 在庫の参照画面を開く
    ''' </summary>
    ''' <param name="PI_FirstRow">表示の起点とする行</param>
    Private Sub ShowZaikoBox(ByVal PI_FirstRow As Integer)

        ' Opens the stock reference window for the item in the grid record starting at
        ' PI_FirstRow, with a default warehouse picked by processing type.
        Dim strErrMsg As String = ""
        Dim strHinCd As String = ""
        Dim strSoukoCd As String = ""


        Dim csZaiko As New FK13.gtypFK13ZaikoArg
        ' SelData is filled by the reference window; it is not read afterwards here.
        Dim SelData As New FK13.gtypFK13SelData

        Try

            ''表示項目の初期化
            SelData.Initialize()


            ' Cell positions are the record's first row plus the field's Dan offset, in column
            ' Retu. Example: PI_FirstRow 4 and HIN_CD Dan 1 reads row 5.
            With m_SpdInfo
                ''操作行の商品コードを取得する
                strHinCd = SpdComm.GetCellValue_String(spd1_Main, _
                                                       PI_FirstRow + .Fld(fldId.HIN_CD).Dan, _
                                                       .Fld(fldId.HIN_CD).Retu)

                ''デフォルトの作業倉庫コードを設定する
                If cboSyoriKbn.SelectedIndex = 1 Then
                    '入出庫入力処理
                    strSoukoCd = Trim(Me.txtNyuSoukoCd.Text)

                ElseIf cboSyoriKbn.SelectedIndex = 4 Then
                    '販売変更処理
                    strSoukoCd = SpdComm.GetCellValue_String(spd1_Main, _
                                                             PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, _
                                                             m_SpdInfo.Fld(fldId.SOUKO_CD).Retu)

                Else
                    ' Every index other than 1 and 4 defaults to the outbound warehouse.
                    strSoukoCd = Trim(Me.txtSyuSoukoCd.Text)

                End If

                ''操作行の商品の在庫（全倉庫）を取得する
                If CalcAllZaiko(strHinCd, _
                                strSoukoCd, _
                                m_KjnDate.ZaikoKjnYmd, _
                                csZaiko, _
                                strErrMsg) < 0 Then Exit Try


                ''選択不可に設定し、初期表示の倉庫を設定する
                csZaiko.CanSelect = False
                ' Also passed to CalcAllZaiko, so the warehouse shown first is the one the
                ' change-entry adjustment applies to.
                csZaiko.InitSel_SOUKO_CD = strSoukoCd

                ''在庫の画面を表示する
                FK13.ShowSansyo(Me, csZaiko, SelData)
            End With

        Catch ex As Exception

            ' Exceptions are turned into a message and shown in the Finally block, like
            ' CalcAllZaiko errors.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name


        Finally

            ' One message box covers both a failed stock calculation and an exception; a 15 result
            ' leaves the message blank and opens the window.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 指定商品の倉庫を問わない全てのロット在庫を得る
    ''' </summary>
    ''' <param name="PI_HinCd">[IN ]商品コード</param>
    ''' <param name="PI_SoukoCd">[IN ]操作倉庫コード</param>
    ''' <param name="PO_LotLst">[OUT]在庫LISTを格納する領域</param>
    ''' <param name="PO_ErrMsg">[OUT]メッセージ文字列</param>
    ''' <returns> =0:取得成功
    '''           <0:エラー
    '''          </returns>
    Private Function CalcAllLotZaiko(ByVal PI_HinCd As String, _
                                     ByVal PI_SoukoCd As String, _
                                     ByRef PO_LotLst As List(Of FK13Lot.gtypFK13LotMeisai), _
                                     ByRef PO_ErrMsg As String _
                                     ) As Integer

        ''グローバル変数にアクセスするので注意する事。

        Dim RtnSts As Integer = -255

        ' Lot work item: each edit reads an entry from the list into l, changes it and assigns it
        ' back at the same index so the list holds the new values.
        Dim l As FK13Lot.gtypFK13LotMeisai = Nothing

        ' Lot quantities already allocated for delivery, subtracted from available stock at the
        ' end.
        Dim Lst_Jyu As New List(Of FK13Lot.gtypFK13LotMeisai)

        ' The result is the lot list for one item in one warehouse. Three steps run in order:
        ' stored lot stock, undo of the saved entry, on-screen lines. Allocations are then taken
        ' from the available quantities.
        Try

            ''初期処理
            PO_ErrMsg = ""
            PI_HinCd = PI_HinCd.Trim()
            ' A Nothing argument makes Trim throw; the Catch turns that into -255 with a message.
            PI_SoukoCd = PI_SoukoCd.Trim

            ''在庫情報の初期化
            PO_LotLst.Clear()

            ''指定商品の全ロット在庫を得る
            If FK13Lot.GetAllLotZaiko(PI_SoukoCd, PI_HinCd, PO_LotLst, PO_ErrMsg) < 0 Then Exit Try

            ''' *** ↓入力中の明細を反映↓

            ''更新前の明細を在庫に戻す
            Select Case m_Mode

                ' Only edit and delete modes have a saved entry whose effect is already in the
                ' stored lot stock, so it is undone first.
                Case MyMode.EditEntry, MyMode.DeleteEntry

                    ' Only saved lines of this item with a non-zero LOT_RENBAN match a lot; each
                    ' updates at most the first lot with that LOT_RENBAN.
                    For i As Integer = 0 To m_NskOld.Bd.Count - 1
                        ''ロット管理商品の判定
                        If m_NskOld.Bd(i).HIN_CD = PI_HinCd AndAlso m_NskOld.Bd(i).LOT_RENBAN <> 0 Then
                            For j As Integer = 0 To PO_LotLst.Count - 1
                                If PO_LotLst(j).LOT_RENBAN = m_NskOld.Bd(i).LOT_RENBAN Then
                                    l = PO_LotLst(j)

                                    ' AndAlso binds tighter than OrElse, so this reads as (change
                                    ' entry, code 712, same warehouse) or (any other index, saved
                                    ' outbound warehouse equals PI_SoukoCd). Stock that went out
                                    ' is added back.
                                    If cboSyoriKbn.SelectedIndex = 4 AndAlso m_NskOld.Bd(i).DENKU_CD = "712" AndAlso m_NskOld.Bd(i).SOUKO_CD = PI_SoukoCd OrElse _
                                       cboSyoriKbn.SelectedIndex <> 4 AndAlso m_NskOld.SYUSOUKO_CD = PI_SoukoCd Then
                                        ' Physical and available quantities move together when the
                                        ' saved entry is undone.
                                        l.JituSur += m_NskOld.Bd(i).SUR
                                        l.JituJur += m_NskOld.Bd(i).JUR
                                        l.YukoSur += m_NskOld.Bd(i).SUR
                                        l.YukoJur += m_NskOld.Bd(i).JUR

                                    ElseIf cboSyoriKbn.SelectedIndex = 4 AndAlso m_NskOld.Bd(i).DENKU_CD = "711" AndAlso m_NskOld.Bd(i).SOUKO_CD = PI_SoukoCd OrElse _
                                           cboSyoriKbn.SelectedIndex <> 4 AndAlso m_NskOld.NYUSOUKO_CD = PI_SoukoCd Then
                                        ' Saved stock that came into this warehouse (code 711 for
                                        ' change entries, or the saved inbound warehouse) is taken
                                        ' back out.
                                        l.JituSur -= m_NskOld.Bd(i).SUR
                                        l.JituJur -= m_NskOld.Bd(i).JUR
                                        l.YukoSur -= m_NskOld.Bd(i).SUR
                                        l.YukoJur -= m_NskOld.Bd(i).JUR
                                    End If

                                    ''更新する
                                    PO_LotLst(j) = l
                                    ' Stops at the first matching lot so one saved line is applied
                                    ' once.
                                    Exit For
                                End If
                            Next
                        End If
                    Next

            End Select

            Select Case m_Mode

                ' In delete mode the grid is skipped, so only the undo above applies.
                Case MyMode.AddEntry, MyMode.EditEntry

                    ''＊＊＊画面上内容も加味して在庫を計算する

                    ''自動計算処理

                    ''対象行数(+1は事前に行っている！)
                    Dim rowCnt As Integer = spd1_Main.RowCount - 1
                    ' When row adding is allowed the last DanSuu rows are the blank entry record
                    ' and are excluded.
                    If m_GamenKyoka.RowAdd = True Then
                        rowCnt = rowCnt - m_SpdInfo.DanSuu
                    End If

                    ' Each record spans DanSuu grid rows, so i steps by DanSuu from one record's
                    ' first row to the next. Example: RowCount 7, DanSuu 2, RowAdd on gives rowCnt
                    ' 4 and i = 0, 2.
                    With m_SpdInfo
                        '対象範囲で処理を繰り返す
                        For i As Integer = 0 To rowCnt - .DanSuu + 1 Step .DanSuu

                            Dim blnDelData As Boolean
                            Dim strHinKanLot As String
                            Dim strHinCd As String
                            Dim strLotNo As String
                            Dim strLotRenban As String
                            Dim strMyYmd_SellBy As String
                            Dim strBikou As String
                            Dim strBikou2 As String
                            Dim decSur As Decimal
                            Dim decJur As Decimal
                            Dim decGCurJur As Decimal


                            ' All values are read from the record's rows using each field's Dan
                            ' offset and Retu column.
                            blnDelData = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                            ' The DENKU_CD cell supplies 711 or 712, which decides the direction
                            ' for change entries.
                            strHinKanLot = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                            strHinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                            strLotNo = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.LOT_NO).Dan, .Fld(fldId.LOT_NO).Retu)
                            strLotRenban = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.LOT_RENBAN).Dan, .Fld(fldId.LOT_RENBAN).Retu)
                            strMyYmd_SellBy = SpdComm.GetCellValue_Date(spd1_Main, i + .Fld(fldId.SELL_BY_YMD).Dan, .Fld(fldId.SELL_BY_YMD).Retu)
                            strBikou = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)
                            strBikou2 = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu)

                            decSur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                            decJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                            ' The unit price cell; it becomes the cost of a new lot created by an
                            ' inbound line.
                            decGCurJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)

                            ' Lines marked for deletion, of another item, or without a lot number
                            ' leave the lot stock unchanged.
                            If blnDelData = False AndAlso strHinCd = PI_HinCd AndAlso strLotNo.Trim <> "" Then

                                '入力中の明細を反映する
                                Dim rowNum As Integer
                                ' Same precedence as above: change entries use code 712, other
                                ' indexes compare the screen's outbound warehouse with PI_SoukoCd.
                                If cboSyoriKbn.SelectedIndex = 4 AndAlso strHinKanLot = "712" OrElse _
                                   cboSyoriKbn.SelectedIndex <> 4 AndAlso txtSyuSoukoCd.Text.Trim = PI_SoukoCd Then

                                    ''出庫条件の場合

                                    rowNum = -1
                                    ' A non-numeric serial cannot match a stored lot, so that line
                                    ' goes straight to a new lot.
                                    If IsNumeric(strLotRenban) Then
                                        For j As Integer = 0 To PO_LotLst.Count - 1
                                            If PO_LotLst(j).LOT_RENBAN = CInt(strLotRenban) Then
                                                rowNum = j
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' Example: available 10 on the lot and 3 entered gives 7.
                                    If rowNum >= 0 Then
                                        ''在庫が存在した場合
                                        l = PO_LotLst(rowNum)
                                        l.YukoSur -= decSur
                                        l.YukoJur -= decJur

                                        l.JituSur -= decSur
                                        l.JituJur -= decJur

                                        PO_LotLst(rowNum) = l

                                    Else
                                        ''追加として在庫を追加する
                                        rowNum = PO_LotLst.Count
                                        ' Outbound lines on a lot not in stock still appear, as a
                                        ' lot with negative quantities (3 entered gives -3) and a
                                        ' cost of 0.
                                        l.Initialize()
                                        l.LOT_NO = strLotNo
                                        If IsNumeric(strLotRenban) Then
                                            ' CInt on text that IsNumeric accepts but is out of
                                            ' Integer range throws and ends in the Catch.
                                            l.LOT_RENBAN = CInt(strLotRenban)
                                        Else
                                            l.LOT_RENBAN = 0
                                        End If
                                        l.SELL_BY_YMD = strMyYmd_SellBy
                                        l.BIKOU = strBikou
                                        l.BIKOU2 = strBikou2
                                        ' The lot receipt date is the screen's date text.
                                        l.LOT_IN_YMD = txtInYmd.Text
                                        l.LOT_GENTANKA = 0
                                        l.LOT_GENTANKA_JYU = 0

                                        l.YukoSur = decSur * -1
                                        l.YukoJur = decJur * -1
                                        l.JituSur = decSur * -1
                                        l.JituJur = decJur * -1

                                        ' Later grid lines with the same serial now find this lot
                                        ' and add to it.
                                        PO_LotLst.Add(l)
                                    End If
                                ElseIf cboSyoriKbn.SelectedIndex = 4 AndAlso strHinKanLot = "711" OrElse _
                                       cboSyoriKbn.SelectedIndex <> 4 AndAlso txtNyuSoukoCd.Text.Trim = PI_SoukoCd Then

                                    ''入庫条件の場合

                                    rowNum = -1
                                    If IsNumeric(strLotRenban) Then
                                        For j As Integer = 0 To PO_LotLst.Count - 1
                                            If PO_LotLst(j).LOT_RENBAN = CInt(strLotRenban) Then
                                                rowNum = j
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' Example: available 10 and 4 received gives 14, and the same
                                    ' for physical stock.
                                    If rowNum >= 0 Then
                                        ''在庫が存在した場合
                                        l = PO_LotLst(rowNum)
                                        l.YukoSur += decSur
                                        l.YukoJur += decJur

                                        l.JituSur += decSur
                                        l.JituJur += decJur

                                        PO_LotLst(rowNum) = l

                                    Else
                                        ''追加として在庫を追加する
                                        rowNum = PO_LotLst.Count
                                        l.Initialize()
                                        l.LOT_NO = strLotNo
                                        If IsNumeric(strLotRenban) Then
                                            l.LOT_RENBAN = CInt(strLotRenban)
                                        Else
                                            l.LOT_RENBAN = 0
                                        End If
                                        l.SELL_BY_YMD = strMyYmd_SellBy
                                        l.BIKOU = strBikou
                                        l.BIKOU2 = strBikou2
                                        l.LOT_IN_YMD = txtInYmd.Text
                                        ' An inbound line creates its lot at the grid's unit price
                                        ' with positive quantities.
                                        l.LOT_GENTANKA = decGCurJur
                                        l.YukoSur = decSur
                                        l.YukoJur = decJur
                                        l.JituSur = decSur
                                        l.JituJur = decJur

                                        PO_LotLst.Add(l)
                                    End If

                                End If

                            End If

                        Next 'データ行

                    End With ' m_SpdInfo

            End Select

            ''＊＊＊

            ''相手受渡在庫に引当中の在庫（同一伝票ID以外）を減ずる
            If FK13Lot.GetAllLotZaiko_JYU(PI_SoukoCd, PI_HinCd, Lst_Jyu, PO_ErrMsg, "") < 0 Then Exit Try

            ' Only available quantities drop, so physical stock keeps the real holdings. Example:
            ' available 7, allocated 2 gives 5 available, physical stays 7. Each lot uses only the
            ' first allocation entry with the same LOT_RENBAN.
            For j As Integer = 0 To PO_LotLst.Count - 1
                Dim i1 As Integer = -1
                Dim i2 As Integer = -1
                For i As Integer = 0 To Lst_Jyu.Count - 1
                    If PO_LotLst(j).LOT_RENBAN = Lst_Jyu(i).LOT_RENBAN Then
                        i2 = j
                        i1 = i
                        Exit For
                    End If
                Next
                ' Lots with no allocation entry keep their quantities.
                If i2 >= 0 Then
                    l = PO_LotLst(i2)
                    l.YukoSur -= Lst_Jyu(i1).YukoSur
                    l.YukoJur -= Lst_Jyu(i1).YukoJur
                    PO_LotLst(i2) = l
                End If
            Next

            ''戻り値の設定
            RtnSts = 0

        Catch ex As Exception

            ' Same message form as the other functions; with no Finally here, the result is -255
            ' and the list may hold partly adjusted lots.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name

        End Try

        ' 0 only when every step, including the allocation read, succeeded.
        Return RtnSts

    End Function

#End Region

End Class
