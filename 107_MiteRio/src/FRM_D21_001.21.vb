'==================================================================================
'   クラス    :FRM_D21_001
'   概  要    :発注入力(本体)
'==================================================================================
Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '==================================================================================
    '   機能      :倉庫選択照会処理 
    '   返り値    : 0=正常, 100=キャンセル, -1以下=エラー.
    '----------------------------------------------------------------------------------
    '   機能説明  :
    '   備考      :
    '----------------------------------------------------------------------------------
    Private Function ShowZaikoBox(ByVal PI_FirstRow As Integer, ByVal PI_CanSelect As Boolean, _
                      ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer

        ' Reads the current detail's warehouse, initial warehouse and delivery date from the grid.
        ' It gets stock for every warehouse and drops warehouses whose twelve quantity fields are
        ' all zero. It then opens the warehouse selection screen, and the chosen warehouse comes
        ' back in PO_SelSouko. Returns 0 on a selection, 100 when the screen returns 100, and -255
        ' otherwise; PO_SelSouko is initialized on every non-zero path.
        Dim WW_Ret As Integer
        Dim WW_ErrMsg As String = ""

        Dim WW_SEL_SOUKO_CD As String = ""
        Dim WW_INIT_SOUKO_CD As String = ""
        Dim WW_NOUKI_YMD As String = ""
        Dim WW_DEN_YMD As String = ""
        Dim WW_ClsZaiko As FK13.gtypFK13ZaikoArg

        ' -255 is the result for every path that leaves early without setting a value, including
        ' an exception or a failed stock calculation.
        ShowZaikoBox = -255

        Try

            '*****************************
            '初期クリア
            '*****************************
            PO_SelSouko.Initialize()

            ' Each field's Dan is a row offset inside the row block and Retu its column, so adding
            ' PI_FirstRow addresses the block of the detail being edited; fields 3, 7 and 6 supply
            ' the selected warehouse, the initial warehouse and the delivery date.
            With m_SpdInfo
                WW_SEL_SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)
                WW_INIT_SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                WW_NOUKI_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu)
            End With

            ' Stock is calculated as of the row's delivery date. It falls back to the header
            ' delivery date, and then to the document date, when the earlier ones are blank.
            If Trim(WW_NOUKI_YMD) <> "" Then
                WW_DEN_YMD = WW_NOUKI_YMD
            ElseIf Trim(txtNoukiYmd.Text) <> "" Then
                WW_DEN_YMD = txtNoukiYmd.Text
            Else
                WW_DEN_YMD = txtDenYmd.Text
            End If

            '基本日付(在庫基準日)で在庫取得
            WW_Ret = CalcAllZaiko(WW_SEL_SOUKO_CD, m_KjnDate.ZaikoKjnYmd, WW_DEN_YMD, WW_ClsZaiko, WW_ErrMsg)
            ' A negative result returns -255. Any message CalcAllZaiko left in WW_ErrMsg is still
            ' shown, because Exit Function inside Try runs the Finally block.
            If WW_Ret < 0 Then
                Exit Function
            End If
            '-----------------------------------------------------
            'rev.4.0 対応（件数０でも倉庫選定画面表示）
            '-----------------------------------------------------
            WW_ClsZaiko.CanSelect = PI_CanSelect
            ' These two settings are carried into the filtered copy further down, where they reach
            ' the selection screen.
            WW_ClsZaiko.InitSel_SOUKO_CD = WW_INIT_SOUKO_CD
            ' With no warehouse rows CalcAllZaiko returns 15 and leaves Meisai as Nothing.
            If WW_ClsZaiko.Meisai Is Nothing Then
                ' An empty array lets both Count loops below run zero times instead of failing on
                ' Nothing.
                ReDim WW_ClsZaiko.Meisai(-1)
            End If

            '*****************************
            ' 在庫数等が0のデータは表示しない
            '*****************************
            Dim WW_ZaikoSansyo As New FK13.gtypFK13ZaikoArg
            Dim i As Integer
            ' WW_IDX starts at -1 so that after the counting pass it is the upper bound of the
            ' filtered array. Three rows with a non-zero quantity give 2; no such rows give -1,
            ' which ReDim turns into an empty array.
            Dim WW_IDX As Integer = -1

            ' Header item fields are copied from the full result, while the detail rows are
            ' filtered separately below.
            WW_ZaikoSansyo.HIN_CD = WW_ClsZaiko.HIN_CD
            WW_ZaikoSansyo.HIN_NM1 = WW_ClsZaiko.HIN_NM1
            WW_ZaikoSansyo.Hin_JIGYOU_CD = WW_ClsZaiko.Hin_JIGYOU_CD
            WW_ZaikoSansyo.Hin_JIGYOU_RM = WW_ClsZaiko.Hin_JIGYOU_RM

            For i = 0 To WW_ClsZaiko.Meisai.Count - 1

                ' A row counts when at least one of its twelve quantities is non-zero. This
                ' condition must stay identical to the one in the copy pass, or the copy would
                ' index past the array or leave unfilled slots.
                If Not (WW_ClsZaiko.Meisai(i).JituSur = 0 _
                And WW_ClsZaiko.Meisai(i).JituJur = 0 _
                And WW_ClsZaiko.Meisai(i).HtuZanSur = 0 _
                And WW_ClsZaiko.Meisai(i).HtuZanJur = 0 _
                And WW_ClsZaiko.Meisai(i).JyuZanSur = 0 _
                And WW_ClsZaiko.Meisai(i).JyuZanJur = 0 _
                And WW_ClsZaiko.Meisai(i).SyukkaSumiSur = 0 _
                And WW_ClsZaiko.Meisai(i).SyukkaSumiJur = 0 _
                And WW_ClsZaiko.Meisai(i).YukoSur = 0 _
                And WW_ClsZaiko.Meisai(i).YukoJur = 0 _
                And WW_ClsZaiko.Meisai(i).SouHtuZanSur = 0 _
                And WW_ClsZaiko.Meisai(i).SouHtuZanJur = 0) _
                Then
                    WW_IDX = WW_IDX + 1
                End If
            Next

            ' Allocates exactly as many slots as the counting pass found.
            ReDim WW_ZaikoSansyo.Meisai(WW_IDX)

            ' When rows exist but all are zero, the first warehouse row is still passed so the
            ' screen has something to show. With no rows at all, the empty array goes to the
            ' screen unchanged.
            If WW_ZaikoSansyo.Meisai.Count = 0 AndAlso WW_ClsZaiko.Meisai.Count > 0 Then
                ReDim WW_ZaikoSansyo.Meisai(0)
                WW_ZaikoSansyo.Meisai(0) = WW_ClsZaiko.Meisai(0)
            Else
                ' WW_IDX is reused here as the next write position in the filtered array, starting
                ' at slot 0.
                WW_IDX = 0
                For i = 0 To WW_ClsZaiko.Meisai.Count - 1

                    If Not (WW_ClsZaiko.Meisai(i).JituSur = 0 _
                    And WW_ClsZaiko.Meisai(i).JituJur = 0 _
                    And WW_ClsZaiko.Meisai(i).HtuZanSur = 0 _
                    And WW_ClsZaiko.Meisai(i).HtuZanJur = 0 _
                    And WW_ClsZaiko.Meisai(i).JyuZanSur = 0 _
                    And WW_ClsZaiko.Meisai(i).JyuZanJur = 0 _
                    And WW_ClsZaiko.Meisai(i).SyukkaSumiSur = 0 _
                    And WW_ClsZaiko.Meisai(i).SyukkaSumiJur = 0 _
                    And WW_ClsZaiko.Meisai(i).YukoSur = 0 _
                    And WW_ClsZaiko.Meisai(i).YukoJur = 0 _
                    And WW_ClsZaiko.Meisai(i).SouHtuZanSur = 0 _
                    And WW_ClsZaiko.Meisai(i).SouHtuZanJur = 0) _
                    Then
                        ' Rows keep their original order; only the all-zero ones are skipped.
                        WW_ZaikoSansyo.Meisai(WW_IDX) = WW_ClsZaiko.Meisai(i)
                        WW_IDX = WW_IDX + 1
                    End If
                Next
            End If

            '倉庫毎の在庫数をセット
            WW_ZaikoSansyo.Total = WW_ClsZaiko.Total

            ' Like Total just above, these values come from the unfiltered result. CanSelect and
            ' the initial warehouse code reach the screen exactly as set from the arguments and
            ' the grid.
            WW_ZaikoSansyo.CanSelect = WW_ClsZaiko.CanSelect

            WW_ZaikoSansyo.InitSel_SOUKO_CD = WW_ClsZaiko.InitSel_SOUKO_CD

            '倉庫選択用照会画面表示
            WW_Ret = FK13.ShowSansyo(Me, WW_ZaikoSansyo, PO_SelSouko)
            ' Any non-zero result clears PO_SelSouko so the caller gets no partial selection. 100
            ' is passed through, and every other value leaves -255.
            If WW_Ret <> 0 Then
                If WW_Ret = 100 Then
                    ShowZaikoBox = 100
                End If
                PO_SelSouko.Initialize()
                Exit Function
            End If

            ShowZaikoBox = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim WW_Frame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_Frame.GetMethod().ReflectedType.ToString & vbCrLf & WW_Frame.GetMethod().Name
        Finally
            '--------------------------
            'エラーならエラーメッセージ
            '--------------------------
            If WW_ErrMsg <> "" Then
                ' Shows any text set by the Catch block or by a called routine through WW_ErrMsg;
                ' an empty string shows nothing.
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '==================================================================================
    '   機能      :発注確認処理 
    '   返り値    : 0=正常, -1以下=エラー.
    '----------------------------------------------------------------------------------
    '   機能説明  :
    '   備考      :
    '----------------------------------------------------------------------------------
    Private Function ShowSansyoForHtuNo(ByVal PI_DataLst As List(Of CLS_D21_Htu.gtypHtuHd), _
                      ByRef PO_SelIdx As Integer) As Integer

        ' Lists the order headers of PI_DataLst in the shared FK05 selection screen, one row per
        ' entry, and returns the chosen index in PO_SelIdx. Returns 0 when the screen returns 0,
        ' and -255 for any other screen result or an exception.
        Dim WW_ErrMsg As String = ""

        Dim WW_ClsFK05 As FK05.gtypFK05ColStyles
        Dim WW_ColData As New List(Of FK05.gtypFK05Data)
        Dim WW_RetDt As FK05.gtypFK05Data
        Dim WW_idx As Integer

        ShowSansyoForHtuNo = -255

        Try

            ' PO_SelIdx is reset before anything can fail, so it reads 0 on failure paths unless
            ' the screen itself wrote another value.
            PO_SelIdx = 0

            '初期クリア
            WW_ClsFK05.Initialize()

            '固定列
            WW_ClsFK05.FrozenColCnt = 3
            ' Col_0 carries the data number with width 0, so it takes no space. Col_3, Col_7 and
            ' Col_8 are hidden, and Col_7 and Col_8 receive no row data.
            With WW_ClsFK05.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With
            With WW_ClsFK05.Col_1
                .Title = "発注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With WW_ClsFK05.Col_2
                .Title = "発注日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With WW_ClsFK05.Col_3
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False
            End With
            With WW_ClsFK05.Col_4
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With WW_ClsFK05.Col_5
                .Title = "仕入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With WW_ClsFK05.Col_6
                .Title = "直送先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With WW_ClsFK05.Col_7
                .Title = ""
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = False
            End With
            With WW_ClsFK05.Col_8
                .Title = ""
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = False
            End With

            With WW_ColData
                .Clear()
                ' Each Fld_n fills Col_n of the screen; an empty PI_DataLst gives an empty list.
                For WW_idx = 0 To PI_DataLst.Count - 1

                    ' Initialize clears the previous row's values before this row is filled, so
                    ' fields not set below, such as Fld_7, stay empty.
                    WW_RetDt.Initialize()

                    WW_RetDt.Fld_0 = CStr(PI_DataLst.Item(WW_idx).HDATA_NO)  'データNo
                    WW_RetDt.Fld_1 = PI_DataLst.Item(WW_idx).HTU_NO          '発注NO
                    WW_RetDt.Fld_2 = PI_DataLst.Item(WW_idx).DEN_YMD         '発注日
                    ' Only an eight-character value such as yyyymmdd is reformatted with slashes;
                    ' any other length, including an empty string, is shown as stored.
                    If WW_RetDt.Fld_2.Length = 8 Then
                        WW_RetDt.Fld_2 = Com06.ToYMDFormat(WW_RetDt.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    WW_RetDt.Fld_3 = PI_DataLst.Item(WW_idx).JYU_NO          '受注NO
                    WW_RetDt.Fld_4 = PI_DataLst.Item(WW_idx).KENMEI          '件名
                    WW_RetDt.Fld_5 = PI_DataLst.Item(WW_idx).SIRSK_NM1       '仕入先名１
                    WW_RetDt.Fld_6 = PI_DataLst.Item(WW_idx).CHOKUSO_NM1     '直送先名１
                    .Add(WW_RetDt)

                Next
            End With

            '発注No選択用照会画面表示
            If FK05.ShowSansyo(Me, "発注No", WW_ClsFK05, WW_ColData, PO_SelIdx) <> 0 Then
                ' Any non-zero screen result leaves -255 and shows no message, since WW_ErrMsg is
                ' still empty here.
                Exit Function
            End If

            ShowSansyoForHtuNo = 0

        Catch ex As Exception
            Dim WW_Frame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_Frame.GetMethod().ReflectedType.ToString & vbCrLf & WW_Frame.GetMethod().Name
        Finally
            '--------------------------
            'エラーならエラーメッセージ
            '--------------------------
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '==================================================================================
    '   機能      :受注確認処理 
    '   返り値    : 0=正常, -1以下=エラー.
    '----------------------------------------------------------------------------------
    '   機能説明  :
    '   備考      :
    '----------------------------------------------------------------------------------
    Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd), _
                      ByRef PO_SelIdx As Integer) As Integer

        ' Uses the same steps as the order lookup, applied to order-received headers. It shows
        ' eight visible columns, reformats both the entry date and the delivery date, and returns
        ' the chosen index in PO_SelIdx with the same 0 or -255 result.
        Dim WW_ErrMsg As String = ""

        Dim WW_ClsFK05 As FK05.gtypFK05ColStyles
        Dim WW_ColData As New List(Of FK05.gtypFK05Data)
        Dim WW_RetDt As FK05.gtypFK05Data
        Dim WW_idx As Integer

        ShowSansyoForJyuNo = -255

        Try

            PO_SelIdx = 0

            '初期クリア
            WW_ClsFK05.Initialize()

            '固定列
            WW_ClsFK05.FrozenColCnt = 3
            ' The first three columns stay fixed while scrolling; the data number again has width
            ' 0.
            With WW_ClsFK05.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With
            With WW_ClsFK05.Col_1
                .Title = "受注No"
                'rev.4.2 20221207 視認性向上対応
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With WW_ClsFK05.Col_2
                .Title = "受注日"
                'rev.4.2 20221207 視認性向上対応
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With WW_ClsFK05.Col_3
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With WW_ClsFK05.Col_4
                .Title = "納期"
                'rev.4.2 20221207　視認性向上対応
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With WW_ClsFK05.Col_5
                .Title = "得意先略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With WW_ClsFK05.Col_6
                .Title = "納入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With WW_ClsFK05.Col_7
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With WW_ColData
                .Clear()
                For WW_idx = 0 To PI_DataLst.Count - 1

                    WW_RetDt.Initialize()

                    WW_RetDt.Fld_0 = CStr(PI_DataLst.Item(WW_idx).JDATA_NO)  'データNo
                    WW_RetDt.Fld_1 = PI_DataLst.Item(WW_idx).JYU_NO          '受注No
                    WW_RetDt.Fld_2 = PI_DataLst.Item(WW_idx).DEN_YMD         '受注日
                    If WW_RetDt.Fld_2.Length = 8 Then
                        WW_RetDt.Fld_2 = Com06.ToYMDFormat(WW_RetDt.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    WW_RetDt.Fld_3 = PI_DataLst.Item(WW_idx).KENMEI          '件名
                    WW_RetDt.Fld_4 = PI_DataLst.Item(WW_idx).NOUKI_YMD       '納期
                    ' The delivery date follows the same eight-character rule as the entry date.
                    If WW_RetDt.Fld_4.Length = 8 Then
                        WW_RetDt.Fld_4 = Com06.ToYMDFormat(WW_RetDt.Fld_4, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    WW_RetDt.Fld_5 = PI_DataLst.Item(WW_idx).TOKSK_RM      '得意先略名
                    WW_RetDt.Fld_6 = PI_DataLst.Item(WW_idx).NOUNYU_NM1      '納入先名１
                    WW_RetDt.Fld_7 = PI_DataLst.Item(WW_idx).TAN_RM        '担当者略名
                    .Add(WW_RetDt)

                Next
            End With

            '受注No選択用照会画面表示
            If FK05.ShowSansyo(Me, "受注No", WW_ClsFK05, WW_ColData, PO_SelIdx) <> 0 Then
                ' A non-zero screen result leaves -255 without a message.
                Exit Function
            End If

            ShowSansyoForJyuNo = 0

        Catch ex As Exception
            Dim WW_Frame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_Frame.GetMethod().ReflectedType.ToString & vbCrLf & WW_Frame.GetMethod().Name
        Finally
            '--------------------------
            'エラーならエラーメッセージ
            '--------------------------
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '==================================================================================
    '   機能      :顧客システム仕入先構造体を取得
    '   返り値    : 0=正常, 15=データなし, -1以下=エラー.
    '----------------------------------------------------------------------------------
    '   機能説明  : m_Sirsk, m_Sihsk に値をセットする
    '   備考      :
    '----------------------------------------------------------------------------------
    Private Function GetSirskStruct(ByVal PI_SirskCd As String, ByVal PI_SihskCd As String, _
                      Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer
        ' Loads the supplier into m_Sirsk, resolves the payee into m_Sihsk, and fills
        ' m_SimeYmdChkArgs from the payee's closing settings. Returns 0 on success, 15 when the
        ' supplier is not found, and -255 for any other failure, including a payee that cannot be
        ' found.
        Dim WW_Ret As Integer
        Dim WW_ErrMsg As String = ""

        GetSirskStruct = -255

        Try
            '初期クリア
            m_Sirsk.Initialize()
            ' All three shared members are cleared first, so every failure path leaves them
            ' initialized rather than holding an earlier supplier's data.
            m_SimeYmdChkArgs.Initialize()

            m_Sihsk.Initialize()

            '顧客システム仕入先構造体取得
            WW_Ret = m_clsSirsk.GetOneSirsk(PI_SirskCd, WW_ErrMsg, PI_FindSiyoKbn)
            ' The supplier lookup uses PI_FindSiyoKbn, which defaults to SiyoOn. A result of 15 is
            ' returned directly, with the payee and closing arguments left cleared.
            If WW_Ret = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf WW_Ret = 15 Then
                Return 15
            Else
                Exit Function
            End If

            '---------------------------------------------
            '納品書転送時支払先設定
            '---------------------------------------------
            If PI_SihskCd.Trim = "" Then
                '入力項目に支払先設定なしは仕入先親データ
                m_Sihsk = m_clsSirsk.OyaData

            ElseIf PI_SihskCd.Trim = PI_SirskCd.Trim Then
                '仕入先コードと同じは該当データ
                m_Sihsk = m_Sirsk

            ElseIf PI_SihskCd.Trim = m_Sirsk.SIHSK_CD.Trim Then
                '該当仕入先データの支払先コードは仕入先親データ
                m_Sihsk = m_clsSirsk.OyaData

            Else

                '上記以外は顧客システム仕入先構造体を取得
                WW_Ret = m_clsSirsk.GetOneSirsk(PI_SihskCd, WW_ErrMsg, MstDef.defFindSiyoKbn.All)
                ' The payee is the parent record when PI_SihskCd is blank or equals the supplier's
                ' own SIHSK_CD, and the supplier itself when it equals the supplier code. Any
                ' other code is looked up here with All, after m_Sirsk was already taken from the
                ' first lookup. A payee that is not found counts as an error, not 15.
                If WW_Ret = 0 Then
                    m_Sihsk = m_clsSirsk.myData
                ElseIf WW_Ret = 15 Then
                    ' This text is shown by the Finally block after Exit Function, and the result
                    ' stays -255.
                    WW_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "処理対象の仕入データの支払先のマスタのデータが削除されています。"
                    Exit Function
                Else
                    Exit Function
                End If
            End If

            '締日チェック用引数セット
            m_SimeYmdChkArgs.SIME_TYPE = m_Sihsk.SIME_TYPE
            ' Index 0 takes the KAISYU_CD_TUDO code and name, and indexes 1 to 3 take the three
            ' closing days with their codes and names. SIME_YMD(0) is not set and keeps its value
            ' from Initialize.
            m_SimeYmdChkArgs.KAISYU_CD(0) = Trim(m_Sihsk.KAISYU_CD_TUDO)
            m_SimeYmdChkArgs.KAISYU_NM(0) = Trim(m_Sihsk.KAISYU_NM_TUDO)
            ' Closing days are padded to two digits, so 5 becomes "05" and 25 stays "25".
            m_SimeYmdChkArgs.SIME_YMD(1) = CStr(m_Sihsk.SIME_YMD1).PadLeft(2, "0"c)
            m_SimeYmdChkArgs.KAISYU_CD(1) = Trim(m_Sihsk.KAISYU_CD1)
            m_SimeYmdChkArgs.KAISYU_NM(1) = Trim(m_Sihsk.KAISYU_NM1)
            m_SimeYmdChkArgs.SIME_YMD(2) = CStr(m_Sihsk.SIME_YMD2).PadLeft(2, "0"c)
            m_SimeYmdChkArgs.KAISYU_CD(2) = Trim(m_Sihsk.KAISYU_CD2)
            m_SimeYmdChkArgs.KAISYU_NM(2) = Trim(m_Sihsk.KAISYU_NM2)
            m_SimeYmdChkArgs.SIME_YMD(3) = CStr(m_Sihsk.SIME_YMD3).PadLeft(2, "0"c)
            m_SimeYmdChkArgs.KAISYU_CD(3) = Trim(m_Sihsk.KAISYU_CD3)
            m_SimeYmdChkArgs.KAISYU_NM(3) = Trim(m_Sihsk.KAISYU_NM3)

            ' The KET entries at indexes 0 and 1 are blanked on every successful call.
            m_SimeYmdChkArgs.KET_MD(0) = ""
            m_SimeYmdChkArgs.KET_KAISYU_CD(0) = ""
            m_SimeYmdChkArgs.KET_KAISYU_NM(0) = ""

            m_SimeYmdChkArgs.KET_MD(1) = ""
            m_SimeYmdChkArgs.KET_KAISYU_CD(1) = ""
            m_SimeYmdChkArgs.KET_KAISYU_NM(1) = ""

            ' Return inside Try still runs Finally, which shows nothing when WW_ErrMsg is empty.
            Return 0

        Catch ex As Exception
            Dim WW_Frame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_Frame.GetMethod().ReflectedType.ToString & vbCrLf & WW_Frame.GetMethod().Name
        Finally
            '--------------------------
            'エラーならエラーメッセージ
            '--------------------------
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function


End Class
