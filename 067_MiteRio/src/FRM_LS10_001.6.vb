' Part of the FRM_LS10_001 form: it builds payment-schedule rows, marks suppliers as closed and
' prepares in-memory tax slips and work-table rows for the payment closing run.
' Insert_R23_KESAI_YOTEI first deletes the R23_KESAI_YOTEI rows for the suppliers flagged in
' WLS10_SIHA_SIME_2. It then totals amounts per SIHSK_CD, and for each entry in m_SelLst it checks
' the closing date, picks a collection method and inserts the row through m_clsSir.
' Update_M42_SIRSK_Ikkatu stamps the same flagged suppliers with the closing date.
' MakeSirStruct_Hd fills a slip header and MakeSirStruct_Bd appends tax lines to that header's Bd
' list. All functions share gstrKaiCd, gstrTanmatu and the txtSimeYmd/txtKariSimeYmd boxes, and
' all use one convention: -255 until success, RTN_OK at the end, and the reason in PO_ErrMsg.
Option Explicit On

Imports System.Data.SqlClient         'SQLServer
Imports MiteRio.FKDef
Imports MiteRio.FK01
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Excel.Win

Partial Public Class FRM_LS10_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Fixed text written into TEKI_NM1 of every header that MakeSirStruct_Hd builds.
    ''' </summary>
    Private Const C_IKKATUZEI_TEKI_NM1 As String = "消費税支払時自動計算"     'M42_SIRSK.SIRSK_NM1
    ''' <summary>
    ''' Fixed item name given to every tax line that MakeSirStruct_Bd appends.
    ''' </summary>
    Private Const C_SIR_DENPYOUZEI_HINMEI As String = "消費税"    '支払伝票 一括税品名


    ''' <summary>
    ''' Returns RTN_OK once every selected entry has been handled, and also when the totals query
    ''' returns no rows. It returns 15 without a message when either query reports Com01Err.Inv. Any
    ''' other failure or a cancel leaves -255, with the reason in PO_ErrMsg, possibly set by the
    ''' called routine.
    ''' </summary>
    Private Function Insert_R23_KESAI_YOTEI(ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        ' Every Exit Function below returns this value unless a branch has set 15.
        Insert_R23_KESAI_YOTEI = -255

        Dim SQL As New System.Text.StringBuilder
        Dim intRet As Integer
        Dim typKaisyu As New CLS_M23_Kaisyu.gtypKaisyu
        Dim ErrorSet As Com01Def.Com01Err
        Dim strCd As String = ""
        ' 1 or 2 depending on chkKaisyuOnly; the same value must reach both ShowProgress and
        ' CountUp so they drive the same bar.
        Dim intProgressBarKBN As Integer = 0

        Try
            PO_ErrMsg = ""

            '「回収のみ会社」のチェックがONの場合
            If Me.chkKaisyuOnly.Checked = True Then
                intProgressBarKBN = 1
            Else
                intProgressBarKBN = 2
            End If

            '対象の支払予定データを削除する
            SQL.Length = 0

            ' Clearing the existing rows first means that rerunning for the same closing date
            ' replaces the rows instead of adding a second set. Only suppliers flagged DATA_FL = 1
            ' for this terminal and company are touched, and only for the converted txtSimeYmd
            ' date.
            SQL.AppendLine("DELETE FROM R23_KESAI_YOTEI ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" SIHSK_CD IN ")
            SQL.AppendLine("   (SELECT SIHSK_CD FROM WLS10_SIHA_SIME_2 ")
            SQL.AppendLine("    WHERE ")
            SQL.AppendLine("     DATA_FL = 1 AND ")
            SQL.AppendLine("     TANID = '" & gstrTanmatu & "' AND ")
            SQL.AppendLine("     KAISYA_CD = '" & gstrKaiCd & "') AND ")

            SQL.AppendLine(" SIME_YMD = '" & Com06_DDto99(Me.txtSimeYmd.Text) & "' AND ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ErrorSet = gcnnMain.RunSql(SQL.ToString(), 0)
            Select Case ErrorSet
                Case Com01Def.Com01Err.OK
                    '2008/02/02
                Case Com01Def.Com01Err.Inv
                    ' Inv is passed back as 15 with PO_ErrMsg left empty, so the caller decides
                    ' what to show.
                    Insert_R23_KESAI_YOTEI = 15
                    Exit Function
                Case Else
                    PO_ErrMsg = "支払予定データ削除に失敗しました。"
                    Exit Function
            End Select


            SQL.Length = 0

            ' The outer query adds up two UNION ALL branches per SIHSK_CD. The first branch
            ' supplies GOUKEI/KAIK/MIHA with SIHA_ZAN 0, and the second supplies only SIHA_ZAN, so
            ' each supplier ends with one row that carries both kinds of figure.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine("A.SIHSK_CD, ")
            SQL.AppendLine("SUM(A.GOUKEI_KIN) AS GOUKEI_KIN, ")
            SQL.AppendLine("SUM(A.KAIK_KIN) AS KAIK_KIN, ")
            SQL.AppendLine("SUM(A.MIHA_KIN) AS MIHA_KIN, ")
            SQL.AppendLine("SUM(A.SIHA_ZAN) AS SIHA_ZAN ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" ( ")
            SQL.AppendLine("SELECT  ")
            SQL.AppendLine(" A.SIHSK_CD, ")
            ' Per inner row the total is KAIK + MIHA; for example, KAIK 1080 and MIHA 0 gives
            ' GOUKEI_KIN 1080.
            SQL.AppendLine(" (A.KAIK_KIN + A.MIHA_KIN) AS GOUKEI_KIN, ")
            SQL.AppendLine(" A.KAIK_KIN , ")
            SQL.AppendLine(" A.MIHA_KIN , ")
            SQL.AppendLine(" 0 AS SIHA_ZAN ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine("( ")
            '2020/9/14 ここから
            SQL.AppendLine(" ")
            ' The grouping by DENKU_CD lets the CASE choose which sums count as KAIK and which as
            ' MIHA. For '114', KAIK is 0 and MIHA is ZEIOFF+MIHA_IKKATUZEI. For '965', each side
            ' takes only its own IKKATUZEI. For '995', KAIK takes only KAIK_IKKATUZEI. Any other
            ' code, '997' included, gives KAIK = ZEIOFF+KAIK_IKKATUZEI and MIHA = MIHA_IKKATUZEI.
            SQL.AppendLine("SELECT  ")
            SQL.AppendLine(" WK10_1.SIHSK_CD, ")
            SQL.AppendLine(" IsNull((CASE WHEN SB.DENKU_CD = '114' THEN 0 ")
            SQL.AppendLine("       WHEN SB.DENKU_CD = '965' THEN SUM(SB.KAIK_IKKATUZEI)  ")
            SQL.AppendLine("       WHEN SB.DENKU_CD = '995' THEN SUM(SB.KAIK_IKKATUZEI)  ")
            ' IsNull turns a header with no matching body lines, where the LEFT JOIN yields NULL
            ' sums, into 0.
            SQL.AppendLine("       ELSE SUM(SB.ZEIOFF+SB.KAIK_IKKATUZEI) END),0) AS KAIK_KIN, ")
            SQL.AppendLine(" IsNull((CASE WHEN SB.DENKU_CD = '114' THEN SUM(SB.ZEIOFF+SB.MIHA_IKKATUZEI) ")
            SQL.AppendLine("       WHEN SB.DENKU_CD = '965' THEN SUM(SB.MIHA_IKKATUZEI)  ")
            SQL.AppendLine("       WHEN SB.DENKU_CD = '997' THEN SUM(SB.MIHA_IKKATUZEI)  ")
            SQL.AppendLine("       ELSE SUM(SB.MIHA_IKKATUZEI)  END), 0) AS MIHA_KIN ")
            SQL.AppendLine("FROM  ")
            SQL.AppendLine(" WLS10_SIHA_SIME_2 AS WK10_1 ")
            ' The WHERE clause tests SH columns, so a supplier with no header for this closing
            ' date drops out of this branch; it can still appear through the balance branch.
            SQL.AppendLine(" LEFT JOIN  D31_SIR_HD AS SH ON ")
            SQL.AppendLine(" SH.SIHSK_CD = WK10_1.SIHSK_CD AND ")
            SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND ")
            SQL.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" SH.SIME_YMD = '" & Com06_DDto99(Me.txtSimeYmd.Text) & "' AND ")
            'もし仮締日が入力されていたら、仮締日以前の伝票のみ対象とする
            If txtKariSimeYmd.Value.HasValue Then
                ' When a provisional date is entered, only slips dated on or before it are
                ' counted; the value is compared as the box's text.
                SQL.AppendLine(" SH.DEN_YMD <= '" & txtKariSimeYmd.Text & "' AND ")
            End If
            ' Only credit (Kake) headers that are already posted (Sumi) count toward the totals.
            SQL.AppendLine(" SH.GENKAKE_FL = " & FKDef.genmGenKakeFl.Kake & " AND ")
            SQL.AppendLine(" SH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")

            SQL.AppendLine(" WK10_1.DATA_FL = 1 AND ")
            SQL.AppendLine(" WK10_1.TANID = '" & gstrTanmatu & "' AND ")
            SQL.AppendLine(" WK10_1.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("GROUP BY WK10_1.SIHSK_CD, SB.DENKU_CD ")
            SQL.AppendLine(") AS A ")
            '2020/9/14 ここまで

            SQL.AppendLine("UNION ALL ")


            '2.旧棚差額の計算
            'カーソル
            SQL.AppendLine("SELECT  ")
            ' The second branch gives the balance: the M64 starting amount plus ZEIOFF+ZEI of
            ' posted R22 rows whose closing date falls after ST_SHZN_YMD and up to the current
            ' closing date. For example, 5000 plus rows of 1000+80 and 2000+160 gives SIHA_ZAN
            ' 8240.
            SQL.AppendLine(" WK10_1.SIHSK_CD, ")
            SQL.AppendLine(" 0 AS GOUKEI_KIN, ")
            SQL.AppendLine(" 0 AS KAIK_KIN, ")
            SQL.AppendLine(" 0 AS MIHA_KIN, ")

            ' A supplier without an M64 row gets no R22 match either, because the join keys on
            ' M64.SIHSK_CD, so its SIHA_ZAN is 0. An R22 row with either column NULL adds 0.
            SQL.AppendLine("  (IsNull(M64.ST_SHZN_KIN, 0) + SUM(IsNull(R22.ZEIOFF + R22.ZEI, 0)) ) AS SIHA_ZAN ")
            SQL.AppendLine("FROM ")

            '旧棚預り金残高マスタのデータを追加
            SQL.AppendLine(" WLS10_SIHA_SIME_2 AS WK10_1 ")

            SQL.AppendLine(" LEFT JOIN M64_SIHSK_ZAN AS M64 ON")
            SQL.AppendLine("  M64.SIHSK_CD = WK10_1.SIHSK_CD AND M64.KAISYA_CD = '" & gstrKaiCd & "' ")

            '更にその締日より後締日より前の仕入データの消費税オフ（オプション）と消費税額を加算
            SQL.AppendLine(" LEFT JOIN R22_SIHA AS R22 ON ")
            SQL.AppendLine("  R22.SIHSK_CD = M64.SIHSK_CD AND ")
            SQL.AppendLine("  R22.SIH_SIMYMD > M64.ST_SHZN_YMD AND ")
            SQL.AppendLine("  R22.SIH_SIMYMD <= '" & Com06_DDto99(Me.txtSimeYmd.Text) & "' AND ")
            SQL.AppendLine("  R22.KEIJO_FL = 1 AND ")
            SQL.AppendLine("  R22.KAISYA_CD = '" & gstrKaiCd & "' ")


            SQL.AppendLine(" WHERE ")
            SQL.AppendLine("  WK10_1.DATA_FL = 1 AND ")
            SQL.AppendLine("  WK10_1.TANID = '" & gstrTanmatu & "' AND ")
            SQL.AppendLine("  WK10_1.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' ST_SHZN_KIN is in the GROUP BY because it is used outside an aggregate.
            SQL.AppendLine(" GROUP BY WK10_1.SIHSK_CD,M64.ST_SHZN_KIN ")


            SQL.AppendLine(") AS A ")
            SQL.AppendLine("GROUP BY SIHSK_CD  ")
            SQL.AppendLine("ORDER BY SIHSK_CD  ")

            'データカーソル取得
            Dim dsLS10_select As New DataSet
            ' The result lands in Tables(0), one row per SIHSK_CD, which the loop below searches.
            ErrorSet = gcnnMain.ExecuteAdapter(SQL.ToString(), dsLS10_select, "")

            Select Case ErrorSet
                Case Com01Def.Com01Err.OK
                    '2008/02/02
                Case Com01Def.Com01Err.Inv
                    Insert_R23_KESAI_YOTEI = 15
                    Exit Function
                Case Else
                    PO_ErrMsg = "支払締切ワークの読み込みに失敗しました"
                    Exit Function
            End Select
            '処理中画面の表示（開始）
            m_frmSyori.ShowProgress(intProgressBarKBN, 0, Me.m_SelLst.Count)

            If dsLS10_select.Tables(0).Rows.Count <> 0 Then

                ' The loop walks m_SelLst rather than the result set, so result rows for suppliers
                ' not in the list are ignored.
                For lngIdx As Integer = 0 To Me.m_SelLst.Count - 1

                    ' The query grouped by SIHSK_CD, so at most one row matches and row(0) is that
                    ' row.
                    Dim row() As DataRow = dsLS10_select.Tables(0).Select("SIHSK_CD = '" & Me.m_SelLst(lngIdx).SIHSK_CD & "'")
                    If row.Length > 0 Then

                        '対象データがない場合は処理をスキップする
                        If CDec(row(0)("GOUKEI_KIN")) <> 0 OrElse CDec(row(0)("SIHA_ZAN")) <> 0 Then

                            '締日チェック
                            intRet = FK01_CheckSimeYmd(Me.txtSimeYmd.Text, Me.m_SelLst(lngIdx).SimeYmdChkArgs _
                                                       , strCd, "", PO_ErrMsg)

                            Select Case intRet
                                Case 0
                                    '戻り値は正常なのだがCdにデータが存在しないケースがある
                                    If strCd.Trim() = "" Then
                                        PO_ErrMsg = "この締日に対応する支払方法が設定されていないため、" & vbCrLf _
                                            & "支払予定データを作成できません。" & vbCrLf _
                                            & "（支払先コード[" & Me.m_SelLst(lngIdx).SIHSK_CD.Trim() & "]）" & vbCrLf _
                                            & vbCrLf _
                                            & "一旦、この画面を終了し、[メニュー]→[仕入管理]で" & vbCrLf _
                                            & "仕入先登録画面を開き、締日に対応する支払方法が" & vbCrLf _
                                            & "全て設定されているか確認して下さい。"
                                        Exit Function
                                    End If

                                Case -100
                                    '対象の仕入伝票が1件でも該当しない場合
                                    PO_ErrMsg = "仕入先マスタの締日と仕入伝票の支払締日が一致しないものがあります。" & vbCrLf _
                                                & "（支払先コード[" & Me.m_SelLst(lngIdx).SIHSK_CD.Trim() & "]）" & vbCrLf _
                                                & vbCrLf _
                                                & "一旦、この画面を終了し、[メニュー]→[仕入管理]で" & vbCrLf _
                                                & "仕入入力画面を開き、上記支払先の仕入伝票の支払締日を" & vbCrLf _
                                                & "仕入先マスタの締日と一致するよう修正して下さい。"
                                    Exit Function
                                ' The exit keeps whatever message FK01_CheckSimeYmd put in
                                ' PO_ErrMsg.
                                Case Else
                                    '上記以外(異常終了)
                                    Exit Function
                            End Select


                            '条件にマッチする回収方法を検索する
                            intRet = m_clsKaisyu.GetOneKaisyu(strCd, CDec(row(0)("GOUKEI_KIN")) _
                                                             , typKaisyu, PO_ErrMsg)
                            Select Case intRet
                                Case RTN_OK
                                    '何もせず処理続行
                                Case 15
                                    PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf _
                                                & "支払予定データを作成できません。" & vbCrLf _
                                                & "（回収方法コード[" & strCd & "]　対象金額[" _
                                                & CDec(row(0)("GOUKEI_KIN")) & "]）" & vbCrLf _
                                                & vbCrLf _
                                                & "一旦、この画面を終了し、[メニュー]→[マスタ管理]で" & vbCrLf _
                                                & "回収・支払方法登録画面を開き、この回収・支払方法コードでこの" _
                                                & "対象金額が" & vbCrLf _
                                                & "範囲内になるデータが登録されているか確認して下さい。"

                                    Exit Function
                                Case Else
                                    Exit Function
                            End Select

                            ' 支払予定データ追加
                            intRet = m_clsSir.InsertKesaiYoteiDataToDB(gstrKaiCd, m_SelLst(lngIdx).SIHSK_CD, Me.txtSimeYmd.Text _
                                                                      , CDec(row(0)("GOUKEI_KIN")), CDec(row(0)("KAIK_KIN")), CDec(row(0)("MIHA_KIN")) _
                                                                      , typKaisyu, PI_MntYmd, False, PO_ErrMsg, 0)

                            Select Case intRet
                                Case RTN_OK
                                    '何もせず処理続行
                                Case Else
                                    Exit Function
                            End Select

                        End If
                    End If

                    '処理中画面のPGバーを１つ進める
                    m_frmSyori.CountUp(intProgressBarKBN)
                    ' DoEvents lets the progress form repaint and register a Cancel click before
                    ' CancelClicked is read just below.
                    Application.DoEvents() '処理中へメッセージ(PGを含めたメッセージの再描画)

                    ' キャンセルチェック
                    If m_frmSyori.CancelClicked Then
                        ' A cancel returns -255 after the current entry has already been inserted.
                        PO_ErrMsg = "処理を中止しました"
                        Exit Function
                    End If

                Next

            End If

            Insert_R23_KESAI_YOTEI = RTN_OK


        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ' Frame 0 of a trace created here is this method, so the message names this class and
            ' function.
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() _
                        & vbCrLf & objStackFrame.GetMethod().Name
        End Try

    End Function

    '仕入先の処理中でないものをすべて処理中とする
    Public Function Update_M42_SIRSK_Ikkatu(ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        ' Any exit before the end returns -255.
        Update_M42_SIRSK_Ikkatu = -255

        Dim intRecCount As Integer
        Dim ErrorSet As Com01Def.Com01Err
        Dim SQL As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SQL.Length = 0

            ' The WHERE clause does not test SHA_FL, so every supplier flagged DATA_FL = 1 for
            ' this terminal and company is set to Sumi with the converted closing date, whatever
            ' its current flag.
            SQL.AppendLine("UPDATE M42_SIRSK ")
            SQL.AppendLine("SET ")

            SQL.AppendLine(" SHA_SIM_YMD = '" & Com06_DDto99(Me.txtSimeYmd.Text) & "', ")
            SQL.AppendLine(" SHA_FL = " & FKDef.genmShaFl.Sumi & ", ")

            SQL.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            ' Incremented once on every run, including a rerun for the same closing date.
            SQL.AppendLine(" CNTER = CNTER + 1 ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" SIHSK_CD IN ")
            SQL.AppendLine("   (SELECT SIHSK_CD AS SIRSK_CD FROM WLS10_SIHA_SIME_2 ")
            SQL.AppendLine("    WHERE ")
            SQL.AppendLine("     DATA_FL = 1 AND ")
            SQL.AppendLine("     TANID = '" & gstrTanmatu & "' AND ")
            SQL.AppendLine("     KAISYA_CD = '" & gstrKaiCd & "') AND ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ErrorSet = gcnnMain.RunSql(SQL.ToString(), intRecCount)

            Select Case ErrorSet
                ' A lock gets its own message so the user knows another process holds the rows.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした"
                    Exit Function
                Case Com01Def.Com01Err.OK
                    '正常終了(何もしない)
                Case Else
                    PO_ErrMsg = "仕入先マスタの更新に失敗しました"
                    Exit Function
            End Select

            Update_M42_SIRSK_Ikkatu = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() _
                        & vbCrLf & objStackFrame.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' Fills PO_OneHd as a new slip (KousinSiji Add) for the supplier in PI_SelData. It uses
    ''' DATA_NO 0 and DEN_NO 999999999, and leaves the Bd list untouched, so tax lines are added
    ''' afterwards by MakeSirStruct_Bd.
    ''' </summary>
    Private Function MakeSirStruct_Hd(ByVal PI_SelData As typResult _
                                    , ByVal PI_GenkakeFl As FKDef.genmGenKakeFl _
                                    , ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd _
                                    , ByRef PO_ErrMsg As String) As Integer

        MakeSirStruct_Hd = -255

        Try
            PO_ErrMsg = ""

            PO_OneHd.KAISYA_CD = gstrKaiCd          '会社コード
            PO_OneHd.DATA_NO = 0                    'データNo

            ' The slip is dated at the provisional closing date when one is entered, otherwise at
            ' the closing date.
            If Me.txtKariSimeYmd.Value.HasValue Then
                PO_OneHd.DEN_YMD = Me.txtKariSimeYmd.Text '伝票日付
            Else
                PO_OneHd.DEN_YMD = Me.txtSimeYmd.Text   '伝票日付
            End If

            ' SETL_YMD and MON_SIMYMD are derived from DEN_YMD, so DEN_YMD must be set before
            ' these two calls.
            FK01_CalcKessanYmd(PO_OneHd.DEN_YMD, PO_OneHd.SETL_YMD)     '決算日付
            FK01_CalcMonSimYmd(PO_OneHd.DEN_YMD, PO_OneHd.MON_SIMYMD)   '月末締日付

            PO_OneHd.TIKU_CD = PI_SelData.TIKU_CD   '地区コード
            PO_OneHd.DEN_NO = 999999999             '伝票No

            PO_OneHd.SIHSK_CD = PI_SelData.SIHSK_CD '支払先コード
            ' The payer code also serves as the supplier code, and the payer names fill the
            ' supplier name fields.
            PO_OneHd.SIRSK_CD = PI_SelData.SIHSK_CD '仕入先コード
            PO_OneHd.SIRSK_NM1 = PI_SelData.SIHSK_NM1 '仕入先名１
            PO_OneHd.SIRSK_NM2 = PI_SelData.SIHSK_NM2 '仕入先名２

            PO_OneHd.GENKAKE_FL = PI_GenkakeFl      '現金掛区分

            PO_OneHd.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto ' 消費税処理区分
            '↑支払締切処理時に自動計算なので、常に１「請求書等税分離指定•税抜処理」
            PO_OneHd.TAN_CD = PI_SelData.EIG_TNT_CD       '担当者コード
            PO_OneHd.BUKA_CD = PI_SelData.M29_BUKA_CD     '部課コード
            PO_OneHd.JIGYOU_CD = PI_SelData.M28_JIGYOU_CD '事業所コード
            ' SIME_YMD goes through Com06_DDto99, which makes it match the SIME_YMD filter in
            ' Insert_R23_KESAI_YOTEI.
            PO_OneHd.SIME_YMD = Com06_DDto99(Me.txtSimeYmd.Text) '締日
            PO_OneHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi   '計上区分
            PO_OneHd.TEKI_NM1 = C_IKKATUZEI_TEKI_NM1    '摘要１

            PO_OneHd.CHECK_FL = 1         'チェック区分
            PO_OneHd.DEN_FL = 1           '伝票区分
            PO_OneHd.SIH_FL = 0            '支払済区分

            PO_OneHd.INPMAN = gstrInpMan '入力者

            PO_OneHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add


            MakeSirStruct_Hd = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() _
                        & vbCrLf & objStackFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Appends one tax line built from PI_BdZeiLine to PO_OneHd.Bd. The ByRef counters are read and
    ''' then advanced, so repeated calls number the lines in sequence; for example, a call with 1
    ''' and 1 writes MEI_SEQ 1 and LINE_NO 1 and leaves both counters at 2.
    ''' </summary>
    Private Function MakeSirStruct_Bd(ByVal PI_SelData As typResult _
                                            , ByVal PI_GenkakeFl As FKDef.genmGenKakeFl _
                                            , ByVal PI_DenkuCd As String _
                                            , ByRef PO_nMeiSeq As Integer _
                                            , ByRef PO_nLineNo As Integer _
                                            , ByVal PI_BdZeiLine As typBdZeiLine _
                                            , ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd _
                                            , ByRef PO_ErrMsg As String) As Integer

        MakeSirStruct_Bd = -255

        Dim typOneBd As New CLS_D31_Sir.gtypSirBd

        Try
            PO_ErrMsg = ""

            ' メモリ上に作成済みの仕入伝票データ(gtypSirHd)に構造体(_Sk_Bd)を追加する
            typOneBd.Initialize()

            typOneBd.MEI_SEQ = PO_nMeiSeq          '明細SEQ
            typOneBd.LINE_NO = PO_nLineNo          ' 行No
            ' The counters advance before the Add, so they have moved on even when the Add fails.
            PO_nMeiSeq += 1
            PO_nLineNo += 1

            typOneBd.DENKU_CD = PI_DenkuCd             '伝区コード
            ' Every line gets the shared tax item code, the fixed tax item name and the form's
            ' m_sHinSyuCd_Zei.
            typOneBd.HIN_CD = FK01.gunyZEI_CD   '商品コード(品番)
            typOneBd.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI  '品名１
            typOneBd.HIN_SYU_CD = Me.m_sHinSyuCd_Zei
            typOneBd.KAZEI_CD = PI_BdZeiLine.KAZEI_CD               '課税区分
            typOneBd.ZEIRIT = PI_BdZeiLine.ZEIRIT                   '税率
            typOneBd.ZEI = PI_BdZeiLine.ZEI                         '消費税額
            typOneBd.IKKATUZEI = PI_BdZeiLine.IKKATUZEI     '一括税額
            typOneBd.KAIK_IKKATUZEI = PI_BdZeiLine.KAIK_IKKATUZEI   '内会一括税額
            typOneBd.MIHA_IKKATUZEI = PI_BdZeiLine.MIHA_IKKATUZEI       '内未１括税額
            typOneBd.INPMAN = gstrInpMan '入力者
            typOneBd.CNTER = -1                                                     'カウンタ

            typOneBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            ' PO_OneHd.Bd must already be a list; otherwise the exception is caught and the
            ' function returns -255 with its message.
            PO_OneHd.Bd.Add(typOneBd)

            MakeSirStruct_Bd = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() _
                        & vbCrLf & objStackFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Deletes every LS10_SIHA row of the given company, for all terminals and suppliers, which is
    ''' why both messages say "all".
    ''' </summary>
    Private Function Delete_LS10_SIHA(ByVal PI_KaisyaCd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the delete ends with Com01Err.OK.
        Delete_LS10_SIHA = -255

        Try
            PO_ErrMsg = ""

            Dim sqlTxt As String = ""
            Dim ErrorSet As Com01Def.Com01Err

            sqlTxt += "DELETE FROM LS10_SIHA "
            sqlTxt += "WHERE "
            sqlTxt += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ErrorSet = gcnnMain.RunSql(sqlTxt, 0)

            Select Case ErrorSet

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & _
                                vbNewLine & "(支払締切ワーク　支払先コード[全て])"
                    Exit Function

                Case Com01Def.Com01Err.OK
                    '正常終了(何もしない)

                Case Else
                    PO_ErrMsg = "支払締切ワークの更新に失敗しました。" & _
                                vbNewLine & "(支払締切ワーク　支払先コード[全て])"
                    Exit Function

            End Select

            Delete_LS10_SIHA = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() _
                        & vbCrLf & objStackFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Adds one LS10_SIHA row for the supplier in PI_SelData. PI_SelData is only read even though
    ''' it is passed ByRef. A duplicate key is reported as Com01Err.PrKeyErr with its own message,
    ''' so Delete_LS10_SIHA is run first when the table has to be rebuilt.
    ''' </summary>
    Private Function Insert_LS10_SIHA(ByRef PI_SelData As typResult _
                                      , ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        Insert_LS10_SIHA = -255

        Try
            PO_ErrMsg = ""

            Dim ErrorSet As Com01Def.Com01Err
            Dim sqlTxt As String = ""

            sqlTxt += "INSERT INTO LS10_SIHA ("
            sqlTxt += " KAISYA_CD, "
            sqlTxt += " SIHSK_CD, "
            sqlTxt += " EIG_TNT_CD, "
            sqlTxt += " SIRSK_BNR_CD1, "
            ' PI_SelData's start date and start amount go into the columns ending in 2.
            sqlTxt += " ST_SHZN_YMD2, "
            sqlTxt += " ST_SHZN_KIN2, "
            sqlTxt += " TIKU_CD, "
            sqlTxt += " TRK_YMD, "
            sqlTxt += " MNT_YMD, "
            sqlTxt += " INPMAN "

            sqlTxt += ") VALUES ("
            sqlTxt += " '" & gstrKaiCd & "', "  '会社コード
            sqlTxt += " '" & PI_SelData.SIHSK_CD & "', "  '仕入先コード
            sqlTxt += " '" & PI_SelData.EIG_TNT_CD & "', "  '担当者コード
            sqlTxt += " '" & PI_SelData.SIRSK_BNR_CD1 & "', "  '仕入先分類コード１
            sqlTxt += " '" & PI_SelData.ST_SHZN_YMD & "', "  '年度始支払日付２
            ' The amount is written unquoted as a numeric literal, unlike the other values.
            sqlTxt += " " & PI_SelData.ST_SHZN_KIN & ", "  '年度始支払金額２
            sqlTxt += " '" & PI_SelData.TIKU_CD & "', "  '地区コード
            ' Registration and maintenance dates both take PI_MntYmd.
            sqlTxt += " '" & PI_MntYmd & "', "  '登録日
            sqlTxt += " '" & PI_MntYmd & "', "  '保守日付
            sqlTxt += " '" & gstrInpMan & "' "    '入力者
            sqlTxt += ") "

            ErrorSet = gcnnMain.RunSql(sqlTxt, 0)

            Select Case ErrorSet

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & _
                                vbNewLine & "(支払締切ワーク　支払先コード[" & PI_SelData.SIHSK_CD & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & _
                                vbNewLine & "(支払締切ワーク　支払先コード[" & PI_SelData.SIHSK_CD & "])"
                    Exit Function

                Case Com01Def.Com01Err.OK
                    '正常終了(何もしない)

                Case Else
                    PO_ErrMsg = "支払締切ワークの追加に失敗しました。" & _
                                vbNewLine & "(支払締切ワーク　支払先コード[" & PI_SelData.SIHSK_CD & "])"
                    Exit Function

            End Select

            Insert_LS10_SIHA = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() _
                        & vbCrLf & objStackFrame.GetMethod().Name
        End Try
    End Function


End Class
