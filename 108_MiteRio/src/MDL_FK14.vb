' Loads the tax classification master into memory and looks up a tax rate by code and date.
' FK14_SetKazeiInfo joins header rows (SIKBN = 1) with their rate history and groups them into one
' gtypFK14Kazei per code. The query sorts by code, then by SEKOU descending, so each Meis list
' comes out newest first. FK14_GetZeirit takes the array built by SetKazeiInfo and relies on that
' order: Meis(0) is the newest rate, and the first entry whose SEKOU is not after the date is the
' rate in effect. SetKazeiInfo hands errors back through PO_ErrMsg, while GetZeirit shows them in
' a message box itself.
Option Strict On

Module MDL_FK14

    Private Const C_MSGBOX_TITLE As String = "課税区分情報取得"

    ''' <summary>
    ''' One entry per distinct trimmed KAZEI code; Meis holds that code's rate history, newest SEKOU
    ''' first.
    ''' </summary>
    Public Structure gtypFK14Kazei
        Public KAZEI As String
        Public ZEIBUN As Integer
        Public KAZEI_NM As String
        Public KAZEI_RM As String
        Public ZEIRIT_KBN As FKDef.genmZeiRitKbn   '税率区分
        Public HUKBN As Integer
        Public Meis() As gtypFK14Zeirit
    End Structure

    ''' <summary>
    ''' GetZeirit compares SEKOU with the document date as strings, so string order must match date
    ''' order for the lookup to be correct.
    ''' </summary>
    Public Structure gtypFK14Zeirit
        Public SEKOU As String
        Public END_YMD As String
        Public ZEIRIT As Integer
        Public TIHOURT As Integer
    End Structure

    ''' <summary>
    ''' Returns 0 on success, 15 when ExecuteAdapter reports no data, and -255 on any other failure
    ''' with PO_ErrMsg set. PO_Kazei is Nothing after any non-zero return.
    ''' </summary>
    Public Function FK14_SetKazeiInfo(ByRef PO_Kazei() As gtypFK14Kazei, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer
        Dim RS_KAZEI As Com01Def.Com01Err
        Dim SQLtext As String

        Dim Rs As DataSet = Nothing
        Dim KAZEI_NO As Integer
        Dim SKAZEI As String
        Dim I As Integer
        Dim MEIS_NO As Integer

        rtn = -255
        SKAZEI = ""
        Try
            PO_ErrMsg = ""
            PO_Kazei = Nothing

            ' Starting at -1 makes the first code land at index 0.
            KAZEI_NO = -1

            '＊課税マスタの読込
            SQLtext = ""
            SQLtext += "SELECT"
            SQLtext += " KH.*,"
            SQLtext += " KB.SEKOU, KB.END_YMD, KB.ZEIRIT, KB.TIHOURT "
            SQLtext += "FROM"
            SQLtext += " M01_KAZEI_HD AS KH "
            SQLtext += "  INNER JOIN M01_KAZEI_BD AS KB"
            SQLtext += "   ON (KH.KAZEI = KB.KAZEI) "

            SQLtext += "WHERE"
            SQLtext += " KH.SIKBN = 1 "
            SQLtext += "ORDER BY"
            ' The grouping loop starts a new entry only when KAZEI differs from the previous row.
            ' Without sorting by code, one code would split into several entries, and without
            ' SEKOU DESC the newest rate would not come first.
            SQLtext += " KH.KAZEI ASC, KB.SEKOU DESC "


            Rs = New DataSet
            RS_KAZEI = FK01.gcnnMain.ExecuteAdapter(SQLtext, Rs, "")
            If RS_KAZEI <> 0 Then
                If RS_KAZEI = Com01Def.Com01Err.Inv Then            'データなし
                    rtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"   '2003/04/10
                Exit Try
            End If

            For I = 0 To Rs.Tables(0).Rows.Count - 1
                ' Example: rows (A, 20140401), (A, 19970401), (B, 19890401) give A at index 0 with
                ' two Meis entries and B at index 1 with one.
                If Trim(CType(Rs.Tables(0).Rows(I).Item("KAZEI"), String)) <> SKAZEI Then
                    KAZEI_NO = KAZEI_NO + 1
                    MEIS_NO = -1
                    '再作成、次の１レコード目をコピー
                    ReDim Preserve PO_Kazei(KAZEI_NO)
                    With PO_Kazei(KAZEI_NO)
                        .KAZEI = Trim(CType(Rs.Tables(0).Rows(I).Item("KAZEI"), String))
                        .ZEIBUN = CType(Rs.Tables(0).Rows(I).Item("ZEIBUN"), Integer)
                        .KAZEI_NM = Trim(CType(Rs.Tables(0).Rows(I).Item("KAZEI_NM"), String))
                        .KAZEI_RM = Trim(CType(Rs.Tables(0).Rows(I).Item("KAZEI_RM"), String))  '2003/09/09
                        .ZEIRIT_KBN = CType(CType(Rs.Tables(0).Rows(I).Item("ZEIRIT_KBN"), Integer), FKDef.genmZeiRitKbn)

                        .HUKBN = CType(Rs.Tables(0).Rows(I).Item("HUKBN"), Integer)

                        ' Clearing Meis makes the ReDim Preserve below start a fresh history array
                        ' for this code.
                        .Meis = Nothing
                    End With
                    SKAZEI = Trim(CType(Rs.Tables(0).Rows(I).Item("KAZEI"), String))
                End If

                MEIS_NO = MEIS_NO + 1
                ' Grows the history by one slot per row, keeping the rows already added for this
                ' code.
                ReDim Preserve PO_Kazei(KAZEI_NO).Meis(MEIS_NO)
                With PO_Kazei(KAZEI_NO).Meis(MEIS_NO)
                    .SEKOU = Trim(CType(Rs.Tables(0).Rows(I).Item("SEKOU"), String))
                    .END_YMD = Trim(CType(Rs.Tables(0).Rows(I).Item("END_YMD"), String))
                    .ZEIRIT = CType(Rs.Tables(0).Rows(I).Item("ZEIRIT"), Integer)
                    .TIHOURT = CType(Rs.Tables(0).Rows(I).Item("TIHOURT"), Integer)
                End With

            Next I

            Rs.Dispose()
            Rs = Nothing

            rtn = 0

            Exit Try
        Catch ex As Exception
            '呼び出し元でMESSAGEBOX表示
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            Try
                If Rs IsNot Nothing Then
                    Rs.Dispose()
                End If

                If rtn <> 0 Then
                    ' Discards any array that was partly built before the failure.
                    PO_Kazei = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Returns the ZEIRIT of the first history entry with SEKOU &lt;= PI_DenYmd, or the newest
    ''' entry when the date is blank. Returns 0 when the code is absent or every SEKOU is later than
    ''' the date. Example: Meis (20140401, 10), (19970401, 8) with date 20000101 skips the first
    ''' entry and returns 8.
    ''' </summary>
    Public Function FK14_GetZeirit(ByRef PI_Kazei() As gtypFK14Kazei, ByVal PI_KazeiCd As String, ByVal PI_DenYmd As String) As Integer
        Const P_FUNCTION_NAME As String = "FK14_GetZeirit"
        Dim rtn As Integer
        Dim I As Integer, J As Integer
        Dim ErrMSG As String
        rtn = 0
        ErrMSG = ""

        Try

            ' Trimming matches the trimmed values that SetKazeiInfo stored; both parameters are
            ' ByVal, so the caller's strings are unchanged.
            PI_KazeiCd = Trim(PI_KazeiCd)
            PI_DenYmd = Trim(PI_DenYmd)

            ' The scan does not stop at a matching code, but grouping in SetKazeiInfo leaves each
            ' code once. A Nothing array throws here, which is caught and gives a return of 0.
            For I = 0 To PI_Kazei.Length - 1
                If PI_Kazei(I).KAZEI = PI_KazeiCd Then
                    If PI_DenYmd = "" Then          '日付指定がない場合
                        rtn = PI_Kazei(I).Meis(0).ZEIRIT
                        Exit For
                    Else
                        For J = 0 To PI_Kazei(I).Meis.Length - 1
                            If PI_Kazei(I).Meis(J).SEKOU <= PI_DenYmd Then
                                rtn = PI_Kazei(I).Meis(J).ZEIRIT
                                Exit For
                            End If
                        Next
                    End If

                End If

            Next

            Exit Try
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If ErrMSG <> "" Then
                ' The error is shown here and rtn stays 0, so callers cannot tell a failure apart
                ' from a missing rate.
                MessageBox.Show(ErrMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


        Return rtn
    End Function

End Module
