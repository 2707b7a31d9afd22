Imports System.Text

Public Class CLS_D01_Mit

    Private Const C_CLASS_NAME As String = "CLS_D01_Mit"

    ''' <summary> 基底クラス </summary>
    Private m_Com01 As Com01

    Public m_Joken As gtypSearch

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01">基底クラス</param>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        m_Joken.Initialize()

    End Sub

    ''' <summary>
    ''' 見積データ読込処理
    ''' </summary>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_Struct">対象の見積データ(構造体)</param>
    ''' <param name="PO_ErrMsg">処理におけるエラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                                 ByRef PO_Struct As gtypMitHd,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        GetOneDenpyo = C_ERROR

        Dim rtn As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            With m_Joken
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With
            'SQL文の作成
            strSql = MakeSqlRead(PI_GetHdOnly)

            'SQLの実行
            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql, ds, "")

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Com01Def.Com01Err.Inv
                    GetOneDenpyo = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データの読み込みに失敗しました。"
                    Exit Try
            End Select

            Dim dt As DataTable
            dt = ds.Tables(0)

            SetToStructHd(dt.Rows(0), PO_Struct)
            If PI_GetHdOnly = False Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    If SetToStructBd(dt.Rows(i), PO_Struct, PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If
                Next
            End If

            dt = Nothing

            GetOneDenpyo = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '処理無し
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 見積データ一覧保持
    ''' </summary>
    ''' <param name="PO_DataList">対象の見積データ(構造体)リスト</param>
    ''' <param name="PO_ErrMsg">処理におけるエラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypMitHd),
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        GetDenpyoLst = C_ERROR

        Dim rtn As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim DataHd As gtypMitHd = Nothing

        Try

            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "見積データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            'SQL文の作成
            strSql = MakeSqlRead(PI_GetHdOnly)

            'SQLの実行
            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql, ds, "")

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Com01Def.Com01Err.Inv
                    GetDenpyoLst = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データの読み込みに失敗しました。"
                    Exit Try
            End Select

            Dim dt As DataTable
            dt = ds.Tables(0)

            SetToStructHd(dt.Rows(0), DataHd)
            For i As Integer = 0 To dt.Rows.Count - 1
                If CInt(dt.Rows(i).Item("MDATA_NO")) <> DataHd.MDATA_NO Then
                    PO_DataList.Add(DataHd)
                    SetToStructHd(dt.Rows(i), DataHd)
                End If
                If PI_GetHdOnly = False Then
                    If SetToStructBd(dt.Rows(i), DataHd, PO_ErrMsg) <> C_NORMAL Then
                        Exit Try
                    End If
                End If
            Next
            PO_DataList.Add(DataHd)

            dt = Nothing

            GetDenpyoLst = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '処理無し
            End Try
        End Try

    End Function

    ''' <summary>
    ''' SQL文(見積一覧用)を作成する
    ''' </summary>
    ''' <returns>SQL文</returns>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        Dim strCondition As String
        Dim strSql As New StringBuilder
        strSql.Length = 0

        With m_Joken
            If .DataNo_Fr <> 0 Then
                strSql.AppendLine(" MH.MDATA_NO >= " & CStr(.DataNo_Fr) & " AND ")
            End If
            If .DataNo_To <> 0 Then
                strSql.AppendLine(" MH.MDATA_NO <= " & CStr(.DataNo_To) & " AND ")
            End If

            If .MitNo_Fr <> "" Then
                strSql.AppendLine(" MH.MIT_NO >= '" & Com06_ForSql(.MitNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .MitNo_To <> "" Then
                strSql.AppendLine(" MH.MIT_NO <= '" & Com06_ForSql(.MitNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .MitState <> -1 Then
                strSql.AppendLine(" MH.MIT_STATE = " & CStr(.MitState) & " AND ")
            End If

            If .TokskCd <> "" Then
                strSql.AppendLine(" MH.TOKSK_CD = '" & Com06_ForSql(.TokskCd, False) & "' AND ")
            End If

            If .TanCd <> "" Then
                strSql.AppendLine(" MH.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If

            If .DenYmd_Fr <> "" Then
                strSql.AppendLine(" MH.DEN_YMD >= '" & Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If

            If .DenYmd_To <> "" Then
                strSql.AppendLine(" MH.DEN_YMD <= '" & Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If

            If .Inpman <> "" Then
                strSql.AppendLine(" MH.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If

            strSql.AppendLine(" MH.KAISYA_CD = '" & gstrKaiCd & "' ")

            strCondition = strSql.ToString

            strSql.Length = 0

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" MH.KAISYA_CD, ")
            strSql.AppendLine(" MH.MDATA_NO, ")
            strSql.AppendLine(" MH.MIT_NO, ")
            strSql.AppendLine(" MH.DEN_YMD, ")
            strSql.AppendLine(" MH.TIKU_CD, ")
            strSql.AppendLine(" MH.TOKSK_CD, ")
            strSql.AppendLine(" MH.TOKSK_NM1, ")
            strSql.AppendLine(" MH.TOKSK_NM2, ")
            strSql.AppendLine(" MH.GOTANTOU, ")
            strSql.AppendLine(" MH.TAX_PROC_FL, ")
            strSql.AppendLine(" MH.TAN_CD, ")
            strSql.AppendLine(" MH.BUKA_CD, ")
            strSql.AppendLine(" MH.JIGYOU_CD, ")
            strSql.AppendLine(" MH.KENMEI, ")
            strSql.AppendLine(" MH.NOUNYU_CD, ")
            strSql.AppendLine(" MH.NOUNYU_NM1, ")
            strSql.AppendLine(" MH.NOUNYU_NM2, ")
            strSql.AppendLine(" MH.POST_NO, ")
            strSql.AppendLine(" MH.ADR1, ")
            strSql.AppendLine(" MH.ADR2, ")
            strSql.AppendLine(" MH.ADR3, ")
            strSql.AppendLine(" MH.ADR4, ")
            strSql.AppendLine(" MH.TELNO, ")
            strSql.AppendLine(" MH.FAXNO, ")
            strSql.AppendLine(" MH.NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" MH.MIT_STATE, ")
            strSql.AppendLine(" MH.JYU_KAKUDO, ")
            strSql.AppendLine(" MH.JYU_RELAY_FL, ")
            strSql.AppendLine(" MH.NOUNYUKIGEN_CD, ")
            strSql.AppendLine(" MH.NOUNYUKIGEN_NM, ")
            strSql.AppendLine(" MH.NOUNYUBASYO_CD, ")
            strSql.AppendLine(" MH.NOUNYUBASYO_NM, ")
            strSql.AppendLine(" MH.TORIHIKI_CD, ")
            strSql.AppendLine(" MH.TORIHIKI_NM, ")
            strSql.AppendLine(" MH.YUKOKIGEN_CD, ")
            strSql.AppendLine(" MH.YUKOKIGEN_NM, ")
            strSql.AppendLine(" MH.TEKI_CD, ")
            strSql.AppendLine(" MH.TEKI_NM1, ")
            strSql.AppendLine(" MH.TEKI_NM2, ")
            strSql.AppendLine(" MH.TUKA_CD, ")
            strSql.AppendLine(" MH.RATE, ")
            strSql.AppendLine(" MH.SHIP_VIA, ")
            strSql.AppendLine(" MH.VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" MH.VESSEL_NAME, ")
            strSql.AppendLine(" MH.MEMO, ")
            strSql.AppendLine(" MH.CHECK_FL, ")
            strSql.AppendLine(" MH.DEN_FL, ")
            strSql.AppendLine(" MH.DEN_GAI_FL, ")
            strSql.AppendLine(" MH.TRK_YMD, ")
            strSql.AppendLine(" MH.MNT_YMD, ")
            strSql.AppendLine(" MH.CHG_YMD, ")
            strSql.AppendLine(" MH.INPMAN, ")
            strSql.AppendLine(" MH.CNTER, ")

            If PI_GetHdOnly = False Then
                strSql.AppendLine(" MB.MMEI_SEQ, ")
                strSql.AppendLine(" MB.LINE_NO, ")
                strSql.AppendLine(" MB.DENKU_CD, ")
                strSql.AppendLine(" MB.LOSS_FL, ")
                strSql.AppendLine(" MB.JYU_SUMI_FL, ")
                strSql.AppendLine(" MB.SOUKO_CD, ")
                strSql.AppendLine(" MB.HIN_CD, ")
                strSql.AppendLine(" MB.HIN_NM1, ")
                strSql.AppendLine(" MB.KIKAKU, ")
                strSql.AppendLine(" MB.HIN_SYU_CD, ")
                strSql.AppendLine(" MB.KAZEI_CD, ")
                strSql.AppendLine(" MB.ZEIRIT, ")
                strSql.AppendLine(" MB.G_TANKA_FL, ")
                strSql.AppendLine(" MB.TANKA_FL, ")
                strSql.AppendLine(" MB.IRI_SUR, ")
                strSql.AppendLine(" MB.CASE_SUR, ")
                strSql.AppendLine(" MB.TANI_JUR, ")
                strSql.AppendLine(" MB.SUR, ")
                strSql.AppendLine(" MB.TANI_NM, ")
                strSql.AppendLine(" MB.JUR, ")
                strSql.AppendLine(" MB.TANKA, ")
                strSql.AppendLine(" MB.KIN, ")
                strSql.AppendLine(" MB.ZEIOFF, ")
                strSql.AppendLine(" MB.ZEI, ")
                strSql.AppendLine(" MB.IKKATUZEI, ")
                strSql.AppendLine(" MB.GENTANKA, ")
                strSql.AppendLine(" MB.GEN_ZEIOFF, ")
                strSql.AppendLine(" MB.GAI_TANKA, ")
                strSql.AppendLine(" MB.GAI_KIN, ")
                strSql.AppendLine(" MB.SIRSK_CD, ")
                strSql.AppendLine(" MB.BIKOU, ")
                strSql.AppendLine(" MB.BIKOU2, ")
                strSql.AppendLine(" MB.CHECK_MK, ")
                strSql.AppendLine(" MB.TRK_YMD AS Bd_TRK_YMD, ")
                strSql.AppendLine(" MB.MNT_YMD AS Bd_MNT_YMD, ")
                strSql.AppendLine(" MB.CHG_YMD AS Bd_CHG_YMD, ")
                strSql.AppendLine(" MB.INPMAN AS Bd_INPMAN, ")
                strSql.AppendLine(" MB.CNTER AS Bd_CNTER, ")

                '=====<< 明細項目用の副テーブル項目 >>=====
                strSql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
                strSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
                strSql.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")

                strSql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
                strSql.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
                strSql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")

                strSql.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
                strSql.AppendLine(" ISNULL(HN.LOT_FL, 0) AS Hin_LOT_FL, ")
                strSql.AppendLine(" ISNULL(HN.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
                strSql.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
                strSql.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
                strSql.AppendLine(" ISNULL(HN.LEAD_TIME, 0) AS Hin_LEAD_TIME, ")
                strSql.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
                strSql.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
                strSql.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
                strSql.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & CStr(0) & ") AS Hin_ZAIKO_YOUHI, ")
                strSql.AppendLine(" ISNULL(HN.GENKA_HOU, " & CStr(0) & ") AS Hin_GENKA_HOU, ")
                strSql.AppendLine(" ISNULL(HN.ZAIKO_TNK_NUKI, 0) AS Hin_ZAIKO_TNK_NUKI, ")
                strSql.AppendLine(" ISNULL(HN.ZAIKO_JUR_TNK_NUKI, 0) AS Hin_ZAIKO_JUR_TNK_NUKI, ")

                strSql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")

            End If

            strSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            strSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            strSql.AppendLine(" ISNULL(TK.KNG_HSU_FL, " & CStr(0) & ") AS KNG_HSU_FL, ")
            strSql.AppendLine(" ISNULL(TK.TAX_HSU_FL, " & CStr(0) & ") AS TAX_HSU_FL, ")
            strSql.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")

            strSql.AppendLine(" ISNULL(D06_G.RelayJyuCnt, 0) AS RelayJyuCnt, ")

            strSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D01_MIT_HD AS MH ")

            strSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            strSql.AppendLine("   TI.TIKU_CD = MH.TIKU_CD AND ")
            strSql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSql.AppendLine("   TK.TOKSK_CD = MH.TOKSK_CD AND ")
            strSql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            '=====<< 該当伝票に紐づくリレー受注件数取得の副Sql >>=====
            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            strSql.AppendLine("--- 受注ヘッダ_集計 ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" D06.KAISYA_CD, D06.MDATA_NO, ")
            strSql.AppendLine(" COUNT(D06.JDATA_NO) AS RelayJyuCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS D06 ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" D06.MDATA_NO <> 0 AND ")
            strSql.AppendLine(" D06.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" D06.KAISYA_CD, D06.MDATA_NO ")
            strSql.AppendLine()

            strSql.AppendLine("  ) AS D06_G ON ")
            strSql.AppendLine("   MH.MDATA_NO = D06_G.MDATA_NO ")

            '---
            strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSql.AppendLine("   TN.TAN_CD = MH.TAN_CD AND ")
            strSql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSql.AppendLine("   JG.JIGYOU_CD = MH.JIGYOU_CD AND ")
            strSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            '[入力者名（列：青色背景）]：伝票.入力者（D01_MIT_HD.INPMAN）のIDに該当するM29_TANTO.TAN_CDレコードの、M29_TANTO.TAN_RM とする
            strSql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
            strSql.AppendLine("   M29_INP.TAN_CD = MH.INPMAN AND ")
            strSql.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            If PI_GetHdOnly = False Then
                '---
                strSql.AppendLine(" INNER JOIN D02_MIT_BD AS MB ON ")
                strSql.AppendLine("   MB.MDATA_NO = MH.MDATA_NO AND ")
                strSql.AppendLine("   MB.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
                strSql.AppendLine("   DK.DENKU_CD = MB.DENKU_CD AND ")
                strSql.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
                strSql.AppendLine("   SK.SOUKO_CD = MB.SOUKO_CD AND ")
                strSql.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
                strSql.AppendLine("   HS.HIN_SYU_CD = MB.HIN_SYU_CD AND ")
                strSql.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
                strSql.AppendLine("  (MB.KAZEI_CD = KH.KAZEI) ")
                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
                strSql.AppendLine("   HN.HIN_CD = MB.HIN_CD AND ")
                strSql.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")

                '[仕入先（列：緑色背景）*]：明細.仕入先CD(D02_MIT_BD.SIRSK_CD)のIDに該当するM42_SIRSK.SIRSK_CDレコードの、M42_SIRSK.SIRSK_RM
                strSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
                strSql.AppendLine("   SR.SIRSK_CD = MB.SIRSK_CD AND ")
                strSql.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")

            End If

            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strCondition)

            strSql.AppendLine("ORDER BY ")
            If .OrderBy = "" Then
                strSql.AppendLine(" MH.MDATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    strSql.AppendLine(" , MB.LINE_NO ASC ")
                End If
            Else
                strSql.AppendLine(" " & .OrderBy & " ")
            End If

        End With

        Return strSql.ToString

    End Function

    ''' <summary>
    ''' データリーダーの内容をストラクチャーの見積ヘッダに設定する
    ''' </summary>
    ''' <param name="PI_dr">データリーダー</param>
    ''' <param name="PO_Struct">対象の見積データ(構造体)</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypMitHd)

        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim
        PO_Struct.MDATA_NO = CInt(PI_dr.Item("MDATA_NO"))
        PO_Struct.MIT_NO = CType(PI_dr.Item("MIT_NO"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr.Item("TIKU_CD"), String).Trim
        PO_Struct.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim
        PO_Struct.TOKSK_NM1 = CType(PI_dr.Item("TOKSK_NM1"), String).Trim
        PO_Struct.TOKSK_NM2 = CType(PI_dr.Item("TOKSK_NM2"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr.Item("GOTANTOU"), String).Trim
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr.Item("KENMEI"), String).Trim
        PO_Struct.NOUNYU_CD = CType(PI_dr.Item("NOUNYU_CD"), String).Trim
        PO_Struct.NOUNYU_NM1 = CType(PI_dr.Item("NOUNYU_NM1"), String).Trim
        PO_Struct.NOUNYU_NM2 = CType(PI_dr.Item("NOUNYU_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr.Item("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr.Item("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr.Item("ADR2"), String).Trim
        PO_Struct.ADR3 = CType(PI_dr.Item("ADR3"), String).Trim
        PO_Struct.ADR4 = CType(PI_dr.Item("ADR4"), String).Trim
        PO_Struct.TELNO = CType(PI_dr.Item("TELNO"), String).Trim
        PO_Struct.FAXNO = CType(PI_dr.Item("FAXNO"), String).Trim
        PO_Struct.NOUNYU_GOTANTOU = CType(PI_dr.Item("NOUNYU_GOTANTOU"), String).Trim

        PO_Struct.MIT_STATE = CType(PI_dr.Item("MIT_STATE"), FKDef.genmMitState)

        PO_Struct.JYU_KAKUDO = CType(PI_dr.Item("JYU_KAKUDO"), String).Trim

        PO_Struct.JYU_RELAY_FL = CType(PI_dr.Item("JYU_RELAY_FL"), FKDef.genmJyuRelayFl)
        PO_Struct.NOUNYUKIGEN_CD = CType(PI_dr.Item("NOUNYUKIGEN_CD"), String).Trim
        PO_Struct.NOUNYUKIGEN_NM = CType(PI_dr.Item("NOUNYUKIGEN_NM"), String).Trim
        PO_Struct.NOUNYUBASYO_CD = CType(PI_dr.Item("NOUNYUBASYO_CD"), String).Trim
        PO_Struct.NOUNYUBASYO_NM = CType(PI_dr.Item("NOUNYUBASYO_NM"), String).Trim
        PO_Struct.TORIHIKI_CD = CType(PI_dr.Item("TORIHIKI_CD"), String).Trim
        PO_Struct.TORIHIKI_NM = CType(PI_dr.Item("TORIHIKI_NM"), String).Trim
        PO_Struct.YUKOKIGEN_CD = CType(PI_dr.Item("YUKOKIGEN_CD"), String).Trim
        PO_Struct.YUKOKIGEN_NM = CType(PI_dr.Item("YUKOKIGEN_NM"), String).Trim
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim
        PO_Struct.TUKA_CD = CType(PI_dr.Item("TUKA_CD"), String).Trim
        PO_Struct.RATE = CType(PI_dr.Item("RATE"), Decimal)
        PO_Struct.SHIP_VIA = CType(PI_dr.Item("SHIP_VIA"), String).Trim
        PO_Struct.VESSEL_NAME_TITLE = CType(PI_dr.Item("VESSEL_NAME_TITLE"), String).Trim
        PO_Struct.VESSEL_NAME = CType(PI_dr.Item("VESSEL_NAME"), String).Trim

        PO_Struct.MEMO = CType(PI_dr.Item("MEMO"), String).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr.Item("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr.Item("DEN_FL"))
        PO_Struct.DEN_GAI_FL = CInt(PI_dr.Item("DEN_GAI_FL"))
        PO_Struct.TRK_YMD = CType(PI_dr.Item("TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr.Item("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr.Item("CHG_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))

        PO_Struct.KNG_HSU_FL = CType(PI_dr.Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr.Item("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
        PO_Struct.CNTER_Tok = CInt(PI_dr.Item("CNTER_Tok"))

        PO_Struct.TIKU_NM = CType(PI_dr.Item("TIKU_NM"), String).Trim
        PO_Struct.TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim

        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim

        PO_Struct.INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim

        PO_Struct.RelayJyuCnt = CInt(PI_dr.Item("RelayJyuCnt"))

    End Sub

    ''' <summary>
    ''' データリーダーの内容をストラクチャーの見積ボディに設定する
    ''' </summary>
    ''' <param name="PI_dr">データリーダー</param>
    ''' <param name="PO_Struct">対象の見積データ(構造体)</param>
    ''' <param name="PO_ErrMsg">処理におけるエラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Private Function SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypMitHd, ByRef PO_ErrMsg As String) As Integer

        SetToStructBd = C_ERROR

        Dim BdStruct As gtypMitBd

        Try
            PO_ErrMsg = ""

            BdStruct.Initialize()

            BdStruct.MMEI_SEQ = CInt(PI_dr.Item("MMEI_SEQ"))
            BdStruct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
            BdStruct.DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim
            BdStruct.LOSS_FL = CType(PI_dr.Item("LOSS_FL"), FKDef.genmMitLossFl)
            BdStruct.JYU_SUMI_FL = CType(PI_dr.Item("JYU_SUMI_FL"), FKDef.genmJyuSumiFl)
            BdStruct.SOUKO_CD = CType(PI_dr.Item("SOUKO_CD"), String).Trim
            BdStruct.HIN_CD = CType(PI_dr.Item("HIN_CD"), String).Trim
            BdStruct.HIN_NM1 = CType(PI_dr.Item("HIN_NM1"), String)
            BdStruct.KIKAKU = CType(PI_dr.Item("KIKAKU"), String)
            BdStruct.HIN_SYU_CD = CType(PI_dr.Item("HIN_SYU_CD"), String).Trim
            BdStruct.KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim
            BdStruct.ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))
            BdStruct.G_TANKA_FL = CType(PI_dr.Item("G_TANKA_FL"), String)
            BdStruct.TANKA_FL = CType(PI_dr.Item("TANKA_FL"), String)
            BdStruct.IRI_SUR = CType(PI_dr.Item("IRI_SUR"), Decimal)
            BdStruct.CASE_SUR = CType(PI_dr.Item("CASE_SUR"), Decimal)
            BdStruct.TANI_JUR = CType(PI_dr.Item("TANI_JUR"), Decimal)
            BdStruct.SUR = CType(PI_dr.Item("SUR"), Decimal)
            BdStruct.TANI_NM = CType(PI_dr.Item("TANI_NM"), String).Trim
            BdStruct.JUR = CType(PI_dr.Item("JUR"), Decimal)
            BdStruct.TANKA = CType(PI_dr.Item("TANKA"), Decimal)
            BdStruct.KIN = CType(PI_dr.Item("KIN"), Decimal)
            BdStruct.ZEIOFF = CType(PI_dr.Item("ZEIOFF"), Decimal)
            BdStruct.ZEI = CType(PI_dr.Item("ZEI"), Decimal)
            BdStruct.IKKATUZEI = CType(PI_dr.Item("IKKATUZEI"), Decimal)
            BdStruct.GENTANKA = CType(PI_dr.Item("GENTANKA"), Decimal)
            BdStruct.GEN_ZEIOFF = CType(PI_dr.Item("GEN_ZEIOFF"), Decimal)
            BdStruct.GAI_TANKA = CType(PI_dr.Item("GAI_TANKA"), Decimal)
            BdStruct.GAI_KIN = CType(PI_dr.Item("GAI_KIN"), Decimal)
            BdStruct.SIRSK_CD = CType(PI_dr.Item("SIRSK_CD"), String).Trim
            BdStruct.BIKOU = CType(PI_dr.Item("BIKOU"), String)
            BdStruct.BIKOU2 = CType(PI_dr.Item("BIKOU2"), String)
            BdStruct.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))
            BdStruct.TRK_YMD = CType(PI_dr.Item("Bd_TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            BdStruct.MNT_YMD = CType(PI_dr.Item("Bd_MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            BdStruct.CHG_YMD = CType(PI_dr.Item("Bd_CHG_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            BdStruct.INPMAN = CType(PI_dr.Item("Bd_INPMAN"), String).Trim
            BdStruct.CNTER = CInt(PI_dr.Item("Bd_CNTER"))

            BdStruct.DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim

            BdStruct.SOUKO_RM = CType(PI_dr.Item("SOUKO_RM"), String).Trim
            BdStruct.Sou_JIGYOU_CD = CType(PI_dr.Item("Sou_JIGYOU_CD"), String).Trim

            BdStruct.HIN_SYU_RM = CType(PI_dr.Item("HIN_SYU_RM"), String).Trim
            BdStruct.HIN_SYU_BNR = CType(PI_dr.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
            BdStruct.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim

            BdStruct.SIRSK_RM = CType(PI_dr.Item("SIRSK_RM"), String).Trim

            BdStruct.Hin_JIGYOU_CD = CType(PI_dr.Item("Hin_JIGYOU_CD"), String).Trim
            BdStruct.Hin_LOT_FL = CType(PI_dr.Item("Hin_LOT_FL"), FKDef.genmLotFl)
            BdStruct.Hin_KAZEI_URICD = CType(PI_dr.Item("Hin_KAZEI_URICD"), String).Trim
            BdStruct.Hin_KAZEI_SIRCD = CType(PI_dr.Item("Hin_KAZEI_SIRCD"), String).Trim
            BdStruct.Hin_HGEN_TNK_NUKI = CType(PI_dr.Item("Hin_HGEN_TNK_NUKI"), Decimal)
            BdStruct.Hin_LEAD_TIME = CInt(PI_dr.Item("Hin_LEAD_TIME"))
            BdStruct.Hin_TANI_JUR = CType(PI_dr.Item("Hin_TANI_JUR"), Decimal)
            BdStruct.Hin_HIRI_SUR = CType(PI_dr.Item("Hin_HIRI_SUR"), Decimal)
            BdStruct.Hin_JUR_TANI_NM = CType(PI_dr.Item("Hin_JUR_TANI_NM"), String).Trim
            BdStruct.Hin_ZAIKO_YOUHI = CType(PI_dr.Item("Hin_ZAIKO_YOUHI"), FKDef.genmZaikoYouhi)
            BdStruct.Hin_GENKA_HOU = CType(PI_dr.Item("Hin_GENKA_HOU"), FKDef.genmGenkaHou)
            BdStruct.Hin_ZAIKO_TNK_NUKI = CType(PI_dr.Item("Hin_ZAIKO_TNK_NUKI"), Decimal)
            BdStruct.Hin_ZAIKO_JUR_TNK_NUKI = CType(PI_dr.Item("Hin_ZAIKO_JUR_TNK_NUKI"), Decimal)

            If PO_Struct.Max_MMEI_SEQ < BdStruct.MMEI_SEQ Then
                PO_Struct.Max_MMEI_SEQ = BdStruct.MMEI_SEQ
            End If
            PO_Struct.Bd.Add(BdStruct)
            SetToStructBd = C_NORMAL


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積データリスト(構造体リスト)を追加・更新・削除処理を行い、トランザクションのCommit又はロールバックを行う(見積マスター登録処理)
    ''' </summary>
    ''' <param name="PI_HdList">追加・更新・削除を行う見積データリスト(構造体リスト)</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypMitHd),
                                  ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        WriteFromList = C_ERROR

        Dim intRtn As Integer
        Dim TranStart As Boolean = False

        Try

            PO_ErrMsg = ""

            If PI_HdList Is Nothing Then
                WriteFromList = C_NORMAL
                Exit Try
            End If

            If PI_HdList.Count = 0 Then
                WriteFromList = C_NORMAL
                Exit Try
            End If

            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    TranStart = True
                End If
            End If

            For i As Integer = 0 To PI_HdList.Count - 1

                Select Case PI_HdList.Item(i).KousinSiji
                    Case enmKouSiji.Add
                        intRtn = InsertOneDenpyo(PI_HdList.Item(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)            'add 20140126
                        If intRtn <> C_NORMAL Then
                            Exit Try
                        End If

                    Case enmKouSiji.Upd
                        intRtn = UpdateOneDenpyo(PI_HdList.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case intRtn
                            Case C_ERR_RETRY_MINUS100, C_ERR_MAXRETRY_MINUS150
                                WriteFromList = intRtn
                                Exit Try
                            Case C_NORMAL
                                '処理なし
                            Case Else
                                Exit Try
                        End Select

                    Case enmKouSiji.Del
                        intRtn = DeleteOneDenpyo(PI_HdList.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case intRtn
                            Case C_ERR_RETRY_MINUS100, C_ERR_MAXRETRY_MINUS150
                                WriteFromList = intRtn
                                Exit Try
                            Case C_NORMAL
                                '処理なし
                            Case Else
                                Exit Try
                        End Select

                    Case Else

                End Select

            Next

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TranStart = False
            End If

            WriteFromList = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If TranStart = True Then
                    m_Com01.RollBack()
                    TranStart = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 見積データ一件を追加処理
    ''' </summary>
    ''' <param name="PI_HdStruct">追加を行う見積データヘッダ(構造体)</param>
    ''' <param name="PO_ErrMsg">処理におけるエラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypMitHd,
                                    ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        InsertOneDenpyo = C_ERROR

        Dim SaibanData As typSaiban
        Dim TranStart As Boolean = False

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '入力日コントロール処理
            '                         ***** 初期表示していたM001_SYSの値を誰かに取られているかも知れないので注意 *****
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = _
                 "伝票日付には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Try
            ElseIf Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = _
                 "伝票日付には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & _
                ")以下の日付のみ入力可能です。"
                Exit Try
            End If

            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    TranStart = True
                End If
            End If

            '採番
            If FK01_GetSaiban(True, "C", PI_HdStruct.DEN_YMD, SaibanData.SAIBANHOU, SaibanData.DATA_NO,
                              SaibanData.DEN_NO, PO_ErrMsg, SaibanData.MIN_NO, SaibanData.MAX_NO) <> C_NORMAL Then
                Exit Try
            End If

            PI_HdStruct.MDATA_NO = SaibanData.DATA_NO

            '採番方法入力の際は入力值を採用。
            If SaibanData.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.MIT_NO = CStr(SaibanData.DEN_NO)
            End If

            If Insert_D01_MIT_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg) <> C_NORMAL Then
                Exit Try
            End If

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd.Item(i).KousinSiji
                    Case enmKouSiji.Add

                        If Insert_D02_MIT_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PI_HdStruct.MIT_NO, PI_HdStruct.Bd.Item(i),
                                               PI_MntYmd, PO_ErrMsg) _
                                <> C_NORMAL Then
                            Exit Try
                        End If
                    Case Else
                End Select
            Next

            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                If Insert_DR01_MIT_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, FKDef.genmLogKbn.Insert,
                                            PI_MntYmd, PO_ErrMsg) <> C_NORMAL Then
                    Exit Try
                End If

                If Insert_DR02_MIT_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, FKDef.genmLogKbn.Insert,
                                        PI_MntYmd, PO_ErrMsg) <> C_NORMAL Then
                    Exit Try
                End If

            End If

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TranStart = False
            End If

            '採番残数警告
            If SaibanData.MAX_NO <> 0 AndAlso (SaibanData.MAX_NO - SaibanData.DATA_NO) < 50000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf & _
                                    "伝票分類＝見積のデータNoが、" & vbCrLf & _
                                    "あと " & Format(SaibanData.MAX_NO - SaibanData.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & _
                                    vbCrLf & _
                                    "システム担当者に連絡して下さい。"
            End If

            InsertOneDenpyo = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If TranStart = True Then
                    m_Com01.RollBack()
                    TranStart = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    '''  見積データ一件を更新処理
    ''' </summary>
    ''' <param name="PI_HdStruct">更新を行う見積データヘッダ(構造体)</param>
    ''' <param name="PO_ErrMsg">処理におけるエラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypMitHd,
                                    ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        UpdateOneDenpyo = C_ERROR

        Dim rtn As Integer
        Dim TranStart As Boolean = False

        Try

            PO_ErrMsg = ""

            '入力日コントロール処理
            '                         ***** 初期表示していたM001_SYSの値を誰かに取られているかも知れないので注意 *****
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = _
                 "伝票日付には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Try
            ElseIf Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = _
                 "伝票日付には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & _
                ")以下の日付のみ入力可能です。"
                Exit Try
            End If

            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    TranStart = True
                End If
            End If

            rtn = Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)

            Select Case rtn
                Case C_ERR_RETRY_MINUS100, C_ERR_MAXRETRY_MINUS150
                    UpdateOneDenpyo = rtn
                    Exit Try
                Case C_NORMAL
                    '処理なし
                Case Else
                    Exit Try
            End Select

            rtn = Update_D01_MIT_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)

            If rtn <> C_NORMAL Then
                Exit Try
            End If

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                Select Case PI_HdStruct.Bd.Item(i).KousinSiji
                    Case enmKouSiji.Add
                        rtn = Insert_D02_MIT_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PI_HdStruct.MIT_NO, PI_HdStruct.Bd(i),
                                                PI_MntYmd, PO_ErrMsg)
                        If rtn <> C_NORMAL Then
                            Exit Try
                        End If
                    Case enmKouSiji.Upd
                        rtn = Update_D02_MIT_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PI_HdStruct.MIT_NO, PI_HdStruct.Bd(i),
                                                   PI_MntYmd, PO_ErrMsg)
                        If rtn <> C_NORMAL Then
                            Exit Try
                        End If
                    Case enmKouSiji.Del
                        rtn = Delete_D02_MIT_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg, PI_HdStruct.Bd(i).MMEI_SEQ)
                        If rtn <> C_NORMAL Then
                            Exit Try
                        End If
                End Select
            Next

            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                rtn = Insert_DR01_MIT_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, FKDef.genmLogKbn.Update,
                                   PI_MntYmd, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If

                rtn = Insert_DR02_MIT_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, FKDef.genmLogKbn.Update,
                                        PI_MntYmd, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If

            End If

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TranStart = False
            End If

            UpdateOneDenpyo = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If TranStart = True Then
                    m_Com01.RollBack()
                    TranStart = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 見積データ一件を削除処理
    ''' </summary>
    ''' <param name="PI_HdStruct">削除を行う見積データヘッダ(構造体)</param>
    ''' <param name="PO_ErrMsg">処理におけるエラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypMitHd,
                                    ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        DeleteOneDenpyo = C_ERROR

        Dim rtn As Integer
        Dim TranStart As Boolean = False

        Try

            PO_ErrMsg = ""

            '入力日コントロール処理
            '                         ***** 初期表示していたM001_SYSの値を誰かに取られているかも知れないので注意 *****
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = _
                 "伝票日付には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Try
            ElseIf Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = _
                 "伝票日付には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & _
                ")以下の日付のみ入力可能です。"
                Exit Try
            End If

            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    TranStart = True
                End If
            End If

            rtn = Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)

            Select Case rtn
                Case C_ERR_RETRY_MINUS100, C_ERR_MAXRETRY_MINUS150
                    DeleteOneDenpyo = rtn
                    Exit Try
                Case C_NORMAL
                    '処理なし
                Case Else
                    Exit Try
            End Select

            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                rtn = Insert_DR01_MIT_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, FKDef.genmLogKbn.Delete,
                                   PI_MntYmd, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If

                rtn = Insert_DR02_MIT_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, FKDef.genmLogKbn.Delete,
                                        PI_MntYmd, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If

            End If

            rtn = Delete_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg)

            If rtn <> C_NORMAL Then
                Exit Try
            End If

            rtn = Delete_D02_MIT_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg)
            If rtn <> C_NORMAL Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TranStart = False
            End If

            DeleteOneDenpyo = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If TranStart = True Then
                    m_Com01.RollBack()
                    TranStart = False
                End If
            End If
        End Try

    End Function

#Region "=====<< ロック処理関連 >>====="

    ''' <summary>
    ''' 見積ヘッダー用ロック+データ存在チェック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_MDataNo">対象の見積データNo</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <param name="PI_OldCnter"></param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Lock_D01_MIT_HD(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Lock_D01_MIT_HD = C_ERROR

        Dim rtn As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            'SQL文字列の作成
            strSql = ""
            strSql = strSql & "SELECT CNTER FROM D01_MIT_HD WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            strSql = strSql & " MDATA_NO = " & CStr(PI_MDataNo) & " AND "
            strSql = strSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            'SQLの実行
            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql, ds, "")

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    If PI_OldCnter <> -1 Then
                        If (CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter) Then
                            Lock_D01_MIT_HD = C_ERR_RETRY_MINUS100
                            PO_ErrMsg = "対象の見積データに対して他端末もしくは自端末により更新処理が行われています。" & vbCrLf &
                                        "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                            Exit Try
                        End If
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    Lock_D01_MIT_HD = C_ERR_MAXRETRY_MINUS150
                    PO_ErrMsg = "対象の見積データは他端末もしくは自端末により削除されています。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の見積データのロックに失敗しました。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Try
            End Select

            Lock_D01_MIT_HD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '処理無し
            End Try
        End Try

    End Function

#End Region

#Region "=====<< 通常テーブル操作関連 >>====="

    ''' <summary>
    ''' 見積ヘッダー(D01_MIT_HD)追加処理
    ''' </summary>
    ''' <param name="PI_HdStruct">対象の見積ヘッダデータ(構造体)</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Insert_D01_MIT_HD(ByRef PI_HdStruct As gtypMitHd,
                    ByVal PI_MntYmd As String,
                    ByRef PO_ErrMsg As String) As Integer

        Insert_D01_MIT_HD = C_ERROR

        Dim rtn As Com01Def.Com01Err

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("INSERT INTO D01_MIT_HD (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" DEN_YMD, ")
            strSql.AppendLine(" TIKU_CD, ")
            strSql.AppendLine(" TOKSK_CD, ")
            strSql.AppendLine(" TOKSK_NM1, ")
            strSql.AppendLine(" TOKSK_NM2, ")
            strSql.AppendLine(" GOTANTOU, ")
            strSql.AppendLine(" TAX_PROC_FL, ")
            strSql.AppendLine(" TAN_CD, ")
            strSql.AppendLine(" BUKA_CD, ")
            strSql.AppendLine(" JIGYOU_CD, ")
            strSql.AppendLine(" KENMEI, ")
            strSql.AppendLine(" NOUNYU_CD, ")
            strSql.AppendLine(" NOUNYU_NM1, ")
            strSql.AppendLine(" NOUNYU_NM2, ")
            strSql.AppendLine(" POST_NO, ")
            strSql.AppendLine(" ADR1, ")
            strSql.AppendLine(" ADR2, ")
            strSql.AppendLine(" ADR3, ")
            strSql.AppendLine(" ADR4, ")
            strSql.AppendLine(" TELNO, ")
            strSql.AppendLine(" FAXNO, ")
            strSql.AppendLine(" NOUNYU_GOTANTOU, ")

            strSql.AppendLine(" MIT_STATE, ")
            strSql.AppendLine(" JYU_KAKUDO, ")
            strSql.AppendLine(" JYU_RELAY_FL, ")
            strSql.AppendLine(" NOUNYUKIGEN_CD, ")
            strSql.AppendLine(" NOUNYUKIGEN_NM, ")
            strSql.AppendLine(" NOUNYUBASYO_CD, ")
            strSql.AppendLine(" NOUNYUBASYO_NM, ")
            strSql.AppendLine(" TORIHIKI_CD, ")
            strSql.AppendLine(" TORIHIKI_NM, ")
            strSql.AppendLine(" YUKOKIGEN_CD, ")
            strSql.AppendLine(" YUKOKIGEN_NM, ")
            strSql.AppendLine(" TEKI_CD, ")
            strSql.AppendLine(" TEKI_NM1, ")
            strSql.AppendLine(" TEKI_NM2, ")
            strSql.AppendLine(" TUKA_CD, ")
            strSql.AppendLine(" RATE, ")
            strSql.AppendLine(" SHIP_VIA, ")
            strSql.AppendLine(" VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" VESSEL_NAME, ")

            strSql.AppendLine(" MEMO, ")
            strSql.AppendLine(" CHECK_FL, ")
            strSql.AppendLine(" DEN_FL, ")
            strSql.AppendLine(" DEN_GAI_FL, ")
            strSql.AppendLine(" TOTAL_KIN, ")
            strSql.AppendLine(" LINE_CNT, ")

            strSql.AppendLine(" MNT_PG_ID, ")
            strSql.AppendLine(" MNT_PC_NM, ")

            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") VALUES (")
            strSql.AppendLine(" '" & PI_HdStruct.KAISYA_CD & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.MDATA_NO) & ", ")
            strSql.AppendLine(" '" & Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.DEN_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TIKU_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TOKSK_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.TAN_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.BUKA_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.JIGYOU_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.NOUNYU_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ")

            strSql.AppendLine(" " & CStr(PI_HdStruct.MIT_STATE) & ", ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.JYU_KAKUDO, False) & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.JYU_RELAY_FL) & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.NOUNYUKIGEN_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYUKIGEN_NM, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.NOUNYUBASYO_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYUBASYO_NM, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TORIHIKI_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TORIHIKI_NM, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.YUKOKIGEN_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.YUKOKIGEN_NM, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TEKI_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TUKA_CD & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.RATE) & ", ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ")

            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.CHECK_FL) & ", ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.DEN_FL) & ", ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.DEN_GAI_FL) & ", ")

            Dim wTotalKin_Dec As Decimal = 0                        '見積金額合計
            Dim wLineCnt As Integer = 0                             '行数
            '-----<< 明細行の値を取得して設定 >>-----
            '--- TOTAL_KIN：﻿合計金額 ---
            '[計算式] ＝Σ（税抜・自社(LOSS_FL=0)の行数.全行の「1件税抜」＋「1件合計税」） ※税抜・自社以外の行数は 合計金額には影響しません。
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                If PI_HdStruct.Bd.Item(i).KousinSiji = enmKouSiji.Add Or PI_HdStruct.Bd.Item(i).KousinSiji = enmKouSiji.Upd Then
                    With PI_HdStruct.Bd.Item(i)
                        '合計金額
                        If .DelChk = False AndAlso .LOSS_FL = 0 Then          'add 20140811
                            wTotalKin_Dec = wTotalKin_Dec + .ZEIOFF + .IKKATUZEI
                        End If

                        If .LINE_NO >= gunyNEBIKI_LAST_LINE_NO Then
                            wTotalKin_Dec = wTotalKin_Dec + .ZEIOFF + .IKKATUZEI
                        End If

                        '行数
                        If .DelChk = False Then                                                     '削除済は除外
                            If .DENKU_CD = "991" OrElse .DENKU_CD = "992" Then                      '991,992行はカウントする
                                wLineCnt = wLineCnt + 1
                            ElseIf .LINE_NO < gunyNEBIKI_LAST_LINE_NO Then                          '値引き行グループ行はカウントする
                                wLineCnt = wLineCnt + 1
                            End If
                        End If
                    End With
                End If
            Next


            strSql.AppendLine(" " & CStr(wTotalKin_Dec) & ", ")
            strSql.AppendLine(" " & CStr(wLineCnt) & ", ")

            '===== 20140306   ＴＢＬ制約対応 =====
            strSql.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            strSql.AppendLine(" N'" & gstrTanmatuName & "', ")


            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.INPMAN & "', ")
            strSql.AppendLine(" " & CStr(0) & " ")
            strSql.AppendLine(") ")

            rtn = m_Com01.RunSql(strSql.ToString)

            Select Case rtn
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_HdStruct.MDATA_NO) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_HdStruct.MDATA_NO) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データヘッダの追加に失敗しました。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_HdStruct.MDATA_NO) & "])"
                    Exit Try
            End Select

            Insert_D01_MIT_HD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積ヘッダー(D01_MIT_HD)更新処理
    ''' </summary>
    ''' <param name="PI_HdStruct">対象の見積ヘッダデータ(構造体)</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Update_D01_MIT_HD(ByRef PI_HdStruct As gtypMitHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Update_D01_MIT_HD = C_ERROR

        Dim rtn As Com01Def.Com01Err
        Dim iUpdCnt As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("UPDATE D01_MIT_HD SET ")
            strSql.AppendLine(" MIT_NO = '" & Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" DEN_YMD = '" & PI_HdStruct.DEN_YMD & "', ")
            strSql.AppendLine(" TIKU_CD = '" & PI_HdStruct.TIKU_CD & "', ")
            strSql.AppendLine(" TOKSK_CD = '" & PI_HdStruct.TOKSK_CD & "', ")
            strSql.AppendLine(" TOKSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            strSql.AppendLine(" TOKSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            strSql.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            strSql.AppendLine(" TAX_PROC_FL = " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            strSql.AppendLine(" TAN_CD = '" & PI_HdStruct.TAN_CD & "', ")
            strSql.AppendLine(" BUKA_CD = '" & PI_HdStruct.BUKA_CD & "', ")
            strSql.AppendLine(" JIGYOU_CD = '" & PI_HdStruct.JIGYOU_CD & "', ")
            strSql.AppendLine(" KENMEI = N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            strSql.AppendLine(" NOUNYU_CD = '" & PI_HdStruct.NOUNYU_CD & "', ")
            strSql.AppendLine(" NOUNYU_NM1 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            strSql.AppendLine(" NOUNYU_NM2 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            strSql.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            strSql.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            strSql.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            strSql.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            strSql.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            strSql.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            strSql.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            strSql.AppendLine(" NOUNYU_GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ")

            strSql.AppendLine(" MIT_STATE = " & CStr(PI_HdStruct.MIT_STATE) & ", ")
            strSql.AppendLine(" JYU_KAKUDO = N'" & Com06_ForSql(PI_HdStruct.JYU_KAKUDO, False) & "', ")
            strSql.AppendLine(" JYU_RELAY_FL = " & CStr(PI_HdStruct.JYU_RELAY_FL) & ", ")
            strSql.AppendLine(" NOUNYUKIGEN_CD = '" & PI_HdStruct.NOUNYUKIGEN_CD & "', ")
            strSql.AppendLine(" NOUNYUKIGEN_NM = N'" & Com06_ForSql(PI_HdStruct.NOUNYUKIGEN_NM, False) & "', ")
            strSql.AppendLine(" NOUNYUBASYO_CD = '" & PI_HdStruct.NOUNYUBASYO_CD & "', ")
            strSql.AppendLine(" NOUNYUBASYO_NM = N'" & Com06_ForSql(PI_HdStruct.NOUNYUBASYO_NM, False) & "', ")
            strSql.AppendLine(" TORIHIKI_CD = '" & PI_HdStruct.TORIHIKI_CD & "', ")
            strSql.AppendLine(" TORIHIKI_NM = N'" & Com06_ForSql(PI_HdStruct.TORIHIKI_NM, False) & "', ")
            strSql.AppendLine(" YUKOKIGEN_CD = '" & PI_HdStruct.YUKOKIGEN_CD & "', ")
            strSql.AppendLine(" YUKOKIGEN_NM = N'" & Com06_ForSql(PI_HdStruct.YUKOKIGEN_NM, False) & "', ")
            strSql.AppendLine(" TEKI_CD = '" & PI_HdStruct.TEKI_CD & "', ")
            strSql.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            strSql.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            strSql.AppendLine(" TUKA_CD = '" & PI_HdStruct.TUKA_CD & "', ")
            strSql.AppendLine(" RATE = " & CStr(PI_HdStruct.RATE) & ", ")
            strSql.AppendLine(" SHIP_VIA = N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            strSql.AppendLine(" VESSEL_NAME_TITLE = N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ")
            strSql.AppendLine(" VESSEL_NAME = N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ")

            strSql.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            strSql.AppendLine(" CHECK_FL = " & CStr(PI_HdStruct.CHECK_FL) & ", ")
            strSql.AppendLine(" DEN_FL = " & CStr(PI_HdStruct.DEN_FL) & ", ")
            strSql.AppendLine(" DEN_GAI_FL = " & CStr(PI_HdStruct.DEN_GAI_FL) & ", ")

            Dim wTotalKin_Dec As Decimal = 0                        '見積金額合計
            Dim wLineCnt As Integer = 0                             '行数
            '-----<< 明細行の値を取得して設定 >>-----
            '--- TOTAL_KIN：﻿合計金額 ---
            '[計算式] ＝Σ（税抜・自社(LOSS_FL=0)の行数.全行の「1件税抜」＋「1件合計税」） ※税抜・自社以外の行数は 合計金額には影響しません。
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                If PI_HdStruct.Bd.Item(i).KousinSiji = enmKouSiji.Add Or PI_HdStruct.Bd.Item(i).KousinSiji = enmKouSiji.Upd Then
                    With PI_HdStruct.Bd.Item(i)
                        '合計金額
                        If .DelChk = False AndAlso .LOSS_FL = 0 Then          'add 20140811
                            wTotalKin_Dec = wTotalKin_Dec + .ZEIOFF + .IKKATUZEI
                        End If

                        If .LINE_NO >= gunyNEBIKI_LAST_LINE_NO Then
                            wTotalKin_Dec = wTotalKin_Dec + .ZEIOFF + .IKKATUZEI
                        End If

                        '行数
                        If .DelChk = False Then                                                     '削除済は除外
                            If .DENKU_CD = "991" OrElse .DENKU_CD = "992" Then                      '991,992行はカウントする
                                wLineCnt = wLineCnt + 1
                            ElseIf .LINE_NO < gunyNEBIKI_LAST_LINE_NO Then                          '値引き行グループ行はカウントする
                                wLineCnt = wLineCnt + 1
                            End If
                        End If
                    End With
                End If
            Next
            strSql.AppendLine(" TOTAL_KIN = " & CStr(wTotalKin_Dec) & ", ")
            strSql.AppendLine(" LINE_CNT = " & CStr(wLineCnt) & ", ")

            strSql.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            strSql.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")

            strSql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" INPMAN = '" & PI_HdStruct.INPMAN & "', ")
            strSql.AppendLine(" CNTER = (CNTER + 1) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" MDATA_NO = " & CStr(PI_HdStruct.MDATA_NO) & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & PI_HdStruct.KAISYA_CD & "' ")

            rtn = m_Com01.RunSql(strSql.ToString, iUpdCnt)

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                                    "(見積データヘッダ　データNo[" & CStr(PI_HdStruct.MDATA_NO) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_HdStruct.MDATA_NO) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データヘッダの更新に失敗しました。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_HdStruct.MDATA_NO) & "])"
                    Exit Try
            End Select

            Update_D01_MIT_HD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積ヘッダー(D01_MIT_HD)削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">対象の会社CD</param>
    ''' <param name="PI_MDataNo">対象の見積データNo</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Delete_D01_MIT_HD(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Delete_D01_MIT_HD = C_ERROR

        Dim rtn As Com01Def.Com01Err

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("DELETE FROM D01_MIT_HD ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" MDATA_NO = " & CStr(PI_MDataNo) & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            rtn = m_Com01.RunSql(strSql.ToString)

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_MDataNo) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データヘッダの更新に失敗しました。" & vbCrLf &
                                "(見積データヘッダ　データNo[" & CStr(PI_MDataNo) & "])"
                    Exit Try
            End Select

            Delete_D01_MIT_HD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積ボディー(D02_MIT_BD)追加処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">追加を行う会社CD</param>
    ''' <param name="PI_MDataNo">追加を行うデータNo</param>
    ''' <param name="PI_BdStruct">追加を行う見積ボディーデータ(構造体)</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Insert_D02_MIT_BD(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByVal PI_MitNo As String, ByRef PI_BdStruct As gtypMitBd,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Insert_D02_MIT_BD = C_ERROR

        Dim rtn As Com01Def.Com01Err

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("INSERT INTO D02_MIT_BD (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" MMEI_SEQ, ")
            strSql.AppendLine(" LINE_NO, ")
            strSql.AppendLine(" DENKU_CD, ")
            strSql.AppendLine(" LOSS_FL, ")
            strSql.AppendLine(" JYU_SUMI_FL, ")
            strSql.AppendLine(" SOUKO_CD, ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" HIN_NM1, ")
            strSql.AppendLine(" KIKAKU, ")
            strSql.AppendLine(" HIN_SYU_CD, ")
            strSql.AppendLine(" KAZEI_CD, ")
            strSql.AppendLine(" ZEIRIT, ")
            strSql.AppendLine(" G_TANKA_FL, ")
            strSql.AppendLine(" TANKA_FL, ")
            strSql.AppendLine(" IRI_SUR, ")
            strSql.AppendLine(" CASE_SUR, ")
            strSql.AppendLine(" TANI_JUR, ")
            strSql.AppendLine(" SUR, ")
            strSql.AppendLine(" TANI_NM, ")
            strSql.AppendLine(" JUR, ")
            strSql.AppendLine(" TANKA, ")
            strSql.AppendLine(" KIN, ")
            strSql.AppendLine(" ZEIOFF, ")
            strSql.AppendLine(" ZEI, ")
            strSql.AppendLine(" IKKATUZEI, ")
            strSql.AppendLine(" GENTANKA, ")
            strSql.AppendLine(" GEN_ZEIOFF, ")
            strSql.AppendLine(" GAI_TANKA, ")
            strSql.AppendLine(" GAI_KIN, ")
            strSql.AppendLine(" SIRSK_CD, ")
            strSql.AppendLine(" BIKOU, ")
            strSql.AppendLine(" BIKOU2, ")
            strSql.AppendLine(" CHECK_MK, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") VALUES (")
            strSql.AppendLine(" '" & PI_KaisyaCd & "', ")
            strSql.AppendLine(" " & CStr(PI_MDataNo) & ", ")
            strSql.AppendLine(" '" & Com06_ForSql(PI_MitNo.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.MMEI_SEQ) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.LINE_NO) & ", ")
            strSql.AppendLine(" '" & PI_BdStruct.DENKU_CD & "', ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.LOSS_FL) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.JYU_SUMI_FL) & ", ")
            strSql.AppendLine(" '" & PI_BdStruct.SOUKO_CD & "', ")
            strSql.AppendLine(" '" & PI_BdStruct.HIN_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            strSql.AppendLine(" '" & PI_BdStruct.HIN_SYU_CD & "', ")
            strSql.AppendLine(" '" & PI_BdStruct.KAZEI_CD & "', ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.ZEIRIT) & ", ")
            strSql.AppendLine(" '" & PI_BdStruct.G_TANKA_FL & "', ")
            strSql.AppendLine(" '" & PI_BdStruct.TANKA_FL & "', ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.IRI_SUR) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.CASE_SUR) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.TANI_JUR) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.SUR) & ", ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            If PI_BdStruct.JUR <= 9999999D Then
                strSql.AppendLine(" " & CStr(PI_BdStruct.JUR) & ", ")
            Else
                strSql.AppendLine(" 0, ")
            End If
            strSql.AppendLine(" " & CStr(PI_BdStruct.TANKA) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.KIN) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.ZEIOFF) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.ZEI) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.IKKATUZEI) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.GENTANKA) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.GEN_ZEIOFF) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.GAI_TANKA) & ", ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.GAI_KIN) & ", ")
            strSql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SIRSK_CD, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            strSql.AppendLine(" " & CStr(PI_BdStruct.CHECK_MK) & ", ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            strSql.AppendLine(" " & CStr(0) & " ")
            strSql.AppendLine(") ")

            rtn = m_Com01.RunSql(strSql.ToString)

            Select Case rtn
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.MMEI_SEQ) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.MMEI_SEQ) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データボディの追加に失敗しました。" & vbCrLf &
                                "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.MMEI_SEQ) & "])"
                    Exit Try
            End Select

            Insert_D02_MIT_BD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積ボディー(D02_MIT_BD)更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">更新を行う会社CD</param>
    ''' <param name="PI_MDataNo">更新を行うデータNo</param>
    ''' <param name="PI_BdStruct">更新を行う見積ボディーデータ(構造体)</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Update_D02_MIT_BD(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByVal PI_MitNo As String, ByRef PI_BdStruct As gtypMitBd,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Update_D02_MIT_BD = C_ERROR

        Dim rtn As Com01Def.Com01Err
        Dim iUpdCnt As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("UPDATE D02_MIT_BD SET ")
            strSql.AppendLine(" MIT_NO = '" & Com06_ForSql(PI_MitNo.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" LINE_NO = " & CStr(PI_BdStruct.LINE_NO) & ", ")
            strSql.AppendLine(" DENKU_CD = '" & PI_BdStruct.DENKU_CD & "', ")
            strSql.AppendLine(" LOSS_FL = " & CStr(PI_BdStruct.LOSS_FL) & ", ")
            strSql.AppendLine(" JYU_SUMI_FL = " & CStr(PI_BdStruct.JYU_SUMI_FL) & ", ")
            strSql.AppendLine(" SOUKO_CD = '" & PI_BdStruct.SOUKO_CD & "', ")
            strSql.AppendLine(" HIN_CD = '" & PI_BdStruct.HIN_CD & "', ")
            strSql.AppendLine(" HIN_NM1 = N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            strSql.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            strSql.AppendLine(" HIN_SYU_CD = '" & PI_BdStruct.HIN_SYU_CD & "', ")
            strSql.AppendLine(" KAZEI_CD = '" & PI_BdStruct.KAZEI_CD & "', ")
            strSql.AppendLine(" ZEIRIT = " & CStr(PI_BdStruct.ZEIRIT) & ", ")
            strSql.AppendLine(" TANKA_FL = '" & PI_BdStruct.TANKA_FL & "', ")
            strSql.AppendLine(" G_TANKA_FL = '" & PI_BdStruct.G_TANKA_FL & "', ")
            strSql.AppendLine(" IRI_SUR = " & CStr(PI_BdStruct.IRI_SUR) & ", ")
            strSql.AppendLine(" CASE_SUR = " & CStr(PI_BdStruct.CASE_SUR) & ", ")
            strSql.AppendLine(" TANI_JUR = " & CStr(PI_BdStruct.TANI_JUR) & ", ")
            strSql.AppendLine(" SUR = " & CStr(PI_BdStruct.SUR) & ", ")
            strSql.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            If PI_BdStruct.JUR <= 9999999D Then
                strSql.AppendLine(" JUR = " & CStr(PI_BdStruct.JUR) & ", ")
            Else
                strSql.AppendLine(" JUR = 0, ")
            End If
            strSql.AppendLine(" TANKA = " & CStr(PI_BdStruct.TANKA) & ", ")
            strSql.AppendLine(" KIN = " & CStr(PI_BdStruct.KIN) & ", ")
            strSql.AppendLine(" ZEIOFF = " & CStr(PI_BdStruct.ZEIOFF) & ", ")
            strSql.AppendLine(" ZEI = " & CStr(PI_BdStruct.ZEI) & ", ")
            strSql.AppendLine(" IKKATUZEI = " & CStr(PI_BdStruct.IKKATUZEI) & ", ")
            strSql.AppendLine(" GENTANKA = " & CStr(PI_BdStruct.GENTANKA) & ", ")
            strSql.AppendLine(" GEN_ZEIOFF = " & CStr(PI_BdStruct.GEN_ZEIOFF) & ", ")
            strSql.AppendLine(" GAI_TANKA = " & CStr(PI_BdStruct.GAI_TANKA) & ", ")
            strSql.AppendLine(" GAI_KIN = " & CStr(PI_BdStruct.GAI_KIN) & ", ")
            strSql.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_BdStruct.SIRSK_CD, False) & "', ")
            strSql.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            strSql.AppendLine(" BIKOU2 = N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            strSql.AppendLine(" CHECK_MK = " & CStr(PI_BdStruct.CHECK_MK) & ", ")
            strSql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" INPMAN = '" & PI_BdStruct.INPMAN & "', ")
            strSql.AppendLine(" CNTER = (CNTER + 1) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" MDATA_NO = " & CStr(PI_MDataNo) & " AND ")
            strSql.AppendLine(" MMEI_SEQ = " & CStr(PI_BdStruct.MMEI_SEQ) & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            rtn = m_Com01.RunSql(strSql.ToString, iUpdCnt)

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                                    "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.MMEI_SEQ) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.MMEI_SEQ) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データボディの更新に失敗しました。" & vbCrLf &
                                "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.MMEI_SEQ) & "])"
                    Exit Try
            End Select

            Update_D02_MIT_BD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積ボディー(D02_MIT_BD)削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">対象の会社CD</param>
    ''' <param name="PI_MDataNo">対象の見積データNo</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <param name="PI_JMeiSeq">対象の明細SEQ（省略した場合は全SEQ対象）</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Delete_D02_MIT_BD(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_JMeiSeq As Integer = -1) As Integer

        Delete_D02_MIT_BD = C_ERROR

        Try

            PO_ErrMsg = ""

            Dim rtn As Com01Def.Com01Err

            Dim strSql As String = ""

            strSql = strSql & "DELETE FROM D02_MIT_BD "
            strSql = strSql & "WHERE "
            strSql = strSql & " MDATA_NO = " & CStr(PI_MDataNo) & " AND "
            If PI_JMeiSeq <> -1 Then
                strSql = strSql & " MMEI_SEQ = " & CStr(PI_JMeiSeq) & " AND "
            End If
            strSql = strSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            rtn = m_Com01.RunSql(strSql)

            Select Case rtn
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If PI_JMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データボディの更新に失敗しました。"
                    If PI_JMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(見積データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            Delete_D02_MIT_BD = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

#End Region

#Region "=====<< ログテーブル操作関連 >>====="

    ''' <summary>
    ''' 見積ヘッダーログ(D01_MIT_HD_LOG)追加処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">追加を行う会社CD</param>
    ''' <param name="PI_MDataNo">追加を行うデータNo</param>
    ''' <param name="PI_LogKbn">ログ区分(1：追加, 2：更新，9：削除)</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Insert_DR01_MIT_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByVal PI_LogKbn As FKDef.genmLogKbn,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Insert_DR01_MIT_HD_LOG = C_ERROR

        Dim rtn As Com01Def.Com01Err

        Dim strSql As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("INSERT INTO DR01_MIT_HD_LOG (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" DEN_YMD, ")
            strSql.AppendLine(" TIKU_CD, ")
            strSql.AppendLine(" TOKSK_CD, ")
            strSql.AppendLine(" TOKSK_NM1, ")
            strSql.AppendLine(" TOKSK_NM2, ")
            strSql.AppendLine(" GOTANTOU, ")
            strSql.AppendLine(" TAX_PROC_FL, ")
            strSql.AppendLine(" TAN_CD, ")
            strSql.AppendLine(" BUKA_CD, ")
            strSql.AppendLine(" JIGYOU_CD, ")
            strSql.AppendLine(" KENMEI, ")
            strSql.AppendLine(" NOUNYU_CD, ")
            strSql.AppendLine(" NOUNYU_NM1, ")
            strSql.AppendLine(" NOUNYU_NM2, ")
            strSql.AppendLine(" POST_NO, ")
            strSql.AppendLine(" ADR1, ")
            strSql.AppendLine(" ADR2, ")
            strSql.AppendLine(" ADR3, ")
            strSql.AppendLine(" ADR4, ")
            strSql.AppendLine(" TELNO, ")
            strSql.AppendLine(" FAXNO, ")
            strSql.AppendLine(" NOUNYU_GOTANTOU, ")

            strSql.AppendLine(" MIT_STATE, ")
            strSql.AppendLine(" JYU_KAKUDO, ")
            strSql.AppendLine(" JYU_RELAY_FL, ")
            strSql.AppendLine(" NOUNYUKIGEN_CD, ")
            strSql.AppendLine(" NOUNYUKIGEN_NM, ")
            strSql.AppendLine(" NOUNYUBASYO_CD, ")
            strSql.AppendLine(" NOUNYUBASYO_NM, ")
            strSql.AppendLine(" TORIHIKI_CD, ")
            strSql.AppendLine(" TORIHIKI_NM, ")
            strSql.AppendLine(" YUKOKIGEN_CD, ")
            strSql.AppendLine(" YUKOKIGEN_NM, ")
            strSql.AppendLine(" TEKI_CD, ")
            strSql.AppendLine(" TEKI_NM1, ")
            strSql.AppendLine(" TEKI_NM2, ")
            strSql.AppendLine(" TUKA_CD, ")
            strSql.AppendLine(" RATE, ")
            strSql.AppendLine(" SHIP_VIA, ")
            strSql.AppendLine(" VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" VESSEL_NAME, ")

            strSql.AppendLine(" MEMO, ")
            strSql.AppendLine(" CHECK_FL, ")
            strSql.AppendLine(" DEN_FL, ")
            strSql.AppendLine(" DEN_GAI_FL, ")
            strSql.AppendLine(" TOTAL_KIN, ")
            strSql.AppendLine(" LINE_CNT, ")

            strSql.AppendLine(" MNT_PG_ID, ")
            strSql.AppendLine(" MNT_PC_NM, ")
            strSql.AppendLine(" LOG_FL, ")

            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" MH.KAISYA_CD, ")
            strSql.AppendLine(" MH.MDATA_NO, ")
            strSql.AppendLine(" MH.MIT_NO, ")
            strSql.AppendLine(" MH.DEN_YMD, ")
            strSql.AppendLine(" MH.TIKU_CD, ")
            strSql.AppendLine(" MH.TOKSK_CD, ")
            strSql.AppendLine(" MH.TOKSK_NM1, ")
            strSql.AppendLine(" MH.TOKSK_NM2, ")
            strSql.AppendLine(" MH.GOTANTOU, ")
            strSql.AppendLine(" MH.TAX_PROC_FL, ")
            strSql.AppendLine(" MH.TAN_CD, ")
            strSql.AppendLine(" MH.BUKA_CD, ")
            strSql.AppendLine(" MH.JIGYOU_CD, ")
            strSql.AppendLine(" MH.KENMEI, ")
            strSql.AppendLine(" MH.NOUNYU_CD, ")
            strSql.AppendLine(" MH.NOUNYU_NM1, ")
            strSql.AppendLine(" MH.NOUNYU_NM2, ")
            strSql.AppendLine(" MH.POST_NO, ")
            strSql.AppendLine(" MH.ADR1, ")
            strSql.AppendLine(" MH.ADR2, ")
            strSql.AppendLine(" MH.ADR3, ")
            strSql.AppendLine(" MH.ADR4, ")
            strSql.AppendLine(" MH.TELNO, ")
            strSql.AppendLine(" MH.FAXNO, ")
            strSql.AppendLine(" MH.NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" MH.MIT_STATE, ")
            strSql.AppendLine(" MH.JYU_KAKUDO, ")
            strSql.AppendLine(" MH.JYU_RELAY_FL, ")
            strSql.AppendLine(" MH.NOUNYUKIGEN_CD, ")
            strSql.AppendLine(" MH.NOUNYUKIGEN_NM, ")
            strSql.AppendLine(" MH.NOUNYUBASYO_CD, ")
            strSql.AppendLine(" MH.NOUNYUBASYO_NM, ")
            strSql.AppendLine(" MH.TORIHIKI_CD, ")
            strSql.AppendLine(" MH.TORIHIKI_NM, ")
            strSql.AppendLine(" MH.YUKOKIGEN_CD, ")
            strSql.AppendLine(" MH.YUKOKIGEN_NM, ")
            strSql.AppendLine(" MH.TEKI_CD, ")
            strSql.AppendLine(" MH.TEKI_NM1, ")
            strSql.AppendLine(" MH.TEKI_NM2, ")
            strSql.AppendLine(" MH.TUKA_CD, ")
            strSql.AppendLine(" MH.RATE, ")
            strSql.AppendLine(" MH.SHIP_VIA, ")
            strSql.AppendLine(" MH.VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" MH.VESSEL_NAME, ")
            strSql.AppendLine(" MH.MEMO, ")
            strSql.AppendLine(" MH.CHECK_FL, ")
            strSql.AppendLine(" MH.DEN_FL, ")
            strSql.AppendLine(" MH.DEN_GAI_FL, ")
            strSql.AppendLine(" MH.TOTAL_KIN, ")
            strSql.AppendLine(" MH.LINE_CNT, ")

            strSql.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")                                   '===== 20140306   ＴＢＬ制約対応 =====
            strSql.AppendLine(" '" & gstrTanmatuName & "', ")

            strSql.AppendLine(" '" & PI_LogKbn & "', ")

            strSql.AppendLine(" MH.TRK_YMD, ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSql.AppendLine(" '" & gstrInpMan & "', ")
            Else
                strSql.AppendLine(" MH.INPMAN, ")
            End If
            strSql.AppendLine(" MH.CNTER ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D01_MIT_HD AS MH ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" MH.MDATA_NO = " & CStr(PI_MDataNo) & " AND ")
            strSql.AppendLine(" MH.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            rtn = m_Com01.RunSql(strSql.ToString)

            Select Case rtn
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(見積履歴データヘッダ　データNo[" & CStr(PI_MDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(見積履歴データヘッダ　データNo[" & CStr(PI_MDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積履歴データヘッダの追加に失敗しました。" & vbCrLf & _
                                "(見積履歴データヘッダ　データNo[" & CStr(PI_MDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            Insert_DR01_MIT_HD_LOG = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積ボディーログ(D02_MIT_BD_LOG)追加処理(すべて)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">追加を行う会社CD</param>
    ''' <param name="PI_MDataNo">追加を行うデータNo</param>
    ''' <param name="PI_LogKbn">ログ区分(1：追加, 2：更新，9：削除)</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常  0以外:異常</returns>
    Public Function Insert_DR02_MIT_BD_LOG_All(ByVal PI_KaisyaCd As String, ByVal PI_MDataNo As Integer, ByVal PI_LogKbn As FKDef.genmLogKbn,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Insert_DR02_MIT_BD_LOG_All = C_ERROR

        Dim rtn As Com01Def.Com01Err

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            strSql.AppendLine("INSERT INTO DR02_MIT_BD_LOG (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" MMEI_SEQ, ")
            strSql.AppendLine(" LINE_NO, ")
            strSql.AppendLine(" DENKU_CD, ")
            strSql.AppendLine(" LOSS_FL, ")
            strSql.AppendLine(" JYU_SUMI_FL, ")
            strSql.AppendLine(" SOUKO_CD, ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" HIN_NM1, ")
            strSql.AppendLine(" KIKAKU, ")
            strSql.AppendLine(" HIN_SYU_CD, ")
            strSql.AppendLine(" KAZEI_CD, ")
            strSql.AppendLine(" ZEIRIT, ")
            strSql.AppendLine(" G_TANKA_FL, ")
            strSql.AppendLine(" TANKA_FL, ")
            strSql.AppendLine(" IRI_SUR, ")
            strSql.AppendLine(" CASE_SUR, ")
            strSql.AppendLine(" TANI_JUR, ")
            strSql.AppendLine(" SUR, ")
            strSql.AppendLine(" TANI_NM, ")
            strSql.AppendLine(" JUR, ")
            strSql.AppendLine(" TANKA, ")
            strSql.AppendLine(" KIN, ")
            strSql.AppendLine(" ZEIOFF, ")
            strSql.AppendLine(" ZEI, ")
            strSql.AppendLine(" IKKATUZEI, ")
            strSql.AppendLine(" GENTANKA, ")
            strSql.AppendLine(" GEN_ZEIOFF, ")
            strSql.AppendLine(" GAI_TANKA, ")
            strSql.AppendLine(" GAI_KIN, ")
            strSql.AppendLine(" SIRSK_CD, ")
            strSql.AppendLine(" BIKOU, ")
            strSql.AppendLine(" BIKOU2, ")
            strSql.AppendLine(" CHECK_MK, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" MB.KAISYA_CD, ")
            strSql.AppendLine(" MB.MDATA_NO, ")
            strSql.AppendLine(" MB.MIT_NO, ")
            strSql.AppendLine(" MB.MMEI_SEQ, ")
            strSql.AppendLine(" MB.LINE_NO, ")
            strSql.AppendLine(" MB.DENKU_CD, ")
            strSql.AppendLine(" MB.LOSS_FL, ")
            strSql.AppendLine(" MB.JYU_SUMI_FL, ")
            strSql.AppendLine(" MB.SOUKO_CD, ")
            strSql.AppendLine(" MB.HIN_CD, ")
            strSql.AppendLine(" MB.HIN_NM1, ")
            strSql.AppendLine(" MB.KIKAKU, ")
            strSql.AppendLine(" MB.HIN_SYU_CD, ")
            strSql.AppendLine(" MB.KAZEI_CD, ")
            strSql.AppendLine(" MB.ZEIRIT, ")
            strSql.AppendLine(" MB.G_TANKA_FL, ")
            strSql.AppendLine(" MB.TANKA_FL, ")
            strSql.AppendLine(" MB.IRI_SUR, ")
            strSql.AppendLine(" MB.CASE_SUR, ")
            strSql.AppendLine(" MB.TANI_JUR, ")
            strSql.AppendLine(" MB.SUR, ")
            strSql.AppendLine(" MB.TANI_NM, ")
            strSql.AppendLine(" MB.JUR, ")
            strSql.AppendLine(" MB.TANKA, ")
            strSql.AppendLine(" MB.KIN, ")
            strSql.AppendLine(" MB.ZEIOFF, ")
            strSql.AppendLine(" MB.ZEI, ")
            strSql.AppendLine(" MB.IKKATUZEI, ")
            strSql.AppendLine(" MB.GENTANKA, ")
            strSql.AppendLine(" MB.GEN_ZEIOFF, ")
            strSql.AppendLine(" MB.GAI_TANKA, ")
            strSql.AppendLine(" MB.GAI_KIN, ")
            strSql.AppendLine(" MB.SIRSK_CD, ")
            strSql.AppendLine(" MB.BIKOU, ")
            strSql.AppendLine(" MB.BIKOU2, ")
            strSql.AppendLine(" MB.CHECK_MK, ")
            strSql.AppendLine(" MB.TRK_YMD, ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSql.AppendLine(" '" & gstrInpMan & "', ")
            Else
                strSql.AppendLine(" MB.INPMAN, ")
            End If
            strSql.AppendLine(" MB.CNTER ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D02_MIT_BD AS MB ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" MB.MDATA_NO = " & CStr(PI_MDataNo) & " AND ")
            strSql.AppendLine(" MB.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            rtn = m_Com01.RunSql(strSql.ToString)

            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    'OK
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(見積履歴データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & "全て" & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(見積履歴データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & "全て" & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積履歴データボディの追加に失敗しました。" & vbCrLf & _
                                "(見積履歴データボディ　データNo[" & CStr(PI_MDataNo) & "]　明細SEQ[" & "全て" & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            Insert_DR02_MIT_BD_LOG_All = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

#End Region

    Public Structure gtypMitBd

        Dim DelChk As Boolean

        Dim MMEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim LOSS_FL As FKDef.genmMitLossFl
        Dim JYU_SUMI_FL As FKDef.genmJyuSumiFl
        Dim SOUKO_CD As String
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim HIN_SYU_CD As String
        Dim KAZEI_CD As String
        Dim ZEIRIT As Integer
        Dim G_TANKA_FL As String
        Dim TANKA_FL As String
        Dim IRI_SUR As Decimal
        Dim CASE_SUR As Decimal
        Dim TANI_JUR As Decimal
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim JUR As Decimal
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim GENTANKA As Decimal
        Dim GEN_ZEIOFF As Decimal
        Dim GAI_TANKA As Decimal
        Dim GAI_KIN As Decimal
        Dim SIRSK_CD As String
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim CHECK_MK As Integer
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim CHG_YMD As String
        Dim INPMAN As String
        Dim CNTER As Integer

        Dim KousinSiji As enmKouSiji

        Dim DENKU_RM As String

        Dim SOUKO_RM As String
        Dim Sou_JIGYOU_CD As String

        Dim HIN_SYU_RM As String
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim KAZEI_RM As String

        Dim SIRSK_RM As String

        Dim Hin_JIGYOU_CD As String
        Dim Hin_LOT_FL As FKDef.genmLotFl
        Dim Hin_KAZEI_URICD As String
        Dim Hin_KAZEI_SIRCD As String
        Dim Hin_HGEN_TNK_NUKI As Decimal
        Dim Hin_LEAD_TIME As Integer
        Dim Hin_TANI_JUR As Decimal
        Dim Hin_HIRI_SUR As Decimal
        Dim Hin_JUR_TANI_NM As String

        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou
        Dim GenTnk_Standard As Decimal
        Dim GenTnk_ZaikoTnk As Decimal
        Dim Hin_ZAIKO_TNK_NUKI As Decimal
        Dim Hin_ZAIKO_JUR_TNK_NUKI As Decimal


        Public Sub Initialize()

            DelChk = False

            MMEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            LOSS_FL = FKDef.genmMitLossFl.Taisyogai
            JYU_SUMI_FL = FKDef.genmJyuSumiFl.Taisyogai
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            KAZEI_CD = ""
            ZEIRIT = 0
            G_TANKA_FL = "P"
            TANKA_FL = "P"
            IRI_SUR = 0
            CASE_SUR = 0
            TANI_JUR = 0
            SUR = 0
            TANI_NM = ""
            JUR = 0
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            GENTANKA = 0
            GEN_ZEIOFF = 0
            GAI_TANKA = 0
            GAI_KIN = 0
            SIRSK_CD = ""
            BIKOU = ""
            BIKOU2 = ""
            CHECK_MK = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1

            KousinSiji = enmKouSiji.Skip

            DENKU_RM = ""

            SOUKO_RM = ""
            Sou_JIGYOU_CD = ""

            HIN_SYU_RM = ""
            HIN_SYU_BNR = 0
            KAZEI_RM = ""

            SIRSK_RM = ""

            Hin_JIGYOU_CD = ""
            Hin_LOT_FL = FKDef.genmLotFl.Normal
            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_LEAD_TIME = 0
            Hin_TANI_JUR = 0
            Hin_HIRI_SUR = 0
            Hin_JUR_TANI_NM = ""
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            GenTnk_Standard = 0
            GenTnk_ZaikoTnk = 0
            Hin_ZAIKO_TNK_NUKI = 0
            Hin_ZAIKO_JUR_TNK_NUKI = 0

        End Sub

        Public Function Clone() As gtypMitBd
            Return DirectCast(Me.MemberwiseClone, gtypMitBd)
        End Function

    End Structure

    Public Structure gtypMitHd
        Dim KAISYA_CD As String
        Dim MDATA_NO As Integer
        Dim MIT_NO As String
        Dim DEN_YMD As String
        Dim TIKU_CD As String
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim GOTANTOU As String
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TAN_CD As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim KENMEI As String
        Dim NOUNYU_CD As String
        Dim NOUNYU_NM1 As String
        Dim NOUNYU_NM2 As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim ADR3 As String
        Dim ADR4 As String
        Dim TELNO As String
        Dim FAXNO As String
        Dim NOUNYU_GOTANTOU As String

        Dim MIT_STATE As FKDef.genmMitState

        Dim JYU_KAKUDO As String
        Dim JYU_RELAY_FL As FKDef.genmJyuRelayFl
        Dim NOUNYUKIGEN_CD As String
        Dim NOUNYUKIGEN_NM As String
        Dim NOUNYUBASYO_CD As String
        Dim NOUNYUBASYO_NM As String
        Dim TORIHIKI_CD As String
        Dim TORIHIKI_NM As String
        Dim YUKOKIGEN_CD As String
        Dim YUKOKIGEN_NM As String
        Dim TEKI_CD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TUKA_CD As String
        Dim RATE As Decimal
        Dim SHIP_VIA As String
        Dim VESSEL_NAME_TITLE As String
        Dim VESSEL_NAME As String

        Dim MEMO As String
        Dim CHECK_FL As Integer
        Dim DEN_FL As Integer
        Dim DEN_GAI_FL As Integer
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim CHG_YMD As String
        Dim INPMAN As String
        Dim CNTER As Integer

        Dim KNG_HSU_FL As FKDef.genmKngHsuFl
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl

        Dim CNTER_Tok As Integer

        Dim Bd As List(Of gtypMitBd)
        Dim KousinSiji As enmKouSiji

        Dim TIKU_NM As String
        Dim TOKSK_RM As String

        Dim TAN_RM As String
        Dim JIGYOU_RM As String
        Dim INPMAN_RM As String

        Dim RelayJyuCnt As Integer

        Dim Max_MMEI_SEQ As Integer

        Public Sub Initialize()
            KAISYA_CD = ""
            MDATA_NO = 0
            MIT_NO = ""
            DEN_YMD = ""
            TIKU_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            GOTANTOU = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            KENMEI = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            NOUNYU_GOTANTOU = ""

            MIT_STATE = FKDef.genmMitState.Mitumori

            JYU_KAKUDO = ""
            JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
            NOUNYUKIGEN_CD = ""
            NOUNYUKIGEN_NM = ""
            NOUNYUBASYO_CD = ""
            NOUNYUBASYO_NM = ""
            TORIHIKI_CD = ""
            TORIHIKI_NM = ""
            YUKOKIGEN_CD = ""
            YUKOKIGEN_NM = ""
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            TUKA_CD = "JPY"
            RATE = 1
            SHIP_VIA = ""
            VESSEL_NAME_TITLE = "Vessel Name"
            VESSEL_NAME = ""

            MEMO = ""
            CHECK_FL = 0
            DEN_FL = 0
            DEN_GAI_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1

            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down

            CNTER_Tok = -1

            Bd = New List(Of gtypMitBd)
            Bd.Clear()

            KousinSiji = enmKouSiji.Skip

            TIKU_NM = ""
            TOKSK_RM = ""

            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""

            RelayJyuCnt = 0

            Max_MMEI_SEQ = 0

        End Sub

        Public Function Clone() As gtypMitHd
            Dim rtn = DirectCast(Me.MemberwiseClone, gtypMitHd)

            'ﾘｽﾄは個別にｸﾛｰﾝ
            Dim wNewBd As New List(Of gtypMitBd)
            Dim wDesBd As New List(Of gtypMitBd)
            For i As Integer = 0 To Bd.Count - 1
                wNewBd.Add(Bd(i).Clone)
                wDesBd.Add(Bd(i).Clone)
            Next
            Bd = wNewBd
            rtn.Bd = wDesBd

            Return rtn
        End Function

    End Structure

    Private Structure typSaiban
        Dim DATA_NO As Integer
        Dim SAIBANHOU As FKDef.genmSaibanHou
        Dim DEN_NO As Integer
        Dim MIN_NO As Integer
        Dim MAX_NO As Integer
    End Structure

    Public Structure gtypSearch

        Dim DataNo_Fr As Integer
        Dim DataNo_To As Integer

        Dim MitNo_Fr As String
        Dim MitNo_To As String

        Dim MitState As Integer

        Dim TokskCd As String
        Dim TanCd As String

        Dim DenYmd_Fr As String
        Dim DenYmd_To As String

        Dim Inpman As String

        Dim OrderBy As String

        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0

            MitNo_Fr = ""
            MitNo_To = ""

            MitState = -1

            TokskCd = ""
            TanCd = ""

            DenYmd_Fr = ""
            DenYmd_To = ""

            Inpman = ""

            OrderBy = ""

        End Sub

    End Structure

    Public Enum enmKouSiji As Integer

        Del = -1
        Skip = 0

        Add = 1
        Upd = 2

    End Enum

End Class
