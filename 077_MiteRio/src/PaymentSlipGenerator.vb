''' <summary>
''' Turns a batch of per-payee payment requests into payment slips (headers with detail lines) and
''' inserts them all inside one database transaction. MakeSirhaDenpyo drives the flow: it loads the
''' tax-class table into m_KazeiAll and rejects the batch if any payee/date pair already exists in
''' D81_SHA_HD. It then builds one header per request with SetShaStructForAdd and one detail line
''' per non-zero payment method with SetShaBdStructForAdd, adding a fee line for transfers when the
''' supplier settings call for one. The finished headers collect in m_ShaHdLst, which
''' InsertShaDataFromList writes one slip at a time while showing progress and honouring cancel,
''' counting successes in m_SyoriCnt. Commit happens only after every slip is inserted; any earlier
''' exit rolls the whole batch back.
''' </summary>
Module PaymentSlipGenerator
    ''' <summary>
    ''' Returned by InsertShaDataFromList when the progress form's cancel was clicked, and passed on
    ''' unchanged by MakeSirhaDenpyo after its Finally block has rolled the transaction back.
    ''' </summary>
    Private Const C_CANCEL As Integer = 100  '処理中止(利用者が中止した)
    ''' <summary>
    ''' Filled at the start of every MakeSirhaDenpyo call, before any detail line is built, because
    ''' SetShaBdStructForAdd looks tax rates up in it through FK14_GetZeirit.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei 'TaxMaster.FK14_SetKazeiInfoで取得
    ''' <summary>
    ''' Staging list of fully built slip headers; cleared at the start of each MakeSirhaDenpyo run,
    ''' filled during the build loop and only then read by InsertShaDataFromList, so nothing reaches
    ''' the database until every request has been built.
    ''' </summary>
    Private m_ShaHdLst As New List(Of CLS_D81_Sha.gtypShaHd)
    ''' <summary>
    ''' Built on the same gcnnMain connection that MakeSirhaDenpyo begins, commits and rolls back
    ''' its transaction on.
    ''' </summary>
    Private m_clsSha As New CLS_D81_Sha(gcnnMain)
    Private m_clsKoza As New CLS_M24_Koza(gcnnMain)
    ''' <summary>
    ''' Number of slips inserted successfully in the current run; reset in MakeSirhaDenpyo,
    ''' incremented in InsertShaDataFromList and copied to the caller only when the commit path is
    ''' reached.
    ''' </summary>
    Private m_SyoriCnt As Integer
    ''' <summary>
    ''' One request per payee and slip date. Each payment method has its own amount plus two
    ''' internal-tax amounts (collected and unpaid remainder), and sihaRec carries the supplier
    ''' master settings that decide fees, FB output, tax rounding, closing days, bill site and
    ''' account.
    ''' </summary>
    Public Structure SihaDenInfo
        Public PayeeCode As String
        Public CollectionDate As String
        Public Furikomi As Decimal       '支払フリコミ額
        Public Genkin As Decimal        '支払現金額
        Public Tegata As Decimal        '支払手形額
        Public Kogitte As Decimal       '支払小切手額
        Public Koufuri As Decimal       '支払口振額
        Public UTI_KAIK_FURIKOMI As Decimal       '内消費税振込消費税（回収）
        Public UTI_KAIK_GENKIN As Decimal        '内消費税現金消費税（回収）
        Public UTI_KAIK_TEGATA As Decimal       '内消費税手形消費税（回収）
        Public UTI_KAIK_KOGITTE As Decimal        '内消費税小切手消費税（回収）
        Public UTI_KAIK_KOUFURI As Decimal       '内消費税口振消費税（回収）
        Public UTI_MIHA_FURIKOMI As Decimal       '内消費税振込消費税（未払残）
        Public UTI_MIHA_GENKIN As Decimal        '内消費税現金消費税（未払残）
        Public UTI_MIHA_TEGATA As Decimal       '内消費税手形消費税（未払残）
        Public UTI_MIHA_KOGITTE As Decimal        '内消費税小切手消費税（未払残）
        Public UTI_MIHA_KOUFURI As Decimal       '内消費税口振消費税（未払残）

        ''' <summary>
        ''' Supplier master record; its FB, fee, tax rounding, closing-day, bill-site and account
        ''' fields are read while both the header and the detail lines are built.
        ''' </summary>
        Public sihaRec As FK02.gtypSirsk_Rec


        ''' <summary>
        ''' Resets all text to empty, all amounts to zero, and replaces sihaRec with a freshly
        ''' initialised record, so a reused value carries nothing over from an earlier request.
        ''' </summary>
        Public Sub Initialize()
            PayeeCode = ""
            CollectionDate = ""
            Furikomi = 0
            Genkin = 0
            Tegata = 0
            Kogitte = 0
            Koufuri = 0

            UTI_KAIK_FURIKOMI = 0
            UTI_KAIK_GENKIN = 0
            UTI_KAIK_TEGATA = 0
            UTI_KAIK_KOGITTE = 0
            UTI_KAIK_KOUFURI = 0
            UTI_MIHA_FURIKOMI = 0
            UTI_MIHA_GENKIN = 0
            UTI_MIHA_TEGATA = 0
            UTI_MIHA_KOGITTE = 0
            UTI_MIHA_KOUFURI = 0

            sihaRec = New FK02.gtypSirsk_Rec

            sihaRec.Initialize()
        End Sub
    End Structure

#Region "支払伝票作成処理"
    ''' <summary>
    ''' 支払伝票作成処理
    ''' </summary>
    ''' <param name="PO_SyoriCnt">[OUT]処理件数</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0 : 正常
    '''         <para>100   : ユーザーキャンセル</para>
    '''         <para>-150  : 再度処理実行指示</para>
    '''         <para>-100  : 再度処理実行指示</para>
    '''         <para>その他：異常終了</para></returns>
    Public Function MakeSirhaDenpyo(ByRef PI_OwnerForm As Form,
                                    ByRef PI_sihaDenInfo As List(Of SihaDenInfo),
                                    ByRef PO_SyoriCnt As Integer,
                                    ByRef PO_ErrMsg As String) As Integer
        ' MakeSirhaDenpyo validates, builds, then inserts, in that order. These four fee slots are
        ' filled by Read_M25_FURI_TESURYO, and one of them is chosen for the fee line according to
        ' the supplier's bank-relationship and transfer-method flags.
        Dim YR_Tesuryo1 As Decimal '同行同店手数料
        Dim YR_Tesuryo2 As Decimal '同行他店手数料
        Dim YR_Tesuryo3 As Decimal '他行手数料(文書)
        Dim YR_Tesuryo4 As Decimal '他行手数料(文書以外)
        Dim W_Ret As Integer
        ' Stays C_ERROR unless the commit path or one of the explicit retry or cancel branches
        ' overwrites it, so every plain Exit Try reports failure.
        Dim R_Ret As Integer = C_ERROR
        ' True only while a transaction is open; the Finally block uses it to roll back on every
        ' exit between BeginTrans and Commit, including cancel, retry codes and exceptions.
        Dim YB_TransFlg As Boolean = False
        Try
            PO_ErrMsg = ""
            ' Clearing the module-level list and counter matters because they outlive the call;
            ' without this a second run would insert the previous batch again.
            m_ShaHdLst.Clear()
            m_SyoriCnt = 0

            ' A C_NOTHING result means the tax-class table came back empty; other failures keep
            ' the message FK14_SetKazeiInfo supplied.
            W_Ret = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            If W_Ret <> C_NORMAL Then
                If W_Ret = C_NOTHING Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのﾃﾞｰﾀが空です。）"
                End If
                Exit Try
            End If

            '一括作成時の重複チェック
            Dim ds As New DataSet
            ' Fetches every existing header that matches any payee/date pair in the batch in a
            ' single query; the loop below then matches each request against that result.
            W_Ret = GetSameD81_SIH_HD(PI_sihaDenInfo, ds, PO_ErrMsg)
            If W_Ret <> C_NORMAL Then
                Exit Try
            End If

            For I As Integer = 0 To PI_sihaDenInfo.Count - 1
                ' A request counts as a duplicate when the fetched rows contain at least one with
                ' its payee code and date; the first such request stops the run before the
                ' progress form opens or anything is written.
                If ds.Tables(0).Select("SIHSK_CD = '" + PI_sihaDenInfo(I).PayeeCode + "' AND  DEN_YMD = '" + PI_sihaDenInfo(I).CollectionDate + "' ").Length Then
                    PO_ErrMsg = "同一支払先、支払日の支払伝票が既に登録されています（支払先ｺｰﾄﾞ：" & PI_sihaDenInfo(I).PayeeCode & "、支払日：" & Com06_DayFmt(PI_sihaDenInfo(I).CollectionDate) & "）"
                    Exit Try
                End If
            Next

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, {"支払ﾃﾞｰﾀ作成中"})

            ' Build phase: each request becomes one header in m_ShaHdLst, and any build error
            ' exits before the transaction starts, so nothing is written.
            For I As Integer = 0 To PI_sihaDenInfo.Count - 1

                '新規データ作成
                Dim W_AddDenHd As CLS_D81_Sha.gtypShaHd = New CLS_D81_Sha.gtypShaHd
                W_AddDenHd.Initialize()
                ' Fills the header fields (dates, payee, staff, closing day, FB flag) that
                ' SetShaBdStructForAdd later reads, so this has to run before any detail line is
                ' built.
                W_Ret = SetShaStructForAdd(PI_sihaDenInfo(I), W_AddDenHd, PO_ErrMsg)
                If W_Ret <> C_NORMAL Then
                    Exit Try
                End If

                Dim W_DenkuCd As String = ""
                Dim W_Kin As Decimal = 0
                Dim W_UtiKaiKin As Decimal = 0
                Dim W_UtiMiKin As Decimal = 0

                ' Walks the five payment methods in a fixed order, which also fixes the order of
                ' the detail lines. Example: Furikomi 50000 and Tegata 20000 with everything else
                ' zero give a 310 line first and a 314 line next.
                For J As Integer = 0 To 4
                    W_DenkuCd = ""
                    W_Kin = 0
                    W_UtiKaiKin = 0
                    W_UtiMiKin = 0

                    Select Case (J)
                        Case 0
                            W_DenkuCd = "310"
                            W_Kin = PI_sihaDenInfo(I).Furikomi
                            W_UtiKaiKin = PI_sihaDenInfo(I).UTI_KAIK_FURIKOMI
                            W_UtiMiKin = PI_sihaDenInfo(I).UTI_MIHA_FURIKOMI
                        Case 1
                            W_DenkuCd = "312"
                            W_Kin = PI_sihaDenInfo(I).Genkin
                            W_UtiKaiKin = PI_sihaDenInfo(I).UTI_KAIK_GENKIN
                            W_UtiMiKin = PI_sihaDenInfo(I).UTI_MIHA_GENKIN
                        Case 2
                            W_DenkuCd = "314"
                            W_Kin = PI_sihaDenInfo(I).Tegata
                            W_UtiKaiKin = PI_sihaDenInfo(I).UTI_KAIK_TEGATA
                            W_UtiMiKin = PI_sihaDenInfo(I).UTI_MIHA_TEGATA
                        Case 3
                            W_DenkuCd = "313"
                            W_Kin = PI_sihaDenInfo(I).Kogitte
                            W_UtiKaiKin = PI_sihaDenInfo(I).UTI_KAIK_KOGITTE
                            W_UtiMiKin = PI_sihaDenInfo(I).UTI_MIHA_KOGITTE
                        Case 4
                            ' Koufuri amounts are also booked under slip class 310, so the
                            ' transfer-fee branch below runs for them as well.
                            W_DenkuCd = "310"
                            W_Kin = PI_sihaDenInfo(I).Koufuri
                            W_UtiKaiKin = PI_sihaDenInfo(I).UTI_KAIK_KOUFURI
                            W_UtiMiKin = PI_sihaDenInfo(I).UTI_MIHA_KOUFURI
                    End Select

                    ' Methods with a zero amount produce no detail line, and that also skips any
                    ' fee line for them.
                    If W_Kin = 0 Then
                        Continue For
                    End If

                    '支払明細データ作成
                    Dim W_AddDenBd As CLS_D81_Sha.gtypShaBd = New CLS_D81_Sha.gtypShaBd
                    W_AddDenBd.Initialize()
                    ' MEI_SEQ is derived from the current Bd count, so each line must be appended
                    ' to Bd before the next one is built.
                    W_Ret = SetShaBdStructForAdd(PI_sihaDenInfo(I), W_AddDenHd, W_AddDenBd, W_DenkuCd, W_Kin, W_UtiKaiKin, W_UtiMiKin, PO_ErrMsg)
                    If W_Ret <> C_NORMAL Then
                        Exit Try
                    End If

                    '明細データを作成(未登録用)
                    W_AddDenHd.Bd.Add(W_AddDenBd)

                    ' Fee line amount; stays 0 when the supplier uses automatic fees but has no
                    ' account code, and a 311 line is still added in that case.
                    Dim dpTes As Decimal = 0
                    '手数料入力区分による処理分け
                    If PI_sihaDenInfo(I).sihaRec.TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou Then
                        If W_DenkuCd = "310" Then '振込の場合
                            If PI_sihaDenInfo(I).sihaRec.FB_FL = FKDef.genmFbFl.Suru Then
                                If PI_sihaDenInfo(I).sihaRec.FB_TESURYO_FL = FKDef.genmFbTesuryoFl.Kotei Then
                                    'FB手数料区分が固定の場合は、固定した額を適用
                                    dpTes = PI_sihaDenInfo(I).sihaRec.FB_TESURYO
                                Else
                                    'FB手数料区分が自動計算の場合
                                    '口座コードがない場合は、自動計算出来ない

                                    If Not PI_sihaDenInfo(I).sihaRec.KOZA_CD.Trim = "" Then
                                        '口座コードがある場合
                                        '口座マスタから該当データ取得
                                        Dim r_utiKoza As CLS_M24_Koza.gtypKoza = New CLS_M24_Koza.gtypKoza
                                        ' The fetched account record is not read afterwards; the
                                        ' call only confirms the account code exists, and a
                                        ' missing account stops the whole run.
                                        W_Ret = m_clsKoza.GetOneKoza(PI_sihaDenInfo(I).sihaRec.KOZA_CD.Trim, r_utiKoza, PO_ErrMsg)
                                        If W_Ret <> C_NORMAL Then
                                            If W_Ret = C_NOTHING Then
                                                PO_ErrMsg = "システムエラーです。" & vbCrLf & "口座マスタから該当ﾃﾞｰﾀを取得できませんでした。" & vbCrLf & _
                                                            "（口座マスタ　口座コード[" & PI_sihaDenInfo(I).sihaRec.KOZA_CD.Trim & "]）"
                                            End If
                                            Exit Try
                                        End If

                                        'M25検索処理
                                        '振込料マスタから情報を取得
                                        W_Ret = Read_M25_FURI_TESURYO(PI_sihaDenInfo(I).sihaRec.KOZA_CD.Trim, W_Kin, YR_Tesuryo1, YR_Tesuryo2, YR_Tesuryo3, YR_Tesuryo4, PO_ErrMsg)
                                        ' Only a negative result stops the run; any other
                                        ' non-normal result continues with whatever fees
                                        ' Read_M25_FURI_TESURYO left, which it zeroes before
                                        ' querying.
                                        If W_Ret < 0 Then
                                            Exit Try
                                        End If
                                        ' DokoDoten takes fee 1 and DokoTaten takes fee 2; every
                                        ' other value is treated as another bank, using fee 3 for
                                        ' the Bunsyo transfer method and fee 4 otherwise.
                                        Select Case PI_sihaDenInfo(I).sihaRec.FB_TAKO_FL
                                            Case FKDef.genmFbTakoFl.DokoDoten '同行同店手数料（YR_Tesuryo1）
                                                dpTes = YR_Tesuryo1
                                            Case FKDef.genmFbTakoFl.DokoTaten '同行他店手数料（YR_Tesuryo2）
                                                dpTes = YR_Tesuryo2
                                            Case Else
                                                '他行手数料（YR_Tesuryo3、YR_Tesuryo4）
                                                If PI_sihaDenInfo(I).sihaRec.FB_FURI_HOU_FL = FKDef.genmFbFuriHouFl.Bunsyo Then
                                                    dpTes = YR_Tesuryo3
                                                Else
                                                    dpTes = YR_Tesuryo4
                                                End If
                                        End Select
                                    End If
                                End If
                                '支払明細データ作成
                                W_AddDenBd.Initialize()
                                ' The fee line reuses the same local and gets class 311;
                                ' SetShaBdStructForAdd initialises it again, so nothing from the
                                ' transfer line carries over.
                                W_DenkuCd = "311"

                                ' The fee is passed as both the amount and the collected
                                ' internal-tax base, with zero as the unpaid base; the 311 branch
                                ' then taxes it with the sales tax class.
                                W_Ret = SetShaBdStructForAdd(PI_sihaDenInfo(I), W_AddDenHd, W_AddDenBd, W_DenkuCd, dpTes, dpTes, 0, PO_ErrMsg)
                                If W_Ret <> C_NORMAL Then
                                    Exit Try
                                End If

                                '明細データを作成(未登録用)
                                W_AddDenHd.Bd.Add(W_AddDenBd)

                            End If
                        End If
                    End If

                Next

                '伝票データをリストに追加する
                m_ShaHdLst.Add(W_AddDenHd)

            Next

            'トランザクション開始
            If gcnnMain.BeginTrans <> 0 Then
                ' Leaves YB_TransFlg False, so the Finally block does not attempt a rollback for a
                ' transaction that never opened.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set straight after a successful BeginTrans so every exit from here until the commit
            ' triggers the rollback in Finally.
            YB_TransFlg = True
            '支払データ登録
            W_Ret = InsertShaDataFromList(m_frmSyori, PO_ErrMsg, PO_ErrMsg)
            ' The -150/-100 retry codes and C_CANCEL go back to the caller unchanged; any other
            ' non-normal result keeps R_Ret at C_ERROR. All of these paths end in a rollback.
            Select Case (W_Ret)
                Case -150, -100
                    R_Ret = W_Ret
                    Exit Try
                Case C_CANCEL
                    R_Ret = C_CANCEL
                    Exit Try
                Case C_NORMAL
                ' Empty on purpose: a normal result falls through to the commit.
                Case Else
                    Exit Try
            End Select

            'コミット
            gcnnMain.Commit()
            ' Cleared after the commit so the Finally block does not roll back work that is
            ' already committed.
            YB_TransFlg = False

            ' The processed count is published only on full success; on failure or cancel the
            ' caller's value is left as it was.
            PO_SyoriCnt = m_SyoriCnt '処理件数
            R_Ret = C_NORMAL
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so the message names the
            ' failing module and method next to the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name
        Finally
            'ロールバック
            If YB_TransFlg Then
                ' Undoes every slip inserted so far, which makes the batch all-or-nothing, cancel
                ' included.
                gcnnMain.RollBack()
                YB_TransFlg = False
            End If
            '処理中画面を閉じる
            Try
                ' Closing the progress form sits in its own Try, so an error while closing cannot
                ' replace the result or the message already set.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return R_Ret
    End Function
#End Region

#Region "追加データ作成処理"
    ''' <summary>
    ''' 追加データ作成処理
    ''' </summary>
    ''' <param name="PI_frmSyori">[IN]処理中画面</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">[OUT]最終チェックの警告メッセージ</param>
    ''' <returns>0 : 正常
    '''         <para>100   : ユーザーキャンセル</para>
    '''         <para>-150  : 再度処理実行指示</para>
    '''         <para>-100  : 再度処理実行指示</para>
    '''         <para>その他：異常終了</para></returns>
    Private Function InsertShaDataFromList(ByRef PI_frmSyori As FRM_COM09_001,
                                ByRef PO_ErrMsg As String,
                                ByRef PO_SaiWrnMsg As String) As Integer
        ' Returns C_NORMAL only after every staged header is inserted. A retry code from the
        ' insert is passed on as is, cancel gives C_CANCEL, and anything else leaves C_ERROR.
        Dim R_Ret As Integer = C_ERROR

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            Dim W_Ret As Integer

            ' The server time is read once, so every slip in the batch is inserted with the same
            ' timestamp.
            Dim W_serverTime As String = gcnnMain.GetSvrTime(False)

            '処理中状況を表示(0%)
            PI_frmSyori.ShowProgress(0, 0, m_ShaHdLst.Count)

            ' Each iteration inserts one header from m_ShaHdLst; the transaction itself is handled
            ' by the caller.
            For I As Integer = 0 To m_ShaHdLst.Count - 1
                '支払伝票追加
                W_Ret = m_clsSha.InsertOneDenpyo(m_ShaHdLst(I), W_serverTime, False, PO_ErrMsg, PO_SaiWrnMsg)
                ' The first non-normal result ends the loop, so later headers are not attempted.
                Select Case W_Ret
                    Case -150, -100
                        R_Ret = W_Ret
                        Exit Try
                    Case C_NORMAL
                        '処理中状況を表示(%算出)
                        PI_frmSyori.ShowProgress(0, I + 1, m_ShaHdLst.Count)
                        ' Lets the progress form repaint and register a cancel click before the
                        ' check below.
                        System.Windows.Forms.Application.DoEvents()

                        'ユーザーによって中止された場合は終了
                        If PI_frmSyori.CancelClicked() Then
                            ' Cancel is seen only after a successful insert, so the slip just
                            ' written is not counted, and the caller's rollback removes it along
                            ' with the earlier ones.
                            R_Ret = C_CANCEL
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        '処理件数加算
                        m_SyoriCnt = m_SyoriCnt + 1

                    ' Any other insert result leaves R_Ret at C_ERROR.
                    Case Else
                        Exit Try
                End Select
            Next

            ' Reached only when the loop ends without Exit Try; an empty list also ends here with
            ' C_NORMAL.
            R_Ret = C_NORMAL
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name
        End Try

        Return R_Ret
    End Function
#End Region

#Region "D81 同一伝票チェック"
    ''' <summary>
    ''' GetSameD81_SIH_HD 
    ''' </summary>
    ''' <returns>0 : 正常終了</returns>
    ''' <remarks>
    ''' その他：エラー
    ''' </remarks>
    ''' <history>
    ''' <para>[V.4.50]2026/04/01                        「一括作成時の重複チェック」の追加</para>
    ''' </history>
    Private Function GetSameD81_SIH_HD(ByRef PI_sihaDenInfo As List(Of SihaDenInfo),
                                        ByRef PO_ds As DataSet,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Builds one query whose WHERE clause ORs one bracketed condition per request, each
        ' limited to the current company gstrKaiCd. Example with two requests: (payee A and date 1
        ' and company) Or (payee B and date 2 and company).
        Dim R_SBStr As New System.Text.StringBuilder
        Dim R_Ret As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            R_SBStr.Length = 0
            R_SBStr.AppendLine("Select  ")
            R_SBStr.AppendLine("D81.DEN_YMD, D81.SIHSK_CD ")
            R_SBStr.AppendLine("FROM D81_SHA_HD D81")
            R_SBStr.AppendLine("WHERE ")
            ' Only rows already in D81_SHA_HD are checked; two identical requests inside the same
            ' batch are not compared with each other here.
            For I As Integer = 0 To PI_sihaDenInfo.Count - 1
                ' The first condition gets no leading Or; each later one is joined to the one
                ' before it with Or.
                If I = 0 Then
                Else
                    R_SBStr.AppendLine(" Or ")
                End If
                ' Single quotes in the values are doubled before they are placed inside the SQL
                ' string literals.
                R_SBStr.AppendLine(" (D81.SIHSK_CD ='" & Replace(PI_sihaDenInfo(I).PayeeCode, "'", "''") & "' AND  ")
                R_SBStr.AppendLine("  D81.DEN_YMD ='" & Replace(PI_sihaDenInfo(I).CollectionDate, "'", "''") & "' AND  ")
                R_SBStr.AppendLine("  D81.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            Next
            '支払データを読込む
            If gcnnMain.ExecuteAdapter(R_SBStr.ToString, PO_ds, "") < 0 Then
                ' The caller reads Tables(0) of PO_ds only after this function returns C_NORMAL.
                PO_ErrMsg = "支払ﾃﾞｰﾀの読み込みに失敗しました"
                Exit Try
            End If
            ' Returns normal whether or not any rows were found; MakeSirhaDenpyo decides what
            ' counts as a duplicate.
            R_Ret = C_NORMAL
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name
        End Try

        Return R_Ret

    End Function
#End Region

#Region "伝票データRecord作成(追加用)"
    ''' <summary>
    ''' 伝票データRecord作成(追加用)
    ''' </summary>
    ''' <param name="PO_HdStruct">[OUT]伝票ヘッダーDBレコード</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0 : 正常終了</returns>
    ''' <remarks>
    ''' その他：エラー
    ''' </remarks>
    '''<history>
    ''' <para>[V.3.40]2024/01/05                        #回収(受入力時の変更)に締日追加</para>
    ''' </history>
    Private Function SetShaStructForAdd(PI_SihaInfo As SihaDenInfo,
                                        ByRef PO_HdStruct As CLS_D81_Sha.gtypShaHd,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Fills one slip header from a request. Several fields depend on others set earlier in
        ' this method: DEN_YMD feeds the month-close and closing-day calculations, and TAN_CD
        ' feeds the department and business codes.
        Dim R_Ret As Integer = C_ERROR
        Dim SmArgs As New gtypSimeYmdChkArgs

        Try
            ' Initialising here as well as in the caller means the result does not depend on the
            ' caller's state.
            PO_HdStruct.Initialize()

            PO_HdStruct.KAISYA_CD = gstrKaiCd   '会社コード

            ' A failed settlement-date calculation stops the header; the two later date
            ' calculations are not treated the same way.
            If FK01_CalcKessanYmd(PI_SihaInfo.CollectionDate, PO_HdStruct.SETL_YMD) <> C_NORMAL Then
                Exit Try
            End If

            PO_HdStruct.DEN_YMD = PI_SihaInfo.CollectionDate

            ' Its return value is ignored, so MON_SIMYMD holds whatever the call produced.
            FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)

            PO_HdStruct.SIHSK_CD = PI_SihaInfo.PayeeCode         '支払先コード

            '仕入先コード　  　　　　'支払いの場合、出力用にセット
            PO_HdStruct.SIRSK_CD = PI_SihaInfo.PayeeCode

            ' Under login mode the logged-in input person becomes the slip's staff member;
            ' otherwise the supplier's sales staff member is used.
            If gunyINP_TAN_KBN = genmInpTanKbn.Login Then
                PO_HdStruct.TAN_CD = gstrInpMan 'AppContextモジュールの入力担当者をセット
            Else
                '営業担当者をセット
                PO_HdStruct.TAN_CD = PI_SihaInfo.sihaRec.EIG_TNT_CD '仕入先マスタの営業担当者をセット
            End If
            '使用区分によらず全件から担当者を取得
            Call FK02.FK02_Search_Tanto(PO_HdStruct.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")

            ' FK02_Search_Tanto leaves its result in the shared FK02.gusrFK02_Tanto, so these two
            ' reads must stay directly after that call and depend on the TAN_CD it searched for.
            PO_HdStruct.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD '担当者から取得した部課コード
            PO_HdStruct.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD '担当者から取得した事業コード

            Dim prmSHIME_YMD As String = "" '取得した締年月日

            ' Index 0 of KAISYU_CD holds the monthly collection site and indexes 1 to 3 pair a
            ' closing day with its collection site.
            SmArgs.Initialize()                                '初期化
            SmArgs.SIME_TYPE = PI_SihaInfo.sihaRec.SIME_TYPE         '仕入先マスタ．締め日種類
            SmArgs.KAISYU_CD(0) = PI_SihaInfo.sihaRec.KAISYU_CD_TUDO '仕入先マスタ．回収サイト(月度)
            ' Closing days are left-padded to two digits, e.g. 5 becomes "05"; the same applies to
            ' days 2 and 3.
            SmArgs.SIME_YMD(1) = PI_SihaInfo.sihaRec.SIME_YMD1.ToString.PadLeft(2, "0")   '仕入先マスタ．締め日１
            SmArgs.KAISYU_CD(1) = PI_SihaInfo.sihaRec.KAISYU_CD1.Trim '仕入先マスタ．回収サイト１
            SmArgs.SIME_YMD(2) = PI_SihaInfo.sihaRec.SIME_YMD2.ToString.PadLeft(2, "0")   '仕入先マスタ．締め日２
            SmArgs.KAISYU_CD(2) = PI_SihaInfo.sihaRec.KAISYU_CD2.Trim '仕入先マスタ．回収サイト２
            SmArgs.SIME_YMD(3) = PI_SihaInfo.sihaRec.SIME_YMD3.ToString.PadLeft(2, "0")   '仕入先マスタ．締め日３
            SmArgs.KAISYU_CD(3) = PI_SihaInfo.sihaRec.KAISYU_CD3.Trim '仕入先マスタ．回収サイト３

            ' Only the closing type and the closing days are passed on; the collection-site
            ' entries filled above are not used by this call.
            If FK01_CalcSimeYmd(PO_HdStruct.DEN_YMD, SmArgs.SIME_TYPE, SmArgs.SIME_YMD, SmArgs.KET_MD, prmSHIME_YMD) = C_NORMAL Then
                ' If the closing-date calculation fails, SIME_YMD keeps its initialised value and
                ' the header is still built.
                PO_HdStruct.SIME_YMD = Com06_DDto99(prmSHIME_YMD) '締日の下二桁をセット
            End If

            ' FB output is set only when the supplier's FB flag is Suru and the transfer amount is
            ' non-zero; Koufuri amounts have no effect on this flag.
            If PI_SihaInfo.sihaRec.FB_FL = genmFbFl.Suru AndAlso PI_SihaInfo.Furikomi <> 0 Then
                PO_HdStruct.FB_FL = 1    'FB出力区分(1：する)をセット
            Else
                PO_HdStruct.FB_FL = 0    'FB出力区分(0：しない)をセット
            End If

            PO_HdStruct.TEKI_CD = ""         '摘要コード
            PO_HdStruct.TEKI_NM1 = ""        '摘要名１
            PO_HdStruct.TEKI_NM2 = ""        '摘要名２
            PO_HdStruct.CHECK_FL = 0         'チェック区分(0:印字しない)
            PO_HdStruct.DENH_FL = 0          '伝票発行区分(0:未発行)
            PO_HdStruct.TENSO_FL = genmTensoFl.Mi '転送区分(未転送)
            PO_HdStruct.SIH_FL = genmShaFl.Mi '処理区分(未処理)
            PO_HdStruct.INPMAN = gstrInpMan   'AppContextモジュールの入力担当者をセット
            ' -1 is the automatic-creation marker for slips built by this module.
            PO_HdStruct.CNTER_Sir = -1        '自動生成区分
            PO_HdStruct.KousinSiji = CLS_D81_Sha.enmKouSiji.Add '更新指示区分(追加)


            R_Ret = C_NORMAL
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name
        End Try

        Return R_Ret

    End Function
#End Region


#Region "支払明細データRecord作成(追加用)"
    ''' <summary>
    ''' 明細データRecord作成(追加用)
    ''' </summary>
    ''' <param name="PI_SihaInfo">[IN]支払伝票作成情報</param>
    ''' <param name="PO_HdStruct">[IN]伝票ヘッダーDBレコード</param>
    ''' <param name="PO_BdStruct">[OUT]伝票明細DBレコード</param>
    ''' <param name="PI_DenkuCd">[IN]伝票区分コード</param>
    ''' <param name="PI_Kin">[IN]金額</param>
    ''' <param name="PI_UtiKaiKin">[IN]内消費税（回収）</param>
    ''' <param name="PI_UtiMiKin">[IN]内消費税（未払残）</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0 : 正常終了</returns>
    Private Function SetShaBdStructForAdd(ByRef PI_SihaInfo As SihaDenInfo,
                                        ByRef PO_HdStruct As CLS_D81_Sha.gtypShaHd,
                                        ByRef PO_BdStruct As CLS_D81_Sha.gtypShaBd,
                                         PI_DenkuCd As String,
                                         PI_Kin As Decimal,
                                         PI_UtiKaiKin As Decimal,
                                         PI_UtiMiKin As Decimal,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Builds one detail line. The line number, tax class and rate, tax split, bill dates and
        ' account all come from the class code, the header passed in and the supplier record.
        Dim R_Ret As Integer = C_ERROR


        Try
            PO_ErrMsg = ""


            PO_BdStruct.Initialize()
            PO_BdStruct.DelChk = False  '削除チェック
            PO_BdStruct.MEI_SEQ = PO_HdStruct.Bd.Count + 1    '明細IDを明細リスト個数に１加算
            PO_BdStruct.LINE_NO = PO_BdStruct.MEI_SEQ 'DB.行番号=DB.明細ID
            PO_BdStruct.DENKU_CD = PI_DenkuCd   '伝票区分コード
            PO_BdStruct.KIN = PI_Kin '金額
            PO_BdStruct.KAIK_KIN = PI_UtiKaiKin     '内消費税（回収）
            PO_BdStruct.MIHA_KIN = PI_UtiMiKin   '内消費税（未払残）

            Dim WK_dat As String

            ' The tax class is chosen by slip class: 311 uses the sales tax class and is always
            ' taxed; 317 and 318 use the purchase class or the purchase non-tax class depending on
            ' the supplier's tax processing; every other class is untaxed.
            Select Case PO_BdStruct.DENKU_CD

                Case "311" '手数料
                    ' The rate is looked up in m_KazeiAll for the slip date, so it follows
                    ' whatever rate was in force on DEN_YMD.
                    PO_BdStruct.KAZEI_CD = gunyKAZEI_URI_CD
                    PO_BdStruct.ZEIRIT = FK14_GetZeirit(m_KazeiAll, PO_BdStruct.KAZEI_CD, PO_HdStruct.DEN_YMD)

                    '消費税計算
                    '消費税・外税額は再計算を行う
                    If AutoCalc_LineZei(PO_BdStruct.KIN,
                                         genmTaxProcFl.DenUti,
                                         PI_SihaInfo.sihaRec.TAX_HSU_FL,
                                         PO_BdStruct.ZEIRIT,
                                         PO_BdStruct.ZEIOFF,
                                         PO_BdStruct.ZEI,
                                         PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If

                    '内消費税（回収）
                    If AutoCalc_LineZei(PO_BdStruct.KAIK_KIN,
                                         genmTaxProcFl.DenUti,
                                         PI_SihaInfo.sihaRec.TAX_HSU_FL,
                                         PO_BdStruct.ZEIRIT,
                                         PO_BdStruct.KAIK_ZEIOFF,
                                         PO_BdStruct.KAIK_ZEI,
                                         PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If
                    '内消費税（未払残）
                    If AutoCalc_LineZei(PO_BdStruct.MIHA_KIN,
                                         genmTaxProcFl.DenUti,
                                         PI_SihaInfo.sihaRec.TAX_HSU_FL,
                                         PO_BdStruct.ZEIRIT,
                                         PO_BdStruct.MIHA_ZEIOFF,
                                         PO_BdStruct.MIHA_ZEI,
                                         PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If

                Case "317", "318"

                    ' Every setting other than Nasi gives the taxable purchase class; Nasi gives
                    ' the non-taxable purchase class.
                    If PI_SihaInfo.sihaRec.TAX_PROC_FL <> genmTaxProcFl.Nasi Then
                        PO_BdStruct.KAZEI_CD = gunyKAZEI_SIR_CD  '仕入課税区分
                    Else
                        PO_BdStruct.KAZEI_CD = gunyHIKZI_SIR_CD '仕入非課税区分
                    End If
                    PO_BdStruct.ZEIRIT = FK14_GetZeirit(m_KazeiAll, PO_BdStruct.KAZEI_CD, PO_HdStruct.DEN_YMD)

                    '消費税・外税額は再計算を行う
                    If AutoCalc_LineZei(PO_BdStruct.KIN,
                                    genmTaxProcFl.DenUti,
                                    PI_SihaInfo.sihaRec.TAX_HSU_FL,
                                    PO_BdStruct.ZEIRIT,
                                    PO_BdStruct.ZEIOFF,
                                    PO_BdStruct.ZEI,
                                    PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If

                    '内消費税（回収）
                    If AutoCalc_LineZei(PO_BdStruct.KAIK_KIN,
                                        genmTaxProcFl.DenUti,
                                        PI_SihaInfo.sihaRec.TAX_HSU_FL,
                                        PO_BdStruct.ZEIRIT,
                                        PO_BdStruct.KAIK_ZEIOFF,
                                        PO_BdStruct.KAIK_ZEI,
                                        PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If

                    '内消費税（未払残）
                    If AutoCalc_LineZei(PO_BdStruct.MIHA_KIN,
                                        genmTaxProcFl.DenUti,
                                        PI_SihaInfo.sihaRec.TAX_HSU_FL,
                                        PO_BdStruct.ZEIRIT,
                                        PO_BdStruct.MIHA_ZEIOFF,
                                        PO_BdStruct.MIHA_ZEI,
                                        PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If


                ' Untaxed classes (310, 312, 313 and 314 as built by MakeSirhaDenpyo) keep the
                ' full amount in each ZEIOFF field and zero tax.
                Case Else
                    PO_BdStruct.KAZEI_CD = ""
                    PO_BdStruct.ZEIRIT = 0
                    ' The three amount/tax pairs are handled in the same way: each ZEIOFF field
                    ' takes its own amount and each tax field is zero.
                    PO_BdStruct.ZEIOFF = PO_BdStruct.KIN
                    PO_BdStruct.ZEI = 0

                    PO_BdStruct.KAIK_ZEIOFF = PO_BdStruct.KAIK_KIN
                    PO_BdStruct.KAIK_ZEI = 0
                    PO_BdStruct.MIHA_ZEIOFF = PO_BdStruct.MIHA_KIN
                    PO_BdStruct.MIHA_ZEI = 0

            End Select

            '手形入力用項目をセット

            WK_dat = ""

            Select Case PO_BdStruct.DENKU_CD

                ' Only bill lines get dates: the issue date is the slip date and the due date is
                ' that date plus the supplier's bill site in days. Example: 20240110 with a site
                ' of 90 gives 20240409.
                Case "314"  '手形

                    PO_BdStruct.TEG_NO = ""
                    PO_BdStruct.FUR_YMD = PO_HdStruct.DEN_YMD
                    WK_dat = Format(Com06_ToDate(PO_BdStruct.FUR_YMD, DATESTR_TYPE.YMD).AddDays(PI_SihaInfo.sihaRec.TEGATA_SITE), "yyyyMMdd")
                    PO_BdStruct.TEG_YMD = WK_dat

                Case Else

                    PO_BdStruct.TEG_NO = ""
                    PO_BdStruct.FUR_YMD = ""
                    PO_BdStruct.TEG_YMD = ""

            End Select

            Select Case PO_BdStruct.DENKU_CD

                ' Transfer, fee, cheque and bill lines carry the supplier's trimmed account code;
                ' every other class, Genkin's 312 among them, gets none.
                Case "310", "311", "313", "314"  '振込,手数料,小切手,手形
                    PO_BdStruct.KOZA_CD = PI_SihaInfo.sihaRec.KOZA_CD.Trim

                Case Else
                    PO_BdStruct.KOZA_CD = ""
            End Select

            PO_BdStruct.BIKOU = ""
            PO_BdStruct.TOKSK_CD = ""
            PO_BdStruct.CHECK_MK = 0

            PO_BdStruct.INPMAN = gstrInpMan         '入力者
            PO_BdStruct.KousinSiji = CLS_D81_Sha.enmKouSiji.Add '更新指示区分(追加)

            R_Ret = C_NORMAL
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name
        End Try

        Return R_Ret

    End Function
#End Region

#Region "内消費税計算処理"
    ''' <summary>
    ''' 内消費税計算処理（明細別）
    ''' </summary>
    ''' <param name="PI_Kin">[IN]計算元金額</param>
    ''' <param name="PI_TaxProcFl">[IN]消費税処理区分</param>
    ''' <param name="PI_TaxHsuFl">[IN]税計算端数処理</param>
    ''' <param name="PI_Zeirit">[IN]消費税率</param>
    ''' <param name="PO_Zeioff">[OUT]内消費税額</param>
    ''' <param name="PO_Zei">[OUT]外消費税額</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0 : 正常終了</returns>
    ''' <remarks>
    ''' その他：エラー（桁あふれの場合は税額を0とする）
    ''' </remarks>
    ''' <history>
    ''' <para>2022/01/18 	                            消費税計算毎回再計算化</para>
    ''' </history>
    Public Function AutoCalc_LineZei(ByVal PI_Kin As Decimal,
                                     ByVal PI_TaxProcFl As genmTaxProcFl,
                                         ByVal PI_TaxHsuFl As genmTaxHsuFl,
                                         ByVal PI_Zeirit As Integer,
                                         ByRef PO_Zeioff As Decimal,
                                         ByRef PO_Zei As Decimal,
                                         ByRef PO_ErrMsg As String) As Integer

        ' Assigning the function name first means any early exit returns C_ERROR. The outputs are
        ' written after the Try block on every path, so callers always receive values.
        AutoCalc_LineZei = C_ERROR
        Dim WY_SyohiErr As Boolean = False

        '消費税変数初期化
        Dim WW_Zei As Decimal = 0
        Dim WW_Zeioff As Decimal = 0

        Try
            ' All callers in this module pass DenUti, so they take the internal-tax branch; the
            ' external-tax flags use the same helper with TaxKind.Soto.
            Select Case PI_TaxProcFl
                '内税（伝票）の場合
                Case genmTaxProcFl.DenUti
                    '消費税計算処理（内消費税額の計算）
                    COM07_CalcZeiOff(PI_Kin,
                                                PI_Zeirit,
                                                TaxKind.Uti,
                                                PI_TaxHsuFl,
                                                WW_Zeioff,
                                                WW_Zei)
                    '外税（請求・伝票）、外税（明細のみ）の場合
                Case genmTaxProcFl.SeiqSoto, genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '消費税計算処理（外消費税額の計算）
                    COM07_CalcZeiOff(PI_Kin,
                                                PI_Zeirit,
                                                TaxKind.Soto,
                                                PI_TaxHsuFl,
                                                WW_Zeioff,
                                                WW_Zei)
                ' Any other processing flag means the tax does not apply: the whole amount is
                ' recorded as the ex-tax value and the tax is zero.
                Case Else
                    '消費税対象外の場合
                    WW_Zeioff = PI_Kin
                    WW_Zei = 0

            End Select
            ' Both results must stay within plus or minus 99999999999; for example a computed tax
            ' of 100000000000 counts as overflow, and both outputs are zeroed.
            If WW_Zei < -99999999999D OrElse WW_Zei > 99999999999D OrElse _
               WW_Zeioff < -99999999999D OrElse WW_Zeioff > 99999999999D Then
                '桁あふれの場合はエラーとする
                WY_SyohiErr = True
                Exit Try
            End If

            AutoCalc_LineZei = C_NORMAL
        Catch oex As OverflowException
            ' Overflow inside the calculation is handled like an out-of-range result: the outputs
            ' are zeroed and the overflow message is set in Finally.
            WY_SyohiErr = True
            Exit Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name
            Exit Try
        Finally
            ' This runs only for overflow. For other exceptions the message from the catch block
            ' stays, and the outputs keep whatever values had been computed.
            If WY_SyohiErr Then
                WW_Zei = 0
                WW_Zeioff = 0

                PO_ErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf &
                            "員数、重量、単価、原単価を確認して下さい。"
            End If
        End Try

        '消費税額と内消費税額を取得
        PO_Zei = WW_Zei
        ' Copied out only after the Finally block, so in the overflow case the caller receives
        ' zeros.
        PO_Zeioff = WW_Zeioff
    End Function

#End Region

#Region "M25振込料マスタ読み込み処理"

    ''' <summary>
    ''' M25_FURI_TESURYO取得処理
    ''' </summary>
    ''' <param name="PI_KozaCd">[IN]振込元口座コード</param>
    ''' <param name="PI_Kin">[IN]支払金額</param>
    ''' <param name="PO_Tesuryo1">[out]手数料１</param>
    ''' <param name="PO_Tesuryo2">[out]手数料２</param>
    ''' <param name="PO_Tesuryo3">[out]手数料３</param>
    ''' <param name="PO_Tesuryo4">[out]手数料４</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0 : 正常
    '''         <para>15    : 該当データなし</para>
    '''         <para>その他：異常終了</para></returns>
    Private Function Read_M25_FURI_TESURYO(ByVal PI_KozaCd As String,
                                           ByVal PI_Kin As Decimal,
                                           ByRef PO_Tesuryo1 As Decimal,
                                           ByRef PO_Tesuryo2 As Decimal,
                                           ByRef PO_Tesuryo3 As Decimal,
                                           ByRef PO_Tesuryo4 As Decimal,
                                           ByRef PO_ErrMsg As String) As Integer


        ' Starts at C_ERROR; it becomes C_NOTHING when the read reports Inv, and C_NORMAL only
        ' after a row has been read.
        Dim RS_State As Integer = C_ERROR
        Dim R_Err As Com01Def.Com01Err
        Dim R_SBStr As New System.Text.StringBuilder
        Dim R_dsRd As DataSet = Nothing

        Try
            ' The four fees are zeroed first, so every non-normal return leaves them at zero for
            ' the caller.
            PO_Tesuryo1 = 0
            PO_Tesuryo2 = 0
            PO_Tesuryo3 = 0
            PO_Tesuryo4 = 0

            PO_ErrMsg = ""

            R_SBStr.Length = 0
            ' Picks the lowest band whose upper limit TO_KIN reaches the amount. Example: bands
            ' ending at 30000 and 99999999 with an amount of 50000 select the 99999999 band.
            R_SBStr.AppendLine("Select TOP 1 ")
            R_SBStr.AppendLine(" M25.TESURYO_1, M25.TESURYO_2, M25.TESURYO_3, M25.TESURYO_4 ")

            R_SBStr.AppendLine("FROM ")
            R_SBStr.AppendLine(" M25_FURI_TESURYO AS M25 ")

            R_SBStr.AppendLine("WHERE ")
            R_SBStr.AppendLine(" M25.KOZA_CD = '" & Replace(PI_KozaCd, "'", "''") & "' AND ")
            ' The decimal amount is written into the SQL text as a number literal, with no quotes
            ' around it.
            R_SBStr.AppendLine(" M25.TO_KIN >= " & PI_Kin & " AND ")
            R_SBStr.AppendLine(" M25.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            R_SBStr.AppendLine("ORDER BY ")
            R_SBStr.AppendLine(" M25.TO_KIN ASC ")

            R_dsRd = New DataSet

            'SQL実行
            R_Err = gcnnMain.ExecuteAdapter(R_SBStr.ToString, R_dsRd, "")

            ' An Inv result is turned into C_NOTHING with no message; every other failure sets the
            ' read-failure message and returns C_ERROR.
            If R_Err <> C_NORMAL Then
                If R_Err = Com01Def.Com01Err.Inv Then
                    RS_State = C_NOTHING
                Else
                    PO_ErrMsg = "振込料マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            Dim drU As DataRow
            ' Only the first row is read; because of TOP 1 and the ascending order it is the
            ' narrowest matching band.
            drU = R_dsRd.Tables(0).Rows(0)

            '振込料マスタ読み込み
            PO_Tesuryo1 = CDec(drU("TESURYO_1"))
            PO_Tesuryo2 = CDec(drU("TESURYO_2"))
            PO_Tesuryo3 = CDec(drU("TESURYO_3"))
            PO_Tesuryo4 = CDec(drU("TESURYO_4"))

            RS_State = C_NORMAL
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                sf.GetMethod.Name
        Finally
            'データセットの後片付け
            Try
                ' The DataSet is disposed on every path, and a failure while disposing is
                ' swallowed so it cannot change the return value.
                If Not R_dsRd Is Nothing Then
                    R_dsRd.Dispose()
                    R_dsRd = Nothing
                End If
            Catch ex As Exception
                'なにもしない
            End Try
        End Try

        ' C_NORMAL, C_NOTHING or C_ERROR; the caller stops only on a negative value.
        Return RS_State

    End Function
#End Region

End Module
