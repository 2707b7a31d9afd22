' Builds deposit journal entries for day-group posting from the deposit work table and appends
' them to the shared g_NykSiwake array. A single query sums work rows per grouping key and joins
' the C84_DAIJIN settings for the current company. The rows are ordered so that the loop can start
' a new voucher whenever the date or department changes. Voucher numbers come from the module-wide
' _journalSlipNo, so numbering carries on across calls. Progress and cancellation run through
' PI_frmSyori and m_Step_ReadWk. Results are 0 on success, 15 on an Inv read result and -100 on
' cancel, and -255 stays for other failures.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports APCom
Imports APCom.ApplicationErrorMessageSection

Partial Module JournalWorkModule

#Region "定数宣言"

#End Region

#Region "変数定義"


#End Region

  '********************************************************************************
#Region "仕訳ワーク読込(入金処理)"
  '********************************************************************************

  '--------------------------------------------------------------------------------
  ' 機能    : 大臣仕訳データを作成する(入金処理)
  '
  ' 返りは値: 0     = 正常
  '
  ' 作成日  : 09.11.24
  '--------------------------------------------------------------------------------
  Private Function ReadWkData_Nyk_2_DayGrp( _
     ByRef PI_frmSyori As FRM_COM09_001, _
     ByVal PI_IsAkaTenki As Boolean, _
     ByRef PO_ErrMsg As String _
  ) As Integer

    Dim sSQL As String
    Dim IRET As Com01Def.Com01Err
    Dim dataSet As DataSet
    Dim I As Integer
    Dim nDataCnt As Integer
    Dim stPreKey As typGrpKey
    Dim bGyakuSiwakeFlg As Boolean

    ' -255 stays as the result when the read fails with anything other than Inv or when an
    ' exception is caught, because those paths leave the Try without setting a value.
    ReadWkData_Nyk_2_DayGrp = -255 '関数戻り値の初期化

    stPreKey = New typGrpKey

    Try

      PO_ErrMsg = ""

      '仕訳ワーク(入金)読み込み用SQL文の編集
      sSQL = ""
      sSQL += "SELECT "
      sSQL += " WK.* "
      sSQL += "FROM "
      sSQL += " ("
      sSQL += "SELECT "
      sSQL += " SW.DEN_YMD, "

      ' With department splitting off, a four-space constant still supplies the M28_DAIJIN_BMN
      ' column, so the loop can read it in either mode.
      If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
        sSQL += " SW.M28_DAIJIN_BMN, "
      Else
        sSQL += " SPACE(4) AS M28_DAIJIN_BMN, "
      End If

      sSQL += " SW.DENKU_CD, "
      sSQL += " SW.DENKU_RM, "
      sSQL += " SW.KNG_FUGO, "
      sSQL += " SW.M24_DAIJIN_HJO, "
      sSQL += " SW.M24_BANK_KM, "
      ' TEG_NO and TEG_YMD are not in the GROUP BY, so MAX picks a single value for each group.
      sSQL += " MAX(SW.TEG_NO) AS TEG_NO, "
      sSQL += " MAX(SW.TEG_YMD) AS TEG_YMD, "
      sSQL += " SW.KARI_KMK, "
      sSQL += " SW.KASI_KMK, "
      sSQL += " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
      sSQL += " DSM.KARI_BMN AS C84_KARI_BMN, "
      sSQL += " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
      sSQL += " DSM.KARI_HJO AS C84_KARI_HJO, "
      sSQL += " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
      sSQL += " DSM.KASI_BMN AS C84_KASI_BMN, "
      sSQL += " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
      sSQL += " DSM.KASI_HJO AS C84_KASI_HJO, "
      sSQL += " DSM.TEKIYOU AS C84_TEKIYOU, "
      sSQL += " DSM.FUSEN AS C84_FUSEN, "
      sSQL += " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "

      If PI_IsAkaTenki = True Then
        sSQL += " SUM(SW.KIN) * -1 AS KIN, "
        sSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
        sSQL += " SUM(SW.ZEI) * -1 AS ZEI "
      Else
        sSQL += " SUM(SW.KIN) AS KIN, "
        sSQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
        sSQL += " SUM(SW.ZEI) AS ZEI "
      End If

      sSQL += "FROM "
      sSQL += " WF24_SIWAKE_NYK AS SW "
      sSQL += " INNER JOIN C84_DAIJIN AS DSM ON "
      sSQL += "  (SW.DENKU_CD = DSM.DENKU_CD AND "
      ' Quotes in the company code are doubled for the SQL literal. The inner join drops any work
      ' row whose DENKU_CD has no settings row for this company and the DayGrp posting type.
      sSQL += "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
      sSQL += "   DSM.TENKI_KBN = " & CStr(genmTenkiKbn.DayGrp) & ") "
      sSQL += "WHERE "

      If PI_IsAkaTenki = True Then
        sSQL += " SW.DATA_KBN <> " & CStr(enmDataKbn.Real) & " "
      Else
        sSQL += " SW.DATA_KBN = " & CStr(enmDataKbn.Real) & " "
      End If

      sSQL += "GROUP BY "
      sSQL += " SW.DEN_YMD, "

      ' The GROUP BY has to mirror the non-aggregate select columns, so the department column is
      ' added only when it was selected from SW.
      If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
        sSQL += " SW.M28_DAIJIN_BMN, "
      End If

      sSQL += " SW.DENKU_CD, "
      sSQL += " SW.DENKU_RM, "
      sSQL += " SW.KNG_FUGO, "
      sSQL += " SW.M24_DAIJIN_HJO, "
      sSQL += " SW.M24_BANK_KM, "
      sSQL += " SW.KARI_KMK, "
      sSQL += " SW.KASI_KMK, "
      sSQL += " DSM.KARI_BMN_FL, "
      sSQL += " DSM.KARI_BMN, "
      sSQL += " DSM.KARI_HJO_FL, "
      sSQL += " DSM.KARI_HJO, "
      sSQL += " DSM.KASI_BMN_FL, "
      sSQL += " DSM.KASI_BMN, "
      sSQL += " DSM.KASI_HJO_FL, "
      sSQL += " DSM.KASI_HJO, "
      sSQL += " DSM.TEKIYOU, "
      sSQL += " DSM.FUSEN, "
      sSQL += " DSM.DENSI_BUNSYO "
      sSQL += ") AS WK "
      sSQL += "WHERE "
      ' A group whose KIN, ZEIOFF and ZEI all total zero yields no entry.
      sSQL += " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

      sSQL += "ORDER BY "

      If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
        sSQL += " WK.DEN_YMD, WK.M28_DAIJIN_BMN, WK.KASI_KMK, WK.DENKU_CD "
      Else
        sSQL += " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
      End If


      dataSet = New DataSet
      IRET = gcnnMain.ExecuteAdapter(sSQL, dataSet, "")

      ' An Inv result returns 15 with no message; any other nonzero result keeps -255 and sets a
      ' message.
      If IRET <> 0 Then
        If IRET = Com01Def.Com01Err.Inv Then
          ReadWkData_Nyk_2_DayGrp = 15
          Exit Try
        Else
          PO_ErrMsg = "大臣仕訳ワーク(入金)の読み込みに失敗しました。"
          Exit Try
        End If
      End If


      ' New entries go after the existing ones. For example, with 5 existing entries and 3 rows,
      ' nDataCnt starts at 4, the array is resized to upper bound 7, and the rows fill indices 5
      ' to 7.
      nDataCnt = g_NykSiwake.Length - 1
      ReDim Preserve g_NykSiwake(nDataCnt + dataSet.Tables(0).Rows.Count)

      '１行目のダミーデータを転記
      stPreKey.VoucherDate = "*---Dummy---*"
      stPreKey.BUKA_DAIJIN_BMN = "*---Dummy---*"
      Dim iDataNo As Integer = 0       '2006.10.19 追加

      For I = 0 To dataSet.Tables(0).Rows.Count - 1
        With dataSet.Tables(0).Rows(I)

          '主キーでのブレイク
          If CStr(.Item("DEN_YMD")).Trim <> stPreKey.VoucherDate OrElse _
             CStr(.Item("M28_DAIJIN_BMN")).Trim <> stPreKey.BUKA_DAIJIN_BMN Then
            stPreKey.DATA_NO = 0
            _journalSlipNo += 1
            stPreKey.VoucherNo = _journalSlipNo
            stPreKey.VoucherDate = CStr(.Item("DEN_YMD")).Trim
            stPreKey.TORISK_CD = ""
            stPreKey.TORISK_DAIJIN_HJO = ""
            stPreKey.BUKA_DAIJIN_BMN = CStr(.Item("M28_DAIJIN_BMN")).Trim

            iDataNo = 0    '2006.10.19 追加
          End If

          'ワークの金額符号が"-"の場合、逆仕訳とする
          If CInt(.Item("KNG_FUGO")) = -1 Then
            bGyakuSiwakeFlg = True
          Else
            bGyakuSiwakeFlg = False
          End If

          nDataCnt += 1
          iDataNo += 1   '2006.10.19 追加

          'データNo
          g_NykSiwake(nDataCnt).DATA_NO = stPreKey.DATA_NO
          g_NykSiwake(nDataCnt).DENPYO_YMD = stPreKey.VoucherDate
          g_NykSiwake(nDataCnt).DENPYO_NO = stPreKey.VoucherNo
          g_NykSiwake(nDataCnt).KARI_KMK = CStr(.Item("KARI_KMK"))

          '借方部費(科目補助)
          If CInt(.Item("C84_KARI_HJO_FL")) = 1 Then
            g_NykSiwake(nDataCnt).KARI_HJO = CStr(.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
          Else
            g_NykSiwake(nDataCnt).KARI_HJO = Space(4)
          End If

          '借方消費税科目、借方消費税科目部費(科目補助)
          g_NykSiwake(nDataCnt).KARI_ZEI_KMK = CStr(.Item("KARI_KMK"))
          g_NykSiwake(nDataCnt).KARI_ZEI_HJO = g_NykSiwake(nDataCnt).KARI_HJO


          '借方部門
          If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
            ' When department splitting is on, flag 1 takes the voucher's department right-aligned
            ' to four characters; any other flag value takes the fixed department from the
            ' settings row.
            If CInt(.Item("C84_KARI_BMN_FL")) = 1 Then
              g_NykSiwake(nDataCnt).KARI_BMN = stPreKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
            Else
              g_NykSiwake(nDataCnt).KARI_BMN = CStr(.Item("C84_KARI_BMN"))
            End If
          Else
            g_NykSiwake(nDataCnt).KARI_BMN = Space(4)
          End If

          '消費税区分
          g_NykSiwake(nDataCnt).KARI_ZEIKBN = C_ZEIKBN_BLANK

          '借方金額
          g_NykSiwake(nDataCnt).KARI_GAK = CDec(.Item("KIN"))

          '借方消費税
          Dim strDENKU_CD As String = CStr(.Item("DENKU_CD")).Trim
          ' Only these transaction codes carry the summed ZEI on the debit side, marked as
          ' tax-included; all other codes get a zero tax and the Exclude flag.
          Select Case strDENKU_CD
            Case "611", "617", "618", "681", "687", "61Y", "61Z"
              g_NykSiwake(nDataCnt).KARI_ZEI = CDec(.Item("ZEI"))
              g_NykSiwake(nDataCnt).KARI_ZEI_FL = JournalTaxFlag.Komi

            Case Else
              g_NykSiwake(nDataCnt).KARI_ZEI = CDec(0)
              g_NykSiwake(nDataCnt).KARI_ZEI_FL = JournalTaxFlag.Exclude

          End Select

          '貸方科目
          g_NykSiwake(nDataCnt).KASI_KMK = CStr(.Item("KASI_KMK"))

          '貸方部費(科目補助)
          If CInt(.Item("C84_KASI_HJO_FL")) = 1 Then
            g_NykSiwake(nDataCnt).KASI_HJO = CStr(.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
          Else
            g_NykSiwake(nDataCnt).KASI_HJO = Space(4)
          End If

          '貸方消費税科目、貸方消費税科目部費(科目補助)
          g_NykSiwake(nDataCnt).KASI_ZEI_KMK = CStr(.Item("KASI_KMK"))
          g_NykSiwake(nDataCnt).KASI_ZEI_HJO = g_NykSiwake(nDataCnt).KASI_HJO

          '貸方部門
          If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
            If CInt(.Item("C84_KASI_BMN_FL")) = 1 Then
              g_NykSiwake(nDataCnt).KASI_BMN = stPreKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
            Else
              g_NykSiwake(nDataCnt).KASI_BMN = CStr(.Item("C84_KASI_BMN"))
            End If
          Else
            g_NykSiwake(nDataCnt).KASI_BMN = Space(4)
          End If

          '消費税区分
          g_NykSiwake(nDataCnt).KASI_ZEIKBN = C_ZEIKBN_BLANK

          '貸方金額
          g_NykSiwake(nDataCnt).KASI_GAK = CDec(.Item("KIN"))

          '貸方消費税
          g_NykSiwake(nDataCnt).KASI_ZEI = CDec(0)
          g_NykSiwake(nDataCnt).KASI_ZEI_FL = JournalTaxFlag.Exclude

          '摘要
          g_NykSiwake(nDataCnt).Summary = CStr(.Item("C84_TEKIYOU")).Trim
          ' If the settings summary is empty, the summary falls back to the slash-formatted
          ' voucher date followed by DENKU_RM.
          If g_NykSiwake(nDataCnt).Summary = "" Then _
             g_NykSiwake(nDataCnt).Summary = ToYMDFormat(stPreKey.VoucherDate, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & _
                                         CStr(.Item("DENKU_RM")).Trim

          '付箋
          g_NykSiwake(nDataCnt).FUSEN = CInt(.Item("C84_FUSEN"))

          '電子文書
          g_NykSiwake(nDataCnt).DENSI_BUNSYO = CStr(.Item("C84_DENSI_BUNSYO")).Trim

          '手形情報
          Select Case CStr(.Item("DENKU_CD")).Trim
            ' Only these codes fill in the bill number, due date and bank name as a promissory
            ' note. All other codes leave the bill fields empty with type None.
            Case "614", "684", "61D", "61F"
              '手形NO
              g_NykSiwake(nDataCnt).BillNo = CStr(.Item("TEG_NO")).Trim
              '手形種別
              g_NykSiwake(nDataCnt).TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
              '手形期日
              g_NykSiwake(nDataCnt).BillDate = CStr(.Item("TEG_YMD")).Trim
              '取引先
              g_NykSiwake(nDataCnt).TORISK_NM = ""
              'BANK名
              g_NykSiwake(nDataCnt).BANK_NM = CStr(.Item("M24_BANK_KM")).Trim

            Case Else
              '手形NO
              g_NykSiwake(nDataCnt).BillNo = ""
              '手形種別
              g_NykSiwake(nDataCnt).TEG_SYUBETU = genmDjnTegSyubetu.None
              '手形期日
              g_NykSiwake(nDataCnt).BillDate = ""
              '取引先
              g_NykSiwake(nDataCnt).TORISK_NM = ""
              'BANK名
              g_NykSiwake(nDataCnt).BANK_NM = ""

          End Select

          '逆仕訳区分
          g_NykSiwake(nDataCnt).GyakuSiwakeFlg = bGyakuSiwakeFlg
          ' GyakuSiwake receives the entry after every field is set, so it works on the completed
          ' debit and credit values.
          If g_NykSiwake(nDataCnt).GyakuSiwakeFlg = True Then
            Call GyakuSiwake(g_NykSiwake(nDataCnt))
          End If

          'プログレスバー更新
          PI_frmSyori.ShowProgress( _
              m_Step_ReadWk.StepNo, _
              m_Step_ReadWk.PbrVal + CInt(((I + 1) * 100) / dataSet.Tables(0).Rows.Count), _
              m_Step_ReadWk.PbrMax)
          ' DoEvents lets the form repaint and register a cancel click. On cancel the result is
          ' -100, and entries already written stay in g_NykSiwake.
          Application.DoEvents()
          If (PI_frmSyori.CancelClicked) Then
            ReadWkData_Nyk_2_DayGrp = -100
            PO_ErrMsg = "処理を中止しました。"
            Exit Try
          End If

        End With '/ dataSet.Tables(0).Rows(i)

      Next I

      ReadWkData_Nyk_2_DayGrp = 0

    Catch ex As Exception

      ' Frame 0 of a new StackTrace is this function, so the message names its type and method.
      Dim sf As StackFrame = New StackTrace().GetFrame(0)

      'エラーメッセージを退避
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                  sf.GetMethod().Name

    Finally

      ' Errors from disposal are swallowed, so they cannot replace the result or message set
      ' above.
      Try
        If Not (dataSet Is Nothing) Then
          dataSet.Dispose()
          dataSet = Nothing
        End If
      Catch exDispose As Exception
      End Try

      ' The base advances by 100 whatever the outcome, moving the next progress update past this
      ' read's span.
      m_Step_ReadWk.PbrVal += 100
      PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

    End Try

  End Function

#End Region

End Module
