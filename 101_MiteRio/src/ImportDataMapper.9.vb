' Deletes, inside one database transaction, every purchase slip the slip-list query returns, with
' a cancellable two-stage progress window. Before each slip is deleted, it is checked against the
' payee's closed-through date and checked for lots registered on the slip that are still in use
' elsewhere. Any failure or cancel leaves the transaction open, and the Finally block rolls back
' every deletion made so far. A used lot is reported through an error log file and the shared
' message list. It is not reported through the out message.
Option Explicit On

Module ImportDataMapper

    ''' <summary>
    ''' Module-level message reused for each lot error; adding it to the list stores a copy, because
    ''' it is a Structure.
    ''' </summary>
    Private m_OneErrMsg As MDL_C22_Main.gtypErrMsg

#Region "構造体"
    ''' <summary>
    ''' Holds one closing date with its warning and error text; Initialize must be called because
    ''' string fields otherwise start as Nothing.
    ''' </summary>
    Private Structure typSimeYmd
        Dim SIME_YMD As String
        Dim WrnMsg As String
        Dim ErrMsg As String
        Public Sub Initialize()
            SIME_YMD = ""
            WrnMsg = ""
            ErrMsg = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Groups closing dates under one supplier code and short name, with that supplier's warning
    ''' count.
    ''' </summary>
    Private Structure typSirskSimeYmd
        Dim SirskCd As String           ' 仕入先コード
        Dim SirskRm As String           ' 仕入先略名
        Dim SimeYmdLst As List(Of typSimeYmd)
        Dim SimeWrnCnt As Integer       ' 請求先締日エラー件数
        ''' <summary>
        ''' Creates the date list; without this call SimeYmdLst is Nothing and any Add fails.
        ''' </summary>
        Public Sub Initialize()
            SirskCd = ""
            SirskRm = ""
            SimeYmdLst = New List(Of typSimeYmd)
            SimeYmdLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Top-level holder for the supplier list and an overall warning count.
    ''' </summary>
    Private Structure typSeiqSimChk
        Dim SirskLst As List(Of typSirskSimeYmd)
        Dim SimeWrnCnt As Integer       ' 請求先締日エラー件数
        Public Sub Initialize()
            SirskLst = New List(Of typSirskSimeYmd)
            SirskLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure
#End Region

#Region "一括削除処理"
    ''' <summary>
    ''' 仕入データの削除処理
    ''' </summary>
    ''' <param name="PI_OwnerForm">オーナーフォーム</param>
    ''' <param name="PI_ErrLogFullPath">エラーログ作成フルパス</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(out)</param>
    ''' <returns>0:正常、0以外:エラーコード</returns>
    ''' <remarks></remarks>
    Public Function DataDeleteSir(ByVal PI_OwnerForm As Form, ByVal PI_ErrLogFullPath As String, ByRef PO_ErrMsg As String) As Integer

        ' Default result for any early exit that sets no other code, including a failed slip
        ' deletion or a failed transaction start.
        DataDeleteSir = -255
        Dim intRet As Integer
        Dim SqlTran As Com01Def.Com01Err
        Dim SvrTime As String
        Dim blnTran As Boolean = False
        Dim frmMsg As FRM_COM09_001 = Nothing
        Dim dstChk As DataSet = Nothing

        Dim selSQL As String

        Dim i As Integer

        Try

            PO_ErrMsg = ""
            m_ImpErrLst.Clear()
            ' The two captions are the two progress stages: stage 0 loads, stage 1 deletes slip by
            ' slip.
            frmMsg = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "仕入データの削除"})
            frmMsg.ShowProgress(0, 0, 2)

            SvrTime = FK01.gcnnMain.GetSvrTime(False)

            Dim lstSirHd As New List(Of CLS_D31_Sir.gtypSirHd)

            '削除データ（伝票単位）の取得
            intRet = SlipImportHelpers.g_clsSir.GetDenpyoLst(lstSirHd, PO_ErrMsg, False)
            ' Code 15 from the list query is passed through as "nothing matched"; any other
            ' nonzero code keeps -255.
            If intRet <> 0 Then
                If intRet = 15 Then
                    DataDeleteSir = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の仕入伝票が存在しません。"
                Else
                    PO_ErrMsg = "一括削除対象の仕入伝票の検索に失敗しました。"
                End If
                Exit Function
            End If

            '進行状況画面更新
            frmMsg.CountUp(0)
            Call Application.DoEvents()

            'キャンセルボタンクリックチェック
            If frmMsg.CancelClicked Then
                DataDeleteSir = 100
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            'トランザクション開始
            SqlTran = FK01.gcnnMain.BeginTrans
            If SqlTran <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' From here on, every Exit Function and exception reaches the rollback in Finally
            ' until Commit clears this flag.
            blnTran = True


            frmMsg.ShowProgress(1, 0, lstSirHd.Count)


            '◆仕入データ
            For i = 0 To lstSirHd.Count - 1

                ' The payment-closing check runs only when this flag is 0. If the payee search
                ' returns anything other than 0, the check is skipped and deletion goes on.
                If FK01.gunySIHAKYOKA_KBN = 0 Then
                    Dim strSimeYmd As String
                    Dim strShaSimYmd As String

                    ' 支払先マスタチェック
                    intRet = FK02.FK02_Search_Sihsk(lstSirHd(i).SIHSK_CD, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                    Select Case intRet
                        Case 0
                            strSimeYmd = ""
                            strSimeYmd = Com06.Com06_99toDD(lstSirHd(i).SIME_YMD)
                            If FK02.gusrFK02_Sihsk.SHA_SIM_YMD <> "" Then

                                strShaSimYmd = Com06.Com06_99toDD(FK02.gusrFK02_Sihsk.SHA_SIM_YMD)

                                ' A string comparison, so its order holds only while both values
                                ' are in the same fixed-width digit form. An equal date also
                                ' blocks deletion, and so does a later closed-through date.
                                If strSimeYmd <= strShaSimYmd Then
                                    DataDeleteSir = -200
                                    PO_ErrMsg = lstSirHd(i).SIRSK_RM.Trim & " [" & lstSirHd(i).SIRSK_CD & "]　は " & Com06.Com06_DayFmt(strShaSimYmd) & " で支払締切済みです。" & vbNewLine & "支払締切日が " & Com06.Com06_DayFmt(strSimeYmd) & " の伝票は削除できません"
                                    Exit Function
                                End If
                            End If
                    End Select
                End If

                'ロット登録の使用チェック
                For j As Integer = 0 To lstSirHd(i).Bd.Count - 1
                    ' Only rows that carry a lot number and have one of the three slip-type codes
                    ' are checked for lot use.
                    If lstSirHd(i).Bd(j).LOT_RENBAN <> 0 Then
                        If lstSirHd(i).Bd(j).DENKU_CD = "110" OrElse lstSirHd(i).Bd(j).DENKU_CD = "120" OrElse lstSirHd(i).Bd(j).DENKU_CD = "130" Then
                            selSQL = MakeSqlLot_Siyo_Check(lstSirHd(i).DATA_NO.ToString, lstSirHd(i).Bd(j).MEI_SEQ.ToString, _
                                         lstSirHd(i).Bd(j).LOT_RENBAN.ToString, PO_ErrMsg)
                            dstChk = New DataSet
                            SqlTran = FK01.gcnnMain.ExecuteAdapter(selSQL, dstChk, "")
                            ' Inv is treated as "no other use found" and the loop goes on. Ok
                            ' means the query returned, so the lot counts as used and the whole
                            ' run stops with -50.
                            Select Case SqlTran
                                Case Com01Def.Com01Err.Inv

                                Case Com01Def.Com01Err.Ok
                                    SlipImportHelpers.AddToImpDataErrLst_Delete(m_ImpErrLst, "仕入伝票番号:" & lstSirHd(i).DEN_NO, _
                                                           "この伝票で登録しているロットは使用済みのため伝票を削除できません。")
                                    ' The log is rewritten from the accumulated list. Either way
                                    ' the user-facing text goes into g_Errmsg, not PO_ErrMsg.
                                    If SlipImportHelpers.MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbNewLine & _
                                                                "エラーログを作成できませんでした。"
                                    Else
                                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbNewLine & _
                                                                "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                                    End If

                                    MDL_C22_Main.g_Errmsg.Add(m_OneErrMsg)

                                    DataDeleteSir = -50
                                    Exit Function
                                Case Else
                                    PO_ErrMsg = "一括削除対象のロット使用チェックに失敗しました。"
                                    Exit Function
                            End Select
                        End If
                    End If
                Next

                '仕入データの削除
                intRet = SlipImportHelpers.g_clsSir.DeleteOneDenpyo(lstSirHd(i), SvrTime, False, PO_ErrMsg, True)
                If intRet <> 0 Then
                    Exit Function
                End If

                '進行状況画面更新
                frmMsg.ShowProgress(1, i + 1, lstSirHd.Count)
                Call Application.DoEvents()

                'キャンセルボタンクリックチェック
                If frmMsg.CancelClicked Then
                    DataDeleteSir = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next i


            lstSirHd.Clear()

            '削除処理が全て正常終了したら、コミットする
            Call FK01.gcnnMain.Commit()
            blnTran = False

            DataDeleteSir = 0

        Catch ex As Exception
            ' Frame 0 of a trace built here is this function itself, so the message names
            ' DataDeleteSir and not the throwing method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            If blnTran Then
                'ロールバック
                Call FK01.gcnnMain.RollBack()
                blnTran = False
            End If

            ' Close errors are swallowed so the DataSet cleanup below still runs.
            Try
                If frmMsg IsNot Nothing Then
                    Call frmMsg.Close()
                    frmMsg = Nothing
                End If
            Catch ex As Exception

            End Try

            Try
                If dstChk IsNot Nothing Then
                    dstChk.Dispose()
                    dstChk = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Builds a query for other R31_SOUKO_HIN rows with the same lot number, within the current
    ''' company. The slip's own row (DEN_BNR_CD '1' with this DATA_NO) is excluded, so any row
    ''' returned means the lot is used elsewhere.
    ''' </summary>
    Private Function MakeSqlLot_Siyo_Check(ByVal PI_SirDataNo As String, ByVal PI_SirMeiseq As String, ByVal PI_LotRenban As String, ByRef PO_ErrMsg As String) As String
        Dim strSQL As New System.Text.StringBuilder()
        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" DATA_NO ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" R31_SOUKO_HIN ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" LOT_RENBAN = " & PI_LotRenban & " AND ")
        strSQL.AppendLine(" NOT( DEN_BNR_CD = '1' AND ")
        strSQL.AppendLine("      DATA_NO = " & PI_SirDataNo & ") ")
        strSQL.AppendLine(" AND ")
        ' Single quotes in the company code are doubled so the literal stays closed.
        strSQL.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")


        MakeSqlLot_Siyo_Check = strSQL.ToString  '作成したSQLを返す
    End Function
#End Region

End Module
