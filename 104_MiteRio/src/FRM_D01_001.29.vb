' Turns the rows of the spread sheet spd1_Main into a fresh list of detail records in m_MitNew.Bd,
' each built from DanSuu consecutive rows. Each record is matched by its MMEI_SEQ against
' m_MitOld.Bd so that edited rows start from their loaded record, while rows with no sequence
' start from an initialized one. Each record also gets an update instruction (Add, Upd, Del or
' Skip) from its sequence and delete checkbox. Cell positions come from m_SpdInfo.Fld, which gives
' each field a row offset within its block (Dan) and a column (Retu).
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '▽35 20200525 画面構成変更に伴ない、パネルの高さに合わせてスプレッドシートを拡張

    'スプレッド基本情報

    ''' <summary>スプレッドシートの内容をリストにコピー</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>正常終了[0] / 異常終了[-255]</returns>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        Dim Dan As Integer
        Dim MaxRow As Integer

        Dim iOut As Integer
        Dim iOldSeq As Integer
        Dim iOldPosi As Integer

        Dim BD As CLS_D01_Mit.gtypMitBd


        Try
            ' The failure code is set first, so any exit before the last step, whether from the
            ' lookup error or the Catch, returns -255 and only a full pass returns 0.
            ReadSpdToList = -255
            PO_ErrMsg = ""

            ' The new list is emptied before reading, so records from an earlier call never pile
            ' up. On an early exit it keeps only the records read before the failure.
            m_MitNew.Bd.Clear()

            ' When rows may be added, the last DanSuu rows form the blank entry block and are left
            ' out. For example, with DanSuu=2, 6 rows and RowAdd on, MaxRow=3 and Dan runs 0 and
            ' 2, skipping rows 4–5. With RowAdd off, Dan runs 0, 2 and 4.
            MaxRow = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                MaxRow -= m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' Dan is the first row of each record's block. The upper bound MaxRow-DanSuu+1
                ' keeps a whole block inside the counted rows, so a trailing partial block is
                ' never read.
                For Dan = 0 To MaxRow - .DanSuu + 1 Step .DanSuu
                    '●シリアルNoチェック
                    iOldSeq = SpdComm.GetCellValue_Integer(Me.spd1_Main, Dan + .Fld(fldId.MMEI_SEQ).Dan, .Fld(fldId.MMEI_SEQ).Retu)
                    ' A sequence of 0 marks a row entered on screen and not yet saved, so it
                    ' starts from an initialized record instead of a loaded one.
                    If iOldSeq = 0 Then
                        BD.Initialize()
                    Else
                        ' The old list is searched linearly and the first record with a matching
                        ' MMEI_SEQ wins. A sequence that is not found aborts the whole read with a
                        ' message naming that sequence.
                        iOldPosi = -1
                        For iOut = 0 To m_MitOld.Bd.Count - 1
                            If m_MitOld.Bd(iOut).MMEI_SEQ = iOldSeq Then
                                iOldPosi = iOut
                                Exit For
                            End If
                        Next

                        If iOldPosi = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" + vbCrLf + _
                                        "明細SEQ＝" & CStr(iOldSeq) & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Function
                        End If

                        ' An existing row starts from its loaded record, so fields this method
                        ' does not read, or reads only under a setting, keep their loaded values.
                        BD = m_MitOld.Bd(iOldPosi)
                    End If

                    '●削除チェックボックス
                    BD.DelChk = SpdComm.GetCellValue_Boolean(Me.spd1_Main, Dan + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    '●行番号(シーケンスでない連番)
                    With Me.spd1_Main.RowHeader.Cells(Dan, 0)
                        ' The line number is taken from the row header of the block's first row.
                        ' Any header value that is not numeric becomes 0.
                        If IsNumeric(.Value) Then
                            BD.LINE_NO = CInt(.Value)
                        Else
                            BD.LINE_NO = 0
                        End If
                    End With

                    '●伝区
                    BD.DENKU_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    BD.DENKU_RM = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu)

                    ' The loss flag only applies to slips coded C10, C12 or C13. There the
                    ' checkbox chooses Sittyu or NotSittyu, and every other code gets Taisyogai
                    ' whatever the cell holds.
                    Select Case BD.DENKU_CD
                        Case "C10", "C12", "C13"
                            If SpdComm.GetCellValue_Boolean(Me.spd1_Main, Dan + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu) = True Then
                                BD.LOSS_FL = FKDef.genmMitLossFl.Sittyu
                            Else
                                BD.LOSS_FL = FKDef.genmMitLossFl.NotSittyu
                            End If
                        Case Else
                            BD.LOSS_FL = FKDef.genmMitLossFl.Taisyogai
                    End Select

                    ' The order-done flag follows the same three codes: checked gives JyutyuZumi,
                    ' unchecked gives MitumoriZan, and any other code gives Taisyogai.
                    Select Case BD.DENKU_CD
                        Case "C10", "C12", "C13"
                            If SpdComm.GetCellValue_Boolean(Me.spd1_Main, Dan + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu) = True Then
                                BD.JYU_SUMI_FL = FKDef.genmJyuSumiFl.JyutyuZumi
                            Else
                                BD.JYU_SUMI_FL = FKDef.genmJyuSumiFl.MitumoriZan
                            End If
                        Case Else
                            BD.JYU_SUMI_FL = FKDef.genmJyuSumiFl.Taisyogai
                    End Select

                    '商品コード
                    BD.HIN_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    BD.HIN_NM1 = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                    BD.KIKAKU = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)
                    '▽14 20170626 出荷数量項目ワークにセット時の型誤りを修正
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        ' Pack and case quantities are read only when the pack/case setting is
                        ' Ari. Otherwise an existing row keeps its loaded values and a new row
                        ' keeps its initialized ones.
                        BD.IRI_SUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)
                        BD.CASE_SUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)
                    End If
                    '▲14
                    BD.G_TANKA_FL = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu)
                    BD.TANKA_FL = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.TANKA_FL).Dan, .Fld(fldId.TANKA_FL).Retu)
                    BD.HIN_SYU_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                    BD.HIN_SYU_BNR = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, Dan + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu), FKDef.genmHinSyuBnr)
                    BD.JUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                    BD.SUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                    BD.TANI_NM = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu)
                    BD.GENTANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                    BD.GEN_ZEIOFF = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.GEN_ZEIOFF).Dan, .Fld(fldId.GEN_ZEIOFF).Retu)
                    BD.TANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                    BD.KIN = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    BD.GAI_TANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu)
                    BD.GAI_KIN = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu)
                    ' Warehouse code, name and its business code are read only when warehouses are
                    ' enabled, with the same carry-over rule as above.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        BD.SOUKO_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                        BD.SOUKO_RM = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu)
                        BD.Sou_JIGYOU_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.Sou_JIGYOU_CD).Dan, .Fld(fldId.Sou_JIGYOU_CD).Retu)
                    End If

                    BD.SIRSK_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu)
                    BD.SIRSK_RM = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu)
                    BD.BIKOU = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)
                    '▽12 20170623 備考2も項目としてサポート
                    BD.BIKOU2 = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu)
                    '▲12
                    BD.KAZEI_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    BD.KAZEI_RM = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu)
                    ' The check mark is stored as the integer 1 when the box is ticked and 0
                    ' otherwise.
                    If SpdComm.GetCellValue_Boolean(Me.spd1_Main, Dan + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) = True Then
                        BD.CHECK_MK = 1
                    Else
                        BD.CHECK_MK = 0
                    End If
                    BD.ZEIRIT = SpdComm.GetCellValue_Integer(Me.spd1_Main, Dan + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    BD.ZEIOFF = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)
                    BD.ZEI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu)
                    ' The bulk tax on each detail is reset to zero on every read, not taken from
                    ' the sheet or the loaded record.
                    BD.IKKATUZEI = Decimal.Zero

                    BD.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(Me.spd1_Main, Dan + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu)
                    BD.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                    BD.Hin_HIRI_SUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.Hin_HIRI_SUR).Dan, .Fld(fldId.Hin_HIRI_SUR).Retu)
                    BD.Hin_ZAIKO_YOUHI = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, Dan + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu), FKDef.genmZaikoYouhi)
                    BD.Hin_GENKA_HOU = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, Dan + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu), FKDef.genmGenkaHou)
                    BD.Hin_HGEN_TNK_NUKI = SpdComm.GetCellValue_Decimal(Me.spd1_Main, Dan + .Fld(fldId.Hin_HGEN_TNK_NUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI).Retu)

                    ' The unit value on the detail is set from the item's own unit value just
                    ' read, so any earlier value on a loaded record is overwritten.
                    BD.TANI_JUR = BD.Hin_TANI_JUR

                    ' The input user is set to the current global user on every record, including
                    ' ones that were only loaded and not changed.
                    BD.INPMAN = FK01.gstrInpMan

                    ' The counter is set to -1 on every record read from the sheet.
                    BD.CNTER = -1

                    ' A new row that is ticked for deletion is skipped, since it was never stored.
                    ' A new unticked row is added, a loaded ticked row is deleted, and any other
                    ' loaded row is updated.
                    If iOldSeq = 0 Then
                        If BD.DelChk = True Then
                            BD.KousinSiji = CLS_D01_Mit.enmKouSiji.Skip
                        Else
                            BD.KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                        End If
                    Else
                        If BD.DelChk = True Then
                            BD.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                        Else
                            BD.KousinSiji = CLS_D01_Mit.enmKouSiji.Upd
                        End If
                    End If

                    ' Records are appended in sheet order, one per block, including skipped and
                    ' deleted ones, so later steps must act on KousinSiji and not on list
                    ' membership.
                    m_MitNew.Bd.Add(BD)
                Next
            End With

            ReadSpdToList = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with the declaring
            ' type and method name after the exception text. The return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function
End Class
