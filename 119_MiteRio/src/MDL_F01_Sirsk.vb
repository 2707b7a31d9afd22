' Imports supplier master rows from a tab- or comma-separated text file into the supplier table,
' inside one database transaction. Import_Sirsk drives the run: it reads every line, loads the
' reference masters through GetMasterList_NeedAlways and GetOtherMaster, then for each row calls
' CheckDataLine to parse and validate it into a CLS_M42_Sirsk.gtypSirsk, runs the repository's own
' FncErrCheck, and passes the record to Kousin for insert or update. The column layout comes from
' the m_arrID list of MyId values, and SetListSirskItem puts the same MyId values in ListView tags
' when it lists the selectable columns. Module-level lists and flags carry state between these
' steps, so master loading must finish before any row is checked, and each row's CheckDataLine
' must run right before its Kousin. Any failure or cancel rolls back the whole file.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text

Module MDL_F01_Sirsk

    ''' <summary>
    ''' Supplier repository, created fresh in GetMasterList_NeedAlways on every import.
    ''' CheckDataLine uses it to lock and read an existing row and for the duplicate checks on the
    ''' accounting-code columns. Import_Sirsk and Kousin use it for FncErrCheck, FncInsert and
    ''' FncUpdate. Its myData holds the record read by GetOneSirsk.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk
    ''' <summary>
    ''' Reference repositories for the office, collection method, account, area, staff and customer
    ''' masters. The method and staff ones are created on every run. The office, account, area and
    ''' customer ones are created only by GetOtherMaster when their column is among the imported
    ''' IDs, so otherwise they stay Nothing and their lists are left as they were.
    ''' </summary>
    Private m_clsJigyou As OfficeRepository
    Private m_clsKaisyu As CLS_M23_Kaisyu
    Private m_clsKoza As CLS_M24_Koza
    Private m_clsTiku As CLS_M27_Tiku
    Private m_clsTanto As CLS_M29_Tanto
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' Currency repository, explicitly initialised to Nothing. It is created in
    ''' GetMasterList_NeedAlways on every run, and created again by GetOtherMaster when TUKA_CD is
    ''' an imported column. Both loads pass the same m_lstTuka.
    ''' </summary>
    Private m_clsTuka As CLS_M65_Tuka = Nothing
    ''' <summary>
    ''' One classification repository serves all five classification lists, chosen by the string key
    ''' "1" to "5" that is passed first to GetSirskBnr.
    ''' </summary>
    Private m_clsSirskBnr As CLS_M41_SirskBnr

    ''' <summary>
    ''' In-memory copies of the reference masters. CheckDataLine checks each imported code against
    ''' them with a linear search that compares the trimmed stored code with the field value. The
    ''' comparison is an ordinary string equality, so a code must match exactly, letter case
    ''' included.
    ''' </summary>
    Private m_lstJigyou As New List(Of OfficeRepository.OfficeRecord)
    Private m_lstKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
    Private m_lstKoza As New List(Of CLS_M24_Koza.gtypKoza)
    ''' <summary>
    ''' The area list reuses the generic MstDef.gtypBnr shape, like the five classification lists
    ''' below, so lookups on it read the CD member.
    ''' </summary>
    Private m_lstTiku As New List(Of MstDef.gtypBnr)
    Private m_lstTanto As New List(Of CLS_M29_Tanto.gtypTanto)
    ''' <summary>
    ''' One list per classification slot 1 to 5. Each is filled by GetSirskBnr with the matching key
    ''' and checked only by the SIRSK_BNR_CDn case with the same number.
    ''' </summary>
    Private m_lstSirskBnr1 As New List(Of MstDef.gtypBnr)
    Private m_lstSirskBnr2 As New List(Of MstDef.gtypBnr)
    Private m_lstSirskBnr3 As New List(Of MstDef.gtypBnr)
    Private m_lstSirskBnr4 As New List(Of MstDef.gtypBnr)
    Private m_lstSirskBnr5 As New List(Of MstDef.gtypBnr)
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    Private m_lstTuka As New List(Of CLS_M65_Tuka.gtypTuka)

    ''' <summary>
    ''' Set for each row by the SIRSK_CD case of CheckDataLine and otherwise left at its last value.
    ''' It then decides insert versus update in Kousin, and whether CheckDataLine stamps TRK_YMD.
    ''' </summary>
    Private m_existMyRec As Boolean 'データが自仕入先マスタに存在すればTrue/存在しなければFalse
    ''' <summary>
    ''' True when the short-name column is in the layout. GetOtherMaster sets it, and the SIRSK_NM1
    ''' case reads it to decide whether the short name may be derived from the first name.
    ''' </summary>
    Private m_existIdRm As Boolean
    ''' <summary>
    ''' True when the YAYOI_HJO column is in the layout; it gates deriving that value from the first
    ''' name in the SIRSK_NM1 case.
    ''' </summary>
    Private m_existIdYayoiHjo As Boolean
    ''' <summary>
    ''' Method code that CheckDataLine puts into KAISYU_CD1 to 3 of every struct before the row's
    ''' columns are applied. GetMasterList_NeedAlways computes it once per run.
    ''' </summary>
    Private m_defaultKaisyuCd As String = ""

    ''' <summary>
    ''' Column IDs for the import layout. Values are implicit and start at 0, so each member's
    ''' number equals its position, and m_arrID entries and ListView Tag values are these raw
    ''' numbers. Inserting or reordering a member renumbers every later one, which remaps any layout
    ''' built from the old numbers. SIRSK_KBN1 to 5 and SIRSK_BNR_CD1 to 5 must stay contiguous,
    ''' because SetListSirskItem derives their display number by subtracting the first member.
    ''' </summary>
    Private Enum MyId
        SIRSK_CD = 0        '仕入先コード
        SIRSK_KM            '仕入先カナ名
        SIRSK_NM1           '仕入先名１
        SIRSK_NM2           '仕入先名２
        KEISYO_NM           '敬称
        SIRSK_RM            '仕入先略名
        YAYOI_HJO           '弥生補助
        BUGYO_TORISK        '奉行取引先
        DAIJIN_HJO          '大臣補助
        TIKU_CD             '地区コード
        POST_NO             '郵便番号
        ADR1                '住所１
        ADR2                '住所２
        ADR3                '住所３
        ADR4                '住所４
        TELNO               '電話番号
        FAXNO               'ＦＡＸ番号
        MAIL                'メールアドレス
        URL                 'URL
        GOTANTOU            '先方担当者
        SIME_TYPE           '締切形式
        KAISYU_CD_TUDO      '決済方法都度請求用
        SIME_YMD1           '締日1
        KAISYU_CD1          '決済方法コード1
        SIME_YMD2           '締日2
        KAISYU_CD2          '決済方法コード2
        SIME_YMD3           '締日3
        KAISYU_CD3          '決済方法コード3
        GENKAKE_FL          '現掛区分
        TESUURYO_FL         '手数料負担区分
        TEGATA_SITE         '手形サイト
        SIRSK_SYUBETU       '仕入先種別
        SIRSK_KBN1          '仕入先区分1
        SIRSK_KBN2          '仕入先区分2
        SIRSK_KBN3          '仕入先区分3
        SIRSK_KBN4          '仕入先区分4
        SIRSK_KBN5          '仕入先区分5
        KNG_HSU_FL          '金額端数区分
        JIGYOU_CD           'グループ共通情報  '事業所コード
        EIG_TNT_CD          'グループ共通情報  '営業担当ｺｰﾄﾞ
        GAIKOKU_FL          'グループ共通情報  '国内/海外区分
        SIRSK_BNR_CD1       'グループ毎情報    '仕入先分類コード１
        SIRSK_BNR_CD2       'グループ毎情報    '仕入先分類コード２
        SIRSK_BNR_CD3       'グループ毎情報    '仕入先分類コード３
        SIRSK_BNR_CD4       'グループ毎情報    '仕入先分類コード４
        SIRSK_BNR_CD5       'グループ毎情報    '仕入先分類コード５
        SIHSK_CD            'グルーピング      '支払先ｺｰﾄﾞ
        TKA_SYURUI          'グルーピング      '単価種類
        TKA_KAKE_RATE       'グルーピング      '単価掛率
        TAX_PROC_FL         'グループ共通情報  '税処理区分
        TAX_HSU_FL          'グループ共通情報  '税端数区分
        KOZA_CD             'グルーピング      '口座ｺｰﾄﾞ
        SOUSAI_TOKSK_CD     'グルーピング      '相殺得意先ｺｰﾄﾞ
        TUKA_CD             'グルーピング      '通貨ｺｰﾄﾞ
        BIKOU               '備考1
        BIKOU2              '備考2
        BIKOU3              '備考3
        SIYO_KBN            'グルーピング情報  '使用区分
        FB_FL               'FB作成区分
        FB_BANK_CD          'FB銀行ｺｰﾄﾞ
        FB_BANK_NM          'FB銀行名
        FB_BANK_KN          'FB銀行ｶﾅ
        FB_SITEN_CD         'FB支店ｺｰﾄﾞ
        FB_SITEN_NM         'FB支店名
        FB_SITEN_KN         'FB支店ｶﾅ
        FB_KOZA_NO          'FB口座番号
        FB_KOZA_SYU         'FB口座種別
        FB_KOZA_KN          'FB口座名義ｶﾅ
        FB_TAKO_FL          'FB他行ﾌﾗｸﾞ
        FB_TESURYO_FL       'FB手数料区分
        FB_TESURYO          'FB手数料
        FB_FURI_HOU_FL      'FB振込方法
        ''' <summary>
        ''' Sentinel after the last real column, with value 72. SetListSirskItem loops up to it
        ''' exclusively, and CheckDataLine treats it like any unknown ID through Case Else.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' 仕入先マスタインポート
    ''' </summary>
    ''' <param name="PI_FilePath">読込元パス</param>
    ''' <param name="PI_IdLineNo">インポート項目のＩＤ設定行番号（PI_FilePathのファイルにインポート項目の設定も含まれている場合に指定）（-1をセットすると設定されていないときと同じ）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ出力先</param>
    ''' <returns>0:正常終了  0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function Import_Sirsk(PI_FilePath As String, PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Returns RTN_OK only after every row from index PI_IdLineNo onward has been checked,
        ' validated and written, and the transaction committed. On any failure it returns -255
        ' with PO_ErrMsg set, usually prefixed with the one-based line number, and everything
        ' written so far is rolled back.
        Const P_FUNC_NAME As String = "Import_Sirsk"

        Dim intRtn As Integer
        ' Stays at -255 on every failure path, including when the user declines a duplicate
        ' prompt. Only the assignment after Commit changes it, and the Finally block decides the
        ' rollback from it.
        Dim intResult As Integer = -255

        Dim arrLine() As String
        Dim wkTranAct_FL As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Kousin adds one to these counters per inserted or updated row. They are reset here
            ' but not after a rollback, so after a failed run they count rows sent to the
            ' database, not rows kept.
            m_insCnt = 0
            m_updCnt = 0

            ' An empty path is rejected before the progress form or any master is touched. A
            ' missing file is not checked here; it surfaces as the exception text from
            ' ReadAllLines.
            If PI_FilePath = "" Then
                PO_ErrMsg = "仕入先マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            ' The progress bar first gets a one-step range for the file read.
            ' GetMasterList_NeedAlways re-ranges it to five steps, and it is set to the line count
            ' before the row loop.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' m_txtCharactorCode chooses how the file is decoded. The whole file is read into
            ' memory at once, one array element per line, with line terminators removed.
            If m_txtCharactorCode = 0 Then
                arrLine = File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                arrLine = File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            '' 〇進捗バー処理
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a click on its cancel button before
            ' CancelClicked is read. The same pump-then-check pattern follows each loading stage
            ' and each row.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '# マスタ一覧取得（処理で必要なもの）
            intRtn = GetMasterList_NeedAlways(PO_ErrMsg)
            ' The always-needed masters load first because GetMasterList_NeedAlways also sets
            ' m_defaultKaisyuCd, which CheckDataLine copies into every row.
            If intRtn <> RTN_OK Then Exit Try
            ' Masters for optional columns load next. GetOtherMaster also sets m_existIdRm and
            ' m_existIdYayoiHjo, which CheckDataLine reads, so both loads must finish before the
            ' first row.
            intRtn = GetOtherMaster(PO_ErrMsg)
            If intRtn <> RTN_OK Then Exit Try

            ' The bar range becomes the total line count even though the loop may start at a later
            ' index.
            m_frmSyori.SetBarValue(arrLine.Length, 0, 0)

            ' -------------------------------------------------------------- 
            '   トランザクション開始
            ' -------------------------------------------------------------- 
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Marks the transaction as open so the Finally block knows a rollback is due. It is
            ' set only after BeginTrans succeeds, so a failed begin is never rolled back.
            wkTranAct_FL = True     ' トランザクション用

            Dim intLoop As Integer
            ' One pass per line, from index PI_IdLineNo to the last line. Each row runs
            ' CheckDataLine, then FncErrCheck, then Kousin, and the first failing row stops the
            ' whole import. Blank lines are not skipped, so a trailing empty line reaches
            ' CheckDataLine like any other.
            For intLoop = PI_IdLineNo To arrLine.Length - 1
                ' A fresh struct per row. CheckDataLine re-initialises it anyway and may replace
                ' it with the stored record.
                Dim Sirsk As New CLS_M42_Sirsk.gtypSirsk

                intRtn = CheckDataLine(intLoop, arrLine(intLoop), Sirsk, PO_ErrMsg)
                If intRtn <> RTN_OK Then
                    ' -100 means the user answered No to a duplicate-value prompt and PO_ErrMsg is
                    ' blank, so no line prefix is added. The function still returns -255 and rolls
                    ' back.
                    If intRtn <> -100 Then
                        PO_ErrMsg = CStr(intLoop + 1) & "行目" & vbCrLf & PO_ErrMsg
                    End If
                    Exit Try
                End If

                ' Repository-level validation runs on the fully built struct, and a non-empty
                ' result list aborts the import. Example: two problems on array index 9 produce
                ' 10行目, then the heading, then one line per item, each prefixed with ・.
                Dim lstMsg As List(Of MstDef.gtypMstErrCheck) = m_clsSirsk.FncErrCheck(Sirsk, PO_ErrMsg)
                If lstMsg.Count <> 0 Then
                    PO_ErrMsg = CStr(intLoop + 1) & "行目" & vbCrLf & "登録前チェックでエラー"
                    For intValID = 0 To lstMsg.Count - 1
                        PO_ErrMsg &= vbCrLf & "・" & lstMsg(intValID).ErrMsg
                    Next
                    Exit Try
                End If

                '# 更新処理
                intRtn = Kousin(Sirsk, PO_ErrMsg)
                ' Kousin inserts or updates according to m_existMyRec, which this row's
                ' CheckDataLine has just set. A non-zero return prefixes the line number to
                ' Kousin's message.
                If intRtn <> 0 Then
                    PO_ErrMsg = CStr(intLoop + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                ' Cancel is checked after each written row. Cancelling midway leaves intResult at
                ' -255, so every row written so far is rolled back.
                m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            '# Commit(データ確定のため）
            gcnnMain.Commit()
            ' Cleared right after Commit so the Finally block does not try to roll back a
            ' committed transaction.
            wkTranAct_FL = False

            intResult = RTN_OK

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message adds the
            ' declaring module type and the method name to the exception text. Every function in
            ' this module ends with the same pattern.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        Finally
            '                               トランザクション用
            ' --------------------------------------------- 
            If intResult <> RTN_OK And _
               wkTranAct_FL = True Then
                ' Rollback runs only when the run failed and a transaction is open. This covers
                ' Exit Try paths and exceptions alike.
                gcnnMain.RollBack()
                wkTranAct_FL = False
            End If

        End Try

        Return intResult

    End Function

    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        ' Loads the masters every import needs, re-creating each repository on the connection, and
        ' finishes by choosing the default method code. Returns RTN_OK or -255. A negative
        ' repository result, a listed special code or a user cancel stops it, with PO_ErrMsg taken
        ' from the repository or set to the matching message.
        Const P_FUNC_NAME As String = "GetMasterList_NeedAlways"

        Dim intRtn As Integer
        Dim intResult As Integer = -255
        Try
            PO_ErrMsg = ""

            ' Five progress steps, one CountUp(1) after each of the five loading stages below.
            m_frmSyori.SetBarValue(5, 0, 0)

            '# 仕入先マスタ
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '# 回収方法
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            ' Fills m_lstKaisyu, passing an empty string and 0D as the further arguments. Negative
            ' results abort. 15 also aborts although it is not negative, with a message saying no
            ' method is registered.
            intRtn = m_clsKaisyu.GetKaisyu(m_lstKaisyu, PO_ErrMsg, "", 0D)
            If intRtn < RTN_OK Then Exit Try
            If intRtn = 15 Then
                PO_ErrMsg = "回収方法が１つも登録されていないので仕入先登録はできません"
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '# 担当者
            m_clsTanto = New CLS_M29_Tanto(gcnnMain)
            ' Same contract for the staff master: a negative result aborts, and 15 aborts with a
            ' no-staff message.
            intRtn = m_clsTanto.GetTanto(m_lstTanto, PO_ErrMsg)
            If intRtn < RTN_OK Then Exit Try
            If intRtn = 15 Then
                PO_ErrMsg = "担当者が１つも登録されていないので仕入先登録はできません"
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '# 仕入先分類
            m_clsSirskBnr = New CLS_M41_SirskBnr(gcnnMain)
            ' The five classification lists are loaded in turn, each with its own key and target
            ' list. Any negative return stops the loop and the function.
            For intCnt = 1 To 5
                Select Case intCnt
                    Case 1
                        intRtn = m_clsSirskBnr.GetSirskBnr("1", m_lstSirskBnr1, PO_ErrMsg)
                    Case 2
                        intRtn = m_clsSirskBnr.GetSirskBnr("2", m_lstSirskBnr2, PO_ErrMsg)
                    Case 3
                        intRtn = m_clsSirskBnr.GetSirskBnr("3", m_lstSirskBnr3, PO_ErrMsg)
                    Case 4
                        intRtn = m_clsSirskBnr.GetSirskBnr("4", m_lstSirskBnr4, PO_ErrMsg)
                    Case 5
                        intRtn = m_clsSirskBnr.GetSirskBnr("5", m_lstSirskBnr5, PO_ErrMsg)
                End Select
                If intRtn < RTN_OK Then Exit Try
            Next

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '# 通貨マスタ
            m_clsTuka = New CLS_M65_Tuka(gcnnMain)
            ' The currency master is loaded on every run. Only negative returns abort, so an empty
            ' currency list is accepted.
            intRtn = m_clsTuka.GetTuka(m_lstTuka, PO_ErrMsg)
            If intRtn < RTN_OK Then Exit Try
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '# デフォルト回収方法コード取得
            m_defaultKaisyuCd = ""
            ' Looks for a method whose trimmed code equals the current default. The default was
            ' just cleared to blank, so a match exists only for a code that trims to empty;
            ' otherwise the first entry's code becomes the default.
            Dim bolFind As Boolean = False
            For intCnt = 0 To m_lstKaisyu.Count - 1
                If m_lstKaisyu(intCnt).KAISYU_CD.Trim = m_defaultKaisyuCd Then
                    bolFind = True
                    Exit For
                End If
            Next

            If bolFind = False Then
                ' Reads entry 0 directly, so it relies on the list holding at least one method. An
                ' empty list would throw and be reported through the Catch.
                m_defaultKaisyuCd = m_lstKaisyu(0).KAISYU_CD.Trim
            End If

            intResult = RTN_OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intResult
    End Function

    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        ' Loads only the masters whose columns appear in m_arrID, and records whether the
        ' short-name and YAYOI_HJO columns are present. Each ID in the layout is visited once. A
        ' negative repository result stops with -255 and the repository's message.
        Const P_FUNC_NAME As String = "GetOtherMaster"

        Dim intRtn As Integer
        Dim intResult As Integer = -255
        Try
            PO_ErrMsg = ""

            'マスタ一覧取得（データ取込項目に含まれている場合のみ）
            m_existIdRm = False
            ' Both flags are reset first so the layout of a previous run does not carry into this
            ' one.
            m_existIdYayoiHjo = False
            For LoopID = 0 To m_arrID.Count - 1
                If m_arrID(LoopID) = MyId.SIRSK_RM Then
                    m_existIdRm = True
                End If
                If m_arrID(LoopID) = MyId.YAYOI_HJO Then
                    m_existIdYayoiHjo = True
                End If

                ' An ID listed twice in the layout creates and loads its repository twice. Columns
                ' not named in this Select need no reference data.
                Dim intNowID As Integer = m_arrID(LoopID)
                Select Case intNowID
                    Case MyId.TIKU_CD
                        '# 地区マスタ
                        m_clsTiku = New CLS_M27_Tiku(gcnnMain)
                        intRtn = m_clsTiku.GetTiku(m_lstTiku, PO_ErrMsg)
                        If intRtn < RTN_OK Then Exit Try

                    Case MyId.JIGYOU_CD
                        '# 事業所マスタ
                        m_clsJigyou = New OfficeRepository(gcnnMain)
                        intRtn = m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg)
                        If intRtn < RTN_OK Then Exit Try

                    Case MyId.KOZA_CD
                        '# 口座マスタ
                        m_clsKoza = New CLS_M24_Koza(gcnnMain)
                        intRtn = m_clsKoza.GetKoza(m_lstKoza, PO_ErrMsg)
                        If intRtn < RTN_OK Then Exit Try

                    Case MyId.SOUSAI_TOKSK_CD
                        '# 得意先マスタ
                        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
                        intRtn = m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg)
                        If intRtn < RTN_OK Then Exit Try

                    Case MyId.TUKA_CD
                        '# 通貨マスタ
                        m_clsTuka = New CLS_M65_Tuka(gcnnMain)
                        intRtn = m_clsTuka.GetTuka(m_lstTuka, PO_ErrMsg)
                        If intRtn < RTN_OK Then Exit Try

                End Select
            Next

            intResult = RTN_OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' 引数１行分のデータをチェック（必須項目）し、構造体にセットする
    ''' </summary>
    ''' <param name="PI_LineNo">入力データの行番号（０スタート）</param>
    ''' <param name="PI_Line">チェック対象の値</param>
    ''' <param name="PO_Struct">チェックした値をセットする構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ出力先</param>
    ''' <returns>0:正常終了   0以外:エラー/警告終了</returns>
    ''' <remarks></remarks>
    Private Function CheckDataLine(ByVal PI_LineNo As Integer, _
                                         PI_Line As String, _
                                     ByRef PO_Struct As CLS_M42_Sirsk.gtypSirsk, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Parses one line into PO_Struct following the m_arrID layout, checks each field, and
        ' fills in derived values. Returns RTN_OK; -100 when the user declines a duplicate prompt,
        ' with PO_ErrMsg blank; or -255 with a message naming the column by its one-based
        ' position, e.g. 仕入先コード (3列目) for layout index 2. For an existing supplier the struct is
        ' rebuilt from the stored record, so columns absent from the layout keep their saved
        ' values.
        Const P_FUNC_NAME As String = "CheckDataLine"

        Dim intRtn As Integer
        Dim intResult As Integer = -255
        Dim fldNm As String
        Dim bolFind As Boolean
        ' Shift_JIS byte counts serve as the half-width test: a string passes only when its byte
        ' count equals its character count. Example: "AB1" is 3 bytes for 3 characters and passes,
        ' while a full-width character counts 2 bytes for 1 character and fails.
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Try
            PO_ErrMsg = ""

            PO_Struct.Initialize(False) '# 構造体を初期化（Initializeメソッドの定義時に指定した初期値を設定する）
            PO_Struct.Initialize(True) '# 構造体を初期化（Initializeメソッドの定義時に指定した初期値を設定する）

            ' Defaults for a new supplier: placeholder names, the run's default method code in all
            ' three slots, the current input user as sales staff, and JPY as currency. For an
            ' existing supplier the SIRSK_CD case replaces the whole struct and discards these.
            PO_Struct.NM1 = "(名称なし)"
            PO_Struct.RM = "(名称なし)"
            PO_Struct.KAISYU_CD1 = m_defaultKaisyuCd
            PO_Struct.KAISYU_CD2 = m_defaultKaisyuCd
            PO_Struct.KAISYU_CD3 = m_defaultKaisyuCd
            PO_Struct.EIG_TNT_CD = gstrInpMan
            PO_Struct.TUKA_CD = "JPY"

            Dim arrVal As String() = Nothing

            ' m_txtSeparator 0 splits on tab, and any other value splits on comma. This is a plain
            ' character split, so quotes do not protect a separator inside a value: a quoted "A,B"
            ' becomes two fields.
            If m_txtSeparator = 0 Then
                arrVal = PI_Line.Split(CChar(vbTab))
            Else
                arrVal = PI_Line.Split(CChar(","))
            End If

            ' Extra trailing fields are ignored, but fewer fields than layout IDs fail the row. A
            ' blank line splits to one empty field, so it fails whenever the layout has two or
            ' more columns.
            If arrVal.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            ' Columns are applied strictly in layout order, and some cases depend on earlier ones.
            ' SIRSK_CD may replace the whole struct, so for existing suppliers values from columns
            ' placed before it are lost. SIHSK_CD and the SIRSK_NM1 derivations read fields that
            ' earlier columns set.
            For LoopID = 0 To m_arrID.Count - 1
                '文字前後のスペース削除
                arrVal(LoopID) = arrVal(LoopID).Trim

                ' Only one leading and one trailing double quote are removed, and the value is not
                ' trimmed again afterwards. Examples: "ABC" becomes ABC. A lone "" becomes empty,
                ' because the second check sees the remaining quote. " A " keeps the spaces inside
                ' the quotes.
                Dim strVal As String = arrVal(LoopID).Trim
                If strVal <> "" Then
                    If strVal.Substring(0, 1) = """" Then
                        strVal = strVal.Substring(1)
                    End If
                    ' The emptiness test covers a field that was a single quote character, which
                    ' the first step has already reduced to blank.
                    If strVal <> "" AndAlso strVal.Substring(strVal.Length - 1, 1) = """" Then
                        strVal = strVal.Substring(0, strVal.Length - 1)
                    End If
                End If

                Dim intNowID As Integer = CInt(m_arrID(LoopID))
                Select Case intNowID
                    Case MyId.SIRSK_CD  '仕入先コード
                        ' The supplier code must be non-blank, single-byte only, free of
                        ' apostrophes and the listed symbols, accepted by Com06_IsCdVal, and at
                        ' most 14 characters. The checks run in that order, and the first failure
                        ' ends the row.
                        fldNm = "仕入先コード (" & CStr(LoopID + 1) & "列目) "

                        If strVal = "" Then
                            PO_ErrMsg = fldNm & "が指定されていません"
                            Exit Try
                        End If

                        '文字数チェック　　　'20170504-180　「'」を使用不可にする
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If
                        '# 20151221 追加(CSVインポートで使用不可能な文字の追加) start
                        If strVal.IndexOf("*") >= 0 Or strVal.IndexOf("/") >= 0 Or strVal.IndexOf("!") >= 0 Or strVal.IndexOf("#") >= 0 Or _
                           strVal.IndexOf("&") >= 0 Or strVal.IndexOf("?") >= 0 Or strVal.IndexOf("@") >= 0 Or strVal.IndexOf("(") >= 0 Or _
                           strVal.IndexOf(")") >= 0 Or strVal.IndexOf("<") >= 0 Or strVal.IndexOf(">") >= 0 Or strVal.IndexOf("[") >= 0 Or _
                           strVal.IndexOf("]") >= 0 Or strVal.IndexOf("「") >= 0 Or strVal.IndexOf("」") >= 0 Or strVal.IndexOf("{") >= 0 Or _
                           strVal.IndexOf("}") >= 0 Or strVal.IndexOf("【") >= 0 Or strVal.IndexOf("】") >= 0 Or _
                           strVal.IndexOf("|") >= 0 Or strVal.IndexOf("~") >= 0 Or strVal.IndexOf("`") >= 0 Or strVal.IndexOf("^") >= 0 Or _
                           strVal.IndexOf("_") >= 0 Or strVal.IndexOf("=") >= 0 Or strVal.IndexOf(":") >= 0 Or strVal.IndexOf(";") >= 0 Then
                            ' The message lists the forbidden symbols tested by the condition
                            ' above, so the two must be changed together.
                            PO_ErrMsg = fldNm & "に下記いずれかの使用禁止記号が入っています" + vbCrLf + "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " + vbCrLf + "値 = " & strVal
                            Exit Try
                        End If
                        '# 20151221 追加 end
                        If Com06_IsCdVal(strVal) = False Then
                            ' Com06_IsCdVal is the final character-class check; this message is
                            ' the only description of its rule here.
                            PO_ErrMsg = fldNm & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        ' Length is counted in characters, which equals bytes here because the
                        ' half-width test has already passed. A 15-character code fails.
                        If strVal.Length > 14 Then
                            PO_ErrMsg = fldNm & "が" & 14 & "ﾊﾞｲﾄを超えています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.CD = strVal
                        ' The payment-to code starts equal to the supplier code. If the record
                        ' exists, the stored struct below replaces it, and a later SIHSK_CD column
                        ' can override it. Whether the two codes are equal decides OYA_FL after
                        ' the loop.
                        PO_Struct.SIHSK_CD = PO_Struct.CD   '親子関係に関係なく同じものをセット（親子関係は登録処理の中でセット）

                        ' Reset before the lookup so a failed lookup never keeps the previous
                        ' row's True.
                        m_existMyRec = False

                        '# ユーザーチェック
                        intRtn = m_clsSirsk.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        ' FncLockMyRec is called with -1 as its last argument. RTN_OK means the
                        ' row exists: it is read across all usage classes and copied over
                        ' PO_Struct. -150 means a new supplier. Any other code ends the row with
                        ' the repository's message.
                        If intRtn = RTN_OK Then
                            m_existMyRec = True
                            intRtn = m_clsSirsk.GetOneSirsk(PO_Struct.CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If intRtn < RTN_OK Then Exit Try
                            ' Copying myData discards every value set so far in this struct,
                            ' including the defaults and the SIHSK_CD assigned above. Later
                            ' columns then override individual stored fields.
                            PO_Struct = m_clsSirsk.myData
                        Else
                            If intRtn = -150 Then
                                m_existMyRec = False
                            Else
                                Exit Try
                            End If
                        End If

                    Case MyId.SIRSK_KM
                        ' Free-text fields are only cut by Com06_StrCut to the stated limit and
                        ' never rejected. An empty value clears the field.
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.KM = strVal

                    Case MyId.SIRSK_NM1
                        fldNm = "仕入先名１ (" & CStr(LoopID + 1) & "列目) "

                        ' Blank is rejected when the column is present, so a layout that includes
                        ' SIRSK_NM1 cannot clear the name.
                        If strVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & fldNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.NM1 = strVal

                        ' If the short name is not its own column and is still the placeholder or
                        ' blank, it is derived from this name, cut to 20 by Com06_StrCut. An
                        ' existing supplier with a real short name is left unchanged.
                        If m_existIdRm = False And _
                           (PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "") Then
                            PO_Struct.RM = Com06_StrCut(strVal, 20, "L", False)
                        End If
                        ' The YAYOI_HJO value is derived from the name, cut to 24, only when that
                        ' column is absent, the current value is blank, and gunyKAIKEI_SOFT is
                        ' genmKaikeiSoft.Yayoi.
                        If m_existIdYayoiHjo = False And _
                           PO_Struct.YAYOI_HJO.Trim = "" And _
                           gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            PO_Struct.YAYOI_HJO = Com06_StrCut(strVal, 24, "L", False)
                        End If

                    Case MyId.SIRSK_NM2
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.NM2 = strVal

                    Case MyId.KEISYO_NM
                        strVal = Com06_StrCut(strVal, 4, "L", False)
                        PO_Struct.KEISYO_NM = strVal

                    Case MyId.SIRSK_RM
                        fldNm = "仕入先略名 (" & CStr(LoopID + 1) & "列目) "

                        ' Blank is rejected when the column is present. m_existIdRm is then True,
                        ' so the SIRSK_NM1 case never derives the short name.
                        If strVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & fldNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 20, "L", False)
                        PO_Struct.RM = strVal

                    Case MyId.YAYOI_HJO
                        ' The value is cut to 24 before the duplicate check, so the check sees the
                        ' value that will be stored.
                        strVal = Com06_StrCut(strVal, 24, "L", False)

                        Dim strTekiyouDir As String = ""
                        ' The duplicate check runs only when gunyKAIKEI_SOFT is
                        ' genmKaikeiSoft.Yayoi and the value is non-blank. It receives
                        ' PO_Struct.CD as set so far, and returns the clashing supplier in
                        ' strTekiyouDir.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi _
                            And strVal <> "" Then
                            intRtn = m_clsSirsk.FncCheckYayoiHjo(PO_Struct.CD, strVal, strTekiyouDir, PO_ErrMsg)
                            ' -100 means the value is already used by another supplier, named in
                            ' strTekiyouDir. The modal Yes/No prompt blocks the import while the
                            ' transaction stays open. Yes keeps the value. No ends the row with
                            ' -100 and a blank message, which Import_Sirsk turns into a rollback
                            ' without a line prefix.
                            If intRtn = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo + 1) & "行目" & vbCrLf &
                                                   "弥生補助「" & strVal & "」は他の仕入先「" & strTekiyouDir & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                                   "続行する場合は「はい」をクリックしてください",
                                                  "マスタインポート",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                                    intResult = -100
                                    PO_ErrMsg = ""
                                    Exit Try
                                End If
                            Else
                                ' Other results from the check are errors only when negative.
                                ' Positive codes fall through and the value is kept.
                                If intRtn < RTN_OK Then Exit Try
                            End If
                        End If

                        PO_Struct.YAYOI_HJO = strVal

                    Case MyId.BUGYO_TORISK
                        fldNm = "奉行取引先 (" & CStr(LoopID + 1) & "列目) "

                        ' Half-width only and no apostrophe, then cut to 13. Unlike the YAYOI_HJO
                        ' case, the value is stored before the duplicate check. That check runs
                        ' only for genmKaikeiSoft.Bugyo_i and follows the same Yes/No contract.
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 13, "L", False)

                        PO_Struct.BUGYO_TORISK = strVal

                        Dim strTekiyouDir As String = ""
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i _
                            And strVal <> "" Then
                            intRtn = m_clsSirsk.FncCheckBugyoTorisk(PO_Struct.CD, strVal, strTekiyouDir, PO_ErrMsg)
                            If intRtn = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo + 1) & "行目" & vbCrLf &
                                                   "奉行取引先「" & strVal & "」は他の仕入先「" & strTekiyouDir & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                                   "続行する場合は「はい」をクリックしてください",
                                                  "マスタインポート",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                                    intResult = -100
                                    PO_ErrMsg = ""
                                    Exit Try
                                End If
                            Else
                                If intRtn < RTN_OK Then Exit Try
                            End If
                        End If

                    Case MyId.DAIJIN_HJO
                        ' Same pattern as BUGYO_TORISK, with a 4-character cut and the gate on
                        ' genmKaikeiSoft.Daijin. The value is stored after the prompt.
                        fldNm = "大臣補助 (" & CStr(LoopID + 1) & "列目) "

                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 4, "L", False)

                        ''20170512対応
                        Dim strTekiyouDir As String = ""
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin _
                            And strVal <> "" Then
                            intRtn = m_clsSirsk.FncCheckDaijinHjo(PO_Struct.CD, strVal, strTekiyouDir, PO_ErrMsg)
                            If intRtn = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo + 1) & "行目" & vbCrLf &
                                                   "大臣補助「" & strVal & "」は他の仕入先「" & strTekiyouDir & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                                   "続行する場合は「はい」をクリックしてください",
                                                  "マスタインポート",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                                    intResult = -100
                                    PO_ErrMsg = ""
                                    Exit Try
                                End If
                            Else
                                If intRtn < RTN_OK Then Exit Try
                            End If
                        End If
                        PO_Struct.DAIJIN_HJO = strVal

                    Case MyId.TIKU_CD
                        ' Blank is allowed and clears the area code; a non-blank value must match
                        ' a loaded area entry. This branch runs only when TIKU_CD is in the
                        ' layout, and that is exactly when GetOtherMaster loads the list.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstTiku.Count - 1
                                If m_lstTiku(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "地区コード (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.TIKU_CD = strVal

                    Case MyId.POST_NO
                        strVal = Com06_StrCut(strVal, 8, "L", False)
                        PO_Struct.POST_NO = strVal

                    Case MyId.ADR1
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR1 = strVal

                    Case MyId.ADR2
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR2 = strVal

                    Case MyId.ADR3
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR3 = strVal

                    Case MyId.ADR4
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR4 = strVal

                    Case MyId.TELNO
                        strVal = Com06_StrCut(strVal, 20, "L", False)
                        PO_Struct.TELNO = strVal

                    Case MyId.FAXNO
                        strVal = Com06_StrCut(strVal, 20, "L", False)
                        PO_Struct.FAXNO = strVal

                    Case MyId.MAIL
                        strVal = Com06_StrCut(strVal, 50, "L", False)
                        PO_Struct.MAIL = strVal

                    Case MyId.URL
                        strVal = Com06_StrCut(strVal, 50, "L", False)
                        PO_Struct.URL = strVal

                    Case MyId.GOTANTOU
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.GOTANTOU = strVal

                    Case MyId.SIME_TYPE
                        ' Compared as text against each member's string form, so a leading zero in
                        ' front of a valid number is rejected. A blank value is rejected too.
                        If strVal <> CStr(genmSimeType.Tuki) And _
                           strVal <> CStr(genmSimeType.Syu) And _
                           strVal <> CStr(genmSimeType.Tudo) Then
                            PO_ErrMsg = "締切形式 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmSimeType.Tuki) & "," & CStr(genmSimeType.Syu) & "," & CStr(genmSimeType.Tudo) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If
                        ' CType converts the validated string through its numeric value, so the
                        ' stored enum is the member matched above.
                        PO_Struct.SIME_TYPE = CType(strVal, genmSimeType)

                    Case MyId.KAISYU_CD_TUDO
                        ' Blank is accepted and stored as blank. A non-blank code must exist in
                        ' the method list loaded on every run.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intCnt).KAISYU_CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "決済方法コード都度支払用 (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.KAISYU_CD_TUDO = strVal

                    Case MyId.SIME_YMD1 '締日1
                        fldNm = "締日1 (" & CStr(LoopID + 1) & "列目) "
                        ' Only a numeric test applies here. CInt then rounds to the nearest
                        ' integer with ties to even: "2.5" stores 2 and "3.5" stores 4. A value
                        ' too large for Integer throws and is reported through the Catch.
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = fldNm & "が数値ではありません" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.SIME_YMD1 = CInt(strVal)

                    Case MyId.KAISYU_CD1
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intCnt).KAISYU_CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "決済方法コード１ (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If

                        ' A present but blank column replaces the m_defaultKaisyuCd default with
                        ' blank.
                        PO_Struct.KAISYU_CD1 = strVal

                    Case MyId.SIME_YMD2   '締日2
                        fldNm = "締日2 (" & CStr(LoopID + 1) & "列目) "
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = fldNm & "が数値ではありません" & "     値 = " & strVal
                            Exit Try
                        End If
                        ' Allowed values are 0 to 27, or exactly 99, tested after CInt rounding.
                        ' 28 and 98 fail, 99 passes, and "27.4" rounds to 27 and passes.
                        If (CInt(strVal) < 0 Or CInt(strVal) > 27) And
                            CInt(strVal) <> 99 Then
                            PO_ErrMsg = fldNm & "が範囲外です(指定可能範囲　0～27または99)" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.SIME_YMD2 = CInt(strVal)

                    Case MyId.KAISYU_CD2 '決済方法コード2
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intCnt).KAISYU_CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "決済方法コード２ (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.KAISYU_CD2 = strVal

                    Case MyId.SIME_YMD3    '締日3
                        fldNm = "締日3 (" & CStr(LoopID + 1) & "列目) "

                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = fldNm & "が数値ではありません" & "     値 = " & strVal
                            Exit Try
                        End If
                        If (CInt(strVal) < 0 Or CInt(strVal) > 27) And
                           CInt(strVal) <> 99 Then
                            PO_ErrMsg = fldNm & "が範囲外です(指定可能範囲　0～27または99)" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.SIME_YMD3 = CInt(strVal)

                    Case MyId.KAISYU_CD3
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intCnt).KAISYU_CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "決済方法コード３ (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.KAISYU_CD3 = strVal

                    Case MyId.GENKAKE_FL
                        fldNm = "現掛区分 (" & CStr(LoopID + 1) & "列目) "

                        ' Three accepted text values, compared as strings like the other enum
                        ' columns. The error message lists them in the same order.
                        If strVal <> CStr(genmGenKakeFl.Cash) And _
                           strVal <> CStr(genmGenKakeFl.Kake) And _
                           strVal <> CStr(genmGenKakeFl.Mae) Then
                            PO_ErrMsg = fldNm & "に " & CStr(genmGenKakeFl.Cash) & "," & CStr(genmGenKakeFl.Kake) & "," & CStr(genmGenKakeFl.Mae) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.GENKAKE_FL = CType(strVal, genmGenKakeFl)

                    Case MyId.TESUURYO_FL
                        If strVal <> CStr(genmTesuuryoFL.Touhou) And _
                           strVal <> CStr(genmTesuuryoFL.Senpou) Then
                            PO_ErrMsg = "手数料負担区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmTesuuryoFL.Touhou) & "," & CStr(genmTesuuryoFL.Senpou) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.TESUURYO_FL = CType(strVal, genmTesuuryoFL)

                    Case MyId.TEGATA_SITE   '手形サイト
                        fldNm = "手形サイト (" & CStr(LoopID + 1) & "列目) "

                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = fldNm & "が数値ではありません" & "     値 = " & strVal
                            Exit Try
                        End If
                        ' After the numeric test, the value must round into 0 to 999. "1000"
                        ' fails, and "999.4" passes as 999.
                        If CInt(strVal) < 0 Or CInt(strVal) > 999 Then
                            PO_ErrMsg = fldNm & "が範囲外です(指定可能範囲　0～999)" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.TEGATA_SITE = CInt(strVal)

                    Case MyId.SIRSK_SYUBETU   '仕入先種別
                        If strVal <> CStr(genmSirskSyubetu.Common) And _
                           strVal <> CStr(genmSirskSyubetu.Jisya) Then
                            PO_ErrMsg = "仕入先種別 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmSirskSyubetu.Common) & "," &
                                                                                        CStr(genmSirskSyubetu.Jisya) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.SIRSK_SYUBETU = CType(strVal, genmSirskSyubetu)

                    Case MyId.SIRSK_KBN1   '仕入先区分１
                        fldNm = "仕入先区分１  (" & CStr(LoopID + 1) & "列目)  "

                        ' All five classification flags follow the same rules: half-width only, no
                        ' apostrophe, then cut to one character by Com06_StrCut. "AB" stores "A",
                        ' and blank stores blank.
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 1, "L", False)

                        PO_Struct.SIRSK_KBN1 = strVal

                    Case MyId.SIRSK_KBN2   '仕入先区分２
                        fldNm = "仕入先区分２  (" & CStr(LoopID + 1) & "列目)  "

                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 1, "L", False)

                        PO_Struct.SIRSK_KBN2 = strVal

                    Case MyId.SIRSK_KBN3   '仕入先区分３
                        fldNm = "仕入先区分３  (" & CStr(LoopID + 1) & "列目)  "

                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 1, "L", False)

                        PO_Struct.SIRSK_KBN3 = strVal

                    Case MyId.SIRSK_KBN4   '仕入先区分４
                        fldNm = "仕入先区分４  (" & CStr(LoopID + 1) & "列目)  "

                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 1, "L", False)

                        PO_Struct.SIRSK_KBN4 = strVal

                    Case MyId.SIRSK_KBN5   '仕入先区分５
                        fldNm = "仕入先区分５  (" & CStr(LoopID + 1) & "列目)  "

                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = fldNm & "に全角文字が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = fldNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strVal
                            Exit Try
                        End If

                        strVal = Com06_StrCut(strVal, 1, "L", False)

                        PO_Struct.SIRSK_KBN5 = strVal

                    Case MyId.KNG_HSU_FL
                        ' Besides the three named members, the literal values 11 and 12 are
                        ' accepted and cast into genmKngHsuFl unchanged.
                        If strVal <> CStr(genmKngHsuFl.Down) And _
                           strVal <> CStr(genmKngHsuFl.Up) And _
                           strVal <> CStr(genmKngHsuFl.UpDown) And _
                           strVal <> CStr(11) And _
                           strVal <> CStr(12) Then
                            PO_ErrMsg = "金額端数区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmKngHsuFl.Down) & "," & CStr(genmKngHsuFl.Up) & "," & CStr(genmKngHsuFl.UpDown) & "," & CStr(11) & "," & CStr(12) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.KNG_HSU_FL = CType(strVal, genmKngHsuFl)

                    Case MyId.JIGYOU_CD
                        ' Office codes are optional. The list is loaded only when this column is
                        ' in the layout, which is exactly when this branch can run.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(intCnt).Code.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "事業所コード (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.JIGYOU_CD = strVal

                    Case MyId.EIG_TNT_CD    '営業担当コード
                        fldNm = "営業担当コード (" & CStr(LoopID + 1) & "列目)  "

                        ' The staff code is mandatory once its column is present. It replaces the
                        ' gstrInpMan default set at the top, and must match a code in the
                        ' always-loaded staff list.
                        If strVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & fldNm & "は必ず値を指定してください"
                            Exit Try
                        End If
                        bolFind = False
                        For intCnt = 0 To m_lstTanto.Count - 1
                            If m_lstTanto(intCnt).Code.Trim = strVal Then
                                bolFind = True
                                Exit For
                            End If
                        Next
                        If bolFind = False Then
                            PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.EIG_TNT_CD = strVal

                    Case MyId.GAIKOKU_FL
                        ' Accepted even when SetListSirskItem hides this column. CheckDataLine
                        ' validates any ID in m_arrID without consulting the setting flags that
                        ' SetListSirskItem checks.
                        If strVal <> CStr(genmGaikokuFl.Uti) And
                           strVal <> CStr(genmGaikokuFl.Soto) Then
                            PO_ErrMsg = "国内/海外区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmGaikokuFl.Uti) & "," & CStr(genmGaikokuFl.Soto) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.GAIKOKU_FL = CType(strVal, genmGaikokuFl)

                    Case MyId.SIRSK_BNR_CD1        '仕入先分類　１
                        fldNm = "仕入先分類コード １(" & CStr(LoopID + 1) & "列目)  "

                        ' Each classification slot is checked only against its own list, so a code
                        ' valid in slot 1 can fail in slot 2. Blank clears the slot.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstSirskBnr1.Count - 1
                                If m_lstSirskBnr1(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_BNR_CD1 = strVal

                    Case MyId.SIRSK_BNR_CD2        '仕入先分類　２
                        fldNm = "仕入先分類２コード (" & CStr(LoopID + 1) & "列目)  "

                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstSirskBnr2.Count - 1
                                If m_lstSirskBnr2(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_BNR_CD2 = strVal

                    Case MyId.SIRSK_BNR_CD3        '仕入先分類　３
                        fldNm = "仕入先分類コード３ (" & CStr(LoopID + 1) & "列目)  "

                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstSirskBnr3.Count - 1
                                If m_lstSirskBnr3(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_BNR_CD3 = strVal

                    Case MyId.SIRSK_BNR_CD4        '仕入先分類　４
                        fldNm = "仕入先分類コード ４(" & CStr(LoopID + 1) & "列目)  "

                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstSirskBnr4.Count - 1
                                If m_lstSirskBnr4(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_BNR_CD4 = strVal

                    Case MyId.SIRSK_BNR_CD5        '仕入先分類　５
                        fldNm = "仕入先分類コード ５(" & CStr(LoopID + 1) & "列目)  "

                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstSirskBnr5.Count - 1
                                If m_lstSirskBnr5(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_BNR_CD5 = strVal

                    Case MyId.SIHSK_CD      '支払先コード
                        fldNm = "支払先コード (" & CStr(LoopID + 1) & "列目)  "

                        ' The payment-to code is mandatory when its column is present. A value
                        ' equal to this row's own code needs no lookup; any other value must be
                        ' found by FK02_Search_Sihsk. The comparison uses PO_Struct.CD as set so
                        ' far, so it depends on SIRSK_CD appearing earlier in the layout.
                        If strVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & fldNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        If strVal <> PO_Struct.CD.Trim Then
                            intRtn = FK02_Search_Sihsk(strVal, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                            If intRtn <> RTN_OK Then
                                PO_ErrMsg = fldNm & "に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.SIHSK_CD = strVal

                    Case MyId.TKA_SYURUI      '単価種類
                        If strVal <> CStr(genmSirskTkaSyurui.HyojunSir) And
                           strVal <> CStr(genmSirskTkaSyurui.HyojunUri) Then
                            PO_ErrMsg = "単価種類 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmSirskTkaSyurui.HyojunSir) & "," & CStr(genmSirskTkaSyurui.HyojunUri) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.TKA_SYURUI = CType(strVal, genmSirskTkaSyurui)

                    Case MyId.TKA_KAKE_RATE      '単価掛率
                        fldNm = "単価掛率 (" & CStr(LoopID + 1) & "列目) "

                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = fldNm & "が数値ではありません" & "     値 = " & strVal
                            Exit Try
                        End If
                        ' Range 0 to 255 after CInt rounding. "255.6" rounds to 256 and fails.
                        If CInt(strVal) < 0 Or CInt(strVal) > 255 Then
                            PO_ErrMsg = fldNm & "が範囲外です(指定可能範囲　0～255)" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.TKA_KAKE_RATE = CInt(strVal)

                    Case MyId.TAX_PROC_FL        '税処理区分
                        ' Four accepted codes, compared as text. Anything else, blank included,
                        ' fails.
                        If strVal <> CStr(genmTaxProcFl.SeiqSoto) And
                           strVal <> CStr(genmTaxProcFl.DenSoto) And
                           strVal <> CStr(genmTaxProcFl.DenUti) And
                           strVal <> CStr(genmTaxProcFl.Nasi) Then
                            PO_ErrMsg = "税処理区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmTaxProcFl.SeiqSoto) & "," & CStr(genmTaxProcFl.DenSoto) & "," & CStr(genmTaxProcFl.DenUti) & "," & CStr(genmTaxProcFl.Nasi) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.TAX_PROC_FL = CType(strVal, genmTaxProcFl)

                    Case MyId.TAX_HSU_FL        '税端数区分
                        If strVal <> CStr(genmTaxHsuFl.Down) And
                           strVal <> CStr(genmTaxHsuFl.Up) And
                           strVal <> CStr(genmTaxHsuFl.UpDown) Then
                            PO_ErrMsg = "税端数区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmTaxHsuFl.Down) & "," & CStr(genmTaxHsuFl.Up) & "," & CStr(genmTaxHsuFl.UpDown) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.TAX_HSU_FL = CType(strVal, genmTaxHsuFl)

                    Case MyId.KOZA_CD      '口座ｺｰﾄﾞ
                        ' The account code is optional, and is checked against the list
                        ' GetOtherMaster loaded for this column.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstKoza.Count - 1
                                If m_lstKoza(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "口座コード (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.KOZA_CD = strVal

                    Case MyId.SOUSAI_TOKSK_CD      '相殺得意先ｺｰﾄﾞ
                        ' The offset-customer code is optional, and must exist in the customer
                        ' list loaded for this column.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstToksk.Count - 1
                                If m_lstToksk(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "相殺得意先コード (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.SOUSAI_TOKSK_CD = strVal

                    Case MyId.TUKA_CD      '通貨ｺｰﾄﾞ
                        ' Unlike the other code columns, a blank currency leaves the field
                        ' untouched. A new supplier keeps JPY, and an existing one keeps its
                        ' stored currency.
                        If strVal <> "" Then
                            bolFind = False
                            For intCnt = 0 To m_lstTuka.Count - 1
                                If m_lstTuka(intCnt).CD.Trim = strVal Then
                                    bolFind = True
                                    Exit For
                                End If
                            Next
                            If bolFind = False Then
                                PO_ErrMsg = "通貨コード (" & CStr(LoopID + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strVal
                                Exit Try
                            End If

                            PO_Struct.TUKA_CD = strVal
                        End If

                    Case MyId.BIKOU
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.BIKOU = strVal

                    Case MyId.BIKOU2
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.BIKOU2 = strVal

                    Case MyId.BIKOU3
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.BIKOU3 = strVal

                    Case MyId.SIYO_KBN
                        ' The usage class must be one of three values, compared as text; blank
                        ' fails.
                        If strVal <> CStr(genmSiyoKbn.SiyoOff) And
                           strVal <> CStr(genmSiyoKbn.SiyoOn) And
                           strVal <> CStr(genmSiyoKbn.SiyoTeisi) Then
                            PO_ErrMsg = "使用区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmSiyoKbn.SiyoOff) & "," &
                                                                                         CStr(genmSiyoKbn.SiyoOn) & "," &
                                                                                         CStr(genmSiyoKbn.SiyoTeisi) & " 以外の値が指定されています"
                            Exit Try
                        End If

                        PO_Struct.SIYO_KBN = CType(strVal, genmSiyoKbn)

                    Case MyId.FB_FL
                        If strVal <> CStr(genmFbFl.Sinai) And
                           strVal <> CStr(genmFbFl.Suru) Then
                            PO_ErrMsg = "FB作成区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmFbFl.Sinai) & "," & CStr(genmFbFl.Suru) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.FB_FL = CType(strVal, genmFbFl)

                    Case MyId.FB_BANK_CD    'FB銀行ｺｰﾄﾞ
                        If strVal <> "" Then
                            ' The bank number is optional. When given, it must be numeric and at
                            ' most 4 characters, and is then zero-padded: "12" becomes "0012".
                            If IsNumeric(strVal) = False Then
                                PO_ErrMsg = "FB取引銀行番号 (" & CStr(LoopID + 1) & "列目) に数字以外の値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                            If strVal.Length > 4 Then
                                PO_ErrMsg = "FB取引銀行番号 (" & CStr(LoopID + 1) & "列目) が" & 4 & "文字を超えています" & "     値 = " & strVal
                                Exit Try
                            End If
                            strVal = strVal.PadLeft(4, "0"c)
                        End If
                        PO_Struct.FB_BANK_CD = strVal

                    Case MyId.FB_BANK_NM    'FB銀行名
                        strVal = Com06_StrCut(strVal, 30, "L", False)
                        PO_Struct.FB_BANK_NM = strVal

                    Case MyId.FB_BANK_KN    'FB銀行ｶﾅ
                        If strVal <> "" Then
                            ' Com06_IsZenginString decides which characters are allowed. Passing
                            ' values are then cut to 15.
                            If Com06_IsZenginString(strVal) = False Then
                                PO_ErrMsg = "FB銀行カナ (" & CStr(LoopID + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                            strVal = Com06_StrCut(strVal, 15, "L", False)
                        End If
                        PO_Struct.FB_BANK_KN = strVal

                    Case MyId.FB_SITEN_CD    'FB支店ｺｰﾄﾞ
                        If strVal <> "" Then
                            If IsNumeric(strVal) = False Then
                                PO_ErrMsg = "FB銀行支店番号 (" & CStr(LoopID + 1) & "列目) に数字以外の値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                            If strVal.Length > 3 Then
                                PO_ErrMsg = "FB銀行支店番号 (" & CStr(LoopID + 1) & "列目) が" & 3 & "文字を超えています" & "     値 = " & strVal
                                Exit Try
                            End If
                            ' The branch number gets the same checks with width 3, so "5" becomes
                            ' "005".
                            strVal = strVal.PadLeft(3, "0"c)
                        End If
                        PO_Struct.FB_SITEN_CD = strVal

                    Case MyId.FB_SITEN_NM    'FB支店名
                        strVal = Com06_StrCut(strVal, 30, "L", False)
                        PO_Struct.FB_SITEN_NM = strVal

                    Case MyId.FB_SITEN_KN    'FB支店ｶﾅ
                        If strVal <> "" Then
                            If Com06_IsZenginString(strVal) = False Then
                                PO_ErrMsg = "FB銀行支店カナ (" & CStr(LoopID + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                            strVal = Com06_StrCut(strVal, 15, "L", False)
                        End If
                        PO_Struct.FB_SITEN_KN = strVal

                    Case MyId.FB_KOZA_NO    'FB口座番号
                        If strVal <> "" Then
                            If IsNumeric(strVal) = False Then
                                PO_ErrMsg = "FB口座番号 (" & CStr(LoopID + 1) & "列目) に数字以外の値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                            If strVal.Length > 7 Then
                                PO_ErrMsg = "FB口座番号 (" & CStr(LoopID + 1) & "列目) が" & 7 & "文字を超えています" & "     値 = " & strVal
                                Exit Try
                            End If
                            ' The account number has width 7: "1234" becomes "0001234", and
                            ' "12345678" fails as too long.
                            strVal = strVal.PadLeft(7, "0"c)
                        End If
                        PO_Struct.FB_KOZA_NO = strVal

                    Case MyId.FB_KOZA_SYU    'FB口座種別
                        If strVal <> CStr(genmKozaSyu.Toza) And
                           strVal <> CStr(genmKozaSyu.Futu) Then
                            PO_ErrMsg = "FB口座種別 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmKozaSyu.Toza) & "," & CStr(genmKozaSyu.Futu) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.FB_KOZA_SYU = CType(strVal, genmKozaSyu)

                    Case MyId.FB_KOZA_KN    'FB口座名義ｶﾅ
                        If strVal <> "" Then
                            If Com06_IsZenginString(strVal) = False Then
                                PO_ErrMsg = "FB口座名義カナ (" & CStr(LoopID + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                            strVal = Com06_StrCut(strVal, 30, "L", False)
                        End If
                        PO_Struct.FB_KOZA_KN = strVal

                    Case MyId.FB_TAKO_FL    'FB他行ﾌﾗｸﾞ
                        If strVal <> "" Then
                            ' Blank defaults to 2. Otherwise only the literal texts 0, 1 and 2 are
                            ' accepted before the cast to genmFbTakoFl.
                            If strVal <> CStr(0) And
                               strVal <> CStr(1) And
                               strVal <> CStr(2) Then
                                PO_ErrMsg = "自社口座との関係 (" & CStr(LoopID + 1) & "列目) に " & CStr(0) & "," & CStr(1) & "," & CStr(2) & " 以外の値が指定されています" & "     値 = " & strVal
                                Exit Try
                            End If
                        Else
                            strVal = CStr(2)
                        End If

                        PO_Struct.FB_TAKO_FL = CType(strVal, genmFbTakoFl)

                    Case MyId.FB_TESURYO_FL    'FB手数料区分
                        If strVal <> CStr(genmFbTesuryoFl.Jido) And
                           strVal <> CStr(genmFbTesuryoFl.Kotei) Then
                            PO_ErrMsg = "FB手数料計算区分 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmFbTesuryoFl.Jido) & "," & CStr(genmFbTesuryoFl.Kotei) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.FB_TESURYO_FL = CType(strVal, genmFbTesuryoFl)

                    Case MyId.FB_TESURYO    'FB手数料
                        fldNm = "FB手数料 (" & CStr(LoopID + 1) & "列目) "

                        ' The fee must round into 0 to 999999. Blank fails the numeric test, so
                        ' this column cannot be left empty.
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = fldNm & "が数値ではありません" & "     値 = " & strVal
                            Exit Try
                        End If
                        If CInt(strVal) < 0 Or CInt(strVal) > 999999 Then
                            PO_ErrMsg = fldNm & "が範囲外です(指定可能範囲　0～999999)" & "     値 = " & strVal
                            Exit Try
                        End If
                        PO_Struct.FB_TESURYO = CInt(strVal)

                    Case MyId.FB_FURI_HOU_FL    'FB振込方法
                        If strVal <> CStr(genmFbFuriHouFl.Densin) And
                           strVal <> CStr(genmFbFuriHouFl.Bunsyo) Then
                            PO_ErrMsg = "FB振込方法 (" & CStr(LoopID + 1) & "列目) に " & CStr(genmFbFuriHouFl.Densin) & "," & CStr(genmFbFuriHouFl.Bunsyo) & " 以外の値が指定されています" & "     値 = " & strVal
                            Exit Try
                        End If

                        PO_Struct.FB_FURI_HOU_FL = CType(strVal, genmFbFuriHouFl)

                    ' IDs without a case here, including ListEnd or numbers outside the enum, fail
                    ' the row with the raw ID in the message.
                    Case Else   'インポート対象外の項目ID（設定時抜けている or プログラム間違い）
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(LoopID))
                        Exit Try

                End Select
            Next LoopID

            '親子区分
            If PO_Struct.CD.Trim = PO_Struct.SIHSK_CD.Trim Then
                ' A supplier whose payment-to code equals its own code is flagged Oya, any other
                ' as Ko. Example: CD A01 with SIHSK_CD A01 gives Oya, and with SIHSK_CD B02 gives
                ' Ko. Trim on both sides ignores trailing spaces.
                PO_Struct.OYA_FL = genmOyaFl.Oya
            Else
                PO_Struct.OYA_FL = genmOyaFl.Ko
            End If

            ' When FB output is requested, all eight bank fields must be non-blank once the row is
            ' built. For an existing supplier the stored values count, so a file may set FB_FL
            ' alone if the bank data is already saved.
            If PO_Struct.FB_FL = FKDef.genmFbFl.Suru Then
                If PO_Struct.FB_BANK_CD.Trim = "" OrElse
                  PO_Struct.FB_BANK_NM.Trim = "" OrElse
                  PO_Struct.FB_BANK_KN.Trim = "" OrElse
                  PO_Struct.FB_SITEN_CD.Trim = "" OrElse
                  PO_Struct.FB_SITEN_NM.Trim = "" OrElse
                  PO_Struct.FB_SITEN_KN.Trim = "" OrElse
                  PO_Struct.FB_KOZA_NO.Trim = "" OrElse
                  PO_Struct.FB_KOZA_KN.Trim = "" Then

                    PO_ErrMsg = "FBデータを作成する場合はFB取引銀行ｺｰﾄﾞ、銀行名、銀行カナ、支店ｺｰﾄﾞ、支店名、支店カナ、口座番号、口座名義　を指定してください。　仕入先ｺｰﾄﾞ=" & PO_Struct.CD
                    Exit Try
                End If
            End If

            ' Both branches stamp MNT_YMD and INPMAN, and only a new supplier gets TRK_YMD. Each
            ' stamp comes from its own GetSvrTime call.
            If m_existMyRec Then    '編集
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else    '新規
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            intResult = RTN_OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' マスタ更新処理（インポート処理）
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PO_ErrMsg">エラーメッセージの設定先</param>
    ''' <returns>0:正常終了   0以外:エラー終了</returns>
    ''' <remarks></remarks>
    Private Function Kousin(ByRef PI_Struct As CLS_M42_Sirsk.gtypSirsk, _
                             ByRef PO_ErrMsg As String) As Integer

        ' Writes one checked struct: insert when this row's CheckDataLine found no stored
        ' supplier, update otherwise. Both calls pass False as the second argument and run inside
        ' the caller's transaction. Returns RTN_OK, or -255 with the repository's message when the
        ' call returns a negative value or throws.
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            If m_existMyRec = False Then
                If m_clsSirsk.FncInsert(PI_Struct, False, PO_ErrMsg) < RTN_OK Then Exit Try

                ' The counters rise only after a successful call, so a failed write is not
                ' counted.
                m_insCnt += 1
            Else
                If m_clsSirsk.FncUpdate(PI_Struct, False, PO_ErrMsg) < RTN_OK Then Exit Try

                m_updCnt += 1
            End If

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 下部リストビューに仕入先マスタの設定可能項目を出力
    ''' </summary>
    ''' <param name="PO_ListView">格納先のListView</param>
    ''' <param name="PO_ErrMsg">エラーメッセージの出力先</param>
    ''' <returns>0:正常終了  0以外:エラー終了</returns>
    ''' <remarks></remarks>
    Public Function SetListSirskItem(ByRef PO_ListView As ListView, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Fills the ListView with one item per importable column, skipping SIRSK_CD and any column
        ' the current configuration hides. Each item's Text is the display name, ToolTipText holds
        ' the input rules, and Tag holds the MyId number so a selected item maps back to its
        ' column. Returns RTN_OK, or -255 with PO_ErrMsg set.
        Const P_FUNC_NAME As String = "SetListSirskItem"

        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' A Nothing ListView fails immediately with -255 instead of throwing at Items.Clear.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' Existing items are cleared so that repeated calls rebuild the list from scratch.
            PO_ListView.Items.Clear()
            Dim LvItem As ListViewItem

            ' Iterates every MyId value below ListEnd by number. A value with no matching case
            ' would still be added, with empty text, so each new member needs a case here.
            For intCnt = 0 To CInt(MyId.ListEnd) - 1

                ' A new item is created on every pass. Continue For drops it, so skipped columns
                ' leave nothing in the list.
                LvItem = New ListViewItem
                Select Case intCnt
                    Case MyId.SIRSK_CD
                        ' SIRSK_CD is never offered in this list.
                        Continue For

                    Case MyId.SIRSK_KM
                        LvItem.Text = "仕入先カナ名"
                        LvItem.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.SIRSK_NM1
                        LvItem.Text = "仕入先名１"
                        LvItem.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.SIRSK_NM2
                        LvItem.Text = "仕入先名２"
                        LvItem.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.KEISYO_NM
                        LvItem.Text = "敬称"
                        LvItem.ToolTipText = vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"

                    Case MyId.SIRSK_RM
                        LvItem.Text = "仕入先略名"
                        LvItem.ToolTipText = vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    ' YAYOI_HJO, BUGYO_TORISK and DAIJIN_HJO appear only when gunyKAIKEI_SOFT
                    ' matches their own member, so at most one of them is listed.
                    Case MyId.YAYOI_HJO
                        '会計ソフトが弥生の場合のみ設定対象にする
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            LvItem.Text = "弥生補助"
                            LvItem.ToolTipText = vbCrLf & CStr(24) & " ﾊﾞｲﾄまで"
                            LvItem.ToolTipText &= vbCrLf & "弥生補助はシフトJISで入力可能な文字しか設定できません。" &
                                                 "シフトJIS以外の文字が指定された場合は文字化けする可能性があります"
                        Else
                            Continue For
                        End If

                    Case MyId.BUGYO_TORISK
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i Then
                            LvItem.Text = "奉行取引先"
                            LvItem.ToolTipText = vbCrLf & "半角文字のみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(13) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.DAIJIN_HJO
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin Then
                            LvItem.Text = "大臣補助"
                            LvItem.ToolTipText = vbCrLf & "半角文字のみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.TIKU_CD
                        LvItem.Text = "地区コード"
                        LvItem.ToolTipText &= vbCrLf & "地区マスタに登録済みのコードを指定"

                    Case MyId.POST_NO
                        LvItem.Text = "郵便番号"
                        LvItem.ToolTipText &= vbCrLf & CStr(8) & " ﾊﾞｲﾄまで"

                    Case MyId.ADR1
                        LvItem.Text = "住所１"
                        LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.ADR2
                        LvItem.Text = "住所２"
                        LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.ADR3
                        ' ADR3, ADR4, GAIKOKU_FL and TUKA_CD are offered only when
                        ' gunyGAIKOKU_RIYO is genmKyokaKbn.Ari.
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            LvItem.Text = "住所３"
                            LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.ADR4
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            LvItem.Text = "住所４"
                            LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.TELNO
                        LvItem.Text = "電話番号   "
                        LvItem.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case MyId.FAXNO
                        LvItem.Text = "ＦＡＸ番号"
                        LvItem.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case MyId.MAIL
                        LvItem.Text = "メールアドレス"
                        LvItem.ToolTipText &= vbCrLf & CStr(50) & " ﾊﾞｲﾄまで"

                    Case MyId.URL
                        LvItem.Text = "URL"
                        LvItem.ToolTipText &= vbCrLf & CStr(50) & " ﾊﾞｲﾄまで"

                    Case MyId.GOTANTOU
                        LvItem.Text = "先方担当者"
                        LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.SIME_TYPE
                        LvItem.Text = "締切形式"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmSimeType.Tuki) & ":月締め　" & CStr(genmSimeType.Syu) & ":週締め　" & CStr(genmSimeType.Tudo) & ":都度支払"

                    Case MyId.KAISYU_CD_TUDO
                        LvItem.Text = "決済方法都度請求用"
                        LvItem.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.SIME_YMD1
                        LvItem.Text = "締日1"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、週締めの場合、91～97、都度の場合は0"

                    Case MyId.KAISYU_CD1
                        LvItem.Text = "決済方法コード1"
                        LvItem.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.SIME_YMD2
                        LvItem.Text = "締日2"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、週締めの場合、91～97、都度の場合は0"

                    Case MyId.KAISYU_CD2
                        LvItem.Text = "決済方法コード2"
                        LvItem.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.SIME_YMD3
                        LvItem.Text = "締日3"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、週締めの場合、91～97、都度の場合は0"

                    Case MyId.KAISYU_CD3
                        LvItem.Text = "決済方法コード3"
                        LvItem.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.GENKAKE_FL
                        LvItem.Text = "現掛区分"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmGenKakeFl.Cash) & ":掛仕入　" & CStr(genmGenKakeFl.Kake) & ":現金仕入　" & CStr(genmGenKakeFl.Mae) & ":前払仕入"

                    Case MyId.TESUURYO_FL
                        LvItem.Text = "手数料負担区分"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmTesuuryoFL.Touhou) & ":当方　" & CStr(genmTesuuryoFL.Senpou) & ":先方"

                    Case MyId.TEGATA_SITE
                        LvItem.Text = "手形サイト"
                        LvItem.ToolTipText &= vbCrLf & "数値を指定"
                        LvItem.ToolTipText &= vbCrLf & "0～999"

                    Case MyId.SIRSK_SYUBETU
                        LvItem.Text = "仕入先種別"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmSirskSyubetu.Common) & ":通常仕入先　" & CStr(genmSirskSyubetu.Jisya) & ":自社"

                    Case MyId.SIRSK_KBN1, MyId.SIRSK_KBN2, MyId.SIRSK_KBN3,
                         MyId.SIRSK_KBN4, MyId.SIRSK_KBN5
                        ' The display number is the offset from SIRSK_KBN1 plus one. SIRSK_KBN3 is
                        ' 34 and SIRSK_KBN1 is 32, so the text ends in 3.
                        LvItem.Text = "仕入先区分" & CStr(intCnt - MyId.SIRSK_KBN1 + 1)
                        LvItem.ToolTipText &= vbCrLf & "半角1文字のみ"

                    Case MyId.KNG_HSU_FL
                        LvItem.Text = "金額端数区分"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmKngHsuFl.Down) & ":切捨 " & CStr(genmKngHsuFl.Up) & ":切上 " & CStr(genmKngHsuFl.UpDown) & ":四捨五入"

                    Case MyId.JIGYOU_CD
                        'グループ共通情報
                        LvItem.Text = "事業所コード"
                        LvItem.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"

                    Case MyId.EIG_TNT_CD
                        '営業担当ｺｰﾄﾞ
                        LvItem.Text = "営業担当コード"
                        LvItem.ToolTipText &= vbCrLf & "担当者マスタに登録済みのコードを指定"

                    Case MyId.GAIKOKU_FL
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            LvItem.Text = "国内/海外区分"
                            LvItem.ToolTipText &= vbCrLf & "数字を指定"
                            LvItem.ToolTipText &= vbCrLf & CStr(genmGaikokuFl.Uti) & ":国内、" & CStr(genmGaikokuFl.Soto) & ":海外"
                        Else
                            Continue For
                        End If

                    Case MyId.SIRSK_BNR_CD1, MyId.SIRSK_BNR_CD2, MyId.SIRSK_BNR_CD3,
                         MyId.SIRSK_BNR_CD4, MyId.SIRSK_BNR_CD5
                        'グループ毎情報
                        LvItem.Text = "仕入先分類コード" & CStr(intCnt - MyId.SIRSK_BNR_CD1 + 1)
                        ' The same offset rule applies to classification codes. SIRSK_BNR_CD4 is
                        ' 44 and SIRSK_BNR_CD1 is 41, giving 4 in both the name and the tooltip.
                        LvItem.ToolTipText &= vbCrLf & "仕入先分類マスタ" & CStr(intCnt - MyId.SIRSK_BNR_CD1 + 1) & "に登録済みのコードを指定"

                    Case MyId.SIHSK_CD
                        'グルーピング
                        LvItem.Text = "支払先コード"
                        LvItem.ToolTipText &= vbCrLf & "自仕入先コードまたは登録済みの支払先コードを指定"

                    Case MyId.TKA_SYURUI
                        LvItem.Text = "単価種類"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmSirskTkaSyurui.HyojunSir) & ":標準売上単価　" & CStr(genmSirskTkaSyurui.HyojunUri) & ":標準仕入単価"

                    Case MyId.TKA_KAKE_RATE
                        LvItem.Text = "単価掛率"
                        LvItem.ToolTipText &= vbCrLf & "数値を指定"
                        LvItem.ToolTipText &= vbCrLf & "0～255"

                    Case MyId.TAX_PROC_FL
                        LvItem.Text = "税処理区分"
                        LvItem.ToolTipText &= vbCrLf & "数値を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmTaxProcFl.SeiqSoto) & ":支払時外税　" & _
                                                                CStr(genmTaxProcFl.DenSoto) & ":伝票毎外税　" & _
                                                                CStr(genmTaxProcFl.DenUti) & ":伝票毎内税　" & _
                                                                CStr(genmTaxProcFl.Nasi) & ":税計算なし"

                    Case MyId.TAX_HSU_FL
                        LvItem.Text = "税端数区分"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmTaxHsuFl.Down) & ":切捨 " & CStr(genmTaxHsuFl.Up) & ":切上 " & CStr(genmTaxHsuFl.UpDown) & ":四捨五入"

                    Case MyId.KOZA_CD
                        '口座ｺｰﾄﾞ
                        LvItem.Text = "口座コード"
                        LvItem.ToolTipText &= vbCrLf & "口座マスタに登録済みのコードを指定"

                    Case MyId.SOUSAI_TOKSK_CD
                        '相殺得意先ｺｰﾄﾞ
                        LvItem.Text = "相殺得意先コード"
                        LvItem.ToolTipText &= vbCrLf & "得意先マスタに登録済みのコードを指定"

                    Case MyId.TUKA_CD
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            LvItem.Text = "通貨コード"
                            LvItem.ToolTipText &= vbCrLf & "通貨マスタに登録済みのコードを指定"
                        Else
                            Continue For
                        End If

                    Case MyId.BIKOU
                        LvItem.Text = "備考"
                        LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.BIKOU2
                        LvItem.Text = "備考2"
                        LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.BIKOU3
                        LvItem.Text = "備考3"
                        LvItem.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case MyId.SIYO_KBN
                        LvItem.Text = "使用区分"
                        LvItem.ToolTipText &= vbCrLf & "数字を指定"
                        LvItem.ToolTipText &= vbCrLf & CStr(genmSiyoKbn.SiyoOff) & ":使用しない　" & CStr(genmSiyoKbn.SiyoOn) & ":使用する　" & CStr(genmSiyoKbn.SiyoTeisi) & ":仕入停止"

                    Case MyId.FB_FL
                        ' Every FB_ column is offered only when gunyMIHARAI_OPTION is
                        ' genmMiharaiOption.Ari.
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB作成区分"
                            LvItem.ToolTipText &= vbCrLf & "数字を指定"
                            LvItem.ToolTipText &= vbCrLf & CStr(genmFbFl.Sinai) & ":作成しない　" & CStr(genmFbFl.Suru) & ":作成する"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_BANK_CD    'FB銀行ｺｰﾄﾞ
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB取引銀行番号"
                            LvItem.ToolTipText &= vbCrLf & "数字のみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄ"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_BANK_NM    'FB銀行名
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB銀行名"
                            LvItem.ToolTipText &= vbCrLf & CStr(30) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_BANK_KN    'FB銀行ｶﾅ
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB銀行カナ"
                            LvItem.ToolTipText &= vbCrLf & "半角ｶﾅのみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(15) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_SITEN_CD    'FB支店ｺｰﾄﾞ
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB銀行支店番号"
                            LvItem.ToolTipText &= vbCrLf & "数字のみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(3) & " ﾊﾞｲﾄ"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_SITEN_NM    'FB支店名
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB銀行支店名"
                            LvItem.ToolTipText &= vbCrLf & CStr(30) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_SITEN_KN    'FB支店ｶﾅ
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB銀行支店カナ"
                            LvItem.ToolTipText &= vbCrLf & "半角ｶﾅのみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(15) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_KOZA_NO    'FB口座番号
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB口座番号"
                            LvItem.ToolTipText &= vbCrLf & "数字のみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(7) & " ﾊﾞｲﾄ"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_KOZA_SYU    'FB口座種別
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB口座種別"
                            LvItem.ToolTipText &= vbCrLf & "数字を指定"
                            LvItem.ToolTipText &= vbCrLf & CStr(genmKozaSyu.Toza) & ":当座  " & CStr(genmKozaSyu.Futu) & ":普通"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_KOZA_KN    'FB口座名義ｶﾅ
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB口座名義カナ"
                            LvItem.ToolTipText &= vbCrLf & "半角ｶﾅのみ"
                            LvItem.ToolTipText &= vbCrLf & CStr(30) & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_TAKO_FL    'FB他行ﾌﾗｸﾞ
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "自社口座との関係"
                            LvItem.ToolTipText &= vbCrLf & "数字を指定"
                            LvItem.ToolTipText &= vbCrLf & CStr(0) & ":同行同店、" & CStr(1) & ":同行他店、" & CStr(2) & ":他行"
                            LvItem.ToolTipText &= vbCrLf & "支払手数料の算出に利用されます。"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_TESURYO_FL    'FB手数料計算区分
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB手数料計算区分"
                            LvItem.ToolTipText &= vbCrLf & "数字を指定"
                            LvItem.ToolTipText &= vbCrLf & CStr(genmFbTesuryoFl.Jido) & ":自動、" & CStr(genmFbTesuryoFl.Kotei) & ":固定"
                            LvItem.ToolTipText &= vbCrLf & "手数料負担が「1:先方」の場合のみ設定できます。"
                            LvItem.ToolTipText &= vbCrLf & "「0:当方」の場合にFB手数料計算区分を設定しても無効です（自動になります）"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_TESURYO    'FB手数料
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB手数料"
                            LvItem.ToolTipText &= vbCrLf & "数値を指定"
                            LvItem.ToolTipText &= vbCrLf & "0～999999"
                            LvItem.ToolTipText &= vbCrLf & "FB手数料計算区分が「1:固定」の場合のみ設定できます。"
                            LvItem.ToolTipText &= vbCrLf & "「0:自動」の場合にFB手数料を指定しても無効です（0になります）"
                        Else
                            Continue For
                        End If

                    Case MyId.FB_FURI_HOU_FL    'FB振込方法
                        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            LvItem.Text = "FB振込方法"
                            LvItem.ToolTipText &= vbCrLf & "数字を指定"
                            LvItem.ToolTipText &= vbCrLf & CStr(genmFbFuriHouFl.Densin) & ":電信、" & CStr(genmFbFuriHouFl.Bunsyo) & ":文書"
                        Else
                            Continue For
                        End If

                End Select

                ' Tag stores the loop counter, which is this column's MyId value.
                LvItem.Tag = intCnt
                PO_ListView.Items.Add(LvItem)

            Next

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intRtn
    End Function

End Module
