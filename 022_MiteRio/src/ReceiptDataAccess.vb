' Loads and saves header-and-detail slips held in D71_NYUKN_HD and D72_NYUKN_BD. It also keeps the
' summary tables R11_URINYUKN, R12_SEIQ and R14_URINYUKNMAE, the DR71/DR72 logs and the
' D16_URI_KESI rows in step with those slips. Reads build SQL from the shared filter m_Joken
' through MakeSqlRead and fold the joined rows into ReceiptHeader values, each with a nested list
' of ReceiptDetail lines. Writes go through WriteFromList or the single-slip
' Insert/Update/DeleteOneDenpyo, which lock the customer master and slip header, write the tables
' in a fixed order, then rebuild the summaries from the stored rows. Every call runs through one
' m_Com01, so a transaction opened by an outer call with PI_CanCommit True covers inner calls made
' with False.
Option Explicit On
Imports System.Text

Public Class ReceiptDataAccess
    ''' <summary>
    ''' Name string kept as a class constant; the constructor's error text spells the same name out
    ''' literally instead of reading this constant.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_D71_Nyk"
    ''' <summary>
    ''' Returned by the lock functions when the stored CNTER no longer equals the counter the caller
    ''' read. Insert/Update/DeleteOneDenpyo and WriteFromList pass it through unchanged, so a screen
    ''' can tell a concurrent edit from other failures.
    ''' </summary>
    Private Const C_NOUPDATE_EXCLUSIVE As Integer = -100      '他端末で更新済み（カウンタ不一致）
    ''' <summary>
    ''' Returned only by Lock_M32_TOKSK, when the customer's confirmed billing date is at or after
    ''' the slip's closing date. Insert/Update/DeleteOneDenpyo do not pass it on: it falls into
    ''' their Case Else, so they return C_ERROR and only PO_ErrMsg explains the refusal.
    ''' </summary>
    Private Const C_SEIQ_KAKUTEI_START_SIME As Integer = -200 '請求確定済みの締日

    ''' <summary>
    ''' The connection wrapper through which every query, statement, BeginTrans, Commit and RollBack
    ''' runs. It is set once by the constructor, so all methods on one instance share whatever
    ''' transaction is open on it.
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' Edit instruction carried by each header and each detail line. WriteFromList chooses insert,
    ''' update or delete from the header's value, and UpdateOneDenpyo chooses the per-line action
    ''' from each detail's value. Skip is the Initialize default, so freshly loaded data changes
    ''' nothing until the caller marks it.
    ''' </summary>
    Public Enum EditKind As Integer
        Del = -1
        Skip = 0
        Add = 1
        Update = 2
    End Enum
    ''' <summary>
    ''' Filter read by MakeSqlRead. A numeric field of 0 or a string field of "" adds no condition,
    ''' so a DATA_NO or FURI_OYA_DATA_NO of 0 cannot itself be searched for. OrderBy, when set, is
    ''' pasted in verbatim as the whole ORDER BY list.
    ''' </summary>
    Public Structure gtypSearch
        Dim DataNo_Fr As Integer
        Dim DataNo_To As Integer
        Dim DenNo_Fr As String
        Dim DenNo_To As String
        Dim FuriOyaDataNo As Integer
        Dim SeqskCd As String
        Dim TokskCd As String
        Dim TanCd As String
        Dim DenYmd_Fr As String
        Dim DenYmd_To As String
        Dim MstSeqskCd As String
        Dim SimeYmd_Fr As String
        Dim Inpman As String
        Dim TotalKin As String
        Dim OrderBy As String
        Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            DenNo_Fr = ""
            DenNo_To = ""
            FuriOyaDataNo = 0
            SeqskCd = ""
            TokskCd = ""
            TanCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            MstSeqskCd = ""
            SimeYmd_Fr = ""
            Inpman = ""
            TotalKin = ""
            OrderBy = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Public search filter shared by every read. GetDenpyoLst uses whatever it holds at call time,
    ''' while GetOneDenpyo and DeleteOneDenpyo reset and overwrite it. A caller must therefore fill
    ''' it again after either of those before listing.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' One slip header as stored in D71_NYUKN_HD, plus display names from the joined masters, with
    ''' its lines in Details. Because this is a structure, assignment copies the fields, but both
    ''' copies point at the same Details list until Initialize or Clone gives one of them a new
    ''' list.
    ''' </summary>
    Structure ReceiptHeader
        Public KAISYA_CD As String                    ' As String(2)  1: 会社コード
        Public DATA_NO As Integer                     ' As Number(8)  2: データNo
        Public SETL_YMD As String                     ' As String(8)  3: 決算用年月日
        Public MON_SIMYMD As String                   ' As String(8)  4: 月締め年月日
        Public DEN_YMD As String                      ' As String(8)  5: 伝票年月日
        Public DEN_NO As Integer                      ' As Number(7)  6: 伝票No
        Public FURI_OYA_DATA_NO As Integer            ' As Number(8)  7: 振替・入金親データNo
        Public SEQSK_CD As String                     ' As String(5)  8: 請求先コード
        Public TOKSK_CD As String                     ' As String(9)  9: 得意先コード
        Public TAN_CD As String                       ' As String(2) 10: 担当コード
        Public BUKA_CD As String                      ' As String(4) 11: 部課コード
        Public JIGYOU_CD As String                    ' As String(2) 12: 事業所コード
        Public SIME_YMD As String                     ' As String(8) 13: 締め年月日
        Public NYUDEN_SYU_FL As FKDef.genmNyuShaDenSyuFl  ' As Number(1) 14: 入出金種別フラグ
        Public TEKI_CD As String                      ' As String(4) 15: 摘要コード
        Public TEKI_NM1 As String                     ' As String(16) 16: 摘要名１(Ｌ)
        Public TEKI_NM2 As String                     ' As String(16) 17: 摘要名２(Ｒ)
        Public GAI_TESURYO As Decimal                 ' As Number(4) 18: 外貨手数料
        Public TUKA_CD As String                      ' As String(3) 19: 通貨コード
        Public RATE As Decimal                        ' As Number(7) 20: レート
        Public CHECK_FL As Integer                    ' As Number(1) 21: チェックフラグ
        Public DENH_FL As Integer                     ' As Number(1) 22: 伝票発行済フラグ
        Public TENSO_FL As FKDef.genmTensoFl          ' As Number(1) 23: 転送時編集済
        Public SEIQ_FL As FKDef.genmSeiqFl            ' As Number(1) 24: 請求書発行済フラグ
        Public IMPORT_FL As FKDef.genmNyuImportFl     ' As Number(1) 25: インポート・登録区分
        ''' <summary>
        ''' Loaded from the table, but the write methods ignore this value. They store instead the
        ''' sum of KIN over detail lines whose DelChk is False. Columns 27–29 (LINE_CNT, MNT_PG_ID,
        ''' MNT_PC_NM) have no field here because they are likewise computed when writing.
        ''' </summary>
        Public TOTAL_KIN As Decimal                   ' As Number(9) 26: 合計金額
                                                      ' As Number(3) 27: 行数
                                                      ' As String(16) 28: ＭＰＧＩＤ
                                                      ' As String(24) 29: パソコン名
        Public TRK_YMD As String                      ' As String(14) 30: 登録年月日
        Public MNT_YMD As String                      ' As String(14) 31: 更新年月日
        Public CHG_YMD As String                      ' As String(14) 32: 変更年月日
        Public INPMAN As String                       ' As String(2) 33: 入力者
        ''' <summary>
        ''' Row version read from D71_NYUKN_HD. It is passed to Lock_D71_NYUKN_HD as the expected
        ''' counter, and the Initialize value -1 switches that comparison off.
        ''' </summary>
        Public CNTER As Integer                       ' As Number(9) 34: カウンタ

        '付加情報
        Public CNTER_Tok As Integer
        ''' <summary>
        ''' Detail lines in query order. SetToStructHd replaces the list through Initialize, and
        ''' GetDenpyoLst relies on that so that each header it stores keeps its own list.
        ''' </summary>
        Public Details As List(Of ReceiptDetail)
        Public KousinSiji As EditKind
        ''' <summary>
        ''' Display values filled from LEFT JOINed masters. ISNULL in the query turns a missing
        ''' master row into an empty string here, and a missing customer row gives CNTER_Tok -1.
        ''' </summary>
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TOKSK_RM As String
        Public NYUKIN_GRP_KBN As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        ''' <summary>
        ''' Highest MEI_SEQ among the loaded detail lines, maintained by SetToStructBd. It is 0
        ''' after Initialize or a headers-only read. Example: lines with MEI_SEQ 1, 3 and 2 leave 3.
        ''' </summary>
        Public Max_MEI_SEQ As Integer

        Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            DEN_NO = 0
            FURI_OYA_DATA_NO = 0
            SEQSK_CD = ""
            TOKSK_CD = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            SIME_YMD = ""
            NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            GAI_TESURYO = 0D
            ' Currency and rate defaults match SetToStructHd, which also turns a blank stored
            ' TUKA_CD into JPY; RATE starts at 1.
            TUKA_CD = "JPY"
            RATE = 1D
            CHECK_FL = 0
            TENSO_FL = FKDef.genmTensoFl.Mi
            SEIQ_FL = FKDef.genmSeiqFl.Mi
            IMPORT_FL = FKDef.genmNyuImportFl.none
            TOTAL_KIN = 0D
            DENH_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' -1 marks a counter that was never read. The lock functions skip their CNTER
            ' comparison when given -1, so a new or hand-built header is never refused for a
            ' counter mismatch.
            CNTER = -1

            ' Same -1 convention for the customer-master counter that is passed to Lock_M32_TOKSK.
            CNTER_Tok = -1
            ' A new list is created rather than the old one cleared, so a copy of this structure
            ' made earlier keeps its own details.
            Details = New List(Of ReceiptDetail)
            Details.Clear()
            KousinSiji = EditKind.Skip
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            NYUKIN_GRP_KBN = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""
            Max_MEI_SEQ = 0
        End Sub

        ''' <summary>
        ''' Returns a copy whose Details holds fresh copies of every line. It also swaps this
        ''' instance's own Details for a second fresh copy, so afterwards neither value shares a
        ''' list with the other or with any earlier copy. ReceiptDetail holds only value fields and
        ''' strings, so copying a line fully separates it. Details must not be Nothing, which
        ''' Initialize guarantees.
        ''' </summary>
        Function Clone() As ReceiptHeader
            Dim objMemberwiseClone As Object
            objMemberwiseClone = MemberwiseClone()

            Dim org As ReceiptHeader = CType(objMemberwiseClone, ReceiptHeader)
            Dim lstBd As New List(Of ReceiptDetail)
            Dim lstCurrBd As New List(Of ReceiptDetail)
            For i As Integer = 0 To Details.Count - 1
                lstBd.Add(Details(i).Clone())
                lstCurrBd.Add(Details(i).Clone())
            Next
            ' When Clone is called on a variable, this assignment changes that variable, because a
            ' structure method works on the instance itself. The caller's header therefore ends up
            ' holding lstBd.
            Details = lstBd
            org.Details = lstCurrBd

            Return org
        End Function
    End Structure

    ''' <summary>
    ''' One detail line of D72_NYUKN_BD plus master display names. DelChk only affects the header's
    ''' computed TOTAL_KIN and LINE_CNT. Whether a line is inserted, updated or deleted follows
    ''' KousinSiji alone.
    ''' </summary>
    Structure ReceiptDetail
        Public DelChk As Boolean
        Public MEI_SEQ As Integer                     ' As Number(3)  3: 明細SEQ
        Public LINE_NO As Integer                     ' As Number(3)  4: 行No
        Public DENKU_CD As String                     ' As String(2)  5: 伝区コード
        Public KIN As Decimal                         ' As Number(9)  6: 金額
        Public ZEIOFF As Decimal                      ' As Number(9)  7: 税抜金額
        Public ZEI As Decimal                         ' As Number(9)  8: 消費税額
        Public KAZEI_CD As String                     ' As String(2)  9: 課税区分コード
        Public ZEIRIT As Integer                      ' As Number(3) 10: 税率
        Public TEG_NO As String                       ' As String(10) 11: 手形No
        Public FUR_YMD As String                      ' As String(8) 12: 振出年月日
        Public TEG_YMD As String                      ' As String(8) 13: 手形期日
        Public KOZA_CD As String                      ' As String(3) 14: 口座コード
        Public BIKOU As String                        ' As String(50) 15: 備考
        Public SIRSK_CD As String                     ' As String(8) 16: 仕出先コード
        Public CHECK_MK As Integer                    ' As Number(1) 17: チェックマーク
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Loaded from the Bd_CNTER alias. Update_D72_NYUKN_BD does not compare it; it only adds 1
        ''' to the stored counter.
        ''' </summary>
        Public CNTER As Integer

        '付加情報
        Public KousinSiji As EditKind
        Public DENKU_RM As String
        Public KAZEI_RM As String
        Public KOZA_NM As String
        Public KOZA_SYU As FKDef.genmKozaSyu
        Public SIRSK_RM As String

        Sub Initialize()
            DelChk = False
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            KIN = 0D
            ZEIOFF = 0D
            ZEI = 0D
            KAZEI_CD = ""
            ZEIRIT = 0
            TEG_NO = ""
            FUR_YMD = ""
            TEG_YMD = ""
            KOZA_CD = ""
            BIKOU = ""
            SIRSK_CD = ""
            CHECK_MK = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1

            KousinSiji = EditKind.Skip
            DENKU_RM = ""
            KAZEI_RM = ""
            KOZA_NM = ""
            KOZA_SYU = 0
            SIRSK_RM = ""
        End Sub

        ''' <summary>
        ''' Boxes a copy of the structure and casts it back. All fields are value types or immutable
        ''' strings, so the result is independent of the source.
        ''' </summary>
        Function Clone() As ReceiptDetail
            Dim obj As Object
            obj = MemberwiseClone()
            If (obj Is Nothing) Then
                Return Nothing
            Else
                Return CType(obj, ReceiptDetail)
            End If
        End Function
    End Structure
    '
    Sub New(ByRef PI_Com01 As Com01)
        ' Refuses a missing connection at construction, so every later method can use m_Com01
        ' without checking it. m_Joken starts empty, meaning no filter.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D71_Nyk初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub

    ''' <summary>
    ''' Loads one slip by DATA_NO into PO_Struct. The first joined row fills the header and, unless
    ''' PI_GetHdOnly, every row adds one detail line. Returns C_OK on success, 15 when
    ''' ExecuteAdapter reports Inv (with PO_ErrMsg left empty), and C_ERROR otherwise. Because it
    ''' overwrites m_Joken, any filter a caller set earlier is gone afterwards.
    ''' </summary>
    Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                          ByRef PO_Struct As ReceiptHeader,
                          ByRef PO_ErrMsg As String,
                          Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        ' The result starts as C_ERROR, so every Exit Function before the final assignment reports
        ' failure unless a branch has already set another code. The same pattern runs through
        ' every method of this class.
        GetOneDenpyo = C_ERROR

        Dim mocom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim DsDenpyo As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            '検索条件用Structに必要なValueをセット
            With m_Joken
                ' Initialize comes first so no leftover condition from an earlier search narrows
                ' this lookup. Setting both bounds to PI_DataNo turns the range into an exact
                ' match.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            'SQL作成
            wkSql = MakeSqlRead(PI_GetHdOnly)

            'SQL発行
            DsDenpyo = New DataSet
            mocom01Err = m_Com01.ExecuteAdapter(wkSql, DsDenpyo, "")
            If mocom01Err <> Com01Def.Com01Err.Ok Then
                If mocom01Err = Com01Def.Com01Err.Inv Then
                    GetOneDenpyo = 15
                Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                End If
                Exit Function
            End If
            ' If the table comes back empty, Rows(0) throws; the Catch then puts the exception
            ' text in PO_ErrMsg and the result stays C_ERROR.
            Dim dtTmp As DataTable = DsDenpyo.Tables(0)
            Dim drTmp As DataRow = dtTmp.Rows(0)
            ' SetToStructHd re-initializes PO_Struct, so whatever the caller passed in is
            ' discarded, including its Details list and Max_MEI_SEQ.
            SetToStructHd(drTmp, PO_Struct)
            If Not PI_GetHdOnly Then
                For i As Integer = 0 To dtTmp.Rows.Count - 1
                    drTmp = dtTmp.Rows(i)
                    SetToStructBd(drTmp, PO_Struct)
                Next
            End If
            dtTmp = Nothing

            GetOneDenpyo = C_OK
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message adds the declaring
            ' class and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            ' Failures while disposing the dataset are swallowed, so they cannot replace the real
            ' result or message set above.
            Try
                If DsDenpyo IsNot Nothing Then
                    DsDenpyo.Dispose()
                    DsDenpyo = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Fills PO_DataList with every slip matching the current m_Joken: one ReceiptHeader per
    ''' DATA_NO, with its details unless PI_GetHdOnly. Rows arrive one per detail line, and
    ''' consecutive rows with the same DATA_NO are folded into one header. The query's order must
    ''' therefore keep each DATA_NO's rows together, as the default ORDER BY does. A Nothing list is
    ''' refused with C_ERROR; Inv from ExecuteAdapter returns 15.
    ''' </summary>
    Function GetDenpyoLst(ByRef PO_DataList As List(Of ReceiptHeader), _
                          ByRef PO_ErrMsg As String, _
                         Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        GetDenpyoLst = C_ERROR

        Dim mocom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim DsDenpyo As DataSet = Nothing
        Dim patData As New ReceiptHeader
        Try
            PO_ErrMsg = ""
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "入金データを設定するリストがNothingです"
                Exit Function
            End If
            ' The list is cleared before the query runs. If a later step throws, the list keeps
            ' only the headers added so far, or stays empty.
            PO_DataList.Clear()

            'SQL作成
            wkSql = MakeSqlRead(PI_GetHdOnly)

            'SQL発行
            DsDenpyo = New DataSet
            mocom01Err = m_Com01.ExecuteAdapter(wkSql, DsDenpyo, "")
            If mocom01Err <> Com01Def.Com01Err.Ok Then
                If mocom01Err = Com01Def.Com01Err.Inv Then
                    GetDenpyoLst = 15
                Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                End If
                Exit Function
            End If
            Dim dtTmp As DataTable = DsDenpyo.Tables(0)
            ' The first row seeds patData so the loop's DATA_NO comparison has a starting value.
            ' An empty result throws here and ends in the Catch.
            Dim drTmp As DataRow = dtTmp.Rows(0)
            SetToStructHd(drTmp, patData)
            For i As Integer = 0 To dtTmp.Rows.Count - 1
                ' Trace for rows with DATA_NO 5, 5, 7: rows 1–2 add two details to header 5. At
                ' row 3 the number changes, so header 5 goes into the list and patData is refilled
                ' for 7, which then takes row 3's detail. The Add after the loop stores header 7.
                If CType(dtTmp.Rows(i).Item("DATA_NO"), Integer) <> patData.DATA_NO Then
                    ' Add stores a copy of the structure. SetToStructHd then gives patData a new
                    ' Details list through Initialize, so the stored header keeps its own lines
                    ' untouched.
                    PO_DataList.Add(patData)
                    drTmp = dtTmp.Rows(i)
                    SetToStructHd(drTmp, patData)
                End If
                If Not PI_GetHdOnly Then
                    drTmp = dtTmp.Rows(i)
                    SetToStructBd(drTmp, patData)
                End If
            Next
            ' The last header is never added inside the loop, because no later row changes the
            ' number.
            PO_DataList.Add(patData)
            dtTmp = Nothing

            GetDenpyoLst = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            Try
                If DsDenpyo IsNot Nothing Then
                    DsDenpyo.Dispose()
                    DsDenpyo = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Builds the read query from m_Joken and PI_GetHdOnly. Header columns and the customer, staff
    ''' and office lookups are always selected. Detail columns, their lookups and the LEFT JOIN to
    ''' D72_NYUKN_BD are added only when details are wanted, giving one row per detail line instead
    ''' of one per header. Every join and the WHERE use the session company FK01.gstrKaiCd.
    ''' </summary>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String
        Dim sb As New StringBuilder()

        'SELECT
        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine(" NH.KAISYA_CD, ")
        sb.AppendLine(" NH.DATA_NO, ")
        sb.AppendLine(" NH.SETL_YMD, ")
        sb.AppendLine(" NH.MON_SIMYMD, ")
        sb.AppendLine(" NH.DEN_YMD, ")
        sb.AppendLine(" NH.DEN_NO, ")
        sb.AppendLine(" NH.FURI_OYA_DATA_NO, ")
        sb.AppendLine(" NH.SEQSK_CD, ")
        sb.AppendLine(" NH.TOKSK_CD, ")
        sb.AppendLine(" NH.TAN_CD, ")
        sb.AppendLine(" NH.BUKA_CD, ")
        sb.AppendLine(" NH.JIGYOU_CD, ")
        sb.AppendLine(" NH.SIME_YMD, ")
        sb.AppendLine(" NH.NYUDEN_SYU_FL, ")
        sb.AppendLine(" NH.TEKI_CD, ")
        sb.AppendLine(" NH.TEKI_NM1, ")
        sb.AppendLine(" NH.TEKI_NM2, ")
        sb.AppendLine(" NH.GAI_TESURYO, ")
        sb.AppendLine(" NH.TUKA_CD, ")
        sb.AppendLine(" NH.RATE, ")
        sb.AppendLine(" NH.CHECK_FL, ")
        sb.AppendLine(" NH.DENH_FL, ")
        sb.AppendLine(" NH.TENSO_FL, ")
        sb.AppendLine(" NH.SEIQ_FL, ")
        sb.AppendLine(" NH.IMPORT_FL, ")
        sb.AppendLine(" NH.TOTAL_KIN, ")
        sb.AppendLine(" NH.TRK_YMD, ")
        sb.AppendLine(" NH.MNT_YMD, ")
        sb.AppendLine(" NH.CHG_YMD, ")
        sb.AppendLine(" NH.INPMAN, ")
        sb.AppendLine(" NH.CNTER, ")

        ' Each appended detail column ends with a comma, because INPMAN_RM, the last column of the
        ' always-present block below, closes the select list.
        If Not PI_GetHdOnly Then
            sb.AppendLine(" NB.MEI_SEQ, ")
            sb.AppendLine(" NB.LINE_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NB.KIN, ")
            sb.AppendLine(" NB.ZEIOFF, ")
            sb.AppendLine(" NB.ZEI, ")
            sb.AppendLine(" NB.KAZEI_CD, ")
            sb.AppendLine(" NB.ZEIRIT, ")
            sb.AppendLine(" NB.TEG_NO, ")
            sb.AppendLine(" NB.FUR_YMD, ")
            sb.AppendLine(" NB.TEG_YMD, ")
            sb.AppendLine(" NB.KOZA_CD, ")
            sb.AppendLine(" NB.BIKOU, ")
            sb.AppendLine(" NB.SIRSK_CD, ")
            sb.AppendLine(" NB.CHECK_MK, ")
            ' Detail audit columns carry a Bd_ prefix because the header's columns of the same
            ' names are selected first. SetToStructBd reads them by these aliases.
            sb.AppendLine(" NB.TRK_YMD AS Bd_TRK_YMD, ")
            sb.AppendLine(" NB.MNT_YMD AS Bd_MNT_YMD, ")
            sb.AppendLine(" NB.CHG_YMD AS Bd_CHG_YMD, ")
            sb.AppendLine(" NB.INPMAN AS Bd_INPMAN, ")
            sb.AppendLine(" NB.CNTER AS Bd_CNTER, ")

            ' ISNULL supplies a default for lines whose code has no master row, so SetToStructBd
            ' can cast without DBNull checks; KOZA_SYU defaults to 0.
            sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            sb.AppendLine(" ISNULL(KZH.KAZEI_RM, '') AS KAZEI_RM, ")
            sb.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            sb.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
            sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        End If
        sb.AppendLine(" ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, ")
        sb.AppendLine(" ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, ")
        sb.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        sb.AppendLine(" ISNULL(TK.NYUKIN_GRP_KBN, '') AS NYUKIN_GRP_KBN, ")
        ' A missing customer master yields -1, which later tells Lock_M32_TOKSK to skip its
        ' counter comparison for this slip.
        sb.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")
        sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")
        'FROM
        sb.AppendLine("FROM ")
        sb.AppendLine(" D71_NYUKN_HD AS NH ")
        If Not PI_GetHdOnly Then
            ' LEFT JOIN keeps a header in the result even when no detail row matches it.
            sb.AppendLine(" LEFT JOIN D72_NYUKN_BD AS NB ON ")
            sb.AppendLine("   NB.DATA_NO = NH.DATA_NO AND ")
            sb.AppendLine("   NB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("   DK.DENKU_CD = NB.DENKU_CD AND ")
            sb.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            sb.AppendLine("   KZ.KOZA_CD = NB.KOZA_CD AND ")
            sb.AppendLine("   KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            sb.AppendLine("   SR.SIRSK_CD = NB.SIRSK_CD AND ")
            sb.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZH ON ")
            sb.AppendLine("  (NB.KAZEI_CD = KZH.KAZEI ) ")
        End If
        sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sb.AppendLine("   TK.TOKSK_CD = NH.TOKSK_CD AND ")
        sb.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sb.AppendLine("   TN.TAN_CD = NH.TAN_CD AND ")
        sb.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sb.AppendLine("   JG.JIGYOU_CD = NH.JIGYOU_CD AND ")
        sb.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' M29_TANTO is joined twice under two aliases: TN for the slip's TAN_CD and M29_INP for
        ' its INPMAN, which gives TAN_RM and INPMAN_RM.
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        sb.AppendLine("   M29_INP.TAN_CD = NH.INPMAN AND ")
        sb.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        'WHERE
        sb.AppendLine("WHERE ")
        ' Every optional condition ends with AND, and the mandatory company condition after this
        ' block closes the chain. Any mix of conditions, including none, therefore yields a valid
        ' WHERE.
        With m_Joken
            'データNo(Fr)
            If .DataNo_Fr <> 0 Then
                sb.AppendLine(" NH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            'データNo(To)
            If .DataNo_To <> 0 Then
                sb.AppendLine(" NH.DATA_NO <= " & .DataNo_To & " AND ")
            End If
            '伝票No(Fr)
            If .DenNo_Fr <> "" Then
                ' A numeric DenNo_Fr is compared as an integer; any other text is quoted through
                ' Com06_ForSql and compared as text. DenNo_To below follows the same rule.
                If IsNumeric(.DenNo_Fr) Then
                    sb.AppendLine(" NH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    sb.AppendLine(" NH.DEN_NO >= '" & Com06.Com06_ForSql(.DenNo_Fr, False) & "' AND ")
                End If
            End If
            '伝票No(To)
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) Then
                    sb.AppendLine(" NH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    sb.AppendLine(" NH.DEN_NO <= '" & Com06.Com06_ForSql(.DenNo_To, False) & "' AND ")
                End If
            End If
            '振替・入金親データNo
            If .FuriOyaDataNo <> 0 Then
                ' DeleteOneDenpyo sets this to find slips whose FURI_OYA_DATA_NO points at the
                ' slip being deleted.
                sb.AppendLine(" NH.FURI_OYA_DATA_NO = " & .FuriOyaDataNo & " AND ")
            End If
            '請求先コード
            If .SeqskCd <> "" Then
                sb.AppendLine(" NH.SEQSK_CD = '" & Com06.Com06_ForSql(.SeqskCd, False) & "' AND ")
            End If
            '得意先コード
            If .TokskCd <> "" Then
                sb.AppendLine(" NH.TOKSK_CD = '" & Com06.Com06_ForSql(.TokskCd, False) & "' AND ")
            End If
            '担当コード
            If .TanCd <> "" Then
                sb.AppendLine(" NH.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            '伝票年月日(FR)
            If .DenYmd_Fr <> "" Then
                sb.AppendLine(" NH.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If
            '伝票年月日(To)
            If .DenYmd_To <> "" Then
                sb.AppendLine(" NH.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If
            'マスタ請求先コード
            If .MstSeqskCd <> "" Then
                ' Filters on the customer master's SEQSK_CD (alias TK), not on the slip's own
                ' SEQSK_CD that SeqskCd checks. The two filters can select different slips when
                ' the slip and its master disagree.
                sb.AppendLine(" TK.SEQSK_CD = '" & Com06.Com06_ForSql(.MstSeqskCd, False) & "' AND ")
            End If
            '締め年月日(FR)
            If .SimeYmd_Fr <> "" Then
                ' Only a lower bound exists for the closing date. The value passes through
                ' Com06_DDto99 before the comparison.
                sb.AppendLine(" NH.SIME_YMD >= '" & Com06.Com06_ForSql(Com06.Com06_DDto99(.SimeYmd_Fr), False) & "' AND ")
            End If
            '入力者
            If .Inpman <> "" Then
                sb.AppendLine(" NH.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            '合計金額
            If .TotalKin <> "" Then
                ' CDec turns the text into a number. A TotalKin that is not numeric throws here,
                ' and the calling read fails in its Catch.
                sb.AppendLine(" NH.TOTAL_KIN = " & CDec(.TotalKin) & " AND ")
            End If
        End With
        '会社コード(※必ず記述する）
        sb.AppendLine(" NH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        'ORDER BY
        sb.AppendLine("ORDER BY ")
        With m_Joken
            ' The default order, DATA_NO then LINE_NO, is what GetDenpyoLst's grouping needs. A
            ' caller-supplied OrderBy replaces it verbatim and must still keep the rows of one
            ' DATA_NO together.
            If .OrderBy = "" Then
                sb.AppendLine(" NH.DATA_NO ASC ") '伝票No
                If Not PI_GetHdOnly Then
                    sb.AppendLine(" , NB.LINE_NO ASC ")
                End If
            Else
                sb.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Copies one joined row into PO_Struct after re-initializing it, which also clears Details and
    ''' resets Max_MEI_SEQ. Codes and names are trimmed. The three audit columns are read as dates
    ''' and formatted with the invariant culture as yyyy/MM/dd HH:mm:ss, so the text does not depend
    ''' on the machine's regional settings.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As ReceiptHeader)
        PO_Struct.Initialize()
        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim()
        PO_Struct.DATA_NO = CType(PI_dr.Item("DATA_NO"), Integer)
        PO_Struct.SETL_YMD = CType(PI_dr.Item("SETL_YMD"), String).Trim()
        PO_Struct.MON_SIMYMD = CType(PI_dr.Item("MON_SIMYMD"), String).Trim()
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim()
        PO_Struct.DEN_NO = CType(PI_dr.Item("DEN_NO"), Integer)
        PO_Struct.FURI_OYA_DATA_NO = CType(PI_dr.Item("FURI_OYA_DATA_NO"), Integer)
        PO_Struct.SEQSK_CD = CType(PI_dr.Item("SEQSK_CD"), String).Trim()
        PO_Struct.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim()
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim()
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim()
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim()
        PO_Struct.SIME_YMD = CType(PI_dr.Item("SIME_YMD"), String).Trim()
        PO_Struct.NYUDEN_SYU_FL = CType(PI_dr.Item("NYUDEN_SYU_FL"), FKDef.genmNyuShaDenSyuFl)
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim()
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim()
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim()
        PO_Struct.GAI_TESURYO = CType(PI_dr.Item("GAI_TESURYO"), Decimal)
        PO_Struct.TUKA_CD = CType(PI_dr.Item("TUKA_CD"), String).Trim()
        ' A blank currency code is read back as JPY, the same default Initialize uses.
        If PO_Struct.TUKA_CD = "" Then
            PO_Struct.TUKA_CD = "JPY"
        End If
        PO_Struct.RATE = CType(PI_dr.Item("RATE"), Decimal)
        PO_Struct.CHECK_FL = CType(PI_dr.Item("CHECK_FL"), Integer)
        PO_Struct.DENH_FL = CType(PI_dr.Item("DENH_FL"), Integer)
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), FKDef.genmTensoFl)
        PO_Struct.SEIQ_FL = CType(PI_dr.Item("SEIQ_FL"), FKDef.genmSeiqFl)
        PO_Struct.IMPORT_FL = CType(PI_dr.Item("IMPORT_FL"), FKDef.genmNyuImportFl)
        PO_Struct.TOTAL_KIN = CType(PI_dr.Item("TOTAL_KIN"), Decimal)
        PO_Struct.TRK_YMD = CType(PI_dr.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr.Item("CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim()
        PO_Struct.CNTER = CType(PI_dr.Item("CNTER"), Integer)
        PO_Struct.CNTER_Tok = CType(PI_dr.Item("CNTER_Tok"), Integer)
        PO_Struct.TOKSK_NM1 = CType(PI_dr.Item("TOKSK_NM1"), String).Trim()
        PO_Struct.TOKSK_NM2 = CType(PI_dr.Item("TOKSK_NM2"), String).Trim()
        PO_Struct.TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim()
        PO_Struct.NYUKIN_GRP_KBN = CType(PI_dr.Item("NYUKIN_GRP_KBN"), String).Trim()
        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim()
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim()
        PO_Struct.INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim()
    End Sub

    ''' <summary>
    ''' Builds one ReceiptDetail from a joined row and appends it to PO_Struct.Details, raising
    ''' Max_MEI_SEQ when needed. It must run after SetToStructHd for the same header, since that
    ''' call creates the list this one appends to.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As ReceiptHeader)
        Dim patBd As ReceiptDetail
        patBd = New ReceiptDetail
        patBd.Initialize()
        patBd.MEI_SEQ = CType(PI_dr.Item("MEI_SEQ"), Integer)
        patBd.LINE_NO = CType(PI_dr.Item("LINE_NO"), Integer)
        patBd.DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim()
        patBd.KIN = CType(PI_dr.Item("KIN"), Decimal)
        patBd.ZEIOFF = CType(PI_dr.Item("ZEIOFF"), Decimal)
        patBd.ZEI = CType(PI_dr.Item("ZEI"), Decimal)
        patBd.KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim()
        patBd.ZEIRIT = CType(PI_dr.Item("ZEIRIT"), Integer)
        patBd.TEG_NO = CType(PI_dr.Item("TEG_NO"), String).Trim()
        patBd.FUR_YMD = CType(PI_dr.Item("FUR_YMD"), String).Trim()
        patBd.TEG_YMD = CType(PI_dr.Item("TEG_YMD"), String).Trim()
        patBd.KOZA_CD = CType(PI_dr.Item("KOZA_CD"), String).Trim()
        ' BIKOU is the one text column kept untrimmed, so its stored trailing spaces come back as
        ' they are and are written back the same way.
        patBd.BIKOU = CType(PI_dr.Item("BIKOU"), String)
        patBd.SIRSK_CD = CType(PI_dr.Item("SIRSK_CD"), String).Trim()
        patBd.CHECK_MK = CType(PI_dr.Item("CHECK_MK"), Integer)
        patBd.TRK_YMD = CType(PI_dr.Item("Bd_TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        patBd.MNT_YMD = CType(PI_dr.Item("Bd_MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        patBd.CHG_YMD = CType(PI_dr.Item("Bd_CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        patBd.INPMAN = CType(PI_dr.Item("Bd_INPMAN"), String).Trim()
        patBd.CNTER = CType(PI_dr.Item("Bd_CNTER"), Integer)

        patBd.DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim()
        patBd.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim()
        patBd.KOZA_NM = CType(PI_dr.Item("KOZA_NM"), String).Trim()
        patBd.KOZA_SYU = CType(PI_dr.Item("KOZA_SYU"), FKDef.genmKozaSyu)
        patBd.SIRSK_RM = CType(PI_dr.Item("SIRSK_RM"), String).Trim()

        If PO_Struct.Max_MEI_SEQ < patBd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = patBd.MEI_SEQ
        End If
        PO_Struct.Details.Add(patBd)
    End Sub

    ''' <summary>
    ''' Applies each header's KousinSiji in list order, inside one transaction when PI_CanCommit is
    ''' True. Add goes to InsertOneDenpyo, Update to UpdateOneDenpyo, Del to DeleteOneDenpyo, and
    ''' Skip does nothing. Inner calls get PI_CanCommit False so they join this transaction. The
    ''' first failure stops the loop and Finally rolls back; a Nothing or empty list returns C_OK at
    ''' once.
    ''' </summary>
    Function WriteFromList(ByRef PI_HdList As List(Of ReceiptHeader), _
                           ByVal PI_MntYmd As String, _
                           ByVal PI_CanCommit As Boolean, _
                           ByRef PO_ErrMsg As String, _
                           ByRef PO_SaiWrnMsg As String) As Integer
        WriteFromList = C_ERROR

        Dim iRetCode As Integer
        Dim BlnTrans As Boolean = False
        Try
            PO_ErrMsg = ""
            If PI_HdList Is Nothing Then
                WriteFromList = C_OK
                Exit Function
            End If
            If PI_HdList.Count = 0 Then
                WriteFromList = C_OK
                Exit Function
            End If
            ' With PI_CanCommit False no transaction is opened or ended here; the caller owns it
            ' and must commit or roll back itself.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                BlnTrans = True
            End If
            '
            For i As Integer = 0 To PI_HdList.Count - 1

                Select Case PI_HdList(i).KousinSiji
                    Case EditKind.Add
                        ' InsertOneDenpyo clears PO_SaiWrnMsg on entry, so after several Add
                        ' entries only the last insert's numbering warning remains.
                        iRetCode = InsertOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)
                        ' Any nonzero code ends the loop. For Add the code is not copied into the
                        ' result, so even -100 or -150 from the insert reaches the caller as
                        ' C_ERROR, with PO_ErrMsg describing it.
                        If iRetCode Then
                            Exit Function
                        End If
                    Case EditKind.Update
                        iRetCode = UpdateOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case iRetCode
                            ' Counter mismatch (-100) and missing row (-150) are passed through so
                            ' the caller can tell them apart; any other non-OK code leaves
                            ' C_ERROR.
                            Case C_NOUPDATE_EXCLUSIVE, -150
                                WriteFromList = iRetCode
                                Exit Function
                            Case C_OK
                                'NOP
                            Case Else
                                Exit Function
                        End Select

                    Case EditKind.Del
                        iRetCode = DeleteOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case iRetCode
                            Case C_NOUPDATE_EXCLUSIVE, -150
                                WriteFromList = iRetCode
                                Exit Function
                            Case C_OK
                                'NOP
                            Case Else
                                Exit Function
                        End Select
                End Select
            Next

            If PI_CanCommit Then
                ' The commit happens only after every entry succeeded. Clearing BlnTrans keeps
                ' Finally from rolling back the committed work.
                m_Com01.Commit()
                BlnTrans = False
            End If

            WriteFromList = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            ' Finally runs on success, early exit and exception alike. A transaction still marked
            ' open means something stopped the loop, so everything this call wrote is rolled back.
            If PI_CanCommit Then
                If BlnTrans Then
                    m_Com01.RollBack()
                    BlnTrans = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Stores a new slip. It checks DEN_YMD against the allowed input range, takes new numbers,
    ''' locks and checks the customer master, and flags the billing group. It then inserts the
    ''' header and Add-marked lines, builds the three summaries from the stored rows and, when
    ''' history is on, logs them. DATA_NO, and DEN_NO unless numbers are entered by hand, are
    ''' written back into the ByRef PI_HdStruct. PO_SaiWrnMsg warns when the number range is nearly
    ''' used up.
    ''' </summary>
    Function InsertOneDenpyo(ByRef PI_HdStruct As ReceiptHeader, _
                             ByVal PI_MntYmd As String, _
                             ByVal PI_CanCommit As Boolean, _
                             ByRef PO_ErrMsg As String, _
                             ByRef PO_SaiWrnMsg As String) As Integer
        InsertOneDenpyo = C_ERROR
        Dim iRetCode As Integer
        Dim typSaiban As FK01.typSaiban

        Dim BlnTrans As Boolean = False
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' The limits and DEN_YMD are compared as strings, which orders them correctly only
            ' while both use the same fixed-width digit format. A blank limit means no bound on
            ' that side.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            ' The transaction opens after the date checks, so a refused date never starts one.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                BlnTrans = True
            End If

            '採番
            iRetCode = FK01.FK01_GetSaiban(True, "6", PI_HdStruct.DEN_YMD, typSaiban.SAIBANHOU, typSaiban.DATA_NO, typSaiban.DEN_NO, PO_ErrMsg, typSaiban.MIN_NO, typSaiban.MAX_NO)
            If iRetCode <> 0 Then
                Exit Function
            End If
            PI_HdStruct.DATA_NO = typSaiban.DATA_NO
            ' When the numbering method is Nyuryoku, the caller's DEN_NO is kept; otherwise the
            ' issued DEN_NO replaces it.
            If typSaiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = typSaiban.DEN_NO
            End If

            '得意先マスタ
            iRetCode = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            Select Case iRetCode
                Case C_NOUPDATE_EXCLUSIVE, -150
                    InsertOneDenpyo = iRetCode
                    Exit Function
                Case C_OK
                    'NOP
                Case Else
                    Exit Function
            End Select

            'UPDATE得意先マスタ(シメ後変更フラグセット)
            iRetCode = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '入金データヘッダー追加
            iRetCode = Insert_D71_NYUKN_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '入金データボディー追加
            '-----------------------------------------------
            For i As Integer = 0 To PI_HdStruct.Details.Count - 1
                ' Only lines marked Add are inserted; lines marked Skip, Update or Del are ignored
                ' for a new slip.
                Select Case PI_HdStruct.Details(i).KousinSiji
                    Case EditKind.Add
                        iRetCode = Insert_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Details(i), PI_MntYmd, PO_ErrMsg)
                        If iRetCode Then
                            Exit Function
                        End If
                End Select
            Next

            '売上入金累計追加
            iRetCode = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '請求累計追加
            iRetCode = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '前受累計追加
            iRetCode = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '履歴追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRetCode = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
                iRetCode = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                BlnTrans = False
            End If

            ' The warning is computed after the commit, and only when MAX_NO is nonzero. It fires
            ' when fewer than 50000 numbers remain. Example: MAX_NO 100000 and DATA_NO 60000 leave
            ' 40000, shown as 40,000, so PO_SaiWrnMsg is filled while the insert still returns
            ' C_OK.
            If typSaiban.MAX_NO <> 0 Then
                If typSaiban.MAX_NO - typSaiban.DATA_NO < 50000 Then
                    '*** 警告 ***
                    '伝票分類＝入金のデータNoが、
                    'あと 残り件数 件で採番範囲の上限に達します。
                    PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf _
                                   & "伝票分類＝入金のデータNoが、" & vbCrLf _
                                   & "あと " & Format(typSaiban.MAX_NO - typSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf _
                                   & vbCrLf _
                                   & "システム担当者に連絡して下さい。"
                End If
            End If

            InsertOneDenpyo = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            If PI_CanCommit Then
                If BlnTrans Then
                    m_Com01.RollBack()
                    BlnTrans = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing slip. After the date check it locks the customer and header rows,
    ''' verifies both counters and updates the header. It then deletes this slip's summary rows,
    ''' applies each line's KousinSiji, rebuilds the summaries from the resulting rows and writes
    ''' Update history. Returns C_OK, -100 or -150 from a lock, or C_ERROR for anything else,
    ''' including the billing-confirmation refusal.
    ''' </summary>
    Function UpdateOneDenpyo(ByRef PI_HdStruct As ReceiptHeader, ByVal PI_MntYmd As String, _
                             ByVal PI_CanCommit As Boolean, _
                             ByRef PO_ErrMsg As String) As Integer
        UpdateOneDenpyo = C_ERROR

        Dim iRetCode As Integer

        Dim BlnTrans As Boolean = False
        Try
            PO_ErrMsg = ""

            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                BlnTrans = True
            End If

            '得意先マスタ
            iRetCode = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            Select Case iRetCode
                Case C_NOUPDATE_EXCLUSIVE, -150
                    UpdateOneDenpyo = iRetCode
                    Exit Function
                Case C_OK
                    'NOP
                Case Else
                    Exit Function
            End Select

            ' Optimistic check on the slip itself: PI_HdStruct.CNTER must equal the stored
            ' counter, or the lock returns -100; -1 skips the check. Update_D71_NYUKN_HD later
            ' adds 1, so a second save from the same stale copy is refused.
            iRetCode = Lock_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            Select Case iRetCode
                Case C_NOUPDATE_EXCLUSIVE, -150
                    UpdateOneDenpyo = iRetCode
                    Exit Function
                Case C_OK
                    'NOP
                Case Else
                    Exit Function
            End Select

            'UPDATE得意先マスタ(シメ後変更フラグセット)
            iRetCode = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '入金データヘッダー
            iRetCode = Update_D71_NYUKN_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '売上入金累計削除
            iRetCode = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '請求累計削除
            iRetCode = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '前受累計削除
            iRetCode = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '入金データボディー更新
            '-----------------------------------------------
            For i As Integer = 0 To PI_HdStruct.Details.Count - 1
                ' Lines are handled one by one in list order. Del removes that single MEI_SEQ,
                ' Update rewrites it by DATA_NO and MEI_SEQ, Add inserts it, and Skip lines stay
                ' as stored.
                Select Case PI_HdStruct.Details(i).KousinSiji
                    Case EditKind.Add
                        iRetCode = Insert_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Details(i), PI_MntYmd, PO_ErrMsg)
                        If iRetCode Then
                            Exit Function
                        End If
                    Case EditKind.Update
                        iRetCode = Update_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Details(i), PI_MntYmd, PO_ErrMsg)
                        If iRetCode Then
                            Exit Function
                        End If
                    Case EditKind.Del
                        iRetCode = Delete_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Details(i).MEI_SEQ)
                        If iRetCode Then
                            Exit Function
                        End If
                End Select
            Next

            '売上入金累計追加
            iRetCode = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '請求累計追加
            iRetCode = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '前受累計追加
            iRetCode = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '履歴追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRetCode = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
                iRetCode = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                BlnTrans = False
            End If

            UpdateOneDenpyo = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            If PI_CanCommit Then
                If BlnTrans Then
                    m_Com01.RollBack()
                    BlnTrans = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Removes a slip and everything derived from it. After the date check and both locks, it logs
    ''' the rows, flags the billing group, and deletes header, all lines, the three summaries and
    ''' this receipt's D16_URI_KESI rows. It then finds every slip whose FURI_OYA_DATA_NO names this
    ''' one and deletes each by calling itself. Children run with PI_CanCommit False, so the whole
    ''' chain commits or rolls back together.
    ''' </summary>
    Function DeleteOneDenpyo(ByRef PI_HdStruct As ReceiptHeader, _
                             ByVal PI_MntYmd As String, _
                             ByVal PI_CanCommit As Boolean, _
                             ByRef PO_ErrMsg As String) As Integer
        DeleteOneDenpyo = C_ERROR

        Dim iRetCode As Integer

        Dim BlnTrans As Boolean = False
        Try
            PO_ErrMsg = ""

            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                BlnTrans = True
            End If

            '得意先マスタ
            iRetCode = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            Select Case iRetCode
                Case C_NOUPDATE_EXCLUSIVE, -150
                    DeleteOneDenpyo = iRetCode
                    Exit Function
                Case C_OK
                    'NOP
                Case Else
                    Exit Function
            End Select

            ' The slip counter is checked before any delete, so a copy read before another
            ' terminal's change is refused with -100.
            iRetCode = Lock_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            Select Case iRetCode
                Case C_NOUPDATE_EXCLUSIVE, -150
                    DeleteOneDenpyo = iRetCode
                    Exit Function
                Case C_OK
                    'NOP
                Case Else
                    Exit Function
            End Select

            '履歴追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRetCode = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
                iRetCode = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
            End If

            'UPDATE得意先マスタ(シメ後変更フラグセット)
            iRetCode = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '入金データヘッダー
            iRetCode = Delete_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '入金データボディー
            iRetCode = Delete_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '売上入金累計処理
            iRetCode = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '請求累計処理
            iRetCode = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '前受累計処理
            iRetCode = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '消込履歴(D16_URI_KESI)を入金データNoで削除
            iRetCode = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If iRetCode Then
                Exit Function
            End If

            '対象の入金を振替・入金親データNoとして参照している入金も削除する
            m_Joken.Initialize()
            m_Joken.FuriOyaDataNo = PI_HdStruct.DATA_NO    '検索条件：振替・入金親データNo
            Dim iListCnt As Integer
            Dim lstGrpMem As New List(Of ReceiptHeader)
            ' Only headers are read for the children. Each child's CNTER and CNTER_Tok come from
            ' this fresh read, so their lock checks compare against current values.
            iListCnt = GetDenpyoLst(lstGrpMem, PO_ErrMsg, True)
            ' A negative code ends the delete; otherwise the loop runs over whatever lstGrpMem
            ' holds.
            If iListCnt < 0 Then
                Exit Function
            End If
            For i As Integer = 0 To lstGrpMem.Count - 1
                ' Each child repeats the whole delete, including its own search for children, so a
                ' chain of parent links is removed to any depth. A child's search resets m_Joken,
                ' but this loop already holds its own list.
                iRetCode = DeleteOneDenpyo(lstGrpMem(i), PI_MntYmd, False, PO_ErrMsg)
                If iRetCode Then
                    Exit Function
                End If
            Next

            If PI_CanCommit Then
                m_Com01.Commit()
                BlnTrans = False
            End If

            DeleteOneDenpyo = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            If PI_CanCommit Then
                If BlnTrans Then
                    m_Com01.RollBack()
                    BlnTrans = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the customer row WITH (UPDLOCK), which on SQL Server holds an update lock until the
    ''' surrounding transaction ends; with no open transaction it lasts only for the statement.
    ''' LockErr gives C_ERROR. Ok runs the counter check (-100 when PI_OldCnter is not -1 and
    ''' differs) and then the billing-confirmation check (-200). Inv gives -150, and anything else
    ''' C_ERROR.
    ''' </summary>
    Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String, ByVal PI_TokskCd As String, _
                            ByVal PI_DenSimeYmd As String, ByRef PO_ErrMsg As String, _
                            Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Lock_M32_TOKSK = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim Ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wkSql = ""
            wkSql = wkSql & "SELECT CNTER, SIME_TYPE, TOKSK_RM, SEIQ_KAKUTEI_YMD FROM M32_TOKSK WITH (UPDLOCK) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " TOKSK_CD = '" & PI_TokskCd & "' AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "
            Ds = New DataSet
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, Ds, "")
            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf _
                    & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'EXCLUSIVEチェック =========================================
                    If PI_OldCnter <> -1 Then
                        ' Reads row 0, so one customer row is expected for the code and company.
                        If CInt(Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_M32_TOKSK = C_NOUPDATE_EXCLUSIVE
                            PO_ErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf _
                            & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                            Exit Function
                        End If
                    End If
                    '請求確定日チェック ==============================
                    With Ds.Tables(0).Rows(0)
                        ' Customers with SIME_TYPE 2 skip the confirmation check entirely.
                        If CInt(.Item("SIME_TYPE")) <> 2 Then
                            ' Both dates pass through Com06_99toDD before a string comparison. A
                            ' blank confirmation date passes the check. A confirmed date equal to
                            ' or later than the slip's closing date returns -200, with a message
                            ' naming the customer and that closing date.
                            Dim wkSeiqKakuteiYmd As String = Com06.Com06_99toDD(CType(.Item("SEIQ_KAKUTEI_YMD"), String).Trim())
                            Dim wkSimeYmd As String = Com06.Com06_99toDD(PI_DenSimeYmd)
                            If wkSeiqKakuteiYmd <> "" AndAlso wkSeiqKakuteiYmd >= wkSimeYmd Then
                                Lock_M32_TOKSK = C_SEIQ_KAKUTEI_START_SIME
                                PO_ErrMsg = CType(.Item("TOKSK_RM"), String).Trim() & " [" & PI_TokskCd & "]　は " & Com06.Com06_DayFmt(wkSimeYmd) & " で請求確定済みです。" & vbCrLf & _
                                            "請求締切日が " & Com06.Com06_DayFmt(wkSimeYmd) & " の伝票は登録できません"
                                Exit Function
                            End If
                        End If
                    End With
                Case Com01Def.Com01Err.Inv
                    Lock_M32_TOKSK = -150
                    PO_ErrMsg = "対象の得意先マスタは他端末もしくは自端末により削除されています。" & vbCrLf _
                    & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" & vbCrLf _
                    & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
            End Select

            Lock_M32_TOKSK = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Same lock-and-compare pattern as Lock_D71_NYUKN_HD, applied to the D11_URI_HD header chosen
    ''' by DATA_NO and PI_KaisyaCd. It returns C_ERROR on LockErr or other failures, -100 on a
    ''' counter mismatch when PI_OldCnter is not -1, -150 when ExecuteAdapter reports Inv, and C_OK
    ''' otherwise.
    ''' </summary>
    Function Lock_D11_URI_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                             ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Lock_D11_URI_HD = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim Ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wkSql = ""
            wkSql = wkSql & "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "
            Ds = New DataSet
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, Ds, "")
            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf _
                    & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Lock_D11_URI_HD = C_ERROR
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'EXCLUSIVEチェック =========================================
                    If PI_OldCnter <> -1 Then
                        If CInt(Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_D11_URI_HD = C_NOUPDATE_EXCLUSIVE
                            PO_ErrMsg = "対象の売上データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf _
                            & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Function
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    Lock_D11_URI_HD = -150
                    PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf _
                    & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf _
                    & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Lock_D11_URI_HD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Takes an UPDLOCK on this slip's header row and compares its CNTER with PI_OldCnter.
    ''' UpdateOneDenpyo and DeleteOneDenpyo use it for their optimistic check. The lock holds across
    ''' their later statements only while a transaction is open, whether they opened it or their
    ''' caller did.
    ''' </summary>
    Function Lock_D71_NYUKN_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                               ByRef PO_ErrMsg As String, _
                               Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Lock_D71_NYUKN_HD = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim Ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wkSql = ""
            wkSql = wkSql & "SELECT CNTER FROM D71_NYUKN_HD WITH (UPDLOCK) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "
            Ds = New DataSet
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, Ds, "")
            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Lock_D71_NYUKN_HD = C_ERROR
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'EXCLUSIVEチェック =========================================
                    If PI_OldCnter <> -1 Then
                        If CInt(Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_D71_NYUKN_HD = C_NOUPDATE_EXCLUSIVE
                            PO_ErrMsg = "対象の入金データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf _
                            & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Function
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    Lock_D71_NYUKN_HD = -150
                    PO_ErrMsg = "対象の入金データは他端末もしくは自端末により削除されています。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の入金データのロックに失敗しました。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Lock_D71_NYUKN_HD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Inserts the header row from PI_HdStruct with CNTER 0 and TRK_YMD, MNT_YMD and CHG_YMD all
    ''' set to PI_MntYmd. The program id and terminal name come from FK01 session values. TEKI_NM1/2
    ''' pass through Com06_ForSql inside N'' literals; the other codes are written as given. A
    ''' duplicate key gets its own message, and any non-OK result returns C_ERROR.
    ''' </summary>
    Function Insert_D71_NYUKN_HD(ByRef PI_HdStruct As ReceiptHeader, _
                                 ByVal PI_MntYmd As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        Insert_D71_NYUKN_HD = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim sql As New StringBuilder(1000)
        Try
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("INSERT INTO D71_NYUKN_HD (")
            sql.AppendLine(" KAISYA_CD, ")
            sql.AppendLine(" DATA_NO, ")
            sql.AppendLine(" SETL_YMD, ")
            sql.AppendLine(" MON_SIMYMD, ")
            sql.AppendLine(" DEN_YMD, ")
            sql.AppendLine(" DEN_NO, ")
            sql.AppendLine(" FURI_OYA_DATA_NO, ")
            sql.AppendLine(" SEQSK_CD, ")
            sql.AppendLine(" TOKSK_CD, ")
            sql.AppendLine(" TAN_CD, ")
            sql.AppendLine(" BUKA_CD, ")
            sql.AppendLine(" JIGYOU_CD, ")
            sql.AppendLine(" SIME_YMD, ")
            sql.AppendLine(" NYUDEN_SYU_FL, ")
            sql.AppendLine(" TEKI_CD, ")
            sql.AppendLine(" TEKI_NM1, ")
            sql.AppendLine(" TEKI_NM2, ")
            sql.AppendLine(" GAI_TESURYO, ")
            sql.AppendLine(" TUKA_CD, ")
            sql.AppendLine(" RATE, ")
            sql.AppendLine(" CHECK_FL, ")
            sql.AppendLine(" TENSO_FL, ")
            sql.AppendLine(" SEIQ_FL, ")
            sql.AppendLine(" IMPORT_FL, ")
            sql.AppendLine(" DENH_FL, ")
            sql.AppendLine(" TOTAL_KIN, ")
            sql.AppendLine(" LINE_CNT, ")
            sql.AppendLine(" MNT_PG_ID, ")
            sql.AppendLine(" MNT_PC_NM, ")
            sql.AppendLine(" TRK_YMD, ")
            sql.AppendLine(" MNT_YMD, ")
            sql.AppendLine(" CHG_YMD, ")
            sql.AppendLine(" INPMAN, ")
            sql.AppendLine(" CNTER ")
            sql.AppendLine(") VALUES (")
            sql.AppendLine(" '" & PI_HdStruct.KAISYA_CD & "', ")
            sql.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            sql.AppendLine(" '" & PI_HdStruct.SETL_YMD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.MON_SIMYMD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.DEN_YMD & "', ")
            sql.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            sql.AppendLine(" " & PI_HdStruct.FURI_OYA_DATA_NO & ", ")
            sql.AppendLine(" '" & PI_HdStruct.SEQSK_CD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.TOKSK_CD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.TAN_CD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.BUKA_CD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.JIGYOU_CD & "', ")
            sql.AppendLine(" '" & PI_HdStruct.SIME_YMD & "', ")
            sql.AppendLine(" " & CInt(PI_HdStruct.NYUDEN_SYU_FL) & ", ")
            sql.AppendLine(" '" & PI_HdStruct.TEKI_CD & "', ")
            sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            sql.AppendLine(" " & PI_HdStruct.GAI_TESURYO & ", ")
            sql.AppendLine(" '" & PI_HdStruct.TUKA_CD & "', ")
            sql.AppendLine(" " & PI_HdStruct.RATE & ", ")
            sql.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            sql.AppendLine(" " & CInt(PI_HdStruct.TENSO_FL) & ", ")
            sql.AppendLine(" " & CInt(PI_HdStruct.SEIQ_FL) & ", ")
            sql.AppendLine(" " & CInt(PI_HdStruct.IMPORT_FL) & ", ")
            sql.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")

            ' Example: lines with KIN 1000, 500 (DelChk True) and 200 give TOTAL_KIN 1200 and
            ' LINE_CNT 2. DelChk lines are skipped whatever their KousinSiji.
            Dim iLineCnt As Integer = 0
            Dim opTotal As Decimal = 0D
            For i As Integer = 0 To PI_HdStruct.Details.Count - 1
                If Not PI_HdStruct.Details(i).DelChk Then
                    opTotal = opTotal + PI_HdStruct.Details(i).KIN
                End If
                If Not PI_HdStruct.Details(i).DelChk Then
                    iLineCnt += 1
                End If
            Next
            sql.AppendLine(" " & CStr(opTotal) & ", ")
            sql.AppendLine(" " & CStr(iLineCnt) & ", ")
            sql.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")
            sql.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            sql.AppendLine(" '" & PI_MntYmd & "', ")
            sql.AppendLine(" '" & PI_MntYmd & "', ")
            sql.AppendLine(" '" & PI_MntYmd & "', ")
            sql.AppendLine(" '" & PI_HdStruct.INPMAN & "', ")
            sql.AppendLine(" " & 0 & " ") 'For Insert
            sql.AppendLine(") ")

            wkCom01Err = m_Com01.RunSql(sql.ToString(), 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "入金データヘッダの追加に失敗しました。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
            End Select

            Insert_D71_NYUKN_HD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the editable header columns for DATA_NO and company, recomputing TOTAL_KIN and
    ''' LINE_CNT from the non-DelChk lines as the insert does. KAISYA_CD, DATA_NO, TRK_YMD and
    ''' IMPORT_FL are not in the SET list, so they keep their stored values. The WHERE has no
    ''' counter condition, since Lock_D71_NYUKN_HD does that check earlier; zero affected rows is
    ''' reported as an error.
    ''' </summary>
    Function Update_D71_NYUKN_HD(ByRef PI_HdStruct As ReceiptHeader,
                                 ByVal PI_MntYmd As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        Update_D71_NYUKN_HD = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkHenkoCount As Integer
        Dim SQL As New StringBuilder(1000)
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("UPDATE D71_NYUKN_HD SET ")
            SQL.AppendLine(" SETL_YMD = '" & PI_HdStruct.SETL_YMD & "', ")
            SQL.AppendLine(" MON_SIMYMD = '" & PI_HdStruct.MON_SIMYMD & "', ")
            SQL.AppendLine(" DEN_YMD = '" & PI_HdStruct.DEN_YMD & "', ")
            SQL.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            SQL.AppendLine(" FURI_OYA_DATA_NO = " & PI_HdStruct.FURI_OYA_DATA_NO & ", ")
            SQL.AppendLine(" SEQSK_CD = '" & PI_HdStruct.SEQSK_CD & "', ")
            SQL.AppendLine(" TOKSK_CD = '" & PI_HdStruct.TOKSK_CD & "', ")
            SQL.AppendLine(" TAN_CD = '" & PI_HdStruct.TAN_CD & "', ")
            SQL.AppendLine(" BUKA_CD = '" & PI_HdStruct.BUKA_CD & "', ")
            SQL.AppendLine(" JIGYOU_CD = '" & PI_HdStruct.JIGYOU_CD & "', ")
            SQL.AppendLine(" SIME_YMD = '" & PI_HdStruct.SIME_YMD & "', ")
            SQL.AppendLine(" NYUDEN_SYU_FL = " & CInt(PI_HdStruct.NYUDEN_SYU_FL) & ", ")
            SQL.AppendLine(" TEKI_CD = '" & PI_HdStruct.TEKI_CD & "', ")
            SQL.AppendLine(" TEKI_NM1 = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            SQL.AppendLine(" TEKI_NM2 = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            SQL.AppendLine(" GAI_TESURYO = " & PI_HdStruct.GAI_TESURYO & ", ")
            SQL.AppendLine(" TUKA_CD = '" & PI_HdStruct.TUKA_CD & "', ")
            SQL.AppendLine(" RATE = " & PI_HdStruct.RATE & ", ")
            SQL.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            SQL.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")
            SQL.AppendLine(" TENSO_FL = " & CInt(PI_HdStruct.TENSO_FL) & ", ")
            SQL.AppendLine(" SEIQ_FL = " & CInt(PI_HdStruct.SEIQ_FL) & ", ")
            Dim iLineCnt As Integer = 0
            Dim opTotal As Decimal = 0D
            For i As Integer = 0 To PI_HdStruct.Details.Count - 1
                If Not PI_HdStruct.Details(i).DelChk Then
                    opTotal = opTotal + PI_HdStruct.Details(i).KIN
                End If
                If Not PI_HdStruct.Details(i).DelChk Then
                    iLineCnt += 1
                End If
            Next
            SQL.AppendLine(" TOTAL_KIN = " & CStr(opTotal) & ", ")
            SQL.AppendLine(" LINE_CNT = " & CStr(iLineCnt) & ", ")
            SQL.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")
            SQL.AppendLine(" MNT_PC_NM = N'" & FK01.gstrTanmatuName & "', ")
            SQL.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            SQL.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            SQL.AppendLine(" INPMAN = '" & PI_HdStruct.INPMAN & "', ")
            ' Adding 1 on every save is what lets the next Lock_D71_NYUKN_HD notice that a copy
            ' read earlier is stale.
            SQL.AppendLine(" CNTER = (CNTER + 1) ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            SQL.AppendLine(" KAISYA_CD = '" & PI_HdStruct.KAISYA_CD & "' ")

            wkCom01Err = m_Com01.RunSql(SQL.ToString(), wkHenkoCount)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    If wkHenkoCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                        & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        Exit Function
                    End If
                Case Else
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
            End Select

            Update_D71_NYUKN_HD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Deletes the header row by DATA_NO and company. A row that is already gone is not an error,
    ''' since the affected count is not checked.
    ''' </summary>
    Function Delete_D71_NYUKN_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer
        Delete_D71_NYUKN_HD = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM D71_NYUKN_HD "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。" & vbCrLf _
                    & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Delete_D71_NYUKN_HD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Inserts one detail line under PI_DataNo with CNTER 0 and all three audit dates set to
    ''' PI_MntYmd. MEI_SEQ comes from the caller, and a PrKeyErr is reported with both DATA_NO and
    ''' MEI_SEQ so the clashing line can be found.
    ''' </summary>
    Function Insert_D72_NYUKN_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                 ByRef PI_BdStruct As ReceiptDetail, ByVal PI_MntYmd As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        Insert_D72_NYUKN_BD = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "INSERT INTO D72_NYUKN_BD ("
            wkSql = wkSql & " KAISYA_CD, "
            wkSql = wkSql & " DATA_NO, "
            wkSql = wkSql & " MEI_SEQ, "
            wkSql = wkSql & " LINE_NO, "
            wkSql = wkSql & " DENKU_CD, "
            wkSql = wkSql & " KIN, "
            wkSql = wkSql & " ZEIOFF, "
            wkSql = wkSql & " ZEI, "
            wkSql = wkSql & " KAZEI_CD, "
            wkSql = wkSql & " ZEIRIT, "
            wkSql = wkSql & " TEG_NO, "
            wkSql = wkSql & " FUR_YMD, "
            wkSql = wkSql & " TEG_YMD, "
            wkSql = wkSql & " KOZA_CD, "
            wkSql = wkSql & " BIKOU, "
            wkSql = wkSql & " SIRSK_CD, "
            wkSql = wkSql & " CHECK_MK, "
            wkSql = wkSql & " TRK_YMD, "
            wkSql = wkSql & " MNT_YMD, "
            wkSql = wkSql & " CHG_YMD, "
            wkSql = wkSql & " INPMAN, "
            wkSql = wkSql & " CNTER "
            wkSql = wkSql & ") VALUES ("
            wkSql = wkSql & " '" & PI_KaisyaCd & "', "
            wkSql = wkSql & " " & PI_DataNo & ", "
            wkSql = wkSql & " " & PI_BdStruct.MEI_SEQ & ", "
            wkSql = wkSql & " " & PI_BdStruct.LINE_NO & ", "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', "
            wkSql = wkSql & " " & PI_BdStruct.KIN & ", "
            wkSql = wkSql & " " & PI_BdStruct.ZEIOFF & ", "
            wkSql = wkSql & " " & PI_BdStruct.ZEI & ", "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', "
            wkSql = wkSql & " " & PI_BdStruct.ZEIRIT & ", "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.TEG_NO, False) & "', "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.FUR_YMD, False) & "', "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.TEG_YMD, False) & "', "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.KOZA_CD, False) & "', "
            wkSql = wkSql & " N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', "
            wkSql = wkSql & " '" & Com06.Com06_ForSql(PI_BdStruct.SIRSK_CD, False) & "', "
            wkSql = wkSql & " " & PI_BdStruct.CHECK_MK & ", "
            wkSql = wkSql & " '" & PI_MntYmd & "', "
            wkSql = wkSql & " '" & PI_MntYmd & "', "
            wkSql = wkSql & " '" & PI_MntYmd & "', "
            wkSql = wkSql & " '" & PI_BdStruct.INPMAN & "', "
            wkSql = wkSql & " " & 0 & " "  'For Insert
            wkSql = wkSql & ") "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "入金データボディの追加に失敗しました。" & vbCrLf _
                    & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select

            Insert_D72_NYUKN_BD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Rewrites one line found by DATA_NO, MEI_SEQ and company, adds 1 to its CNTER and leaves
    ''' TRK_YMD alone. It compares no counter; zero affected rows means the line was not there and
    ''' returns C_ERROR.
    ''' </summary>
    Function Update_D72_NYUKN_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                 ByRef PI_BdStruct As ReceiptDetail, ByVal PI_MntYmd As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        Update_D72_NYUKN_BD = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String
            Dim wkHenkoCount As Integer

            wkSql = ""
            wkSql = wkSql & "UPDATE D72_NYUKN_BD SET "
            wkSql = wkSql & " LINE_NO = " & PI_BdStruct.LINE_NO & ", "
            wkSql = wkSql & " DENKU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', "
            wkSql = wkSql & " KIN = " & PI_BdStruct.KIN & ", "
            wkSql = wkSql & " ZEIOFF = " & PI_BdStruct.ZEIOFF & ", "
            wkSql = wkSql & " ZEI = " & PI_BdStruct.ZEI & ", "
            wkSql = wkSql & " KAZEI_CD = '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', "
            wkSql = wkSql & " ZEIRIT = " & PI_BdStruct.ZEIRIT & ", "
            wkSql = wkSql & " TEG_NO = '" & Com06.Com06_ForSql(PI_BdStruct.TEG_NO, False) & "', "
            wkSql = wkSql & " FUR_YMD = '" & Com06.Com06_ForSql(PI_BdStruct.FUR_YMD, False) & "', "
            wkSql = wkSql & " TEG_YMD = '" & Com06.Com06_ForSql(PI_BdStruct.TEG_YMD, False) & "', "
            wkSql = wkSql & " KOZA_CD = '" & Com06.Com06_ForSql(PI_BdStruct.KOZA_CD, False) & "', "
            wkSql = wkSql & " BIKOU = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', "
            wkSql = wkSql & " SIRSK_CD = '" & Com06.Com06_ForSql(PI_BdStruct.SIRSK_CD, False) & "', "
            wkSql = wkSql & " CHECK_MK = " & PI_BdStruct.CHECK_MK & ", "
            wkSql = wkSql & " MNT_YMD = '" & PI_MntYmd & "', "
            wkSql = wkSql & " CHG_YMD = '" & PI_MntYmd & "', "
            wkSql = wkSql & " INPMAN = '" & PI_BdStruct.INPMAN & "', "
            wkSql = wkSql & " CNTER = (CNTER + 1) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, wkHenkoCount)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                    & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    If wkHenkoCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                        & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Function
                    End If
                Case Else
                    PO_ErrMsg = "入金データボディの更新に失敗しました。" & vbCrLf _
                    & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select

            Update_D72_NYUKN_BD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Deletes one line when PI_MeiSeq is given, or every line of the slip with the default -1; the
    ''' error text names that line or says 全て to match. Deleting nothing is not an error.
    ''' </summary>
    Function Delete_D72_NYUKN_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_MeiSeq As Integer = -1) As Integer
        Delete_D72_NYUKN_BD = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM D72_NYUKN_BD "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            If PI_MeiSeq <> -1 Then
                wkSql = wkSql & " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "入金データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

            Delete_D72_NYUKN_BD = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Copies the current header row into DR71_NYUKN_HD_LOG with INSERT…SELECT, stamping LOG_FL
    ''' with PI_LogKbn and MNT_YMD and CHG_YMD with PI_MntYmd. TRK_YMD and CNTER are copied
    ''' unchanged. Because the source is the live row, callers run it after their changes for the
    ''' Insert and Update kinds, and before the row is removed for Delete.
    ''' </summary>
    Function Insert_DR71_NYUKN_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                      ByVal PI_LogKbn As FKDef.genmLogKbn, ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Insert_DR71_NYUKN_HD_LOG = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim SQL As New StringBuilder(1000)

        Try
            PO_ErrMsg = ""
            SQL.Length = 0
            SQL.AppendLine("INSERT INTO DR71_NYUKN_HD_LOG (")
            SQL.AppendLine(" KAISYA_CD, ")
            SQL.AppendLine(" DATA_NO, ")
            SQL.AppendLine(" SETL_YMD, ")
            SQL.AppendLine(" MON_SIMYMD, ")
            SQL.AppendLine(" DEN_YMD, ")
            SQL.AppendLine(" DEN_NO, ")
            SQL.AppendLine(" FURI_OYA_DATA_NO, ")
            SQL.AppendLine(" SEQSK_CD, ")
            SQL.AppendLine(" TOKSK_CD, ")
            SQL.AppendLine(" TAN_CD, ")
            SQL.AppendLine(" BUKA_CD, ")
            SQL.AppendLine(" JIGYOU_CD, ")
            SQL.AppendLine(" SIME_YMD, ")
            SQL.AppendLine(" NYUDEN_SYU_FL, ")
            SQL.AppendLine(" TEKI_CD, ")
            SQL.AppendLine(" TEKI_NM1, ")
            SQL.AppendLine(" TEKI_NM2, ")
            SQL.AppendLine(" GAI_TESURYO, ")
            SQL.AppendLine(" TUKA_CD, ")
            SQL.AppendLine(" RATE, ")
            SQL.AppendLine(" CHECK_FL, ")
            SQL.AppendLine(" DENH_FL, ")
            SQL.AppendLine(" TENSO_FL, ")
            SQL.AppendLine(" SEIQ_FL, ")
            SQL.AppendLine(" IMPORT_FL, ")

            SQL.AppendLine(" TOTAL_KIN, ")
            SQL.AppendLine(" LINE_CNT, ")
            SQL.AppendLine(" MNT_PG_ID, ")
            SQL.AppendLine(" MNT_PC_NM, ")
            SQL.AppendLine(" LOG_FL, ")
            SQL.AppendLine(" TRK_YMD, ")
            SQL.AppendLine(" MNT_YMD, ")
            SQL.AppendLine(" CHG_YMD, ")
            SQL.AppendLine(" INPMAN, ")
            SQL.AppendLine(" CNTER ")
            SQL.AppendLine(") ")
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" NH.KAISYA_CD, ")
            SQL.AppendLine(" NH.DATA_NO, ")
            SQL.AppendLine(" NH.SETL_YMD, ")
            SQL.AppendLine(" NH.MON_SIMYMD, ")
            SQL.AppendLine(" NH.DEN_YMD, ")
            SQL.AppendLine(" NH.DEN_NO, ")
            SQL.AppendLine(" NH.FURI_OYA_DATA_NO, ")
            SQL.AppendLine(" NH.SEQSK_CD, ")
            SQL.AppendLine(" NH.TOKSK_CD, ")
            SQL.AppendLine(" NH.TAN_CD, ")
            SQL.AppendLine(" NH.BUKA_CD, ")
            SQL.AppendLine(" NH.JIGYOU_CD, ")
            SQL.AppendLine(" NH.SIME_YMD, ")
            SQL.AppendLine(" NH.NYUDEN_SYU_FL, ")
            SQL.AppendLine(" NH.TEKI_CD, ")
            SQL.AppendLine(" NH.TEKI_NM1, ")
            SQL.AppendLine(" NH.TEKI_NM2, ")
            SQL.AppendLine(" NH.GAI_TESURYO, ")
            SQL.AppendLine(" NH.TUKA_CD, ")
            SQL.AppendLine(" NH.RATE, ")
            SQL.AppendLine(" NH.CHECK_FL, ")
            SQL.AppendLine(" NH.DENH_FL, ")
            '赤伝黒伝区分が「あり」の時のみ赤伝
            If PI_LogKbn = FKDef.genmLogKbn.Delete AndAlso FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                '[FLG]0:未､1:赤済-->2:赤黒伝票
                SQL.AppendLine(" (CASE NH.TENSO_FL ")
                ' Inside this CASE a stored TENSO_FL of Sumi is logged as Henko, and any other
                ' value is logged as stored. For other log kinds, or when the setting is off, the
                ' column is copied unchanged.
                SQL.AppendLine("   WHEN " & FKDef.genmTensoFl.Sumi & " THEN " & FKDef.genmTensoFl.Henko & " ")
                SQL.AppendLine("   ELSE NH.TENSO_FL ")
                SQL.AppendLine("  END) AS TENSO_FL, ")
            Else
                SQL.AppendLine(" NH.TENSO_FL, ")
            End If
            SQL.AppendLine(" NH.SEIQ_FL, ")
            SQL.AppendLine(" NH.IMPORT_FL, ")

            SQL.AppendLine(" NH.TOTAL_KIN, ")
            SQL.AppendLine(" NH.LINE_CNT, ")
            SQL.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")
            SQL.AppendLine(" '" & FK01.gstrTanmatuName & "', ")
            ' CInt turns the log kind into its number, which is written as a quoted literal for
            ' LOG_FL.
            SQL.AppendLine(" '" & CInt(PI_LogKbn) & "', ")
            SQL.AppendLine(" NH.TRK_YMD, ")
            SQL.AppendLine(" '" & PI_MntYmd & "', ")
            SQL.AppendLine(" '" & PI_MntYmd & "', ")
            ' For a Delete log, INPMAN is the current session user from FK01; the other kinds keep
            ' the slip's stored INPMAN.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                SQL.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                SQL.AppendLine(" NH.INPMAN, ")
            End If
            SQL.AppendLine(" NH.CNTER ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D71_NYUKN_HD AS NH ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" NH.DATA_NO = " & PI_DataNo & " AND ")
            SQL.AppendLine(" NH.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            wkCom01Err = m_Com01.RunSql(SQL.ToString(), 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "入金履歴データヘッダの追加に失敗しました。" & vbCrLf _
                    & "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

            Insert_DR71_NYUKN_HD_LOG = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Copies every stored line of the slip into DR72_NYUKN_BD_LOG, with the same date and INPMAN
    ''' rules as the header log. A slip with no lines selects nothing and writes no log rows.
    ''' </summary>
    Function Insert_DR72_NYUKN_BD_LOG_All(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                          ByVal PI_LogKbn As FKDef.genmLogKbn, ByVal PI_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer
        Insert_DR72_NYUKN_BD_LOG_All = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As New StringBuilder(1000)

        Try
            PO_ErrMsg = ""
            wkSql.Length = 0
            wkSql.AppendLine("INSERT INTO DR72_NYUKN_BD_LOG (")
            wkSql.AppendLine(" KAISYA_CD, ")
            wkSql.AppendLine(" DATA_NO, ")
            wkSql.AppendLine(" MEI_SEQ, ")
            wkSql.AppendLine(" LINE_NO, ")
            wkSql.AppendLine(" DENKU_CD, ")
            wkSql.AppendLine(" KIN, ")
            wkSql.AppendLine(" ZEIOFF, ")
            wkSql.AppendLine(" ZEI, ")
            wkSql.AppendLine(" KAZEI_CD, ")
            wkSql.AppendLine(" ZEIRIT, ")
            wkSql.AppendLine(" TEG_NO, ")
            wkSql.AppendLine(" FUR_YMD, ")
            wkSql.AppendLine(" TEG_YMD, ")
            wkSql.AppendLine(" KOZA_CD, ")
            wkSql.AppendLine(" BIKOU, ")
            wkSql.AppendLine(" SIRSK_CD, ")
            wkSql.AppendLine(" CHECK_MK, ")
            wkSql.AppendLine(" TRK_YMD, ")
            wkSql.AppendLine(" MNT_YMD, ")
            wkSql.AppendLine(" CHG_YMD, ")
            wkSql.AppendLine(" INPMAN, ")
            wkSql.AppendLine(" CNTER ")
            wkSql.AppendLine(") ")
            wkSql.AppendLine("SELECT ")
            wkSql.AppendLine(" NB.KAISYA_CD, ")
            wkSql.AppendLine(" NB.DATA_NO, ")
            wkSql.AppendLine(" NB.MEI_SEQ, ")
            wkSql.AppendLine(" NB.LINE_NO, ")
            wkSql.AppendLine(" NB.DENKU_CD, ")
            wkSql.AppendLine(" NB.KIN, ")
            wkSql.AppendLine(" NB.ZEIOFF, ")
            wkSql.AppendLine(" NB.ZEI, ")
            wkSql.AppendLine(" NB.KAZEI_CD, ")
            wkSql.AppendLine(" NB.ZEIRIT, ")
            wkSql.AppendLine(" NB.TEG_NO, ")
            wkSql.AppendLine(" NB.FUR_YMD, ")
            wkSql.AppendLine(" NB.TEG_YMD, ")
            wkSql.AppendLine(" NB.KOZA_CD, ")
            wkSql.AppendLine(" NB.BIKOU, ")
            wkSql.AppendLine(" NB.SIRSK_CD, ")
            wkSql.AppendLine(" NB.CHECK_MK, ")
            wkSql.AppendLine(" NB.TRK_YMD, ")
            wkSql.AppendLine(" '" & PI_MntYmd & "', ")
            wkSql.AppendLine(" '" & PI_MntYmd & "', ")
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                wkSql.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                wkSql.AppendLine(" NB.INPMAN, ")
            End If
            wkSql.AppendLine(" NB.CNTER ")
            wkSql.AppendLine("FROM ")
            wkSql.AppendLine(" D72_NYUKN_BD AS NB ")
            wkSql.AppendLine("WHERE ")
            wkSql.AppendLine(" NB.DATA_NO = " & PI_DataNo & " AND ")
            wkSql.AppendLine(" NB.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            wkCom01Err = m_Com01.RunSql(wkSql.ToString(), 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "入金履歴データボディの追加に失敗しました。" & vbCrLf _
                    & "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

            Insert_DR72_NYUKN_BD_LOG_All = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Writes summary rows for one slip by INSERT…SELECT. Lines are grouped by DENKU_CD, summed and
    ''' multiplied by that code's URIK_FUGO; codes with URIK_FUGO 0 and lines without a C06_DENKU
    ''' row drop out. IKKATUZEI repeats the ZEI sum. Example: two lines of one code with ZEIOFF 1000
    ''' and 500, ZEI 100 and 50, and URIK_FUGO -1 give one row with ZEIOFF -1500, ZEI -150 and
    ''' IKKATUZEI -150.
    ''' </summary>
    Private Function Insert_R11_URINYUKN(ByVal PI_KaisyaCd As String, _
                                         ByVal PI_DataNo As Integer, _
                                         ByVal PI_MntYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer
        Insert_R11_URINYUKN = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "INSERT INTO R11_URINYUKN ("
            wkSql = wkSql & " KAISYA_CD, "
            wkSql = wkSql & " SEQSK_CD, "
            wkSql = wkSql & " TOKSK_CD, "
            wkSql = wkSql & " SETL_YMD, "
            wkSql = wkSql & " MON_SIMYMD, "
            wkSql = wkSql & " DEN_YMD, "
            wkSql = wkSql & " JIGYOU_CD, "
            wkSql = wkSql & " DEN_BNR_CD, "
            wkSql = wkSql & " DATA_NO, "
            wkSql = wkSql & " DENKU_CD, "
            wkSql = wkSql & " ZEIOFF, "
            wkSql = wkSql & " ZEI, "
            wkSql = wkSql & " IKKATUZEI, "
            wkSql = wkSql & " KEIJO_FL, "
            wkSql = wkSql & " TRK_YMD, "
            wkSql = wkSql & " MNT_YMD, "
            wkSql = wkSql & " INPMAN "
            wkSql = wkSql & ") "
            wkSql = wkSql & "SELECT "
            wkSql = wkSql & " NH.KAISYA_CD, "
            wkSql = wkSql & " NH.SEQSK_CD, "
            wkSql = wkSql & " NH.TOKSK_CD, "
            wkSql = wkSql & " NH.SETL_YMD, "
            wkSql = wkSql & " NH.MON_SIMYMD, "
            wkSql = wkSql & " NH.DEN_YMD, "
            wkSql = wkSql & " NH.JIGYOU_CD, "
            ' DEN_BNR_CD is the first character of DENKU_CD, which is what the Delete_R11/R12/R14
            ' methods later filter on.
            wkSql = wkSql & " LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, "
            wkSql = wkSql & " NH.DATA_NO, "
            wkSql = wkSql & " NB.DENKU_CD, "
            wkSql = wkSql & " (SUM(NB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "
            wkSql = wkSql & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS ZEI, "
            wkSql = wkSql & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS IKKATUZEI, "
            wkSql = wkSql & " " & 1 & " AS KEIJO_FL, " '計上区分：計上
            wkSql = wkSql & " '" & PI_MntYmd & "' AS TRK_YMD, "
            wkSql = wkSql & " '" & PI_MntYmd & "' AS MNT_YMD, "
            ' INPMAN here is the session user from FK01, not the slip's INPMAN, and both TRK_YMD
            ' and MNT_YMD are PI_MntYmd.
            wkSql = wkSql & " '" & FK01.gstrInpMan & "' AS INPMAN "
            wkSql = wkSql & "FROM "
            wkSql = wkSql & " D71_NYUKN_HD AS NH "
            wkSql = wkSql & " INNER JOIN D72_NYUKN_BD AS NB ON "
            wkSql = wkSql & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            wkSql = wkSql & "   NH.DATA_NO = NB.DATA_NO) "
            wkSql = wkSql & " INNER JOIN C06_DENKU AS DK ON "
            wkSql = wkSql & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSql = wkSql & "   NB.DENKU_CD = DK.DENKU_CD) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DK.URIK_FUGO <> 0 AND "
            wkSql = wkSql & " NH.DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " NH.KAISYA_CD = '" & PI_KaisyaCd & "' "
            wkSql = wkSql & "GROUP BY "
            wkSql = wkSql & " NH.KAISYA_CD, "
            wkSql = wkSql & " NH.SEQSK_CD, "
            wkSql = wkSql & " NH.TOKSK_CD, "
            wkSql = wkSql & " NH.SETL_YMD, "
            wkSql = wkSql & " NH.MON_SIMYMD, "
            wkSql = wkSql & " NH.DEN_YMD, "
            wkSql = wkSql & " NH.JIGYOU_CD, "
            wkSql = wkSql & " NH.DATA_NO, "
            wkSql = wkSql & " NB.DENKU_CD, "
            wkSql = wkSql & " DK.URIK_FUGO "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbCrLf _
                    & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Insert_R11_URINYUKN = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Removes this DATA_NO's summary rows whose DEN_BNR_CD is '6'. Because Insert_R11_URINYUKN
    ''' derives DEN_BNR_CD from the first character of DENKU_CD, only rows for codes starting with 6
    ''' match. Finding nothing to delete is not an error.
    ''' </summary>
    Private Function Delete_R11_URINYUKN(ByVal PI_KaisyaCd As String, _
                                         ByVal PI_DataNo As Integer, _
                                         ByRef PO_ErrMsg As String) As Integer
        Delete_R11_URINYUKN = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM R11_URINYUKN "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DEN_BNR_CD = '6' AND "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Delete_R11_URINYUKN = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Same grouping and URIK_FUGO sign as Insert_R11_URINYUKN, but for billing: the slip's
    ''' SIME_YMD becomes SEIQ_YMD, and the slip's SETL_YMD, MON_SIMYMD and DEN_YMD are not stored.
    ''' </summary>
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByVal PI_MntYmd As String, _
                                    ByRef PO_ErrMsg As String) As Integer
        Insert_R12_SEIQ = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "INSERT INTO R12_SEIQ ("
            wkSql = wkSql & " KAISYA_CD, "
            wkSql = wkSql & " SEQSK_CD, "
            wkSql = wkSql & " TOKSK_CD, "
            wkSql = wkSql & " SEIQ_YMD, "
            wkSql = wkSql & " JIGYOU_CD, "
            wkSql = wkSql & " DEN_BNR_CD, "
            wkSql = wkSql & " DATA_NO, "
            wkSql = wkSql & " DENKU_CD, "
            wkSql = wkSql & " ZEIOFF, "
            wkSql = wkSql & " ZEI, "
            wkSql = wkSql & " IKKATUZEI, "
            wkSql = wkSql & " KEIJO_FL, "
            wkSql = wkSql & " TRK_YMD, "
            wkSql = wkSql & " MNT_YMD, "
            wkSql = wkSql & " INPMAN "
            wkSql = wkSql & ") "
            wkSql = wkSql & "SELECT "
            wkSql = wkSql & " NH.KAISYA_CD, "
            wkSql = wkSql & " NH.SEQSK_CD, "
            wkSql = wkSql & " NH.TOKSK_CD, "
            wkSql = wkSql & " NH.SIME_YMD AS SEIQ_YMD, "
            wkSql = wkSql & " NH.JIGYOU_CD, "
            wkSql = wkSql & " LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, "
            wkSql = wkSql & " NH.DATA_NO, "
            wkSql = wkSql & " NB.DENKU_CD, "
            wkSql = wkSql & " (SUM(NB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "
            wkSql = wkSql & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS ZEI, "
            wkSql = wkSql & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS IKKATUZEI, "
            wkSql = wkSql & " " & 1 & " AS KEIJO_FL, " '計上区分：計上
            wkSql = wkSql & " '" & PI_MntYmd & "' AS TRK_YMD, "
            wkSql = wkSql & " '" & PI_MntYmd & "' AS MNT_YMD, "
            wkSql = wkSql & " '" & FK01.gstrInpMan & "' AS INPMAN "
            wkSql = wkSql & "FROM "
            wkSql = wkSql & " D71_NYUKN_HD AS NH "
            wkSql = wkSql & " INNER JOIN D72_NYUKN_BD AS NB ON "
            wkSql = wkSql & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            wkSql = wkSql & "   NH.DATA_NO = NB.DATA_NO) "
            wkSql = wkSql & " INNER JOIN C06_DENKU AS DK ON "
            wkSql = wkSql & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSql = wkSql & "   NB.DENKU_CD = DK.DENKU_CD) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DK.URIK_FUGO <> 0 AND "
            wkSql = wkSql & " NH.DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " NH.KAISYA_CD = '" & PI_KaisyaCd & "' "
            wkSql = wkSql & "GROUP BY "
            wkSql = wkSql & " NH.KAISYA_CD, "
            wkSql = wkSql & " NH.SEQSK_CD, "
            wkSql = wkSql & " NH.TOKSK_CD, "
            wkSql = wkSql & " NH.SIME_YMD, "
            wkSql = wkSql & " NH.JIGYOU_CD, "
            wkSql = wkSql & " NH.DATA_NO, "
            wkSql = wkSql & " NB.DENKU_CD, "
            wkSql = wkSql & " DK.URIK_FUGO "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" & vbCrLf _
                    & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Insert_R12_SEIQ = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Same DEN_BNR_CD '6', DATA_NO and company filter as Delete_R11_URINYUKN, applied to R12_SEIQ;
    ''' deleting nothing is accepted.
    ''' </summary>
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer
        Delete_R12_SEIQ = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM R12_SEIQ "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DEN_BNR_CD = '6' AND "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Delete_R12_SEIQ = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Same as Insert_R11_URINYUKN except that both the sign and the filter come from MUKE_FUGO.
    ''' Only codes with a nonzero MUKE_FUGO produce R14 rows, and the sign can differ from the R11
    ''' row of the same code.
    ''' </summary>
    Private Function Insert_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer
        Insert_R14_URINYUKNMAE = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "INSERT INTO R14_URINYUKNMAE ("
            wkSql = wkSql & " KAISYA_CD, "
            wkSql = wkSql & " SEQSK_CD, "
            wkSql = wkSql & " TOKSK_CD, "
            wkSql = wkSql & " SETL_YMD, "
            wkSql = wkSql & " MON_SIMYMD, "
            wkSql = wkSql & " DEN_YMD, "
            wkSql = wkSql & " JIGYOU_CD, "
            wkSql = wkSql & " DEN_BNR_CD, "
            wkSql = wkSql & " DATA_NO, "
            wkSql = wkSql & " DENKU_CD, "
            wkSql = wkSql & " ZEIOFF, "
            wkSql = wkSql & " ZEI, "
            wkSql = wkSql & " IKKATUZEI, "
            wkSql = wkSql & " KEIJO_FL, "
            wkSql = wkSql & " TRK_YMD, "
            wkSql = wkSql & " MNT_YMD, "
            wkSql = wkSql & " INPMAN "
            wkSql = wkSql & ") "
            wkSql = wkSql & "SELECT "
            wkSql = wkSql & " NH.KAISYA_CD, "
            wkSql = wkSql & " NH.SEQSK_CD, "
            wkSql = wkSql & " NH.TOKSK_CD, "
            wkSql = wkSql & " NH.SETL_YMD, "
            wkSql = wkSql & " NH.MON_SIMYMD, "
            wkSql = wkSql & " NH.DEN_YMD, "
            wkSql = wkSql & " NH.JIGYOU_CD, "
            wkSql = wkSql & " LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, "
            wkSql = wkSql & " NH.DATA_NO, "
            wkSql = wkSql & " NB.DENKU_CD, "
            wkSql = wkSql & " (SUM(NB.ZEIOFF) * DK.MUKE_FUGO) AS ZEIOFF, "
            wkSql = wkSql & " (SUM(NB.ZEI) * DK.MUKE_FUGO) AS ZEI, "
            wkSql = wkSql & " (SUM(NB.ZEI) * DK.MUKE_FUGO) AS IKKATUZEI, "
            wkSql = wkSql & " " & 1 & " AS KEIJO_FL, " '計上区分：計上
            wkSql = wkSql & " '" & PI_MntYmd & "' AS TRK_YMD, "
            wkSql = wkSql & " '" & PI_MntYmd & "' AS MNT_YMD, "
            wkSql = wkSql & " '" & FK01.gstrInpMan & "' AS INPMAN "
            wkSql = wkSql & "FROM "
            wkSql = wkSql & " D71_NYUKN_HD AS NH "
            wkSql = wkSql & " INNER JOIN D72_NYUKN_BD AS NB ON "
            wkSql = wkSql & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            wkSql = wkSql & "   NH.DATA_NO = NB.DATA_NO) "
            wkSql = wkSql & " INNER JOIN C06_DENKU AS DK ON "
            wkSql = wkSql & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSql = wkSql & "   NB.DENKU_CD = DK.DENKU_CD) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DK.MUKE_FUGO <> 0 AND "
            wkSql = wkSql & " NH.DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " NH.KAISYA_CD = '" & PI_KaisyaCd & "' "
            wkSql = wkSql & "GROUP BY "
            wkSql = wkSql & " NH.KAISYA_CD, "
            wkSql = wkSql & " NH.SEQSK_CD, "
            wkSql = wkSql & " NH.TOKSK_CD, "
            wkSql = wkSql & " NH.SETL_YMD, "
            wkSql = wkSql & " NH.MON_SIMYMD, "
            wkSql = wkSql & " NH.DEN_YMD, "
            wkSql = wkSql & " NH.JIGYOU_CD, "
            wkSql = wkSql & " NH.DATA_NO, "
            wkSql = wkSql & " NB.DENKU_CD, "
            wkSql = wkSql & " DK.MUKE_FUGO "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の追加に失敗しました。" & vbCrLf _
                    & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Insert_R14_URINYUKNMAE = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Same DEN_BNR_CD '6', DATA_NO and company filter as the other summary deletes, applied to
    ''' R14_URINYUKNMAE; deleting nothing is accepted.
    ''' </summary>
    Private Function Delete_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByRef PO_ErrMsg As String) As Integer
        Delete_R14_URINYUKNMAE = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM R14_URINYUKNMAE "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DEN_BNR_CD = '6' AND "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Delete_R14_URINYUKNMAE = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Inserts one settlement row linking a sales line (PI_UriDataNo, PI_UriMeiSeq) to receipt
    ''' PI_NykDataNo with amount PI_KesiKin. The dates are PI_MntYmd and INPMAN is the session user.
    ''' CNTER is not in the column list, so it takes the column's default.
    ''' </summary>
    Function Insert_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer, ByVal PI_UriMeiSeq As Integer, ByVal PI_NykDataNo As Integer, _
                                 ByVal PI_KesiKin As Decimal, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Insert_D16_URI_KESI = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "INSERT INTO D16_URI_KESI ("
            wkSql = wkSql & " KAISYA_CD, "
            wkSql = wkSql & " DATA_NO, "
            wkSql = wkSql & " MEI_SEQ, "
            wkSql = wkSql & " NYUKN_DATA_NO, "
            wkSql = wkSql & " KESI_KIN, "
            wkSql = wkSql & " TRK_YMD, "
            wkSql = wkSql & " MNT_YMD, "
            wkSql = wkSql & " CHG_YMD, "
            wkSql = wkSql & " INPMAN "
            wkSql = wkSql & ") VALUES ("
            wkSql = wkSql & " '" & PI_KaisyaCd & "', "
            wkSql = wkSql & " " & PI_UriDataNo & ", "
            wkSql = wkSql & " " & PI_UriMeiSeq & ", "
            wkSql = wkSql & " " & PI_NykDataNo & ", "
            wkSql = wkSql & " " & PI_KesiKin & ", "
            wkSql = wkSql & " '" & PI_MntYmd & "', "
            wkSql = wkSql & " '" & PI_MntYmd & "', "
            wkSql = wkSql & " '" & PI_MntYmd & "', "
            wkSql = wkSql & " '" & FK01.gstrInpMan & "' "
            wkSql = wkSql & ")"

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "売上消込データの追加に失敗しました。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
            End Select

            Insert_D16_URI_KESI = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Replaces KESI_KIN on the row keyed by sales DATA_NO, MEI_SEQ and receipt DATA_NO, and adds 1
    ''' to CNTER. The company condition uses FK01.gstrKaiCd rather than PI_KaisyaCd. When no row
    ''' matches it returns -150, the code the lock functions use for a missing row.
    ''' </summary>
    Function Update_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer, ByVal PI_UriMeiSeq As Integer, ByVal PI_NykDataNo As Integer, _
                                 ByVal PI_KesiKin As Decimal, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Update_D16_URI_KESI = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String
            Dim wkHenkoCount As Integer

            wkSql = ""
            wkSql = wkSql & "UPDATE D16_URI_KESI "
            wkSql = wkSql & "SET "
            wkSql = wkSql & " KESI_KIN = " & PI_KesiKin & ", "
            wkSql = wkSql & " MNT_YMD = '" & PI_MntYmd & "', "
            wkSql = wkSql & " CHG_YMD = '" & PI_MntYmd & "', "
            wkSql = wkSql & " INPMAN = '" & FK01.gstrInpMan & "', "
            wkSql = wkSql & " CNTER = CNTER + 1 "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_UriDataNo & " AND "
            wkSql = wkSql & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            wkSql = wkSql & " NYUKN_DATA_NO = " & PI_NykDataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, wkHenkoCount)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    If wkHenkoCount = 0 Then
                        Update_D16_URI_KESI = -150
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                        & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                        Exit Function
                    End If
                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
            End Select

            Update_D16_URI_KESI = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Deletes the single settlement row for one sales line and one receipt; finding nothing to
    ''' delete is not an error.
    ''' </summary>
    Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer, ByVal PI_UriMeiSeq As Integer, ByVal PI_NykDataNo As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer
        Delete_D16_URI_KESI = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM D16_URI_KESI "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_UriDataNo & " AND "
            wkSql = wkSql & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            wkSql = wkSql & " NYUKN_DATA_NO = " & PI_NykDataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
            End Select

            Delete_D16_URI_KESI = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Deletes every settlement row that names PI_NykDataNo, whatever the sales slip.
    ''' DeleteOneDenpyo uses this overload to drop all links of a removed receipt.
    ''' </summary>
    Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_NykDataNo As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer
        Delete_D16_URI_KESI = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "DELETE FROM D16_URI_KESI "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " NYUKN_DATA_NO = " & PI_NykDataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
            End Select

            Delete_D16_URI_KESI = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Creates settlement rows for every line of sales slip PI_UriDataNo whose code has GENKAKE_FL
    ''' Kake, all pointing at receipt PI_NykDataNo. KESI_KIN is the line's IKKATUZEI when the code's
    ''' ZEIDEN_FL is ZeiLine, and its KIN otherwise. A line whose chosen amount is 0 is skipped.
    ''' Example: a ZeiLine line with IKKATUZEI 80 gives 80, while an ordinary line with KIN 0 adds
    ''' no row.
    ''' </summary>
    Function Insert_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer,
                                 ByVal PI_NykDataNo As Integer, _
                                 ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Insert_D16_URI_KESI = C_ERROR

        Dim wkCom01Err As Com01Def.Com01Err
        Dim sql As New StringBuilder(1000)
        Try
            PO_ErrMsg = ""
            sql.Length = 0
            sql.AppendLine("INSERT INTO D16_URI_KESI (")
            sql.AppendLine(" KAISYA_CD, ")
            sql.AppendLine(" DATA_NO, ")
            sql.AppendLine(" MEI_SEQ, ")
            sql.AppendLine(" NYUKN_DATA_NO, ")
            sql.AppendLine(" KESI_KIN, ")
            sql.AppendLine(" TRK_YMD, ")
            sql.AppendLine(" MNT_YMD, ")
            sql.AppendLine(" CHG_YMD, ")
            sql.AppendLine(" INPMAN ")
            sql.AppendLine(") ")
            sql.AppendLine("SELECT ")
            sql.AppendLine(" D12.KAISYA_CD, ")
            sql.AppendLine(" D12.DATA_NO, ")
            sql.AppendLine(" D12.MEI_SEQ, ")
            sql.AppendLine(" " & PI_NykDataNo & " AS NYUKN_DATA_NO, ")
            sql.AppendLine(" (CASE C06.ZEIDEN_FL ")
            sql.AppendLine("   WHEN " & FKDef.genmZeidenFl.ZeiLine & " THEN D12.IKKATUZEI ")
            sql.AppendLine("   ELSE D12.KIN ")
            sql.AppendLine("  END) AS KESI_KIN, ")
            sql.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            sql.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            sql.AppendLine(" '" & PI_MntYmd & "' AS CHG_YMD, ")
            sql.AppendLine(" '" & FK01.gstrInpMan & "' AS INPMAN ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D12_URI_BD AS D12 ")
            sql.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            sql.AppendLine("  (D12.KAISYA_CD = C06.KAISYA_CD AND ")
            sql.AppendLine("   D12.DENKU_CD = C06.DENKU_CD) ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" D12.DATA_NO = " & PI_UriDataNo & " AND ")
            sql.AppendLine(" C06.GENKAKE_FL = " & CInt(FKDef.genmGenKakeFl.Kake) & " AND ")
            sql.AppendLine(" NOT( ")
            sql.AppendLine("     (C06.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & " AND D12.IKKATUZEI = 0) OR ")
            sql.AppendLine("     (C06.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND D12.KIN = 0) ")
            sql.AppendLine("    ) AND ")
            sql.AppendLine(" D12.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            wkCom01Err = m_Com01.RunSql(sql.ToString(), 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "売上消込データの追加に失敗しました。" & vbCrLf _
                    & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Function
            End Select

            Insert_D16_URI_KESI = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Sets SIME_GO_HENKO_FL to 1 on every customer row of the session company whose SEQSK_CD and
    ''' SEIQ_SIM_YMD match the slip's billing code and closing date. Zero matching rows is accepted,
    ''' so a slip whose closing date differs from the customer's SEIQ_SIM_YMD leaves the flag alone.
    ''' </summary>
    Function Update_M32_TOKSK_SimegoOnly(ByVal PI_SeqskCd As String, ByVal PI_SimeYmd As String, _
                                         ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Update_M32_TOKSK_SimegoOnly = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim wkCom01Err As Com01Def.Com01Err
            Dim wkSql As String

            wkSql = ""
            wkSql = wkSql & "UPDATE M32_TOKSK SET "
            wkSql = wkSql & " SIME_GO_HENKO_FL = 1 "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " SEQSK_CD = '" & PI_SeqskCd & "' AND "
            wkSql = wkSql & " SEIQ_SIM_YMD = '" & PI_SimeYmd & "' AND "
            wkSql = wkSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'NOP
                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。" & vbCrLf _
                                & "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    Exit Function
            End Select

            Update_M32_TOKSK_SimegoOnly = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try
    End Function
End Class
