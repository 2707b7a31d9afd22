' Runs a product (M52_HIN) search through a modal dialog and turns result rows into gtypHin_Rec
' records. FK02_SearchMulti_Hin trims its arguments and builds the query text with
' MakeSQL_SearchHin. It writes the query, the search mode and the filter settings into
' module-level variables, opens FRM_FK02_001, and then reads the outcome from the shared
' gblnFK02_Select flag. MakeSQL_SearchHin reads the one-shot output codes gusrFK02_HinOutTokskCd
' and gusrFK02_HinOutSirskCd, which the search function clears in its Finally block, so they must
' be set again before every call. SetHinRec copies one result row into the record and trims the
' text columns.
Imports System.Text
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Partial Public Module FK02

    
    'モジュール名

    'Subフォームのモード（新規登録,複写新規,更新）
    '選択した場合、True
    '検索の条件
    '検索した場合（複数）の結果を受ける変数
    '商品画面で入力した(複数)商品コードを受ける変数

    '検索の結果


    ''' <summary>
    ''' DataRowから「gtypHin_Rec」へ値をセットする
    ''' </summary>
    Public Sub SetHinRec(ByRef PI_dtRow As DataRow, ByRef PO_HinRec As gtypHin_Rec)
        ' Initialize first so that any field not assigned below starts from the record's initial
        ' state, not from whatever the caller passed in ByRef.
        PO_HinRec.Initialize()
        ' Text columns go through CStr and then Trim. A DBNull in any of them would make CStr
        ' throw InvalidCastException; the search query's ISNULL wrappers keep the joined name
        ' columns from being DBNull.
        PO_HinRec.HIN_CD = CStr(PI_dtRow("HIN_CD")).Trim
        PO_HinRec.HIN_KM = CStr(PI_dtRow("HIN_KM")).Trim
        PO_HinRec.HIN_NM = CStr(PI_dtRow("HIN_NM")).Trim
        PO_HinRec.HIN_RM = CStr(PI_dtRow("HIN_RM")).Trim
        PO_HinRec.HIN_NM2 = CStr(PI_dtRow("HIN_NM2")).Trim
        PO_HinRec.MEKAHIN = CStr(PI_dtRow("MEKAHIN")).Trim
        PO_HinRec.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim
        PO_HinRec.SOUKO_CD = CStr(PI_dtRow("SOUKO_CD")).Trim
        ' Flag, code and price columns are assigned as Object and converted implicitly to the
        ' field's declared type, so the column's value must be convertible to that type.
        PO_HinRec.LOT_FL = PI_dtRow("LOT_FL")
        PO_HinRec.HIN_BNR_CD1 = CStr(PI_dtRow("HIN_BNR_CD1")).Trim
        PO_HinRec.HIN_BNR_CD2 = CStr(PI_dtRow("HIN_BNR_CD2")).Trim
        PO_HinRec.HIN_BNR_CD3 = CStr(PI_dtRow("HIN_BNR_CD3")).Trim
        PO_HinRec.HIN_BNR_CD4 = CStr(PI_dtRow("HIN_BNR_CD4")).Trim
        PO_HinRec.HIN_BNR_CD5 = CStr(PI_dtRow("HIN_BNR_CD5")).Trim
        PO_HinRec.HIN_BNR_CD6 = CStr(PI_dtRow("HIN_BNR_CD6")).Trim
        PO_HinRec.TUKA_CD = CStr(PI_dtRow("TUKA_CD")).Trim
        PO_HinRec.SYOKEIHI_FL = PI_dtRow("SYOKEIHI_FL")
        PO_HinRec.BUGYO_KARI_KMK = CStr(PI_dtRow("BUGYO_KARI_KMK")).Trim
        PO_HinRec.BUGYO_KARI_HJO_FL = PI_dtRow("BUGYO_KARI_HJO_FL")
        PO_HinRec.BUGYO_KARI_HJO = CStr(PI_dtRow("BUGYO_KARI_HJO")).Trim
        PO_HinRec.YAYOI_KARI_KMK = CStr(PI_dtRow("YAYOI_KARI_KMK")).Trim
        PO_HinRec.YAYOI_KARI_HJO_FL = PI_dtRow("YAYOI_KARI_HJO_FL")
        PO_HinRec.YAYOI_KARI_HJO = CStr(PI_dtRow("YAYOI_KARI_HJO")).Trim
        PO_HinRec.ZAIKO_YOUHI = PI_dtRow("ZAIKO_YOUHI")
        PO_HinRec.KAKERITU_YOUHI = PI_dtRow("KAKERITU_YOUHI")
        PO_HinRec.HIN_SYU_CD_HTU = CStr(PI_dtRow("HIN_SYU_CD_HTU")).Trim
        PO_HinRec.HIN_SYU_CD_SIR = CStr(PI_dtRow("HIN_SYU_CD_SIR")).Trim
        PO_HinRec.HIN_SYU_CD_JYU = CStr(PI_dtRow("HIN_SYU_CD_JYU")).Trim
        PO_HinRec.HIN_SYU_CD_URI = CStr(PI_dtRow("HIN_SYU_CD_URI")).Trim
        PO_HinRec.HIN_SYU_CD_NSK = CStr(PI_dtRow("HIN_SYU_CD_NSK")).Trim
        PO_HinRec.HIN_SYU_CD_PRD = CStr(PI_dtRow("HIN_SYU_CD_PRD")).Trim
        PO_HinRec.HIN_SYU_CD_AZK = CStr(PI_dtRow("HIN_SYU_CD_AZK")).Trim
        PO_HinRec.KOUSEI_FL = PI_dtRow("KOUSEI_FL")
        PO_HinRec.HIN_KBN1 = CStr(PI_dtRow("HIN_KBN1")).Trim
        PO_HinRec.HIN_KBN2 = CStr(PI_dtRow("HIN_KBN2")).Trim
        PO_HinRec.HIN_KBN3 = CStr(PI_dtRow("HIN_KBN3")).Trim
        PO_HinRec.HIN_KBN4 = CStr(PI_dtRow("HIN_KBN4")).Trim
        PO_HinRec.HIN_KBN5 = CStr(PI_dtRow("HIN_KBN5")).Trim
        PO_HinRec.KAZEI_URICD = CStr(PI_dtRow("KAZEI_URICD")).Trim
        PO_HinRec.KAZEI_SIRCD = CStr(PI_dtRow("KAZEI_SIRCD")).Trim
        PO_HinRec.TANA_HOU = PI_dtRow("TANA_HOU")
        PO_HinRec.GENKA_HOU = PI_dtRow("GENKA_HOU")
        PO_HinRec.HGEN_TNK_NUKI = PI_dtRow("HGEN_TNK_NUKI")
        PO_HinRec.HGEN_JUR_TNK_NUKI = PI_dtRow("HGEN_JUR_TNK_NUKI")
        PO_HinRec.HSIR_TNK_NUKI = PI_dtRow("HSIR_TNK_NUKI")
        PO_HinRec.HSIR_TNK_KOMI = PI_dtRow("HSIR_TNK_KOMI")
        PO_HinRec.HSIR_JUR_TNK_NUKI = PI_dtRow("HSIR_JUR_TNK_NUKI")
        PO_HinRec.HSIR_JUR_TNK_KOMI = PI_dtRow("HSIR_JUR_TNK_KOMI")
        PO_HinRec.HURI_TNK_NUKI = PI_dtRow("HURI_TNK_NUKI")
        PO_HinRec.HURI_TNK_KOMI = PI_dtRow("HURI_TNK_KOMI")
        PO_HinRec.HURI_CASE_TNK_NUKI = PI_dtRow("HURI_CASE_TNK_NUKI")
        PO_HinRec.HURI_CASE_TNK_KOMI = PI_dtRow("HURI_CASE_TNK_KOMI")
        PO_HinRec.HURI_JUR_TNK_NUKI = PI_dtRow("HURI_JUR_TNK_NUKI")
        PO_HinRec.HURI_JUR_TNK_KOMI = PI_dtRow("HURI_JUR_TNK_KOMI")
        PO_HinRec.URI_TNK1_NUKI = PI_dtRow("URI_TNK1_NUKI")
        PO_HinRec.URI_TNK1_KOMI = PI_dtRow("URI_TNK1_KOMI")
        PO_HinRec.URI_TNK2_NUKI = PI_dtRow("URI_TNK2_NUKI")
        PO_HinRec.URI_TNK2_KOMI = PI_dtRow("URI_TNK2_KOMI")
        PO_HinRec.URI_TNK3_NUKI = PI_dtRow("URI_TNK3_NUKI")
        PO_HinRec.URI_TNK3_KOMI = PI_dtRow("URI_TNK3_KOMI")
        PO_HinRec.URI_TNK4_NUKI = PI_dtRow("URI_TNK4_NUKI")
        PO_HinRec.URI_TNK4_KOMI = PI_dtRow("URI_TNK4_KOMI")
        PO_HinRec.URI_CASE_TNK1_NUKI = PI_dtRow("URI_CASE_TNK1_NUKI")
        PO_HinRec.URI_CASE_TNK1_KOMI = PI_dtRow("URI_CASE_TNK1_KOMI")
        PO_HinRec.URI_CASE_TNK2_NUKI = PI_dtRow("URI_CASE_TNK2_NUKI")
        PO_HinRec.URI_CASE_TNK2_KOMI = PI_dtRow("URI_CASE_TNK2_KOMI")
        PO_HinRec.URI_CASE_TNK3_NUKI = PI_dtRow("URI_CASE_TNK3_NUKI")
        PO_HinRec.URI_CASE_TNK3_KOMI = PI_dtRow("URI_CASE_TNK3_KOMI")
        PO_HinRec.URI_CASE_TNK4_NUKI = PI_dtRow("URI_CASE_TNK4_NUKI")
        PO_HinRec.URI_CASE_TNK4_KOMI = PI_dtRow("URI_CASE_TNK4_KOMI")
        PO_HinRec.URI_JUR_TNK1_NUKI = PI_dtRow("URI_JUR_TNK1_NUKI")
        PO_HinRec.URI_JUR_TNK1_KOMI = PI_dtRow("URI_JUR_TNK1_KOMI")
        PO_HinRec.URI_JUR_TNK2_NUKI = PI_dtRow("URI_JUR_TNK2_NUKI")
        PO_HinRec.URI_JUR_TNK2_KOMI = PI_dtRow("URI_JUR_TNK2_KOMI")
        PO_HinRec.URI_JUR_TNK3_NUKI = PI_dtRow("URI_JUR_TNK3_NUKI")
        PO_HinRec.URI_JUR_TNK3_KOMI = PI_dtRow("URI_JUR_TNK3_KOMI")
        PO_HinRec.URI_JUR_TNK4_NUKI = PI_dtRow("URI_JUR_TNK4_NUKI")
        PO_HinRec.URI_JUR_TNK4_KOMI = PI_dtRow("URI_JUR_TNK4_KOMI")
        PO_HinRec.ZAIKO_TNK_NUKI = PI_dtRow("ZAIKO_TNK_NUKI")
        PO_HinRec.ZAIKO_TNK_KOMI = PI_dtRow("ZAIKO_TNK_KOMI")
        PO_HinRec.ZAIKO_CASE_TNK_NUKI = PI_dtRow("ZAIKO_CASE_TNK_NUKI")
        PO_HinRec.ZAIKO_CASE_TNK_KOMI = PI_dtRow("ZAIKO_CASE_TNK_KOMI")
        PO_HinRec.ZAIKO_JUR_TNK_NUKI = PI_dtRow("ZAIKO_JUR_TNK_NUKI")
        PO_HinRec.ZAIKO_JUR_TNK_KOMI = PI_dtRow("ZAIKO_JUR_TNK_KOMI")
        PO_HinRec.TANI_NM = CStr(PI_dtRow("TANI_NM")).Trim
        PO_HinRec.TOKSK_CD = CStr(PI_dtRow("TOKSK_CD")).Trim
        ' With no matching customer or supplier, the query returns ' ' for these short names, and
        ' Trim turns that into an empty string.
        PO_HinRec.TOKSK_RM = CStr(PI_dtRow("TOKSK_RM")).Trim
        PO_HinRec.SIRSK_CD = CStr(PI_dtRow("SIRSK_CD")).Trim
        PO_HinRec.SIRSK_RM = CStr(PI_dtRow("SIRSK_RM")).Trim
        PO_HinRec.HATU_LOTTO = PI_dtRow("HATU_LOTTO")
        PO_HinRec.LEAD_TIME = PI_dtRow("LEAD_TIME")
        PO_HinRec.TANKA_FL = PI_dtRow("TANKA_FL")
        PO_HinRec.G_TANKA_FL = PI_dtRow("G_TANKA_FL")
        PO_HinRec.ZAI_TANKA_FL = PI_dtRow("ZAI_TANKA_FL")
        PO_HinRec.HIRI_SUR = PI_dtRow("HIRI_SUR")
        PO_HinRec.TANI_JUR = PI_dtRow("TANI_JUR")
        PO_HinRec.JUR_TANI_NM = CStr(PI_dtRow("JUR_TANI_NM")).Trim
        PO_HinRec.KNG_HSU_FL = PI_dtRow("KNG_HSU_FL")
        PO_HinRec.SIYO_KBN = PI_dtRow("SIYO_KBN")
        PO_HinRec.HINDO = PI_dtRow("HINDO")
        PO_HinRec.CASE_TANI_NM = CStr(PI_dtRow("CASE_TANI_NM")).Trim
        ' M50_ columns come from the warehouse join, and M09_/M10_ columns come from the
        ' per-partner name tables. The query emits all four M09_/M10_ names in every branch and
        ' fills the unused pair with '', so these reads find their columns whichever partner code
        ' was set.
        PO_HinRec.M50_SOUKO_RM = CStr(PI_dtRow("M50_SOUKO_RM")).Trim
        PO_HinRec.M50_JIGYOU_CD = CStr(PI_dtRow("M50_JIGYOU_CD")).Trim
        PO_HinRec.M09_HIN_NM = CStr(PI_dtRow("M09_HIN_NM")).Trim
        PO_HinRec.M09_HIN_NM2 = CStr(PI_dtRow("M09_HIN_NM2")).Trim
        PO_HinRec.M10_HIN_NM = CStr(PI_dtRow("M10_HIN_NM")).Trim
        PO_HinRec.M10_HIN_NM2 = CStr(PI_dtRow("M10_HIN_NM2")).Trim
    End Sub

    ''' <param name="PI_SiyoKbnCond">使用区分指定:False:全件 True:使用中</param>
    ''' <param name="PI_TokskCd">セットする得意先コード</param>
    ''' <param name="PI_SirskCd">セットする仕入先コード</param>
    ''' <param name="PI_JigyouCd">セットする事業コード</param>
    ''' <param name="PI_ZaikoYou">在庫要否指定: 0:全件 1:在庫要</param>
    ''' <param name="PI_TaisyoCheckOn">対象チェックONのもの</param>
    ''' <param name="PI_TaisyoLockOn">対象固定のもの</param>
    ''' <param name="PI_TukaCd">通貨コードの指定</param>
    ''' <param name="PI_LotCheckOn">LotチェックON</param>
    ''' <param name="PI_LotLockOn">Lot固定チェックON</param>
    ''' <param name="PI_SyokeihiCheckOn">消費税チェックON設定</param>
    ''' <param name="PI_SyokeihiLockOn">消費税チェック固定設定</param>
    Public Function FK02_SearchMulti_Hin( _
        Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
        Optional PI_TokskCd As String = "", Optional PI_SirskCd As String = "", Optional PI_JigyouCd As String = "", Optional PI_ZaikoYou As Integer = 0, _
        Optional PI_TaisyoCheckOn As Integer = 0, Optional PI_TaisyoLockOn As Integer = 0, _
        Optional PI_TukaCd As String = "", Optional PI_LotCheckOn As Integer = 0, Optional PI_LotLockOn As Integer = 0, _
        Optional PI_SyokeihiCheckOn As Integer = 0, Optional PI_SyokeihiLockOn As Integer = 0 _
        ) As Integer

        ' Start at -255 so that an exception, which skips the assignments below, leaves -255 as
        ' the result. The normal outcomes are 0 (a selection was made in the dialog) and 100
        ' (closed without one).
        FK02_SearchMulti_Hin = -255
        Dim strErr As String = ""

        Dim sbSql As New StringBuilder
        Dim rsData As DataSet = Nothing
        Dim frmSub As FRM_FK02_001 = Nothing

        Try
            'パラメータチェック
            PI_TokskCd = Trim(PI_TokskCd)
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' gusrFK02_HinCdTop is module state set by the caller beforehand. It is trimmed here
            ' and cleared in Finally, so it applies to this one call only.
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)
            PI_TukaCd = Trim(PI_TukaCd)
            '検索
            gusrFK02Multi_Hin.Clear()
            ' Built with isMulti False and ShowDisp True, the text has no leading SELECT and no
            ' HIN_CD filter. The per-partner name columns follow the output codes as they stand
            ' now, before Finally clears them. Clearing the multi-result list first keeps results
            ' of an earlier search out of this one.
            MakeSQL_SearchHin(False, "", True, PI_SiyoKbnCond, PI_ZaikoYou, PI_TukaCd, sbSql)
            genmFK02_Mode = FK02Mode.Hin_Multi

            'Func使用時はFalse
            gblnFK02_Select = False

            ' The query text and the conditions below are passed through module-level variables,
            ' not arguments, so all of them must be assigned before the dialog is shown.
            gstrFK02_Sql = sbSql.ToString
            ' A customer code takes precedence: when both are given, only TOKSK_CD is set and
            ' PI_SirskCd is ignored. When a code is empty, the existing field is left unchanged
            ' rather than cleared.
            If PI_TokskCd <> "" Then
                '得意先コード検索開始時、セット
                gusrFK02_Hin.TOKSK_CD = PI_TokskCd
            Else
                If PI_SirskCd <> "" Then
                    '仕入先コード検索開始時、セット
                    gusrFK02_Hin.SIRSK_CD = PI_SirskCd
                End If
            End If
            ' The remaining settings are copied unconditionally, so the defaults (empty strings
            ' and 0) overwrite whatever a previous call left.
            gusrFK02_Hin.JIGYOU_CD = PI_JigyouCd
            gusrFK02_Hin.ZAIKO_YOUHI = PI_ZaikoYou
            gusrFK02_Hin.KOSEI_FL_CheckOn = PI_TaisyoCheckOn
            gusrFK02_Hin.KOSEI_FL_LockOn = PI_TaisyoLockOn
            gusrFK02_Hin.TUKA_CD = PI_TukaCd
            gusrFK02_Hin.LOT_FL_CheckOn = PI_LotCheckOn
            gusrFK02_Hin.LOT_FL_LockOn = PI_LotLockOn
            gusrFK02_Hin.SYOKEIHI_FL_CheckOn = PI_SyokeihiCheckOn
            gusrFK02_Hin.SYOKEIHI_FL_LockOn = PI_SyokeihiLockOn

            ' ShowDialog blocks until the form closes. The form is then disposed and the variable
            ' set to Nothing right away, so the Dispose in Finally runs only when an exception
            ' struck between creating and releasing it.
            frmSub = New FRM_FK02_001
            frmSub.ShowDialog()
            frmSub.Dispose()
            frmSub = Nothing

            ' gblnFK02_Select was forced to False before the dialog, so only a True written while
            ' the dialog was open yields 0. For example, closing without choosing leaves False and
            ' returns 100.
            If gblnFK02_Select = True Then
                FK02_SearchMulti_Hin = 0
            Else
                FK02_SearchMulti_Hin = 100
            End If
            ' Leaving here skips only the Catch; Finally still runs and resets the one-shot state.
            Exit Function

        Catch ex As Exception
            ' A new StackTrace taken inside the handler has this method as frame 0, so the message
            ' names this module and FK02_SearchMulti_Hin rather than the point where the exception
            ' began.
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
            ' These one-shot inputs are cleared on every exit path, successful or not, so a later
            ' search starts without a leftover starting code or partner-name setting.
            gusrFK02_HinCdTop = ""
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutSirskCd = ""
            Try
                If Not (frmSub Is Nothing) Then
                    frmSub.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If Not (rsData Is Nothing) Then
                    rsData.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' The error box comes last, after the state reset and disposal, and uses C_MODULE_NAME
            ' as its caption. An empty strErr means no exception was caught.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 商品検索用のSQL一覧作成
    ''' </summary>
    ''' <param name="PI_isMulti">複数検索用ならTrue</param>
    ''' <param name="PI_HinCd">単体検索用なら商品コード</param>
    ''' <param name="PI_ShowDisp">一覧表示用ならTrue</param>
    ''' <param name="PI_SiyoKbnCond">使用区分指定:False:全件 True:使用中</param>
    ''' <param name="PI_ZaikoYou">在庫要否指定: 0:全件 1:在庫要</param>
    ''' <param name="PI_TukaCd">通貨コードの指定</param>
    ''' <param name="PO_sbSql">作られたSQL</param>
    Private Sub MakeSQL_SearchHin(ByVal PI_isMulti As Boolean, ByVal PI_HinCd As String, ByVal PI_ShowDisp As Boolean, ByVal PI_SiyoKbnCond As FK02Siyokbn, ByVal PI_ZaikoYou As Integer, ByVal PI_TukaCd As String, ByRef PO_sbSql As StringBuilder)
        ' Resetting Length empties a reused builder, since the caller passes it ByRef and
        ' everything below appends.
        PO_sbSql.Length = 0
        '複数検索用の場合は、戻り値がない
        If PI_isMulti = False AndAlso PI_ShowDisp = False Then
            ' Only a single-product lookup (isMulti and ShowDisp both False) gets its own SELECT.
            ' In the other cases the text starts at the column list and cannot run as it stands.
            PO_sbSql.AppendLine("SELECT ")
        End If
        ' HIN_CD and the three names are listed here and again inside HN.*, so the result set
        ' carries these columns twice.
        PO_sbSql.AppendLine(" HN.HIN_CD, HN.HIN_KM, HN.HIN_NM, HN.HIN_NM2,")
        PO_sbSql.AppendLine(" HN.*,")
        '倉庫
        PO_sbSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS M50_SOUKO_RM,")
        PO_sbSql.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS M50_JIGYOU_CD,")
        'M09テーブル[品名、品名2]
        If gusrFK02_HinOutTokskCd <> "" Then
            PO_sbSql.AppendLine(" ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,")
            PO_sbSql.AppendLine(" ISNULL(M09.HIN_NM2, '') AS M09_HIN_NM2,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM2,")
        ElseIf gusrFK02_HinOutSirskCd <> "" Then
            'M10テーブル[品名、品名2]
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM2,")
            PO_sbSql.AppendLine(" ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,")
            PO_sbSql.AppendLine(" ISNULL(M10.HIN_NM2, '') AS M10_HIN_NM2,")
        Else
            'デフォルト問い合わせ処理のため、空項目出力
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM2,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM2,")
        End If
        PO_sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,")
        ' No trailing comma here, because this is the last column before FROM.
        PO_sbSql.AppendLine(" ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM ")
        PO_sbSql.AppendLine("FROM")
        PO_sbSql.AppendLine(" M52_HIN AS HN ")
        'M50(倉庫)
        PO_sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
        PO_sbSql.AppendLine(" HN.KAISYA_CD = SK.KAISYA_CD AND ")
        PO_sbSql.AppendLine(" HN.SOUKO_CD = SK.SOUKO_CD ")
        'M32(得意先)
        PO_sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        PO_sbSql.AppendLine(" TK.KAISYA_CD = HN.KAISYA_CD AND ")
        PO_sbSql.AppendLine(" TK.TOKSK_CD = HN.TOKSK_CD ")
        'M42(仕入先)
        PO_sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        PO_sbSql.AppendLine(" SR.KAISYA_CD = HN.KAISYA_CD AND ")
        PO_sbSql.AppendLine(" SR.SIRSK_CD = HN.SIRSK_CD ")
        If gusrFK02_HinOutTokskCd <> "" Then
            'M09(得意先品名)
            PO_sbSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON ")
            ' Partner codes are embedded as literals with single quotes doubled, so a code
            ' containing ' stays inside the string literal.
            PO_sbSql.AppendLine(" M09.TOKSK_CD = '" & Replace(gusrFK02_HinOutTokskCd, "'", "''") & "' AND ")
            PO_sbSql.AppendLine(" M09.HIN_CD = HN.HIN_CD AND ")
            PO_sbSql.AppendLine(" M09.KAISYA_CD = HN.KAISYA_CD ")
        ElseIf gusrFK02_HinOutSirskCd <> "" Then
            'M10(仕入先品名)
            PO_sbSql.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON ")
            PO_sbSql.AppendLine(" M10.SIRSK_CD = '" & Replace(gusrFK02_HinOutSirskCd, "'", "''") & "' AND ")
            PO_sbSql.AppendLine(" M10.HIN_CD = HN.HIN_CD AND ")
            PO_sbSql.AppendLine(" M10.KAISYA_CD = HN.KAISYA_CD ")
        End If
        ' Every optional condition below ends in AND, and the company condition closes the chain
        ' without one, so WHERE is never left dangling. Any new optional condition must also end
        ' in AND and come before the KAISYA_CD line.
        PO_sbSql.AppendLine("WHERE ")
        '複数検索用に戻らない場合
        If PI_isMulti = False AndAlso PI_ShowDisp = False Then
            ' For a single lookup the product code is matched exactly, with the same quote
            ' doubling.
            PO_sbSql.AppendLine(" HN.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND ")
        End If

        'Where条件に追加
        If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
            PO_sbSql.AppendLine(" HN.SIYO_KBN = 1 AND ")
        ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
            PO_sbSql.AppendLine(" HN.SIYO_KBN = 0 AND ")
        End If
        '在庫要の場合、追加
        If PI_ZaikoYou = 1 Then
            PO_sbSql.AppendLine(" HN.ZAIKO_YOUHI = 1 AND ")
        End If
        '通貨コードの指定がある場合は通貨コードの抽出条件追加
        If PI_TukaCd <> "" Then
            PO_sbSql.AppendLine(" HN.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND ")
        End If
        ' For example, SiyoOn, PI_ZaikoYou 1 and PI_TukaCd "01" give WHERE HN.SIYO_KBN = 1 AND
        ' HN.ZAIKO_YOUHI = 1 AND HN.TUKA_CD = '01' AND HN.KAISYA_CD = the value of gstrKaiCd.
        ' Every result is restricted to that company.
        PO_sbSql.AppendLine(" HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

    End Sub

End Module
