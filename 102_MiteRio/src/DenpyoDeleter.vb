' Deletes old slip data of one kind (estimates, orders, sales, receipts, purchase orders,
' purchases, payments, stock movements or production) for the company in FK01.gstrKaiCd, using the
' table WC30_DEL_DENPYO as a shared work list. DelDenpyo first empties that table and then
' dispatches to one Del* routine. Each Del* routine first calls its InsertDelWK_* routine, which
' inserts rows of (company, slip-kind code, data number) for slips that pass a cutoff test against
' m_DelSetlYmd and, for most kinds, a closing-date test. It then runs one joined DELETE per
' related table, matching rows to that list. Every routine returns 0 on success or -255 with a
' message in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Text

Module DenpyoDeleter

#Region "クラス変数"
    Private m_dsDenpyo As DataSet       '伝票情報
    ''' <summary>
    ''' Slip-access objects. Each Del* routine replaces its own object with a new instance bound to
    ''' FK01.gcnnMain before it builds its work rows. DelNykData later uses m_clsNyk to list and
    ''' delete receipt slips one at a time.
    ''' </summary>
    Private m_clsMit As CLS_D01_Mit    '見積クラス
    Private m_clsJyu As CLS_D06_Jyu    '受注クラス
    Private m_clsUri As CLS_D11_Uri    '売上クラス
    Private m_clsHtu As CLS_D21_Htu    '発注クラス
    Private m_clsSir As CLS_D31_Sir    '仕入クラス
    Private m_clsNsk As StockMovementSlips    '入出庫クラス
    Private m_clsPrd As ProductionSlipStore    '生産クラス
    Private m_clsNyk As ReceiptDataAccess    '入金クラス
    Private m_clsSha As CLS_D81_Sha    '支払クラス
#End Region

#Region "[伝票ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Entry point. PI_DelDenpyo selects the slip kind by its Japanese label, for example "売上" for
    ''' sales. The work table is emptied on every call, so only the chosen kind's rows are in it
    ''' when the joined deletes run. Returns 0 on success. Returns -255 if clearing the work table
    ''' fails, if the chosen routine reports non-zero, or if an exception is thrown. In the failure
    ''' case PO_ErrMsg holds the message set by whichever step failed.
    ''' </summary>
    Public Function DelDenpyo(ByVal PI_DelDenpyo As String, ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            ' Raises the shared SQL timeout to 1800 before any statement runs, because the
            ' work-table inserts and the multi-table deletes can touch many rows. The value is not
            ' restored afterwards, so later work on the same connection layer keeps it.
            Com01Def.C_sqlTimeout = 1800

            strSQL.Length = 0
            ' Has no WHERE clause and no company filter, so rows left by any earlier run are
            ' removed. The InsertDelWK_* routines then start from an empty list.
            strSQL.AppendLine("DELETE FROM WC30_DEL_DENPYO ")

            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除ワークの更新に失敗しました"
                Return iRet
            End If

            ' A label that matches none of the cases skips every branch. The call then still
            ' returns 0, with the work table emptied and nothing else deleted.
            Select Case PI_DelDenpyo
                Case "見積"
                    If DelMitData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "受注"
                    If DelJyuData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "売上"
                    If DelUriData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "入金"
                    If DelNykData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "発注"
                    If DelHtuData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "仕入"
                    If DelSirData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "支払"
                    If DelShaData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "入出庫"
                    If DelNskData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
                Case "生産"
                    If DelPrdData(PO_ErrMsg) <> 0 Then
                        Return iRet
                    End If
            End Select

            ' Reached only when the chosen routine returned 0 or no case matched.
            iRet = 0


        Catch ex As Exception
            ' A StackTrace built inside the catch has the current method as frame 0. The message
            ' therefore gets this module's type name and the method name appended after two line
            ' breaks, telling the caller where the exception surfaced.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name

        End Try

        ' The early returns above all pass -255. Falling through here returns either 0 or the
        ' initial -255 left after a caught exception.
        Return iRet

    End Function
#End Region

#Region "[売上ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Sales deletion, work-list code '5'. It fills the work table with the sales headers selected
    ''' by InsertDelWK_Uri. For each table in the list, it then deletes the rows whose DATA_NO
    ''' appears in the work table under code '5' for this company. It stops at the first table whose
    ''' statement does not return Ok and names that table in the message.
    ''' </summary>
    Private Function DelUriData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        ' Order of deletion: header, body, header and body log tables, then the receipt/billing
        ' summaries, the warehouse-item table, the sales clearing table and the
        ' collection-schedule table. All are keyed by DATA_NO here.
        Dim strTableName() As String = {"D11_URI_HD",
                                        "D12_URI_BD",
                                        "DR11_URI_HD_LOG",
                                        "DR12_URI_BD_LOG",
                                        "R11_URINYUKN",
                                        "R12_SEIQ",
                                        "R31_SOUKO_HIN",
                                        "D16_URI_KESI",
                                        "R13_KAISYU_YOTEI"}

        Try

            ' The sales object is recreated on the main connection for each run. No member of it
            ' is called in this routine.
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)

            ' The work list must be filled before the loop. With no '5' rows in it, every joined
            ' DELETE below removes nothing.
            If InsertDelWK_Uri(PO_ErrMsg) <> 0 Then Return iRet

            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE URI ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS URI ")
                ' The LEFT JOIN together with "WK.DATA_NO IS NOT NULL" in the WHERE clause keeps
                ' only the target rows that found a matching work row. In effect it behaves as an
                ' inner join on company, kind code and data number.
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='5' AND  ")
                If strTableName(i) = "D08_JYU_SYUKKA" Then
                    strSQL.AppendLine("WK.DATA_NO = URI.URI_DATA_NO AND  ")
                Else
                    strSQL.AppendLine("WK.DATA_NO = URI.DATA_NO AND  ")
                End If
                Select Case strTableName(i)
                    ' R11_URINYUKN and R12_SEIQ are also written by other slip kinds, so only rows
                    ' tagged '5' or '9' match here. In R31_SOUKO_HIN only '5' rows match. For
                    ' example, a receipt row tagged '6' with the same DATA_NO is left alone.
                    Case "R11_URINYUKN", "R12_SEIQ"
                        strSQL.AppendLine("(URI.DEN_BNR_CD ='5' OR URI.DEN_BNR_CD ='9') AND  ")
                    Case "R31_SOUKO_HIN"
                        strSQL.AppendLine("URI.DEN_BNR_CD ='5' AND  ")
                End Select
                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                ' The company test on the target row itself guards the data rows. The work row's
                ' company is already checked in the join.
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("URI.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                ' Any result other than Ok ends the loop. The table name is appended to the
                ' message so the caller can see which table was reached.
                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "売上ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next
            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[受注ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Order deletion, work-list code '4'. InsertDelWK_Jyu picks the orders. The loop then deletes
    ''' from the order header, body, log and shipment tables every row whose JDATA_NO is in the work
    ''' list for this company. It returns -255 at the first failed statement.
    ''' </summary>
    Private Function DelJyuData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D06_JYU_HD",
                                        "D07_JYU_BD",
                                        "DR06_JYU_HD_LOG",
                                        "DR07_JYU_BD_LOG",
                                        "D08_JYU_SYUKKA"}


        Try

            m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)

            If InsertDelWK_Jyu(PO_ErrMsg) <> 0 Then Return iRet


            For i As Integer = 0 To strTableName.Length - 1

                strSQL.Length = 0
                strSQL.AppendLine("DELETE JYU ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS JYU ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='4' AND  ")
                ' Every order table is joined on JDATA_NO, including D08_JYU_SYUKKA. The work
                ' table's DATA_NO column holds the order's JDATA_NO here.
                strSQL.AppendLine("WK.DATA_NO = JYU.JDATA_NO AND  ")


                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("JYU.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "受注ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next

            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[見積ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Estimate deletion, work-list code 'C'. It fills the work list through InsertDelWK_Mit and
    ''' then deletes header, body and both log tables joined on MDATA_NO. The message on failure
    ''' names the table that failed.
    ''' </summary>
    Private Function DelMitData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D01_MIT_HD",
                                        "D02_MIT_BD",
                                        "DR01_MIT_HD_LOG",
                                        "DR02_MIT_BD_LOG"}


        Try

            m_clsMit = New CLS_D01_Mit(FK01.gcnnMain)

            If InsertDelWK_Mit(PO_ErrMsg) <> 0 Then Return iRet


            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE MIT ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS MIT ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='C' AND  ")              '% 2013/07/05
                ' Estimate tables carry their key in MDATA_NO, so the work row's DATA_NO is
                ' compared with that column.
                strSQL.AppendLine("WK.DATA_NO = MIT.MDATA_NO AND  ")
                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("MIT.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "見積ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next
            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[仕入ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Purchase deletion, work-list code '1'. It mirrors DelUriData on the supplier side. The list
    ''' covers header, body, logs, the purchase/payment summaries, the warehouse-item table, the
    ''' purchase clearing table and the payment-schedule table, all joined on DATA_NO.
    ''' </summary>
    Private Function DelSirData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D31_SIR_HD",
                                        "D32_SIR_BD",
                                        "DR31_SIR_HD_LOG",
                                        "DR32_SIR_BD_LOG",
                                        "R21_SIRSHA",
                                        "R22_SIHA",
                                        "R31_SOUKO_HIN",
                                        "D36_SIR_KESI",
                                        "R23_KESAI_YOTEI"}


        Try

            m_clsSir = New CLS_D31_Sir(FK01.gcnnMain)

            If InsertDelWK_Sir(PO_ErrMsg) <> 0 Then Return iRet


            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE SIR ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS SIR ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='1' AND  ")              '% 2013/07/05

                If strTableName(i) = "D23_HTU_NYUUKA" Then
                    strSQL.AppendLine("WK.DATA_NO = SIR.SIR_DATA_NO AND  ")
                Else
                    strSQL.AppendLine("WK.DATA_NO = SIR.DATA_NO AND  ")
                End If

                ' R21_SIRSHA and R22_SIHA rows match only when tagged '1' or '9'. R31_SOUKO_HIN
                ' rows match only when tagged '1'. Rows of the same number written by other slip
                ' kinds are kept.
                Select Case strTableName(i)
                    Case "R21_SIRSHA", "R22_SIHA"
                        strSQL.AppendLine("(SIR.DEN_BNR_CD ='1' OR SIR.DEN_BNR_CD ='9') AND  ")
                    Case "R31_SOUKO_HIN"
                        strSQL.AppendLine("SIR.DEN_BNR_CD ='1' AND  ")
                End Select
                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("SIR.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "仕入ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next
            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[発注ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Purchase-order deletion, work-list code '0'. InsertDelWK_Htu selects the purchase orders.
    ''' The loop then deletes from header, body, logs and the goods-receipt table, matching on
    ''' HDATA_NO.
    ''' </summary>
    Private Function DelHtuData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D21_HTU_HD",
                                        "D22_HTU_BD",
                                        "DR21_HTU_HD_LOG",
                                        "DR22_HTU_BD_LOG",
                                        "D23_HTU_NYUUKA"}


        Try

            m_clsHtu = New CLS_D21_Htu(FK01.gcnnMain)

            If InsertDelWK_Htu(PO_ErrMsg) <> 0 Then Return iRet

            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE HTU ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS HTU ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='0' AND  ")              '% 2013/07/05
                ' All five purchase-order tables are keyed by HDATA_NO, so the work row's DATA_NO
                ' holds that value for code '0'.
                strSQL.AppendLine("WK.DATA_NO = HTU.HDATA_NO AND  ")
                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("HTU.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "発注ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next
            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[入出庫ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Stock-movement deletion, work-list code '7'. It fills the list through InsertDelWK_Nsk and
    ''' then deletes header, body, logs and matching warehouse-item rows joined on DATA_NO.
    ''' </summary>
    Private Function DelNskData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D41_NYUSYU_HD",
                                        "D42_NYUSYU_BD",
                                        "DR41_NYUSYU_HD_LOG",
                                        "DR42_NYUSYU_BD_LOG",
                                        "R31_SOUKO_HIN"}


        Try

            m_clsNsk = New StockMovementSlips(FK01.gcnnMain)

            If InsertDelWK_Nsk(PO_ErrMsg) <> 0 Then Return iRet

            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE NSK ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS NSK ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='7' AND  ")              '% 2013/07/05
                strSQL.AppendLine("WK.DATA_NO = NSK.DATA_NO AND  ")
                ' In the warehouse-item table only rows tagged '7' match. This keeps sales,
                ' purchase and other entries that share a DATA_NO value.
                Select Case strTableName(i)
                    Case "R31_SOUKO_HIN"
                        strSQL.AppendLine("NSK.DEN_BNR_CD ='7' AND  ")
                End Select

                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("NSK.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "入出庫ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next

            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[生産ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Production deletion, work-list code 'A'. It fills the list through InsertDelWK_Prd, which
    ''' selects by production state, and then deletes header, body, logs and the warehouse-item
    ''' table joined on DATA_NO.
    ''' </summary>
    Private Function DelPrdData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D61_PRD_HD",
                                        "D62_PRD_BD",
                                        "DR61_PRD_HD_LOG",
                                        "DR62_PRD_BD_LOG",
                                        "R31_SOUKO_HIN"}


        Try

            m_clsPrd = New ProductionSlipStore(FK01.gcnnMain)

            If InsertDelWK_Prd(PO_ErrMsg) <> 0 Then Return iRet


            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE PRD ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS PRD ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='A' AND  ")              '% 2013/07/05
                strSQL.AppendLine("WK.DATA_NO = PRD.DATA_NO AND  ")

                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("PRD.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "生産ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next
            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[入金ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Receipt deletion, work-list code '6'. It runs in two stages. First it does the same joined
    ''' deletes as the other kinds for receipts listed by InsertDelWK_Nyk. Then it reads the
    ''' remaining receipt headers dated on or before m_DelSetlYmd and removes their linked receipt
    ''' slips through m_clsNyk. It returns 0 only after both stages succeed.
    ''' </summary>
    Private Function DelNykData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim dba As Com01Def.Com01Err

        Dim dsNyk As DataSet = Nothing

        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D71_NYUKN_HD",
                                        "D72_NYUKN_BD",
                                        "DR71_NYUKN_HD_LOG",
                                        "DR72_NYUKN_BD_LOG",
                                        "R11_URINYUKN",
                                        "R12_SEIQ",
                                        "D16_URI_KESI"}

        Try

            m_clsNyk = New ReceiptDataAccess(FK01.gcnnMain)

            If InsertDelWK_Nyk(PO_ErrMsg) <> 0 Then Return iRet

            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE NYK ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS NYK ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='6' AND  ")

                ' The sales clearing table refers to the receipt through NYUKN_DATA_NO. Every
                ' other table in the list uses DATA_NO.
                Select Case strTableName(i)
                    Case "D16_URI_KESI"
                        strSQL.AppendLine("WK.DATA_NO = NYK.NYUKN_DATA_NO AND  ")
                    Case Else
                        strSQL.AppendLine("WK.DATA_NO = NYK.DATA_NO AND  ")
                End Select

                ' R11_URINYUKN and R12_SEIQ are shared with sales rows, so only receipt rows
                ' tagged '6' match. D16_URI_KESI has no kind filter, because its join column
                ' already points at a receipt.
                Select Case strTableName(i)
                    Case "R11_URINYUKN", "R12_SEIQ"
                        strSQL.AppendLine("NYK.DEN_BNR_CD ='6' AND  ")
                End Select

                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("NYK.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                dba = FK01.gcnnMain.RunSql(strSQL.ToString, 0)

                If dba <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "入金ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next

            '充当親＆充当外の入金ﾃﾞｰﾀを削除する
            strSQL.Length = 0
            ' DISTINCT keeps each header number once, so each parent number is processed once in
            ' the loop below.
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("DATA_NO ")
            strSQL.AppendLine("FROM D71_NYUKN_HD  ")
            ' This uses the raw cutoff and DEN_YMD, not the closing-date test of the work list.
            ' Headers that stage one did not pick can therefore still be found here.
            strSQL.AppendLine("WHERE DEN_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND  ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "'  ")

            dsNyk = New DataSet
            dba = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, dsNyk, "")
            Select Case dba
                ' Inv is accepted together with Ok. Any other result skips the loop and leaves
                ' -255 with a read-failure message.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    For i As Integer = 0 To dsNyk.Tables(0).Rows.Count - 1
                        ' The search conditions are reset for each header so that no value from
                        ' the previous pass leaks in. Only FuriOyaDataNo is then set. For example,
                        ' header 120 lists the slips whose parent number is 120.
                        m_clsNyk.m_Joken.Initialize()
                        m_clsNyk.m_Joken.FuriOyaDataNo = CInt(dsNyk.Tables(0).Rows(i)("DATA_NO"))

                        Dim typNykHdLst As New List(Of ReceiptDataAccess.ReceiptHeader)
                        ' A negative result from the lookup ends the routine with -255. PO_ErrMsg
                        ' carries whatever the lookup wrote.
                        If m_clsNyk.GetDenpyoLst(typNykHdLst, PO_ErrMsg, True) < 0 Then Return iRet

                        For R As Integer = 0 To typNykHdLst.Count - 1
                            ' Each listed slip is deleted individually. The first non-zero result
                            ' returns -255 and leaves the remaining slips of this and later
                            ' headers untouched.
                            If m_clsNyk.DeleteOneDenpyo(typNykHdLst(R), "", False, PO_ErrMsg) <> 0 Then Return iRet
                        Next
                    Next

                    iRet = 0
                Case Else
                    PO_ErrMsg = "入金ﾃﾞｰﾀの取得に失敗しました"

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' Disposal runs on every path, including early returns inside the loop. Any exception
            ' from Dispose is ignored so it cannot replace the result or the message.
            Try
                If dsNyk IsNot Nothing Then
                    dsNyk.Dispose()
                    dsNyk = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        Return iRet
    End Function
#End Region

#Region "[支払ﾃﾞｰﾀ削除]"
    ''' <summary>
    ''' Payment deletion, work-list code '3'. InsertDelWK_Sha selects the payments. The loop deletes
    ''' header, body, logs, the purchase/payment summaries and the purchase clearing table, all
    ''' joined on DATA_NO, and stops at the first failure.
    ''' </summary>
    Private Function DelShaData(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder
        Dim strTableName() As String = {"D81_SHA_HD",
                                        "D82_SHA_BD",
                                        "DR81_SHA_HD_LOG",
                                        "DR82_SHA_BD_LOG",
                                        "R21_SIRSHA",
                                        "R22_SIHA",
                                        "D36_SIR_KESI"}


        Try

            m_clsSha = New CLS_D81_Sha(FK01.gcnnMain)

            If InsertDelWK_Sha(PO_ErrMsg) <> 0 Then Return iRet


            For i As Integer = 0 To strTableName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE SHA ")
                strSQL.AppendLine("FROM " & strTableName(i) & " AS SHA ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='3' AND  ")              '% 2013/07/05
                strSQL.AppendLine("WK.DATA_NO = SHA.DATA_NO AND  ")
                strSQL.AppendLine("WK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("SHA.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")

                If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "支払ﾃﾞｰﾀの削除に失敗しました" & strTableName(i)
                    Return iRet
                End If
            Next

            iRet = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[売上ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the sales work list. It inserts (company, '5', DATA_NO) for each sales header of this
    ''' company whose closing date SIME_YMD is on or before the customer's ST_SEZN_YMD in
    ''' M63_SEQSK_ZAN, and whose slip date is on or before Com06_DDto99(m_DelSetlYmd).
    ''' </summary>
    Private Function InsertDelWK_Uri(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'5',  ")  'DEN_BNR_CD 売上 2013/07/05
            strSQL.AppendLine("HD.DATA_NO  ")
            strSQL.AppendLine("FROM D11_URI_HD AS HD  ")
            ' Although this is a LEFT JOIN, the WHERE clause compares ZAN.ST_SEZN_YMD. A header
            ' whose customer has no M63 row gets NULL there, fails the test, and is not listed.
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' AND  ")
            ' Which date is checked depends on FK01.gunyZAIKO_KJN. With HaitYmd the handover date
            ' HAIT_YMD is tested. With any other setting the slip date DEN_YMD is tested. In both
            ' cases the cutoff is passed through Com06_DDto99 first.
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")

            '2020/03/03 在庫確定日=nyTaxとした時、入荷日、引渡日で締をみるように修正
            If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                strSQL.AppendLine("HD.HAIT_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_DelSetlYmd)) & "' ")
            Else
                strSQL.AppendLine("HD.DEN_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_DelSetlYmd)) & "' ")
            End If

            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[見積ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the estimate work list. It inserts (company, 'C', MDATA_NO) for each estimate header
    ''' of this company dated on or before m_DelSetlYmd. No closing-date test applies to estimates.
    ''' </summary>
    Private Function InsertDelWK_Mit(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            ' The body join yields one row per body line. DISTINCT folds them back to one per
            ' header, so a header with three lines is inserted once. A header with no lines is
            ' still inserted, because the join is a LEFT JOIN.
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'C',  ")
            strSQL.AppendLine("HD.MDATA_NO  ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine("D01_MIT_HD AS HD ")
            strSQL.AppendLine("LEFT JOIN D02_MIT_BD AS BD ON ")
            strSQL.AppendLine("BD.MDATA_NO = HD.MDATA_NO AND ")
            strSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")


            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（見積）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[受注ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the order work list. An order is listed when its DEN_YMD is on or before the cutoff,
    ''' it has no pending body line, and the latest closing date of the sales slips that reference
    ''' it is on or before the customer's ST_SEZN_YMD.
    ''' </summary>
    Private Function InsertDelWK_Jyu(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'4',  ") ' 受注 2013/07/05
            strSQL.AppendLine("HD.JDATA_NO ")
            strSQL.AppendLine("FROM D06_JYU_HD AS HD ")
            strSQL.AppendLine("LEFT JOIN ")                         '受注明細データの存在チェック
            strSQL.AppendLine("( ")                                 '受注明細データの存在チェック
            ' This subquery collects the orders that still have a line with SYUKKA_FL other than 1
            ' and LINE_NO below FK01.gunyTAX_LAST_LINE_NO. The later "BD.JDATA_NO IS NULL" keeps
            ' only orders that do not appear here.
            strSQL.AppendLine("SELECT DISTINCT JDATA_NO FROM D07_JYU_BD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("SYUKKA_FL <>" & 1 & " AND ")
            strSQL.AppendLine("LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")   '2013/04/08
            strSQL.AppendLine("KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")                          '受注明細データの存在チェック
            strSQL.AppendLine(") AS BD ON  ")
            strSQL.AppendLine("HD.JDATA_NO =BD.JDATA_NO and ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("LEFT JOIN( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("SEQSK_CD, ")
            strSQL.AppendLine("JDATA_NO, ")
            ' This gives one row per (customer, order) with the latest sales closing date. Sales
            ' with JDATA_NO 0 are excluded, so they never count against any order.
            strSQL.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            strSQL.AppendLine("FROM D11_URI_HD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("JDATA_NO <>0 AND ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("SEQSK_CD,JDATA_NO ")
            strSQL.AppendLine(") AS D11 ON ")
            strSQL.AppendLine("D11.JDATA_NO = HD.JDATA_NO AND  ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON  ")
            strSQL.AppendLine("M63.SEQSK_CD = D11.SEQSK_CD AND  ")
            strSQL.AppendLine("M63.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' AND ")
            ' An order with no linked sales slip gets a NULL MAX_SIME_YMD, fails this comparison,
            ' and is not listed. The same happens when the customer has no M63 row.
            strSQL.AppendLine("D11.MAX_SIME_YMD<= M63.ST_SEZN_YMD AND ")
            strSQL.AppendLine("BD.JDATA_NO IS NULL ")   '受注明細データの存在チェック

            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（受注）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[仕入ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the purchase work list. It inserts (company, '1', DATA_NO) for each purchase header
    ''' whose SIME_YMD is on or before the supplier's ST_SHZN_YMD in M64_SIHSK_ZAN. The slip date is
    ''' also checked against Com06_DDto99(m_DelSetlYmd), using HAIT_YMD or DEN_YMD according to
    ''' FK01.gunyZAIKO_KJN, as for sales. Headers whose supplier has no M64 row fail the comparison
    ''' and are skipped.
    ''' </summary>
    Private Function InsertDelWK_Sir(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'1',  ")  '仕入 2013/07/05
            strSQL.AppendLine("HD.DATA_NO  ")
            strSQL.AppendLine("FROM D31_SIR_HD AS HD  ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")

            '2020/03/03 在庫確定日=nyTaxとした時、入荷日、引渡日で締をみるように修正
            If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                strSQL.AppendLine("HD.HAIT_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_DelSetlYmd)) & "' ")
            Else
                strSQL.AppendLine("HD.DEN_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_DelSetlYmd)) & "' ")
            End If

            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（仕入）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[発注ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the purchase-order work list, the supplier-side twin of InsertDelWK_Jyu. A purchase
    ''' order is listed when its DEN_YMD is on or before the cutoff, and no line below
    ''' FK01.gunyTAX_LAST_LINE_NO still has NYUUKA_FL other than 1. In addition, the latest SIME_YMD
    ''' among purchases referencing it must be on or before the supplier's ST_SHZN_YMD. Purchase
    ''' orders with no referencing purchase have a NULL latest date and are excluded.
    ''' </summary>
    Private Function InsertDelWK_Htu(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'0',  ") '発注  2013/07/05
            strSQL.AppendLine("HD.HDATA_NO ")
            strSQL.AppendLine("FROM D21_HTU_HD AS HD ")
            strSQL.AppendLine("LEFT JOIN ")                         '発注明細データの存在チェック
            strSQL.AppendLine("( ")                                 '発注明細データの存在チェック
            strSQL.AppendLine("SELECT DISTINCT HDATA_NO FROM D22_HTU_BD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("NYUUKA_FL <>" & 1 & " AND ")
            strSQL.AppendLine("LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")   '2013/04/08
            strSQL.AppendLine("KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")                          '発注明細データの存在チェック
            strSQL.AppendLine(") AS BD ON  ")
            strSQL.AppendLine("HD.HDATA_NO =BD.HDATA_NO and ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("LEFT JOIN( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("SIHSK_CD, ")
            strSQL.AppendLine("HDATA_NO, ")
            strSQL.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            strSQL.AppendLine("FROM D31_SIR_HD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HDATA_NO <>0 AND ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("SIHSK_CD,HDATA_NO ")
            strSQL.AppendLine(") AS D31 ON ")
            strSQL.AppendLine("D31.HDATA_NO = HD.HDATA_NO AND  ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON  ")
            strSQL.AppendLine("M64.SIHSK_CD = D31.SIHSK_CD AND  ")
            strSQL.AppendLine("M64.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & EscapeSql(FK01.gstrKaiCd) & "' AND ")
            strSQL.AppendLine("D31.MAX_SIME_YMD<= M64.ST_SHZN_YMD AND ")
            strSQL.AppendLine("BD.HDATA_NO IS NULL ")   '発注明細データの存在チェック
            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（発注）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[入出庫ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the stock-movement work list. It inserts (company, '7', DATA_NO) for each header
    ''' dated on or before m_DelSetlYmd. DISTINCT collapses the extra rows produced by the body
    ''' join, so each header appears once.
    ''' </summary>
    Private Function InsertDelWK_Nsk(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'7',  ")  '入出庫 2013/07/05
            strSQL.AppendLine("HD.DATA_NO  ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine("D41_NYUSYU_HD AS HD ")
            strSQL.AppendLine("LEFT JOIN D42_NYUSYU_BD AS BD ON ")
            strSQL.AppendLine("BD.DATA_NO = HD.DATA_NO AND ")
            strSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")


            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入出庫）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[生産ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the production work list from three state-specific slices of D61_PRD_HD. Each slice
    ''' compares a different date with m_DelSetlYmd, chosen by the slip's state. Headers in any
    ''' other state are never listed. DISTINCT folds the rows added by the body join into one per
    ''' header.
    ''' </summary>
    Private Function InsertDelWK_Prd(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'A',  ")  '生産 2013/07/05
            strSQL.AppendLine("HD.DATA_NO  ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine("( ")
            '登録伝票
            strSQL.AppendLine("SELECT * FROM D61_PRD_HD  ")
            strSQL.AppendLine("WHERE  ")
            ' For registered slips (state Mi) the slip date DEN_YMD is tested, for in-production
            ' slips (Start) START_YMD, and for finished slips (Finish) END_YMD. For example, a
            ' finished slip with an early DEN_YMD but a late END_YMD stays.
            strSQL.AppendLine("PRD_STATE = " & FKDef.genmPrdState.Mi & " AND ")
            strSQL.AppendLine("DEN_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND  ")
            strSQL.AppendLine("KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")
            '製造中伝票
            strSQL.AppendLine("SELECT * FROM D61_PRD_HD  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("PRD_STATE = " & FKDef.genmPrdState.Start & " AND ")
            strSQL.AppendLine("START_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND  ")
            strSQL.AppendLine("KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")
            '完成伝票
            strSQL.AppendLine("SELECT * FROM D61_PRD_HD  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("PRD_STATE = " & FKDef.genmPrdState.Finish & " AND ")
            strSQL.AppendLine("END_YMD <= '" & EscapeSql(m_DelSetlYmd) & "' AND  ")
            strSQL.AppendLine("KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")

            strSQL.AppendLine(") AS HD ")
            strSQL.AppendLine("LEFT JOIN D62_PRD_BD AS BD ON  ")
            strSQL.AppendLine("BD.DATA_NO = HD.DATA_NO AND  ")
            strSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            ' The sort order only affects the order in which rows reach the insert. Which rows
            ' land in the work table is unchanged.
            strSQL.AppendLine("ORDER BY  ")
            strSQL.AppendLine("HD.DATA_NO ")


            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（生産）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[入金ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the receipt work list. It inserts (company, '6', DATA_NO) for each receipt header
    ''' whose SIME_YMD is on or before both the customer's ST_SEZN_YMD and
    ''' Com06_DDto99(m_DelSetlYmd). Headers without an M63 row fail the first comparison and are
    ''' left to the second stage of DelNykData.
    ''' </summary>
    Private Function InsertDelWK_Nyk(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'6',  ") '入金 2013/07/05
            strSQL.AppendLine("HD.DATA_NO  ")
            strSQL.AppendLine("FROM D71_NYUKN_HD AS HD  ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_DelSetlYmd)) & "' ")

            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入金）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[支払ﾃﾞｰﾀ削除対象ﾃﾞｰﾀ(WC30_DEL_DENPYO)作成]"

    ''' <summary>
    ''' Builds the payment work list. It inserts (company, '3', DATA_NO) for each payment header
    ''' whose SIME_YMD is on or before both the supplier's ST_SHZN_YMD in M64_SIHSK_ZAN and
    ''' Com06_DDto99(m_DelSetlYmd). Headers whose supplier has no M64 row are not listed.
    ''' </summary>
    Private Function InsertDelWK_Sha(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO  " _
                              & " ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & EscapeSql(FK01.gstrKaiCd) & "',  ")   'KAISYA_CD
            strSQL.AppendLine("'3',  ")  '支払 2013/07/05
            strSQL.AppendLine("HD.DATA_NO  ")
            strSQL.AppendLine("FROM D81_SHA_HD AS HD  ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_DelSetlYmd)) & "' ")

            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（支払）"
                Return iRet
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & sf.GetMethod.Name
        End Try
        Return iRet
    End Function
#End Region

#Region "[SQL文字列ｴｽｹｰﾌﾟ]"
    ''' <summary>
    ''' Doubles every single quote, so the value stays inside the quoted SQL literal it is placed
    ''' in. For example, AB'C becomes AB''C. Nothing is returned unchanged, and concatenating it
    ''' then adds no characters to the statement.
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
#End Region
End Module
