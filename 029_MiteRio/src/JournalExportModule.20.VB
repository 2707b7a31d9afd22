Option Strict Off
Option Explicit On

Partial Module JournalExportModule

#Region "変数定義"

#End Region

#Region "弥生会計仕訳ワークを読込む"
    Private Function ReadWkData_Sha_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, _
                                             ByRef PO_ErrMsg As String, _
                                             Optional ByVal PI_MiharaiKariKmk As String = "", Optional ByVal PI_MiharaiKasiKmk As String = "", _
                                             Optional ByVal PI_MiharaiFusen1 As Integer = 0, Optional ByVal PI_MiharaiFusen2 As Integer = 0) As Integer
        Dim ret As Integer = -255
        Dim SQL As String
        Dim reader As DataSet = Nothing
        Dim iSiwakeCnt_Rec As Integer = g_ShaSiwake.Length - 1
        Dim iSiwakeCnt_GrpMei As Integer = 0
        Dim dblMiharai As Decimal = 0
        Dim BlnGrpMeisaiTOTAL As Boolean

        Dim strPreGrpKey As typGrpKey

        Try

            PO_ErrMsg = ""

            SQL = ""
            SQL = SQL & "SELECT "
            SQL = SQL & " WK.* "
            SQL = SQL & "FROM "
            SQL = SQL & " ("

            SQL = SQL & "SELECT "
            SQL = SQL & " SW.DEN_YMD, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQL = SQL & " SW.M28_YAYOI_BMN, "
            Else
                SQL = SQL & " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            SQL = SQL & " SW.DENKU_CD, "
            SQL = SQL & " SW.DENKU_RM, "
            SQL = SQL & " SW.KNG_FUGO, "
            SQL = SQL & " SW.M24_YAYOI_HJO, "
            SQL = SQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            SQL = SQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            SQL = SQL & " SW.KARI_KMK, "
            SQL = SQL & " SW.KASI_KMK, "
            SQL = SQL & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            SQL = SQL & " YSM.KARI_HJO AS C81_KARI_HJO, "
            SQL = SQL & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            SQL = SQL & " YSM.KARI_BMN AS C81_KARI_BMN, "
            SQL = SQL & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            SQL = SQL & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            SQL = SQL & " YSM.KASI_HJO AS C81_KASI_HJO, "
            SQL = SQL & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            SQL = SQL & " YSM.KASI_BMN AS C81_KASI_BMN, "
            SQL = SQL & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            SQL = SQL & " YSM.TEKIYOU AS C81_TEKIYOU, "
            SQL = SQL & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            SQL = SQL & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            SQL = SQL & " YSM.MEMO AS C81_MEMO, "
            SQL = SQL & " YSM.FUSEN1 AS C81_FUSEN1, "
            SQL = SQL & " YSM.FUSEN2 AS C81_FUSEN2, "
            SQL = SQL & " YSM.TYOUSEI AS C81_TYOUSEI, "
            If PI_IsAkaTenki = True Then
                SQL = SQL & " SUM(SW.KIN) * -1 AS KIN, "
                SQL = SQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQL = SQL & " SUM(SW.ZEI) * -1 AS ZEI, "                      'ADD 20160308
                SQL = SQL & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                SQL = SQL & " SUM(SW.KIN) AS KIN, "
                SQL = SQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQL = SQL & " SUM(SW.ZEI) AS ZEI, "                           'ADD 20160308
                SQL = SQL & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            SQL = SQL & "FROM "
            SQL = SQL & " WF21_SIWAKE_SHA AS SW "
            SQL = SQL & " INNER JOIN C81_YAYOI AS YSM ON "
            SQL = SQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            SQL = SQL & "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            SQL = SQL & "   YSM.TENKI_KBN = " & 2 & ") "
            SQL = SQL & "WHERE "
            If PI_IsAkaTenki = True Then
                SQL = SQL & " SW.DATA_KBN <> 0 "
            Else
                SQL = SQL & " SW.DATA_KBN = 0 "
            End If
            SQL = SQL & "GROUP BY "
            SQL = SQL & " SW.DEN_YMD, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQL = SQL & " SW.M28_YAYOI_BMN, "
            End If
            SQL = SQL & " SW.DENKU_CD, "
            SQL = SQL & " SW.DENKU_RM, "
            SQL = SQL & " SW.KNG_FUGO, "
            SQL = SQL & " SW.M24_YAYOI_HJO, "
            SQL = SQL & " SW.KARI_KMK, "
            SQL = SQL & " SW.KASI_KMK, "
            SQL = SQL & " YSM.KARI_HJO_FL, "
            SQL = SQL & " YSM.KARI_HJO, "
            SQL = SQL & " YSM.KARI_BMN_FL, "
            SQL = SQL & " YSM.KARI_BMN, "
            SQL = SQL & " YSM.KARI_ZEIKBN, "
            SQL = SQL & " YSM.KASI_HJO_FL, "
            SQL = SQL & " YSM.KASI_HJO, "
            SQL = SQL & " YSM.KASI_BMN_FL, "
            SQL = SQL & " YSM.KASI_BMN, "
            SQL = SQL & " YSM.KASI_ZEIKBN, "
            SQL = SQL & " YSM.TEKIYOU, "
            SQL = SQL & " YSM.TORI_TYPE, "
            SQL = SQL & " YSM.SEISEIMOTO, "
            SQL = SQL & " YSM.MEMO, "
            SQL = SQL & " YSM.FUSEN1, "
            SQL = SQL & " YSM.FUSEN2, "
            SQL = SQL & " YSM.TYOUSEI "

            SQL = SQL & ") AS WK "
            SQL = SQL & "WHERE "
            SQL = SQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            SQL = SQL & "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQL = SQL & " WK.DEN_YMD, WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                SQL = SQL & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            reader = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(SQL, reader, "")
                Case Com01Def.Com01Err.Ok

                    With strPreGrpKey
                        .DEN_YMD = "*---Dummy---*"                     '0243 CHG
                        .BUKA_YAYOI_BMN = "*---Dummy---*"              '0243 ADD
                    End With

                    BlnGrpMeisaiTOTAL = False        '0243 ADD

                    For iZenrokuIdx As Integer = 0 To reader.Tables(0).Rows.Count - 1
                        Dim drRow As DataRow = reader.Tables(0).Rows(iZenrokuIdx) '0273 MOD

                        If CStr(drRow.Item("DEN_YMD")).Trim() <> strPreGrpKey.DEN_YMD OrElse _
                           CStr(drRow.Item("M28_YAYOI_BMN")).Trim() <> strPreGrpKey.BUKA_YAYOI_BMN Then                  '0243 CHG

                            If iSiwakeCnt_GrpMei > 0 Then
                                '支払管理の場合
                                If dblMiharai <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then '0263 ADD
                                    iSiwakeCnt_Rec += 1
                                    ReDim Preserve g_ShaSiwake(iSiwakeCnt_Rec)
                                    iSiwakeCnt_GrpMei += 1

                                    SetMiharaiSiwake_Sha_2_DayGrp(g_ShaSiwake(iSiwakeCnt_Rec), strPreGrpKey,
                                                                   PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "",
                                                                   PI_MiharaiFusen1, PI_MiharaiFusen2,
                                                                   dblMiharai)
                                ElseIf iSiwakeCnt_GrpMei = 1 Then                               '0243

                                    g_ShaSiwake(iSiwakeCnt_Rec).SIKIBETU_FL = C_SIKIBETU_FL_ALONE '0243

                                Else                                                            '0243
                                    g_ShaSiwake(iSiwakeCnt_Rec).SIKIBETU_FL = C_SIKIBETU_FL_LAST '0243

                                End If  '0243
                            End If

                            BlnGrpMeisaiTOTAL = True                    '0273 MOD

                            With strPreGrpKey                           '0273 ADD
                                .DATA_NO = 0                            '0273 ADD
                                .DEN_NO = C_DEN_NO_TOTAL                '0273 ADD
                                .DEN_YMD = CStr(drRow.Item("DEN_YMD")).Trim()   '0273 ADD
                                .TORISK_CD = ""                         '0273 ADD
                                .TORISK_YAYOI_HJO = ""                  '0273 ADD
                                .BUKA_YAYOI_BMN = CStr(drRow.Item("M28_YAYOI_BMN")).Trim()  '0273 ADD
                            End With                                    '0273 ADD

                            iSiwakeCnt_GrpMei = 0
                            dblMiharai = 0                    '0268 ADD
                        End If

                        Dim istrGrpKngFugo As Boolean
                        If CInt(drRow.Item("KNG_FUGO")) = -1 Then
                            istrGrpKngFugo = True
                        Else
                            istrGrpKngFugo = False
                        End If


                        iSiwakeCnt_Rec += 1
                        ReDim Preserve g_ShaSiwake(iSiwakeCnt_Rec)
                        iSiwakeCnt_GrpMei += 1

                        dblMiharai += CDec(drRow.Item("MIHA_KIN"))              '0268 ADD

                        With g_ShaSiwake(iSiwakeCnt_Rec)
                            If BlnGrpMeisaiTOTAL = True Then                                            '0243
                                .SIKIBETU_FL = C_SIKIBETU_FL_FIRST              '0243
                            Else                                                                        '0243
                                .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE             '0243
                            End If                                                                      '0243
                            .DATA_NO = strPreGrpKey.DATA_NO

                            .DENPYO_NO = CStr(strPreGrpKey.DEN_NO)              '0273 CHG
                            .KESSAN = Space(4)

                            .DENPYO_YMD = strPreGrpKey.DEN_YMD                  '0273 CHG

                            .KARI_KMK = CStr(drRow.Item("KARI_KMK")).Trim()   '0263 MOD
                            If CInt(drRow.Item("C81_KARI_HJO_FL")) = 1 Then
                                .KARI_HJO = CStr(drRow.Item("M24_YAYOI_HJO")).Trim() '裏補助を指定
                            Else
                                .KARI_HJO = ""
                            End If

                            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                                If CInt(drRow.Item("C81_KARI_BMN_FL")) = 1 Then
                                    .KARI_BMN = Trim(strPreGrpKey.BUKA_YAYOI_BMN)
                                Else
                                    .KARI_BMN = CStr(drRow.Item("C81_KARI_BMN")).Trim()
                                End If

                            Else
                                .KARI_BMN = ""
                            End If
                            Dim iZeirit As Integer = 0
                            iZeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "Q2", strPreGrpKey.DEN_YMD)
                            .KARI_ZEIKBN = CStr(drRow.Item("C81_KARI_ZEIKBN")).Trim() & iZeirit & "%"         '0263 CHG
                            If .KARI_ZEIKBN = iZeirit & "%" Then '0263
                                .KARI_ZEIKBN = "対象外"
                            End If                                                                  '0263
                            .KARI_GAK = CDec(drRow.Item("KIN"))                                        '0263
                            .KARI_ZEI = 0                                                   '0263
                            .KASI_KMK = CStr(drRow.Item("KASI_KMK")).Trim()     '0263 MOD
                            If CInt(drRow.Item("C81_KASI_HJO_FL")) = 1 Then
                                .KASI_HJO = CStr(drRow.Item("M24_YAYOI_HJO")).Trim() '裏補助を指定
                            Else
                                .KASI_HJO = ""
                            End If

                            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                                If CInt(drRow.Item("C81_KASI_BMN_FL")) = 1 Then
                                    .KASI_BMN = Trim(strPreGrpKey.BUKA_YAYOI_BMN)      '部門を指定
                                Else
                                    .KASI_BMN = CStr(drRow.Item("C81_KASI_BMN")).Trim()
                                End If
                            Else
                                .KASI_BMN = ""
                            End If

                            iZeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "Q2", strPreGrpKey.DEN_YMD)
                            .KASI_ZEIKBN = CStr(drRow.Item("C81_KASI_ZEIKBN")).Trim() & iZeirit & "%"      '0263 CHG
                            If .KASI_ZEIKBN = iZeirit & "%" Then   '0263
                                .KASI_ZEIKBN = "対象外"
                            End If                                                                  '0263
                            .KASI_GAK = CDec(drRow.Item("KIN"))                    '0263
                            .KASI_ZEI = CDec(drRow.Item("ZEI"))                    '0263
                            .TEKIYOU = CStr(drRow.Item("C81_TEKIYOU")).Trim()       '0263 ADD

                            If .TEKIYOU = "" Then       '0263 ADD
                                .TEKIYOU = Com06.ToYMDFormat(strPreGrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " &
                                           CStr(drRow.Item("DENKU_RM")).Trim()
                            End If          '0263 ADD

                            .BANGOU = CStr(drRow.Item("TEG_NO")).Trim()     'ADD 20160308
                            .KIJITU = CStr(drRow.Item("TEG_YMD")).Trim()     'ADD 20160308

                            .TORI_TYPE = CInt(drRow.Item("C81_TORI_TYPE"))  '0263 ADD
                            .SEISEIMOTO = CStr(drRow.Item("C81_SEISEIMOTO")).Trim()   '0263 ADD
                            .MEMO = CStr(drRow.Item("C81_MEMO")).Trim()           '0263 ADD
                            .FUSEN1 = CInt(drRow.Item("C81_FUSEN1"))     '0263 ADD
                            .FUSEN2 = CInt(drRow.Item("C81_FUSEN2"))     '0263 ADD
                            .TYOUSEI = CStr(drRow.Item("C81_TYOUSEI")).Trim()       '0263 ADD

                            .GyakuSiwakeFlg = istrGrpKngFugo        '0263 ADD
                        End With

                        If g_ShaSiwake(iSiwakeCnt_Rec).GyakuSiwakeFlg = True Then  '0263 ADD
                            GyakuSiwake(g_ShaSiwake(iSiwakeCnt_Rec)) '0263 ADD
                        End If                     '0263 ADD

                        BlnGrpMeisaiTOTAL = False        '0243 ADD

                        PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((iZenrokuIdx + 1) * 100) / reader.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                        Application.DoEvents()
                        If PI_frmSyori.CancelClicked = True Then
                            ret = -100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next

                    If iSiwakeCnt_GrpMei > 0 Then
                        '支払管理の場合
                        If dblMiharai <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then '0263 ADD
                            iSiwakeCnt_Rec += 1
                            ReDim Preserve g_ShaSiwake(iSiwakeCnt_Rec)
                            iSiwakeCnt_GrpMei += 1

                            SetMiharaiSiwake_Sha_2_DayGrp(g_ShaSiwake(iSiwakeCnt_Rec), strPreGrpKey,
                                                               PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "",
                                                               PI_MiharaiFusen1, PI_MiharaiFusen2,
                                                               dblMiharai)

                        ElseIf iSiwakeCnt_GrpMei = 1 Then               '0243
                            g_ShaSiwake(iSiwakeCnt_Rec).SIKIBETU_FL = C_SIKIBETU_FL_ALONE   '0243

                        Else                                            '0243
                            g_ShaSiwake(iSiwakeCnt_Rec).SIKIBETU_FL = C_SIKIBETU_FL_LAST    '0243

                        End If                                          '0243
                    End If

                    ret = 0                         '0291 ADD

                Case Com01Def.Com01Err.Inv

                    ret = 15

                Case Else

                    PO_ErrMsg = "弥生仕訳ワーク(支払)の読み込みに失敗しました。"

            End Select

        Catch ex As Exception
            Dim frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally
            Try

                If reader IsNot Nothing Then
                    reader.Dispose()
                    reader = Nothing
                End If
            Catch ex1 As Exception

            End Try
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return ret

    End Function

    Private Sub SetMiharaiSiwake_Sha_2_DayGrp(ByRef P_ShaSiwake As gtypSiwakeRec,
                                              ByRef PI_GrpKey As typGrpKey,
                                              ByVal PI_MiharaiKariKmk As String,
                                              ByVal PI_MiharaiKariHjo As String,
                                              ByVal PI_MiharaiKasiKmk As String,
                                              ByVal PI_MiharaiKasiHjo As String,
                                              ByVal PI_MiharaiFusen1 As Integer,
                                              ByVal PI_MiharaiFusen2 As Integer,
                                              ByVal PI_MihaKin As Decimal)
        '========================================================================================
        '機能      :弥生会計仕訳ワークの未払科目の仕訳を作る
        '========================================================================================

        P_ShaSiwake.SIKIBETU_FL = C_SIKIBETU_FL_LAST                                '0243 ADD
        P_ShaSiwake.DATA_NO = PI_GrpKey.DATA_NO
        P_ShaSiwake.DENPYO_NO = CStr(PI_GrpKey.DEN_NO)
        P_ShaSiwake.KESSAN = Space(4)
        P_ShaSiwake.DENPYO_YMD = PI_GrpKey.DEN_YMD
        P_ShaSiwake.KARI_KMK = PI_MiharaiKariKmk
        P_ShaSiwake.KARI_HJO = PI_MiharaiKariHjo
        P_ShaSiwake.KARI_BMN = ""
        P_ShaSiwake.KARI_ZEIKBN = "対象外"
        P_ShaSiwake.KARI_GAK = PI_MihaKin                               '0263
        P_ShaSiwake.KARI_ZEI = 0                                        '0263
        P_ShaSiwake.KASI_KMK = PI_MiharaiKasiKmk
        P_ShaSiwake.KASI_HJO = PI_MiharaiKasiHjo
        P_ShaSiwake.KASI_BMN = ""
        P_ShaSiwake.KASI_ZEIKBN = "対象外"
        P_ShaSiwake.KASI_GAK = PI_MihaKin                               '0263
        P_ShaSiwake.KASI_ZEI = 0                                        '0263
        P_ShaSiwake.TEKIYOU = Com06.ToYMDFormat(PI_GrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
        P_ShaSiwake.BANGOU = ""                         '0268 ADD
        P_ShaSiwake.KIJITU = ""                         '0268 ADD
        P_ShaSiwake.TORI_TYPE = 0 '0268 ADD
        P_ShaSiwake.SEISEIMOTO = "" '0268 ADD
        P_ShaSiwake.MEMO = ""               '0268 ADD
        P_ShaSiwake.FUSEN1 = PI_MiharaiFusen1 '0268 ADD
        P_ShaSiwake.FUSEN2 = PI_MiharaiFusen2           '0268 ADD
        P_ShaSiwake.TYOUSEI = "no" '0268 ADD


    End Sub
#End Region

End Module
