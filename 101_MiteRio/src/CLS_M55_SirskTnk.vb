' Reads, adds, updates and deletes supplier-specific product unit prices in M55_SIRSK_HIN_TNK
' through the Com01 object given to the constructor. Read calls first put their search conditions
' in m_Joken; FncMakeSqlRead turns them into one SELECT joined to the product, supplier, product
' class and tax tables, and SetToStruct converts each row into a gtypSirskTnk, applying
' m_sirTKA_KAKE_RATE and m_sirTKA_SYURUI and rounding with RoundingMode. Insert, update and delete
' build literal SQL with quotes doubled by FncEscSql, limit every statement to FK01.gstrKaiCd, and
' either run in a transaction of their own (PI_CanCommit True) or inside the caller's. FncUpdate
' first takes an update lock through FncLockMyRec and compares CNTER to detect changes made
' elsewhere, then increments CNTER. Public functions return 0 on success, the read functions
' return 15 when nothing matches, and failures return a negative code with text in PO_ErrMsg.
Option Strict Off
Option Explicit On

Public Class CLS_M55_SirskTnk

    Private Const C_CLASS_NAME As String = "CLS_M55_001"

    ''' <summary>
    ''' Runs every query and transaction in this class. The constructor throws when it is Nothing,
    ''' so the other methods use it without checking.
    ''' </summary>
    Public Database As Com01
    ''' <summary>
    ''' Search conditions shared by FncMakeSqlRead (filters, price columns, sort order) and
    ''' SetToStruct (UseKakeRate). GetOneSirskTnk overwrites them, so set them again before a later
    ''' list read.
    ''' </summary>
    Public m_Joken As CLS_M55_SirskTnk.gtypSearch
    '▼計量計算レートリリース_2016/02/10
    Public m_sirTKA_KAKE_RATE As Integer
    ''' <summary>
    ''' Chooses which standard price column SetToStruct copies into HANB_TNK_NUKI/KOMI. Values not
    ''' handled there give 0.
    ''' </summary>
    Public m_sirTKA_SYURUI As FKDef.genmSirskTkaSyurui
    ''' <summary>
    ''' Passed to FK01.FK01_RoundDecimal when SetToStruct rounds the four derived prices to display
    ''' digits.
    ''' </summary>
    Public RoundingMode As FKDef.genmKngHsuFl

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M55_001初期化エラー  PI_Com01がNothingです")
        Else
            Database = PI_Com01
        End If

    End Sub

    ''' <summary>
    ''' Fills the caller's list with one converted structure per row that the m_Joken conditions
    ''' select. Returns 0 on success, 15 when the result code is Inv, and -255 with a message when
    ''' the list is Nothing, the query fails or an exception occurs.
    ''' </summary>
    Public Function GetSirskTnk(ByRef PO_DataList As List(Of CLS_M55_SirskTnk.gtypSirskTnk), ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim SQLstr As String

        Dim ClsRS As DataSet = Nothing
        Dim DstStruct As New CLS_M55_SirskTnk.gtypSirskTnk

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            ' Checked before the query so that a missing list yields a message rather than a
            ' NullReferenceException.
            If PO_DataList Is Nothing Then
                '動作環境未設定
                PO_ErrMsg = "仕入先別商品単価データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared before the query, so the caller sees an empty list on every outcome after
            ' this point, including 15 and query errors.
            PO_DataList.Clear()

            SQLstr = ""
            SQLstr = FncMakeSqlRead()

            ClsRS = New DataSet
            ComErr = Database.ExecuteAdapter(SQLstr, ClsRS, "")
            If ComErr < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '入力した仕入先コードで検索されず...
            If ComErr = Com01Def.Com01Err.Inv Then
                ' Inv is checked only after the negative-code check and is treated as "no matching
                ' rows". The list stays empty.
                RtnInt = 15
                ClsRS.Dispose()
                ClsRS = Nothing
                Exit Try
            Else
                ' Rows keep the query's ORDER BY order, so the list follows the supplier code and
                ' then the sort key chosen by m_Joken.Junjo.
                With ClsRS.Tables(0)
                    Dim MaxCnt As Integer
                    MaxCnt = .Rows.Count - 1
                    For i As Integer = 0 To MaxCnt

                        'rowをgtypSirskTnkに詰替え
                        SetToStruct(ClsRS.Tables(0).Rows(i), DstStruct)
                        ' gtypSirskTnk is a Structure, so Add stores a copy. Refilling DstStruct
                        ' for the next row does not change entries already in the list.
                        PO_DataList.Add(DstStruct)

                    Next i
                End With
            End If

            ClsRS.Dispose()
            ClsRS = Nothing

            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a stack trace built here is this method, so the message ends with the
            ' class and method name that failed.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Disposes the DataSet on the paths that leave through Exit Try or an exception. The
            ' normal path has already set ClsRS to Nothing, so it is not disposed twice.
            Try
                If ClsRS IsNot Nothing Then
                    ClsRS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try


        Return RtnInt
    End Function
    ''' <summary>
    ''' Converts one result row into PO_Struct. The stored supplier prices are copied unchanged. The
    ''' displayed standard purchase price (HSIR) and selling price (HANB) are derived with the rate
    ''' and price kind, then rounded. Column names must match the aliases FncMakeSqlRead produces.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As CLS_M55_SirskTnk.gtypSirskTnk)

        ' Resets every field first, so fields not read from the row (for example KousinSiji)
        ' return to their defaults instead of keeping values from the previous row.
        PO_Struct.Initialize()

        With PI_DataRow
            Dim KakeRate As Integer

            PO_Struct.SIRSK_CD = .Item("SIRSK_CD")
            PO_Struct.GTANKA_FL = .Item("TANKA_FL")
            PO_Struct.HIN_CD = .Item("HIN_CD")

            PO_Struct.SIR_TNK_NUKI = .Item("SIR_TNK_NUKI_Sir")
            PO_Struct.SIR_TNK_KOMI = .Item("SIR_TNK_KOMI_Sir")
            PO_Struct.SIRSK_RM = .Item("SIRSK_RM")
            ' The supplier's currency code is trimmed, so padded fixed-width values compare
            ' correctly later.
            PO_Struct.TUKA_CD = CStr(.Item("TUKA_CD")).Trim
            PO_Struct.HIN_RM = .Item("HIN_RM")
            PO_Struct.HIN_NM2 = .Item("HIN_NM2")
            PO_Struct.TANI_NM = .Item("TANI_NM")
            PO_Struct.KAZEI_URICD = .Item("KAZEI_URICD")
            PO_Struct.KAZEI_SIRCD = .Item("KAZEI_SIRCD")

            '▼計量計算レートリリース_2016/02/10
            '格上げレートの適用/非適用をCheckする 
            If (m_Joken.UseKakeRate = True) Then
                ' With the rate switched off, 100 is used, so value * 100 / 100 leaves prices
                ' unchanged.
                KakeRate = m_sirTKA_KAKE_RATE
            Else
                KakeRate = 100
            End If

            ' CDec keeps the arithmetic in Decimal. For example, 333 with rate 110 gives 366.3
            ' before the rounding at the end of this method.
            PO_Struct.HSIR_TNK_NUKI = CDec(.Item("HSIR_TNK_NUKI")) * KakeRate / 100
            PO_Struct.HSIR_TNK_KOMI = CDec(.Item("HSIR_TNK_KOMI")) * KakeRate / 100
            '▲計量計算レートリリース_2016/02/10

            '▼計量計算レートリリース_2016/02/10
            Select Case (m_sirTKA_SYURUI)
                ' The selling price comes from the standard sales price, scaled by the same rate
                ' as the purchase price.
                Case FKDef.genmSirskTkaSyurui.HyojunUri                       '標準売上で適用する
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * KakeRate / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI")) * KakeRate / 100

                ' The selling price uses the same source columns as HSIR_TNK_NUKI/KOMI, so both
                ' pairs end up equal after rounding.
                Case FKDef.genmSirskTkaSyurui.HyojunSir                       '標準仕入で適用する
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HSIR_TNK_NUKI")) * KakeRate / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("HSIR_TNK_KOMI")) * KakeRate / 100

                ' Only a tax-excluded standard cost column is selected by the query, so the
                ' tax-included selling price is set to 0 in this case.
                Case FKDef.genmSirskTkaSyurui.HyojunGenka                     '標準原価
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HGEN_TNK_NUKI")) * KakeRate / 100
                    PO_Struct.HANB_TNK_KOMI = 0

                ' Any other price kind leaves both selling prices at 0.
                Case Else
                    PO_Struct.HANB_TNK_NUKI = 0
                    PO_Struct.HANB_TNK_KOMI = 0
            End Select
            '▲計量計算レートリリース_2016/02/10


            PO_Struct.HIN_BNR_NM1 = .Item("HIN_BNR_NM1")
            PO_Struct.KAZEI_URIRM = .Item("KAZEI_URIRM")
            PO_Struct.KAZEI_SIRRM = .Item("KAZEI_SIRRM")

            ' Dates are formatted with the invariant culture, so the text is the same on any
            ' machine. For example, a value stored as 5 March at 14:07:09 gives the pattern
            ' yyyy/MM/dd HH:mm:ss with zero-padded parts.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD_Sir"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD_Sir"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN_Sir")
            PO_Struct.CNTER = .Item("CNTER_Sir")

        End With

        '表示桁数に丸める

        Dim Keta As Integer
        ' The rounding below applies only to the four derived prices. SIR_TNK_NUKI/KOMI keep the
        ' precision returned by the database. Rounding comes after the rate, so 366.3 is rounded
        ' once, to the number of digits in FK01.gKetaTANKA_SYOSU_DISP.
        Keta = FK01.gKetaTANKA_SYOSU_DISP

        '表示単価小数点以下桁数
        PO_Struct.HSIR_TNK_NUKI = FK01.FK01_RoundDecimal(PO_Struct.HSIR_TNK_NUKI, Keta, RoundingMode)
        PO_Struct.HSIR_TNK_KOMI = FK01.FK01_RoundDecimal(PO_Struct.HSIR_TNK_KOMI, Keta, RoundingMode)
        PO_Struct.HANB_TNK_NUKI = FK01.FK01_RoundDecimal(PO_Struct.HANB_TNK_NUKI, Keta, RoundingMode)
        PO_Struct.HANB_TNK_KOMI = FK01.FK01_RoundDecimal(PO_Struct.HANB_TNK_KOMI, Keta, RoundingMode)


    End Sub
    ''' <summary>
    ''' Variant that fills the caller's DataSet under the table name PI_TableNm instead of building
    ''' structures. No rate, price kind, trimming, date formatting or rounding is applied, and the
    ''' caller owns the DataSet. The return codes are the same as in the list variant.
    ''' </summary>
    Public Function GetSirskTnk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim SQLstr As String

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                '動作環境未設定
                PO_ErrMsg = "仕入先別商品単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            SQLstr = ""
            SQLstr = FncMakeSqlRead()

            ' The same SQL as the list variant, so the column names in the filled table are the
            ' aliases from FncMakeSqlRead.
            ComErr = Database.ExecuteAdapter(SQLstr, PO_Ds, PI_TableNm)
            If ComErr < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '入力した仕入先コードで検索されず...
            If ComErr = Com01Def.Com01Err.Inv Then
                ' On Inv the DataSet is left as ExecuteAdapter left it. Callers should look at the
                ' return code rather than the table contents.
                RtnInt = 15
                Exit Try
            End If

            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try


        Return RtnInt
    End Function

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' literal. For example, a'b
    ''' becomes a''b. Nothing becomes an empty string, so callers can concatenate the result
    ''' directly.
    ''' </summary>
    Private Function FncEscSql(ByVal PI_Value As String) As String
        'SQL文字列リテラル用にシングルクォートをエスケープする
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the read SQL from m_Joken. Both modes produce the same column names, so SetToStruct
    ''' reads either result the same way. In normal mode only existing supplier-price rows are
    ''' returned. In AllHin mode every product in range is returned, with placeholder values where
    ''' the supplier has no price row.
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        Dim SQLstr As String = ""
        SQLstr = ""


        ' Normal mode: M55 is inner-joined to the product master, so a price row whose product is
        ' missing from M52_HIN is not returned. The supplier, class and tax joins are LEFT JOINs,
        ' and IsNull turns their missing names into empty strings.
        If m_Joken.AllHin = False Then

            SQLstr = "SELECT "
            SQLstr = SQLstr & " M.SIRSK_CD,  "
            SQLstr = SQLstr & " M.TANKA_FL,  "
            SQLstr = SQLstr & " M.SIR_TNK_NUKI AS SIR_TNK_NUKI_Sir,"
            SQLstr = SQLstr & " M.SIR_TNK_KOMI AS SIR_TNK_KOMI_Sir,"
            SQLstr = SQLstr & " M.TRK_YMD AS TRK_YMD_Sir,"
            SQLstr = SQLstr & " M.MNT_YMD AS MNT_YMD_Sir,"
            SQLstr = SQLstr & " M.INPMAN AS INPMAN_Sir,"
            SQLstr = SQLstr & " M.CNTER AS CNTER_Sir,"

            SQLstr = SQLstr & " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "
            SQLstr = SQLstr & " IsNull(SK.TUKA_CD, '') AS TUKA_CD,  "
            SQLstr = SQLstr & " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            ' The price columns that follow depend on GTankaFl. "P" reads the plain standard
            ' columns. "K" reads the JUR columns, aliased to the same names so SetToStruct does
            ' not need to know which set was used.
            SQLstr = SQLstr & " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "

            'マスタから単価をとってきている
            If m_Joken.GTankaFl = "P" Then
                SQLstr = SQLstr & " HN.HURI_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HURI_TNK_KOMI, "
                SQLstr = SQLstr & " HN.HGEN_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HSIR_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HSIR_TNK_KOMI, "

            ElseIf m_Joken.GTankaFl = "K" Then
                SQLstr = SQLstr & " HN.HURI_JUR_TNK_NUKI AS HURI_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HURI_JUR_TNK_KOMI AS HURI_TNK_KOMI, "
                SQLstr = SQLstr & " HN.HGEN_JUR_TNK_NUKI AS HGEN_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HSIR_JUR_TNK_NUKI AS HSIR_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HSIR_JUR_TNK_KOMI AS HSIR_TNK_KOMI, "

            Else
                ' Any other flag reads the CASE sales columns, and the standard purchase price is
                ' the constant 0.
                SQLstr = SQLstr & " HN.HURI_CASE_TNK_NUKI AS HURI_TNK_NUKI, "
                SQLstr = SQLstr & " HN.HURI_CASE_TNK_KOMI AS HURI_TNK_KOMI, "
                SQLstr = SQLstr & " 0 AS HSIR_TNK_NUKI, "
                SQLstr = SQLstr & " 0 AS HSIR_TNK_KOMI, "
            End If

            SQLstr = SQLstr & " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
            SQLstr = SQLstr & " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
            SQLstr = SQLstr & " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "

            SQLstr = SQLstr & "FROM "
            SQLstr = SQLstr & " M55_SIRSK_HIN_TNK AS M "
            SQLstr = SQLstr & " INNER JOIN M52_HIN AS HN ON "
            SQLstr = SQLstr & " HN.HIN_CD = M.HIN_CD AND "
            SQLstr = SQLstr & " HN.KAISYA_CD = M.KAISYA_CD "
            SQLstr = SQLstr & " LEFT JOIN M42_SIRSK AS SK ON "
            SQLstr = SQLstr & " SK.SIRSK_CD = M.SIRSK_CD AND "
            SQLstr = SQLstr & " SK.KAISYA_CD = M.KAISYA_CD "
            SQLstr = SQLstr & " LEFT JOIN M51_HIN_BNR AS HNB ON "
            SQLstr = SQLstr & " HNB.HIN_BNR_KBN = '1' AND "
            SQLstr = SQLstr & " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            SQLstr = SQLstr & " HNB.KAISYA_CD = HN.KAISYA_CD "
            SQLstr = SQLstr & " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            SQLstr = SQLstr & " KZ_URI.KAZEI = HN.KAZEI_URICD "
            SQLstr = SQLstr & " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            SQLstr = SQLstr & " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "

            ' Each optional condition ends with " AND ", and the company condition that always
            ' follows closes the chain. An empty SirskCd, HinCd1 or HinCd2 simply drops that
            ' filter.
            SQLstr = SQLstr & "WHERE "
            With m_Joken
                If .SirskCd <> "" Then
                    SQLstr = SQLstr & " M.SIRSK_CD = '" & FncEscSql(.SirskCd) & "' AND "
                End If
                If .HinCd1 <> "" Then
                    SQLstr = SQLstr & " M.HIN_CD >= '" & FncEscSql(.HinCd1) & "' AND "
                End If
                If .HinCd2 <> "" Then
                    SQLstr = SQLstr & " M.HIN_CD <= '" & FncEscSql(.HinCd2) & "' AND "
                End If
                ' The price flag is always applied, so every row belongs to one price kind.
                SQLstr = SQLstr & " M.TANKA_FL = '" & FncEscSql(.GTankaFl) & "' AND "
                SQLstr = SQLstr & " M.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                ' Supplier code is always the first sort key. Junjo chooses the second: 0 product
                ' code, 1 HIN_KM, 2 registration date, 3 product class then product code.
                SQLstr = SQLstr & "ORDER BY M.SIRSK_CD ASC, "
                Select Case .Junjo
                    Case 0
                        SQLstr = SQLstr & "HN.HIN_CD ASC "
                    Case 1
                        SQLstr = SQLstr & "HN.HIN_KM ASC "
                    Case 2
                        SQLstr = SQLstr & "TRK_YMD_Sir ASC "
                    Case 3
                        SQLstr = SQLstr & "HN.HIN_BNR_CD1 ASC, HN.HIN_CD ASC "
                End Select

            End With

        Else

            ' All-products mode: a UNION of products that have no price row for this supplier and
            ' flag, and products that do. The UNION is wrapped as derived table AHN so one ORDER
            ' BY with unqualified column names sorts both parts together.
            SQLstr = ""
            SQLstr &= "SELECT * "
            '商品マスタの中で仕入先商品単価テーブルとリンクしていないものが前にきます
            SQLstr &= "FROM ("

            SQLstr &= "("
            SQLstr &= "SELECT"
            ' The supplier code and flag come from m_Joken, not from a table, because products
            ' without a price row have no M55 values to read.
            SQLstr &= " '" & FncEscSql(m_Joken.SirskCd) & "' AS SIRSK_CD,  "
            SQLstr &= " '" & FncEscSql(m_Joken.GTankaFl) & "' AS TANKA_FL,  "

            SQLstr &= " 0 AS SIR_TNK_NUKI_Sir,"
            SQLstr &= " 0 AS SIR_TNK_KOMI_Sir,"
            ' Placeholder values for products without a price row: zero prices, a far-future
            ' registration date (these rows sort last when Junjo is 2) and CNTER -1. CNTER -1 is
            ' also the value that makes FncLockMyRec skip its counter comparison.
            SQLstr &= " '2999/12/31' AS TRK_YMD_Sir,"
            SQLstr &= " '' AS MNT_YMD_Sir,"
            SQLstr &= " '' AS INPMAN_Sir,"
            SQLstr &= " -1 AS CNTER_Sir,"

            SQLstr &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "
            SQLstr &= " IsNull(SK.TUKA_CD, '') AS TUKA_CD,  "
            SQLstr &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            SQLstr &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "

            'マスタから単価をとってきている
            If m_Joken.GTankaFl = "P" Then
                SQLstr &= " HN.HURI_TNK_NUKI, "
                SQLstr &= " HN.HURI_TNK_KOMI, "
                SQLstr &= " HN.HGEN_TNK_NUKI, "
                SQLstr &= " HN.HSIR_TNK_NUKI, "
                SQLstr &= " HN.HSIR_TNK_KOMI, "

            ElseIf m_Joken.GTankaFl = "K" Then
                SQLstr &= " HN.HURI_JUR_TNK_NUKI AS HURI_TNK_NUKI, "
                SQLstr &= " HN.HURI_JUR_TNK_KOMI AS HURI_TNK_KOMI, "
                SQLstr &= " HN.HGEN_JUR_TNK_NUKI AS HGEN_TNK_NUKI, "
                SQLstr &= " HN.HSIR_JUR_TNK_NUKI AS HSIR_TNK_NUKI, "
                SQLstr &= " HN.HSIR_JUR_TNK_KOMI AS HSIR_TNK_KOMI, "

            Else
                SQLstr &= " HN.HURI_CASE_TNK_NUKI AS HURI_TNK_NUKI, "
                SQLstr &= " HN.HURI_CASE_TNK_KOMI AS HURI_TNK_KOMI, "
                SQLstr &= " 0 AS HSIR_TNK_NUKI, "
                SQLstr &= " 0 AS HSIR_TNK_KOMI, "
            End If

            SQLstr &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
            SQLstr &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
            SQLstr &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "

            SQLstr &= "FROM"
            SQLstr &= " M52_HIN AS HN "
            SQLstr &= " LEFT JOIN M42_SIRSK AS SK ON "
            ' Products without a price row have no supplier link, so the supplier is joined by the
            ' requested code to supply SIRSK_RM and TUKA_CD for every row.
            SQLstr &= " SK.SIRSK_CD = '" & FncEscSql(m_Joken.SirskCd) & "' AND "
            SQLstr &= " SK.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            SQLstr &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
            SQLstr &= " HNB.HIN_BNR_KBN = '1' AND "
            SQLstr &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            SQLstr &= " HNB.KAISYA_CD = HN.KAISYA_CD "
            SQLstr &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            SQLstr &= " KZ_URI.KAZEI = HN.KAZEI_URICD "
            SQLstr &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            SQLstr &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "

            SQLstr &= "WHERE"
            ' Excludes products that already have a price row for this supplier, flag and company,
            ' so the two halves of the UNION do not overlap.
            SQLstr &= " HN.HIN_CD NOT IN ("
            SQLstr &= "SELECT"
            SQLstr &= " THM.HIN_CD "
            SQLstr &= "FROM"
            SQLstr &= " M55_SIRSK_HIN_TNK AS THM "
            SQLstr &= "WHERE"
            SQLstr &= " THM.SIRSK_CD = '" & FncEscSql(m_Joken.SirskCd) & "' AND "
            SQLstr &= " THM.TANKA_FL = '" & FncEscSql(m_Joken.GTankaFl) & "' AND "
            SQLstr &= " THM.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            SQLstr &= " ) AND "
            With m_Joken
                If .HinCd1 <> "" Then
                    SQLstr &= " HN.HIN_CD >= '" & FncEscSql(.HinCd1) & "' AND "
                End If
                If .HinCd2 <> "" Then
                    SQLstr &= " HN.HIN_CD <= '" & FncEscSql(.HinCd2) & "' AND "
                End If

                SQLstr &= " HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            End With

            ' Only the product code range and company limit this half. Every other product in the
            ' master appears.
            SQLstr &= ")"

            SQLstr &= " UNION "

            SQLstr &= "("
            SQLstr &= "SELECT "
            SQLstr &= " '" & FncEscSql(m_Joken.SirskCd) & "' AS SIRSK_CD,  "
            SQLstr &= " '" & FncEscSql(m_Joken.GTankaFl) & "' AS TANKA_FL,  "
            SQLstr &= " M.SIR_TNK_NUKI AS SIR_TNK_NUKI_Sir,"
            SQLstr &= " M.SIR_TNK_KOMI AS SIR_TNK_KOMI_Sir,"
            SQLstr &= " M.TRK_YMD AS TRK_YMD_Sir,"
            SQLstr &= " M.MNT_YMD AS MNT_YMD_Sir,"
            SQLstr &= " M.INPMAN AS INPMAN_Sir,"
            SQLstr &= " M.CNTER AS CNTER_Sir,"

            SQLstr &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "
            SQLstr &= " IsNull(SK.TUKA_CD, '') AS TUKA_CD,  "
            SQLstr &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            SQLstr &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "

            'マスタから単価をとってきている
            If m_Joken.GTankaFl = "P" Then
                SQLstr &= " HN.HURI_TNK_NUKI, "
                SQLstr &= " HN.HURI_TNK_KOMI, "
                SQLstr &= " HN.HGEN_TNK_NUKI, "
                SQLstr &= " HN.HSIR_TNK_NUKI, "
                SQLstr &= " HN.HSIR_TNK_KOMI, "

            ElseIf m_Joken.GTankaFl = "K" Then
                SQLstr &= " HN.HURI_JUR_TNK_NUKI AS HURI_TNK_NUKI, "
                SQLstr &= " HN.HURI_JUR_TNK_KOMI AS HURI_TNK_KOMI, "
                SQLstr &= " HN.HGEN_JUR_TNK_NUKI AS HGEN_TNK_NUKI, "
                SQLstr &= " HN.HSIR_JUR_TNK_NUKI AS HSIR_TNK_NUKI, "
                SQLstr &= " HN.HSIR_JUR_TNK_KOMI AS HSIR_TNK_KOMI, "
            Else
                SQLstr &= " HN.HURI_CASE_TNK_NUKI AS HURI_TNK_NUKI, "
                SQLstr &= " HN.HURI_CASE_TNK_KOMI AS HURI_TNK_KOMI, "
                SQLstr &= " 0 AS HSIR_TNK_NUKI, "
                SQLstr &= " 0 AS HSIR_TNK_KOMI, "
            End If

            SQLstr &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
            SQLstr &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
            SQLstr &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "

            SQLstr &= "FROM "
            SQLstr &= " M55_SIRSK_HIN_TNK AS M "
            SQLstr &= " INNER JOIN M52_HIN AS HN ON "
            SQLstr &= " HN.HIN_CD = M.HIN_CD AND "
            SQLstr &= " HN.KAISYA_CD = M.KAISYA_CD "
            SQLstr &= " LEFT JOIN M42_SIRSK AS SK ON "
            SQLstr &= " SK.SIRSK_CD = M.SIRSK_CD AND "
            SQLstr &= " SK.KAISYA_CD = M.KAISYA_CD "
            SQLstr &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
            SQLstr &= " HNB.HIN_BNR_KBN = '1' AND "
            SQLstr &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            SQLstr &= " HNB.KAISYA_CD = HN.KAISYA_CD "
            SQLstr &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            SQLstr &= " KZ_URI.KAZEI = HN.KAZEI_URICD "
            SQLstr &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            SQLstr &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "

            SQLstr &= "WHERE "
            With m_Joken
                ' Unlike normal mode, the supplier condition is written even when SirskCd is
                ' empty, so this half then matches only rows whose supplier code is empty.
                SQLstr &= " M.SIRSK_CD = '" & FncEscSql(.SirskCd) & "' AND "

                If .HinCd1 <> "" Then
                    SQLstr &= " M.HIN_CD >= '" & FncEscSql(.HinCd1) & "' AND "
                End If
                If .HinCd2 <> "" Then
                    SQLstr &= " M.HIN_CD <= '" & FncEscSql(.HinCd2) & "' AND "
                End If
                SQLstr &= " M.TANKA_FL = '" & FncEscSql(.GTankaFl) & "' AND "
                SQLstr &= " M.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            End With

            SQLstr &= ")"

            SQLstr &= ") AS AHN "

            ' Same second sort keys as normal mode, but named without table prefixes because they
            ' refer to the columns of AHN.
            SQLstr &= "ORDER BY SIRSK_CD ASC, "
            With m_Joken
                Select Case .Junjo
                    Case 0
                        SQLstr = SQLstr & "HIN_CD ASC "
                    Case 1
                        SQLstr = SQLstr & "HIN_KM ASC "
                    Case 2
                        SQLstr = SQLstr & "TRK_YMD_Sir ASC "
                    Case 3
                        SQLstr = SQLstr & "HIN_BNR_CD1 ASC, HIN_CD ASC "
                End Select


            End With
        End If

        Return SQLstr
    End Function
    ''' <summary>
    ''' Reads the single price row for one supplier, product and price flag into PO_Data. Returns 0,
    ''' 15 when nothing matches, or -255 with a message.
    ''' </summary>
    Public Function GetOneSirskTnk(ByVal PI_SirskCd As String, _
                                   ByVal PI_HinCd As String, _
                                   ByVal PI_TnkFl As String, _
                                   ByRef PO_Data As CLS_M55_SirskTnk.gtypSirskTnk, _
                                   ByRef PO_ErrMsg As String) As Integer
        '機能：   仕入先別商品単価を１件読む

        '返り：   常に Integer（リターンコード）
        '           <0         ｴﾗｰ
        '           0          正常
        '           15         該当データなし

        Dim RtnInt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim SQLstr As String

        Dim ClsRS As DataSet = Nothing

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            ' Replaces the shared search conditions. Initialize also resets AllHin to False,
            ' UseKakeRate to True and Junjo to 0, so this read applies the rate and uses normal
            ' mode.
            m_Joken.Initialize()
            m_Joken.SirskCd = PI_SirskCd
            ' Giving both ends of the range the same code limits the product range to exactly
            ' PI_HinCd.
            m_Joken.HinCd1 = PI_HinCd
            m_Joken.HinCd2 = PI_HinCd
            m_Joken.GTankaFl = PI_TnkFl

            PO_Data.Initialize()

            SQLstr = ""
            SQLstr = FncMakeSqlRead()

            ' Only the first row of the result is converted. No rows is expected to show up as
            ' Inv; otherwise Rows(0) throws and the Catch returns -255. PO_Data was initialized
            ' above, so it holds defaults on every path that does not reach the conversion.
            ClsRS = New DataSet
            ComErr = Database.ExecuteAdapter(SQLstr, ClsRS, "")
            If ComErr < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '入力した仕入先コードで検索されず...
            If ComErr = Com01Def.Com01Err.Inv Then
                RtnInt = 15
                ClsRS.Dispose()
                ClsRS = Nothing
                Exit Try
            End If

            '仕入先別商品単価
            'rowをgtypSirskTnkに詰替え
            SetToStruct(ClsRS.Tables(0).Rows(0), PO_Data)

            ClsRS.Dispose()
            ClsRS = Nothing

            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ClsRS IsNot Nothing Then
                    ClsRS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Inserts one price row from PI_AddStruct for the current company. Returns 0, -100 when the
    ''' key already exists, -115 when the row is locked elsewhere, or -255 on any other failure.
    ''' </summary>
    Public Function FncInsert(ByRef PI_AddStruct As CLS_M55_SirskTnk.gtypSirskTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        '機能：   仕入先別商品単価データを追加する

        '返り：   常に Integer（リターンコード）
        '           <0         ｴﾗｰ
        '           0          正常
        '           -100       他で同じ主キーが登録されている
        '           -115       他でロック中

        Dim RtnInt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim Committed As Boolean = False
        Dim SQLstr As String
        Dim RecCnt As Integer

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            SQLstr = ""
            ' CNTER is not listed, so a new row gets whatever value the database assigns to that
            ' column.
            SQLstr = "INSERT INTO M55_SIRSK_HIN_TNK ("
            SQLstr = SQLstr & " KAISYA_CD, "
            SQLstr = SQLstr & " SIRSK_CD, "
            SQLstr = SQLstr & " HIN_CD, "
            SQLstr = SQLstr & " TANKA_FL, "
            SQLstr = SQLstr & " SIR_TNK_NUKI, "
            SQLstr = SQLstr & " SIR_TNK_KOMI, "
            SQLstr = SQLstr & " TRK_YMD,"
            SQLstr = SQLstr & " MNT_YMD,"
            SQLstr = SQLstr & " INPMAN "
            SQLstr = SQLstr & ") VALUES ("

            SQLstr = SQLstr & "'" & FK01.gstrKaiCd & "', "
            SQLstr = SQLstr & "'" & FncEscSql(PI_AddStruct.SIRSK_CD) & "', "
            SQLstr = SQLstr & "'" & FncEscSql(PI_AddStruct.HIN_CD) & "', "
            SQLstr = SQLstr & "'" & FncEscSql(PI_AddStruct.GTANKA_FL) & "', "
            ' The decimal prices are concatenated as text into the statement, not quoted.
            SQLstr = SQLstr & PI_AddStruct.SIR_TNK_NUKI & ", "
            SQLstr = SQLstr & PI_AddStruct.SIR_TNK_KOMI & ", "
            ' The registration and maintenance times both come from the server clock, so they
            ' match the times FncUpdate writes with the same call.
            SQLstr = SQLstr & "'" & FK01.gcnnMain.GetSvrTime(False) & "',"
            SQLstr = SQLstr & "'" & FK01.gcnnMain.GetSvrTime(False) & "',"
            SQLstr = SQLstr & "'" & FncEscSql(PI_AddStruct.INPMAN) & "' "

            SQLstr = SQLstr & ") "


            '追加
            If PI_CanCommit = True Then
                ' Committed means "this call opened a transaction that is still open". It is set
                ' only after BeginTrans succeeds, so a failed begin is never rolled back. When
                ' PI_CanCommit is False the caller owns the transaction and this method never
                ' commits or rolls back.
                ComErr = Database.BeginTrans()
                If ComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    Committed = True
                End If
            End If


            ComErr = Database.RunSql(SQLstr, RecCnt)

            '主キー重複
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                ' A duplicate key becomes -100 with the key values in the message, separate from
                ' the generic failure below.
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "]、原単価区分[" & PI_AddStruct.GTANKA_FL & "])"
                RtnInt = -100
                Exit Try
            End If

            ' A lock held elsewhere becomes -115.
            If ComErr = Com01Def.Com01Err.LockErr Then
                '他システム（FK以外）でﾛｯｸされている
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "]、原単価区分[" & PI_AddStruct.GTANKA_FL & "])"
                RtnInt = -115
                Exit Try
            End If

            If ComErr <> Com01Def.Com01Err.Ok Then
                '登録失敗
                PO_ErrMsg = "仕入先商品単価マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "]、原単価区分[" & PI_AddStruct.GTANKA_FL & "])"
                Exit Try
            End If

            ' After Commit the flag is cleared, so the Finally block does not roll back a
            ' committed transaction.
            If PI_CanCommit = True Then
                Database.Commit()
                Committed = False
            End If
            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Rolls back only a transaction this call opened, and only when it failed (any result
            ' other than 0, including the -255 left by an exception).
            If RtnInt <> 0 And PI_CanCommit = True Then
                If Committed = True Then
                    Database.RollBack()
                    Committed = False
                End If
            End If
        End Try

        Return RtnInt

    End Function
    ''' <summary>
    ''' Updates the prices and maintenance fields of one row, guarded by FncLockMyRec.
    ''' PI_UpdStruct.CNTER must hold the counter read earlier; the update fails with -100 if another
    ''' process changed it since. -1 skips that comparison.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_UpdStruct As CLS_M55_SirskTnk.gtypSirskTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        '機能：   仕入先別商品単価データを更新する

        '返り：   常に Integer（リターンコード）
        '           <0         ｴﾗｰ
        '           0          正常
        '           -100       他で更新されている
        '           -115       他でロック中
        Dim RtnInt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim Committed As Boolean = False
        Dim SQLstr As String

        Dim Ret As Integer
        Dim RecCnt As Integer

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            ' The transaction must be open before the lock, so the update lock from FncLockMyRec
            ' lasts until commit or rollback.
            If PI_CanCommit = True Then
                ComErr = Database.BeginTrans()
                If ComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    Committed = True
                End If
            End If

            'レコードロック
            Ret = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock result (-100 changed, -115 locked, -150 deleted, -255 other) is returned
            ' unchanged, and the Finally block rolls back this call's transaction.
            If Ret <> 0 Then
                RtnInt = Ret
                Exit Try
            End If


            SQLstr = ""
            SQLstr = "UPDATE M55_SIRSK_HIN_TNK SET "
            SQLstr = SQLstr & " SIR_TNK_NUKI = " & PI_UpdStruct.SIR_TNK_NUKI & ", "
            SQLstr = SQLstr & " SIR_TNK_KOMI = " & PI_UpdStruct.SIR_TNK_KOMI & ", "
            SQLstr = SQLstr & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            SQLstr = SQLstr & " INPMAN = '" & FncEscSql(PI_UpdStruct.INPMAN) & "', "
            ' Incremented in the same statement, so another process holding the old value gets
            ' -100 from FncLockMyRec. For example, a row read at 3 becomes 4, and a later update
            ' still passing 3 is rejected.
            SQLstr = SQLstr & " CNTER = (CNTER + 1) "
            SQLstr = SQLstr & "WHERE "
            SQLstr = SQLstr & " SIRSK_CD = '" & FncEscSql(PI_UpdStruct.SIRSK_CD) & "' AND "
            SQLstr = SQLstr & " HIN_CD = '" & FncEscSql(PI_UpdStruct.HIN_CD) & "' AND "
            SQLstr = SQLstr & " TANKA_FL = '" & FncEscSql(PI_UpdStruct.GTANKA_FL) & "' AND "
            SQLstr = SQLstr & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '更新
            ComErr = Database.RunSql(SQLstr, RecCnt)

            '他システム（FK以外）でﾛｯｸされている
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "]、原単価区分[" & PI_UpdStruct.GTANKA_FL & "])"
                RtnInt = -115
                Exit Try

            ElseIf ComErr <> Com01Def.Com01Err.Ok Then
                '更新失敗
                PO_ErrMsg = "仕入先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "]、原単価区分[" & PI_UpdStruct.GTANKA_FL & "])"
                Exit Try

            ElseIf RecCnt <> 1 Then
                '更新失敗
                PO_ErrMsg = "更新データがありませんでした。"
                ' Any affected-row count other than 1 is a failure with result -255, so an update
                ' that matches no row is never reported as success.
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "]、原単価区分[" & PI_UpdStruct.GTANKA_FL & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                Database.Commit()
                Committed = False
            End If
            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Same rollback rule as FncInsert: only a transaction opened here, and only when the
            ' result is not 0.
            If RtnInt <> 0 And PI_CanCommit = True Then
                If Committed = True Then
                    Database.RollBack()
                    Committed = False
                End If
            End If
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' Deletes one price row by supplier, product, flag and company. Unlike FncUpdate there is no
    ''' lock or CNTER check, and the affected-row count is not examined, so deleting a row that no
    ''' longer exists still returns 0.
    ''' </summary>
    Public Function FncDelete(ByRef PI_DelStruct As CLS_M55_SirskTnk.gtypSirskTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        '機能：   仕入先別商品単価データを削除する

        '返り：   常に Integer（リターンコード）
        '           <0         ｴﾗｰ
        '           0          正常
        '           -115       他でロック中

        Dim RtnInt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim Committed As Boolean = False
        Dim SQLstr As String
        Dim RecCnt As Integer

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                ComErr = Database.BeginTrans()
                If ComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    Committed = True
                End If
            End If

            SQLstr = ""
            ' The key matches the one used by FncUpdate and FncLockMyRec, so exactly one price row
            ' per supplier, product and flag is targeted.
            SQLstr = "DELETE FROM M55_SIRSK_HIN_TNK "
            SQLstr = SQLstr & "WHERE "
            SQLstr = SQLstr & " SIRSK_CD = '" & FncEscSql(PI_DelStruct.SIRSK_CD) & "' AND "
            SQLstr = SQLstr & " HIN_CD = '" & FncEscSql(PI_DelStruct.HIN_CD) & "' AND "
            SQLstr = SQLstr & " TANKA_FL = '" & FncEscSql(PI_DelStruct.GTANKA_FL) & "' AND "
            SQLstr = SQLstr & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '削除
            ComErr = Database.RunSql(SQLstr, RecCnt)

            '他システム（FK以外）でﾛｯｸされている
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_DelStruct.SIRSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "]、原単価区分[" & PI_DelStruct.GTANKA_FL & "])"
                RtnInt = -115
                Exit Try
            End If

            ' A lock conflict was handled above with -115. Any other non-Ok code leaves the result
            ' at -255 and triggers the rollback in Finally.
            If ComErr <> Com01Def.Com01Err.Ok Then
                '削除失敗
                PO_ErrMsg = "仕入先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_DelStruct.SIRSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "]、原単価区分[" & PI_DelStruct.GTANKA_FL & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                Database.Commit()
                Committed = False
            End If
            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If RtnInt <> 0 And PI_CanCommit = True Then
                If Committed = True Then
                    Database.RollBack()
                    Committed = False
                End If
            End If
        End Try

        Return RtnInt


    End Function

    ''' <summary>
    ''' Locks one price row and checks for concurrent changes. The row is read WITH (UPDLOCK), a SQL
    ''' Server table hint that holds an update lock until the surrounding transaction ends, so call
    ''' it inside a transaction. Returns 0, -100 when CNTER differs from PI_OldCnter, -115 when the
    ''' row is locked elsewhere, -150 when it was deleted, and -255 otherwise.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Tnk As CLS_M55_SirskTnk.gtypSirskTnk, _
                                                    ByRef PO_ErrMsg As String, _
                                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer
        '機能：   仕入先別商品単価レコードをロックする

        '返り：   Integer   0      ロック成功
        '                   <0      ''削除の場合も含む
        '                   -100    他で更新されている
        '                   -115    他でﾛｯｸ中

        'PI_OldCnter省略可   PI_OldCntre が省略されなかった場合、レコードが
        '                    その値と一致しなかった場合、エラーを返す。

        Dim RtnInt As Integer
        Dim SQLstr As String

        Dim ClsRS As DataSet = Nothing
        Dim ComErr As Com01Def.Com01Err

        RtnInt = -255
        Try

            PO_ErrMsg = ""

            '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
            '他で更新していないかチェック
            '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－

            SQLstr = ""
            ' Only CNTER is needed. Reading it under the lock is what makes the comparison and the
            ' following UPDATE happen without interference from another writer.
            SQLstr = "SELECT CNTER FROM M55_SIRSK_HIN_TNK WITH (UPDLOCK) "
            SQLstr = SQLstr & "WHERE "
            SQLstr = SQLstr & " SIRSK_CD = '" & FncEscSql(PI_Tnk.SIRSK_CD) & "' AND "
            SQLstr = SQLstr & " HIN_CD = '" & FncEscSql(PI_Tnk.HIN_CD) & "' AND "
            SQLstr = SQLstr & " TANKA_FL = '" & FncEscSql(PI_Tnk.GTANKA_FL) & "' AND "
            SQLstr = SQLstr & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ClsRS = New DataSet
            ComErr = Database.ExecuteAdapter(SQLstr, ClsRS, "")

            '仮登録分からは一覧から外れているので選択されるわけがない

            If ComErr <> Com01Def.Com01Err.LockErr Then
                ' A lock conflict is handled in the Else branch. Every other result code is
                ' classified here.
                Select Case ComErr
                    Case Com01Def.Com01Err.Ok
                        ' PI_OldCnter -1 (the default, and also the value of initialized
                        ' structures and all-products placeholder rows) skips the comparison.
                        ' OrElse keeps Rows(0) from being read in that case.
                        If PI_OldCnter = -1 OrElse _
                           CInt(ClsRS.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                            '表示時と異なっていなければ
                        Else
                            '前回から変わっている
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、原単価区分[" & PI_Tnk.GTANKA_FL & "])"
                            RtnInt = -100
                            Exit Try
                        End If

                    ' Inv is taken to mean the row is gone, which gives -150, a code distinct from
                    ' the counter mismatch.
                    Case Com01Def.Com01Err.Inv
                        '削除されている
                        PO_ErrMsg = "他の端末または他の処理により削除されています。"
                        PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、原単価区分[" & PI_Tnk.GTANKA_FL & "])"
                        RtnInt = -150
                        Exit Try

                    Case Else
                        PO_ErrMsg = "ロックに失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、原単価区分[" & PI_Tnk.GTANKA_FL & "])"
                        Exit Try
                End Select

            Else
                ' Another process holds the row, so the lock attempt fails with -115.
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、原単価区分[" & PI_Tnk.GTANKA_FL & "])"
                RtnInt = -115
                Exit Try
            End If

            ' The result is set to 0 only after every check passes. The DataSet is released here,
            ' and Finally handles the early exits.
            ClsRS.Dispose()
            ClsRS = Nothing
            RtnInt = 0

        Catch ex As Exception
            '予期せぬｴﾗｰ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ClsRS IsNot Nothing Then
                    ClsRS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' Search conditions read by FncMakeSqlRead and SetToStruct. Call Initialize before filling it,
    ''' because a default structure leaves the strings as Nothing.
    ''' </summary>
    Public Structure gtypSearch

        Public SirskCd As String            '仕入先コード
        Public HinCd1 As String             '商品コード１
        Public HinCd2 As String             '商品コード２
        Public GTankaFl As String           '原単価区分 P:基本 K:重量
        Public AllHin As Boolean            '全商品表示                            '#10231_2020/12/11
        Public UseKakeRate As Boolean       '格上げレートの適用/非適用             '▼計量計算レートリリース_2016/02/07
        Public HinSiyoKbn As MstDef.defFindSiyoKbn
        ''' <summary>
        ''' Second sort key after supplier code, values 0 to 3 as handled in FncMakeSqlRead.
        ''' </summary>
        Public Junjo As Integer             '表示順序

        ''' <summary>
        ''' Defaults: no supplier or product filter, price flag "P", normal mode, rate applied,
        ''' product code order.
        ''' </summary>
        Public Sub Initialize()
            SirskCd = ""
            HinCd1 = ""
            HinCd2 = ""
            GTankaFl = "P"
            AllHin = False                                                          '#10231_2020/12/11
            UseKakeRate = True                                                      '▼計量計算レートリリース_2016/02/07
            HinSiyoKbn = MstDef.defFindSiyoKbn.All
            Junjo = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One price row as read by SetToStruct and written by FncInsert, FncUpdate and FncDelete.
    ''' SIRSK_CD, HIN_CD and GTANKA_FL form the key, together with the company code taken from
    ''' FK01.gstrKaiCd. HSIR and HANB hold derived, rounded values that are never written back.
    ''' </summary>
    Public Structure gtypSirskTnk
        Public SIRSK_CD As String
        Public HIN_CD As String
        Public GTANKA_FL As String
        Public SIR_TNK_NUKI As Decimal
        Public SIR_TNK_KOMI As Decimal

        Public SIRSK_RM As String
        Public TUKA_CD As String
        Public HIN_RM As String
        Public HIN_NM2 As String
        Public TANI_NM As String

        Public HSIR_TNK_NUKI As Decimal         '表示単価
        Public HSIR_TNK_KOMI As Decimal         '表示単価

        Public HANB_TNK_NUKI As Decimal         '販売単価
        Public HANB_TNK_KOMI As Decimal         '販売単価

        Public KAZEI_URICD As String
        Public KAZEI_SIRCD As String
        Public HIN_BNR_NM1 As String
        Public KAZEI_URIRM As String
        Public KAZEI_SIRRM As String
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Change counter used for the concurrency check. FncUpdate passes it to FncLockMyRec as
        ''' the expected value.
        ''' </summary>
        Public CNTER As Integer
        Public KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Gives every field a defined value before a row is copied in, so a structure that was
        ''' never filled reads as empty strings, zero prices and flag "P".
        ''' </summary>
        Public Sub Initialize()
            SIRSK_CD = ""
            HIN_CD = ""
            GTANKA_FL = "P"
            SIR_TNK_NUKI = 0
            SIR_TNK_KOMI = 0
            SIRSK_RM = ""
            TUKA_CD = ""
            HIN_RM = ""
            HIN_NM2 = ""
            TANI_NM = ""
            HSIR_TNK_NUKI = 0
            HSIR_TNK_KOMI = 0
            HANB_TNK_NUKI = 0
            HANB_TNK_KOMI = 0
            KAZEI_URICD = ""
            KAZEI_SIRCD = ""
            HIN_BNR_NM1 = ""
            KAZEI_URIRM = ""
            KAZEI_SIRRM = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 means no counter is known, so an update of such a structure skips the CNTER
            ' comparison in FncLockMyRec.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

End Class
