' Builds the rows for the publication list on this form. The screen's filter controls are copied
' into m_Joken. Then three queries fill one DataSet: the chobo table from the web-report database,
' and the staff and customer masters from the main database. Each chobo row is merged with its
' matching staff and customer data into a HyojiTable row, and every HyojiTable row is turned into
' a gtypWRChoboKokai through SetToStruct. The function returns 0 on success, 15 when any of the
' three reads finds no rows, and -255 on any failure, with the message in PO_ErrMsg.
Option Strict On
Imports GrapeCity.Win.Editors
Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

    '''************************************************************************************
    ''' <summary>
    '''     一覧データの取得
    ''' </summary>
    ''' <param name="PO_DataList">     (OUT)一覧データ</param>
    ''' <param name="PO_ErrMsg">     (OUT)エラーメッセージ</param>
    ''' <returns>0    = 正常終了,       15 = 該当データなし
    '''          -255 = 異常終了</returns>
    ''' <remarks></remarks>
    '''************************************************************************************
    Private Function GetWRChoboData_Ichiran(ByRef PO_DataList As List(Of DisclosureQueries.gtypWRChoboKokai), _
                                       ByRef PO_ErrMsg As String) As Integer

        ' Holds the three fetched tables plus HyojiTable; the Finally block disposes it unless an
        ' earlier path has already disposed it and set it to Nothing.
        Dim ORaDs As DataSet = Nothing

        ' Starts at -255, so every Exit Try that does not first set 15, and every exception,
        ' returns the failure code.
        Dim ERR_FL As Integer = -255
        Dim sSQL As String
        Dim SqlErr As Com01Def.Com01Err
        Dim OraDB As DataTable = Nothing


        Try
            ''..抽出条件

            PO_DataList.Clear()

            ' The list was cleared just above, and rows are only added in the last loop, so on 15
            ' or on an early failure the caller gets an empty list.
            With m_Joken

                ' If none of the three radios is checked, KokaiKbn keeps whatever value m_Joken
                ' held from the previous search; Status and TorihikiKbn below behave the same way.
                If radKokaiKbn_All.Checked = True Then
                    .KokaiKbn = FKDef.genmWRKokaiKbn.All
                ElseIf KokaiKbnPublicRadio.Checked = True Then
                    .KokaiKbn = FKDef.genmWRKokaiKbn.Kokai
                ElseIf KokaiKbnPrivateRadio.Checked = True Then
                    .KokaiKbn = FKDef.genmWRKokaiKbn.Hikokai
                End If

                '状態 全て
                If radStatus_All.Checked = True Then
                    .Status = FKDef.genmWRStatus.All

                    '状態 有効
                ElseIf radStatus_Yuko.Checked = True Then
                    .Status = FKDef.genmWRStatus.Yuko

                    '状態 無効
                ElseIf radStatus_Muko.Checked = True Then
                    .Status = FKDef.genmWRStatus.Muko
                End If

                '取引区分 全て
                If radTorihikiKbn_All.Checked = True Then
                    ' An empty string stands for all transaction kinds; "tk" and "in" are the same
                    ' values the merge loop compares against T_KBN.
                    .TorihikiKbn = ""

                    '取引区分 統計
                ElseIf radTorihikiKbn_tk.Checked = True Then
                    .TorihikiKbn = "tk"

                    '取引区分 仕入
                ElseIf radTorihikiKbn_in.Checked = True Then
                    .TorihikiKbn = "in"
                End If

                ' Dates, amounts and slip numbers are passed on as trimmed text with no format or
                ' range check here.
                .HYmdFr = Me.txtHakkoYmd_Fr.Text.Trim
                .HYmdTo = Me.txtHakkoYmd_To.Text.Trim

                .TYmdFr = Me.txtTorihikiYmd_Fr.Text.Trim
                .TYmdTo = Me.txtTorihikiYmd_To.Text.Trim

                .KinFr = Me.txtKinFr.Text.Trim
                .KinTo = Me.txtKinTo.Text.Trim

                .DenNoFr = Me.txtDenNoFr.Text.Trim
                .DenNoTo = Me.txtDenNoTo.Text.Trim

                .TokskCd = Me.txtTokskCd.Text.Trim
                .SirskCd = Me.txtSirskCd.Text.Trim
                .TNm_Like = Me.txtTorihikiskNm.Text.Trim
                .FileNm_Like = Me.txtFileNm.Text.Trim
                .PgNm_Like = Me.PageNameText.Text.Trim
                ' Only this condition is a Boolean; all the other conditions above are strings or
                ' enum values.
                .TeisiFukumu = Me.chkTeisiFukumu.Checked

            End With


            '************************************
            '       DataSet 再作成
            '************************************
            ORaDs = New DataSet
            ' The table is named HyojiTable and added to ORaDs, and the final loop reads it back
            ' by that name from the DataSet.
            OraDB = New DataTable

            OraDB.TableName = "HyojiTable"

            ' KokaiKbn, StatusFl and Kin are Decimal columns, so a source value that cannot
            ' convert raises an exception and ends in the Catch with -255.
            OraDB.Columns.Add("KokaiKbn", GetType(Decimal))
            OraDB.Columns.Add("StatusFl", GetType(Decimal))                           '状態区分
            OraDB.Columns.Add("TorihikiKbn", GetType(String))                         '取引区分（統計、仕入）
            OraDB.Columns.Add("ChoboId", GetType(String))
            OraDB.Columns.Add("OyaChoboId", GetType(String))
            OraDB.Columns.Add("HakkoYmd", GetType(String))
            OraDB.Columns.Add("TorihikiYmd", GetType(String))
            OraDB.Columns.Add("TorihikiskCd", GetType(String))                        '取引先コード
            OraDB.Columns.Add("TorihikiskNm1", GetType(String))                       '取引先名称
            OraDB.Columns.Add("TokskNm1", GetType(String))                            '取引先名称１
            OraDB.Columns.Add("TokskNm2", GetType(String))                            '取引先名称２
            OraDB.Columns.Add("KeisyoNm", GetType(String))                            '敬称
            OraDB.Columns.Add("UserMail", GetType(String))
            OraDB.Columns.Add("TokskMailFlNm", GetType(String))
            OraDB.Columns.Add("PgId", GetType(String))                                'ＰＧ－ＩＤ
            OraDB.Columns.Add("PgNm", GetType(String))                                'ＰＧ名称
            OraDB.Columns.Add("DataNo", GetType(String))                              'データ№
            OraDB.Columns.Add("DenNo", GetType(String))                               '伝票№
            OraDB.Columns.Add("DwFileNm", GetType(String))                            'ファイル名
            OraDB.Columns.Add("UserName", GetType(String))                            'ユーザー管理部署データベース名
            OraDB.Columns.Add("Kin", GetType(Decimal))                                '金額
            OraDB.Columns.Add("DwloadYmd", GetType(String))
            OraDB.Columns.Add("INPMAN", GetType(String))
            ORaDs.Tables.Add(OraDB)

            '************************************
            '       App_WR11_CHOBO の読込
            '************************************
            If MDL_FK30_WebReport.ConnectToWebReportDB(PO_ErrMsg) < 0 Then
                ' The connection call has already written its own message into PO_ErrMsg, so only
                ' the exit is needed.
                Exit Try
            End If

            sSQL = ""
            sSQL = MakeSqlRead_WR()
            ' ExecuteAdapter fills a table named WR_Chobo in ORaDs; a negative result is an error
            ' and Inv means no matching rows.
            SqlErr = MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter(sSQL, ORaDs, "WR_Chobo")

            If (SqlErr) < 0 Then
                '*** データベース接続エラーメッセージ出力
                PO_ErrMsg = "App_WR11_CHOBOの読み込みに失敗しました。"
                Exit Try
            ElseIf SqlErr = Com01Def.Com01Err.Inv Then
                ''..検索条件に該当する該当データが無い
                ERR_FL = 15
                ' Disposing and setting to Nothing here means the Finally block does not dispose a
                ' second time.
                ORaDs.Dispose()
                ORaDs = Nothing
                Exit Try
            End If


            '************************************
            '       担当者マスタの読込
            '************************************
            sSQL = ""
            sSQL = MakeSqlRead()
            ' An empty staff master also yields 15 and an empty list, even when chobo rows were
            ' found.
            SqlErr = FK01.gcnnMain.ExecuteAdapter(sSQL, ORaDs, "FK_Tanto")

            If (SqlErr) < 0 Then
                '*** データベース接続エラーメッセージ出力
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf SqlErr = Com01Def.Com01Err.Inv Then
                ''..検索条件に該当する該当データが無い
                ERR_FL = 15
                ORaDs.Dispose()
                ORaDs = Nothing
                Exit Try
            End If


            '************************************
            '       得意先マスタの読込
            '************************************
            sSQL = ""
            ' The same no-rows rule applies to the customer master, so all three reads must return
            ' rows for the list to be shown.
            sSQL = MakeSqlRead_Toksk()
            SqlErr = FK01.gcnnMain.ExecuteAdapter(sSQL, ORaDs, "FK_Toksk")

            If (SqlErr) < 0 Then
                '*** データベース接続エラーメッセージ出力
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf SqlErr = Com01Def.Com01Err.Inv Then
                ''..検索条件に該当する該当データが無い
                ERR_FL = 15
                ORaDs.Dispose()
                ORaDs = Nothing
                Exit Try
            End If


            ' Each chobo row produces exactly one HyojiTable row, in the order the query returned
            ' them.
            For i As Integer = 0 To ORaDs.Tables("WR_Chobo").Rows.Count - 1

                Dim ORaRow As DataRow = OraDB.NewRow

                ORaRow("KokaiKbn") = ORaDs.Tables("WR_Chobo").Rows(i).Item("KOKAI_KBN")
                ORaRow("StatusFl") = ORaDs.Tables("WR_Chobo").Rows(i).Item("STATUS")                '状態区分
                ORaRow("TorihikiKbn") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_KBN")             '取引区分（統計、仕入）
                ORaRow("ChoboId") = ORaDs.Tables("WR_Chobo").Rows(i).Item("CHOBO_ID")
                ORaRow("OyaChoboId") = ORaDs.Tables("WR_Chobo").Rows(i).Item("OYA_CHOBO_ID")
                ' The date is formatted with Com06_DayFmt and the raw time is appended after a
                ' space; a DBNull date or time makes CStr throw, which returns -255.
                ORaRow("HakkoYmd") = Com06_DayFmt(CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("H_YMD"))) & " " & CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("H_HMS"))
                ORaRow("TorihikiYmd") = Com06_DayFmt(CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("T_YMD")))
                ORaRow("TorihikiskCd") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_CD")             '取引先コード

                ORaRow("UserMail") = ORaDs.Tables("WR_Chobo").Rows(i).Item("UserMail")
                ORaRow("TokskMailFlNm") = ORaDs.Tables("WR_Chobo").Rows(i).Item("TOKSK_MAIL_FL_NM")

                '統計は得意先マスタから取得

                If ORaDs.Tables("WR_Chobo").Rows(i).Item("T_KBN").ToString = "tk" Then      '統計の場合
                    ' Only "tk" rows look up the customer master, matching both the trimmed code
                    ' and the trimmed user name; when several rows match, only the first one is
                    ' used.
                    Dim rowsTOKSK() As DataRow = ORaDs.Tables("FK_Toksk").Select("TOKSK_CD = '" & CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("T_CD")).Trim & "' AND WR_USER_NAME = '" & CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("USER_NAME")).Trim & "' ")
                    If rowsTOKSK.Length = 0 Then
                        ' With no master match, the names come from the chobo row and the
                        ' honorific defaults to 御中; for example, T_NM1 "A" and T_NM2 "B" give "A
                        ' B".
                        ORaRow("TorihikiskNm1") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM1").ToString & " " & ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM2").ToString
                        ORaRow("TokskNm1") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM1").ToString
                        ORaRow("TokskNm2") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM2").ToString
                        ORaRow("KeisyoNm") = "御中"

                    Else
                        ' A blank KEISYO_NM falls back to 御中, so names "A" and "B" give "A B 御中";
                        ' otherwise the stored honorific is appended instead.
                        If rowsTOKSK(0).Item("KEISYO_NM").ToString = "" Then
                            ORaRow("TorihikiskNm1") = rowsTOKSK(0).Item("TOKSK_NM1").ToString & " " & rowsTOKSK(0).Item("TOKSK_NM2").ToString & " 御中"
                        Else
                            ORaRow("TorihikiskNm1") = rowsTOKSK(0).Item("TOKSK_NM1").ToString & " " & rowsTOKSK(0).Item("TOKSK_NM2").ToString & " " & rowsTOKSK(0).Item("KEISYO_NM").ToString
                        End If
                        ORaRow("TokskNm1") = rowsTOKSK(0).Item("TOKSK_NM1").ToString
                        ORaRow("TokskNm2") = rowsTOKSK(0).Item("TOKSK_NM2").ToString
                        ' KeisyoNm follows the same blank-means-御中 rule as the display name above,
                        ' so the two always agree.
                        If rowsTOKSK(0).Item("KEISYO_NM").ToString = "" Then
                            ORaRow("KeisyoNm") = "御中"
                        Else
                            ORaRow("KeisyoNm") = rowsTOKSK(0).Item("KEISYO_NM").ToString
                        End If

                    End If
                Else
                    ' Non-"tk" rows, such as "in", always take their names from the chobo row,
                    ' with 御中 as the honorific.
                    ORaRow("TorihikiskNm1") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM1").ToString & " " & ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM2").ToString
                    ORaRow("TokskNm1") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM1").ToString
                    ORaRow("TokskNm2") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_NM2").ToString
                    ORaRow("KeisyoNm") = "御中"
                End If

                ORaRow("PgId") = ORaDs.Tables("WR_Chobo").Rows(i).Item("PG_ID")                 'ＰＧ－ＩＤ
                ORaRow("PgNm") = ORaDs.Tables("WR_Chobo").Rows(i).Item("PG_NM")                 'ＰＧ名称
                ORaRow("DataNo") = ORaDs.Tables("WR_Chobo").Rows(i).Item("DATA_NO")             'データ№
                ORaRow("DenNo") = ORaDs.Tables("WR_Chobo").Rows(i).Item("DEN_NO")               '伝票№
                ORaRow("DwFileNm") = ORaDs.Tables("WR_Chobo").Rows(i).Item("DW_FILE_NM")        'ファイル名
                ORaRow("UserName") = ORaDs.Tables("WR_Chobo").Rows(i).Item("USER_NAME")         'ユーザー管理部署データベース名
                ORaRow("Kin") = ORaDs.Tables("WR_Chobo").Rows(i).Item("T_KIN")                  '金額
                ' The download timestamp is built the same way as the issue timestamp, so a DBNull
                ' value here also ends in -255.
                ORaRow("DwloadYmd") = Com06_DayFmt(CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("DL_YMD"))) & " " & CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("DL_HMS"))

                ' The trimmed INPMAN value is matched against TAN_CD, and only the first match's
                ' TAN_RM is used.
                Dim rows() As DataRow = ORaDs.Tables("FK_Tanto").Select("TAN_CD = '" & CStr(ORaDs.Tables("WR_Chobo").Rows(i).Item("INPMAN")).Trim & "' ")

                If rows.Length = 0 Then
                    ' An unknown staff code leaves the column empty rather than failing the whole
                    ' list.
                    ORaRow("INPMAN") = ""
                Else
                    ORaRow("INPMAN") = rows(0).Item("TAN_RM")
                End If

                ' The row must be added to OraDB so that the HyojiTable loop below can see it.
                OraDB.Rows.Add(ORaRow)

            Next


            'データを表示用クラスに格納
            For i1 As Integer = 0 To ORaDs.Tables("HyojiTable").Rows.Count - 1

                ' Each HyojiTable row is converted by SetToStruct into a fresh structure and then
                ' appended, so the list order follows the chobo query order.
                Dim WWKokaiKbn As DisclosureQueries.gtypWRChoboKokai = Nothing
                '一覧表示用クラスへ格納
                Call SetToStruct(ORaDs.Tables("HyojiTable").Rows(i1), WWKokaiKbn)

                ''..Listに追加
                PO_DataList.Add(WWKokaiKbn)

            Next

            ' Setting ORaDs to Nothing keeps the Finally block from disposing it again.
            ORaDs.Dispose()
            ORaDs = Nothing

            ' This is reached only after all three reads returned rows and both loops finished.
            ERR_FL = 0

        Catch ex As Exception

            'メッセージが詳細に出力されるよう、例外の発生箇所を付加する。
            Dim stTrace As New System.Diagnostics.StackTrace
            ' Frame 0 of a StackTrace created here is this function itself, so the message names
            ' this class and method rather than the exact place the exception was thrown.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            ' The message is the exception text, a blank line, then the type name and the method
            ' name on separate lines; ERR_FL stays at -255.
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                stFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                stFrame.GetMethod.Name

        Finally
            Try
                ' Any exception from Dispose is swallowed so that it cannot replace the return
                ' value already decided.
                If ORaDs IsNot Nothing Then
                    ORaDs.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        ' This returns 0, 15 or -255 as set on the path taken above.
        Return ERR_FL

    End Function

End Class
