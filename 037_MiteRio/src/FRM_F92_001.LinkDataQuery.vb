' Builds the list of customers with their link status to web-report user accounts for this screen.
' GetWRRenkeiData copies the search conditions from the form into m_Joken, reads the customer
' master through gcnnMain, then calls ConnectToWebReportDB before reading the user table through
' gcnnWReport, with both results in one DataSet. It derives a link status per customer, filters
' each row against m_Joken, and returns the surviving rows as gtypWRRenkei records. The result is
' 0 on success, 15 when either read returns Com01Err.Inv, and -255 otherwise, with PO_ErrMsg set
' on read failures and exceptions.
Imports GrapeCity.Win.Editors
Partial Public Class FRM_F92_001
    Inherits MiteRio.FRM_COM01_001

    Private Function GetWRRenkeiData(ByRef PO_DataList As List(Of gtypWRRenkei), ByRef PO_ErrMsg As String) As Integer

        Dim cDS As DataSet = Nothing
        Dim cRet As Com01Def.Com01Err
        Dim cTable As DataTable = Nothing
        ' Every Exit Function that doesn't set the result returns this -255, so the caller treats
        ' it as failure.
        GetWRRenkeiData = -255
        Try

            ' The list is filled only after all reads succeed, so on every early exit the caller
            ' gets an empty list, not stale rows.
            With PO_DataList
                .Clear()
            End With
            With m_Joken
                ' If no radio button in a group is checked, m_Joken keeps the value left from the
                ' previous search.
                If Me.radRenkeiKbn_All.Checked Then
                    .RenkeiKbn = FKDef.genmWRRenkeiKbn.All
                ElseIf Me.radRenkeiKbn_Mi.Checked Then
                    .RenkeiKbn = FKDef.genmWRRenkeiKbn.Mi
                ElseIf Me.radRenkeiKbn_Sumi.Checked Then
                    .RenkeiKbn = FKDef.genmWRRenkeiKbn.Sumi
                ElseIf Me.radRenkeiKbn_Nasi.Checked Then
                    .RenkeiKbn = FKDef.genmWRRenkeiKbn.Nasi
                End If
                .TokskCd = Me.txtTokskCd.Text.Trim()
                .TokskNm = Me.txtTokskNm.Text.Trim()
                .TrkYmdFr = Me.txtTrkYmd_Fr.Text.Trim()
                .TrkYmdTo = Me.txtTrkYmd_To.Text.Trim()
                If Me.radRiyoKbn_All.Checked Then
                    .WRSiyoKbn = FKDef.genmWRRiyoKbn.All
                ElseIf Me.radRiyoKbn_Teisi.Checked Then
                    .WRSiyoKbn = FKDef.genmWRRiyoKbn.TeiSi
                ElseIf Me.radRiyoKbn_Riyo.Checked Then
                    .WRSiyoKbn = FKDef.genmWRRiyoKbn.Riyou
                End If
                .MailAddress = Me.txtMailAddress_Main.Text.Trim
                .AccountNm = Me.txtAccountNm.Text.Trim
                .TokskRm = Me.txtTokskRm.Text.Trim
                .RenkeiYmdFr = Me.txtRenkeiYmd_Fr.Text.Trim
                .RenkeiYmdTo = Me.txtRenkeiYmd_To.Text.Trim
                .blnMailNashiJogai = Me.chkMailNashiJogai.Checked
            End With

            '表示用DataSet作成
            cDS = New DataSet()
            ' Display rows use these column names, and SetToStruct reads them when it turns rows
            ' into records.
            cTable = New DataTable
            cTable.TableName = "HyojiTable"
            cTable.Columns.Add("RenkeiKbn", GetType(Decimal))
            cTable.Columns.Add("TokskCd", GetType(String))
            cTable.Columns.Add("TokskNm12", GetType(String))
            cTable.Columns.Add("TokskNm1", GetType(String))
            cTable.Columns.Add("TokskNm2", GetType(String))
            cTable.Columns.Add("KeisyoNm", GetType(String))
            cTable.Columns.Add("TrkYmd", GetType(String))
            cTable.Columns.Add("TokskSiyoKbn", GetType(Decimal))
            cTable.Columns.Add("UserMail", GetType(String))
            cTable.Columns.Add("TokskRm", GetType(String))
            cTable.Columns.Add("UserName", GetType(String))
            cTable.Columns.Add("WrTrkYmd", GetType(String))
            cDS.Tables.Add(cTable)

            '★★得意先マスタ読み込み★★
            Dim sqlString As String = ""
            sqlString = MakeSqlRead()

            ' The customer rows go into the DataSet under the table name "FK_Toksk", which the
            ' loop below reads by name.
            cRet = gcnnMain.ExecuteAdapter(sqlString, cDS, "FK_Toksk")

            If cRet < 0 Then
                '異常終了
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Function
            End If
            ' Inv is not an error here: the method returns 15 and drops the DataSet, and
            ' PO_DataList stays empty.
            If cRet = Com01Def.Com01Err.Inv Then
                GetWRRenkeiData = 15
                cDS.Dispose()
                cDS = Nothing
                Exit Function
            End If

            '★★WRUser読み込み★★
            If ConnectToWebReportDB(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            sqlString = ""
            sqlString = MakeSqlRead_WR()
            ' The user rows go into the same DataSet as "WR_User", so both tables can be joined in
            ' memory with Select.
            cRet = gcnnWReport.ExecuteAdapter(sqlString, cDS, "WR_User")

            If cRet < 0 Then
                '異常終了
                PO_ErrMsg = "ApplicationWRUsersの読み込みに失敗しました。"
                Exit Function
            End If
            If cRet = Com01Def.Com01Err.Inv Then
                GetWRRenkeiData = 15
                cDS.Dispose()
                cDS = Nothing
                Exit Function
            End If

            For sRowIdx As Integer = 0 To cDS.Tables("FK_Toksk").Rows.Count - 1

                Dim cNewRow As DataRow = cTable.NewRow

                ' Status comes from the trimmed WR_USER_NAME: "9" gives Nasi, any other non-blank
                ' name gives Sumi, and blank gives Mi. A DBNull value makes CStr throw, which
                ' lands in the Catch and returns -255.
                If CStr(cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("WR_USER_NAME")).Trim() = "9" Then
                    cNewRow("RenkeiKbn") = FKDef.genmWRRenkeiKbn.Nasi
                ElseIf CStr(cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("WR_USER_NAME")).Trim() <> "" Then
                    cNewRow("RenkeiKbn") = FKDef.genmWRRenkeiKbn.Sumi
                Else
                    cNewRow("RenkeiKbn") = FKDef.genmWRRenkeiKbn.Mi
                End If

                cNewRow("TokskCd") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TOKSK_CD")
                cNewRow("TokskNm12") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TOKSK_NM12")
                cNewRow("TokskNm1") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TOKSK_NM1")
                cNewRow("TokskNm2") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TOKSK_NM2")
                ' A blank honorific shows as 御中.
                If CStr(cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("KEISYO_NM")).Trim() = "" Then
                    cNewRow("KeisyoNm") = "御中"
                Else
                    cNewRow("KeisyoNm") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("KEISYO_NM")
                End If
                cNewRow("TrkYmd") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TRK_YMD")

                ' Only a real account name is looked up; "9" and blank rows take their mail and
                ' remarks from the customer master in the Else branch.
                If CStr(cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("WR_USER_NAME")).Trim() <> "9" AndAlso CStr(cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("WR_USER_NAME")).Trim() <> "" Then

                    ' Quotes are doubled for the filter syntax, so O'Neil is matched as 'O''Neil'.
                    ' Only the first matching row is used.
                    Dim cWRRows() As DataRow = cDS.Tables("WR_User").Select("UserName = '" & CStr(cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("WR_USER_NAME")).Trim().Replace("'", "''") & "' ")

                    ' A name with no user row is downgraded to Mi, and the row falls back to the
                    ' master mail and remarks.
                    If cWRRows.Length = 0 Then
                        cNewRow("RenkeiKbn") = FKDef.genmWRRenkeiKbn.Mi
                        cNewRow("TokskSiyoKbn") = FKDef.genmWRRiyoKbn.All
                        cNewRow("UserMail") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("MAIL")
                        cNewRow("TokskRm") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TOKSK_RM")
                        cNewRow("UserName") = ""
                        cNewRow("WrTrkYmd") = ""
                    Else
                        cNewRow("TokskSiyoKbn") = CType(cWRRows(0).Item("TOKSK_SIYO_KBN"), FKDef.genmWRRiyoKbn)
                        cNewRow("UserMail") = cWRRows(0).Item("UserMail")
                        cNewRow("TokskRm") = cWRRows(0).Item("TOKSK_RM_WR")
                        cNewRow("UserName") = cWRRows(0).Item("UserName")
                        ' yyyy/MM/dd HH:mm:ss without the fractional seconds, whatever the hour (the
                        ' culture's text of a time before 10:00 has a one-digit hour), as the period test below compares it.
                        cNewRow("WrTrkYmd") = CDate(cWRRows(0).Item("TRK_YMD_WR")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)   'mili秒を丸める
                    End If

                Else
                    cNewRow("TokskSiyoKbn") = FKDef.genmWRRiyoKbn.All
                    cNewRow("UserMail") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("MAIL")
                    cNewRow("TokskRm") = cDS.Tables("FK_Toksk").Rows(sRowIdx).Item("TOKSK_RM")
                    cNewRow("UserName") = ""
                    cNewRow("WrTrkYmd") = ""
                End If

                With m_Joken
                    ' A row is dropped if any active condition fails, and an empty text or All
                    ' disables that condition. Contains is case-sensitive. The dates compare as
                    ' strings, and an unlinked row has WrTrkYmd "", which sorts below any bound.
                    ' So with a From date of 2024/04/01, "" < "2024/04/01 00:00:00" excludes the
                    ' row, while a To date alone keeps it.
                    If (.RenkeiKbn <> FKDef.genmWRRenkeiKbn.All AndAlso Not (CInt(cNewRow("RenkeiKbn")) = .RenkeiKbn)) _
                        Or (.WRSiyoKbn <> FKDef.genmWRRiyoKbn.All AndAlso Not (CInt(cNewRow("TokskSiyoKbn")) = .WRSiyoKbn)) _
                        Or (.MailAddress <> "" AndAlso Not CStr(cNewRow("UserMail")).Contains(.MailAddress)) _
                        Or (.AccountNm <> "" AndAlso Not CStr(cNewRow("UserName")).Contains(.AccountNm)) _
                        Or (.TokskRm <> "" AndAlso Not CStr(cNewRow("TokskRm")).Contains(.TokskRm)) _
                        Or (.RenkeiYmdFr <> "" AndAlso CStr(cNewRow("WrTrkYmd")) < Com06.Com06_DayFmt(.RenkeiYmdFr) & " 00:00:00") _
                        Or (.RenkeiYmdTo <> "" AndAlso CStr(cNewRow("WrTrkYmd")) > Com06.Com06_DayFmt(.RenkeiYmdTo) & " 23:59:59") Then
                    Else
                        ' Only rows that pass are attached to HyojiTable; rejected NewRow objects
                        ' are never added.
                        cTable.Rows.Add(cNewRow)
                    End If
                End With

            Next

            '一覧表示用 List作成
            For sRowIdx As Integer = 0 To cDS.Tables("HyojiTable").Rows.Count - 1

                ' Each display row is copied into its own new structure, so the list entries don't
                ' share state.
                Dim WK_data As New gtypWRRenkei
                SetToStruct(cDS.Tables("HyojiTable").Rows(sRowIdx), WK_data)
                PO_DataList.Add(WK_data)

            Next

            ' Setting cDS to Nothing stops the Finally block from disposing it a second time.
            cDS.Dispose()
            cDS = Nothing

            Return 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with this class
            ' and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Exit Function
        Finally
            Try
                ' This disposes the DataSet on the exception path and on the Com01Err.Inv-free
                ' early exits. Any error while disposing is swallowed, so it cannot replace the
                ' result already chosen.
                If Not (cDS Is Nothing) Then
                    cDS.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

End Class
