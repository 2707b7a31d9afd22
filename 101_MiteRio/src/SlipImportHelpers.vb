' Supports the slip import for orders, sales, purchase orders and purchases with shared types,
' module state and helpers. GetSaibanHou, MakeKoumokuList and GetKoumoku fill module-level state:
' the numbering method for each slip type, the label lists, and the column layouts read from
' C15_UNYO. The text checks measure raw lines against the layout picked by MDL_C22_Main.m_taisyo.
' Row checks and the AddTo*Lst master caches record problems in a List(Of typImpErr) under 1-based
' line numbers. AddToTotalByZeirit builds per-rate totals in g_TotalByZeirit, and CalcDenpyoZei
' then rounds these totals into slip tax. Many functions return 0 for success, 15 for a data error
' already recorded in the error list, and -255 for a failure described in PO_ErrMsg.
Imports System.IO
Imports System.Text

''' <summary>
''' 伝票インポート（C22）の共通部。受注・売上・発注・仕入の各取込モジュールと画面が使う
''' 項目定義、取込エラーリスト、マスタ読込キャッシュ、テキスト行のチェック、金額・税の自動計算、
''' ログ出力。書かれていなかった部分を、呼び出し側の使い方から起こしたもの。
''' </summary>
Public Module SlipImportHelpers

#Region "型"
    ''' <summary>取込エラー（行番号ごとのメッセージ）</summary>
    Public Structure typImpErr
        ''' <summary>
        ''' For import errors this is the 1-based text line number, because callers pass the 0-based
        ''' row + 1. For deletion errors it is a running sequence number set by
        ''' AddToImpDataErrLst_Delete.
        ''' </summary>
        Dim LineNo As Integer
        ''' <summary>
        ''' Holds distinct messages for one line. MakeErrImportFile reads the same field as the raw
        ''' text lines to write back out.
        ''' </summary>
        Dim Errors As List(Of String)
        ''' <summary>
        ''' Must be called before use: a Structure's reference fields start as Nothing, and
        ''' Errors.Add on an uninitialised entry would throw.
        ''' </summary>
        Public Sub Initialize()
            LineNo = 0
            Errors = New List(Of String)
        End Sub
    End Structure

    ''' <summary>エラーのあった伝票（取込キー）</summary>
    Public Structure typImpErr_Den
        Dim Imp_Key As String
        Public Sub Initialize()
            Imp_Key = ""
        End Sub
    End Structure

    ''' <summary>取込データ列の型</summary>
    Public Enum enmColType
        str = 0
        int
        dec
    End Enum

    ''' <summary>項目の種類（3:共通ヘッダ（非表示） 0:明細以外 1:ヘッダ 2:明細）</summary>
    Public Enum enmKoumokuType
        den = 0
        hd = 1
        mei = 2
        etc = 3
    End Enum

    ''' <summary>取込可能な項目（ラベル）1件</summary>
    Public Structure KoumokuLabel
        ''' <summary>
        ''' Item ID. SetData_DataTable uses it as the DataTable column name, and ReadKoumoku matches
        ''' it against the IDs stored in C15_UNYO.
        ''' </summary>
        Dim labelTag As String
        Dim labelText As String
        Dim colType As enmColType
        Dim isHdCol As Boolean
        ''' <summary>
        ''' Stores an enmKoumokuType value as Integer. ReadKoumoku builds the default layout from
        ''' the labels whose value equals den (0).
        ''' </summary>
        Dim isKoumokuType As Integer
        Dim labelPoint As Point
        Dim labelVisible As Boolean
        Dim isSelected As Boolean
        Public Sub Initialize()
            labelTag = ""
            labelText = ""
            colType = enmColType.str
            isHdCol = False
            isKoumokuType = 0
            labelPoint = Nothing
            labelVisible = False
            isSelected = False
        End Sub
    End Structure

    ''' <summary>取込レイアウトの項目1件（ファイルの列順）</summary>
    Public Structure KoumokuDef
        Dim ID As String
        Dim JpnNm As String
        ''' <summary>
        ''' ReadKoumoku copies isHdCol into this field, so the two flags are equal in every entry
        ''' built there.
        ''' </summary>
        Dim Key As Boolean
        Dim isHdCol As Boolean
        Public Sub Initialize()
            ID = ""
            JpnNm = ""
            Key = False
            isHdCol = False
        End Sub
    End Structure

    ''' <summary>伝票種類ごとの取込レイアウト</summary>
    Public Structure typKoumoku
        ''' <summary>
        ''' Each list holds the file's columns in order. KoumokuChk requires every non-blank line to
        ''' have exactly as many fields as the list for the current target.
        ''' </summary>
        Dim Koumoku_Jyu As List(Of KoumokuDef)
        Dim Koumoku_Uri As List(Of KoumokuDef)
        Dim Koumoku_Htu As List(Of KoumokuDef)
        Dim Koumoku_Sir As List(Of KoumokuDef)
    End Structure

    ''' <summary>エラー時の取込方法</summary>
    Public Enum enmTorikomiErrType
        AllErr = 0      'エラーがあれば全件取り込まない
        SeijoOnly       '正常な伝票のみ取り込む
    End Enum

    Public Structure typJoken
        Dim TorikomiErrType As enmTorikomiErrType
        Public Sub Initialize()
            TorikomiErrType = enmTorikomiErrType.AllErr
        End Sub
    End Structure

    ''' <summary>伝票種類ごとの採番方法</summary>
    Public Structure typSaibanHou
        Dim SaibanHou_Jyu As FKDef.genmSaibanHou
        Dim SaibanHou_Uri As FKDef.genmSaibanHou
        Dim SaibanHou_Htu As FKDef.genmSaibanHou
        Dim SaibanHou_Sir As FKDef.genmSaibanHou
    End Structure

    ''' <summary>税率・課税区分ごとの集計</summary>
    Public Structure typTotalByZeirit
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        ''' <summary>
        ''' IKKATUZEI is the rounded slip-level tax for this rate and tax code, and HasuuZei is the
        ''' difference between it and the summed line taxes (ZEI). Both are written only by
        ''' CalcDenpyoZei.
        ''' </summary>
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal

        ''' <summary>
        ''' The Kake_* and Syokeihi_* amounts are filled only when AddToTotalByZeirit is called with
        ''' PI_UseDenku set to True, and the matching *_IKKATUZEI and *_HasuuZei fields are set by
        ''' CalcDenpyoZei.
        ''' </summary>
        Dim Kake_KIN As Decimal
        Dim Kake_ZEI As Decimal
        Dim Kake_IKKATUZEI As Decimal
        Dim Kake_HasuuZei As Decimal

        Dim Syokeihi_KIN As Decimal
        Dim Syokeihi_ZEI As Decimal
        Dim Syokeihi_IKKATUZEI As Decimal
        Dim Syokeihi_HasuuZei As Decimal

        Public Sub Initialize()
            ZEIRIT = 0 : KAZEI_CD = "" : KAZEI_RM = ""
            KIN = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : HasuuZei = 0
            Kake_KIN = 0 : Kake_ZEI = 0 : Kake_IKKATUZEI = 0 : Kake_HasuuZei = 0
            Syokeihi_KIN = 0 : Syokeihi_ZEI = 0 : Syokeihi_IKKATUZEI = 0 : Syokeihi_HasuuZei = 0
        End Sub
    End Structure

    '--- マスタキャッシュの要素 ---
    Public Structure ProductEntry
        Dim HinMst As CLS_M52_Hin.gtypHin
    End Structure
    Public Structure ClientEntry
        Dim TokskMst As CLS_M32_Toksk.gtypToksk
    End Structure
    Public Structure SupplierEntry
        Dim SirskMst As CLS_M42_Sirsk.gtypSirsk
    End Structure
    Public Structure typTanMst
        Dim TAN_CD As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim SIYO_KBN As Integer
    End Structure
    Public Structure typTan
        Dim TanMst As typTanMst
    End Structure
    Public Structure typNounyuMst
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
        Dim GOTANTOU As String
        Dim SIYO_KBN As Integer
    End Structure
    Public Structure DeliveryEntry
        Dim NounyuMst As typNounyuMst
    End Structure
    Public Structure typChokusoMst
        Dim CHOKUSO_CD As String
        Dim CHOKUSO_NM1 As String
        Dim CHOKUSO_NM2 As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim ADR3 As String
        Dim ADR4 As String
        Dim TELNO As String
        Dim FAXNO As String
        Dim SIYO_KBN As Integer
    End Structure
    Public Structure typChokuso
        Dim ChokusoMst As typChokusoMst
    End Structure
    Public Structure typSoukoMst
        Dim SOUKO_CD As String
        Dim SIYO_KBN As Integer
    End Structure
    Public Structure typSouko
        Dim SoukoMst As typSoukoMst
    End Structure
    Public Structure CurrencyEntry
        Dim TukaMst As CLS_M65_Tuka.gtypTuka
    End Structure
    Public Structure RegionEntry
        Dim TikuMst As MstDef.gtypBnr
    End Structure
    Public Structure typTekiyouMst
        Dim TEKI_CD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
    End Structure
    Public Structure MemoEntry
        Dim TekiyouMst As typTekiyouMst
    End Structure
    Public Structure TaxClassEntry
        Dim KazeiMst As CLS_M01_Kazei.gtypKazeiHd
    End Structure
    ''' <summary>事業所・口座・品種は画面がリストを用意するだけで、取込では引かない</summary>
    Public Class OfficeEntry
    End Class
    Public Class AccountEntry
    End Class
    Public Class ProductTypeEntry
    End Class
#End Region

#Region "定数"
    ''' <summary>チェック関数などの戻り値・初期値</summary>
    Public Const C_ERRORCODE_NOMAL As Integer = 0
    ''' <summary>
    ''' Equals the 15 that CheckCode, CheckDenNo, CheckExists and NotFound return after recording a
    ''' row error.
    ''' </summary>
    Public Const C_ERRORCODE_INVALID_DATA As Integer = 15
    Public Const C_SYORI_KEIZOKU As Integer = 0
    ''' <summary>
    ''' Same value as C_RTN_FATAL and the -255 that the helper functions here return on failure.
    ''' </summary>
    Public Const C_SYORI_YOKYU As Integer = -255
    Public Const C_RTN_NOMAL As Integer = 0
    Public Const C_RTN_FATAL As Integer = -255
    ''' <summary>明細の在庫計算でエラー（その伝票だけ取り込まない）</summary>
    Public Const C_ERROR_Zaiko_Keisan As Integer = -254
    Public Const C_INIT_NEG1 As Integer = -1
    Public Const C_INIT_STR As String = ""
    ''' <summary>計上フラグ（計上する／しない）</summary>
    Public Const C_RB_VALUE_KEIJO_ON As Integer = 1
    Public Const C_RB_VALUE_KEIJO_OF As Integer = 0
    ''' <summary>チェックフラグ：未チェック</summary>
    Public Const genmCheckSy_Hen_NoCheck As Integer = 0

    ''' <summary>商品の諸経費フラグ</summary>
    Public Enum genmSyokeihiFl
        syokeihi_on = 1
    End Enum
    ''' <summary>売上明細の受払フラグ（0:売上 1:在庫）</summary>
    Public Enum genmUgsFl
        Uriage = 0
        Zaiko = 1
    End Enum
    ''' <summary>伝票フラグ（0:通常）</summary>
    Public Enum genmDenFl
        ms_Kessan_Mi = 0
    End Enum
    ''' <summary>インポートフラグ（1:伝票インポートで登録）。削除処理は IMPORT_FL = 1 の伝票を対象にする。</summary>
    Public Enum genmkariImportFl
        Import_N = 1
    End Enum
#End Region

#Region "変数"
    ''' <summary>
    ''' Display names for the four slip types, ordered order, sale, purchase order, purchase.
    ''' </summary>
    Public m_SyoriNm() As String = {"受注", "売上", "発注", "仕入"}
    Public m_Koumoku As typKoumoku
    Public m_joken As typJoken
    Public g_Saiban As typSaibanHou

    Public g_labelList_Jyu As New List(Of KoumokuLabel)
    Public g_labelList_Uri As New List(Of KoumokuLabel)
    Public g_labelList_Htu As New List(Of KoumokuLabel)
    Public g_labelList_Sir As New List(Of KoumokuLabel)

    ''' <summary>
    ''' Filled by AddToTotalByZeirit and rounded in place by CalcDenpyoZei. Nothing in this module
    ''' clears it, so totals add up across calls until the caller resets the list.
    ''' </summary>
    Public g_TotalByZeirit As New List(Of typTotalByZeirit)
    Friend g_KazeiAll() As MDL_FK14.gtypFK14Kazei
    Friend g_DenkuAll() As FK07.gtypFK07Denku
    Public g_sHinSyuCd_Zei As String = ""
    Public g_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

    Public g_clsToksk As CLS_M32_Toksk
    Public g_clsSirsk As CLS_M42_Sirsk
    Public g_clsTan As CLS_M29_Tanto
    Public g_clsHin As CLS_M52_Hin
    Public g_clsJyu As CLS_D06_Jyu
    Public g_clsUri As CLS_D11_Uri
    Public g_clsHtu As CLS_D21_Htu
    Public g_clsSir As CLS_D31_Sir
    Public g_clsKaisyu As CLS_M23_Kaisyu
    Public g_clsKazei As CLS_M01_Kazei
    Public g_clsHinSyu As ProductTypeRepository

    ''' <summary>
    ''' Import-run caches. Callers keep positions into these lists in the *LstIdx columns of the
    ''' import table. The AddTo*Lst functions only append, so a stored position stays valid until a
    ''' list is cleared.
    ''' </summary>
    Public g_HinLst As New List(Of ProductEntry)
    Public g_TokskLst As New List(Of ClientEntry)
    Public g_SirskLst As New List(Of SupplierEntry)
    Public g_TanLst As New List(Of typTan)
    Public g_JigyouLst As New List(Of OfficeEntry)
    Public g_NounyuLst As New List(Of DeliveryEntry)
    Public g_ChokusoLst As New List(Of typChokuso)
    Public g_SoukoLst As New List(Of typSouko)
    Public g_TukaLst As New List(Of CurrencyEntry)
    Public g_TikuLst As New List(Of RegionEntry)
    Public g_TekiyouLst As New List(Of MemoEntry)
    Public g_KozaLst As New List(Of AccountEntry)
    Public g_HinSyuLst As New List(Of ProductTypeEntry)
    Public g_KazeiLst As New List(Of TaxClassEntry)

    ''' <summary>今回のレイアウトで取り込む項目ID</summary>
    Private m_SelectedKoumoku As New HashSet(Of String)
#End Region

#Region "項目設定"
    ''' <summary>伝票分類ごとの採番方法を採番管理マスタから読む（受注4・売上5・発注0・仕入1）</summary>
    Public Function GetSaibanHou(ByRef PO_ErrMsg As String) As Integer
        Dim hou As FKDef.genmSaibanHou
        ' Only the method output (hou) is kept; the number and range outputs of FK01_GetSaiban are
        ' discarded.
        Dim dataNo As Integer, denNo As Integer, minNo As Integer, maxNo As Integer
        Dim ymd As String = Format(Today, "yyyyMMdd")
        PO_ErrMsg = ""
        Try
            ' One call per slip class code, with today's date as yyyyMMdd. A failure returns at
            ' once, so g_Saiban can be left with only the earlier types filled.
            If FK01.FK01_GetSaiban(False, "4", ymd, hou, dataNo, denNo, PO_ErrMsg, minNo, maxNo) <> 0 Then Return -255
            g_Saiban.SaibanHou_Jyu = hou
            If FK01.FK01_GetSaiban(False, "5", ymd, hou, dataNo, denNo, PO_ErrMsg, minNo, maxNo) <> 0 Then Return -255
            g_Saiban.SaibanHou_Uri = hou
            If FK01.FK01_GetSaiban(False, "0", ymd, hou, dataNo, denNo, PO_ErrMsg, minNo, maxNo) <> 0 Then Return -255
            g_Saiban.SaibanHou_Htu = hou
            If FK01.FK01_GetSaiban(False, "1", ymd, hou, dataNo, denNo, PO_ErrMsg, minNo, maxNo) <> 0 Then Return -255
            g_Saiban.SaibanHou_Sir = hou
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    ''' <summary>4種類の取込可能項目リストを作る</summary>
    Public Function MakeKoumokuList(ByRef PO_ErrMsg As String) As Integer
        ' Builds the four label lists in a fixed order and stops at the first failure, so later
        ' lists are left as they were.
        If OrderImportModule.MakeKoumokuList_Jyu(PO_ErrMsg) <> 0 Then Return -255
        If MDL_C22_004_Uri.MakeKoumokuList_Uri(PO_ErrMsg) <> 0 Then Return -255
        If HtuBodyImport.MakeKoumokuList_Htu(PO_ErrMsg) <> 0 Then Return -255
        If ImportDataMapper.MakeKoumokuList_Sir(PO_ErrMsg) <> 0 Then Return -255
        Return 0
    End Function

    ''' <summary>
    ''' 取込レイアウトを運用設定（C15_UNYO、キー Koumoku_&lt;種類&gt;、値は項目IDのカンマ区切り）から
    ''' 読む。未設定の種類は、必須の伝票項目（種類0）の並び順。
    ''' </summary>
    Public Function GetKoumoku(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' PO_ErrMsg is shared by all four calls, and ReadKoumoku writes it only on failure. A
            ' failure for any type therefore survives the later calls and yields -255 once all
            ' four have run; that type's layout is an empty list.
            m_Koumoku.Koumoku_Jyu = ReadKoumoku(MDL_C22_Main.enmTaisyo.Order, g_labelList_Jyu, PO_ErrMsg)
            m_Koumoku.Koumoku_Uri = ReadKoumoku(MDL_C22_Main.enmTaisyo.Uri, g_labelList_Uri, PO_ErrMsg)
            m_Koumoku.Koumoku_Htu = ReadKoumoku(MDL_C22_Main.enmTaisyo.PurchaseOrder, g_labelList_Htu, PO_ErrMsg)
            m_Koumoku.Koumoku_Sir = ReadKoumoku(MDL_C22_Main.enmTaisyo.Purchase, g_labelList_Sir, PO_ErrMsg)
            If PO_ErrMsg <> "" Then Return -255
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    Private Function ReadKoumoku(ByVal PI_Taisyo As MDL_C22_Main.enmTaisyo, ByVal PI_Labels As List(Of KoumokuLabel),
                                 ByRef PO_ErrMsg As String) As List(Of KoumokuDef)
        Dim lst As New List(Of KoumokuDef)
        Dim ds As New DataSet
        ' Reads one setting per slip type, keyed by company, the C22 program ID, an empty TAN_CD
        ' and "Koumoku_" plus the enum name (for example "Koumoku_Order").
        Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(
            "SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2 AND UNYO_KEY = @p3",
            ds, "C15", P("@p0", FK01.gstrKaiCd), P("@p1", MDL_C22_Main.C_PG_ID), P("@p2", ""), P("@p3", "Koumoku_" & PI_Taisyo.ToString))
        ' A negative result means the query failed. The function sets the message and returns the
        ' empty list, which leaves the layout with no columns.
        If ret < 0 Then
            PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
            Return lst
        End If
        Dim ids As New List(Of String)
        ' Ok means a row was found. Any other non-negative result is treated as "no setting" and
        ' falls through to the default layout.
        If ret = Com01Def.Com01Err.Ok Then
            ' A NULL value counts as an empty string. IDs are trimmed and blanks dropped, so a
            ' stored value of "A, B,,C" gives A, B, C in that order.
            For Each s As String In CStr(If(IsDBNull(ds.Tables(0).Rows(0)("UNYO_VAL")), "", ds.Tables(0).Rows(0)("UNYO_VAL"))).Split(","c)
                If s.Trim <> "" Then ids.Add(s.Trim)
            Next
        Else
            ' The default layout is every label of type den, in label-list order.
            For Each lbl As KoumokuLabel In PI_Labels
                If lbl.isKoumokuType = enmKoumokuType.den Then ids.Add(lbl.labelTag)
            Next
        End If
        For Each id As String In ids
            ' IDs with no matching label are skipped without error, and an ID listed twice
            ' produces two layout entries.
            Dim idx As Integer = PI_Labels.FindIndex(Function(l) l.labelTag = id)
            If idx < 0 Then Continue For
            Dim k As New KoumokuDef
            k.Initialize()
            k.ID = id
            k.JpnNm = PI_Labels(idx).labelText
            k.isHdCol = PI_Labels(idx).isHdCol
            k.Key = PI_Labels(idx).isHdCol
            lst.Add(k)
        Next
        Return lst
    End Function

    ''' <summary>項目設定を運用設定に保存する（呼び出し側のトランザクション内）</summary>
    Public Function SaveUserJoken(ByVal PI_Conf As String, ByVal PI_Tool As String, ByVal PI_Joken As String,
                                  ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' Fills in a generic message when FK01_WriteUnyoInfo fails without giving one.
            If FK01.FK01_WriteUnyoInfo(MDL_C22_Main.C_PG_ID, "", PI_Conf, PI_Joken, PO_ErrMsg, PI_KeyNm:=PI_Tool) <> 0 Then
                If PO_ErrMsg = "" Then PO_ErrMsg = "項目設定の保存に失敗しました。"
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    Public Sub ClearKoumokuSelected()
        m_SelectedKoumoku.Clear()
    End Sub

    Public Sub SetKoumokuSelected(ByVal PI_ID As String)
        m_SelectedKoumoku.Add(PI_ID)
    End Sub

    Public Function IsKoumokuSelected(ByVal PI_ID As String) As Boolean
        Return m_SelectedKoumoku.Contains(PI_ID)
    End Function

    ''' <summary>取込用の表（取込可能項目ごとの列＋行番号・キー・マスタキャッシュ位置の列）を作る</summary>
    Public Function SetData_DataTable(ByVal PI_Labels As List(Of KoumokuLabel), ByRef PO_Table As DataTable,
                                      ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            For Each lbl As KoumokuLabel In PI_Labels
                ' Skips empty tags and tags that already have a column, so labels sharing a tag do
                ' not make Columns.Add throw.
                If lbl.labelTag = "" OrElse PO_Table.Columns.Contains(lbl.labelTag) Then Continue For
                Select Case lbl.colType
                    Case enmColType.int
                        ' DefaultValue makes new rows start at 0 or "" instead of DBNull, so later
                        ' typed reads of a cell that was never set do not fail.
                        PO_Table.Columns.Add(lbl.labelTag, GetType(Integer)).DefaultValue = 0
                    Case enmColType.dec
                        PO_Table.Columns.Add(lbl.labelTag, GetType(Decimal)).DefaultValue = 0D
                    Case Else
                        PO_Table.Columns.Add(lbl.labelTag, GetType(String)).DefaultValue = ""
                End Select
            Next
            ' RowIdxInTxtFile and IMP_KEY are added without a Contains check, so the table must
            ' not already have them; otherwise Columns.Add throws and the function returns -255.
            PO_Table.Columns.Add("RowIdxInTxtFile", GetType(Integer)).DefaultValue = 0
            PO_Table.Columns.Add("IMP_KEY", GetType(String)).DefaultValue = ""
            For Each c As String In New String() {"HinLstIdx", "TokskLstIdx", "SirskLstIdx", "TanLstIdx", "NounyuLstIdx",
                                                   "ChokusoLstIdx", "SoukoLstIdx", "TukaLstIdx", "TikuLstIdx", "TekiyouLstIdx", "KazeiLstIdx"}
                ' -1 in an index column means no cache entry. It matches the PO_Idx value that
                ' AddTo*Lst leaves when a code is not found.
                If Not PO_Table.Columns.Contains(c) Then PO_Table.Columns.Add(c, GetType(Integer)).DefaultValue = -1
            Next
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function
#End Region

#Region "テキストのチェック"
    ''' <summary>
    ''' 項目の途中で改行されている（「"」の数が奇数の行）、または「"」が前後どちらか一方にしかない
    ''' 項目がある場合にエラー。
    ''' </summary>
    Public Function KaigyoChk(ByVal PI_Lines() As String, ByVal PI_Separator As Char, ByVal PI_Start As Integer,
                              ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' PI_Start lets callers skip leading lines. Blank lines are ignored, and messages report
        ' the 1-based line number i + 1.
        For i As Integer = PI_Start To PI_Lines.Length - 1
            If PI_Lines(i).Trim = "" Then Continue For
            ' Counts quotes through the length change after removing them. An escaped "" adds two
            ' and keeps the count even, while a line such as "abc,1 has one quote and fails.
            If (PI_Lines(i).Length - PI_Lines(i).Replace("""", "").Length) Mod 2 <> 0 Then
                PO_ErrMsg = CStr(i + 1) & "行目：項目の途中で改行されているか、「""」の対応が取れていません。"
                Return -1
            End If
            For Each f As String In PI_Lines(i).Split(PI_Separator)
                Dim t As String = f.Trim
                ' Flags a field that starts with a quote but does not end with one, or the
                ' reverse. The length test keeps a lone " from counting as both ends. Fields are
                ' split on the separator without regard to quotes, so a quoted value containing
                ' the separator splits into two one-sided pieces and is reported here.
                If t.StartsWith("""") Xor (t.EndsWith("""") AndAlso t.Length > 1) Then
                    PO_ErrMsg = CStr(i + 1) & "行目：「""」が前後どちらか一方にしかついていません。"
                    Return -1
                End If
            Next
        Next
        Return 0
    End Function

    ''' <summary>各行の項目数がインポート項目数と一致しない場合にエラー</summary>
    Public Function KoumokuChk(ByVal PI_Lines() As String, ByVal PI_Separator As Char, ByRef PO_ImpErrLst As List(Of typImpErr),
                               ByVal PI_Start As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' The expected count comes from the layout of the current target. Every mismatching line
        ' is recorded before the function returns -1, so the error list shows all such lines at
        ' once.
        Dim cnt As Integer = CurrentKoumoku().Count
        Dim ng As Boolean = False
        For i As Integer = PI_Start To PI_Lines.Length - 1
            If PI_Lines(i).Trim = "" Then Continue For
            Dim n As Integer = PI_Lines(i).Split(PI_Separator).Length
            If n <> cnt Then
                AddToImpErrLst(PO_ImpErrLst, i + 1, "項目数(" & CStr(n) & ")がインポート項目数(" & CStr(cnt) & ")と一致しません。")
                ng = True
            End If
        Next
        If ng Then
            PO_ErrMsg = "テキストファイルの項目数がインポート項目数と一致しない行があるため、インポートできません。" & vbCrLf &
                        "項目設定と区切り文字を確認して下さい。"
            Return -1
        End If
        Return 0
    End Function

    Private Function CurrentKoumoku() As List(Of KoumokuDef)
        ' Any target other than the first three uses the purchase layout.
        Select Case MDL_C22_Main.m_taisyo
            Case MDL_C22_Main.enmTaisyo.Order : Return m_Koumoku.Koumoku_Jyu
            Case MDL_C22_Main.enmTaisyo.Uri : Return m_Koumoku.Koumoku_Uri
            Case MDL_C22_Main.enmTaisyo.PurchaseOrder : Return m_Koumoku.Koumoku_Htu
            Case Else : Return m_Koumoku.Koumoku_Sir
        End Select
    End Function

    ''' <summary>各項目を囲む「"」を外し、「""」を「"」に戻す。片側だけの「"」はエラー。</summary>
    Public Function DeleteKakomi(ByRef PIO_Line() As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                                 ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = 0
        For i As Integer = 0 To PIO_Line.Length - 1
            Dim t As String = PIO_Line(i).Trim
            ' Trims, then strips one quote from each end and turns "" into ": for example "a""b"
            ' becomes a"b. Unquoted fields are left exactly as given, including surrounding
            ' spaces.
            If t.Length >= 2 AndAlso t.StartsWith("""") AndAlso t.EndsWith("""") Then
                PIO_Line(i) = t.Substring(1, t.Length - 2).Replace("""""", """")
            ElseIf t.StartsWith("""") OrElse t.EndsWith("""") Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, CStr(i + 1) & "番目の項目の「""」が前後どちらか一方にしかついていません。")
                rtn = -1
            End If
        Next
        Return rtn
    End Function

    ''' <summary>小数点以下の桁数チェック（項目IDごとの表示桁）</summary>
    Public Function CheckDecimalPointValue(ByVal PI_Val As String, ByVal PI_ID As String, ByRef PO_ImpErrLst As List(Of typImpErr),
                                           ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim keta As Integer
        Dim nm As String
        Select Case PI_ID
            ' The allowed number of decimals comes from the display-digit settings for quantity,
            ' weight and unit price. If gKetaSUR_SYOSU_DISP is 2, then "1.234" (3 places) is
            ' recorded as an error.
            Case "SUR", "IRI_SUR", "CASE_SUR" : keta = FK01.gKetaSUR_SYOSU_DISP : nm = "数量"
            Case "JUR" : keta = FK01.gKetaJUR_SYOSU_DISP : nm = "重量"
            Case "TANKA", "GENTANKA" : keta = FK01.gKetaTANKA_SYOSU_DISP : nm = "単価"
            Case "RATE", "GAI_TANKA", "GAI_KIN" : Return 0      '通貨ごとの桁は別にチェックする
            ' Any other ID is treated as an amount and allows no decimals.
            Case Else : keta = 0 : nm = "金額"
        End Select
        If DecimalPlaces(PI_Val) > keta Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, nm & "(" & PI_ID & ")が小数点以下" & CStr(keta) & "桁を超えています。")
            Return -1
        End If
        Return 0
    End Function

    Public Function CheckDecimalPointValue_TukaTanka(ByVal PI_Val As String, ByVal PI_TukaLstIdx As Integer, ByRef PO_ImpErrLst As List(Of typImpErr),
                                                     ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Without a currency entry (index -1) the limit is 0 decimal places.
        Dim keta As Integer = If(PI_TukaLstIdx >= 0, g_TukaLst(PI_TukaLstIdx).TukaMst.TANKA_KETA, 0)
        If DecimalPlaces(PI_Val) > keta Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が通貨の小数点以下" & CStr(keta) & "桁を超えています。")
            Return -1
        End If
        Return 0
    End Function

    Public Function CheckDecimalPointValue_TukaKin(ByVal PI_Val As String, ByVal PI_TukaLstIdx As Integer, ByRef PO_ImpErrLst As List(Of typImpErr),
                                                   ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim keta As Integer = If(PI_TukaLstIdx >= 0, g_TukaLst(PI_TukaLstIdx).TukaMst.KIN_KETA, 0)
        If DecimalPlaces(PI_Val) > keta Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が通貨の小数点以下" & CStr(keta) & "桁を超えています。")
            Return -1
        End If
        Return 0
    End Function

    Private Function DecimalPlaces(ByVal PI_Val As String) As Integer
        ' Counts the characters after the first '.', so "12.50" gives 2 (trailing zeros count),
        ' "12." gives 0 and "12" gives 0.
        Dim p As Integer = PI_Val.IndexOf(".")
        Return If(p < 0, 0, PI_Val.Length - p - 1)
    End Function
#End Region

#Region "入力値のチェック"
    ''' <summary>コードに使える文字（英数字と +-$%\,.）だけか</summary>
    Public Function CheckCode(ByVal PI_Cd As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                              ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        If Com06.Com06_IsCdVal(PI_Cd) Then Return 0
        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "コード「" & PI_Cd & "」に使用できない文字が含まれています。")
        ' Returns 15 (C_ERRORCODE_INVALID_DATA) after recording the message for this row.
        Return 15
    End Function

    ''' <summary>手入力の伝票No：数字であること、売上／仕入伝票に同じ番号がないこと</summary>
    Public Function CheckDenNo(ByVal PI_No As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                               ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        Dim n As Integer
        ' The number must parse as a positive Integer: "0", "-3", "12a" and values beyond the
        ' Integer range are all rejected.
        If Not Integer.TryParse(PI_No, n) OrElse n <= 0 Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "が不正です。")
            Return 15
        End If
        ' Purchases check the purchase slip header table, and every other target checks the sales
        ' slip header.
        Dim tbl As String = If(MDL_C22_Main.m_taisyo = MDL_C22_Main.enmTaisyo.Purchase, "D31_SIR_HD", "D11_URI_HD")
        ' The lookup uses the parsed number, so "007" is checked as 7.
        Return CheckExists("SELECT DATA_NO FROM " & tbl & " WHERE KAISYA_CD = @p0 AND DEN_NO = @p1", n, PO_ImpErrLst, PI_Row, PI_Nm, PO_ErrMsg)
    End Function

    ''' <summary>手入力の受注No／発注No：受注／発注伝票に同じ番号がないこと</summary>
    Public Function CheckJyuHtuNo(ByVal PI_No As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                                  ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        If Not Com06.Com06_IsCdVal(PI_No) Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "に使用できない文字が含まれています。")
            Return 15
        End If
        Dim sql As String = If(MDL_C22_Main.m_taisyo = MDL_C22_Main.enmTaisyo.PurchaseOrder,
                               "SELECT HTU_NO FROM D21_HTU_HD WHERE KAISYA_CD = @p0 AND HTU_NO = @p1",
                               "SELECT JYU_NO FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND JYU_NO = @p1")
        Return CheckExists(sql, PI_No, PO_ImpErrLst, PI_Row, PI_Nm, PO_ErrMsg)
    End Function

    Private Function CheckExists(ByVal PI_Sql As String, ByVal PI_Val As Object, ByRef PO_ImpErrLst As List(Of typImpErr),
                                 ByVal PI_Row As Integer, ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' @p0 is the company code and @p1 the value to test.
        Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "D", P("@p0", FK01.gstrKaiCd), P("@p1", PI_Val))
        If ret < 0 Then
            PO_ErrMsg = PI_Nm & "の存在チェックに失敗しました。"
            Return -255
        End If
        ' A found row means the number already exists, so it is recorded as a duplicate with 15.
        ' Any other non-negative result counts as free.
        If ret = Com01Def.Com01Err.Ok Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "「" & CStr(PI_Val) & "」は既に登録されています。")
            Return 15
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 倉庫・商品・LOTNo の在庫ロットから、伝票日付までに入庫して在庫の残るロット連番と賞味期限、
    ''' LOT原単価（数量・重量）を返す。該当なしは連番0。
    ''' </summary>
    Public Function GetLotRenban(ByVal PI_Ymd As String, ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_LotNo As String,
                                 ByRef PO_Renban As Integer, ByRef PO_SellByYmd As String, ByRef PO_GenTankaSur As Decimal,
                                 ByRef PO_GenTankaJur As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Outputs are reset first, so "no matching lot" returns 0 with zero and empty outputs.
        PO_Renban = 0 : PO_SellByYmd = "" : PO_GenTankaSur = 0 : PO_GenTankaJur = 0
        Dim lst As New List(Of FK13Lot.gtypFK13LotMeisai)
        If FK13Lot.GetAllLotZaiko(PI_SoukoCd, PI_HinCd, lst, PO_ErrMsg) <> 0 Then Return -255
        For Each l As FK13Lot.gtypFK13LotMeisai In lst
            ' The first lot in list order that matches wins. It must have the same LOT_NO, an
            ' empty in-date or an in-date at or before PI_Ymd (compared as strings, so both need
            ' the same fixed format), and remaining quantity or weight above zero.
            If l.LOT_NO = PI_LotNo AndAlso (l.LOT_IN_YMD = "" OrElse l.LOT_IN_YMD <= PI_Ymd) AndAlso (l.YukoSur > 0 OrElse l.YukoJur > 0) Then
                PO_Renban = l.LOT_RENBAN
                PO_SellByYmd = l.SELL_BY_YMD
                PO_GenTankaSur = l.LOT_GENTANKA
                PO_GenTankaJur = l.LOT_GENTANKA_JYU
                Exit For
            End If
        Next
        Return 0
    End Function
#End Region

#Region "マスタキャッシュ"
    ' 各 AddTo*Lst：コードがリストにあればその位置を、なければマスタを読んで追加した位置を返す。
    ' 0:正常 15:マスタ未登録（エラーリストに記録済み） -255:異常

    Public Function AddToHinLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of ProductEntry), ByRef PO_Idx As Integer,
                                ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                ByRef PO_ErrMsg As String) As Integer
        ' Linear search by code. On a hit the function returns at once without touching the
        ' master. When the code is not found, PO_Idx stays -1 from FindIndex.
        PO_Idx = PO_Lst.FindIndex(Function(e) e.HinMst.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M52_Hin.gtypHin
        Dim r As Integer = g_clsHin.GetOneHin(PI_Cd, d, PO_ErrMsg)
        ' CD is overwritten with the code passed in, so later FindIndex calls with that same
        ' string hit this entry whatever form the master returned.
        If r = 0 Then d.CD = PI_Cd : PO_Lst.Add(New ProductEntry With {.HinMst = d}) : PO_Idx = PO_Lst.Count - 1
        ' NotFound maps the master result: 15 is recorded under this row, any other nonzero value
        ' becomes -255, and PO_ErrMsg is left as the reader set it.
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "商品コード", "商品マスタ")
    End Function

    Public Function AddToTokskLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of ClientEntry), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                  ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.TokskMst.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M32_Toksk.gtypToksk
        Dim r As Integer = g_clsToksk.GetOneToksk_Imp(PI_Cd, d, PO_ErrMsg)
        If r = 0 Then d.CD = PI_Cd : PO_Lst.Add(New ClientEntry With {.TokskMst = d}) : PO_Idx = PO_Lst.Count - 1
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "得意先コード", "得意先マスタ")
    End Function

    Public Function AddToSirskLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of SupplierEntry), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                  ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.SirskMst.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M42_Sirsk.gtypSirsk
        Dim r As Integer = g_clsSirsk.GetOneSirsk_Imp(PI_Cd, d, PO_ErrMsg)
        If r = 0 Then d.CD = PI_Cd : PO_Lst.Add(New SupplierEntry With {.SirskMst = d}) : PO_Idx = PO_Lst.Count - 1
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "仕入先コード", "仕入先マスタ")
    End Function

    Public Function AddToTanLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typTan), ByRef PO_Idx As Integer,
                                ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                ByRef PO_ErrMsg As String) As Integer
        ' Only four fields of the staff record are cached.
        PO_Idx = PO_Lst.FindIndex(Function(e) e.TanMst.TAN_CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M29_Tanto.gtypTanto
        ' Reading with defFindSiyoKbn.All also finds records whose usage flag would otherwise
        ' filter them out; SIYO_KBN is kept so callers can judge the flag themselves.
        Dim r As Integer = g_clsTan.GetOneTanto(PI_Cd, d, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
        If r = 0 Then
            Dim t As New typTan
            t.TanMst.TAN_CD = PI_Cd
            t.TanMst.BUKA_CD = d.BUKA_CD
            t.TanMst.JIGYOU_CD = d.BusinessCode
            t.TanMst.SIYO_KBN = d.UseFlag
            PO_Lst.Add(t) : PO_Idx = PO_Lst.Count - 1
        End If
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "担当者コード", "担当者マスタ")
    End Function

    Public Function AddToNounyuLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of DeliveryEntry), ByRef PO_Idx As Integer,
                                   ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                   ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.NounyuMst.NOUNYU_CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M33_Nounyu.gtypNounyu
        ' A new reader object on the shared connection is made only when the cache misses.
        Dim r As Integer = New CLS_M33_Nounyu(FK01.gcnnMain).GetOneNounyu(PI_Cd, d, PO_ErrMsg)
        If r = 0 Then
            Dim n As New DeliveryEntry
            With n.NounyuMst
                .NOUNYU_CD = PI_Cd : .NOUNYU_NM1 = d.NM1 : .NOUNYU_NM2 = d.NM2 : .POST_NO = d.POST_NO
                .ADR1 = d.ADR1 : .ADR2 = d.ADR2 : .ADR3 = d.ADR3 : .ADR4 = d.ADR4
                .TELNO = d.TELNO : .FAXNO = d.FAXNO : .GOTANTOU = d.GOTANTOU : .SIYO_KBN = d.SIYO_KBN
            End With
            PO_Lst.Add(n) : PO_Idx = PO_Lst.Count - 1
        End If
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "納入先コード", "納入先マスタ")
    End Function

    Public Function AddToChokusoLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typChokuso), ByRef PO_Idx As Integer,
                                    ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                    ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.ChokusoMst.CHOKUSO_CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim row As DataRow = Nothing
        ' ReadOne returns 15 when no row exists and 0 with the first row otherwise. NULL columns
        ' become "" through Nz.
        Dim r As Integer = ReadOne("SELECT * FROM M34_CHOKUSOSAKI WHERE KAISYA_CD = @p0 AND CHOKUSO_CD = @p1", PI_Cd, row, PO_ErrMsg)
        If r = 0 Then
            Dim c As New typChokuso
            With c.ChokusoMst
                .CHOKUSO_CD = PI_Cd : .CHOKUSO_NM1 = Nz(row("CHOKUSO_NM1")) : .CHOKUSO_NM2 = Nz(row("CHOKUSO_NM2"))
                .POST_NO = Nz(row("POST_NO")) : .ADR1 = Nz(row("ADR1")) : .ADR2 = Nz(row("ADR2"))
                .ADR3 = Nz(row("ADR3")) : .ADR4 = Nz(row("ADR4")) : .TELNO = Nz(row("TELNO")) : .FAXNO = Nz(row("FAXNO"))
                ' A NULL usage flag is stored as 0.
                .SIYO_KBN = CInt(If(IsDBNull(row("SIYO_KBN")), 0, row("SIYO_KBN")))
            End With
            PO_Lst.Add(c) : PO_Idx = PO_Lst.Count - 1
        End If
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "直送先コード", "直送先マスタ")
    End Function

    Public Function AddToSoukoLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typSouko), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                  ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.SoukoMst.SOUKO_CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M50_Souko.gtypSouko
        Dim r As Integer = New CLS_M50_Souko(FK01.gcnnMain).GetOneSouko(PI_Cd, d, PO_ErrMsg)
        If r = 0 Then
            Dim k As New typSouko
            k.SoukoMst.SOUKO_CD = PI_Cd
            ' Only the code and the usage flag are cached for warehouses.
            k.SoukoMst.SIYO_KBN = d.InUseFlag
            PO_Lst.Add(k) : PO_Idx = PO_Lst.Count - 1
        End If
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "倉庫コード", "倉庫マスタ")
    End Function

    Public Function AddToTukaLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of CurrencyEntry), ByRef PO_Idx As Integer,
                                 ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                 ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.TukaMst.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M65_Tuka.gtypTuka
        Dim r As Integer = New CLS_M65_Tuka(FK01.gcnnMain).GetOneTuka(PI_Cd, d, PO_ErrMsg)
        If r = 0 Then d.CD = PI_Cd : PO_Lst.Add(New CurrencyEntry With {.TukaMst = d}) : PO_Idx = PO_Lst.Count - 1
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "通貨コード", "通貨マスタ")
    End Function

    Public Function AddToTikuLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of RegionEntry), ByRef PO_Idx As Integer,
                                 ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                 ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.TikuMst.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New MstDef.gtypBnr
        Dim r As Integer = New CLS_M27_Tiku(FK01.gcnnMain).GetOneTiku(PI_Cd, d, PO_ErrMsg)
        If r = 0 Then d.CD = PI_Cd : PO_Lst.Add(New RegionEntry With {.TikuMst = d}) : PO_Idx = PO_Lst.Count - 1
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "地区コード", "地区マスタ")
    End Function

    Public Function AddToTekiyouLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of MemoEntry), ByRef PO_Idx As Integer,
                                    ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                    ByRef PO_ErrMsg As String) As Integer
        PO_Idx = PO_Lst.FindIndex(Function(e) e.TekiyouMst.TEKI_CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim row As DataRow = Nothing
        Dim r As Integer = ReadOne("SELECT * FROM M08_TEKIYOU WHERE KAISYA_CD = @p0 AND TEKI_CD = @p1", PI_Cd, row, PO_ErrMsg)
        If r = 0 Then
            Dim m As New MemoEntry
            m.TekiyouMst.TEKI_CD = PI_Cd : m.TekiyouMst.TEKI_NM1 = Nz(row("TEKI_NM1")) : m.TekiyouMst.TEKI_NM2 = Nz(row("TEKI_NM2"))
            PO_Lst.Add(m) : PO_Idx = PO_Lst.Count - 1
        End If
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "摘要コード", "摘要マスタ")
    End Function

    Public Function AddToKazeiLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of TaxClassEntry), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Prefix As String,
                                  ByRef PO_ErrMsg As String) As Integer
        ' Tax-class entries are keyed by KAZEI, which is set to the requested code on insert in
        ' the same way as CD in the other caches.
        PO_Idx = PO_Lst.FindIndex(Function(e) e.KazeiMst.KAZEI = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M01_Kazei.gtypKazeiHd
        Dim r As Integer = g_clsKazei.GetOneMst(PI_Cd, d, True, PO_ErrMsg)
        If r = 0 Then d.KAZEI = PI_Cd : PO_Lst.Add(New TaxClassEntry With {.KazeiMst = d}) : PO_Idx = PO_Lst.Count - 1
        Return NotFound(r, PI_Cd, PO_ImpErrLst, PI_Row, PI_Prefix & "課税区分コード", "課税区分マスタ")
    End Function

    Private Function NotFound(ByVal PI_Rtn As Integer, ByVal PI_Cd As String, ByRef PO_ImpErrLst As List(Of typImpErr),
                              ByVal PI_Row As Integer, ByVal PI_Koumoku As String, ByVal PI_Mst As String) As Integer
        ' Only 15 counts as "not registered" and gets a row message built from the prefix, item
        ' name, code and master name. The message helper drops a repeat of the same text for the
        ' same row.
        If PI_Rtn = 15 Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Koumoku & "「" & PI_Cd & "」が" & PI_Mst & "に登録されていません。")
            Return 15
        End If
        Return If(PI_Rtn = 0, 0, -255)
    End Function

    Private Function ReadOne(ByVal PI_Sql As String, ByVal PI_Cd As String, ByRef PO_Row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' Both statements passed in use @p0 for the company and @p1 for the code.
        Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "M", P("@p0", FK01.gstrKaiCd), P("@p1", PI_Cd))
        If ret < 0 Then
            PO_ErrMsg = "マスタの読み込みに失敗しました。"
            Return -255
        End If
        ' Inv means no row. Any other non-negative result is treated as found, and the first row
        ' of the first table is returned.
        If ret = Com01Def.Com01Err.Inv Then Return 15
        PO_Row = ds.Tables(0).Rows(0)
        Return 0
    End Function

    ''' <summary>得意先の締日・回収条件を締日チェック用引数にセットする</summary>
    Public Sub SetSeiqSimeYmd(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk)
        With PI_Toksk
            ' SetSimeYmdChkArgs resets g_SimeYmdChkArgs first. The settlement assignments that
            ' follow must therefore come after it, or Initialize would wipe them.
            SetSimeYmdChkArgs(.SIME_TYPE, .SIME_YMD1, .SIME_YMD2, .SIME_YMD3, .KAISYU_CD_TUDO, .KAISYU_NM_TUDO,
                              .KAISYU_CD1, .KAISYU_NM1, .KAISYU_CD2, .KAISYU_NM2, .KAISYU_CD3, .KAISYU_NM3)
            ' Slot 0 of the settlement arrays takes the interim settlement and slot 1 the main
            ' settlement.
            g_SimeYmdChkArgs.KET_MD(0) = .CHUKET_MD : g_SimeYmdChkArgs.KET_KAISYU_CD(0) = .CHUKET_KAISYU_CD : g_SimeYmdChkArgs.KET_KAISYU_NM(0) = .CHUKET_KAISYU_NM
            g_SimeYmdChkArgs.KET_MD(1) = .HONKET_MD : g_SimeYmdChkArgs.KET_KAISYU_CD(1) = .HONKET_KAISYU_CD : g_SimeYmdChkArgs.KET_KAISYU_NM(1) = .HONKET_KAISYU_NM
        End With
    End Sub

    ''' <summary>仕入先の締日・支払条件を締日チェック用引数にセットする</summary>
    Public Sub SetSihaSimeYmd(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk)
        With PI_Sirsk
            ' The supplier version fills only the closing and collection slots, so the settlement
            ' arrays keep whatever Initialize leaves in them.
            SetSimeYmdChkArgs(.SIME_TYPE, .SIME_YMD1, .SIME_YMD2, .SIME_YMD3, .KAISYU_CD_TUDO, .KAISYU_NM_TUDO,
                              .KAISYU_CD1, .KAISYU_NM1, .KAISYU_CD2, .KAISYU_NM2, .KAISYU_CD3, .KAISYU_NM3)
        End With
    End Sub

    Private Sub SetSimeYmdChkArgs(ByVal PI_Type As FKDef.genmSimeType, ByVal PI_Ymd1 As Integer, ByVal PI_Ymd2 As Integer, ByVal PI_Ymd3 As Integer,
                                  ByVal PI_Cd0 As String, ByVal PI_Nm0 As String, ByVal PI_Cd1 As String, ByVal PI_Nm1 As String,
                                  ByVal PI_Cd2 As String, ByVal PI_Nm2 As String, ByVal PI_Cd3 As String, ByVal PI_Nm3 As String)
        ' Clears values left from the previous client or supplier before the new ones are set.
        g_SimeYmdChkArgs.Initialize()
        g_SimeYmdChkArgs.SIME_TYPE = PI_Type
        ' Slot 0 of SIME_YMD is "" and slots 1 to 3 hold the three closing days as text (20
        ' becomes "20"). The KAISYU_CD and KAISYU_NM arrays put the TUDO code and name in slot 0,
        ' lined up with those slots.
        g_SimeYmdChkArgs.SIME_YMD = New String() {"", CStr(PI_Ymd1), CStr(PI_Ymd2), CStr(PI_Ymd3)}
        g_SimeYmdChkArgs.KAISYU_CD = New String() {PI_Cd0, PI_Cd1, PI_Cd2, PI_Cd3}
        g_SimeYmdChkArgs.KAISYU_NM = New String() {PI_Nm0, PI_Nm1, PI_Nm2, PI_Nm3}
    End Sub
#End Region

#Region "自動計算"
    ''' <summary>重量＝数量×単位重量（重量の計算桁で四捨五入）</summary>
    Public Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, ByVal PI_Sur As Decimal, ByRef PO_Jur As Decimal, ByRef PO_ErrMsg As String)
        Try
            ' Rounds to the calculation digits for weight. A result outside ±9,999,999, or an
            ' overflow, sets the weight to 0 without setting PO_ErrMsg.
            PO_Jur = CDec(Com07.COM07_RoundDecimal(PI_Sur * PI_TaniJur, FK01.gKetaJUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))
            If PO_Jur < -9999999D OrElse PO_Jur > 9999999D Then PO_Jur = 0
        Catch ex As OverflowException
            PO_Jur = 0
        End Try
    End Sub

    ''' <summary>金額＝（単価区分 P:数量 それ以外:重量）×単価、金額端数区分で整数に丸める</summary>
    Public Function AutoCalc_Genka(ByVal PI_GTankaFl As String, ByVal PI_Jur As Decimal, ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal,
                                   ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Kin As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Passes quantity straight through. CalcKin still treats a flag of "C" as quantity-based,
        ' so this variant uses PI_Sur for "C", not a case count.
        Return CalcKin(PI_GTankaFl, PI_Jur, PI_Sur, PI_Tanka, PI_KngHsuFl, 0, PO_Kin, PO_ErrMsg,
                       "金額の自動計算でオーバーフローしました。" & vbCrLf & "数量、重量、単価を確認して下さい。")
    End Function

    ''' <summary>金額＝（単価区分 P:数量 C:ケース数 それ以外:重量）×単価</summary>
    Public Function AutoCalc_Kin(ByVal PI_TankaFl As String, ByVal PI_Jur As Decimal, ByVal PI_CaseSur As Decimal, ByVal PI_Sur As Decimal,
                                 ByVal PI_Tanka As Decimal, ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Kin As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' For "C" the case count replaces quantity. With case count 3, quantity 36 and price 500
        ' the amount is 3 × 500 = 1,500.
        Return CalcKin(PI_TankaFl, PI_Jur, If(PI_TankaFl = "C", PI_CaseSur, PI_Sur), PI_Tanka, PI_KngHsuFl, 0, PO_Kin, PO_ErrMsg,
                       "金額の自動計算でオーバーフローしました。" & vbCrLf & "数量、重量、単価を確認して下さい。")
    End Function

    ''' <summary>外貨金額＝（P:数量 C:ケース数 それ以外:重量）×外貨単価、通貨の金額桁で丸める</summary>
    Public Function AutoCalc_GaiKin(ByVal PI_TankaFl As String, ByVal PI_Jur As Decimal, ByVal PI_CaseSur As Decimal, ByVal PI_Sur As Decimal,
                                    ByVal PI_GaiTanka As Decimal, ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByVal PI_KinKeta As Integer,
                                    ByRef PO_GaiKin As Decimal, ByRef PO_ErrMsg As String) As Integer
        Return CalcKin(PI_TankaFl, PI_Jur, If(PI_TankaFl = "C", PI_CaseSur, PI_Sur), PI_GaiTanka, PI_KngHsuFl, PI_KinKeta, PO_GaiKin, PO_ErrMsg,
                       "外貨金額の自動計算でオーバーフローしました。" & vbCrLf & "数量、重量、外貨単価を確認して下さい。")
    End Function

    ''' <summary>外貨金額＝（P:数量 それ以外:重量）×外貨単価、通貨の金額桁で丸める</summary>
    Public Function AutoCalc_GaiKin_Sir(ByVal PI_GTankaFl As String, ByVal PI_Jur As Decimal, ByVal PI_Sur As Decimal, ByVal PI_GaiTanka As Decimal,
                                        ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByVal PI_KinKeta As Integer, ByRef PO_GaiKin As Decimal,
                                        ByRef PO_ErrMsg As String) As Integer
        Return CalcKin(PI_GTankaFl, PI_Jur, PI_Sur, PI_GaiTanka, PI_KngHsuFl, PI_KinKeta, PO_GaiKin, PO_ErrMsg,
                       "外貨金額の自動計算でオーバーフローしました。" & vbCrLf & "数量、重量、外貨単価を確認して下さい。")
    End Function

    Private Function CalcKin(ByVal PI_GTankaFl As String, ByVal PI_Jur As Decimal, ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal,
                             ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByVal PI_Keta As Integer, ByRef PO_Kin As Decimal,
                             ByRef PO_ErrMsg As String, ByVal PI_OverMsg As String) As Integer
        Try
            ' "P" and "C" multiply the quantity passed in, and any other flag multiplies weight.
            ' Weight 2.5 × price 120 gives 300 before rounding.
            Dim base As Decimal = If(PI_GTankaFl = "P" OrElse PI_GTankaFl = "C", PI_Sur, PI_Jur)
            ' PI_Keta is 0 for home-currency amounts and the currency's amount digits for foreign
            ' amounts. The rounding mode comes from casting the amount-rounding flag, and the last
            ' argument is True for flag values at or above Up_2dan.
            PO_Kin = CDec(Com07.COM07_RoundDecimal(base * PI_Tanka, PI_Keta, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), PI_KngHsuFl >= FKDef.genmKngHsuFl.Up_2dan))
            ' Results beyond ±99,999,999,999 take the overflow path: the amount is set to 0,
            ' PO_ErrMsg gets the caller's message, and the function returns -1.
            If PO_Kin < -99999999999D OrElse PO_Kin > 99999999999D Then Throw New OverflowException
            Return 0
        Catch ex As OverflowException
            PO_Kin = 0
            PO_ErrMsg = PI_OverMsg
            Return -1
        End Try
    End Function

    ''' <summary>行の消費税（内税・外税の別に税抜額と税額）</summary>
    Public Function AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                     ByVal PI_Zeirit As Decimal, ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal, ByRef PO_ErrMsg As String) As Integer
        Try
            Select Case PI_TaxProcFl
                ' Inside-tax slips split the amount into net and tax, and the three outside-tax
                ' kinds add tax to it. Any other processing flag leaves the amount untaxed, with
                ' net equal to the amount and tax 0.
                Case FKDef.genmTaxProcFl.DenUti
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.TaxDirection.Inside, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), PO_Zeioff, PO_Zei)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.TaxDirection.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), PO_Zeioff, PO_Zei)
                Case Else
                    PO_Zeioff = PI_Kin
                    PO_Zei = 0
            End Select
            ' Out-of-range results are sent to the same overflow handling as a real
            ' OverflowException.
            If PO_Zei < -99999999999D OrElse PO_Zei > 99999999999D OrElse PO_Zeioff < -99999999999D OrElse PO_Zeioff > 99999999999D Then
                Throw New OverflowException
            End If
            Return 0
        Catch ex As OverflowException
            PO_Zei = 0 : PO_Zeioff = 0
            PO_ErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf & "員数、重量、単価、原単価を確認して下さい。"
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' 明細を課税区分・税率ごとに g_TotalByZeirit へ集計する。PI_UseDenku のとき伝区で
    ''' 掛（110～113、131）と諸経費（114）の内訳も取る。
    ''' </summary>
    Public Function AddToTotalByZeirit(ByVal PI_KazeiCd As String, ByVal PI_KazeiRm As String, ByVal PI_Zeirit As Decimal,
                                       ByVal PI_Kin As Decimal, ByVal PI_Zeioff As Decimal, ByVal PI_Zei As Decimal,
                                       ByVal PI_UseDenku As Boolean, ByVal PI_DenkuCd As String, ByRef PO_ErrMsg As String) As Integer
        Try
            ' Totals are keyed by the pair (rate, tax code). KAZEI_RM is taken only from the first
            ' call that creates the entry.
            Dim idx As Integer = g_TotalByZeirit.FindIndex(Function(t) t.ZEIRIT = PI_Zeirit AndAlso t.KAZEI_CD = PI_KazeiCd)
            Dim tmp As New typTotalByZeirit
            If idx < 0 Then
                tmp.Initialize()
                tmp.ZEIRIT = PI_Zeirit
                tmp.KAZEI_CD = PI_KazeiCd
                tmp.KAZEI_RM = PI_KazeiRm
            Else
                ' The List indexer returns a copy of the structure, so the changes are written
                ' back at the end with g_TotalByZeirit(idx) = tmp.
                tmp = g_TotalByZeirit(idx)
            End If
            tmp.KIN += PI_Kin
            tmp.ZEIOFF += PI_Zeioff
            tmp.ZEI += PI_Zei
            If PI_UseDenku Then
                ' A Nothing code counts as "" and the code is trimmed. Other codes add only to
                ' KIN, ZEIOFF and ZEI.
                Select Case If(PI_DenkuCd, "").Trim
                    Case "110", "111", "112", "113", "131"
                        tmp.Kake_KIN += PI_Kin : tmp.Kake_ZEI += PI_Zei
                    Case "114"
                        tmp.Syokeihi_KIN += PI_Kin : tmp.Syokeihi_ZEI += PI_Zei
                End Select
            End If
            If idx < 0 Then g_TotalByZeirit.Add(tmp) Else g_TotalByZeirit(idx) = tmp
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 伝票単位の消費税：集計ごとの一括税（IKKATUZEI）を税端数区分で丸め、行税額合計との差を
    ''' 端数（HasuuZei）とする。
    ''' </summary>
    Public Function AutoCalcDenpyoZei(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                      ByRef PO_ErrMsg As String, ByVal PI_HasuuOnly As Boolean) As Integer
        Return CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, FKDef.genmGenKakeFl.None, PO_ErrMsg, PI_HasuuOnly)
    End Function

    ''' <summary>仕入伝票の消費税：掛のときは掛分と諸経費分を別々に丸めて合算する</summary>
    Public Function AutoCalcDenpyoZei_Sir(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                          ByVal PI_GenKakeFl As FKDef.genmGenKakeFl, ByRef PO_ErrMsg As String, ByVal PI_HasuuOnly As Boolean) As Integer
        Return CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_GenKakeFl, PO_ErrMsg, PI_HasuuOnly)
    End Function

    Private Function CalcDenpyoZei(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                   ByVal PI_GenKakeFl As FKDef.genmGenKakeFl, ByRef PO_ErrMsg As String, ByVal PI_HasuuOnly As Boolean) As Integer
        Try
            Dim kbn As Com07.Com07_RoundKbn = CType(PI_TaxHsuFl, Com07.Com07_RoundKbn)
            For i As Integer = 0 To g_TotalByZeirit.Count - 1
                Dim t As typTotalByZeirit = g_TotalByZeirit(i)
                Dim den As Decimal, kake As Decimal, syo As Decimal
                ' PI_HasuuOnly reuses the slip tax already stored and only redoes the rounding and
                ' the difference from line taxes.
                If PI_HasuuOnly Then
                    den = t.IKKATUZEI : kake = t.Kake_IKKATUZEI : syo = t.Syokeihi_IKKATUZEI
                Else
                    Select Case PI_TaxProcFl
                        Case FKDef.genmTaxProcFl.DenUti
                            ' Inside tax backs the tax out of the gross: KIN 1,100 at a rate of 10
                            ' gives 1,100 × 10 / 110 = 100.
                            den = t.KIN * t.ZEIRIT / (100 + t.ZEIRIT)
                            kake = t.Kake_KIN * t.ZEIRIT / (100 + t.ZEIRIT)
                            syo = t.Syokeihi_KIN * t.ZEIRIT / (100 + t.ZEIRIT)
                        Case FKDef.genmTaxProcFl.DenMeisaiSoto
                            ' For tax on line detail, the slip tax is the sum of the line taxes,
                            ' so only rounding can leave a difference.
                            den = t.ZEI : kake = t.Kake_ZEI : syo = t.Syokeihi_ZEI
                        Case Else
                            ' Other processing adds tax to the net total: KIN 1,000 at a rate of 8
                            ' gives 80.
                            den = t.KIN * t.ZEIRIT / 100
                            kake = t.Kake_KIN * t.ZEIRIT / 100
                            syo = t.Syokeihi_KIN * t.ZEIRIT / 100
                    End Select
                End If
                ' The charge and miscellaneous-cost parts are rounded to whole units with the tax
                ' rounding flag in every case, even when they are not used as the slip tax.
                kake = CDec(Com07.COM07_RoundDecimal(kake, 0, kbn, False))
                syo = CDec(Com07.COM07_RoundDecimal(syo, 0, kbn, False))
                ' In charge mode the slip tax is the sum of the two rounded parts, and each part's
                ' difference is measured against its own line-tax sum. A rounded charge tax of 100
                ' against line taxes of 99 gives Kake_HasuuZei 1.
                If PI_GenKakeFl = FKDef.genmGenKakeFl.Kake Then
                    den = kake + syo
                    t.Kake_HasuuZei = kake - t.Kake_ZEI
                    t.Syokeihi_HasuuZei = syo - t.Syokeihi_ZEI
                    t.HasuuZei = t.Kake_HasuuZei + t.Syokeihi_HasuuZei
                Else
                    ' Without charge mode the whole tax is rounded once. If it rounds to 100 and
                    ' the line taxes sum to 98, HasuuZei is 2.
                    den = CDec(Com07.COM07_RoundDecimal(den, 0, kbn, False))
                    t.HasuuZei = den - t.ZEI
                End If
                t.IKKATUZEI = den
                t.Kake_IKKATUZEI = kake
                t.Syokeihi_IKKATUZEI = syo
                ' Writes the changed copy back, because t is a copy of the list element.
                g_TotalByZeirit(i) = t
            Next
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function
#End Region

#Region "エラーリスト・ログ"
    ''' <summary>行番号ごとにメッセージを追加する（同じ行は1件にまとめる）</summary>
    Public Sub AddToImpErrLst(ByRef PO_Lst As List(Of typImpErr), ByVal PI_LineNo As Integer, ByVal PI_Msg As String)
        ' Keeps one entry per line number and adds a message only if that line does not already
        ' have it.
        Dim idx As Integer = PO_Lst.FindIndex(Function(e) e.LineNo = PI_LineNo)
        If idx < 0 Then
            Dim e As New typImpErr
            e.Initialize()
            e.LineNo = PI_LineNo
            e.Errors.Add(PI_Msg)
            PO_Lst.Add(e)
        ElseIf Not PO_Lst(idx).Errors.Contains(PI_Msg) Then
            ' PO_Lst(idx) returns a structure copy, but its Errors field refers to the same List
            ' object, so the Add changes the stored entry.
            PO_Lst(idx).Errors.Add(PI_Msg)
        End If
    End Sub

    ''' <summary>削除処理のエラー（行番号の代わりに伝票番号の見出し）</summary>
    Public Sub AddToImpDataErrLst_Delete(ByRef PO_Lst As List(Of typImpErr), ByVal PI_Title As String, ByVal PI_Msg As String)
        Dim e As New typImpErr
        e.Initialize()
        ' A sequence number stands in for a line number, so entries stay in the order they were
        ' added.
        e.LineNo = PO_Lst.Count + 1
        e.Errors.Add(PI_Title)
        e.Errors.Add(PI_Msg)
        PO_Lst.Add(e)
    End Sub

    ''' <summary>取込エラーログ（「n行目」と各メッセージ）を書き、メモ帳で開く</summary>
    Public Function MakeErrLogFile(ByVal PI_Lst As List(Of typImpErr), ByVal PI_Path As String) As Integer
        Dim sb As New StringBuilder
        ' Entries are written in line-number order, each message on its own "n行目：" line. CRLFs are
        ' removed so a multi-line message stays on one log line.
        For Each e As typImpErr In PI_Lst.OrderBy(Function(x) x.LineNo)
            For Each m As String In e.Errors
                sb.AppendLine(CStr(e.LineNo) & "行目：" & m.Replace(vbCrLf, ""))
            Next
        Next
        Return WriteAndOpen(PI_Path, sb.ToString)
    End Function

    ''' <summary>削除処理のエラーログ（見出しとメッセージ）を書き、メモ帳で開く</summary>
    Public Function MakeErrLogFile_Delete(ByVal PI_Lst As List(Of typImpErr), ByVal PI_Path As String) As Integer
        Dim sb As New StringBuilder
        For Each e As typImpErr In PI_Lst
            ' Title and message are joined with a full-width space on one line.
            sb.AppendLine(String.Join("　", e.Errors))
        Next
        Return WriteAndOpen(PI_Path, sb.ToString)
    End Function

    ''' <summary>未処理の取込行をそのまま（行番号順に）書き出す。取り込み直せる形。</summary>
    Public Function MakeErrImportFile(ByVal PI_Lst As List(Of typImpErr), ByVal PI_Path As String) As Integer
        Try
            Dim lines As New List(Of String)
            For Each e As typImpErr In PI_Lst.OrderBy(Function(x) x.LineNo)
                lines.AddRange(e.Errors)
            Next
            ' Writes in code page 932. Any exception returns -255 with no message.
            File.WriteAllLines(PI_Path, lines.ToArray, Encoding.GetEncoding(932))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    Private Function WriteAndOpen(ByVal PI_Path As String, ByVal PI_Text As String) As Integer
        Try
            ' A write failure returns -255 before trying to open the file.
            File.WriteAllText(PI_Path, PI_Text, Encoding.GetEncoding(932))
        Catch ex As Exception
            Return -255
        End Try
        Try
            ' The path is quoted so that a path with spaces reaches Notepad as one argument.
            Process.Start("notepad.exe", """" & PI_Path & """")
        Catch ex As Exception
            ' メモ帳が開けなくてもログは書けている
        End Try
        Return 0
    End Function
#End Region

#Region "内部"
    Private Function P(ByVal PI_Name As String, ByVal PI_Val As Object) As SqlClient.SqlParameter
        ' The parameter's database type is inferred from the runtime type of the value.
        Return New SqlClient.SqlParameter(PI_Name, PI_Val)
    End Function

    Private Function Nz(ByVal PI_Val As Object) As String
        ' Turns DBNull or Nothing into "", so master fields read here are never Nothing.
        Return If(IsDBNull(PI_Val) OrElse PI_Val Is Nothing, "", CStr(PI_Val))
    End Function

    Private Function ErrText(ByVal ex As Exception) As String
        ' Frame 1 is the method that called ErrText, so the message names the function whose Catch
        ' block built it, not ErrText itself.
        Dim st As StackFrame = New StackTrace().GetFrame(1)
        Return ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
    End Function
#End Region

End Module
