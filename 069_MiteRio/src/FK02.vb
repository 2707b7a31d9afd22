' Looks up customer, billing-customer and supplier master rows for the current company (gstrKaiCd)
' in one of two ways: by opening the FRM_FK02_001 selection dialog, or by reading one row directly
' by code. Each search function first builds its SQL text. In dialog mode it then stores that
' text, its options and a cleared selection flag in the module's shared fields before showing the
' form. In direct mode it runs the query through gcnnMain.ExecuteAdapter and copies the first row
' into a shared result record. SetTokskRec does that copying for both customer kinds and picks the
' source of the billing fields from genmFK02_Mode. A top code set before a call is cleared when
' the call ends.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Partial Public Module FK02
    '============================================================================
    '   モジュール定数
    '============================================================================
    ' MsgBox表示用タイトル
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"

    ' モジュール名
    Private Const C_MODULE_NAME As String = "MDL_FK02"

    ' 正常終了（戻り値）
    Public Const C_OK As Integer = 0

    ''' <summary>
    ''' Each search function sets this at its start to the kind being looked up, and SetTokskRec
    ''' receives it to choose where the billing fields come from; it keeps the kind of the last
    ''' search after that search returns.
    ''' </summary>
    Public genmFK02_Mode As FK02Mode       ' マスタデータ参照プログラムモード

    ''' <summary>
    ''' Cleared to False just before the selection dialog opens; after the dialog closes, the search
    ''' function returns 0 when it is True and 100 otherwise.
    ''' </summary>
    Public gblnFK02_Select As Boolean
    Public gstrFK02_Top As Integer = 0

    Public gblnFK02_initCd As String
    ''' <summary>
    ''' Holds the query text of the last dialog-mode search, assigned just before the dialog is
    ''' shown. It begins at a column list with no SELECT keyword, so the text alone is not a
    ''' complete statement.
    ''' </summary>
    Public gstrFK02_Sql As String
    ''' <summary>
    ''' Result records, one per master kind. Each search function initializes its record before
    ''' querying and fills it only on a direct-mode success, so a lookup that returns 15 leaves the
    ''' record in its initialized state.
    ''' </summary>
    Public gusrFK02_Toksk As gtypToksk_Rec
    Public gusrFK02_Seqsk As gtypToksk_Rec
    Public gusrFK02_Sirsk As gtypSirsk_Rec
    Public gusrFK02_Sihsk As gtypSirsk_Rec
    Public gusrFK02_Nounyu As gtypNounyu_Rec
    Public gusrFK02_Chokuso As gtypChokuso_Rec
    Public gusrFK02_Unsou As gtypUnsou_Rec
    Public gusrFK02_Soufu As gtypSoufu_Rec
    Public gusrFK02_Hin As gtypHin_Rec
    ''' <summary>
    ''' Unlike the single records above, this is a list created together with the module.
    ''' </summary>
    Public gusrFK02Multi_Hin As List(Of gtypHin_Rec) = New List(Of gtypHin_Rec)
    Public gusrFK02_Tekiyou As gtypTekiyou_Rec
    Public gusrFK02_Tanto As gtypTanto_Rec
    Public gusrFK02_Buka As gtypBuka_Rec
    Public gusrFK02_Jigyou As gtypJigyou_Rec
    Public gusrFK02_Souko As gtypSouko_Rec
    Public gusrFK02_Tiku As gtypBnr_Rec
    Public gusrFK02_TokskBnr As gtypBnr_Rec
    Public gusrFK02_SirskBnr As gtypBnr_Rec
    Public gusrFK02_HinBnr As gtypBnr_Rec
    Public gusrFK02_SoukoBnr As gtypBnr_Rec
    Public gusrFK02_Koza As gtypKoza_Rec
    Public gusrFK02_Kaisyu As gtypBnr_Rec
    Public gusrFK02_Tuka As gtypTuka_Rec
    Public gusrFK02_Busyo As gtypBnr_Rec
    Public gusrFK02_MitTekiyo As gtypBnr_Rec

    ''' <summary>
    ''' Trimmed at the start of a search and reset to an empty string in its Finally block, so a
    ''' value set before a call applies to that one call only. FK02_Search_Toksk and
    ''' FK02_Search_Seqsk both use the customer one; FK02_Search_Sirsk uses the supplier one.
    ''' </summary>
    Public gusrFK02_TokskCdTop As String
    Public gusrFK02_SirskCdTop As String
    Public gusrFK02_NounyuCdTop As String
    Public gusrFK02_ChokusoCdTop As String
    Public gusrFK02_HinCdTop As String

    Public gusrFK02_HinOutTokskCd As String     '◆20130603 追加
    Public gusrFK02_HinOutSirskCd As String     '◆20130603 追加

    '==============================================================================
    '   機能      : 得意先マスタ参照
    '   返り値    : 0 = 選択成功
    '             : 15 = 見つからなかった
    '             : 100 = キャンセルによる終了
    '             : -255 = 失敗
    '   機能説明  : 
    '   備考      : 
    '==============================================================================
    Public Function FK02_Search_Toksk(PI_TokskCd As String,
                                      PI_ShowDisp As Boolean,
                                      Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                      Optional PI_JigyouCd As String = "",
                                      Optional PI_GaikokuCheckOn As Integer = 0,
                                      Optional PI_GaikokuLockOn As Integer = 0) As Integer
        ' Returns 0 for a dialog selection or a row found, 15 when ExecuteAdapter reports Inv, and
        ' 100 when the dialog closes without a selection. Any other failure or exception leaves it
        ' at -255. PI_ShowDisp chooses between the dialog and a direct read by PI_TokskCd.
        Dim dstList As DataSet = Nothing
        Dim frm As FRM_FK02_001 = Nothing
        Dim intRetCode As Integer = -255
        Dim strMsg As String = ""
        Dim strSQL As String
        Dim strWhere As String
        Dim strDetail As String
        Dim RetValue As Com01Def.Com01Err
        Dim dtrDataRow As DataRow

        Try
            genmFK02_Mode = FK02Mode.Toksk
            ' Trimming before the code is quoted into SQL keeps leading and trailing spaces out of
            ' the TOKSK_CD comparison.
            PI_TokskCd = Trim(PI_TokskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            ' Cleared first so that a not-found or failed lookup leaves no data from an earlier
            ' call in the shared record.
            gusrFK02_Toksk.Initialize()

            '------------------------------------------------------------------------------
            strSQL = ""
            ' Only the direct lookup adds the SELECT TK.* head, which makes every customer column
            ' available to SetTokskRec; the dialog-mode text starts at the alias list.
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT TK.*, "
            End If
            strSQL = strSQL & " SQ.TOKSK_KM AS SEQSK_KM, "
            strSQL = strSQL & " SQ.TOKSK_NM1 AS SEQSK_NM1, "
            strSQL = strSQL & " SQ.TOKSK_NM2 AS SEQSK_NM2, "
            strSQL = strSQL & " SQ.TOKSK_RM AS SEQSK_RM, "
            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M32_TOKSK AS TK "
            ' The inner join on the billing customer (TK.SEQSK_CD) drops any customer whose
            ' billing code has no row for the same company. The left join on the offset supplier
            ' keeps customers without one, and IsNull turns that missing short name into an empty
            ' string.
            strSQL = strSQL & " INNER JOIN M32_TOKSK AS SQ ON "
            ' Doubling single quotes keeps each value inside its SQL literal; every value in these
            ' queries is embedded this way rather than passed as a parameter.
            strSQL = strSQL & " SQ.TOKSK_CD = TK.SEQSK_CD AND SQ.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "
            strSQL = strSQL & " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '------------------------------------------------------------------------------
            strWhere = "WHERE"
            ' Each optional condition ends in AND, so the company condition appended last must
            ' stay last to close the clause. Example: a direct lookup of A01 with SiyoOn gives
            ' WHERE TK.TOKSK_CD = 'A01' AND TK.SIYO_KBN = 1 AND TK.KAISYA_CD = <company>.
            If PI_ShowDisp = False Then
                strWhere = strWhere & " TK.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND"
            End If
            ' SiyoAll, the default, adds no SIYO_KBN condition, and neither does any other value
            ' not tested here; SiyoOnTeisi accepts both 1 and 2.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strWhere = strWhere & " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWhere = strWhere & " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strWhere = strWhere & " (TK.SIYO_KBN = 1 OR TK.SIYO_KBN = 2) AND"
            End If
            strWhere = strWhere & " TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                ' Reset before the dialog opens so that a value left over from an earlier search
                ' cannot be read as this dialog's selection.
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL & strWhere
                ' In dialog mode the query and these options are handed over through shared fields
                ' rather than as arguments; the foreign-flag condition is not added to the query
                ' text on this path.
                gusrFK02_Toksk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Toksk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Toksk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn
                frm = New FRM_FK02_001
                ' ShowDialog blocks until the form closes. The form is then disposed and the
                ' reference cleared at once, so the Finally block disposes it only when ShowDialog
                ' threw.
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing

                If gblnFK02_Select = True Then
                    intRetCode = 0
                Else
                    intRetCode = 100
                End If
            Else
                ' 内部的に参照する場合
                If PI_GaikokuCheckOn <> 0 Then
                    strDetail = ""
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        strDetail = " TK.GAIKOKU_FL = 1"
                    End If
                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        If strDetail <> "" Then
                            strDetail = strDetail & " OR "
                        End If
                        strDetail = strDetail & " TK.GAIKOKU_FL = 0"
                    End If
                    strWhere = strWhere & " AND (" & strDetail & ") "
                End If

                ' SQL発行による抽出
                dstList = New DataSet
                RetValue = gcnnMain.ExecuteAdapter(strSQL & strWhere,
                                                    dstList,
                                                    "")
                ' Com01Err.Inv maps to 15 with no message. Any other non-zero result keeps -255
                ' and sets the message. Exit Try still runs the Finally block.
                If RetValue <> 0 Then
                    If RetValue = Com01Def.Com01Err.Inv Then
                        intRetCode = 15
                        Exit Try
                    Else
                        strMsg = "得意先マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                End If

                ' Only the first row is used; an empty table would throw here and end in the Catch
                ' branch with -255.
                dtrDataRow = dstList.Tables(0).Rows(0)
                ' The mode is Toksk here, so SetTokskRec takes the billing fields from the joined
                ' SEQSK_* aliases.
                SetTokskRec(dtrDataRow, genmFK02_Mode, gusrFK02_Toksk)

                ' Disposed and cleared on success; the Finally block covers the paths that leave
                ' before this point.
                dstList.Dispose()
                dstList = Nothing

                intRetCode = 0

            End If                          ' PI_ShowDispがTrueかFalseか

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message adds this
            ' function's name and declaring type after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            '------------------------------------------------------------------------------
            '   得意先コードTOPを初期化しておく
            '------------------------------------------------------------------------------
            gusrFK02_TokskCdTop = ""      ' 初期化

            ' Each cleanup step has its own Try, so an error in one still lets the other step and
            ' the message run.
            Try
                If frm Is Nothing = False Then
                    frm.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If dstList Is Nothing = False Then
                    dstList.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' Raised from Finally, so read failures and exceptions alike show the message after
            ' cleanup and before the return code goes back.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRetCode
    End Function

    '==============================================================================
    '   機能      : 請求先マスタ参照
    '   返り値    : 0 = 選択成功
    '             : 15 = 見つからなかった
    '             : 100 = キャンセルによる終了
    '             : -255 = 失敗
    '   機能説明  : 
    '   備考      : 
    '==============================================================================
    Public Function FK02_Search_Seqsk(PI_SeqskCd As String,
                                      PI_ShowDisp As Boolean,
                                      Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                      Optional PI_JigyouCd As String = "",
                                      Optional PI_GaikokuCheckOn As Integer = 0,
                                      Optional PI_GaikokuLockOn As Integer = 0) As Integer
        ' Same flow and return codes as FK02_Search_Toksk, but for billing customers. Rows come
        ' from the same customer table, limited to OYA_FL = 1, with no join to a separate billing
        ' row.
        Dim dstList As DataSet = Nothing
        Dim frm As FRM_FK02_001 = Nothing
        Dim intRetCode As Integer = -255
        Dim strMsg As String = ""
        Dim strSQL As String
        Dim strWhere As String
        Dim strDetail As String
        Dim RetValue As Com01Def.Com01Err
        Dim dtrDataRow As DataRow

        Try
            genmFK02_Mode = FK02Mode.Seqsk
            PI_SeqskCd = Trim(PI_SeqskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Uses the customer top code rather than a billing one, and clears it in Finally just
            ' as the customer search does.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            gusrFK02_Seqsk.Initialize()

            '------------------------------------------------------------------------------
            strSQL = ""
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT TK.*, "
            End If
            ' No SEQSK_* aliases are selected here; in Seqsk mode SetTokskRec fills the billing
            ' fields from the row's own TOKSK columns instead.
            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M32_TOKSK AS TK "
            strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "
            strSQL = strSQL & " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '------------------------------------------------------------------------------
            strWhere = "WHERE"
            ' OYA_FL = 1 is placed first and applies in both dialog and direct modes.
            strWhere = strWhere & " TK.OYA_FL = 1 AND"
            If PI_ShowDisp = False Then
                strWhere = strWhere & " TK.TOKSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strWhere = strWhere & " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWhere = strWhere & " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strWhere = strWhere & " (TK.SIYO_KBN = 1 OR TK.SIYO_KBN = 2) AND"
            End If
            strWhere = strWhere & " TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL & strWhere
                gusrFK02_Seqsk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Seqsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Seqsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn
                frm = New FRM_FK02_001
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing

                If gblnFK02_Select = True Then
                    intRetCode = 0
                Else
                    intRetCode = 100
                End If
            Else
                ' 内部的に参照する場合
                If PI_GaikokuCheckOn <> 0 Then
                    strDetail = ""
                    ' Same bit reading as the customer search. Example: 1 alone gives AND (
                    ' TK.GAIKOKU_FL = 0).
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        strDetail = " TK.GAIKOKU_FL = 1"
                    End If
                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        If strDetail <> "" Then
                            strDetail = strDetail & " OR "
                        End If
                        strDetail = strDetail & " TK.GAIKOKU_FL = 0"
                    End If
                    strWhere = strWhere & " AND (" & strDetail & ") "
                End If

                ' SQL発行による抽出
                dstList = New DataSet
                RetValue = gcnnMain.ExecuteAdapter(strSQL & strWhere,
                                                    dstList,
                                                    "")
                If RetValue <> 0 Then
                    If RetValue = Com01Def.Com01Err.Inv Then
                        intRetCode = 15
                        Exit Try
                    Else
                        ' The message names the customer master because billing customers are read
                        ' from M32_TOKSK.
                        strMsg = "得意先マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                End If

                dtrDataRow = dstList.Tables(0).Rows(0)
                ' With mode Seqsk, the record's billing code and names repeat the row's own code
                ' and names.
                SetTokskRec(dtrDataRow, genmFK02_Mode, gusrFK02_Seqsk)

                dstList.Dispose()
                dstList = Nothing

                intRetCode = 0

            End If                          ' PI_ShowDispがTrueかFalseか

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            '------------------------------------------------------------------------------
            '   得意先コードTOPを初期化しておく
            '------------------------------------------------------------------------------
            gusrFK02_TokskCdTop = ""      ' 初期化

            Try
                If frm Is Nothing = False Then
                    frm.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If dstList Is Nothing = False Then
                    dstList.Dispose()
                End If
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRetCode
    End Function

    '==============================================================================
    '   機能      : レコード読み込み処理
    '   返り値    :   なし
    '   機能説明  : 
    '   備考      : 
    '==============================================================================
    Public Sub SetTokskRec(ByRef PI_dtRow As DataRow,
                           PI_Mode As FK02Mode,
                           ByRef PO_TokskRec As gtypToksk_Rec)

        ' Initialized first so that fields not set below keep their initialized values instead of
        ' data from an earlier row; SEIQ_KAKUTEI_YMD is one such field when its column is missing
        ' or null.
        PO_TokskRec.Initialize()

        ' CStr on a DBNull value throws, so every column read unconditionally here must be
        ' non-null. The exception reaches the calling search function's Catch, which shows a
        ' message and returns -255.
        PO_TokskRec.TOKSK_CD = CStr(PI_dtRow("TOKSK_CD")).Trim          ' 得意先コード
        PO_TokskRec.TOKSK_NM1 = CStr(PI_dtRow("TOKSK_NM1")).Trim        ' 得意先名
        PO_TokskRec.TOKSK_NM2 = CStr(PI_dtRow("TOKSK_NM2")).Trim        '   〃
        PO_TokskRec.TOKSK_RM = CStr(PI_dtRow("TOKSK_RM")).Trim          '   略名
        PO_TokskRec.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim        ' 事業所コード
        PO_TokskRec.EIG_TNT_CD = CStr(PI_dtRow("EIG_TNT_CD")).Trim      ' 営業担当者コード
        PO_TokskRec.TOKSK_SYUBETU = CStr(PI_dtRow("TOKSK_SYUBETU")).Trim        ' 得意先種別コード
        ' Toksk mode needs the SEQSK_NM1, SEQSK_NM2 and SEQSK_RM aliases from the joined billing
        ' row. Every other mode copies the customer's own fields, which fits the Seqsk query that
        ' selects no such aliases.
        If PI_Mode = FK02Mode.Toksk Then
            PO_TokskRec.SEQSK_CD = CStr(PI_dtRow("SEQSK_CD")).Trim          ' 請求先コード
            PO_TokskRec.SEQSK_NM1 = CStr(PI_dtRow("SEQSK_NM1")).Trim        ' 略式請求先名
            PO_TokskRec.SEQSK_NM2 = CStr(PI_dtRow("SEQSK_NM2")).Trim        '   〃
            PO_TokskRec.SEQSK_RM = CStr(PI_dtRow("SEQSK_RM")).Trim          '   略名
        Else
            PO_TokskRec.SEQSK_CD = CStr(PI_dtRow("TOKSK_CD")).Trim        ' 請求先コード
            PO_TokskRec.SEQSK_NM1 = CStr(PI_dtRow("TOKSK_NM1")).Trim      ' 略式請求先名
            PO_TokskRec.SEQSK_NM2 = CStr(PI_dtRow("TOKSK_NM2")).Trim        '   〃
            PO_TokskRec.SEQSK_RM = CStr(PI_dtRow("TOKSK_RM")).Trim        '   略名
        End If
        ' The numeric columns go through CInt and CDec, so a null in any of them throws just like
        ' the string columns.
        PO_TokskRec.SIME_TYPE = CInt(PI_dtRow("SIME_TYPE"))     ' 締日入力方式
        PO_TokskRec.KAISYU_CD_TUDO = CStr(PI_dtRow("KAISYU_CD_TUDO")).Trim
        PO_TokskRec.SIME_YMD1 = CInt(PI_dtRow("SIME_YMD1"))
        PO_TokskRec.KAISYU_CD1 = CStr(PI_dtRow("KAISYU_CD1")).Trim
        PO_TokskRec.SIME_YMD2 = CInt(PI_dtRow("SIME_YMD2"))
        PO_TokskRec.KAISYU_CD2 = CStr(PI_dtRow("KAISYU_CD2")).Trim
        PO_TokskRec.SIME_YMD3 = CInt(PI_dtRow("SIME_YMD3"))
        ' The only guarded read: it runs only when the result has this column and its value is not
        ' null.
        If PI_dtRow.Table.Columns.Contains("SEIQ_KAKUTEI_YMD") AndAlso Not IsDBNull(PI_dtRow("SEIQ_KAKUTEI_YMD")) Then PO_TokskRec.SEIQ_KAKUTEI_YMD = CStr(PI_dtRow("SEIQ_KAKUTEI_YMD")).Trim
        PO_TokskRec.KAISYU_CD3 = CStr(PI_dtRow("KAISYU_CD3")).Trim
        PO_TokskRec.CHUKET_MD = CStr(PI_dtRow("CHUKET_MD")).Trim
        PO_TokskRec.CHUKET_KAISYU_CD = CStr(PI_dtRow("CHUKET_KAISYU_CD")).Trim
        PO_TokskRec.HONKET_MD = CStr(PI_dtRow("HONKET_MD")).Trim
        PO_TokskRec.HONKET_KAISYU_CD = CStr(PI_dtRow("HONKET_KAISYU_CD")).Trim
        PO_TokskRec.YAYOI_HJO = CStr(PI_dtRow("YAYOI_HJO")).Trim
        PO_TokskRec.BUGYO_TORISK = CStr(PI_dtRow("BUGYO_TORISK")).Trim
        PO_TokskRec.DAIJIN_HJO = CStr(PI_dtRow("DAIJIN_HJO")).Trim
        PO_TokskRec.YSN_T_DAY = CStr(PI_dtRow("YSN_T_DAY")).Trim
        PO_TokskRec.YSN_T_GAK = CDec(PI_dtRow("YSN_T_GAK"))
        PO_TokskRec.YSN_R_DAY = CStr(PI_dtRow("YSN_R_DAY")).Trim
        PO_TokskRec.YSN_R_GAK = CDec(PI_dtRow("YSN_R_GAK"))
        PO_TokskRec.SOUSAI_SIRSK_CD = CStr(PI_dtRow("SOUSAI_SIRSK_CD")).Trim    ' 相殺仕入先
        ' Both customer queries wrap this alias in IsNull, so this read does not fail for a
        ' customer with no offset supplier.
        PO_TokskRec.SOUSAI_SIRSK_RM = CStr(PI_dtRow("SOUSAI_SIRSK_RM")).Trim    ' 　　　　　　略名
    End Sub

    '==============================================================================
    '   機能      : 仕入先マスタ参照
    '   返り値    :   0 = 選択された
    '             :  15 = 見つからなかった
    '             : 100 = キャンセルによる終了
    '             :-255 = 失敗
    '   機能説明  : 
    '   備考      : 
    '==============================================================================
    Public Function FK02_Search_Sirsk(PI_SirskCd As String,
                                      PI_ShowDisp As Boolean,
                                      Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                      Optional PI_JigyouCd As String = "",
                                      Optional PI_GaikokuCheckOn As Integer = 0,
                                      Optional PI_GaikokuLockOn As Integer = 0) As Integer
        ' Mirrors FK02_Search_Toksk for suppliers. The payee row is inner-joined on SK.SIHSK_CD,
        ' so a supplier whose payee code has no row for the company is not returned; the offset
        ' customer's short name comes from a left join.
        Dim dstList As DataSet = Nothing
        Dim frm As FRM_FK02_001 = Nothing
        Dim intRetCode As Integer = -255
        Dim strMsg As String = ""
        Dim strSQL As String
        Dim strWhere As String
        Dim strDetail As String
        Dim RetValue As Com01Def.Com01Err
        Dim dtrDataRow As DataRow

        Try
            genmFK02_Mode = FK02Mode.Sirsk
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Supplier searches use their own top code and clear it in Finally.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            gusrFK02_Sirsk.Initialize()

            '------------------------------------------------------------------------------
            strSQL = ""
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT SK.*, "
            End If
            strSQL = strSQL & " HR.SIRSK_KM AS SIHSK_KM, "
            strSQL = strSQL & " HR.SIRSK_NM1 AS SIHSK_NM1, "
            strSQL = strSQL & " HR.SIRSK_NM2 AS SIHSK_NM2, "
            strSQL = strSQL & " HR.SIRSK_RM AS SIHSK_RM, "
            strSQL = strSQL & " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M42_SIRSK AS SK "
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS HR ON "
            strSQL = strSQL & " HR.SIRSK_CD = SK.SIHSK_CD AND HR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            strSQL = strSQL & " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '------------------------------------------------------------------------------
            strWhere = "WHERE"
            ' Only the direct lookup filters by supplier code; the dialog mode keeps the usage and
            ' company conditions only.
            If PI_ShowDisp = False Then
                strWhere = strWhere & " SK.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strWhere = strWhere & " SK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWhere = strWhere & " SK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strWhere = strWhere & " (SK.SIYO_KBN = 1 OR SK.SIYO_KBN = 2) AND"
            End If
            strWhere = strWhere & " SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL & strWhere
                gusrFK02_Sirsk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Sirsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Sirsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn
                frm = New FRM_FK02_001

                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing

                If gblnFK02_Select = True Then
                    intRetCode = 0
                Else
                    intRetCode = 100
                End If
            Else
                ' 内部的に参照する場合
                If PI_GaikokuCheckOn <> 0 Then
                    strDetail = ""
                    ' Same bit reading as the customer searches, applied to SK.GAIKOKU_FL.
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        strDetail = " SK.GAIKOKU_FL = 1"
                    End If
                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        If strDetail <> "" Then
                            strDetail = strDetail & " OR "
                        End If
                        strDetail = strDetail & " SK.GAIKOKU_FL = 0"
                    End If
                    strWhere = strWhere & " AND (" & strDetail & ") "
                End If

                ' SQL発行による抽出
                dstList = New DataSet
                RetValue = gcnnMain.ExecuteAdapter(strSQL & strWhere,
                                                    dstList,
                                                    "")
                If RetValue <> 0 Then

                    ' As in the customer searches, Inv maps to 15 silently, and any other error
                    ' keeps -255 with a message.
                    If RetValue = Com01Def.Com01Err.Inv Then
                        intRetCode = 15
                        Exit Try
                    Else
                        strMsg = "仕入先マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                End If

                dtrDataRow = dstList.Tables(0).Rows(0)
                ' The first row is passed with mode Sirsk into the shared supplier record.
                SetSirskRec(dtrDataRow, genmFK02_Mode, gusrFK02_Sirsk)

                dstList.Dispose()
                dstList = Nothing

                intRetCode = 0
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            '------------------------------------------------------------------------------
            '   仕入先コードTOPを初期化しておく
            '------------------------------------------------------------------------------
            gusrFK02_SirskCdTop = ""      ' 初期化

            Try
                If frm Is Nothing = False Then
                    frm.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If dstList Is Nothing = False Then
                    dstList.Dispose()
                End If
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRetCode
    End Function

End Module
