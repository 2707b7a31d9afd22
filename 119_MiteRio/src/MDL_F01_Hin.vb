' Imports one product master record per line of a tab- or comma-separated text file, and builds
' the list of importable columns for a column-picker ListView. Import_Hin reads the file, loads
' lookup masters through GetMasterList_NeedAlways and GetOtherMaster, then opens one transaction.
' For each data line it calls CheckDataLine to validate and fill a CLS_M52_Hin.gtypHin and then
' Kousin to insert or update it. Shared module fields carry the master lists, the default tax
' codes and the per-line "record exists" flag from one step to the next. Any failure or cancel
' rolls the whole import back, and the caller gets the row, column and reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Text

''' <summary>
''' The module-level fields hold state for one import run. GetMasterList_NeedAlways and
''' GetOtherMaster fill the lists before any line is read. CheckDataLine then sets m_existMyRec for
''' the current line, and Kousin reads that flag right after. These calls must keep that order:
''' Kousin called without a fresh CheckDataLine would insert or update based on the previous line's
''' flag.
''' </summary>
Module MDL_F01_Hin

    ''' <summary>
    ''' Item IDs for the file columns. m_arrID maps each column position to one of these values, and
    ''' SetListHinItem stores them in ListViewItem.Tag. Numbering is implicit and positional, from
    ''' HIN_CD = 0 to SIYO_KBN = 87. Several Select Case ranges (HIN_BNR_CD1 To HIN_BNR_CD6,
    ''' HIN_KBN1 To HIN_KBN5, HGEN_TNK_NUKI To ZAIKO_JUR_TNK_NUKI) and the fixed loop bound in
    ''' SetListHinItem depend on this order. Inserting or reordering members shifts every later
    ''' value and breaks those ranges and any stored column mappings.
    ''' </summary>
    Private Enum MyId
        ''' <summary>
        ''' Product code, value 0. It is the key used to find an existing record, and SetListHinItem
        ''' never offers it as a selectable item.
        ''' </summary>
        HIN_CD
        HIN_KM
        HIN_NM
        HIN_NM2
        HIN_RM
        JIGYOU_CD
        SOUKO_CD
        LOT_FL
        ''' <summary>
        ''' First of six contiguous classification codes (values 8 to 13). SetListHinItem derives
        ''' the displayed number as i - HIN_BNR_CD1 + 1.
        ''' </summary>
        HIN_BNR_CD1
        HIN_BNR_CD2
        HIN_BNR_CD3
        HIN_BNR_CD4
        HIN_BNR_CD5
        HIN_BNR_CD6
        SYOKEIHI_FL
        BUGYO_KARI_KMK
        BUGYO_KARI_HJO_FL
        BUGYO_KARI_HJO
        YAYOI_KARI_KMK
        YAYOI_KARI_HJO_FL
        YAYOI_KARI_HJO
        DAIJIN_KARI_KMK
        DAIJIN_KARI_HJO_FL
        DAIJIN_KARI_HJO
        ZAIKO_YOUHI
        KAKERITU_YOUHI
        ''' <summary>
        ''' First of five contiguous product category flags (values 26 to 30). Each is limited to
        ''' one half-width character in CheckDataLine.
        ''' </summary>
        HIN_KBN1
        HIN_KBN2
        HIN_KBN3
        HIN_KBN4
        HIN_KBN5
        KAZEI_URICD
        KAZEI_SIRCD
        TANA_HOU
        GENKA_HOU
        ''' <summary>
        ''' Start of the contiguous price block (values 35 to 72, ending at ZAIKO_JUR_TNK_NUKI).
        ''' CheckDataLine and SetListHinItem both treat the block as one range and then pick the
        ''' label per member. In both, the Case Else of the inner Select stands for
        ''' ZAIKO_JUR_TNK_NUKI, so a member added inside the range would silently get that label.
        ''' </summary>
        HGEN_TNK_NUKI
        HSIR_TNK_NUKI
        HSIR_TNK_KOMI
        HURI_TNK_NUKI
        HURI_TNK_KOMI
        URI_TNK1_NUKI
        URI_TNK1_KOMI
        URI_TNK2_NUKI
        URI_TNK2_KOMI
        URI_TNK3_NUKI
        URI_TNK3_KOMI
        URI_TNK4_NUKI
        URI_TNK4_KOMI
        ZAIKO_TNK_NUKI
        HURI_CASE_TNK_NUKI
        HURI_CASE_TNK_KOMI
        URI_CASE_TNK1_NUKI
        URI_CASE_TNK1_KOMI
        URI_CASE_TNK2_NUKI
        URI_CASE_TNK2_KOMI
        URI_CASE_TNK3_NUKI
        URI_CASE_TNK3_KOMI
        URI_CASE_TNK4_NUKI
        URI_CASE_TNK4_KOMI
        HGEN_JUR_TNK_NUKI
        HSIR_JUR_TNK_NUKI
        HSIR_JUR_TNK_KOMI
        HURI_JUR_TNK_NUKI
        HURI_JUR_TNK_KOMI
        URI_JUR_TNK1_NUKI
        URI_JUR_TNK1_KOMI
        URI_JUR_TNK2_NUKI
        URI_JUR_TNK2_KOMI
        URI_JUR_TNK3_NUKI
        URI_JUR_TNK3_KOMI
        URI_JUR_TNK4_NUKI
        URI_JUR_TNK4_KOMI
        ZAIKO_JUR_TNK_NUKI
        TANI_NM
        TOKSK_CD
        SIRSK_CD
        HIRI_SUR
        TANI_JUR
        JUR_TANI_NM
        CASE_TANI_NM
        G_TANKA_FL
        ZAI_TANKA_FL
        TANKAFL
        KNG_HSU_FL
        BIKOU
        BIKOU2
        BIKOU3
        ''' <summary>
        ''' Last real item, value 87. SetListHinItem loops 0 To 87, so this is the highest ID it
        ''' lists.
        ''' </summary>
        SIYO_KBN
        ''' <summary>
        ''' Sentinel after the last item (value 88). No code in this module reads it.
        ''' </summary>
        ListEnd
    End Enum
    
#Region "インポート変数"

    'レコード存在フラグ
    Private m_existMyRec As Boolean

    '商品略名の項目ID使用フラグ
    Private m_existIdRm As Boolean

    '商品マスタ
    Private m_clsHin As CLS_M52_Hin = Nothing

    '事業所
    Private m_clsJigyou As OfficeRepository = Nothing

    '課税区分
    Private m_clsKazei As CLS_M01_Kazei = Nothing

    '倉庫マスタ
    Private m_clsSouko As CLS_M50_Souko = Nothing

    '商品分類マスタ
    Private m_clsHinBnr As ProductClassRepository = Nothing

    '得意先マスタ
    Private m_clsToksk As CLS_M32_Toksk = Nothing

    '仕入先マスタ
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing

    '事業所マスタ一覧
    Private m_lstJigyou As New List(Of OfficeRepository.OfficeRecord)

    '倉庫マスタ一覧
    Private m_lstSouko As New List(Of CLS_M50_Souko.gtypSouko)

    '商品分類マスタ一覧
    Private m_lstHinBnr1 As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' One list per classification level 2 to 6, filled by ProductClassRepository.GetHinBnr with
    ''' the level passed as "2" to "6". CheckDataLine checks each HIN_BNR_CDn column only against
    ''' its own level's list.
    ''' </summary>
    Private m_lstHinBnr2 As New List(Of MstDef.gtypBnr)
    Private m_lstHinBnr3 As New List(Of MstDef.gtypBnr)
    Private m_lstHinBnr4 As New List(Of MstDef.gtypBnr)
    Private m_lstHinBnr5 As New List(Of MstDef.gtypBnr)
    Private m_lstHinBnr6 As New List(Of MstDef.gtypBnr)

    '商品種別マスタ一覧
    Private m_lstHinSyu As New List(Of ProductTypeRepository.ProductTypeRecord)

    '課税区分一覧
    Private m_lstKazei As New List(Of CLS_M01_Kazei.gtypKazeiHd)

    '得意先マスタ一覧
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)

    '仕入先マスタ一覧
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)

    ''' <summary>
    ''' Sales tax code placed on every line before its columns are read. GetMasterList_NeedAlways
    ''' resets it to "A2" on each run and fails the import unless the tax master has that code under
    ''' ZEIBUN 1.
    ''' </summary>
    Private m_defaultKazeiUriCd As String = "A2"
    ''' <summary>
    ''' Purchase tax code placed on every line before its columns are read. It is reset to "Q2" on
    ''' each run and must exist under ZEIBUN 2 in the tax master, otherwise the import stops before
    ''' any line is processed.
    ''' </summary>
    Private m_defaultKazeiSirCd As String = "Q2"

#End Region


#Region "処理"

    ''' <summary>
    ''' Entry point of the import. It returns 0 on success; any other value means failure, and
    ''' PO_ErrMsg then holds the reason. PI_IdLineNo is the zero-based index of the first data line,
    ''' so lines before it (for example a header) are skipped. m_insCnt and m_updCnt report how many
    ''' rows were inserted and updated, but they only mean something when 0 is returned, because on
    ''' failure the transaction is rolled back.
    ''' </summary>
    Public Function Import_Hin(
                    ByVal PI_FilePath As String,
                    ByVal PI_IdLineNo As Integer,
                    ByRef PO_ErrMsg As String
                    ) As Integer
        ' Starts as a failure code. It only becomes 0 after Commit returns, so every Exit Try and
        ' every exception leaves a non-zero result.
        Dim Rtn As Integer = -255
        ' Tracks whether a transaction is open, so the Finally block rolls back only what this
        ' call started.
        Dim BeginTran As Boolean = False

        Try
            PO_ErrMsg = ""
            ' Counters are reset here and incremented in Kousin for each successful insert or
            ' update.
            m_insCnt = 0
            m_updCnt = 0

            '必須項目チェック
            If PI_FilePath = "" Then
                PO_ErrMsg = "商品マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            ''進捗状況表示
            m_frmSyori.SetBarValue(1, 0, 0)

            '選択されたファイルからテキストを読み込む
            Dim lines As String()
            ' A setting of 0 reads the file as code page 932 (Shift_JIS); any other value reads it
            ' as UTF-8 (65001). The whole file is loaded into memory before validation starts.
            If m_txtCharactorCode = 0 Then
                lines = System.IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(932))
            Else
                lines = System.IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(65001))
            End If

            ''キャンセルチェック
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a click on its cancel button before
            ' CancelClicked is tested. Without it, the flag could not change while this loop runs
            ' on the UI thread.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'マスタリスト取得（常に取得が必要なマスタ）
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then Exit Try

            'マスタリスト取得（項目によっては取得が必要なマスタ）
            If GetOtherMaster(PO_ErrMsg) <> 0 Then Exit Try

            ''進捗状況表示
            m_frmSyori.SetBarValue(lines.Length, 0, 0)

            ''更新系処理開始
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            BeginTran = True

            ' Example: with PI_IdLineNo = 1 and a five-line file, indices 1 to 4 are processed and
            ' index 0 is skipped. If PI_IdLineNo is at least lines.Length, the loop does not run
            ' and an empty transaction is committed with zero counts.
            For i As Integer = PI_IdLineNo To lines.Length - 1

                ' A fresh structure per line; CheckDataLine also calls Initialize on it before
                ' filling it.
                Dim HinInfo As CLS_M52_Hin.gtypHin = Nothing

                ''データライン単位でチェック
                If CheckDataLine(lines(i), HinInfo, PO_ErrMsg) <> 0 Then
                    ' Adds the one-based file line number to the message. An error on index 3 is
                    ' reported as "4行目" followed by the column-level message from CheckDataLine.
                    PO_ErrMsg = (i + 1) & "行目" & ControlChars.CrLf & PO_ErrMsg
                    Exit Try
                End If

                ''項目チェックでOKの場合、商品マスタを更新する
                If Kousin(HinInfo, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = (i + 1) & "行目" & ControlChars.CrLf & PO_ErrMsg
                    Exit Try
                End If

                'キャンセルチェック
                m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' If Commit throws, Rtn is still non-zero and BeginTran is still True, so the Finally
            ' block attempts a rollback.
            gcnnMain.Commit()
            BeginTran = False
            Rtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this module
            ' and method, not the place where the exception was thrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        Finally
            ' Rolls back on every non-success exit after BeginTrans succeeded. This covers
            ' validation errors, write errors, cancel and exceptions alike.
            If Rtn <> 0 And BeginTran = True Then
                gcnnMain.RollBack()
                BeginTran = False
            End If
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' Loads the masters every import needs: the product master accessor, warehouses,
    ''' classification levels 1 to 6 and tax classes. It also checks that the default tax codes
    ''' exist. It returns 0 on success and -255 otherwise, with PO_ErrMsg set. It checks for cancel
    ''' between each load.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        Dim Rtn As Integer
        Dim Result As Integer = -255
        Try
            PO_ErrMsg = ""

            '進捗状況表示
            m_frmSyori.SetBarValue(6, 0, 0)

            ' m_clsHin is created here and used later by CheckDataLine (FncLockMyRec, GetOneHin)
            ' and Kousin (FncInsert, FncUpdate), so this method must run before any line is
            ' processed.
            m_clsHin = New CLS_M52_Hin(gcnnMain)

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '倉庫マスタ読込
            m_clsSouko = New CLS_M50_Souko(gcnnMain)
            ' Only a negative result from the master readers counts as a failure. Zero or positive
            ' results, such as an empty list, are accepted.
            Rtn = m_clsSouko.GetSouko(m_lstSouko, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品分類１読込
            m_clsHinBnr = New ProductClassRepository(gcnnMain)
            ' One ProductClassRepository instance serves all six levels, and the string argument
            ' chooses the level. Each result goes to its own list so that codes are checked per
            ' level.
            Rtn = m_clsHinBnr.GetHinBnr("1", m_lstHinBnr1, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品分類２読込
            Rtn = m_clsHinBnr.GetHinBnr("2", m_lstHinBnr2, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品分類３読込
            Rtn = m_clsHinBnr.GetHinBnr("3", m_lstHinBnr3, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品分類４読込
            Rtn = m_clsHinBnr.GetHinBnr("4", m_lstHinBnr4, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品分類５読込
            Rtn = m_clsHinBnr.GetHinBnr("5", m_lstHinBnr5, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品分類６読込
            Rtn = m_clsHinBnr.GetHinBnr("6", m_lstHinBnr6, PO_ErrMsg)
            If Rtn < 0 Then Exit Try

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '課税区分読込
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)
            ' Negative means a read failure. A result of 15 is handled separately and stops the
            ' import with the message shown, because the default tax codes below could not be
            ' satisfied.
            Rtn = m_clsKazei.GetMstLst(m_lstKazei, False, PO_ErrMsg, True)
            If Rtn < 0 Then Exit Try
            If Rtn = 15 Then
                PO_ErrMsg = "課税区分が１つも登録されていないので商品登録はできません"
                Exit Try
            End If

            '進捗状況表示
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            'キャンセルチェック
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '"A2"と"Q2"が存在しない場合は、初期値が設定できないので、エラーとする。
            Dim existKazeiUri As Boolean = False
            Dim existKazeiSir As Boolean = False
            ' Defaults are reset on every run so that a value left from an earlier run cannot
            ' carry over.
            m_defaultKazeiUriCd = "A2"
            m_defaultKazeiSirCd = "Q2"
            ' Looks for "A2" among sales-side entries (ZEIBUN 1) and "Q2" among purchase-side
            ' entries (ZEIBUN 2), trimming the stored code first. Example: a list holding only A2
            ' under ZEIBUN 1 sets existKazeiUri but not existKazeiSir, so the run fails with the
            ' Q2 message. The loop stops early once both are found.
            For cnt As Integer = 0 To m_lstKazei.Count - 1
                If m_lstKazei(cnt).ZEIBUN = 1 And m_lstKazei(cnt).KAZEI.Trim = m_defaultKazeiUriCd Then
                    existKazeiUri = True
                End If
                If m_lstKazei(cnt).ZEIBUN = 2 And m_lstKazei(cnt).KAZEI.Trim = m_defaultKazeiSirCd Then
                    existKazeiSir = True
                End If
                If existKazeiUri = True And existKazeiSir = True Then Exit For
            Next

            ' The defaults must exist, because every line starts with them in CheckDataLine and
            ' keeps them when the tax columns are not in the file.
            If existKazeiUri = False Then
                PO_ErrMsg = "課税マスタにA2が登録されていません"
                Exit Try
            End If

            If existKazeiSir = False Then
                PO_ErrMsg = "課税マスタにQ2が登録されていません"
                Exit Try
            End If

            Result = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Scans the selected column IDs once before the lines are read. It records whether the
    ''' short-name column is present and loads the office, customer and supplier masters only when
    ''' their columns are selected. It returns 0 on success and -255 on the first load failure.
    ''' </summary>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        Dim Rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '「商品略名」項目ID使用フラグ初期化
            m_existIdRm = False

            ' m_existIdRm is reset before the scan, so its value reflects only the current column
            ' mapping.
            For i As Integer = 0 To m_arrID.Count - 1
                If m_arrID(i) = MyId.HIN_RM Then
                    m_existIdRm = True
                End If

                Select Case m_arrID(i)
                    Case MyId.JIGYOU_CD '事業所コード
                        ' These lists are filled only when their column is present. CheckDataLine
                        ' reads each list only in the matching column's case, so an unloaded list
                        ' is never consulted.
                        m_clsJigyou = New OfficeRepository(gcnnMain)
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then Exit Try

                    Case MyId.TOKSK_CD '得意先コード
                        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
                        If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then Exit Try

                    Case MyId.SIRSK_CD '仕入先コード
                        m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
                        If m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg) < 0 Then Exit Try
                End Select
            Next

            Rtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' Validates one text line against the column mapping and fills PO_Struct for Kousin. It
    ''' returns 0 on success and -255 on the first bad column, with PO_ErrMsg naming the column as
    ''' "(n列目)". It also reads any existing record for the product code and sets m_existMyRec. After
    ''' the column loop it enforces rules that span several fields and stamps the maintenance
    ''' fields.
    ''' </summary>
    Private Function CheckDataLine(
                    ByVal PI_Line As String,
                    ByRef PO_Struct As CLS_M52_Hin.gtypHin,
                    ByRef PO_ErrMsg As String
                    ) As Integer
        Dim Rtn As Integer
        Dim Result As Integer = -255

        ' Used only to count bytes. A string passes a half-width check when its Shift_JIS byte
        ' count equals its character count, because full-width characters take two bytes. Example:
        ' "AB1" gives 3 bytes for 3 characters and passes; "Aあ" gives 3 bytes for 2 characters and
        ' is rejected.
        Dim BytesCount_SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim KoumokuName As String = Nothing

        Try
            PO_ErrMsg = ""

            '構造体初期化
            PO_Struct.Initialize(True)

            'とりあえず、追加で入力された名称を設定
            PO_Struct.NM1 = "(名称なし)"
            ' Placeholder names for a new product when the name columns are absent. The HIN_NM
            ' case later treats the placeholder RM as "not yet set".
            PO_Struct.RM = "(名称なし)"
            'とりあえず課税区分（初期値）を設定
            PO_Struct.KAZEI_URICD = m_defaultKazeiUriCd
            ' Default tax codes apply unless the KAZEI_URICD or KAZEI_SIRCD column overrides them.
            PO_Struct.KAZEI_SIRCD = m_defaultKazeiSirCd
            'とりあえず在庫管理要否（初期値）を設定
            If PO_Struct.LOT_FL = FKDef.genmLotFl.Lot Then
                ' The initial stock-management value follows LOT_FL as it stands right after
                ' Initialize. The ZAIKO_YOUHI column or the checks after the loop can still change
                ' or reject it.
                PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
            Else
                PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            End If
            Dim LineArray As String() = Nothing
            ' A setting of 0 splits on tabs and anything else on commas. Quoted values that
            ' contain the separator are not handled, so such a value is split into extra columns.
            If m_txtSeparator = 0 Then
                'タブ
                LineArray = PI_Line.Split(CChar(vbTab))
            Else
                'カンマ
                LineArray = PI_Line.Split(CChar(","))
            End If

            ' Columns beyond the mapping are ignored, but too few is an error. Example: with 10
            ' mapped IDs, a line of 12 fields uses the first 10, and a line of 9 fails.
            If LineArray.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            For i As Integer = 0 To m_arrID.Count - 1

                ' The trimmed value is written back into LineArray, so any later reference to the
                ' raw field also sees it without surrounding spaces.
                LineArray(i) = LineArray(i).Trim()

                '項目ごとに前後のダブルクォーテーションを省く
                Dim KomokuValue As String = LineArray(i).Trim()
                ' Strips at most one leading and one trailing double quote. Example: "\"ABC\""
                ' becomes ABC, and a field of a single quote mark becomes empty after the first
                ' strip.
                If KomokuValue = "" Then
                Else
                    If KomokuValue.Substring(0, 1) = """" Then
                        KomokuValue = KomokuValue.Substring(1)
                    End If
                    ' The emptiness guard matters for a lone quote: after the leading strip the
                    ' value is "", and Substring on it would throw.
                    If KomokuValue <> "" AndAlso KomokuValue.Substring(KomokuValue.Length - 1, 1) = """" Then
                        KomokuValue = KomokuValue.Substring(0, KomokuValue.Length - 1)
                    End If
                End If

                ' Columns are handled in file order. Later cases that read other fields of
                ' PO_Struct (LOT_FL, denCount) see only what earlier columns and the record read
                ' have set so far, so the column order in m_arrID affects the result.
                Select Case m_arrID(i)
                    Case MyId.HIN_CD '商品コード
                        KoumokuName = "商品コード  (" & (i + 1) & "列目)  "
                        ' The product code is mandatory on every line because it is the key for
                        ' lookup, insert and update.
                        If KomokuValue = "" Then
                            PO_ErrMsg = KoumokuName & "が指定されていません"
                            Exit Try
                        End If

                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています"
                            Exit Try
                        End If

                        ' A single quote is rejected before the general symbol check, with its own
                        ' message that shows the value.
                        If KomokuValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = KoumokuName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        ' Rejects any of the listed half-width and full-width symbols. The message
                        ' lists the same set so that the user can see which characters are banned.
                        If KomokuValue.IndexOf("*") >= 0 Or
                           KomokuValue.IndexOf("/") >= 0 Or
                           KomokuValue.IndexOf("!") >= 0 Or
                           KomokuValue.IndexOf("#") >= 0 Or
                           KomokuValue.IndexOf("&") >= 0 Or
                           KomokuValue.IndexOf("?") >= 0 Or
                           KomokuValue.IndexOf("@") >= 0 Or
                           KomokuValue.IndexOf("(") >= 0 Or
                           KomokuValue.IndexOf(")") >= 0 Or
                           KomokuValue.IndexOf("<") >= 0 Or
                           KomokuValue.IndexOf(">") >= 0 Or
                           KomokuValue.IndexOf("[") >= 0 Or
                           KomokuValue.IndexOf("]") >= 0 Or
                           KomokuValue.IndexOf("「") >= 0 Or
                           KomokuValue.IndexOf("」") >= 0 Or
                           KomokuValue.IndexOf("{") >= 0 Or
                           KomokuValue.IndexOf("}") >= 0 Or
                           KomokuValue.IndexOf("【") >= 0 Or
                           KomokuValue.IndexOf("】") >= 0 Or
                           KomokuValue.IndexOf("|") >= 0 Or
                           KomokuValue.IndexOf("~") >= 0 Or
                           KomokuValue.IndexOf("`") >= 0 Or
                           KomokuValue.IndexOf("^") >= 0 Or
                           KomokuValue.IndexOf("_") >= 0 Or
                           KomokuValue.IndexOf("=") >= 0 Or
                           KomokuValue.IndexOf(":") >= 0 Or
                           KomokuValue.IndexOf(";") >= 0 Then

                            PO_ErrMsg = KoumokuName & "に下記いずれかの使用禁止記号が入っています" & vbCrLf &
                                        "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf &
                                        "値 = " & KomokuValue
                            Exit Try
                        End If

                        'a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）
                        If Com06_IsCdVal(KomokuValue) = False Then
                            PO_ErrMsg = KoumokuName & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        ' The length limit is 14 characters. Because full-width text was already
                        ' rejected, this equals 14 Shift_JIS bytes, as the message says.
                        If KomokuValue.Length > 14 Then
                            PO_ErrMsg = KoumokuName & "が" & 14 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.CD = KomokuValue

                        'レコード存在チェック
                        m_existMyRec = False
                        ' Decides insert or update. A result of 0 means the code is found, and the
                        ' stored record is then loaded into PO_Struct. Later columns overwrite
                        ' single fields of it, and the LOT_FL and SYOKEIHI_FL cases test
                        ' PO_Struct.denCount, so those columns should come after the product code
                        ' column.
                        Rtn = m_clsHin.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        If Rtn = 0 Then
                            m_existMyRec = True
                            ' The read includes records of every SIYO_KBN, so a product marked
                            ' unused is updated rather than inserted again.
                            Rtn = m_clsHin.GetOneHin(PO_Struct.CD, PO_Struct, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If Rtn < 0 Then Exit Try
                        ElseIf Rtn = -150 Then
                            m_existMyRec = False
                        Else
                            ' Any other result from FncLockMyRec ends the line, keeping whatever
                            ' message FncLockMyRec put in PO_ErrMsg.
                            Exit Try
                        End If

                    Case MyId.HIN_KM '商品カナ名
                        ' Over-long kana names are shortened by Com06_StrCut to the limit 40
                        ' rather than rejected. The same pattern applies to the other free-text
                        ' columns.
                        KomokuValue = Com06_StrCut(KomokuValue, 40, "L", False)
                        PO_Struct.KM = KomokuValue

                    Case MyId.HIN_NM '品名（登録用）
                        KoumokuName = "品名  (" & (i + 1) & "列目) "
                        ' An empty name is an error only because the column was selected. Without
                        ' the column, the placeholder or the stored name stays.
                        If KomokuValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & KoumokuName & "は必ず値を指定してください"
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 40, "L", False)
                        PO_Struct.NM1 = KomokuValue

                        '「商品略名」項目IDなし、かつ「商品略名=（名称なし）」または「商品略名=""」の場合、
                        '品名の値を商品略名の値に設定する
                        If Not m_existIdRm And (PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "") Then
                            PO_Struct.RM = Com06_StrCut(KomokuValue, 20, "L", False)
                        End If

                    Case MyId.HIN_NM2 '品名２
                        KomokuValue = Com06_StrCut(KomokuValue, 40, "L", False)
                        PO_Struct.NM2 = KomokuValue

                    Case MyId.HIN_RM '商品略名
                        KoumokuName = "商品略名  (" & (i + 1) & "列目) "
                        ' A selected short-name column must not be empty; its value is cut to the
                        ' limit 20.
                        If KomokuValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & KoumokuName & "は必ず値を指定してください"
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 20, "L", False)
                        PO_Struct.RM = KomokuValue

                    Case MyId.JIGYOU_CD '事業所コード
                        ' Office, warehouse, classification, customer and supplier codes may be
                        ' left empty to clear them. A non-empty value must equal a trimmed code in
                        ' the matching master list, otherwise the line fails.
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(ii).Code.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = "事業所コード  (" & (i + 1) & "列目)  に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.JIGYOU_CD = KomokuValue

                    Case MyId.SOUKO_CD '倉庫
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstSouko.Count - 1
                                If m_lstSouko(ii).Code.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = "倉庫コード  (" & (i + 1) & "列目)  に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.SOUKO_CD = KomokuValue

                    Case MyId.LOT_FL 'ロット区分
                        ' Once a product has been used on any document (denCount non-zero), any
                        ' line that includes this column fails, even if it repeats the current
                        ' value.
                        If PO_Struct.denCount <> 0 Then
                            PO_ErrMsg = "伝票で１件以上使用している場合は、ロット区分  (" & (i + 1) & "列目)  を変更できません "
                            Exit Try
                        End If

                        ' Only "0" or "1" is accepted; the cast maps 1 to genmLotFl.Lot, which the
                        ' stock and valuation rules test.
                        If KomokuValue <> "0" And KomokuValue <> "1" Then
                            PO_ErrMsg = "ロット区分  (" & (i + 1) & "列目)  に 0, 1 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.LOT_FL = CType(CInt(KomokuValue), FKDef.genmLotFl)

                    Case MyId.HIN_BNR_CD1 '商品分類１
                        KoumokuName = "商品分類コード１ (" & (i + 1) & "列目)  "
                        ' Each level is checked only against its own list, so a code valid at
                        ' level 1 is rejected at level 2 unless it also exists there.
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstHinBnr1.Count - 1
                                If m_lstHinBnr1(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.HIN_BNR_CD1 = KomokuValue

                    Case MyId.HIN_BNR_CD2 '商品分類２
                        KoumokuName = "商品分類コード２ (" & (i + 1) & "列目)  "
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstHinBnr2.Count - 1
                                If m_lstHinBnr2(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.HIN_BNR_CD2 = KomokuValue

                    Case MyId.HIN_BNR_CD3 '商品分類３
                        KoumokuName = "商品分類コード３ (" & (i + 1) & "列目)  "
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstHinBnr3.Count - 1
                                If m_lstHinBnr3(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.HIN_BNR_CD3 = KomokuValue

                    Case MyId.HIN_BNR_CD4 '商品分類４
                        KoumokuName = "商品分類コード４ (" & (i + 1) & "列目)  "
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstHinBnr4.Count - 1
                                If m_lstHinBnr4(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.HIN_BNR_CD4 = KomokuValue

                    Case MyId.HIN_BNR_CD5 '商品分類５
                        KoumokuName = "商品分類コード５ (" & (i + 1) & "列目)  "
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstHinBnr5.Count - 1
                                If m_lstHinBnr5(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.HIN_BNR_CD5 = KomokuValue

                    Case MyId.HIN_BNR_CD6 '商品分類６
                        KoumokuName = "商品分類コード６ (" & (i + 1) & "列目)  "
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstHinBnr6.Count - 1
                                If m_lstHinBnr6(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.HIN_BNR_CD6 = KomokuValue

                    Case MyId.SYOKEIHI_FL '諸経費区分
                        ' Like the lot flag, the overhead flag is frozen once the product is used
                        ' on a document. Its 0/1 value also decides whether the accounting columns
                        ' survive the checks after the loop.
                        If PO_Struct.denCount <> 0 Then
                            PO_ErrMsg = "伝票で１件以上使用している場合は、諸経費区分  (" & (i + 1) & "列目)  を変更できません "
                            Exit Try
                        End If

                        If KomokuValue <> "1" And KomokuValue <> "0" Then
                            PO_ErrMsg = "諸経費区分  (" & (i + 1) & "列目)  に「1」「0」以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.SYOKEIHI_FL = CInt(KomokuValue)

                    Case MyId.BUGYO_KARI_KMK '奉行_借方科目
                        KoumokuName = "奉行_借方科目 (" & (i + 1) & "列目)  "
                        ' The Bugyo and Daijin account columns must be half-width and at most 4
                        ' characters. Yayoi columns only get a 24-character limit and may contain
                        ' full-width text.
                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています"
                            Exit Try
                        End If

                        If KomokuValue.Length > 4 Then
                            PO_ErrMsg = KoumokuName & "が" & 4 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.BUGYO_KARI_KMK = KomokuValue

                    Case MyId.BUGYO_KARI_HJO_FL '奉行_借方補助使用ﾌﾗｸﾞ
                        If KomokuValue <> "1" And KomokuValue <> "0" Then
                            PO_ErrMsg = "奉行_借方補助使用ﾌﾗｸﾞ  (" & (i + 1) & "列目)  に「1」「0」以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.BUGYO_KARI_HJO_FL = CInt(KomokuValue)

                    Case MyId.BUGYO_KARI_HJO '奉行_借方補助
                        KoumokuName = "奉行_補助科目 (" & (i + 1) & "列目)  "
                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています"
                            Exit Try
                        End If

                        If KomokuValue.Length > 4 Then
                            PO_ErrMsg = KoumokuName & "が" & 4 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.BUGYO_KARI_HJO = KomokuValue

                    Case MyId.YAYOI_KARI_KMK '弥生_借方科目
                        KoumokuName = "弥生_借方科目 (" & (i + 1) & "列目)  "
                        ' Yayoi fields are checked by character count alone, so full-width text
                        ' counts one per character here even though the message speaks of bytes.
                        If KomokuValue.Length > 24 Then
                            PO_ErrMsg = KoumokuName & "が" & 24 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.YAYOI_KARI_KMK = KomokuValue

                    Case MyId.YAYOI_KARI_HJO_FL '弥生_借方補助使用ﾌﾗｸﾞ
                        If KomokuValue <> "1" And KomokuValue <> "0" Then
                            PO_ErrMsg = "弥生_借方補助使用ﾌﾗｸﾞ  (" & (i + 1) & "列目)  に「1」「0」以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.YAYOI_KARI_HJO_FL = CInt(KomokuValue)

                    Case MyId.YAYOI_KARI_HJO '弥生_借方補助
                        KoumokuName = "弥生_補助科目 (" & (i + 1) & "列目)  "
                        If KomokuValue.Length > 24 Then
                            PO_ErrMsg = KoumokuName & "が" & 24 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.YAYOI_KARI_HJO = KomokuValue

                    Case MyId.DAIJIN_KARI_KMK '大臣_借方科目
                        KoumokuName = "大臣_借方科目 (" & (i + 1) & "列目)  "
                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています"
                            Exit Try
                        End If

                        If KomokuValue.Length > 4 Then
                            PO_ErrMsg = KoumokuName & "が" & 4 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.DAIJIN_KARI_KMK = KomokuValue

                    Case MyId.DAIJIN_KARI_HJO_FL '大臣_借方補助使用ﾌﾗｸﾞ
                        If KomokuValue <> "1" And KomokuValue <> "0" Then
                            PO_ErrMsg = "大臣_借方補助使用ﾌﾗｸﾞ  (" & (i + 1) & "列目)  に「1」「0」以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.DAIJIN_KARI_HJO_FL = CInt(KomokuValue)

                    Case MyId.DAIJIN_KARI_HJO '大臣_借方補助
                        KoumokuName = "大臣_補助科目 (" & (i + 1) & "列目)  "
                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています"
                            Exit Try
                        End If

                        If KomokuValue.Length > 4 Then
                            PO_ErrMsg = KoumokuName & "が" & 4 & "ﾊﾞｲﾄを超えています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.DAIJIN_KARI_HJO = KomokuValue

                    Case MyId.ZAIKO_YOUHI '在庫管理要否
                        ' Only the exact words 不要 or 必要 are accepted.
                        If KomokuValue <> "不要" And KomokuValue <> "必要" Then
                            PO_ErrMsg = "在庫管理要否  (" & (i + 1) & "列目)  に「不要」「必要」以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        ElseIf PO_Struct.LOT_FL = FKDef.genmLotFl.Lot AndAlso KomokuValue <> "必要" Then
                            PO_ErrMsg = "在庫管理要否  (" & (i + 1) & "列目)  LOT管理する商品の場合、在庫管理要否は必要に設定してください     値 = " & KomokuValue
                            Exit Try
                        Else
                            If KomokuValue = "必要" Then
                                PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
                            Else
                                PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
                            End If
                        End If

                    Case MyId.KAKERITU_YOUHI '掛率使用要否
                        ' Same two accepted words as stock management, with no dependency on other
                        ' fields.
                        If KomokuValue <> "不要" And KomokuValue <> "必要" Then
                            PO_ErrMsg = "掛率使用要否  (" & (i + 1) & "列目)  に「不要」「必要」以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        Else
                            If KomokuValue = "必要" Then
                                PO_Struct.KAKERITU_YOUHI = FKDef.genmKakerituYouhi.Need
                            Else
                                PO_Struct.KAKERITU_YOUHI = FKDef.genmKakerituYouhi.NotNeed
                            End If
                        End If

                    Case MyId.HIN_KBN1 '商品区分１
                        KoumokuName = "商品区分１  (" & (i + 1) & "列目)  "

                        ' Each category flag must be half-width and free of single quotes, then is
                        ' cut to one character with Com06_StrCut. Example: "AB" is stored as its
                        ' one-character cut rather than rejected.
                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています"
                            Exit Try
                        End If

                        If KomokuValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = KoumokuName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 1, "L", False)
                        PO_Struct.HIN_KBN1 = KomokuValue

                    Case MyId.HIN_KBN2 '商品区分２
                        KoumokuName = "商品区分２  (" & (i + 1) & "列目)  "

                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        If KomokuValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = KoumokuName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 1, "L", False)
                        PO_Struct.HIN_KBN2 = KomokuValue

                    Case MyId.HIN_KBN3 '商品区分３
                        KoumokuName = "商品区分３  (" & (i + 1) & "列目)  "

                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        If KomokuValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = KoumokuName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 1, "L", False)
                        PO_Struct.HIN_KBN3 = KomokuValue

                    Case MyId.HIN_KBN4 '商品区分４
                        KoumokuName = "商品区分４  (" & (i + 1) & "列目)  "

                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        If KomokuValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = KoumokuName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 1, "L", False)
                        PO_Struct.HIN_KBN4 = KomokuValue

                    Case MyId.HIN_KBN5 '商品区分５
                        KoumokuName = "商品区分５  (" & (i + 1) & "列目)  "

                        If BytesCount_SJIS.GetByteCount(KomokuValue) <> KomokuValue.Length Then
                            PO_ErrMsg = KoumokuName & "に全角文字が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        If KomokuValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = KoumokuName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & KomokuValue
                            Exit Try
                        End If

                        KomokuValue = Com06_StrCut(KomokuValue, 1, "L", False)
                        PO_Struct.HIN_KBN5 = KomokuValue

                    Case MyId.KAZEI_URICD '課税区分売上コード
                        KoumokuName = "課税区分売上ｺｰﾄﾞ  (" & (i + 1) & "列目)  "

                        ' When the column is selected, the sales tax code cannot be left empty to
                        ' fall back to the default.
                        If KomokuValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & KoumokuName & "は必ず値を指定してください"
                            Exit Try
                        End If

                        Dim Exist As Boolean = False
                        ' Accepts only codes listed under ZEIBUN 1, compared to the stored KAZEI
                        ' value exactly as held in the list.
                        For ii As Integer = 0 To m_lstKazei.Count - 1
                            If m_lstKazei(ii).ZEIBUN = 1 And
                                m_lstKazei(ii).KAZEI = KomokuValue Then
                                Exist = True
                                Exit For
                            End If
                        Next

                        If Exist = False Then
                            PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.KAZEI_URICD = KomokuValue

                    Case MyId.KAZEI_SIRCD '課税区分仕入コード
                        KoumokuName = "課税区分仕入ｺｰﾄﾞ  (" & (i + 1) & "列目)  "

                        If KomokuValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & KoumokuName & "は必ず値を指定してください"
                            Exit Try
                        End If

                        Dim Exist As Boolean = False
                        For ii As Integer = 0 To m_lstKazei.Count - 1
                            ' Same check on the purchase side, limited to entries with ZEIBUN 2.
                            If m_lstKazei(ii).ZEIBUN = 2 And
                                m_lstKazei(ii).KAZEI = KomokuValue Then
                                Exist = True
                                Exit For
                            End If
                        Next

                        If Exist = False Then
                            PO_ErrMsg = KoumokuName & "に未登録のコードが指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.KAZEI_SIRCD = KomokuValue

                    Case MyId.TANA_HOU '棚卸評価法
                        ' Accepted valuation codes are 0, 1, 12, 13, 3 and 21. For a lot product
                        ' the value is replaced by genmTanaHou.Lot whatever was given. For a
                        ' normal product, 21 is refused with a message saying lot costing is
                        ' lot-only.
                        If KomokuValue <> "0" And
                            KomokuValue <> "1" And
                             KomokuValue <> "12" And
                              KomokuValue <> "13" And
                               KomokuValue <> "3" And
                                KomokuValue <> "21" Then

                            PO_ErrMsg = "棚卸評価法  (" & (i + 1) & "列目)  に 0, 1, 12, 13, 3, 21 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        Else
                            If PO_Struct.LOT_FL = FKDef.genmLotFl.Lot Then
                                PO_Struct.TANA_HOU = FKDef.genmTanaHou.Lot
                            Else
                                If KomokuValue = "21" Then
                                    PO_ErrMsg = "ロット区分が「通常商品」の場合、棚卸評価法  (" & (i + 1) & "列目)  にロット原価は指定できません"
                                    Exit Try
                                Else
                                    PO_Struct.TANA_HOU = CType(CInt(KomokuValue), FKDef.genmTanaHou)
                                End If
                            End If
                        End If

                    Case MyId.GENKA_HOU '売上原価計算法
                        ' Same pattern as stock valuation, but 3 is not accepted for the
                        ' cost-of-sales method.
                        If KomokuValue <> "0" And
                            KomokuValue <> "1" And
                             KomokuValue <> "12" And
                              KomokuValue <> "13" And
                               KomokuValue <> "21" Then

                            PO_ErrMsg = "売上原価計算法  (" & (i + 1) & "列目)  に 0, 1, 12, 13, 21 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        Else
                            If PO_Struct.LOT_FL = FKDef.genmLotFl.Lot Then
                                PO_Struct.GENKA_HOU = FKDef.genmGenkaHou.Lot
                            Else
                                If KomokuValue = "21" Then
                                    PO_ErrMsg = "ロット区分が「通常商品」の場合、売上原価計算法  (" & (i + 1) & "列目)  にロット原価は指定できません"
                                    Exit Try
                                Else
                                    PO_Struct.GENKA_HOU = CType(CInt(KomokuValue), FKDef.genmGenkaHou)
                                End If
                            End If
                        End If

                    ' All 38 price columns share one validation. The inner Select only builds the
                    ' label for messages, and the second Select after the checks stores the value
                    ' in the matching field.
                    Case MyId.HGEN_TNK_NUKI To MyId.ZAIKO_JUR_TNK_NUKI '単価項目
                        Select Case m_arrID(i)
                            Case MyId.HGEN_TNK_NUKI
                                KoumokuName = "標準原価単価(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.HSIR_TNK_NUKI
                                KoumokuName = "標準仕入単価(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.HSIR_TNK_KOMI
                                KoumokuName = "標準仕入単価(税込)  (" & (i + 1) & "列目)  "
                            Case MyId.HURI_TNK_NUKI
                                KoumokuName = "標準売上単価(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.HURI_TNK_KOMI
                                KoumokuName = "標準売上単価(税込)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK1_NUKI
                                KoumokuName = "売上単価１(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK1_KOMI
                                KoumokuName = "売上単価１(税込)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK2_NUKI
                                KoumokuName = "売上単価２(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK2_KOMI
                                KoumokuName = "売上単価２(税込)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK3_NUKI
                                KoumokuName = "売上単価３(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK3_KOMI
                                KoumokuName = "売上単価３(税込)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK4_NUKI
                                KoumokuName = "売上単価４(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_TNK4_KOMI
                                KoumokuName = "売上単価４(税込)  (" & (i + 1) & "列目)  "
                            Case MyId.ZAIKO_TNK_NUKI
                                KoumokuName = "在庫単価(税抜)  (" & (i + 1) & "列目)  "
                            Case MyId.HURI_CASE_TNK_NUKI
                                KoumokuName = "標準売上単価(税抜)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.HURI_CASE_TNK_KOMI
                                KoumokuName = "標準売上単価(税込)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK1_NUKI
                                KoumokuName = "売上単価１(税抜)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK1_KOMI
                                KoumokuName = "売上単価１(税込)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK2_NUKI
                                KoumokuName = "売上単価２(税抜)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK2_KOMI
                                KoumokuName = "売上単価２(税込)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK3_NUKI
                                KoumokuName = "売上単価３(税抜)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK3_KOMI
                                KoumokuName = "売上単価３(税込)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK4_NUKI
                                KoumokuName = "売上単価４(税抜)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_CASE_TNK4_KOMI
                                KoumokuName = "売上単価４(税込)(ケース)  (" & (i + 1) & "列目)  "
                            Case MyId.HGEN_JUR_TNK_NUKI
                                KoumokuName = "標準原価単価(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.HSIR_JUR_TNK_NUKI
                                KoumokuName = "標準仕入単価(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.HSIR_JUR_TNK_KOMI
                                KoumokuName = "標準仕入単価(税込)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.HURI_JUR_TNK_NUKI
                                KoumokuName = "標準売上単価(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.HURI_JUR_TNK_KOMI
                                KoumokuName = "標準売上単価(税込)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK1_NUKI
                                KoumokuName = "売上単価１(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK1_KOMI
                                KoumokuName = "売上単価１(税込)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK2_NUKI
                                KoumokuName = "売上単価２(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK2_KOMI
                                KoumokuName = "売上単価２(税込)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK3_NUKI
                                KoumokuName = "売上単価３(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK3_KOMI
                                KoumokuName = "売上単価３(税込)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK4_NUKI
                                KoumokuName = "売上単価４(税抜)(重量)  (" & (i + 1) & "列目)  "
                            Case MyId.URI_JUR_TNK4_KOMI
                                KoumokuName = "売上単価４(税込)(重量)  (" & (i + 1) & "列目)  "
                            Case Else
                                KoumokuName = "在庫単価(税抜)(重量)  (" & (i + 1) & "列目)  "
                        End Select

                        ' IsNumeric runs first so that the CDec conversions below do not throw on
                        ' text.
                        If IsNumeric(KomokuValue) = False Then
                            PO_ErrMsg = KoumokuName & "が数値ではありません     値 = " & KomokuValue
                            Exit Try
                        End If

                        ' The range is 0 to 999,999,999 inclusive. Example: "-5" and "1000000000"
                        ' both fail, and "1500.5" passes and is stored as a Decimal.
                        If CDec(KomokuValue) < 0 Or CDec(KomokuValue) > 999999999D Then
                            PO_ErrMsg = KoumokuName & "が範囲外(0～" & 999999999D & ")です     値 = " & KomokuValue
                            Exit Try
                        End If

                        Select Case m_arrID(i)
                            Case MyId.HGEN_TNK_NUKI
                                PO_Struct.HGEN_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HSIR_TNK_NUKI
                                PO_Struct.HSIR_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HSIR_TNK_KOMI
                                PO_Struct.HSIR_TNK_KOMI = CDec(KomokuValue)
                            Case MyId.HURI_TNK_NUKI
                                PO_Struct.HURI_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HURI_TNK_KOMI
                                PO_Struct.HURI_TNK_KOMI = CDec(KomokuValue)
                            Case MyId.URI_TNK1_NUKI
                                PO_Struct.URI_TNK1_NUKI = CDec(KomokuValue)
                            Case MyId.URI_TNK1_KOMI
                                PO_Struct.URI_TNK1_KOMI = CDec(KomokuValue)
                            Case MyId.URI_TNK2_NUKI
                                PO_Struct.URI_TNK2_NUKI = CDec(KomokuValue)
                            Case MyId.URI_TNK2_KOMI
                                PO_Struct.URI_TNK2_KOMI = CDec(KomokuValue)
                            Case MyId.URI_TNK3_NUKI
                                PO_Struct.URI_TNK3_NUKI = CDec(KomokuValue)
                            Case MyId.URI_TNK3_KOMI
                                PO_Struct.URI_TNK3_KOMI = CDec(KomokuValue)
                            Case MyId.URI_TNK4_NUKI
                                PO_Struct.URI_TNK4_NUKI = CDec(KomokuValue)
                            Case MyId.URI_TNK4_KOMI
                                PO_Struct.URI_TNK4_KOMI = CDec(KomokuValue)
                            Case MyId.ZAIKO_TNK_NUKI
                                PO_Struct.ZAIKO_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HURI_CASE_TNK_NUKI
                                PO_Struct.HURI_CASE_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HURI_CASE_TNK_KOMI
                                PO_Struct.HURI_CASE_TNK_KOMI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK1_NUKI
                                PO_Struct.URI_CASE_TNK1_NUKI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK1_KOMI
                                PO_Struct.URI_CASE_TNK1_KOMI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK2_NUKI
                                PO_Struct.URI_CASE_TNK2_NUKI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK2_KOMI
                                PO_Struct.URI_CASE_TNK2_KOMI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK3_NUKI
                                PO_Struct.URI_CASE_TNK3_NUKI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK3_KOMI
                                PO_Struct.URI_CASE_TNK3_KOMI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK4_NUKI
                                PO_Struct.URI_CASE_TNK4_NUKI = CDec(KomokuValue)
                            Case MyId.URI_CASE_TNK4_KOMI
                                PO_Struct.URI_CASE_TNK4_KOMI = CDec(KomokuValue)
                            Case MyId.HGEN_JUR_TNK_NUKI
                                PO_Struct.HGEN_JUR_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HSIR_JUR_TNK_NUKI
                                PO_Struct.HSIR_JUR_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HSIR_JUR_TNK_KOMI
                                PO_Struct.HSIR_JUR_TNK_KOMI = CDec(KomokuValue)
                            Case MyId.HURI_JUR_TNK_NUKI
                                PO_Struct.HURI_JUR_TNK_NUKI = CDec(KomokuValue)
                            Case MyId.HURI_JUR_TNK_KOMI
                                PO_Struct.HURI_JUR_TNK_KOMI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK1_NUKI
                                PO_Struct.URI_JUR_TNK1_NUKI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK1_KOMI
                                PO_Struct.URI_JUR_TNK1_KOMI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK2_NUKI
                                PO_Struct.URI_JUR_TNK2_NUKI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK2_KOMI
                                PO_Struct.URI_JUR_TNK2_KOMI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK3_NUKI
                                PO_Struct.URI_JUR_TNK3_NUKI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK3_KOMI
                                PO_Struct.URI_JUR_TNK3_KOMI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK4_NUKI
                                PO_Struct.URI_JUR_TNK4_NUKI = CDec(KomokuValue)
                            Case MyId.URI_JUR_TNK4_KOMI
                                PO_Struct.URI_JUR_TNK4_KOMI = CDec(KomokuValue)
                            Case MyId.ZAIKO_JUR_TNK_NUKI
                                PO_Struct.ZAIKO_JUR_TNK_NUKI = CDec(KomokuValue)
                        End Select

                    Case MyId.TANI_NM '単位
                        ' Unit names are cut to the limit 4 with Com06_StrCut rather than
                        ' rejected.
                        KomokuValue = Com06_StrCut(KomokuValue, 4, "L", False)
                        PO_Struct.TANI_NM = KomokuValue

                    Case MyId.CASE_TANI_NM 'ケース単位
                        KomokuValue = Com06_StrCut(KomokuValue, 4, "L", False)
                        PO_Struct.CASE_TANI_NM = KomokuValue

                    Case MyId.G_TANKA_FL '原単価区分
                        ' Only upper-case P or K is accepted; the comparison is case-sensitive, so
                        ' "p" fails.
                        If KomokuValue <> "P" And KomokuValue <> "K" Then
                            PO_ErrMsg = "原単価区分  (" & (i + 1) & "列目)  に P, K 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.G_TANKA_FL = KomokuValue

                    Case MyId.ZAI_TANKA_FL '在庫単価区分
                        If KomokuValue <> "P" And KomokuValue <> "K" Then
                            PO_ErrMsg = "在庫単価区分  (" & (i + 1) & "列目)  に P, K 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.ZAI_TANKA_FL = KomokuValue

                    Case MyId.TANKAFL '単価区分
                        ' The unit-price basis also accepts C, as the tooltip explains (quantity,
                        ' case, weight).
                        If KomokuValue <> "P" And
                            KomokuValue <> "C" And
                             KomokuValue <> "K" Then

                            PO_ErrMsg = "単価区分  (" & (i + 1) & "列目)  に P, C, K 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.TANKA_FL = KomokuValue
                    Case MyId.TOKSK_CD '得意先コード
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstToksk.Count - 1
                                If m_lstToksk(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = "得意先ｺｰﾄﾞ  (" & (i + 1) & "列目)  に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.TOKSK_CD = KomokuValue

                    Case MyId.SIRSK_CD '仕入先コード
                        If KomokuValue <> "" Then
                            Dim Exist As Boolean = False
                            For ii As Integer = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk(ii).CD.Trim = KomokuValue Then
                                    Exist = True
                                    Exit For
                                End If
                            Next

                            If Exist = False Then
                                PO_ErrMsg = "仕入先ｺｰﾄﾞ  (" & (i + 1) & "列目)  に未登録のコードが指定されています     値 = " & KomokuValue
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_CD = KomokuValue

                    Case MyId.HIRI_SUR '標準入数
                        KoumokuName = "標準入数  (" & (i + 1) & "列目)  "
                        ' The bounds are checked on the integer conversion of the value, and the
                        ' value stored is its Decimal conversion.
                        If IsNumeric(KomokuValue) = False Then
                            PO_ErrMsg = KoumokuName & "が数値ではありません     値 = " & KomokuValue
                            Exit Try
                        ElseIf CInt(KomokuValue) < 0 Or CInt(KomokuValue) > 999999 Then
                            PO_ErrMsg = KoumokuName & "が範囲外です(指定可能範囲　0～" & 999999 & ")     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.HIRI_SUR = CDec(KomokuValue)

                    Case MyId.TANI_JUR '単位重量
                        KoumokuName = "単位重量  (" & (i + 1) & "列目)  "
                        If IsNumeric(KomokuValue) = False Then
                            PO_ErrMsg = KoumokuName & "が数値ではありません     値 = " & KomokuValue
                            Exit Try
                        ElseIf CInt(KomokuValue) < 0 Or CInt(KomokuValue) > 9999999D Then
                            PO_ErrMsg = KoumokuName & "が範囲外です(指定可能範囲　0～" & 9999999D & ")     値 = " & KomokuValue
                            Exit Try
                        Else
                            PO_Struct.TANI_JUR = CDec(KomokuValue)
                        End If

                    Case MyId.JUR_TANI_NM '重量単位
                        KomokuValue = Com06_StrCut(KomokuValue, 4, "L", False)
                        PO_Struct.JUR_TANI_NM = KomokuValue

                    Case MyId.KNG_HSU_FL '金額端数区分
                        ' Rounding mode must be 0, 1 or 2 and is cast to genmKngHsuFl.
                        If KomokuValue <> "0" And
                            KomokuValue <> "1" And
                             KomokuValue <> "2" Then

                            PO_ErrMsg = "金額端数区分  (" & (i + 1) & "列目)  に 0, 1, 2 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.KNG_HSU_FL = CType(CInt(KomokuValue), FKDef.genmKngHsuFl)

                    Case MyId.BIKOU '備考
                        ' Remarks are cut to the limit 100, not rejected.
                        KomokuValue = Com06_StrCut(KomokuValue, 100, "L", False)
                        PO_Struct.BIKOU = KomokuValue

                    Case MyId.BIKOU2 '備考2
                        KomokuValue = Com06_StrCut(KomokuValue, 100, "L", False)
                        PO_Struct.BIKOU2 = KomokuValue

                    Case MyId.BIKOU3 '備考3
                        KomokuValue = Com06_StrCut(KomokuValue, 100, "L", False)
                        PO_Struct.BIKOU3 = KomokuValue

                    Case MyId.SIYO_KBN '使用区分
                        ' Usage must be 0 or 1 and is cast to genmSiyoKbn.
                        If KomokuValue <> "0" And KomokuValue <> "1" Then
                            PO_ErrMsg = "使用区分  (" & (i + 1) & "列目)  に 0, 1 以外の値が指定されています     値 = " & KomokuValue
                            Exit Try
                        End If

                        PO_Struct.SIYO_KBN = CType(CInt(KomokuValue), FKDef.genmSiyoKbn)
                    ' Reached for any mapped ID without a case above, such as ListEnd or a value
                    ' outside the enum, and fails the line with the ID number.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & m_arrID(i)
                        Exit Try
                End Select
            Next

            ' A product that needs stock management must end up with a warehouse code, whether it
            ' came from the file or from the stored record.
            If PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need And PO_Struct.SOUKO_CD.Trim = "" Then
                PO_ErrMsg = "在庫管理が必要な場合は倉庫コードを必ず指定してください"
                Exit Try
            End If

            ' Final normalization independent of column order: lot products always get lot
            ' valuation and lot costing. For normal products, a lot value left over (for example
            ' from a stored record) is replaced with ZaikoTnk and StandardCost.
            If PO_Struct.LOT_FL = FKDef.genmLotFl.Lot Then
                PO_Struct.TANA_HOU = FKDef.genmTanaHou.Lot
                PO_Struct.GENKA_HOU = FKDef.genmGenkaHou.Lot
            Else
                If PO_Struct.TANA_HOU = FKDef.genmTanaHou.Lot Then
                    PO_Struct.TANA_HOU = FKDef.genmTanaHou.ZaikoTnk
                End If
                If PO_Struct.GENKA_HOU = FKDef.genmGenkaHou.Lot Then
                    PO_Struct.GENKA_HOU = FKDef.genmGenkaHou.StandardCost
                End If
            End If

            ' Without the payable option, or for a normal (non-overhead) product, all nine
            ' accounting-software fields are cleared, whatever the file or the stored record held.
            If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari OrElse PO_Struct.SYOKEIHI_FL = 0 Then
                PO_Struct.BUGYO_KARI_KMK = ""
                PO_Struct.BUGYO_KARI_HJO_FL = 0
                PO_Struct.BUGYO_KARI_HJO = ""
                PO_Struct.YAYOI_KARI_KMK = ""
                PO_Struct.YAYOI_KARI_HJO_FL = 0
                PO_Struct.YAYOI_KARI_HJO = ""
                PO_Struct.DAIJIN_KARI_KMK = ""
                PO_Struct.DAIJIN_KARI_HJO_FL = 0
                PO_Struct.DAIJIN_KARI_HJO = ""
            Else
                If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    If PO_Struct.SYOKEIHI_FL = 1 Then
                        ' For an overhead product, the debit account of the accounting software
                        ' selected in gunyKAIKEI_SOFT is mandatory. The other two software columns
                        ' are not checked.
                        If (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i AndAlso PO_Struct.BUGYO_KARI_KMK.Trim = "") OrElse
                            (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi AndAlso PO_Struct.YAYOI_KARI_KMK.Trim = "") OrElse
                            (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin AndAlso PO_Struct.DAIJIN_KARI_KMK.Trim = "") Then
                            PO_ErrMsg = "諸経費商品（諸経費区分＝１）の場合、借方科目を必ず指定してください"
                            Exit Try
                        End If
                    Else
                        ' Reached only when SYOKEIHI_FL is neither 0 nor 1, for example a stored
                        ' value; debit accounts are then cleared.
                        PO_Struct.BUGYO_KARI_KMK = ""
                        PO_Struct.YAYOI_KARI_KMK = ""
                        PO_Struct.DAIJIN_KARI_KMK = ""
                    End If

                    ' Copies the subsidiary flag of the selected software to the other two, so the
                    ' three flags always agree. Example: with Yayoi selected and YAYOI_KARI_HJO_FL
                    ' = 1, the Bugyo and Daijin flags also become 1.
                    Select Case gunyKAIKEI_SOFT
                        Case FKDef.genmKaikeiSoft.Bugyo_i
                            PO_Struct.YAYOI_KARI_HJO_FL = PO_Struct.BUGYO_KARI_HJO_FL
                            PO_Struct.DAIJIN_KARI_HJO_FL = PO_Struct.BUGYO_KARI_HJO_FL
                        Case FKDef.genmKaikeiSoft.Yayoi
                            PO_Struct.BUGYO_KARI_HJO_FL = PO_Struct.YAYOI_KARI_HJO_FL
                            PO_Struct.DAIJIN_KARI_HJO_FL = PO_Struct.YAYOI_KARI_HJO_FL
                        Case FKDef.genmKaikeiSoft.Daijin
                            PO_Struct.BUGYO_KARI_HJO_FL = PO_Struct.DAIJIN_KARI_HJO_FL
                            PO_Struct.YAYOI_KARI_HJO_FL = PO_Struct.DAIJIN_KARI_HJO_FL
                    End Select

                    ' After syncing, a flag of 1 for the selected software requires its subsidiary
                    ' account. Example: Daijin selected, DAIJIN_KARI_HJO_FL = 1 and
                    ' DAIJIN_KARI_HJO blank fails the line.
                    If (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i AndAlso
                        PO_Struct.BUGYO_KARI_HJO_FL = 1 AndAlso PO_Struct.BUGYO_KARI_HJO.Trim = "") OrElse
                            (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi AndAlso
                            PO_Struct.YAYOI_KARI_HJO_FL = 1 AndAlso PO_Struct.YAYOI_KARI_HJO.Trim = "") OrElse
                                (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin AndAlso
                                PO_Struct.DAIJIN_KARI_HJO_FL = 1 AndAlso PO_Struct.DAIJIN_KARI_HJO.Trim = "") Then

                        PO_ErrMsg = "補助使用ﾌﾗｸﾞ=1の場合、補助科目を必ず指定してください"
                        Exit Try
                    End If

                    '指定された会計ソフトについて、補助使用しない場合は補助科目をクリア
                    If (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i AndAlso
                        PO_Struct.BUGYO_KARI_HJO_FL = 0) OrElse
                            (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi AndAlso
                            PO_Struct.YAYOI_KARI_HJO_FL = 0) OrElse
                                (gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin AndAlso
                                PO_Struct.DAIJIN_KARI_HJO_FL = 0) Then
                        ' When the selected software does not use a subsidiary, all three
                        ' subsidiary accounts are blanked, not just that software's.
                        PO_Struct.BUGYO_KARI_HJO = ""
                        PO_Struct.YAYOI_KARI_HJO = ""
                        PO_Struct.DAIJIN_KARI_HJO = ""
                    End If
                End If
            End If

            ' Clears the message so that a successful line returns an empty message.
            PO_ErrMsg = ""

            ' Both branches stamp MNT_YMD and INPMAN from the server clock and the current user.
            ' Only a new record also gets TRK_YMD, so an update keeps its original registration
            ' date.
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            Result = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        End Try
        Return Result
    End Function

    '商品マスタ更新
    Private Function Kousin(ByRef PI_Struct As CLS_M52_Hin.gtypHin,
                            ByRef PO_ErrMsg As String) As Integer
        ' Writes the structure built by CheckDataLine. It inserts when m_existMyRec is False and
        ' updates otherwise, and bumps the matching counter only after the write reports success.
        ' It returns 0 on success and -255 on failure. It runs inside the transaction opened by
        ' Import_Hin and does not commit.
        Dim Rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' The counters are incremented only after a successful write, but a later failure
            ' rolls the rows back while the counts stay as they are.
            If m_existMyRec = False Then
                If m_clsHin.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then Exit Try
                m_insCnt = m_insCnt + 1
            Else
                If m_clsHin.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then Exit Try
                m_updCnt = m_updCnt + 1
            End If

            Rtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        End Try
        Return Rtn
    End Function

    '商品マスタの項目情報をリストビューにセットして返す
    Public Function SetListHinItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer
        ' Fills the ListView with one item per importable column ID, with a label and a tooltip
        ' giving the format and limits. It returns 0 on success and -255 when the ListView is
        ' Nothing or an exception occurs. Items hidden by the payable option or the accounting
        ' software setting are left out, so the list depends on gunyMIHARAI_OPTION and
        ' gunyKAIKEI_SOFT at call time.
        Dim Rtn As Integer = -255
        Dim item As ListViewItem

        Try
            PO_ErrMsg = ""

            ' Fails fast with a system-error message rather than throwing on a missing target
            ' control.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' Clears the list first, so repeated calls rebuild it instead of appending duplicates.
            PO_ListView.Items.Clear()

            ' Walks every ID from HIN_CD (0) through SIYO_KBN (87). If MyId gains or loses
            ' members, this bound must change with it.
            For i As Integer = 0 To 87
                item = New ListViewItem

                Select Case i
                    Case MyId.HIN_CD  '商品ｺｰﾄﾞ
                        ' The product code is never listed here.
                        Continue For

                    Case MyId.HIN_KM '商品ｶﾅ名
                        item.Text = "商品カナ名"
                        item.ToolTipText = vbCrLf & 40 & " ﾊﾞｲﾄまで"

                    Case MyId.HIN_NM  '品名
                        item.Text = "品名"
                        item.ToolTipText = vbCrLf & 40 & " ﾊﾞｲﾄまで"

                    Case MyId.HIN_NM2  '品名２
                        ' The label for the second name comes from gstrKIKAKU_TITLE instead of a
                        ' fixed string.
                        item.Text = gstrKIKAKU_TITLE
                        item.ToolTipText = vbCrLf & 40 & " ﾊﾞｲﾄまで"

                    Case MyId.HIN_RM  '商品略名
                        item.Text = "商品略名"
                        item.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case MyId.JIGYOU_CD  '事業所コード
                        item.Text = "事業所コード"
                        item.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"

                    Case MyId.SOUKO_CD  '倉庫ｺｰﾄﾞ
                        item.Text = "倉庫コード"
                        item.ToolTipText &= vbCrLf & "倉庫マスタに登録済みのコードを指定"

                    Case MyId.LOT_FL  'ロット区分
                        item.Text = "ロット区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:通常商品　1:ロット商品"

                    Case MyId.HIN_BNR_CD1 To MyId.HIN_BNR_CD6  '商品分類ｺｰﾄﾞ１～６
                        ' Derives the level number from the enum offset. Example: HIN_BNR_CD3 has
                        ' value 10 and HIN_BNR_CD1 has value 8, giving "商品分類コード3".
                        item.Text = "商品分類コード" & (i - MyId.HIN_BNR_CD1 + 1)
                        item.ToolTipText &= vbCrLf & "商品分類マスタ" & (i - MyId.HIN_BNR_CD1 + 1) & "に登録済みのコードを指定"

                    Case MyId.SYOKEIHI_FL  '諸経費区分
                        ' The overhead flag is only offered when the payable option is Ari,
                        ' matching the rule in CheckDataLine that clears the accounting fields
                        ' otherwise.
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            Continue For
                        End If

                        item.Text = "諸経費区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "　0:通常商品　1:諸経費商品"

                    Case MyId.BUGYO_KARI_KMK, MyId.BUGYO_KARI_HJO_FL, MyId.BUGYO_KARI_HJO  '奉行
                        ' Each software's three columns appear only when the payable option is on
                        ' and that software is the one selected, so at most one software's group
                        ' is shown.
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari OrElse gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Bugyo_i Then Continue For
                        Select Case i
                            Case MyId.BUGYO_KARI_KMK  '奉行_借方科目
                                item.Text = "奉行_借方科目"
                                item.ToolTipText &= vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                item.ToolTipText &= vbCrLf & "諸経費商品（諸経費区分＝１）のみ指定有効"
                                item.ToolTipText &= vbCrLf & "諸経費商品（諸経費区分＝１）の場合指定必須"

                            Case MyId.BUGYO_KARI_HJO_FL  '奉行_借方補助使用ﾌﾗｸﾞ
                                item.Text = "奉行_借方補助使用ﾌﾗｸﾞ"
                                item.ToolTipText &= vbCrLf & "数字を指定"
                                item.ToolTipText &= vbCrLf & "　0:使用しない　1:使用する"

                            Case MyId.BUGYO_KARI_HJO  '奉行_借方補助
                                item.Text = "奉行_借方補助"
                                item.ToolTipText &= vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                item.ToolTipText &= vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                item.ToolTipText &= vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"
                        End Select

                    Case MyId.YAYOI_KARI_KMK, MyId.YAYOI_KARI_HJO_FL, MyId.YAYOI_KARI_HJO  '弥生
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari OrElse gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Yayoi Then Continue For
                        Select Case i
                            Case MyId.YAYOI_KARI_KMK  '弥生_借方科目
                                item.Text = "弥生_借方科目"
                                item.ToolTipText &= vbCrLf & 4 & "ﾊﾞｲﾄまで"
                                item.ToolTipText &= vbCrLf & "諸経費商品（諸経費区分＝１）のみ指定有効"
                                item.ToolTipText &= vbCrLf & "諸経費商品（諸経費区分＝１）の場合指定必須"

                            Case MyId.YAYOI_KARI_HJO_FL  '弥生_借方補助使用ﾌﾗｸﾞ
                                item.Text = "弥生_借方補助使用ﾌﾗｸﾞ"
                                item.ToolTipText &= vbCrLf & "数字を指定"
                                item.ToolTipText &= vbCrLf & "　0:使用しない　1:使用する"

                            Case MyId.YAYOI_KARI_HJO  '弥生_借方補助
                                item.Text = "弥生_借方補助"
                                item.ToolTipText &= vbCrLf & 24 & "ﾊﾞｲﾄまで"
                                item.ToolTipText &= vbCrLf & "弥生_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                item.ToolTipText &= vbCrLf & "弥生_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"
                        End Select

                    Case MyId.DAIJIN_KARI_KMK, MyId.DAIJIN_KARI_HJO_FL, MyId.DAIJIN_KARI_HJO  '大臣
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari OrElse gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Daijin Then Continue For
                        Select Case i
                            Case MyId.DAIJIN_KARI_KMK  '大臣_借方科目
                                item.Text = "大臣_借方科目"
                                item.ToolTipText &= vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                item.ToolTipText &= vbCrLf & "諸経費商品（諸経費区分＝１）のみ指定有効"
                                item.ToolTipText &= vbCrLf & "諸経費商品（諸経費区分＝１）の場合指定必須"

                            Case MyId.DAIJIN_KARI_HJO_FL  '大臣_借方補助使用ﾌﾗｸﾞ
                                item.Text = "大臣_借方補助使用ﾌﾗｸﾞ"
                                item.ToolTipText &= vbCrLf & "数字を指定"
                                item.ToolTipText &= vbCrLf & "　0:使用しない　1:使用する"

                            Case MyId.DAIJIN_KARI_HJO  '大臣_借方補助
                                item.Text = "大臣_借方補助"
                                item.ToolTipText &= vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                item.ToolTipText &= vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                item.ToolTipText &= vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"
                        End Select

                    Case MyId.ZAIKO_YOUHI  '在庫管理要否
                        item.Text = "在庫管理要否"
                        item.ToolTipText &= vbCrLf & "「不要」か「必要」のいずれかを指定"

                    Case MyId.KAKERITU_YOUHI  '掛率使用要否
                        item.Text = "掛率使用要否"
                        item.ToolTipText &= vbCrLf & "「不要」か「必要」のいずれかを指定"

                    Case MyId.HIN_KBN1 To MyId.HIN_KBN5  '商品区分１～５
                        ' Same offset arithmetic as the classification codes. Example: HIN_KBN4
                        ' (value 29) minus HIN_KBN1 (value 26) plus 1 gives "商品区分4".
                        item.Text = "商品区分" & (i - MyId.HIN_KBN1 + 1)
                        item.ToolTipText &= vbCrLf & "半角1文字のみ"

                    Case MyId.KAZEI_URICD  '課税区分売上ｺｰﾄﾞ
                        item.Text = "課税区分売上コード"
                        item.ToolTipText &= vbCrLf & "登録済みの課税区分コードを指定"
                        ' The tooltip names A2 as a sample code; A2 is also the default applied
                        ' when this column is not selected.
                        item.ToolTipText &= vbCrLf & "A2:課税売上　A9:非課税売上"

                    Case MyId.KAZEI_SIRCD  '課税区分仕入ｺｰﾄﾞ
                        item.Text = "課税区分仕入コード"
                        item.ToolTipText &= vbCrLf & "登録済みの課税区分コードを指定"
                        item.ToolTipText &= vbCrLf & "Q2:課税仕入　Q9:非課税仕入"

                    Case MyId.TANA_HOU  '棚卸評価法
                        item.Text = "棚卸評価法"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:標準原価　1:最終仕入　12:倉庫別移動平均　13:月別総平均　21:ロット原価　3:在庫単価"
                        item.ToolTipText &= vbCrLf
                        item.ToolTipText &= vbCrLf & "ロット区分＝ロットの場合、ロット原価固定"
                        item.ToolTipText &= vbCrLf & "ロット区分＝通常商品の場合、ロット原価は指定不可"

                    Case MyId.GENKA_HOU  '売上原価計算法
                        item.Text = "売上原価計算法"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:標準原価　1:最終仕入　12:倉庫別移動平均　13:月別総平均　21:ロット原価"
                        item.ToolTipText &= vbCrLf
                        item.ToolTipText &= vbCrLf & "ロット区分＝ロットの場合、ロット原価固定"
                        item.ToolTipText &= vbCrLf & "ロット区分＝通常商品の場合、ロット原価は指定不可"

                    ' Same label set as the price messages in CheckDataLine. The range shown in
                    ' the tooltip uses the same 999,999,999 limit that CheckDataLine enforces.
                    Case MyId.HGEN_TNK_NUKI To MyId.ZAIKO_JUR_TNK_NUKI '単価項目
                        Select Case i
                            Case MyId.HGEN_TNK_NUKI
                                item.Text = "標準原価単価(税抜)"
                            Case MyId.HSIR_TNK_NUKI
                                item.Text = "標準仕入単価(税抜)"
                            Case MyId.HSIR_TNK_KOMI
                                item.Text = "標準仕入単価(税込)"
                            Case MyId.HURI_TNK_NUKI
                                item.Text = "標準売上単価(税抜)"
                            Case MyId.HURI_TNK_KOMI
                                item.Text = "標準売上単価(税込)"
                            Case MyId.URI_TNK1_NUKI
                                item.Text = "売上単価１(税抜)"
                            Case MyId.URI_TNK1_KOMI
                                item.Text = "売上単価１(税込)"
                            Case MyId.URI_TNK2_NUKI
                                item.Text = "売上単価２(税抜)"
                            Case MyId.URI_TNK2_KOMI
                                item.Text = "売上単価２(税込)"
                            Case MyId.URI_TNK3_NUKI
                                item.Text = "売上単価３(税抜)"
                            Case MyId.URI_TNK3_KOMI
                                item.Text = "売上単価３(税込)"
                            Case MyId.URI_TNK4_NUKI
                                item.Text = "売上単価４(税抜)"
                            Case MyId.URI_TNK4_KOMI
                                item.Text = "売上単価４(税込)"
                            Case MyId.ZAIKO_TNK_NUKI
                                item.Text = "在庫単価(税抜)"
                            Case MyId.HURI_CASE_TNK_NUKI
                                item.Text = "標準売上単価(税抜)(ケース)"
                            Case MyId.HURI_CASE_TNK_KOMI
                                item.Text = "標準売上単価(税込)(ケース)"
                            Case MyId.URI_CASE_TNK1_NUKI
                                item.Text = "売上単価１(税抜)(ケース)"
                            Case MyId.URI_CASE_TNK1_KOMI
                                item.Text = "売上単価１(税込)(ケース)"
                            Case MyId.URI_CASE_TNK2_NUKI
                                item.Text = "売上単価２(税抜)(ケース)"
                            Case MyId.URI_CASE_TNK2_KOMI
                                item.Text = "売上単価２(税込)(ケース)"
                            Case MyId.URI_CASE_TNK3_NUKI
                                item.Text = "売上単価３(税抜)(ケース)"
                            Case MyId.URI_CASE_TNK3_KOMI
                                item.Text = "売上単価３(税込)(ケース)"
                            Case MyId.URI_CASE_TNK4_NUKI
                                item.Text = "売上単価４(税抜)(ケース)"
                            Case MyId.URI_CASE_TNK4_KOMI
                                item.Text = "売上単価４(税込)(ケース)"
                            Case MyId.HGEN_JUR_TNK_NUKI
                                item.Text = "標準原価単価(税抜)(重量)"
                            Case MyId.HSIR_JUR_TNK_NUKI
                                item.Text = "標準仕入単価(税抜)(重量)"
                            Case MyId.HSIR_JUR_TNK_KOMI
                                item.Text = "標準仕入単価(税込)(重量)"
                            Case MyId.HURI_JUR_TNK_NUKI
                                item.Text = "標準売上単価(税抜)(重量)"
                            Case MyId.HURI_JUR_TNK_KOMI
                                item.Text = "標準売上単価(税込)(重量)"
                            Case MyId.URI_JUR_TNK1_NUKI
                                item.Text = "売上単価１(税抜)(重量)"
                            Case MyId.URI_JUR_TNK1_KOMI
                                item.Text = "売上単価１(税込)(重量)"
                            Case MyId.URI_JUR_TNK2_NUKI
                                item.Text = "売上単価２(税抜)(重量)"
                            Case MyId.URI_JUR_TNK2_KOMI
                                item.Text = "売上単価２(税込)(重量)"
                            Case MyId.URI_JUR_TNK3_NUKI
                                item.Text = "売上単価３(税抜)(重量)"
                            Case MyId.URI_JUR_TNK3_KOMI
                                item.Text = "売上単価３(税込)(重量)"
                            Case MyId.URI_JUR_TNK4_NUKI
                                item.Text = "売上単価４(税抜)(重量)"
                            Case MyId.URI_JUR_TNK4_KOMI
                                item.Text = "売上単価４(税込)(重量)"
                            Case Else
                                item.Text = "在庫単価(税抜)(重量)"
                        End Select
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～" & 999999999D

                    Case MyId.TANI_NM  '単位
                        item.Text = "単位"
                        item.ToolTipText = vbCrLf & 4 & " ﾊﾞｲﾄまで"

                    Case MyId.TOKSK_CD '得意先コード
                        item.Text = "得意先コード"
                        item.ToolTipText &= vbCrLf & "得意先マスタに登録済みのコードを指定"

                    Case MyId.SIRSK_CD '仕入先コード
                        item.Text = "仕入先コード"
                        item.ToolTipText &= vbCrLf & "仕入先マスタに登録済みのコードを指定"

                    Case MyId.HIRI_SUR  '標準入数
                        item.Text = "標準入数"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～" & 999999

                    Case MyId.TANI_JUR  '単位重量
                        item.Text = "単位重量"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～" & 9999999D

                    Case MyId.JUR_TANI_NM  '重量単位
                        item.Text = "重量単位"
                        item.ToolTipText &= vbCrLf & "単位マスタに登録済みのコードを指定"

                    Case MyId.CASE_TANI_NM  'ケース単位
                        item.Text = "ケース単位"
                        item.ToolTipText = vbCrLf & 4 & " ﾊﾞｲﾄまで"

                    Case MyId.G_TANKA_FL  '原単価区分
                        item.Text = "原単価区分"
                        item.ToolTipText &= vbCrLf & "英大文字を指定"
                        item.ToolTipText &= vbCrLf & "P:数量　K:重量"

                    Case MyId.ZAI_TANKA_FL  '在庫単価区分
                        item.Text = "在庫単価区分"
                        item.ToolTipText &= vbCrLf & "英大文字を指定"
                        item.ToolTipText &= vbCrLf & "P:数量　K:重量"

                    Case MyId.TANKAFL  '単価区分
                        item.Text = "単価区分"
                        item.ToolTipText &= vbCrLf & "英大文字を指定"
                        item.ToolTipText &= vbCrLf & "P:数量　C:ケース　K:重量"

                    Case MyId.KNG_HSU_FL  '金額端数区分
                        item.Text = "金額端数区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:切捨 1:切上 2:四捨五入"

                    Case MyId.BIKOU  '備考
                        item.Text = "備考"
                        item.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.BIKOU2  '備考２
                        item.Text = "備考2"
                        item.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.BIKOU3  '備考３
                        item.Text = "備考3"
                        item.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.SIYO_KBN  '使用区分
                        item.Text = "使用区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:使用しない　1:使用する"
                    Case Else

                End Select

                ' Tag carries the MyId value, so the caller can map a chosen item back to a column
                ' ID regardless of which items were skipped.
                item.Tag = i
                PO_ListView.Items.Add(item)
            Next

            Rtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        End Try
        Return Rtn
    End Function

#End Region

End Module
