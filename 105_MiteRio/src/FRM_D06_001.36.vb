' Saves an order slip and then continues on the UI thread. Before the save, one discount line is
' rebuilt per tax group, and old discount lines that are no longer needed are marked for deletion.
' The insert, update or delete runs on the bgwKousin worker, which may also send or withdraw an
' electronic ledger record. The completion handler shows the messages, runs the SokuDen routines
' and can launch the purchase-order entry program once for each concurrent-order slot. The slots
' are held in m_DoujiHtuSiji, where index 0 is never a slot, and the two Add helpers fill the
' slots from index 1 by supplier or by purchase-order number. DoujiHtu handles one slot per call
' by advancing m_BgKick_WithWait.DoujiHtuIdx and starting bgwKick_WithWait, which runs the
' external program with a command line for that slot and waits for it to exit; m_BgKousin and
' m_BgKick_WithWait carry results and errors between the threads.
Imports FarPoint.Win.Spread
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "モジュールレベル定数定義"

    ''' <summary>
    ''' 発注入力のPGID
    ''' </summary>
    Private Const C_HTUINP_PGID As String = "D21"

    ''' <summary>
    ''' 発注入力のEXE名
    ''' </summary>
    Private Const C_HTUINP_EXENAME As String = "FkHb_D21.exe"
#End Region

#Region "モジュールレベル変数定義"

    '自動採番用構造体

#End Region

#Region "UpdateBdList_Nebiki"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     値引きライン情報更新処理 </summary>
    ''' <param name="PO_nMeiSeqMax">   (O)  </param>
    ''' <param name="PO_ErrMsg">   (O) エラーメッセージ </param>
    ''' <returns>
    '''   0: 正常
    '''  -1: 警告
    '''  -9: エラー
    ''' </returns>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Function UpdateBdList_Nebiki(ByRef PO_nMeiSeqMax As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim FUNCNAME As String = "Private Function UpdateBdList_Nebiki(Byref Integer g_TeisuDataArr, Byref String PO_ErrMsg) As Integer"

        ' If an exception is caught, the result stays -255; only the full success path sets 0, so
        ' the shown code returns either 0 or -255.
        UpdateBdList_Nebiki = -255

        Dim j_nebiki_bd As CLS_D06_Jyu.gtypJyuBd
        j_nebiki_bd = New CLS_D06_Jyu.gtypJyuBd

        Dim strDENKU_CD As String = ""
        ' Generated discount lines are numbered from this base value B. The group at index 0 keeps
        ' B, and each later group with a discount adds one. Example: if groups 0 and 2 are
        ' discounted they get B and B+1; if only groups 1 and 2 are discounted they get B+1 and
        ' B+2.
        Dim intLineNo As Integer = FK01.gunyNEBIKI_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            ' Raises the caller's PO_nMeiSeqMax to the highest JMEI_SEQ already in the new body.
            ' Its incoming value therefore acts as a floor, and every new discount line gets a
            ' sequence above all existing lines.
            For i As Integer = 0 To Me.m_JyuNew.Bd.Count - 1
                If PO_nMeiSeqMax < Me.m_JyuNew.Bd(i).JMEI_SEQ Then
                    PO_nMeiSeqMax = Me.m_JyuNew.Bd(i).JMEI_SEQ
                End If
            Next

            ' The slip category code for discount lines depends only on the target's GENKAKE_FL:
            ' Cash, Mae and any other value each map to one fixed code.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    strDENKU_CD = "422"
                Case FKDef.genmGenKakeFl.Mae
                    strDENKU_CD = "432"
                Case Else
                    strDENKU_CD = "412"
            End Select

            ' One discount line is produced for each tax group whose KIN_Neb is nonzero. Groups
            ' with a zero discount produce no line and do not advance the line number.
            If g_TotalByZeirit.Count > 0 Then
                For iMeisai As Integer = 0 To g_TotalByZeirit.Count - 1
                    Dim bGenUpdate As Boolean = False
                    If g_TotalByZeirit(iMeisai).KIN_Neb <> 0 Then
                        ' Looks for an old discount line with the same KAZEI_CD and ZEIRIT. On a
                        ' hit, j_nebiki_bd is left holding that old line, so its JMEI_SEQ can be
                        ' kept.
                        For Idx As Integer = 0 To Me.m_NebikiLineOldData.Count - 1
                            j_nebiki_bd = Me.m_NebikiLineOldData(Idx)
                            If j_nebiki_bd.KAZEI_CD = g_TotalByZeirit(iMeisai).KAZEI_CD AndAlso _
                               j_nebiki_bd.ZEIRIT = g_TotalByZeirit(iMeisai).ZEIRIT Then
                                bGenUpdate = True
                                Exit For
                            End If
                        Next
                        FK07.FK07_GetKazeiIdx(Me.m_KazeiUri, g_TotalByZeirit(iMeisai).KAZEI_CD)
                        ' For a Boolean, Nothing converts to False, so this branch runs only when
                        ' a matching old line was found and the mode is not Add_2. It rewrites the
                        ' matched line and keeps its JMEI_SEQ.
                        If m_Mode <> MyMode.Add_2 AndAlso bGenUpdate <> Nothing Then
                            If iMeisai <> 0 Then
                                intLineNo += 1
                            End If
                            j_nebiki_bd.LINE_NO = intLineNo


                            j_nebiki_bd.DENKU_CD = strDENKU_CD
                            j_nebiki_bd.HIN_CD = FK01.gunyNEBIKI_CD
                            j_nebiki_bd.HIN_NM1 = "値引き"
                            j_nebiki_bd.HIN_SYU_CD = ""
                            j_nebiki_bd.KAZEI_CD = g_TotalByZeirit(iMeisai).KAZEI_CD
                            j_nebiki_bd.SUR = 1
                            j_nebiki_bd.TANKA = g_TotalByZeirit(iMeisai).KIN_Neb
                            j_nebiki_bd.ZEIRIT = g_TotalByZeirit(iMeisai).ZEIRIT
                            j_nebiki_bd.KIN = g_TotalByZeirit(iMeisai).KIN_Neb
                            j_nebiki_bd.ZEIOFF = g_TotalByZeirit(iMeisai).ZEIOFF_Neb
                            j_nebiki_bd.ZEI = g_TotalByZeirit(iMeisai).ZEI_Neb
                            j_nebiki_bd.INPMAN = FK01.gstrInpMan
                            ' In Delete_2 the existing discount line is marked for deletion; in
                            ' every other mode it is marked for update.
                            If m_Mode = MyMode.Delete_2 Then
                                j_nebiki_bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                            Else
                                j_nebiki_bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd
                            End If
                        Else
                            '一旦全体をInitializeすることによってデフォルトの削除フラグを管理化に
                            j_nebiki_bd.Initialize()

                            'MeiSeqは初期化しない
                            PO_nMeiSeqMax += 1
                            If iMeisai <> 0 Then
                                intLineNo += 1
                            End If

                            ' New lines take the next sequence numbers in turn. Example: if the
                            ' scan left PO_nMeiSeqMax at 7, two new discount lines get 8 and 9,
                            ' and the caller receives 9.
                            j_nebiki_bd.JMEI_SEQ = PO_nMeiSeqMax
                            j_nebiki_bd.LINE_NO = intLineNo


                            j_nebiki_bd.DENKU_CD = strDENKU_CD
                            j_nebiki_bd.HIN_CD = FK01.gunyNEBIKI_CD
                            j_nebiki_bd.HIN_NM1 = "値引き"
                            j_nebiki_bd.HIN_SYU_CD = ""
                            j_nebiki_bd.KAZEI_CD = g_TotalByZeirit(iMeisai).KAZEI_CD
                            j_nebiki_bd.SUR = 1
                            j_nebiki_bd.TANKA = g_TotalByZeirit(iMeisai).KIN_Neb
                            j_nebiki_bd.ZEIRIT = g_TotalByZeirit(iMeisai).ZEIRIT
                            j_nebiki_bd.KIN = g_TotalByZeirit(iMeisai).KIN_Neb
                            j_nebiki_bd.ZEIOFF = g_TotalByZeirit(iMeisai).ZEIOFF_Neb
                            j_nebiki_bd.ZEI = g_TotalByZeirit(iMeisai).ZEI_Neb
                            j_nebiki_bd.INPMAN = FK01.gstrInpMan
                            ' A line that never existed has nothing to delete, so in Delete_2 it
                            ' is marked Skip rather than Del.
                            If m_Mode = MyMode.Delete_2 Then
                                j_nebiki_bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip
                            Else
                                j_nebiki_bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                            End If
                        End If

                        ' Lines from both branches go into m_JyuNew.Bd. The final pass searches
                        ' that body by JMEI_SEQ, so a reused old line is found there and is not
                        ' marked for deletion.
                        Me.m_JyuNew.Bd.Add(j_nebiki_bd)

                    End If
                Next
            End If
            ' An old discount line whose JMEI_SEQ no longer appears in the new body, for example
            ' because its group's discount became zero, is appended again marked Del.
            For Idx As Integer = 0 To Me.m_NebikiLineOldData.Count - 1
                Dim bFindJMEI_SEQ As Boolean = True
                j_nebiki_bd = m_NebikiLineOldData(Idx)

                For Idx_j_nebiki_bd As Integer = 0 To Me.m_JyuNew.Bd.Count - 1
                    If j_nebiki_bd.JMEI_SEQ = Me.m_JyuNew.Bd(Idx_j_nebiki_bd).JMEI_SEQ Then
                        bFindJMEI_SEQ = False
                        Exit For
                    End If
                Next
                If bFindJMEI_SEQ Then
                    j_nebiki_bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                    Me.m_JyuNew.Bd.Add(j_nebiki_bd)
                End If

            Next
            UpdateBdList_Nebiki = 0

        Catch ex As Exception
            ' The error message joins the exception text with the type and name of the current
            ' method taken from the stack frame; the result stays -255.
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

    End Function

#End Region

#Region "発注の同時発注追加内部用プロパティーのレイヤー"
    ''' <summary>
    ''' Groups new order lines that need a purchase order by supplier: each Add slot in
    ''' m_DoujiHtuSiji collects the JMEI_SEQ values for one supplier.
    ''' </summary>
    Private Sub AddToDoujiHtuSijiArray_AsAdd(ByVal PI_SirskCd As String, ByVal PI_JMeiSeq As Integer)

        Dim FUNCNAME As String = "Private Sub AddToDoujiHtuSijiArray_AsAdd(ByVal PI_SirskCd As String, ByVal PI_JMeiSeq As Integer)"

        '---------------------------------------------------------------------------
        '   内部処理表示
        '---------------------------------------------------------------------------
        Dim Idx As Integer

        Idx = 0

        '---------------------------------------------------------------------------
        '   PI_SirskCdを追加すべき枠を探す
        '---------------------------------------------------------------------------
        Dim IdxSaiKaku As Integer
        ' The search starts at index 1 because index 0 is never a slot and Idx = 0 means not
        ' found. Only Add slots are candidates, and supplier codes are compared after trimming, so
        ' codes that differ only in surrounding spaces share a slot.
        For IdxSaiKaku = 1 To Me.m_DoujiHtuSiji.Length - 1
            With Me.m_DoujiHtuSiji(IdxSaiKaku)
                If .SyoriType = enmDoujiHtuType.Add Then
                    '---------------------------------------------------------------------------
                    '   掃き出したモード"ADD"であるレコードのみが発注枠の候補となる
                    '---------------------------------------------------------------------------
                    If .SIRSK_CD.Trim = PI_SirskCd.Trim Then
                        '---------------------------------------------------------------------------
                        '   候補の仕入先CDがPI_SirskCdと一致したら、それが追加すべき場所である
                        '---------------------------------------------------------------------------
                        Idx = IdxSaiKaku
                        Exit For
                    End If
                End If
            End With
        Next

        ' ReDim Preserve to the old Length grows the array by exactly one element, and that new
        ' last index becomes the slot, which stores PI_SirskCd untrimmed. Example: with only
        ' element 0, Length is 1, so the first supplier gets slot 1 and the array grows to length
        ' 2.
        If Idx = 0 Then
            '---------------------------------------------------------------------------
            '   追加すべき発注枠が見つからなかったばあい、
            '   配列を延長して追加する
            '---------------------------------------------------------------------------
            Idx = Me.m_DoujiHtuSiji.Length
            ReDim Preserve Me.m_DoujiHtuSiji(Idx)
            With Me.m_DoujiHtuSiji(Idx)
                .Initialize()
                .SyoriType = enmDoujiHtuType.Add
                .SIRSK_CD = PI_SirskCd
            End With
        End If

        '---------------------------------------------------------------------------
        '   追加すべき配列IDXを取得できたので、そこに新MeiSeqを追加
        '---------------------------------------------------------------------------
        Me.m_DoujiHtuSiji(Idx).JMEI_SEQ.Add(PI_JMeiSeq)

        Return

    End Sub

    ''' <summary>
    ''' For an existing order line (PI_JDataNo, PI_JMeiSeq), finds each purchase-order number
    ''' already issued from it and makes sure m_DoujiHtuSiji has a slot for it. Returns 0 on
    ''' success, or -255 with PO_ErrMsg set when the read fails or an exception occurs.
    ''' </summary>
    Private Function AddToDoujiHtuSijiArray_AsEditOrDelete(ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer, ByVal PI_SyoriType As enmDoujiHtuType, ByRef PO_ErrMsg As String) As Integer

        Const FUNCNAME As String = "Private Function AddToDoujiHtuSijiArray_AsEditOrDelete(ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer, ByVal PI_SyoriType As enmDoujiHtuType, ByRef PO_ErrMsg As String) As Integer"

        '-------------------------------------------------------------------------------
        '   戻り値初期化
        '-------------------------------------------------------------------------------
        AddToDoujiHtuSijiArray_AsEditOrDelete = -255

        Dim strSQLw As New System.Text.StringBuilder
        Dim cRec As Com01Def.Com01Err
        Dim dsD22_Htu_Bd As DataSet = Nothing
        Dim IdxJyu As Integer = 0

        Try
            '-------------------------------------------------------------------------------
            '   エラーメッセージ初期化
            '-------------------------------------------------------------------------------
            PO_ErrMsg = ""

            '----------------------------------------------------------------------
            '   引数PI_JDataNoとPI_JMeiSeqを持つ発注データを手に入れる
            '----------------------------------------------------------------------
            strSQLw.Length = 0
            ' DISTINCT reduces several body rows of the same purchase order to one HDATA_NO,
            ' sorted ascending. The LEFT JOIN to D21 does not limit the rows because WHERE tests
            ' no D21 column. The company code has its single quotes doubled before it goes into
            ' the SQL text, and the two integers are inserted directly.
            strSQLw.AppendLine("SELECT DISTINCT ")
            strSQLw.AppendLine(" D22.HDATA_NO ")
            strSQLw.AppendLine("FROM ")
            strSQLw.AppendLine(" D22_HTU_BD AS D22 ")
            strSQLw.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
            strSQLw.AppendLine("  D21.HDATA_NO = D22.HDATA_NO AND ")
            strSQLw.AppendLine("  D21.KAISYA_CD = '" & FK01.gstrKaiCd.Replace("'", "''") & "'")
            strSQLw.AppendLine("WHERE ")
            strSQLw.AppendLine(" D22.JDATA_NO = " & PI_JDataNo & " AND ")
            strSQLw.AppendLine(" D22.JMEI_SEQ = " & PI_JMeiSeq & " AND ")
            strSQLw.AppendLine(" D22.KAISYA_CD = '" & FK01.gstrKaiCd.Replace("'", "''") & "' ")
            strSQLw.AppendLine("ORDER BY ")
            strSQLw.AppendLine(" D22.HDATA_NO ")

            dsD22_Htu_Bd = New DataSet

            cRec = FK01.gcnnMain.ExecuteAdapter(strSQLw.ToString, dsD22_Htu_Bd, "")

            ' The results Ok and Inv both go on to the row loop; any other result leaves -255
            ' together with a read-failure message.
            Select Case cRec
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "発注データボディの読み込みに失敗しました。"
                    Exit Function
            End Select

            '----------------------------------------------------------------------------------
            '   取得できた発注枠情報を格納したヘッダ情報から１つずつ取り出して同時発注リストに追加
            '----------------------------------------------------------------------------------
            For IdxHtu As Integer = 0 To dsD22_Htu_Bd.Tables(0).Rows.Count - 1
                Dim HDataNo As Integer

                HDataNo = dsD22_Htu_Bd.Tables(0).Rows(IdxHtu)("HDATA_NO")
                IdxJyu = 0
                '------------------------------------------------------------------------------
                '   HDATA_NOが一致する要素を探す
                '------------------------------------------------------------------------------
                For IdxHDataNoSaiKaku As Integer = 1 To Me.m_DoujiHtuSiji.Length - 1
                    If Me.m_DoujiHtuSiji(IdxHDataNoSaiKaku).HDATA_NO = HDataNo Then
                        IdxJyu = IdxHDataNoSaiKaku
                        Exit For
                    End If
                Next

                If IdxJyu = 0 Then
                    '------------------------------------------------------------------------------
                    '   一致する要素が存在せず、
                    '   この発注枠は初めて発番されるナンバーなので、発注枠情報設定
                    '------------------------------------------------------------------------------
                    IdxJyu = Me.m_DoujiHtuSiji.Length
                    ' A new slot is appended in the same way as in the Add helper, with the
                    ' caller's type and the purchase-order number.
                    ReDim Preserve Me.m_DoujiHtuSiji(IdxJyu)

                    With Me.m_DoujiHtuSiji(IdxJyu)
                        .Initialize()
                        .SyoriType = PI_SyoriType
                        .HDATA_NO = HDataNo
                    End With
                Else
                    ' When an existing slot is met again, only a Delete slot changes, and it
                    ' becomes Edit. If one line of a purchase order is deleted and another is
                    ' edited, the slot ends as Edit whichever call comes first.
                    If PI_SyoriType = enmDoujiHtuType.Edit Then
                        With Me.m_DoujiHtuSiji(IdxJyu)
                            If .SyoriType = enmDoujiHtuType.Delete Then
                                .SyoriType = enmDoujiHtuType.Edit
                            End If
                        End With
                    End If
                End If

            Next

            AddToDoujiHtuSijiArray_AsEditOrDelete = 0

        Catch ex As Exception

            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' Errors from Dispose are swallowed so they cannot replace the method's result or
            ' message.
            Try
                If Not dsD22_Htu_Bd Is Nothing Then
                    dsD22_Htu_Bd.Dispose()
                    dsD22_Htu_Bd = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
#End Region

#Region "別スレッドによる公開データ更新用処理"
    ''' <summary>
    ''' 公開データ更新用バックグラウンド処理(別スレッドで動く処理)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim rec As Integer

        ' Runs on the worker thread: performs the save chosen by m_BgKousin.TaskType and records
        ' the outcome for the completion handler. Return codes -150 and -100 both map to Warikomi,
        ' any other nonzero code maps to Err, and 0 maps to Ok. A TaskType not listed here leaves
        ' Result unchanged.
        Select Case Me.m_BgKousin.TaskType
            Case bgKousinType.DataInsert
                rec = m_clsJyu.InsertOneDenpyo(Me.m_JyuNew, Me.m_BgKousin.MntYmd, True, Me.m_BgKousin.ErrMsg, Me.m_BgKousin.DenNoMsg, Me.m_BgKousin.SaiWrnMsg)
                If rec <> -150 AndAlso rec <> -100 Then
                    If rec <> 0 Then
                        Me.m_BgKousin.Result = bgKousinResult.Err
                    Else
                        Me.m_BgKousin.Result = bgKousinResult.Ok
                        ' After a successful insert, the number message is set only when
                        ' Kinou_ItemValue(1) is True and is cleared otherwise, which overwrites
                        ' whatever InsertOneDenpyo stored in it.
                        If g_Settei.Kinou_ItemValue(1) = True Then
                            Me.m_BgKousin.DenNoMsg = "受注No[" & Me.m_JyuNew.JYU_NO & "]で登録しました。"
                        Else
                            Me.m_BgKousin.DenNoMsg = ""
                        End If
                    End If
                Else
                    Me.m_BgKousin.Result = bgKousinResult.Warikomi
                End If

            Case bgKousinType.DataUpdate
                rec = m_clsJyu.UpdateOneDenpyo(Me.m_JyuNew, Me.m_BgKousin.MntYmd, True, Me.m_BgKousin.ErrMsg)
                If rec <> -150 AndAlso rec <> -100 Then
                    If rec <> 0 Then
                        Me.m_BgKousin.Result = bgKousinResult.Err
                    Else
                        Me.m_BgKousin.Result = bgKousinResult.Ok
                    End If
                Else
                    Me.m_BgKousin.Result = bgKousinResult.Warikomi
                End If

            Case bgKousinType.DataDelete
                ' Delete works from m_JyuOld, the loaded state, while insert and update send
                ' m_JyuNew.
                rec = m_clsJyu.DeleteOneDenpyo(Me.m_JyuOld, Me.m_BgKousin.MntYmd, True, Me.m_BgKousin.ErrMsg)
                If rec <> -150 AndAlso rec <> -100 Then
                    If rec <> 0 Then
                        Me.m_BgKousin.Result = bgKousinResult.Err
                    Else
                        Me.m_BgKousin.Result = bgKousinResult.Ok
                    End If
                Else
                    Me.m_BgKousin.Result = bgKousinResult.Warikomi
                End If


        End Select

        ' The upload step runs only when the web report option is on and the save result is Ok;
        ' Err and Warikomi skip it.
        If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
            If m_BgKousin.Result = bgKousinResult.Ok Then
                Dim rtn As Integer = 0

                Dim WRData As MDL_FK30_WebReport.gtypWRUploadData
                WRData = New MDL_FK30_WebReport.gtypWRUploadData
                WRData.initialize()
                WRData.TKbn = "in"
                ' For every task type, including delete, the identifying fields are taken from
                ' m_JyuNew and m_Toksk.
                WRData.DataNo = m_JyuNew.JDATA_NO
                WRData.DenNo = m_JyuNew.JYU_NO
                WRData.DenYmd = m_JyuNew.DEN_YMD
                WRData.TorihikiskCd = m_JyuNew.TOKSK_CD
                WRData.TorihikiskNm1 = m_Toksk.NM1
                WRData.TorihikiskNm2 = m_Toksk.NM2
                ' Form controls are read through Me.Invoke because this code runs off the UI
                ' thread. The lambda runs on the UI thread, and the worker waits for the value it
                ' returns.
                WRData.FilePath = CStr(Me.Invoke(New Func(Of String)(Function() lblFilePath.Text.Trim())))
                WRData.PgId = m_PgTableInfo.PG_ID
                WRData.PgNm = m_PgTableInfo.PG_NM
                WRData.Inpman = FK01.gstrInpMan
                Dim bDenchoUpload As Boolean = CBool(Me.Invoke(New Func(Of Boolean)(Function() chkDenchoUpload.Checked)))

                Select Case m_BgKousin.TaskType
                    Case bgKousinType.DataInsert
                        If bDenchoUpload = True Then
                            With m_JyuNew
                                For ii As Integer = 0 To .Bd.Count - 1
                                    If .Bd(ii).KousinSiji <> CLS_D06_Jyu.enmKouSiji.Del AndAlso .Bd(ii).DelChk = False Then
                                        ' The total adds ZEIOFF plus IKKATUZEI over lines that are
                                        ' neither marked Del nor DelChk. Example: lines of 1000+0
                                        ' and 500+50, plus a Del line of 300, give 1550.
                                        WRData.GokeiKin += CType(.Bd(ii).ZEIOFF + .Bd(ii).IKKATUZEI, Decimal)
                                    End If
                                Next
                            End With

                            SubWRUpdateDencho(WRData, True, rtn)
                        End If

                    Case bgKousinType.DataUpdate
                        ' For an update, a changed file with the box unchecked, or a cleared file,
                        ' leads to the False call. Otherwise a checked box recalculates the total
                        ' and leads to the True call. If neither applies, nothing is sent and rtn
                        ' stays 0.
                        If (m_WRFileChangeFl = True AndAlso bDenchoUpload = False) _
                            OrElse m_WRFileClearFl = True Then
                            'ファイルパスも変わっていて、チェックボックスはオフの場合
                            'ファイルパスは変わっていないがファイルは削除した場合
                            SubWRUpdateDencho(WRData, False, rtn)

                        ElseIf bDenchoUpload = True Then
                            With m_JyuNew
                                For ii As Integer = 0 To .Bd.Count - 1
                                    If .Bd(ii).KousinSiji <> CLS_D06_Jyu.enmKouSiji.Del AndAlso .Bd(ii).DelChk = False Then
                                        WRData.GokeiKin += CType(.Bd(ii).ZEIOFF + .Bd(ii).IKKATUZEI, Decimal)
                                    End If
                                Next
                            End With
                            SubWRUpdateDencho(WRData, True, rtn)

                        End If

                    Case bgKousinType.DataDelete
                        ' A delete always makes the False call, whatever the state of the
                        ' checkbox.
                        SubWRUpdateDencho(WRData, False, rtn)

                End Select

                ' The result message is shown on the UI thread with the form as owner. rtn values
                ' 1, 2 and 3 each have a fixed message; any other value, including the initial 0,
                ' shows nothing.
                Me.Invoke(New Action(Sub()
                                         Select Case rtn
                                             Case 1
                                                 MessageBox.Show(Me, "電子帳簿をアップロードしました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                             Case 2
                                                 MessageBox.Show(Me, "公開済みの電子帳簿を無効にしました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                             Case 3
                                                 MessageBox.Show(Me, "電子帳簿を削除しました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                         End Select
                                     End Sub))
            End If
        End If

    End Sub

    ''' <summary>
    ''' 公開データ更新用バックグラウンド処理のレポート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

        'すべて委譲先でもってもらう

    End Sub

    ''' <summary>
    ''' 公開データ更新用バックグラウンド処理終了時に呼ばれる(UI Threadで動く内容)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        ' An exception that escaped DoWork is appended to any message already stored, separated by
        ' a blank line, so neither is lost. The after-event is raised in every case.
        If e.Error IsNot Nothing Then
            If Me.m_BgKousin.ErrMsg <> "" Then
                Me.m_BgKousin.ErrMsg &= vbCrLf & vbCrLf
            End If
            Me.m_BgKousin.ErrMsg &= e.Error.Message
        End If
        RaiseEvent_AfterBgwKousin()

    End Sub

    ''' <summary>
    ''' 公開データ更新用バックグラウンド完了後に行いたいUI関連の操作があればここに記載。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D06_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim ErrMsg As String = ""
        Dim bDoujiHtu As Boolean = False

        ' Runs on the UI thread after the save. The warning message and the number message are
        ' shown first, even when the save failed.
        Try
            '印刷、速伝処理は従来通りここ。
            If Me.m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(Me.m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Me.m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(Me.m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            ' A failed save makes sure ErrMsg is not empty and returns before the SokuDen and
            ' concurrent-order steps. The Finally block still runs and calls SubAfterKousinBtn
            ' because bDoujiHtu is False.
            If Me.m_BgKousin.Result <> bgKousinResult.Ok Then
                If Me.m_BgKousin.ErrMsg = "" Then
                    Me.m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Return
            End If

            ' The two SokuDen routines are independent; each runs only when its own type is not
            ' None.
            If Me.m_nSokudenType <> enmSokudenType.None Then
                SokuDen_NOWait()
            End If

            If Me.m_nSokudenType_Gai <> enmSokudenType_Gai.None Then
                SokuDen_NOWait_Gai()
            End If

            ' When DoujiHtu starts the launcher worker it returns True, and SubAfterKousinBtn is
            ' then not called here. Answering No, or any failure to start, leaves bDoujiHtu False.
            If Me.m_bLetDoujiHtu = True Then
                '同時発注処理実行
                If MessageBox.Show("同時発注処理を行いますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    bDoujiHtu = DoujiHtu(ErrMsg)
                End If
            End If

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' Errors from this handler are appended to m_BgKick_WithWait.ErrMsg rather than
            ' m_BgKousin.ErrMsg, with a blank line between messages.
            If ErrMsg <> "" Then
                '-------------------------------------------------------------------------------
                '   エラーメッセージ保存
                '-------------------------------------------------------------------------------
                If Me.m_BgKick_WithWait.ErrMsg <> "" Then
                    Me.m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                Me.m_BgKick_WithWait.ErrMsg &= ErrMsg
            End If

            If Not bDoujiHtu Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub
#End Region

#Region "同時発注処理実行"
    ''' <summary>
    ''' 同時発注処理実行
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DoujiHtu(ByRef PO_ErrMsg As String) As Boolean

        Dim FUNCNAME As String = "Private Function DoujiHtu(ByRef pgStsDt as datatable) As Boolean"

        '---------------------------------------------------------------------------
        '   USE: 共通部品用
        '---------------------------------------------------------------------------
        Dim rec As Integer
        Dim strPgId As String = ""
        Dim strPgNm As String = ""

        ' Starts the launcher for the next concurrent-order slot and returns True if it started.
        ' Each call handles at most one slot, so later slots need further calls. It returns False
        ' once no slot remains or a check fails.
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            '   キックアウト用情報構造体初期化
            '---------------------------------------------------------------------------
            If Me.m_BgKick_WithWait.DoujiHtuIdx <= 0 Then
                With Me.m_BgKick_WithWait
                    .Initialize()
                    '------------------------
                    '   発注入力情報セット
                    '------------------------
                    'パスはまとめてやる
                    .TaskType = bgKickType.HtuInp
                    .TargetPgId = C_HTUINP_PGID
                    .TargetPgNm = "発注入力"
                    .TargetExeNm = C_HTUINP_EXENAME
                    .DoujiHtuIdx = 0
                End With

                '------------------------
                '   パス部品作成
                '------------------------
                Com05.Com05_PathBuild(FK01.gstrExeDirNm, Me.m_BgKick_WithWait.TargetExeNm, Me.m_BgKick_WithWait.ExeFullPath)
                ' The base arguments are the company code, the input user, the terminal, the
                ' terminal name and this form's window handle as an integer, separated by spaces.
                Me.m_BgKick_WithWait.ExeCmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & CInt(Me.Handle)

            End If

            '---------------------------------------------------------------------------
            '   繰り返し
            '---------------------------------------------------------------------------
            While Me.m_BgKick_WithWait.DoujiHtuIdx <= Me.m_DoujiHtuSiji.Length - 2
                '---------------------------------------------------------------------------
                '   処理する同時発注カウンタをインクリメント
                '---------------------------------------------------------------------------
                Me.m_BgKick_WithWait.DoujiHtuIdx += 1

                '---------------------------------------------------------------------------
                '   自画面を前面に表示
                '---------------------------------------------------------------------------
                Dim hWnd As IntPtr = Me.Handle
                Dim strTopMsg As String = ""
                ' The loop condition tests the counter before it is incremented, so slots 1 to
                ' Length-1 are visited. Example: with slots 1 and 2 (Length 3), the first call
                ' moves 0 to 1, the second moves 1 to 2, and a third finds 2 > 1 and returns
                ' False.
                FK01.FK01_FncToTopGamenEx(hWnd, strTopMsg)
                MyBase.Show()

                '---------------------------------------------------------------------------
                '   画面表示フラグチェック
                '---------------------------------------------------------------------------
                rec = CheckHyojiPG(Me.m_BgKick_WithWait.TargetPgId, Me.m_BgKick_WithWait.TargetPgNm, "同時発注処理", PO_ErrMsg)

                ' Any nonzero result from CheckHyojiPG, including the user choosing Cancel, ends
                ' the round.
                Select Case rec
                    Case 0
                        '何もしない
                    Case Else
                        ' Setting the counter to 256 pushes it past the last slot when the array
                        ' is shorter than 258, so later calls skip the loop and return False.
                        Me.m_BgKick_WithWait.DoujiHtuIdx = 256
                        Exit While
                End Select

                '----------------------------------------------------------------------
                '   発注入力の起動状況チェック
                '----------------------------------------------------------------------
                rec = FK01.FK01_FncEntry_PGID(Me.m_BgKick_WithWait.TargetPgId, strPgId, strPgNm, PO_ErrMsg, False)

                ' A positive result means the purchase-order program is already running on a
                ' terminal and gets a fixed message; a negative result keeps the message returned
                ' by the call. Both then get the instruction to do the order later from the menu.
                If rec <> 0 Then
                    If rec > 0 Then
                        '他端末で起動
                        PO_ErrMsg = "他端末もしくは自端末で 『" & strPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『" & Me.m_BgKick_WithWait.TargetPgNm & "』 を起動することはできません。"
                    End If
                    PO_ErrMsg &= vbCrLf & vbCrLf & "同時発注できませんので、後で[メニュー]→[" & Me.m_BgKick_WithWait.TargetPgNm & "]で処理して下さい。"
                    Me.m_BgKick_WithWait.DoujiHtuIdx = 256
                    Exit While
                End If

                ' Only one slot is launched per call: the worker is started, True is returned, and
                ' the loop is left at once.
                Me.m_BgKick_WithWait.IsEntryOk = True
                bgwKick_WithWait.RunWorkerAsync()
                DoujiHtu = True
                Exit While

            End While

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            ' An exception also ends the round in the same way as a failed check.
            Me.m_BgKick_WithWait.DoujiHtuIdx = 256
        End Try

        Return DoujiHtu
    End Function
#End Region

#Region "発注チェック用関数"
    ''' <summary>
    ''' 発注チェックPG表示中フラグチェック処理
    ''' </summary>
    ''' <param name="PI_TargetPgId">   (I) 発注チェックPGID</param>
    ''' <param name="PI_TargetPgNm">   (I) 発注チェックPG名</param>
    ''' <param name="PI_SyoriNm">      (I) 処理名(キャンセルボタン用)</param>
    ''' <param name="PO_ErrMsg">       (O) エラーメッセージ</param>
    ''' <returns>
    '''    0: 正常
    '''  -255: エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function CheckHyojiPG(PI_TargetPgId As String, PI_TargetPgNm As String, PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim FUNCNAME As String = ""
        Dim rec As Integer
        Dim main_handle As IntPtr '------ 使用方法未定 ------

        '----------------------------------------------------------------------
        '   戻り値初期化
        '----------------------------------------------------------------------
        CheckHyojiPG = -255

        Try
            '----------------------------------------------------------------------
            '   初期化処理
            '----------------------------------------------------------------------
            PO_ErrMsg = ""

            '----------------------------------------------------------------------
            '   発注チェックの起動状況チェック
            '----------------------------------------------------------------------
            Do
                ' Result 0 means the target screen is not shown, and the function returns 0.
                ' Result 15 brings the screen to the front and, after the user closes it and
                ' presses OK, runs the check again until it clears. A failure to raise the window,
                ' Cancel, or any other result leaves -255.
                rec = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, main_handle, PO_ErrMsg)

                Select Case rec
                    Case 0
                        '何もしない
                        Exit Do
                    Case 15
                        '既に表示されている場合
                        '-------------------------
                        '   前面に持ってくる
                        '-------------------------
                        If FK01.FK01_FncToTopGamen(main_handle, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If

                        ' With no process name there is nothing to retry, so only a notice is
                        ' shown and the check fails.
                        If PI_SyoriNm = "" Then
                            MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Function
                        End If
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Function
                        End If
                    Case Else
                        Exit Function
                End Select
            Loop
            '----------------------------------------------------------------------
            '   戻り値設定
            '----------------------------------------------------------------------
            CheckHyojiPG = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 発注(同日発注用)起動処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_WithWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        Dim FUNCNAME As String = "Private Sub bgKickHtuChk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKickHtuChk.DoWork"

        Dim ErrMsg As String = ""

        Try
            Dim strCmdLine As String

            '-------------------------------------------------------------------------------
            '   キックアウト情報のローカリゼーション（ここはもうロックされている）
            '-------------------------------------------------------------------------------
            With Me.m_BgKick_WithWait

                ' Runs on the worker thread. The base command line from DoujiHtu is copied and
                ' extended for the slot selected by DoujiHtuIdx; for a task type other than HtuInp
                ' the base line is used unchanged.
                strCmdLine = .ExeCmdLine

                If .TaskType = bgKickType.HtuInp Then
                    '-------------------------------------------------------------------------------
                    '   発注処理用起動
                    '-------------------------------------------------------------------------------
                    ' コマンドライン作成
                    '同時発注指示のSyoriTypeに合わせて同時発注処理を行う
                    With Me.m_DoujiHtuSiji(.DoujiHtuIdx)
                        Select Case .SyoriType
                            Case enmDoujiHtuType.Add
                                Dim JDataNo As Integer
                                ' A JDATA_NO of 0 on m_Target marks an order saved for the first
                                ' time, so the number just assigned in m_JyuNew is used; otherwise
                                ' the target's number is sent.
                                If Me.m_Target.JDATA_NO = 0 Then
                                    '新規新規 
                                    JDataNo = Me.m_JyuNew.JDATA_NO
                                Else
                                    'それ以外は移動前データNoを参照
                                    JDataNo = Me.m_Target.JDATA_NO
                                End If

                                ' Add arguments are a fixed keyword, the supplier code, the order
                                ' data number and each JMEI_SEQ in the slot. Example: for JMEI_SEQ
                                ' values 3 and 5, the line ends with the keyword, the supplier,
                                ' the number, then 3 and 5.
                                strCmdLine &= " 受注同時発注追加 " & .SIRSK_CD & " " & JDataNo

                                For IdxMeisei As Integer = 0 To .JMEI_SEQ.Count - 1
                                    '-------------------------------------------------------------------------------
                                    '   JMEI_SEQをセット
                                    '-------------------------------------------------------------------------------
                                    strCmdLine &= " " & .JMEI_SEQ(IdxMeisei)
                                Next

                            Case enmDoujiHtuType.Edit
                                ' Edit and Delete pass only their keyword and the purchase-order
                                ' number.
                                strCmdLine &= " 受注同時発注修正 " & .HDATA_NO

                            Case enmDoujiHtuType.Delete
                                strCmdLine &= " 受注同時発注削除 " & .HDATA_NO

                            Case Else
                                ' Exit Sub still runs the Finally block, which records this
                                ' message, and no process is started.
                                ErrMsg = "同時発注処理の処理タイプの指定が不正です。"
                                Exit Sub

                        End Select
                    End With
                End If
            End With

            ' 画面起動
            Using cmdKick As Process = Process.Start(Me.m_BgKick_WithWait.ExeFullPath, strCmdLine)
                ' IsKickOk is True while the launched program runs. WaitForExit blocks this worker
                ' thread, not the UI, until the program closes; after that both flags are cleared,
                ' and the Using block disposes the Process object.
                Me.m_BgKick_WithWait.IsKickOk = True

                ' キックアウト後画面が閉じる迄待つ
                '発注側の応答が帰るまでWaitする

                cmdKick.WaitForExit()
            End Using
            Me.m_BgKick_WithWait.IsKickOk = False
            Me.m_BgKick_WithWait.IsEntryOk = False

        Catch ex As Exception
            '-------------------------------------------------------------------------------
            '   エラー処理
            '-------------------------------------------------------------------------------
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            '【構造体】はロックされているので失わないよう再取得
            If ErrMsg <> "" Then
                '-------------------------------------------------------------------------------
                '   エラーメッセージ保存
                '-------------------------------------------------------------------------------
                If Me.m_BgKick_WithWait.ErrMsg <> "" Then
                    Me.m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                ' Launch errors accumulate in m_BgKick_WithWait.ErrMsg, the same field the save's
                ' completion handler writes to, with a blank line between messages.
                Me.m_BgKick_WithWait.ErrMsg &= ErrMsg

            End If

        End Try

    End Sub

    ''' <summary>
    ''' 発注(同日発注用)起動処理レポート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_WithWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

        'すべて委譲先でもってもらう

    End Sub

    ''' <summary>
    ''' 発注(同日発注用)起動処理終了時に呼ばれる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted

        ' Raises AfterBgwKick on the UI thread once the launched program has exited or the launch
        ' failed. Later slots are reached only by calling DoujiHtu again, which resumes from the
        ' stored counter.
        RaiseEvent_AfterBgwKick()

    End Sub
#End Region

End Class
