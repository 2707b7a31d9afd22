' Two helpers of FRM_D31_001 fill the m_SirNew record set. ReadSpdToList_IkkatuZei walks the
' spd1_Main grid block by block and matches each block to a loaded record in m_SirOld.Bd by
' MEI_SEQ. It copies the editable columns onto that record, flags it Upd and appends it to
' m_SirNew.Bd. SetYoteiData_Tudo sets AutoMake_KesaiYoteiData to ReMake or DeleteOnly; for ReMake
' it sums the per-rate totals in MDL_Main.g_TotalByZeirit and picks the m_clsKaisyu master row
' that covers that total. Both return 0 on success and -255 otherwise, with the reason in
' PO_ErrMsg.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.WindowsAzure.Storage.Table

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001
    '明細一覧格納クラス

    '**************************************************************
    '*　機能　　　：対象データを取得する(画面情報は取得しません)
    '*　引数　　　：
    '*　戻り値　：0      = 正常
    '*　　　　　　：0以外= エラー
    '*　備考　　　：
    '**************************************************************
    Private Function ReadSpdToList_IkkatuZei(ByRef PO_ErrMsg As String) As Integer  '2009.06.25 char→string
        ' Preset to -255 so that every Exit Function and the Catch path report failure; only the
        ' final assignment sets 0.
        ReadSpdToList_IkkatuZei = -255

        Dim iRowCnt As Integer
        Dim i As Integer
        Dim DataSEQ As Integer
        Dim ListIdx As Integer

        Dim JRec As CLS_D31_Sir.gtypSirBd
        JRec = New CLS_D31_Sir.gtypSirBd

        Try
            PO_ErrMsg = ""

            m_SirNew.Bd.Clear()

            ' This is the last row index; when RowAdd is permitted, the final DanSuu rows are left
            ' out of the read.
            iRowCnt = spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd Then
                iRowCnt = iRowCnt - m_SpdInfo.DanSuu
            End If


            '*タイトル部以降の行をすべて読む
            With Me.m_SpdInfo
                ' Each record spans DanSuu grid rows, and Fld(...).Dan is the row offset within
                ' the block. Example: RowCount 9, DanSuu 3, RowAdd on gives iRowCnt = 8 - 3 = 5
                ' and an upper bound of 5 - 3 + 1 = 3, so i takes 0 and 3 and rows 6 to 8 are
                ' skipped.
                For i = 0 To (iRowCnt - .DanSuu + 1) Step .DanSuu

                    '明細SEQ が空行となる場合を排除
                    With .Fld(fldId.MEI_SEQ)
                        DataSEQ = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                    End With

                    ' A zero MEI_SEQ aborts the whole read rather than skipping the row.
                    If DataSEQ = 0 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf & _
                                    "明細SEQ＝0のデータが検出されました。"

                        Exit Function
                    End If

                    '読込時のリストと同じ明細SEQ で照合
                    ListIdx = -1
                    ' The first match wins. If the grid repeats a MEI_SEQ, the same loaded record is
                    ' added twice.
                    For j As Integer = 0 To m_SirOld.Bd.Count - 1 Step 1
                        If m_SirOld.Bd(j).MEI_SEQ = DataSEQ Then
                            ListIdx = j
                            Exit For
                        End If
                    Next

                    If ListIdx = -1 Then
                        'レアケース…
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf & _
                                    "明細SEQ＝" & DataSEQ & "のデータが読み込み時のリスト内に見つかりません。"

                        Exit Function
                    End If

                    ' The loaded record supplies every field that is not read back from the grid
                    ' below.
                    JRec = m_SirOld.Bd(ListIdx)

                    '******************************************
                    '*必要な項目だけを更新リストに設定
                    '1 ##########品名
                    With .Fld(fldId.HIN_NM1)
                        JRec.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With

                    With .Fld(fldId.KIKAKU)
                        JRec.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With


                    ' The single ZEI column feeds MIHA_IKKATUZEI when DENKU_CD is "997" and
                    ' KAIK_IKKATUZEI for any other code; the other field keeps its loaded value.
                    With .Fld(fldId.ZEI)
                        Select Case JRec.DENKU_CD
                            Case "997"
                                JRec.MIHA_IKKATUZEI = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                            Case Else
                                JRec.KAIK_IKKATUZEI = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                        End Select
                    End With

                    With .Fld(fldId.ZEIRIT)
                        JRec.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                    End With

                    With .Fld(fldId.KAZEI_CD)
                        JRec.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With

                    With .Fld(fldId.BIKOU)
                        JRec.BIKOU = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With

                    With .Fld(fldId.BIKOU2)
                        JRec.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                    End With

                    '2 ##########チェック
                    With .Fld(fldId.CHECK_MK)
                        ' The check box is stored as 1 when checked and 0 otherwise.
                        If SpdComm.GetCellValue_Boolean(spd1_Main, i + .Dan, .Retu) Then
                            JRec.CHECK_MK = 1
                        Else
                            JRec.CHECK_MK = 0
                        End If
                    End With

                    ' ZEI is zeroed, the input user is taken from FK01.gstrInpMan and CNTER is set
                    ' to -1 on every record, whatever was loaded.
                    JRec.ZEI = 0

                    JRec.INPMAN = FK01.gstrInpMan
                    JRec.CNTER = -1

                    ' Every appended record is flagged Upd.
                    JRec.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd
                    '更新指示
                    m_SirNew.Bd.Add(JRec)

                Next

            End With

            ReadSpdToList_IkkatuZei = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so its declaring type and name follow
            ' the exception text in the message.
            Dim clst As New System.Diagnostics.StackTrace
            With clst.GetFrame(0)
                PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                            & .GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                            & .GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Resets the schedule totals and KaisyuMstRec, then sets either ReMake, with a master row
    ''' chosen by total amount, or DeleteOnly.
    ''' </summary>
    Private Function SetYoteiData_Tudo(ByRef PO_ErrMsg As String) As Integer
        SetYoteiData_Tudo = -255

        Try
            PO_ErrMsg = ""

            With m_SirNew
                .GokeiKin_for_KesaiYoteiData = 0
                .UtiKaikKin_for_KesaiYoteiData = 0
                .UtiMihaKin_for_KesaiYoteiData = 0
                .KaisyuMstRec.Initialize()
            End With

            ' ReMake applies only when all three hold: GENKAKE_FL is Kake, the m_Sirsk SIME_TYPE
            ' is Tudo and KEIJO_FL is Sumi. Any other combination goes to DeleteOnly.
            If m_SirNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso _
               m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso _
               m_SirNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                Dim iRtn As Integer

                With Me.m_SirNew
                    .AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                    ' With DenUti, the KIN amounts are summed as they stand; otherwise each rate's
                    ' IKKATUZEI amounts are added too. Example: two rates with KIN 1000 and 2000
                    ' and IKKATUZEI 100 and 160 give 3000 under DenUti and 3260 otherwise.
                    If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        '内税額を表示する設定の場合


                        For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1 Step 1
                            .GokeiKin_for_KesaiYoteiData += MDL_Main.g_TotalByZeirit(i).KIN
                            .UtiKaikKin_for_KesaiYoteiData += MDL_Main.g_TotalByZeirit(i).Kake_KIN
                            .UtiMihaKin_for_KesaiYoteiData += MDL_Main.g_TotalByZeirit(i).Syokeihi_KIN
                        Next

                        '合計金額をもとに回収方法を決定する 20200330
                    Else
                        For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1 Step 1
                            .GokeiKin_for_KesaiYoteiData += MDL_Main.g_TotalByZeirit(i).KIN + MDL_Main.g_TotalByZeirit(i).IKKATUZEI
                            .UtiKaikKin_for_KesaiYoteiData += MDL_Main.g_TotalByZeirit(i).Kake_KIN + MDL_Main.g_TotalByZeirit(i).Kake_IKKATUZEI
                            .UtiMihaKin_for_KesaiYoteiData += MDL_Main.g_TotalByZeirit(i).Syokeihi_KIN + MDL_Main.g_TotalByZeirit(i).Syokeihi_IKKATUZEI
                        Next

                    End If

                    '*回収マスタレコードのデータが取得できていることが前提ですのでご注意下さい。
                    .KaisyuMstRec.Initialize()

                    ' The lookup keys on m_sKaisyuCd and GokeiKin_for_KesaiYoteiData, so the
                    ' totals must be summed first. PO_ErrMsg is passed through, so whatever the
                    ' call leaves in it is what the caller sees.
                    iRtn = m_clsKaisyu.GetOneKaisyu(m_sKaisyuCd, _
                                                    m_SirNew.GokeiKin_for_KesaiYoteiData, _
                                                    m_SirNew.KaisyuMstRec, PO_ErrMsg)
                    ' A return of 15 means no master row covers this total and gets a specific
                    ' message; any other nonzero return exits with -255. In both cases
                    ' AutoMake_KesaiYoteiData is already ReMake.
                    If iRtn = 0 Then
                        '正常にマスタを取得できた
                    ElseIf iRtn = 15 Then
                        '合計額により該当する回収方法マスタデータが取得できなかった場合
                        PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                                    "都度締切の決済予定データを作成できません。" & vbCrLf & _
                                    "（回収方法コード[" & m_sKaisyuCd & "]　" & _
                                    "対象金額[" & m_SirNew.GokeiKin_for_KesaiYoteiData & "]）" & vbCrLf & _
                                    vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                                            "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                                            "範囲内になるデータが登録されているか確認して下さい。"
                        Exit Function
                    Else
                        Exit Function
                    End If
                    'With文の終了
                End With

            Else
                ' DeleteOnly leaves the three totals at zero and KaisyuMstRec freshly initialized.
                m_SirNew.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
            End If
            SetYoteiData_Tudo = 0

        Catch ex As Exception
            ' Builds the same stack-frame message as ReadSpdToList_IkkatuZei, naming this method.
            Dim clsMt As New System.Diagnostics.StackTrace
            With clsMt.GetFrame(0)
                PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                            & .GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                            & .GetMethod.Name
            End With
        End Try

    End Function
End Class
