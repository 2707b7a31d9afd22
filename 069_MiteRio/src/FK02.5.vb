Partial Public Module FK02
    '************************************************************************************************
    'モジュール名  : FK02
    '処理名        : 倉庫選択画面処理
    '************************************************************************************************

    '===MODULE-WIDE DECLARATIONS====================================================================
    'モジュール総称名
    '動作モード

    '戻り項目
    '区分分類項目

    '----------------------------------------------------------------------------------------------
    '   機能    : 倉庫選択画面を表示する
    '   説明    : 
    '   返り値  : 0             :正常終了
    '           : 15            :該当なし
    '             上記以外      :エラー
    '   機能説明: PI_SoukoCd
    '             PI_ShowDisp
    '   備考　　: 
    '----------------------------------------------------------------------------------------------
    Public Function FK02_Search_Souko(ByVal PI_SoukoCd As String, ByVal PI_ShowDisp As Boolean, Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, Optional ByVal PI_JigyouCd As String = "", Optional ByVal PI_SoukoKbn As Integer = -1) As Integer
        ' Builds a query on M50_SOUKO and either runs it or hands it to the form; the optional
        ' arguments add filters only when set: PI_SiyoKbnCond other than SiyoAll, PI_JigyouCd
        ' non-blank, PI_SoukoKbn other than -1.
        Dim strSql As String
        Dim MyDB As DataSet = Nothing
        ' Declared outside the Try so the Finally block can dispose the form if ShowDialog throws
        ' before the normal disposal.
        Dim mfrmFK02_002 As FRM_FK02_002 = Nothing
        ' Preset failure code; it survives to the return when the read fails or an exception is
        ' caught, because neither path assigns another value.
        FK02_Search_Souko = -255

        ' A non-empty value at the end of the Finally block makes a message box appear; only the
        ' read-failure branch and the Catch block set it.
        Dim strMsg As String = ""


        Try
            ' Trimmed before the emptiness tests below, so a code of spaces counts as empty and,
            ' where it is still compared, is compared as ''.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            'COM構造体初期化（グループに転写）
            gusrFK02_Souko.Initialize()

            'SQL文の作成
            strSql = ""
            ' These columns are read back by name when row 0 is copied into gusrFK02_Souko, so
            ' renaming one here needs the same change in the transfer block.
            strSql = strSql & "SELECT"
            strSql = strSql & " SO.SOUKO_CD, "
            strSql = strSql & " SO.SOUKO_NM, "
            strSql = strSql & " SO.SOUKO_RM, "
            strSql = strSql & " SO.JIGYOU_CD, "
            strSql = strSql & " SO.SOUKO_BNR_CD, "
            strSql = strSql & " SO.EIG_TNT_CD, "
            strSql = strSql & " SO.SOUKO_KBN, "
            strSql = strSql & " SO.MAIL "
            strSql = strSql & "  ,SO.SIYO_KBN "
            strSql = strSql & "FROM"
            strSql = strSql & " M50_SOUKO AS SO "
            ' Every condition appended after WHERE ends in ' AND', and the company condition is
            ' always appended last without it, so the clause stays well formed whichever optional
            ' filters are present.
            strSql = strSql & "WHERE"
            'パラメータが0の場合
            'パラメータが1の場合　事業所コードとの複合条件
            'パラメータが2の場合　事業所コードと倉庫区分の複合条件
            If PI_ShowDisp = False AndAlso (PI_SoukoKbn = -1 OrElse PI_SoukoCd <> "" OrElse PI_JigyouCd <> "") Then

                ' The code and office filters apply only to a direct lookup. With PI_SoukoKbn
                ' given, the kind condition below is added to them; with PI_SoukoKbn alone (no
                ' code, no office), the lookup returns the lowest-coded warehouse of that kind.
                If PI_JigyouCd.Trim <> "" Then

                    '事業所が指定されているときは、事業所との複合条件だが、
                    '倉庫コードが空白の場合、倉庫コードはあえて、条件にいれない。
                    If PI_SoukoCd.Trim <> "" Then
                        ' Example: code 'A01' with office '10' gives SO.SOUKO_CD = 'A01' AND
                        ' SO.JIGYOU_CD = '10' AND; a blank code with office '10' adds only the
                        ' office condition, matching every warehouse of that office. Quotes are
                        ' doubled so a quote in the value stays inside the literal.
                        strSql = strSql & " SO.SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND"
                    End If

                    strSql = strSql & " SO.JIGYOU_CD = '" & Replace(PI_JigyouCd, "'", "''") & "' AND"

                Else
                    ' With no office given the code is compared even when blank, so a blank code
                    ' with no kind filter searches for SOUKO_CD = '' rather than for any
                    ' warehouse.
                    strSql = strSql & " SO.SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND"
                End If
            Else
                'この場合、パラメータはビュの際の初期表示コードとする。
            End If

            ' SiyoAll, the default, adds no usage condition; SiyoOn and SiyoOff compare SIYO_KBN
            ' with 1 and 0. This and the kind filter below apply in dialog mode too, narrowing the
            ' list the form receives.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSql = strSql & " SO.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSql = strSql & " SO.SIYO_KBN = 0 AND"
            End If

            If PI_SoukoKbn <> -1 Then
                ' Numeric column compared without quotes; the Integer becomes text through
                ' concatenation, e.g. 2 gives SO.SOUKO_KBN = 2 AND.
                strSql = strSql & " SO.SOUKO_KBN = " & PI_SoukoKbn & " AND"
            End If

            ' Closes the WHERE chain in every call, limiting results to FK01.gstrKaiCd; the
            ' trailing space lets ORDER BY follow directly.
            strSql = strSql & " SO.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                'データ参照のＳＱＬ文を記録する
                genmFK02_Mode = FK02Mode.Souko
                ' Cleared before the form opens so a value left by an earlier lookup is not read
                ' as a selection; the return value below depends only on its value once ShowDialog
                ' returns.
                gblnFK02_Select = False
                ' The form receives the query without ORDER BY, which is added only for the direct
                ' lookup.
                gstrFK02_Sql = strSql
                gblnFK02_initCd = PI_SoukoCd
                ' Written after Initialize at the top of the call, so the office is held in the
                ' shared result structure while the form is open.
                gusrFK02_Souko.JIGYOU_CD = PI_JigyouCd
                mfrmFK02_002 = New FRM_FK02_002()
                mfrmFK02_002.ShowDialog()
                ' Disposed and cleared right after the modal form closes, so the Finally block
                ' disposes it only when ShowDialog threw.
                mfrmFK02_002.Dispose()
                mfrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_Souko = 0
                Else
                    ' 100 is outside the header's list of results; it means the form closed while
                    ' gblnFK02_Select was still False.
                    FK02_Search_Souko = 100
                End If
            Else
                ' No leading space is needed because the company condition ends with one. Sorting
                ' makes the copied first row the lowest SOUKO_CD when several match, e.g. an
                ' office or kind filter without a code.
                strSql = strSql & "ORDER BY SO.SOUKO_CD"

                'SQL文の実行
                MyDB = New DataSet
                ' Only the Com01Err result chooses the branch; the row data is read from MyDB
                ' afterwards.
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql, MyDB, "")

                    Case Com01Def.Com01Err.Inv
                        ' Exit Function still runs the Finally block, which disposes MyDB; strMsg
                        ' stays empty, so no message box appears.
                        FK02_Search_Souko = 15
                        Exit Function
                    Case Com01Def.Com01Err.Ok
                    Case Else
                        ' The return value stays -255, and the Finally block shows this text.
                        strMsg = "倉庫マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                'データ転送
                With gusrFK02_Souko
                    ' Only row 0 is used; further matching rows are ignored. A DBNull column makes
                    ' CStr throw, which lands in the Catch with a -255 result, while fields
                    ' already assigned stay in gusrFK02_Souko.
                    .SOUKO_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("SOUKO_CD")).Trim                 '倉庫G_コード
                    .SOUKO_NM = CStr(MyDB.Tables.Item(0).Rows(0).Item("SOUKO_NM")).Trim                 '倉庫名
                    .SOUKO_RM = CStr(MyDB.Tables.Item(0).Rows(0).Item("SOUKO_RM")).Trim                 '倉庫略名
                    .JIGYOU_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("JIGYOU_CD")).Trim               '事業所コード
                    .SOUKO_BNR_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("SOUKO_BNR_CD")).Trim         '倉庫分類G_コード
                    .EIG_TNT_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("EIG_TNT_CD")).Trim             '営担コード
                    .SOUKO_KBN = CStr(MyDB.Tables.Item(0).Rows(0).Item("SOUKO_KBN")).Trim               '倉庫区分
                    .MAIL = CStr(MyDB.Tables.Item(0).Rows(0).Item("MAIL")).Trim                         'メール
                    ' Cast to the genmSiyoKbn enum instead of being converted to trimmed text like
                    ' the other columns.
                    .SIYO_KBN = CType(MyDB.Tables.Item(0).Rows(0).Item("SIYO_KBN"), FKDef.genmSiyoKbn)  '使用区分
                End With

                'データセットのクローズ
                MyDB.Dispose()
                ' Cleared after disposal so the Finally block does not dispose the DataSet a
                ' second time.
                MyDB = Nothing

                FK02_Search_Souko = 0
            End If

        Catch exp As Exception
            ' Frame 0 of a trace taken here is this function, so the message names this module and
            ' method rather than the frame that threw.
            Dim objStack As New StackTrace()
            Dim objStackTrace As StackFrame = objStack.GetFrame(0)
            strMsg = exp.Message & vbNewLine & vbNewLine & objStackTrace.GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetMethod.Name
        Finally
            ' Each cleanup has its own Try so a failing Dispose neither stops the message box nor
            ' changes the result already set.
            Try
                If mfrmFK02_002 IsNot Nothing Then
                    mfrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If MyDB IsNot Nothing Then
                    MyDB.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                ' Shown from Finally, so the user sees the error before the caller receives -255.
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function

    '----------------------------------------------------------------------------------------------
    '   機能    : 地区選択画面を表示する
    '   説明    : 
    '   返り値  : 0             :正常終了
    '           : 15            :該当なし
    '             上記以外      :エラー
    '   機能説明: PI_TikuCd
    '             PI_ShowDisp
    '   備考　　: 
    '----------------------------------------------------------------------------------------------
    Public Function FK02_Search_Tiku(ByVal PI_TikuCd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Same two modes as the warehouse lookup, on M27_TIKU, with only the code and company
        ' filters and no ORDER BY in direct mode.
        Dim strSql As String
        Dim MyDB As DataSet = Nothing
        Dim mfrmFK02_002 As FRM_FK02_002 = Nothing
        FK02_Search_Tiku = -255

        Dim strMsg As String = ""


        Try
            PI_TikuCd = Trim(PI_TikuCd)

            'COM構造体初期化（グループに転写）
            gusrFK02_Tiku.Initialize()


            'SQL文の作成
            strSql = ""
            strSql = strSql & "SELECT"
            ' Aliased to BNR_CD and BNR_NM, the same names the classification lookups below
            ' select, so the copy into gusrFK02_Tiku reads the aliases, not the table's own column
            ' names.
            strSql = strSql & " TIKU_CD AS BNR_CD, "
            strSql = strSql & " TIKU_NM AS BNR_NM "
            strSql = strSql & "FROM"
            strSql = strSql & " M27_TIKU  "
            strSql = strSql & "WHERE"
            If PI_ShowDisp = False Then

                ' Direct mode always compares the code, so a blank code searches for TIKU_CD = ''.
                strSql = strSql & " TIKU_CD = '" & Replace(PI_TikuCd, "'", "''") & "' AND"

            Else
                'この場合、パラメータはビュの際の初期表示コードとする。
            End If
            strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                'データ参照のＳＱＬ文を記録する
                genmFK02_Mode = FK02Mode.Tiku
                gblnFK02_Select = False
                gstrFK02_Sql = strSql
                gblnFK02_initCd = PI_TikuCd
                mfrmFK02_002 = New FRM_FK02_002()
                mfrmFK02_002.ShowDialog()
                mfrmFK02_002.Dispose()
                mfrmFK02_002 = Nothing
                ' The flag is read only after the form has been disposed, so it must already hold
                ' the result when ShowDialog returns.
                If gblnFK02_Select = True Then
                    FK02_Search_Tiku = 0
                Else
                    FK02_Search_Tiku = 100
                End If
            Else
                'SQL文の実行
                MyDB = New DataSet
                ' Without ORDER BY, which row comes first when several match is left to the
                ' database.
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql, MyDB, "")

                    Case Com01Def.Com01Err.Inv
                        ' Exit Function leaves gusrFK02_Tiku in its initialized state from the top
                        ' of the call.
                        FK02_Search_Tiku = 15
                        Exit Function
                    Case Com01Def.Com01Err.Ok
                    Case Else
                        strMsg = "地区マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                'データ転送
                With gusrFK02_Tiku
                    ' Only row 0 is read; a DBNull value makes CStr throw and the call ends in the
                    ' Catch with -255.
                    .BNR_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_CD")).Trim
                    .BNR_NM = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_NM")).Trim
                End With

                'データセットのクローズ
                MyDB.Dispose()
                ' Cleared so the Finally block skips a second Dispose.
                MyDB = Nothing

                FK02_Search_Tiku = 0
            End If

        Catch exp As Exception
            Dim objStack As New StackTrace()
            Dim objStackTrace As StackFrame = objStack.GetFrame(0)
            ' Combines the exception text with this function's declaring type and name for the
            ' message box shown in Finally.
            strMsg = exp.Message & vbNewLine & vbNewLine & objStackTrace.GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetMethod.Name
        Finally
            Try
                If mfrmFK02_002 IsNot Nothing Then
                    mfrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If MyDB IsNot Nothing Then
                    MyDB.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function
    '----------------------------------------------------------------------------------------------
    '   機能    : 得意先分類選択画面を表示する
    '   説明    : 
    '   返り値  : 0             :正常終了
    '           : 15            :該当なし
    '             上記以外      :エラー
    '   機能説明: PI_TokskBnrCd
    '             PI_ShowDisp
    '   備考　　: 
    '----------------------------------------------------------------------------------------------
    Public Function FK02_Search_TokskBnr(ByVal PI_TokskBnrKbn As String, ByVal PI_TokskBnrCd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Customer classification lookup on M31_TOKSK_BNR, where PI_TokskBnrKbn chooses the
        ' classification set; the kind is used as given and only the code is trimmed.
        Dim strSql As String
        Dim MyDB As DataSet = Nothing
        Dim mfrmFK02_002 As FRM_FK02_002 = Nothing
        FK02_Search_TokskBnr = -255

        Dim strMsg As String = ""


        Try
            PI_TokskBnrCd = Trim(PI_TokskBnrCd)

            'COM構造体初期化（グループに転写）
            gusrFK02_TokskBnr.Initialize()


            'SQL文の作成
            strSql = ""
            strSql = strSql & "SELECT"
            strSql = strSql & " TOKSK_BNR_CD AS BNR_CD, "
            strSql = strSql & " TOKSK_BNR_NM AS BNR_NM "
            strSql = strSql & "FROM"
            strSql = strSql & " M31_TOKSK_BNR "
            strSql = strSql & "WHERE"
            ' Added in both modes, so the form's list is also limited to that classification set.
            ' Example: kind '2' and code '05' in direct mode give TOKSK_BNR_KBN = '2' AND
            ' TOKSK_BNR_CD = '05' AND KAISYA_CD = ...
            strSql = strSql & " TOKSK_BNR_KBN = '" & Replace(PI_TokskBnrKbn, "'", "''") & "' AND"
            If PI_ShowDisp = False Then

                ' Placed between the kind condition and the company condition so the AND chain
                ' stays intact.
                strSql = strSql & " TOKSK_BNR_CD = '" & Replace(PI_TokskBnrCd, "'", "''") & "' AND"

            Else
                'この場合、パラメータはビュの際の初期表示コードとする。
            End If
            strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                'データ参照のＳＱＬ文を記録する
                Select Case PI_TokskBnrKbn
                    Case "1"
                        genmFK02_Mode = FK02Mode.TokskBnr1
                    Case "2"
                        genmFK02_Mode = FK02Mode.TokskBnr2
                    Case "3"
                        genmFK02_Mode = FK02Mode.TokskBnr3
                    Case "4"
                        genmFK02_Mode = FK02Mode.TokskBnr4
                    Case "5"
                        genmFK02_Mode = FK02Mode.TokskBnr5
                End Select
                gblnFK02_Select = False
                gstrFK02_Sql = strSql
                ' In dialog mode the trimmed code only seeds the form, since the query itself has
                ' no code condition.
                gblnFK02_initCd = PI_TokskBnrCd
                mfrmFK02_002 = New FRM_FK02_002()
                mfrmFK02_002.ShowDialog()
                mfrmFK02_002.Dispose()
                mfrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_TokskBnr = 0
                Else
                    ' Returned when the form closes without setting the selection flag.
                    FK02_Search_TokskBnr = 100
                End If
            Else
                'SQL文の実行
                MyDB = New DataSet
                ' Any result other than Ok or Inv is treated as a read failure.
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql, MyDB, "")

                    Case Com01Def.Com01Err.Inv
                        FK02_Search_TokskBnr = 15
                        Exit Function
                    Case Com01Def.Com01Err.Ok
                    Case Else
                        strMsg = "得意先分類マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                'データ転送
                With gusrFK02_TokskBnr
                    ' Only the code and name are copied; the kind is not written to
                    ' gusrFK02_TokskBnr.
                    .BNR_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_CD")).Trim
                    .BNR_NM = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_NM")).Trim
                End With

                'データセットのクローズ
                MyDB.Dispose()
                MyDB = Nothing

                FK02_Search_TokskBnr = 0
            End If

        Catch exp As Exception
            Dim objStack As New StackTrace()
            Dim objStackTrace As StackFrame = objStack.GetFrame(0)
            ' The return value stays -255 after any exception in the Try block, including one from
            ' the row copy.
            strMsg = exp.Message & vbNewLine & vbNewLine & objStackTrace.GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetMethod.Name
        Finally
            Try
                If mfrmFK02_002 IsNot Nothing Then
                    mfrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If MyDB IsNot Nothing Then
                    MyDB.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' Reached on every exit, including Exit Function, so the message for a failed read is
            ' shown here.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function
    '----------------------------------------------------------------------------------------------
    '   機能    : 仕入先分類選択画面を表示する
    '   説明    : 
    '   返り値  : 0             :正常終了
    '           : 15            :該当なし
    '             上記以外      :エラー
    '   機能説明: PI_SirskBnrCd
    '             PI_ShowDisp
    '   備考　　: 
    '----------------------------------------------------------------------------------------------
    Public Function FK02_Search_SirskBnr(ByVal PI_SirskBnrKbn As String, ByVal PI_SirskBnrCd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Supplier classification counterpart of the customer classification lookup, on
        ' M41_SIRSK_BNR with PI_SirskBnrKbn choosing the classification set.
        Dim strSql As String
        Dim MyDB As DataSet = Nothing
        Dim mfrmFK02_002 As FRM_FK02_002 = Nothing
        FK02_Search_SirskBnr = -255

        Dim strMsg As String = ""


        Try
            PI_SirskBnrCd = Trim(PI_SirskBnrCd)

            'COM構造体初期化（グループに転写）
            gusrFK02_SirskBnr.Initialize()


            'SQL文の作成
            strSql = ""
            strSql = strSql & "SELECT"
            strSql = strSql & " SIRSK_BNR_CD AS BNR_CD, "
            strSql = strSql & " SIRSK_BNR_NM AS BNR_NM "
            strSql = strSql & "FROM"
            strSql = strSql & " M41_SIRSK_BNR "
            strSql = strSql & "WHERE"
            ' Applies in both modes, limiting the direct lookup and the form's list to one
            ' classification set.
            strSql = strSql & " SIRSK_BNR_KBN = '" & Replace(PI_SirskBnrKbn, "'", "''") & "' AND"
            If PI_ShowDisp = False Then

                ' Direct mode compares the code even when blank, giving SIRSK_BNR_CD = ''.
                strSql = strSql & " SIRSK_BNR_CD = '" & Replace(PI_SirskBnrCd, "'", "''") & "' AND"

            Else
                'この場合、パラメータはビュの際の初期表示コードとする。
            End If
            strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                'データ参照のＳＱＬ文を記録する
                Select Case PI_SirskBnrKbn
                    Case "1"
                        genmFK02_Mode = FK02Mode.SirskBnr1
                    Case "2"
                        genmFK02_Mode = FK02Mode.SirskBnr2
                    Case "3"
                        genmFK02_Mode = FK02Mode.SirskBnr3
                    Case "4"
                        genmFK02_Mode = FK02Mode.SirskBnr4
                    Case "5"
                        genmFK02_Mode = FK02Mode.SirskBnr5
                End Select
                ' Cleared before the form opens, as in the other lookups, so the result reflects
                ' only this dialog.
                gblnFK02_Select = False
                gstrFK02_Sql = strSql
                gblnFK02_initCd = PI_SirskBnrCd
                mfrmFK02_002 = New FRM_FK02_002()
                mfrmFK02_002.ShowDialog()
                mfrmFK02_002.Dispose()
                mfrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_SirskBnr = 0
                Else
                    FK02_Search_SirskBnr = 100
                End If
            Else
                'SQL文の実行
                MyDB = New DataSet
                ' Com01Err.Inv gives 15, Ok continues to the copy, and every other result is a
                ' read failure with -255.
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql, MyDB, "")

                    Case Com01Def.Com01Err.Inv
                        FK02_Search_SirskBnr = 15
                        Exit Function
                    Case Com01Def.Com01Err.Ok
                    Case Else
                        strMsg = "仕入先分類マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                'データ転送
                With gusrFK02_SirskBnr
                    ' Only the first returned row is copied; no ORDER BY decides which one.
                    .BNR_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_CD")).Trim
                    .BNR_NM = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_NM")).Trim
                End With

                'データセットのクローズ
                MyDB.Dispose()
                MyDB = Nothing

                FK02_Search_SirskBnr = 0
            End If

        Catch exp As Exception
            Dim objStack As New StackTrace()
            Dim objStackTrace As StackFrame = objStack.GetFrame(0)
            ' Builds the message from the exception and this function's name for display in
            ' Finally.
            strMsg = exp.Message & vbNewLine & vbNewLine & objStackTrace.GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetMethod.Name
        Finally
            Try
                If mfrmFK02_002 IsNot Nothing Then
                    mfrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If MyDB IsNot Nothing Then
                    MyDB.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function
    '----------------------------------------------------------------------------------------------
    '   機能    : 商品分類選択画面を表示する
    '   説明    : 
    '   返り値  : 0             :正常終了
    '           : 15            :該当なし
    '             上記以外      :エラー
    '   機能説明: PI_HinBnrCd
    '             PI_ShowDisp
    '   備考　　: 
    '----------------------------------------------------------------------------------------------
    Public Function FK02_Search_HinBnr(ByVal PI_HinBnrKbn As String, ByVal PI_HinBnrCd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Product classification lookup on M51_HIN_BNR; both the kind and the code are trimmed,
        ' and the kind is also copied into the result.
        Dim strSql As String
        Dim MyDB As DataSet = Nothing
        Dim mfrmFK02_002 As FRM_FK02_002 = Nothing
        FK02_Search_HinBnr = -255

        Dim strMsg As String = ""


        Try
            ' Trimmed first, so ' 3' matches Case "3" below and the stored kind carries no
            ' padding.
            PI_HinBnrKbn = Trim(PI_HinBnrKbn)
            PI_HinBnrCd = Trim(PI_HinBnrCd)

            'COM構造体初期化（グループに転写）
            gusrFK02_HinBnr.Initialize()


            'SQL文の作成
            strSql = ""
            strSql = strSql & "SELECT"
            strSql = strSql & " HIN_BNR_CD AS BNR_CD, "
            strSql = strSql & " HIN_BNR_NM AS BNR_NM "
            strSql = strSql & "FROM"
            strSql = strSql & " M51_HIN_BNR "
            strSql = strSql & "WHERE"
            ' Example: kind '3' with code '100' in direct mode gives HIN_BNR_KBN = '3' AND
            ' HIN_BNR_CD = '100' AND KAISYA_CD = ...
            strSql = strSql & " HIN_BNR_KBN = '" & Replace(PI_HinBnrKbn, "'", "''") & "' AND"
            If PI_ShowDisp = False Then

                strSql = strSql & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd, "'", "''") & "' AND"

            Else
                'この場合、パラメータはビュの際の初期表示コードとする。
            End If
            strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                'データ参照のＳＱＬ文を記録する
                Select Case PI_HinBnrKbn
                    Case "1"
                        genmFK02_Mode = FK02Mode.HinBnr1
                    Case "2"
                        genmFK02_Mode = FK02Mode.HinBnr2
                    Case "3"
                        genmFK02_Mode = FK02Mode.HinBnr3
                    Case "4"
                        genmFK02_Mode = FK02Mode.HinBnr4
                    Case "5"
                        genmFK02_Mode = FK02Mode.HinBnr5
                    Case "6"
                        genmFK02_Mode = FK02Mode.HinBnr6
                End Select
                gblnFK02_Select = False
                gstrFK02_Sql = strSql
                ' The trimmed code is stored for the form; it is not part of the query in this
                ' mode.
                gblnFK02_initCd = PI_HinBnrCd
                mfrmFK02_002 = New FRM_FK02_002()
                mfrmFK02_002.ShowDialog()
                mfrmFK02_002.Dispose()
                mfrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_HinBnr = 0
                Else
                    FK02_Search_HinBnr = 100
                End If
            Else
                'SQL文の実行
                MyDB = New DataSet
                ' The returned code decides the branch before any row is read.
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql, MyDB, "")

                    Case Com01Def.Com01Err.Inv
                        FK02_Search_HinBnr = 15
                        Exit Function
                    Case Com01Def.Com01Err.Ok
                    Case Else
                        strMsg = "商品分類マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                'データ転送
                With gusrFK02_HinBnr
                    ' This result alone also records the classification set, taken from the
                    ' trimmed argument rather than from the query.
                    .BNR_KBN = PI_HinBnrKbn
                    .BNR_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_CD")).Trim
                    .BNR_NM = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_NM")).Trim
                End With

                'データセットのクローズ
                MyDB.Dispose()
                MyDB = Nothing

                FK02_Search_HinBnr = 0
            End If

        Catch exp As Exception
            Dim objStack As New StackTrace()
            Dim objStackTrace As StackFrame = objStack.GetFrame(0)
            ' The return value stays -255 after an exception, and the Finally block shows this
            ' text.
            strMsg = exp.Message & vbNewLine & vbNewLine & objStackTrace.GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetMethod.Name
        Finally
            Try
                If mfrmFK02_002 IsNot Nothing Then
                    mfrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If MyDB IsNot Nothing Then
                    MyDB.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function
    '----------------------------------------------------------------------------------------------
    '   機能    : 倉庫分類選択画面を表示する
    '   説明    : 
    '   返り値  : 0             :正常終了
    '           : 15            :該当なし
    '             上記以外      :エラー
    '   機能説明: PI_SoukoBnrCd
    '             PI_ShowDisp
    '   備考　　: 
    '----------------------------------------------------------------------------------------------
    Public Function FK02_Search_SoukoBnr(ByVal PI_SoukoBnrCd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Warehouse classification lookup on M49_SOUKO_BNR with only the code and company filters,
        ' following the district lookup's pattern.
        Dim strSql As String
        Dim MyDB As DataSet = Nothing
        Dim mfrmFK02_002 As FRM_FK02_002 = Nothing
        FK02_Search_SoukoBnr = -255

        Dim strMsg As String = ""


        Try
            PI_SoukoBnrCd = Trim(PI_SoukoBnrCd)

            'COM構造体初期化（グループに転写）
            gusrFK02_SoukoBnr.Initialize()


            'SQL文の作成
            strSql = ""
            strSql = strSql & "SELECT"
            strSql = strSql & " SOUKO_BNR_CD AS BNR_CD, "
            strSql = strSql & " SOUKO_BNR_NM AS BNR_NM "
            strSql = strSql & "FROM"
            strSql = strSql & " M49_SOUKO_BNR "
            strSql = strSql & "WHERE"
            If PI_ShowDisp = False Then

                ' Direct mode always compares the code, so a blank code searches for SOUKO_BNR_CD
                ' = ''.
                strSql = strSql & " SOUKO_BNR_CD = '" & Replace(PI_SoukoBnrCd, "'", "''") & "' AND"

            Else
                'この場合、パラメータはビュの際の初期表示コードとする。
            End If
            strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                'データ参照のＳＱＬ文を記録する
                genmFK02_Mode = FK02Mode.SoukoBnr
                gblnFK02_Select = False
                gstrFK02_Sql = strSql
                gblnFK02_initCd = PI_SoukoBnrCd
                mfrmFK02_002 = New FRM_FK02_002()
                mfrmFK02_002.ShowDialog()
                mfrmFK02_002.Dispose()
                mfrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_SoukoBnr = 0
                Else
                    FK02_Search_SoukoBnr = 100
                End If
            Else
                'SQL文の実行
                MyDB = New DataSet
                ' Without ORDER BY, the copied row is whichever the database returns first when
                ' several match.
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql, MyDB, "")

                    Case Com01Def.Com01Err.Inv
                        FK02_Search_SoukoBnr = 15
                        Exit Function
                    Case Com01Def.Com01Err.Ok
                    Case Else
                        strMsg = "倉庫分類マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                'データ転送
                With gusrFK02_SoukoBnr
                    ' Only row 0 is read; a DBNull value makes CStr throw and the call ends in the
                    ' Catch with -255.
                    .BNR_CD = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_CD")).Trim
                    .BNR_NM = CStr(MyDB.Tables.Item(0).Rows(0).Item("BNR_NM")).Trim
                End With

                'データセットのクローズ
                MyDB.Dispose()
                MyDB = Nothing

                FK02_Search_SoukoBnr = 0
            End If

        Catch exp As Exception
            Dim objStack As New StackTrace()
            Dim objStackTrace As StackFrame = objStack.GetFrame(0)
            ' Names this function in the message shown by the Finally block.
            strMsg = exp.Message & vbNewLine & vbNewLine & objStackTrace.GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetMethod.Name
        Finally
            Try
                If mfrmFK02_002 IsNot Nothing Then
                    mfrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If MyDB IsNot Nothing Then
                    MyDB.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                ' Shown before the function returns, so the caller receives -255 only after the
                ' user closes the message box.
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function
End Module
