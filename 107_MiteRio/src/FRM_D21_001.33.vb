' Checks an item's current stock against its minimum and maximum levels, builds the detail and tax
' rows of an order slip, and runs the insert, update or delete of that slip on a background
' worker. The worker reads form controls through Invoke and stores its outcome in the shared
' m_BgKousin structure. Its completion handler raises AfterBgwKousin, whose handler shows messages
' and then calls SubAfterKousinBtn. When the web report option is on and the database step
' succeeded, the worker also passes the slip's header and total to SubWRUpdateDencho. A second
' worker starts an external program taken from m_BgKick_WithWait, waits until it exits, and
' records its state and errors in that same structure.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.SpreadJ

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '20170926 追加票↓
    '20170926 追加票↑



    Private Function ZaikoCheck(ByVal PI_SoukoCd As String _
                                , ByVal PI_SoukoRm As String _
                                , ByVal PI_HinCd As String _
                                , ByVal PI_NoukiMeisai As String _
                                , ByRef PO_ErrMsg As String) As Integer
        Dim lngRowId As Integer
        Dim typDef_InputZaiko As FKDef_input.typDef_input_GenZaiko
        Dim JituJurStr As String
        Dim JituSurStr As String

        Dim FncRtn As Integer                       '20180303

        ' Stays -255 if an exception is caught, so callers see failure together with PO_ErrMsg;
        ' otherwise 0 means no warning, 100 means below the minimum and 200 means above the
        ' maximum.
        ZaikoCheck = -255
        Try
            PO_ErrMsg = ""

            ' Codes are trimmed so they match the trimmed values stored in m_ZaikoChecked and the
            ' values passed to CalcGenZaiko; PI_NoukiMeisai is passed as given.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)

            PI_HinCd = Trim(PI_HinCd)

            '19.08.15
            '確認済みの在庫かどうか確認する
            For lngRowId = 1 To m_ZaikoChecked.Length - 1
                ' Index 0 of this cache is never read or written, so the scan starts at 1. A
                ' warehouse and item pair already in the list returns 0 at once, so each pair is
                ' checked at most once while m_ZaikoChecked keeps its entries. The warehouse name
                ' is not part of the match.
                If m_ZaikoChecked(lngRowId).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked(lngRowId).HIN_CD = PI_HinCd Then
                    Return 0
                End If
            Next

            ' The pair is appended before the stock is calculated, so a pair whose check warns or
            ' fails is still skipped on later calls. Example: with Length 1 (only slot 0),
            ' lngRowId becomes 1 and ReDim Preserve grows the array to two elements, keeping slot
            ' 0.
            lngRowId = m_ZaikoChecked.Length
            ReDim Preserve m_ZaikoChecked(lngRowId)
            With m_ZaikoChecked(lngRowId)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
            End With


            '19.08.15
            FncRtn = CalcGenZaiko(PI_SoukoCd, PI_HinCd, "", PI_NoukiMeisai, typDef_InputZaiko, PO_ErrMsg)

            ' -255 is passed straight back and 0 leads to the limit checks; any other code skips
            ' them, and the function returns 0.
            Select Case FncRtn
                Case -255
                    Return FncRtn
                Case 0
                    '20180305
                    Select Case gunyTANA_SUR_KBN
                        ' The global gunyTANA_SUR_KBN picks whether the limits are compared with
                        ' weight (JituJur) or with quantity (JituSur). Both branches use the same
                        ' SaiteiZai and SaidaiZai limits and format with m_sZaikoSurFormat.
                        Case FKDef.genmTanaSurKbn.Jur
                            '最新実在庫重量vs.最低・最大在庫重量
                            JituJurStr = Format(typDef_InputZaiko.JituJur, m_sZaikoSurFormat)
                            ' A limit of zero means that side is not checked. The minimum is
                            ' tested first. Example: JituJur 5 with SaiteiZai 10 returns 100, and
                            ' JituJur 12 with SaidaiZai 10 and SaiteiZai 0 returns 200.
                            If typDef_InputZaiko.SaiteiZai <> 0 Then
                                If typDef_InputZaiko.JituJur < typDef_InputZaiko.SaiteiZai Then
                                    ZaikoCheck = 100
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm _
                                                & " 、商品コード＝ " & PI_HinCd _
                                                & " の商品の最新実在庫重量が、" & vbCrLf _
                                                & "最低在庫を割り込んでいます。" & vbCrLf _
                                                & "（最新実在庫重量＝ " & JituJurStr & " ）"
                                    Exit Function
                                End If
                            End If

                            If typDef_InputZaiko.SaidaiZai <> 0 Then
                                If typDef_InputZaiko.JituJur > typDef_InputZaiko.SaidaiZai Then
                                    ZaikoCheck = 200
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm _
                                                & " 、商品コード＝ " & PI_HinCd _
                                                & " の商品の最新実在庫重量が、" & vbCrLf _
                                                & "最大在庫を超過しています。" & vbCrLf _
                                                & "（最新実在庫重量＝ " & JituJurStr & " ）"
                                    Exit Function
                                End If
                            End If
                        ' Every setting other than weight lands here and compares quantity, with
                        ' the same zero-means-unchecked rule and the same return codes as the
                        ' weight branch.
                        Case Else
                            '最新実在庫数量vs.最低・最大在庫数量
                            JituSurStr = Format(typDef_InputZaiko.JituSur, m_sZaikoSurFormat)
                            If typDef_InputZaiko.SaiteiZai <> 0 Then
                                If typDef_InputZaiko.JituSur < typDef_InputZaiko.SaiteiZai Then
                                    ZaikoCheck = 100
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm _
                                                & " 、商品コード＝ " & PI_HinCd _
                                                & " の商品の最新実在庫数量が、" & vbCrLf _
                                                & "最低在庫を割り込んでいます。" & vbCrLf _
                                                & "（最新実在庫数量＝ " & JituSurStr & " ）"
                                    Exit Function
                                End If
                            End If

                            If typDef_InputZaiko.SaidaiZai <> 0 Then
                                If typDef_InputZaiko.JituSur > typDef_InputZaiko.SaidaiZai Then
                                    ZaikoCheck = 200
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm _
                                                & " 、商品コード＝ " & PI_HinCd _
                                                & " の商品の最新実在庫数量が、" & vbCrLf _
                                                & "最大在庫を超過しています。" & vbCrLf _
                                                & "（最新実在庫数量＝ " & JituSurStr & " ）"
                                    Exit Function
                                End If
                            End If
                    End Select

            End Select


            '20180305
            Return 0

        Catch ex As Exception
            ' The message carries the exception text plus the type and method name taken from the
            ' current stack frame; the return value is left at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                                        & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '====================================================================================================
    '発注データ更新
    '====================================================================================================
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer, j As Integer
        Dim typHtuBd As CLS_D21_Htu.gtypHtuBd           'wkロジックファイル
        ' -255 stays the result if an exception is caught; 0 is set only after every step has
        ' finished.
        UpdateBdList = -255
        typHtuBd = New CLS_D21_Htu.gtypHtuBd

        Dim WkSyoriDen As String = ""

        '消費税行対応
        Dim TAG_GYO_NO As Integer = gunyTAX_LAST_LINE_NO

        Try

            PO_ErrMsg = ""

            Dim MAX_HMEI_SEQ As Integer         '明細SEQのMAX値

            ' 既存データがある場合はもとのseq
            If m_Mode = MyMode.Add_2 Or m_Mode = MyMode.JyuDoujiHtu Then
                ' New slips (Add_2 or JyuDoujiHtu) number their detail rows from 1. Otherwise
                ' numbering continues after the highest HMEI_SEQ of the slip as loaded in
                ' m_HtuOld, so existing rows keep their numbers.
                MAX_HMEI_SEQ = 0
            Else
                MAX_HMEI_SEQ = m_HtuOld.Max_HMEI_SEQ
            End If


            ' CalcDenpyoZei(True) runs first because the code below reads g_TotalByZeirit, the per
            ' tax code and rate totals with their residue HasuuZei and their IKKATUZEI.
            CalcDenpyoZei(True)

            ' Only these three tax modes fold the residue into a detail row. For each total, the
            ' residue goes to the first row not marked DelChk with the same KAZEI_CD and ZEIRIT,
            ' and Exit For ensures it is added once.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse _
                                                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti OrElse _
                                                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                If g_TotalByZeirit.Count > 0 Then

                    For i = 0 To g_TotalByZeirit.Count - 1

                        For j = 0 To m_HtuNew.Bd.Count - 1

                            ' 初期からあった行で、選択行になっていない・・という行を選択
                            If m_HtuNew.Bd(j).DelChk = False Then
                                typHtuBd = m_HtuNew.Bd(j)
                                If g_TotalByZeirit(i).KAZEI_CD = typHtuBd.KAZEI_CD AndAlso _
                                    g_TotalByZeirit(i).ZEIRIT = typHtuBd.ZEIRIT Then
                                    '帳合の場合は
                                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                        ' In DenUti mode the residue is moved from ZEIOFF into
                                        ' ZEI, so their sum is unchanged. Example: ZEIOFF 1000,
                                        ' ZEI 90 and HasuuZei 2 give ZEIOFF 998 and ZEI 92. In the
                                        ' other two modes only ZEI grows.
                                        typHtuBd.ZEIOFF -= g_TotalByZeirit(i).HasuuZei
                                        typHtuBd.ZEI += g_TotalByZeirit(i).HasuuZei

                                        typHtuBd.IKKATUZEI = g_TotalByZeirit(i).IKKATUZEI

                                    Else
                                        typHtuBd.ZEI += g_TotalByZeirit(i).HasuuZei
                                    End If
                                    m_HtuNew.Bd(j) = typHtuBd
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If

            End If

            ' Rows without a number yet (HMEI_SEQ 0) get the next free number in list order.
            ' Example: with MAX_HMEI_SEQ 5 and two such rows, they receive 6 and 7; rows marked
            ' DelChk are neither numbered nor counted.
            For j = 0 To m_HtuNew.Bd.Count - 1
                If m_HtuNew.Bd(j).DelChk = False Then
                    typHtuBd = m_HtuNew.Bd(j)
                    If typHtuBd.HMEI_SEQ = 0 Then
                        MAX_HMEI_SEQ += 1
                        typHtuBd.HMEI_SEQ = MAX_HMEI_SEQ
                    End If
                    m_HtuNew.Bd(j) = typHtuBd
                End If

            Next

            ' The slip class code written on tax rows depends on GENKAKE_FL: Cash and Mae each
            ' have their own code, and every other value uses a third.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    WkSyoriDen = "975"
                Case FKDef.genmGenKakeFl.Mae
                    WkSyoriDen = "985"
                Case Else
                    WkSyoriDen = "965"
            End Select


            ' Separate tax rows are built only for DenSoto and DenMeisaiSoto; for every other mode
            ' the Else branch marks all previously saved tax rows for deletion.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse _
                                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                '注文データ更新
                If g_TotalByZeirit.Count > 0 Then

                    '消費税行の更新
                    Dim aryTotalByZeiritTmp() As typTotalByZeirit
                    ' Totals are sorted by tax code and then rate so that tax rows get line
                    ' numbers in a fixed order. A row is built for each non-zero rate.
                    aryTotalByZeiritTmp = (From n In g_TotalByZeirit
                                          Order By n.KAZEI_CD, n.ZEIRIT).ToArray
                    For i = 0 To aryTotalByZeiritTmp.Count - 1
                        Dim IsCorresponder As Boolean = False
                        '消費税が０%以外を処理する
                        If aryTotalByZeiritTmp(i).ZEIRIT <> 0 Then

                            '同じ税区分・税率行が存在するか確認
                            For j = 0 To m_TaxLineOldData.Count - 1
                                ' Searches the previously saved tax rows for one with the same
                                ' code and rate; when one is found, typHtuBd keeps that row,
                                ' including its HMEI_SEQ, for the update branch below.
                                typHtuBd = m_TaxLineOldData(j)
                                If typHtuBd.KAZEI_CD = aryTotalByZeiritTmp(i).KAZEI_CD AndAlso _
                                   typHtuBd.ZEIRIT = aryTotalByZeiritTmp(i).ZEIRIT Then
                                    '同じ行あり
                                    IsCorresponder = True
                                    Exit For
                                End If
                            Next
                            FK07.FK07_GetKazeiIdx(m_KazeiSir, aryTotalByZeiritTmp(i).KAZEI_CD)

                            ' A matched old row is reused only when an existing slip is edited;
                            ' new slips always get a freshly built row.
                            If Not (m_Mode = MyMode.Add_2) And _
                                    Not (m_Mode = MyMode.JyuDoujiHtu) AndAlso _
                                    IsCorresponder = True Then

                                '既存行の更新
                                If i <> 0 Then
                                    ' Line numbers start at gunyTAX_LAST_LINE_NO for index 0 and
                                    ' add one for each later index of the sorted array. Example: a
                                    ' base of 50 with three rates gives 50, 51 and 52.
                                    TAG_GYO_NO += 1
                                End If

                                typHtuBd.LINE_NO = TAG_GYO_NO
                                typHtuBd.DENKU_CD = WkSyoriDen
                                typHtuBd.HIN_CD = gunyZEI_CD
                                typHtuBd.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI
                                typHtuBd.HIN_SYU_CD = m_sHinSyuCd_Zei                       '20171020
                                typHtuBd.KAZEI_CD = aryTotalByZeiritTmp(i).KAZEI_CD
                                typHtuBd.ZEIRIT = aryTotalByZeiritTmp(i).ZEIRIT
                                typHtuBd.IKKATUZEI = aryTotalByZeiritTmp(i).IKKATUZEI       '20211112
                                typHtuBd.INPMAN = gstrInpMan

                                ' In Delete_2 mode a reused tax row is marked for deletion instead
                                ' of update.
                                If m_Mode = MyMode.Delete_2 Then
                                    typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Del
                                Else
                                    typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Upd
                                End If

                            Else

                                '新規行の更新
                                typHtuBd.Initialize()
                                ' A new tax row discards whatever typHtuBd held and takes the next
                                ' HMEI_SEQ after the detail rows numbered above.
                                MAX_HMEI_SEQ += 1
                                If i <> 0 Then
                                    TAG_GYO_NO += 1
                                End If

                                typHtuBd.HMEI_SEQ = MAX_HMEI_SEQ
                                typHtuBd.LINE_NO = TAG_GYO_NO
                                typHtuBd.DENKU_CD = WkSyoriDen
                                typHtuBd.HIN_CD = gunyZEI_CD
                                typHtuBd.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI
                                typHtuBd.HIN_SYU_CD = m_sHinSyuCd_Zei                       '20171020
                                typHtuBd.KAZEI_CD = aryTotalByZeiritTmp(i).KAZEI_CD
                                typHtuBd.ZEIRIT = aryTotalByZeiritTmp(i).ZEIRIT
                                typHtuBd.IKKATUZEI = aryTotalByZeiritTmp(i).IKKATUZEI       '20211112
                                typHtuBd.INPMAN = gstrInpMan

                                ' In Delete_2 mode a new tax row is marked Skip, so nothing is
                                ' inserted for a slip that is being deleted.
                                If m_Mode = MyMode.Delete_2 Then
                                    typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Skip
                                Else
                                    typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
                                End If

                            End If

                            ' Reused and new tax rows are both appended to Bd, which is how the
                            ' next pass finds reused rows by HMEI_SEQ.
                            m_HtuNew.Bd.Add(typHtuBd)

                        End If

                    Next 'i

                End If

                '消費税行が削除された場合、追加処理は行わず終了時に削除処理が実行される
                For i = 0 To m_TaxLineOldData.Count - 1
                    Dim IsNotClones As Boolean = True

                    ' Any old tax row whose HMEI_SEQ no longer appears in Bd, for example because
                    ' its rate dropped out of the totals, is appended with a Del instruction so
                    ' that the save removes it.
                    typHtuBd = m_TaxLineOldData(i)
                    For j = 0 To m_HtuNew.Bd.Count - 1
                        If typHtuBd.HMEI_SEQ = m_HtuNew.Bd(j).HMEI_SEQ Then
                            IsNotClones = False
                            Exit For
                        End If
                    Next

                    '今回の更新時には存在しない場合
                    If IsNotClones = True Then
                        typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Del

                        m_HtuNew.Bd.Add(typHtuBd)

                    End If

                Next

            Else
                ' When the tax mode has no separate tax rows, every row saved earlier is appended
                ' with Del; new slips have no old rows and are skipped.
                If (Not (m_Mode = MyMode.Add_2 OrElse _
                         m_Mode = MyMode.JyuDoujiHtu)) AndAlso _
                        m_TaxLineOldData.Count > 0 Then

                    For i = 0 To m_TaxLineOldData.Count - 1

                        typHtuBd = m_TaxLineOldData(i)
                        typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Del
                        m_HtuNew.Bd.Add(typHtuBd)

                    Next
                End If

            End If



            UpdateBdList = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                                        & vbCrLf & st.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' Runs on the worker thread. TaskType in m_BgKousin chooses insert, update, joint insert or
    ''' delete, and the result, the messages and the auto-close flag are written back for the
    ''' completion handler.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As Object _
                                , ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim FncRtn As Integer

        With m_BgKousin
            Select Case .TaskType

                Case bgKousinType.DataInsert
                    ' The insert fills ErrMsg, DenNoMsg and SaiWrnMsg of m_BgKousin through its
                    ' arguments. Codes -150 and -100 both become the Warikomi result, and any
                    ' other non-zero code becomes an error.
                    FncRtn = m_clsHtu.InsertOneDenpyo(m_HtuNew _
                                        , .MntYmd _
                                        , True _
                                        , .ErrMsg _
                                        , .DenNoMsg _
                                        , .SaiWrnMsg)

                    Select Case FncRtn
                        Case -150, -100 '20170926
                            .Result = bgKousinResult.Warikomi
                        Case 0
                            .Result = bgKousinResult.Ok
                            '20230822 モーダレス
                            If g_Settei.Kinou_ItemValue(1) = True Then
                                .DenNoMsg = "発注No[" & m_HtuNew.HTU_NO & "]で登録しました。"
                            Else
                                .DenNoMsg = ""
                            End If
                        Case Else
                            .Result = bgKousinResult.Err
                    End Select

                Case bgKousinType.DataUpdate
                    FncRtn = m_clsHtu.UpdateOneDenpyo(m_HtuNew _
                                        , .MntYmd _
                                        , True _
                                        , .ErrMsg)

                    Select Case FncRtn
                        Case -150, -100 '20170926
                            .Result = bgKousinResult.Warikomi
                            ' In QuickEditWithAutoUnload mode the form is flagged to close after
                            ' both the Warikomi and the OK outcome, but not after an error.
                            If m_Mode = MyMode.QuickEditWithAutoUnload Then
                                m_bAutoUnload = True
                            End If
                        Case 0
                            .Result = bgKousinResult.Ok
                            If m_Mode = MyMode.QuickEditWithAutoUnload Then
                                m_bAutoUnload = True
                            End If
                        Case Else
                            .Result = bgKousinResult.Err
                    End Select

                    '20170926 追加票↓
                Case bgKousinType.DataInsert_JyuDoujiHtu
                    ' The joint insert flags auto-close on Warikomi or OK. On Warikomi it also
                    ' adds guidance to ErrMsg on entering this supplier's order later from the
                    ' menu.
                    FncRtn = m_clsHtu.InsertOneDenpyo(m_HtuNew _
                                        , .MntYmd _
                                        , True _
                                        , .ErrMsg _
                                        , .DenNoMsg _
                                        , .SaiWrnMsg)

                    Select Case FncRtn
                        Case -150, -100 '20170926
                            .Result = bgKousinResult.Warikomi
                            m_bAutoUnload = True
                            .ErrMsg &= vbCrLf & vbCrLf & _
                                            "この仕入先に対する発注入力を行うには、" & vbCrLf & _
                                            "受注入力画面の終了後に、メニューから発注入力を開き、" & vbCrLf & _
                                            "発注入力の新規登録で、受注Noと仕入先コードを入力して下さい。"

                        Case 0
                            .Result = bgKousinResult.Ok
                            m_bAutoUnload = True

                        Case Else
                            .Result = bgKousinResult.Err
                    End Select
                    '20170926 追加票↑

                Case bgKousinType.DataDelete
                    ' Delete works on m_HtuOld, the slip as loaded, not on the edited m_HtuNew.
                    FncRtn = m_clsHtu.DeleteOneDenpyo(m_HtuOld _
                                        , .MntYmd _
                                        , True _
                                        , .ErrMsg)

                    Select Case FncRtn
                        Case -150, -100 '20170926
                            .Result = bgKousinResult.Warikomi
                            If m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                                m_bAutoUnload = True
                            End If
                        Case 0
                            .Result = bgKousinResult.Ok
                            If m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                                m_bAutoUnload = True
                            End If
                        Case Else
                            .Result = bgKousinResult.Err
                    End Select
            End Select

        End With

        '20240806 追加.(報告書DBフラグ（オプション違い）)
        If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then

            If m_BgKousin.Result = bgKousinResult.Ok Then

                Dim Ret As Integer = 0
                Dim wTDWEB_REPORT As New gtypWRUploadData

                wTDWEB_REPORT.initialize()
                wTDWEB_REPORT.TKbn = "in"
                wTDWEB_REPORT.DataNo = m_HtuNew.HDATA_NO    '20210223
                wTDWEB_REPORT.DenNo = m_HtuNew.HTU_NO
                wTDWEB_REPORT.DenYmd = m_HtuNew.DEN_YMD
                wTDWEB_REPORT.TorihikiskCd = m_HtuNew.SIRSK_CD
                wTDWEB_REPORT.TorihikiskNm1 = m_Sirsk.NM1
                wTDWEB_REPORT.TorihikiskNm2 = m_Sirsk.NM2
                ' Controls belong to the UI thread, so the file path and the upload check box are
                ' read through Invoke.
                wTDWEB_REPORT.FilePath = CStr(Me.Invoke(New Func(Of String)(Function() lblFilePath.Text.Trim())))
                '2021/3/9 pg_id,pg_nmの取得元をtbl_Pg_infoテーマから取得するよう変更
                wTDWEB_REPORT.PgId = m_PgTableInfo.PG_ID
                wTDWEB_REPORT.PgNm = m_PgTableInfo.PG_NM
                wTDWEB_REPORT.Inpman = gstrInpMan
                Dim bDenchoUpload As Boolean = CBool(Me.Invoke(New Func(Of Boolean)(Function() chkDenchoUpload.Checked)))
                Select Case m_BgKousin.TaskType
                    Case bgKousinType.DataInsert, bgKousinType.DataInsert_JyuDoujiHtu
                        If bDenchoUpload Then
                            With m_HtuNew
                                ' The total sums ZEIOFF plus IKKATUZEI over rows that are neither
                                ' marked Del nor flagged DelChk. Example: rows of 1000+80 and
                                ' 500+40 give GokeiKin 1620.
                                For Idx As Integer = 0 To .Bd.Count - 1

                                    If .Bd(Idx).KousinSiji <> CLS_D21_Htu.enmKouSiji.Del AndAlso
                                       .Bd(Idx).DelChk <> True Then
                                        '合計金額に加算
                                        wTDWEB_REPORT.GokeiKin += (.Bd(Idx).ZEIOFF + .Bd(Idx).IKKATUZEI)
                                    End If
                                Next
                            End With
                            SubWRUpdateDencho(wTDWEB_REPORT, True, Ret)
                        End If

                    Case bgKousinType.DataUpdate
                        ' On update, a changed file with the box unchecked, or a cleared file,
                        ' calls SubWRUpdateDencho with False. Otherwise a checked box resends with
                        ' the recomputed total, and an unchecked box with an unchanged file sends
                        ' nothing.
                        If (m_WRFileChangeFl = True AndAlso bDenchoUpload = False) OrElse
                            m_WRFileClearFl = True Then
                            SubWRUpdateDencho(wTDWEB_REPORT, False, Ret)

                        Else
                            If bDenchoUpload Then
                                With m_HtuNew
                                    For Idx As Integer = 0 To .Bd.Count - 1

                                        If .Bd(Idx).KousinSiji <> CLS_D21_Htu.enmKouSiji.Del AndAlso
                                           .Bd(Idx).DelChk <> True Then
                                            '合計金額に加算
                                            wTDWEB_REPORT.GokeiKin += (.Bd(Idx).ZEIOFF + .Bd(Idx).IKKATUZEI)
                                        End If
                                    Next
                                End With
                                SubWRUpdateDencho(wTDWEB_REPORT, True, Ret)
                            End If
                        End If

                    ' Delete always calls with False and without a total.
                    Case bgKousinType.DataDelete
                        SubWRUpdateDencho(wTDWEB_REPORT, False, Ret)
                End Select
                ' Ret, set through SubWRUpdateDencho, selects one of three notices shown on the UI
                ' thread; any other value shows nothing.
                Me.Invoke(New Action(
                    Sub()
                        Select Case Ret
                            Case 1
                                System.Windows.Forms.MessageBox.Show(Me, "電子帳簿をアップロードしました",
                                                 C_GAMEN_NAME,
                                                 System.Windows.Forms.MessageBoxButtons.OK,
                                                 System.Windows.Forms.MessageBoxIcon.Exclamation)
                            Case 2
                                System.Windows.Forms.MessageBox.Show(Me, "公開済みの電子帳簿を無効にしました",
                                                 C_GAMEN_NAME,
                                                 System.Windows.Forms.MessageBoxButtons.OK,
                                                 System.Windows.Forms.MessageBoxIcon.Exclamation)
                            Case 3
                                System.Windows.Forms.MessageBox.Show(Me, "電子帳簿を削除しました",
                                                 C_GAMEN_NAME,
                                                 System.Windows.Forms.MessageBoxButtons.OK,
                                                 System.Windows.Forms.MessageBoxIcon.Exclamation)
                        End Select
                    End Sub))
            End If
        End If
    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object _
                                        , ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object _
                                        , ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        ' An exception escaping DoWork arrives in e.Error, and its message is appended to any
        ' ErrMsg the worker already set, with a blank line between them.
        If e.Error IsNot Nothing Then
            If m_BgKousin.ErrMsg <> "" Then
                m_BgKousin.ErrMsg &= vbCrLf & vbCrLf
            End If
            m_BgKousin.ErrMsg &= e.Error.Message
        End If
        RaiseEvent_AfterBgwKousin()

    End Sub

    ''' <summary>
    ''' Shows SaiWrnMsg and DenNoMsg first. On OK it calls Sokuden_NoWait when m_nSokudenType is not
    ''' None; otherwise it makes sure a generic error text is set. Finally it hands over to
    ''' SubAfterKousinBtn.
    ''' </summary>
    Private Sub FRM_D21_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Dim ErrMsg As String = ""
        Dim UnLoadFl As Boolean = False

        Try
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, _
                                    C_GAMEN_NAME,
                                    System.Windows.Forms.MessageBoxButtons.OK, _
                                    System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, _
                                    C_GAMEN_NAME,
                                    System.Windows.Forms.MessageBoxButtons.OK, _
                                    System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If


            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok


                    '速伝起動
                    If m_nSokudenType <> enmSokudenType.None Then
                        Sokuden_NoWait()
                    End If


                Case Else
                    If m_BgKousin.ErrMsg = "" Then
                        m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                                        & vbCrLf & st.GetMethod().Name
        Finally
            ' Errors from this handler are appended to m_BgKick_WithWait.ErrMsg, not to
            ' m_BgKousin.
            If ErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= ErrMsg
            End If
            ' UnLoadFl is never changed in this handler, so SubAfterKousinBtn runs after every
            ' pass, including after an exception.
            If UnLoadFl = False Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the target program is not open, or once the user has closed it and clicked
    ''' OK. Returns -255 when it is open and PI_SyoriNm is empty, when the user cancels, when it
    ''' cannot be brought to the front, on any other check result, and on an exception.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String _
                            , ByVal PI_TargetPgNm As String _
                            , ByVal PI_SyoriNm As String _
                            , ByRef PO_ErrMsg As String) As Integer

        Dim FncRtn As Integer
        Dim TargetFId As System.IntPtr

        CheckHyojiPG = -255
        Try

            PO_ErrMsg = ""

GetRetrySiir:
            ' 15 means the target is already shown, so it is brought to the front. With PI_SyoriNm
            ' set the user is asked to close it; OK jumps back to GetRetrySiir and checks again,
            ' so the loop repeats until the program is closed or the user cancels.
            FncRtn = FK01_FncCheckHyojiPG(PI_TargetPgId, TargetFId, PO_ErrMsg)
            Select Case FncRtn
                Case 0
                Case 15          '既に画面表示中
                    If FK01_FncToTopGamen(TargetFId, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                    If PI_SyoriNm = "" Then
                        'PI_SyoriNmが無い場合（終了処理ではない場合）はここでメッセージを出して終了
                        MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", _
                                        C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Exclamation)
                        'アクティベイトして終了
                        Exit Function
                    Else
                        'PI_SyoriNmがある場合（終了処理の場合は、メッセージ出してキャンセルの場合は処理終了。OKの場合は閉じて終了処理続行）
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & _
                                        "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                           PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", _
                                           C_GAMEN_NAME, _
                                           MessageBoxButtons.OKCancel, _
                                           MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                            Exit Function
                        Else
                            GoTo GetRetrySiir
                        End If
                    End If
                Case Else      '19   タイムアウト
                    Exit Function
            End Select


            CheckHyojiPG = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                                        & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Starts the program named in m_BgKick_WithWait and blocks this worker until it exits.
    ''' IsKickOk is True only while the program runs, and both flags are reset once it ends.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As System.Object _
                                      , ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork
        Dim ErrMsg As String = ""

        Try
            Dim CmdLine As String = m_BgKick_WithWait.ExeCmdLine
            Using proc As System.Diagnostics.Process =
                    System.Diagnostics.Process.Start(m_BgKick_WithWait.ExeFullPath, CmdLine)
                m_BgKick_WithWait.IsKickOk = True

                proc.WaitForExit()
                m_BgKick_WithWait.IsKickOk = False

                m_BgKick_WithWait.IsEntryOk = False
            End Using


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                                        & vbCrLf & st.GetMethod().Name

        Finally
            ' A failure to start or wait is appended to ErrMsg after any earlier message, with a
            ' blank line between them.
            If ErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= ErrMsg
            End If

        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As System.Object _
                                               , ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' RaiseEvent_AfterBgwKick lets the form continue once the started program has exited or
    ''' failed.
    ''' </summary>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As System.Object _
                                                  , ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

End Class
