' Reads, writes and deletes payment vouchers, each a D81_SHA_HD header row with D82_SHA_BD body
' lines, together with the R21, R22 and R24 aggregate rows, the DR81/DR82 history rows and the
' D36_SIR_KESI link rows tied to a voucher. Reads build one SQL text from the shared m_Joken
' search conditions and map the joined rows into gtypShaHd values whose Bd list holds the lines.
' Writes follow each header's and line's KousinSiji flag, running lock checks, row writes,
' aggregate rebuilds and history inserts in a fixed order inside one transaction. The data
' routines report failure as an integer code plus a message instead of throwing.
Imports System.Text
''' <summary>
''' The only state kept between calls is the gateway m_Com01 and the search conditions in m_Joken.
''' One instance can therefore serve repeated reads and writes, as long as the caller resets m_Joken
''' between list reads.
''' </summary>
Public Class CLS_D81_Sha
#Region "　定数"
    Private Const C_CLASS_NAME As String = "CLS_D81_Sha"
#End Region
#Region "　変数"
    ''' <summary>
    ''' Gateway given to the constructor and never replaced. Every query, every SQL statement and
    ''' the BeginTrans, Commit and RollBack calls go through it. The single-voucher routines call
    ''' their helpers without opening a transaction of their own, so they rely on the one begun on
    ''' this object.
    ''' </summary>
    Private m_Com01 As Com01
    ''' <summary>
    ''' Search conditions read by MakeSqlRead. It is public so callers can fill it before
    ''' GetDenpyoLst. GetOneDenpyo overwrites it with a single data-number range, so a later list
    ''' read sees that range unless the caller runs Initialize again.
    ''' </summary>
    Public m_Joken As gtypSearch
    ''' <summary>
    ''' Write instruction for a header or a line. Skip, Add and Upd take the implicit values 0, 1
    ''' and 2 that follow Del = -1. Skip is what Initialize sets, so a freshly initialised header or
    ''' line is ignored by the write routines until the caller changes it.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip
        Add
        Upd
    End Enum
    ''' <summary>
    ''' One voucher as read from D81_SHA_HD, plus names from joined masters and its lines.
    ''' CNTER_Sir, the SIRSK_NM and *_RM fields and Max_MEI_SEQ come from the read only; the Insert
    ''' and Update routines never write them. Bd holds the body lines.
    ''' </summary>
    Public Structure gtypShaHd
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        Public DEN_NO As Integer
        Public SIHSK_CD As String
        Public SIRSK_CD As String
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public SIME_YMD As String
        Public SHADEN_SYU_FL As genmNyuShaDenSyuFl
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public FILE_PATH As String
        Public CHECK_FL As Integer
        Public DENH_FL As Integer
        Public TENSO_FL As genmTensoFl
        Public SIH_FL As genmShaFl
        Public FB_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Version counter loaded with the header. Lock_D81_SHA_HD compares it with the stored
        ''' value before an update or delete. The Initialize value of -1 tells that routine to skip
        ''' the comparison.
        ''' </summary>
        Public CNTER As Integer

        ''' <summary>
        ''' Supplier master counter, read through ISNULL(SR.CNTER, -1). A voucher whose supplier row
        ''' is missing therefore carries -1, and Lock_M42_SIRSK then skips its version comparison.
        ''' </summary>
        Public CNTER_Sir As Integer
        Public Bd As List(Of gtypShaBd)
        ''' <summary>
        ''' Instruction for the whole voucher, read only by WriteFromList. InsertOneDenpyo,
        ''' UpdateOneDenpyo and DeleteOneDenpyo do not read it; they act on each line's own
        ''' KousinSiji.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public SIRSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        Public Max_MEI_SEQ As Integer
        ''' <summary>
        ''' Resets every field to its empty value. TUKA_CD starts as JPY, RATE as 1, both counters
        ''' as -1 and KousinSiji as Skip. SetToStructHd calls this before filling a header, so a
        ''' reused header never keeps values from an earlier row.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            DEN_NO = 0
            SIHSK_CD = ""
            SIRSK_CD = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            SIME_YMD = ""
            SHADEN_SYU_FL = genmNyuShaDenSyuFl.Normal
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            TUKA_CD = "JPY"
            RATE = 1
            FILE_PATH = ""
            CHECK_FL = 0
            DENH_FL = 0
            TENSO_FL = genmTensoFl.Mi
            SIH_FL = genmShaFl.Mi
            FB_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1

            CNTER_Sir = -1
            ' A new list, rather than clearing the existing one, detaches this value from any copy
            ' that still holds the previous list. GetDenpyoLst depends on this: a header already
            ' added to its result keeps its lines when the working header is re-initialised.
            Bd = New List(Of gtypShaBd)
            Bd.Clear()
            KousinSiji = enmKouSiji.Skip

            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""

            Max_MEI_SEQ = 0
        End Sub
        ''' <summary>
        ''' Copies the header and gives both the copy and this instance new lists of copied lines,
        ''' so changing lines in one never shows in the other. A plain structure copy shares the Bd
        ''' list reference. Replacing Me.Bd as well also separates this instance from any earlier
        ''' copy that held the original list.
        ''' </summary>
        Public Function Clone() As gtypShaHd
            Dim wkObject As Object
            Dim ret As gtypShaHd
            Dim ListOrg As List(Of gtypShaBd)
            Dim ListClone As List(Of gtypShaBd)

            ' MemberwiseClone boxes a copy of this structure, and unboxing it with CType gives an
            ' independent header. Its Bd still points at this instance's list until it is replaced
            ' below.
            wkObject = Me.MemberwiseClone()
            If wkObject Is Nothing Then
                ret = New gtypShaHd
            Else
                ret = CType(wkObject, gtypShaHd)
            End If

            ListOrg = New List(Of gtypShaBd)
            ListClone = New List(Of gtypShaBd)
            ' Needs Bd to be a list, as Initialize guarantees. Each line is cloned once for this
            ' instance's new list and once for the copy's.
            For i As Integer = 0 To Bd.Count - 1
                ListOrg.Add(Bd.Item(i).Clone)
                ListClone.Add(Bd.Item(i).Clone)
            Next i
            Bd = ListOrg
            ret.Bd = ListClone
            Return ret
        End Function
    End Structure
    ''' <summary>
    ''' One body line from D82_SHA_BD plus names from joined masters. KousinSiji tells
    ''' UpdateOneDenpyo whether to insert, update or delete the line. DelChk and KousinSiji Del both
    ''' keep a line out of the header's TOTAL_KIN and LINE_CNT.
    ''' </summary>
    Public Structure gtypShaBd
        Public DelChk As Boolean
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        ''' <summary>
        ''' KIN alone feeds the header TOTAL_KIN. The ZEIOFF, ZEI and their KAIK_ and MIHA_ variants
        ''' are the columns summed into the R21, R22 and R24 rows.
        ''' </summary>
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public KAIK_KIN As Decimal
        Public KAIK_ZEIOFF As Decimal
        Public KAIK_ZEI As Decimal
        Public MIHA_KIN As Decimal
        Public MIHA_ZEIOFF As Decimal
        Public MIHA_ZEI As Decimal
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public TEG_NO As String
        Public FUR_YMD As String
        Public TEG_YMD As String
        Public KOZA_CD As String
        Public BIKOU As String
        Public TOKSK_CD As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Loaded from the stored line but compared by no lock routine in this class;
        ''' Update_D82_SHA_BD only increments the stored value.
        ''' </summary>
        Public CNTER As Integer
        Public KousinSiji As enmKouSiji
        Public DENKU_RM As String
        Public KAZEI_RM As String
        Public KOZA_NM As String
        Public KOZA_SYU As genmKozaSyu
        Public TOKSK_RM As String
        ''' <summary>
        ''' Resets a line to empty values. KOZA_SYU defaults to Futu and KousinSiji to Skip, so a
        ''' new line is written only after the caller sets Add.
        ''' </summary>
        Public Sub Initialize()
            DelChk = False
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            KAIK_KIN = 0
            KAIK_ZEIOFF = 0
            KAIK_ZEI = 0
            MIHA_KIN = 0
            MIHA_ZEIOFF = 0
            MIHA_ZEI = 0
            KAZEI_CD = ""
            ZEIRIT = 0
            TEG_NO = ""
            FUR_YMD = ""
            TEG_YMD = ""
            KOZA_CD = ""
            BIKOU = ""
            TOKSK_CD = ""
            CHECK_MK = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = enmKouSiji.Skip

            DENKU_RM = ""
            KAZEI_RM = ""
            KOZA_NM = ""
            KOZA_SYU = genmKozaSyu.Futu

            TOKSK_RM = ""
        End Sub
        ''' <summary>
        ''' Returns a field-by-field copy. Every field is a value or a string, so the copy can be
        ''' changed without affecting the original.
        ''' </summary>
        Public Function Clone() As gtypShaBd
            Dim wkObject As Object
            Dim ret As gtypShaBd

            wkObject = Me.MemberwiseClone()
            If wkObject Is Nothing Then
                ret = New gtypShaBd
            Else
                ret = CType(wkObject, gtypShaBd)
            End If
            Return ret
        End Function
    End Structure
    ''' <summary>
    ''' One D36_SIR_KESI row linking a purchase voucher line (DATA_NO and MEI_SEQ) to a payment
    ''' voucher (SHA_DATA_NO). The single-row insert and update routines use these fields as the
    ''' row's keys and amounts.
    ''' </summary>
    Public Structure gtypSirKesi
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public MEI_SEQ As Integer
        Public SHA_DATA_NO As Integer
        Public KESI_KIN As Decimal
        Public KAIK_KESI_KIN As Decimal
        Public MIHA_KESI_KIN As Decimal
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            MEI_SEQ = 0
            SHA_DATA_NO = 0
            KESI_KIN = 0
            KAIK_KESI_KIN = 0
            MIHA_KESI_KIN = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Filter used by MakeSqlRead. An integer of 0 or an empty string adds no condition for that
    ''' field; the company code is always applied. The DenNo bounds are strings, so they may hold
    ''' numeric or other text. A non-empty OrderBy replaces the default sort.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        Public DenNo_Fr As String
        Public DenNo_To As String
        Public SihskCd As String
        Public SirskCd As String
        Public TanCd As String
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public MstSihskCd As String
        Public SimeYmd_Fr As String
        Public Inpman As String
        Public OrderBy As String
        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            DenNo_Fr = ""
            DenNo_To = ""
            SihskCd = ""
            SirskCd = ""
            TanCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            MstSihskCd = ""
            SimeYmd_Fr = ""
            Inpman = ""
            OrderBy = ""
        End Sub
    End Structure
#End Region

#Region "　初期処理＆終了処理"
    ''' <summary>
    ''' 初期処理（共通クラスの受け取り）
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Refuses a missing gateway at construction, because every other method uses m_Com01
        ' without checking it.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D81_Sha初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        '変数の初期化
        m_Joken.Initialize()
    End Sub
#End Region

#Region "　支払データ　単一伝票の読み込み　(Public GetOneDenpyo)"
    ''' <summary>
    ''' 支払データの一伝票読み込み
    ''' </summary>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_Struct">データを設定する構造体(破棄します)</param>
    ''' <returns> 0:正常終了  0以外:エラー
    ''' <para> -255:致命的なエラー</para>
    ''' <para>   15:対象データが存在しない</para>
    ''' </returns>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                 ByRef PO_Struct As gtypShaHd, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Loads one voucher by data number into PO_Struct. It narrows the shared m_Joken to
        ' exactly that number, builds the read SQL, maps the first row to the header and maps
        ' every row to a line. The result stays -255 unless a Return sets 0 or 15, so a thrown
        ' exception or a failed query reports -255 with PO_ErrMsg filled.
        GetOneDenpyo = -255

        'ADOとのやり取りのため
        Dim wkSql As String
        Dim wkCom01Err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow

        Try
            PO_ErrMsg = ""
            '********************************************************
            '検索条件のセット
            '********************************************************
            With m_Joken
                ' Initialize clears any list filters a caller left in m_Joken; a leftover supplier
                ' or date filter could otherwise hide the requested voucher and yield 15. The
                ' change stays in m_Joken after this call returns.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With
            '********************************************************
            'データの読み込み
            '********************************************************
            'SQL文の生成
            wkSql = MakeSqlRead(PI_GetHdOnly)
            'データセットにデータ取得
            ds = New DataSet()
            ' ExecuteAdapter fills ds with the query result. Its Inv result is treated as no rows
            ' found, which this routine reports as 15.
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, ds, "")

            'データの取得結果のチェック
            If wkCom01Err <> Com01Def.Com01Err.Ok Then
                ' Inv is checked first so that an empty result returns 15 without an error
                ' message. Every other non-Ok result leaves -255 with a read-failure message.
                If wkCom01Err = Com01Def.Com01Err.Inv Then
                    'データが一件も読み込めていなければ
                    Return 15
                End If
                PO_ErrMsg = "支払データの読み込みに失敗しました。"
                Exit Function
            End If
            '********************************************************
            'データの設定
            '********************************************************
            dt = ds.Tables(0)
            ' The header columns repeat on every joined row, so the first row is enough for the
            ' header. SetToStructHd initialises PO_Struct first, discarding anything the caller
            ' left in it.
            dr = dt.Rows(0)
            'ヘッダー部
            SetToStructHd(dr, PO_Struct)
            ' With PI_GetHdOnly the query has no body columns, and Bd stays empty. Otherwise each
            ' row carries one line. A voucher with no lines still yields one row from the LEFT
            ' JOIN; its NULL MEI_SEQ makes SetToStructBd skip the row, leaving Bd empty.
            If PI_GetHdOnly = False Then
                'ボディ部
                For i As Integer = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    SetToStructBd(dr, PO_Struct)
                Next i
            End If

            dt = Nothing
            Return 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method, so the message ends with this class
            ' and method name. The return code stays at the default -255.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                     & vbCrLf & objStack.GetMethod.Name
            Exit Function
        Finally
            'データセットを閉じる
            Try
                ' Disposal runs on every exit path, including the early Return 15. Its own failure
                ' is swallowed so it cannot replace the result already chosen.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
#End Region

#Region "　支払データ　伝票一覧の読み込み　(Public GetDenpyoLst)"
    ''' <summary>
    ''' 支払データの伝票一覧データリストの読み込み
    ''' </summary>
    ''' <param name="PO_DataList">データリスト(nothing不可　破棄します)</param>
    ''' <returns> 0:正常終了  0以外:エラー
    ''' <para> -255:致命的なエラー</para>
    ''' </returns>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypShaHd), _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Reads every voucher matching the caller's m_Joken into PO_DataList, one gtypShaHd per
        ' DATA_NO. The caller must set m_Joken first, and this routine does not touch it. It
        ' returns 0 on success, 15 when the query finds nothing and -255 otherwise.
        GetDenpyoLst = -255

        'ADOとのやり取りのため
        Dim wkSql As String
        Dim wkCom01Err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow

        '明細の1レコード分のデータを一時保持する
        Dim wkHd As New gtypShaHd

        Try
            PO_ErrMsg = ""
            '********************************************************
            '初期処理
            '********************************************************
            If PO_DataList Is Nothing Then
                ' A Nothing list gives -255 instead of being created here, because the list is the
                ' caller's ByRef output.
                PO_ErrMsg = "支払データを設定するリストがNothingです"
                Exit Function
            End If
            ' Existing contents are discarded first. After 15 the list is empty; after an
            ' exception in the loop it holds only the vouchers completed before the failure.
            PO_DataList.Clear()

            '********************************************************
            'データの読み込み
            '********************************************************
            'SQL文の生成（検索条件は直前にセットしておくこと）
            wkSql = MakeSqlRead(PI_GetHdOnly)
            '空のデータセットを生成
            ds = New DataSet()
            'アダプタを使用するとデータセットへデータがセットされる
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, ds, "")

            'データの取得結果のチェック
            If wkCom01Err <> Com01Def.Com01Err.Ok Then
                ' As in GetOneDenpyo, Inv means the filters matched nothing and gives 15; any
                ' other failure gives -255.
                If wkCom01Err = Com01Def.Com01Err.Inv Then
                    'データが一件も読み込めていなければ
                    Return 15
                End If
                PO_ErrMsg = "支払データの読み込みに失敗しました。"
                Exit Function
            End If
            '********************************************************
            'データの設定
            '********************************************************
            dt = ds.Tables(0)
            ' Seeds the working header from the first row, so the loop starts with a matching
            ' DATA_NO and never emits an empty header.
            dr = dt.Rows(0)
            'ヘッダー部
            SetToStructHd(dr, wkHd)
            ' Every row is visited, including row 0 already used for the header, so that row's
            ' line is also collected.
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows must arrive grouped by DATA_NO, which the default ORDER BY guarantees. A
                ' custom OrderBy that interleaves data numbers splits one voucher into several
                ' entries. Example: rows with DATA_NO 10, 10 and 11 add voucher 10 when the third
                ' row is reached, then load 11 from that row. The Add after the loop adds 11,
                ' giving two entries.
                If CType(dt.Rows(i).Item("DATA_NO"), Integer) <> wkHd.DATA_NO Then
                    'データNoが変わった場合
                    'リストに追加
                    PO_DataList.Add(wkHd)

                    '新伝票の先頭レコードをストラクチャに設定
                    dr = dt.Rows(i)
                    ' SetToStructHd re-initialises wkHd, which gives it a new Bd list. The entry
                    ' just added keeps the old list, so the lines already collected stay with
                    ' their own voucher.
                    Call SetToStructHd(dr, wkHd)
                End If

                ' The current row's line is added after any header switch, so the first row of a
                ' new voucher lands in that voucher's list. After the loop, the last voucher still
                ' held in wkHd is added to the result.
                If PI_GetHdOnly = False Then
                    dr = dt.Rows(i)
                    SetToStructBd(dr, wkHd)
                End If
            Next i
            'リストに追加
            PO_DataList.Add(wkHd)
            dt = Nothing
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                     & vbCrLf & objStack.GetMethod.Name
            Exit Function
        Finally
            'データセットを閉じる
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try


    End Function
#End Region

#Region "　支払データ読込SQL生成　(Private MakeSqlRead)"
    ''' <summary>
    ''' 支払データ 読み込みSQL生成
    ''' </summary>
    ''' <param name="PI_GetHdOnly">ヘッダのみの取得の場合はTrue(省略可　省略時はFalse)</param>
    ''' <returns>支払データ読込SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String
        ' Builds a SELECT over D81_SHA_HD with LEFT JOINs to the masters and, optionally, to the
        ' D82_SHA_BD lines and their masters. It then adds a WHERE built from m_Joken and an ORDER
        ' BY. The aliases (Bd_*, CNTER_Sir, the *_RM names) are the names SetToStructHd and
        ' SetToStructBd read, so renaming one here needs the same change there.
        Dim wkSb As New StringBuilder
        wkSb.Length = 0
        'レコードの取得選択、取得項目列挙
        wkSb.AppendLine("SELECT ")
        'Ｄ８１ヘッダー部
        wkSb.AppendLine(" SH.KAISYA_CD, ")
        wkSb.AppendLine(" SH.DATA_NO, ")
        wkSb.AppendLine(" SH.SETL_YMD, ")
        wkSb.AppendLine(" SH.MON_SIMYMD, ")
        wkSb.AppendLine(" SH.DEN_YMD, ")
        wkSb.AppendLine(" SH.DEN_NO, ")
        wkSb.AppendLine(" SH.SIHSK_CD, ")
        wkSb.AppendLine(" SH.SIRSK_CD, ")
        wkSb.AppendLine(" SH.TAN_CD, ")
        wkSb.AppendLine(" SH.BUKA_CD, ")
        wkSb.AppendLine(" SH.JIGYOU_CD, ")
        wkSb.AppendLine(" SH.SIME_YMD, ")
        wkSb.AppendLine(" SH.SHADEN_SYU_FL, ")
        wkSb.AppendLine(" SH.TEKI_CD, ")
        wkSb.AppendLine(" SH.TEKI_NM1, ")
        wkSb.AppendLine(" SH.TEKI_NM2, ")
        wkSb.AppendLine(" SH.TUKA_CD, ")
        wkSb.AppendLine(" SH.RATE, ")
        wkSb.AppendLine(" SH.FILE_PATH, ")
        wkSb.AppendLine(" SH.CHECK_FL, ")
        wkSb.AppendLine(" SH.DENH_FL, ")
        wkSb.AppendLine(" SH.TENSO_FL, ")
        wkSb.AppendLine(" SH.SIH_FL, ")
        wkSb.AppendLine(" SH.FB_FL, ")
        wkSb.AppendLine(" SH.TRK_YMD, ")
        wkSb.AppendLine(" SH.MNT_YMD, ")
        wkSb.AppendLine(" SH.CHG_YMD, ")
        wkSb.AppendLine(" SH.INPMAN, ")
        wkSb.AppendLine(" SH.CNTER, ")
        'ボディ部分はヘッダのみの取得の場合除外する
        If PI_GetHdOnly = False Then
            'Ｄ82ボディー部
            wkSb.AppendLine(" SB.MEI_SEQ, ")
            wkSb.AppendLine(" SB.LINE_NO, ")
            wkSb.AppendLine(" SB.DENKU_CD, ")
            wkSb.AppendLine(" SB.KIN, ")
            wkSb.AppendLine(" SB.ZEIOFF, ")
            wkSb.AppendLine(" SB.ZEI, ")
            wkSb.AppendLine(" SB.KAIK_KIN, ")
            wkSb.AppendLine(" SB.KAIK_ZEIOFF, ")
            wkSb.AppendLine(" SB.KAIK_ZEI, ")
            wkSb.AppendLine(" SB.MIHA_KIN, ")
            wkSb.AppendLine(" SB.MIHA_ZEIOFF, ")
            wkSb.AppendLine(" SB.MIHA_ZEI, ")
            wkSb.AppendLine(" SB.KAZEI_CD, ")
            wkSb.AppendLine(" SB.ZEIRIT, ")
            wkSb.AppendLine(" SB.TEG_NO, ")
            wkSb.AppendLine(" SB.FUR_YMD, ")
            wkSb.AppendLine(" SB.TEG_YMD, ")
            wkSb.AppendLine(" SB.KOZA_CD, ")
            wkSb.AppendLine(" SB.BIKOU, ")
            wkSb.AppendLine(" SB.TOKSK_CD, ")
            wkSb.AppendLine(" SB.CHECK_MK, ")
            ' The line audit columns get a Bd_ prefix because the header already selects columns
            ' with the same names. SetToStructBd reads the prefixed names.
            wkSb.AppendLine(" SB.TRK_YMD AS Bd_TRK_YMD, ")
            wkSb.AppendLine(" SB.MNT_YMD AS Bd_MNT_YMD, ")
            wkSb.AppendLine(" SB.CHG_YMD AS Bd_CHG_YMD, ")
            wkSb.AppendLine(" SB.INPMAN AS Bd_INPMAN, ")
            wkSb.AppendLine(" SB.CNTER AS Bd_CNTER, ")
            '参照項目
            '電区マスタ
            wkSb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            '課税マスタ
            wkSb.AppendLine(" ISNULL(KZH.KAZEI_RM, '') AS KAZEI_RM, ")
            '口座マスタ
            wkSb.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            ' The ISNULL defaults keep these reference columns non-NULL, so the CType and Trim
            ' calls in SetToStructBd work when a line has no matching master row. KOZA_SYU falls
            ' back to 0.
            wkSb.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
            '特定仕入先マスタ
            wkSb.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        End If
        '仕入先マスタ
        wkSb.AppendLine(" ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, ")
        wkSb.AppendLine(" ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, ")
        wkSb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        ' -1 for a missing supplier row is the same value that tells Lock_M42_SIRSK to skip its
        ' version comparison.
        wkSb.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")
        '担当者マスタ
        wkSb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        '事業所マスタ
        wkSb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        '入力者名称用
        wkSb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        ' The body joins below are added under the same flag as the body columns above. The SB,
        ' DK, KZ, TK and KZH aliases are therefore referenced only when their joins are present.
        wkSb.AppendLine("FROM ")
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Ｄ81ヘッダー部
        wkSb.AppendLine(" D81_SHA_HD AS SH ")
        If PI_GetHdOnly = False Then
            'D82ボディー部
            wkSb.AppendLine(" LEFT JOIN D82_SHA_BD AS SB ON ")
            ' LEFT JOIN keeps a header with no lines in the result, as one row with NULL body
            ' columns. The company condition sits in the ON clause, so headers without lines are
            ' not filtered out.
            wkSb.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            wkSb.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            '電区マスタ
            wkSb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            wkSb.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ")
            wkSb.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '口座マスタ
            wkSb.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            wkSb.AppendLine("   KZ.KOZA_CD = SB.KOZA_CD AND ")
            wkSb.AppendLine("   KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            '特定仕入先マスタ
            wkSb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            wkSb.AppendLine("   TK.TOKSK_CD = SB.TOKSK_CD AND ")
            wkSb.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '課税マスタ
            wkSb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZH ON ")
            wkSb.AppendLine("  (SB.KAZEI_CD = KZH.KAZEI ) ")
        End If
        '仕入先マスタ
        wkSb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        ' The master joins are LEFT JOINs, so a missing supplier, person in charge or office never
        ' drops the voucher; the ISNULL defaults in the column list then apply.
        wkSb.AppendLine("   SR.SIRSK_CD = SH.SIRSK_CD AND ")
        wkSb.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")
        '担当者マスタ
        wkSb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        wkSb.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
        wkSb.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        '事業所マスタ
        wkSb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        wkSb.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
        wkSb.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        '担当者マスタ(入力者名称)
        wkSb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        ' M29_TANTO is joined a second time under its own alias to name the user recorded in
        ' SH.INPMAN, separately from the person in charge in SH.TAN_CD.
        wkSb.AppendLine("   M29_INP.TAN_CD = SH.INPMAN AND ")
        wkSb.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '検索条件
        wkSb.AppendLine("WHERE ")
        'データNo(開始)
        With m_Joken
            ' An Integer compared with Nothing is compared with 0, so a DataNo_Fr or DataNo_To of
            ' 0 adds no bound. Each condition ends with AND. The company condition appended last
            ' closes the chain, so it must stay the final WHERE term.
            If .DataNo_Fr <> Nothing Then
                wkSb.AppendLine(" SH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            'データNo(終了)
            If .DataNo_To <> Nothing Then
                wkSb.AppendLine(" SH.DATA_NO <= " & .DataNo_To & " AND ")
            End If
            If .DenNo_Fr <> "" Then
                ' A numeric bound is written unquoted after conversion to Integer; for example,
                ' 00120 becomes SH.DEN_NO >= 120. Any other text is quoted after passing through
                ' Com06_ForSql.
                If IsNumeric(.DenNo_Fr) = True Then
                    wkSb.AppendLine(" SH.DEN_NO >= " & CStr(CType(.DenNo_Fr, Integer)) & " AND ")
                Else
                    wkSb.AppendLine(" SH.DEN_NO >= '" & Com06_ForSql(.DenNo_Fr, False) & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) = True Then
                    wkSb.AppendLine(" SH.DEN_NO <= " & CStr(CType(.DenNo_To, Integer)) & " AND ")
                Else
                    wkSb.AppendLine(" SH.DEN_NO <= '" & Com06_ForSql(.DenNo_To, False) & "' AND ")
                End If
            End If
            If .SihskCd <> "" Then
                wkSb.AppendLine(" SH.SIHSK_CD = '" & Com06_ForSql(.SihskCd, False) & "' AND ")
            End If
            If .SirskCd <> "" Then
                wkSb.AppendLine(" SH.SIRSK_CD = '" & Com06_ForSql(.SirskCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                wkSb.AppendLine(" SH.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .DenYmd_Fr <> "" Then
                wkSb.AppendLine(" SH.DEN_YMD >= '" & Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                wkSb.AppendLine(" SH.DEN_YMD <= '" & Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If
            ' This filter tests the supplier master's SIHSK_CD, not the header's own. When it is
            ' set, vouchers whose supplier row is missing have NULL there and drop out.
            If .MstSihskCd <> "" Then
                wkSb.AppendLine(" SR.SIHSK_CD = '" & Com06_ForSql(.MstSihskCd, False) & "' AND ")
            End If
            If .SimeYmd_Fr <> "" Then
                ' SIME_YMD has only a lower bound, and the value is passed through Com06_DDto99
                ' before it is quoted.
                wkSb.AppendLine(" SH.SIME_YMD >= '" & Com06_ForSql(Com06_DDto99(.SimeYmd_Fr), False) & "' AND ")
            End If
            If .Inpman <> "" Then
                wkSb.AppendLine(" SH.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            ' Always applied and always last, so the trailing AND of any earlier condition has a
            ' right-hand side.
            wkSb.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'ソート順(指定がある場合)
            wkSb.AppendLine("ORDER BY ")
            ' The default order, DATA_NO then LINE_NO, keeps each voucher's rows together and its
            ' lines in line-number order. GetDenpyoLst's grouping and the order of Bd rely on
            ' this.
            If .OrderBy = "" Then
                wkSb.AppendLine(" SH.DATA_NO ASC ")
                ' LINE_NO is added only when the body join exists, since SB is unknown in a
                ' header-only query.
                If PI_GetHdOnly = False Then
                    wkSb.AppendLine(" , SB.LINE_NO ASC ")
                End If
            Else
                ' A caller's OrderBy is inserted as written and replaces both default keys. It
                ' must keep rows of one DATA_NO adjacent for GetDenpyoLst to group them correctly.
                wkSb.AppendLine(" " & .OrderBy & " ")
            End If

        End With

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Return wkSb.ToString
    End Function
#End Region

#Region "　データ読込　構造体セット(Private SetToStructHd,SetToStructBd)"
    ''' <summary>
    ''' ストラクチャ コーディング一括取得　(ヘッダー部)
    ''' </summary>
    ''' <param name="PI_dr">データ行</param>
    ''' <param name="PO_Struct">設定するストラクチャ</param>
    ''' <remarks>PO_Structをクリアします。</remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As gtypShaHd)
        ' Initialize runs first, so fields the row does not supply (Bd, KousinSiji, Max_MEI_SEQ)
        ' start fresh and the header's previous lines are dropped. Columns read without ISNULL
        ' must be non-NULL, because CType of a database NULL to String or Integer throws and the
        ' caller then reports -255.
        PO_Struct.Initialize()
        'ヘッダー部
        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim
        ' DATA_NO is the value GetDenpyoLst compares against each following row to detect the
        ' start of the next voucher.
        PO_Struct.DATA_NO = CType(PI_dr.Item("DATA_NO"), Integer)
        PO_Struct.SETL_YMD = CType(PI_dr.Item("SETL_YMD"), String).Trim
        PO_Struct.MON_SIMYMD = CType(PI_dr.Item("MON_SIMYMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim
        PO_Struct.DEN_NO = CType(PI_dr.Item("DEN_NO"), Integer)
        PO_Struct.SIHSK_CD = CType(PI_dr.Item("SIHSK_CD"), String).Trim
        PO_Struct.SIRSK_CD = CType(PI_dr.Item("SIRSK_CD"), String).Trim
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim
        PO_Struct.SIME_YMD = CType(PI_dr.Item("SIME_YMD"), String).Trim
        ' Flag columns arrive as integers and are converted to their enums on assignment; values
        ' outside an enum's names are kept as numbers.
        PO_Struct.SHADEN_SYU_FL = CType(PI_dr.Item("SHADEN_SYU_FL"), genmNyuShaDenSyuFl)
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim
        PO_Struct.TUKA_CD = CType(PI_dr.Item("TUKA_CD"), String).Trim
        ' A blank currency code from the row falls back to JPY, the same default Initialize uses.
        If PO_Struct.TUKA_CD = "" Then
            PO_Struct.TUKA_CD = "JPY"
        End If
        PO_Struct.RATE = CType(PI_dr.Item("RATE"), Decimal)
        PO_Struct.FILE_PATH = CType(PI_dr.Item("FILE_PATH"), String).Trim
        PO_Struct.CHECK_FL = CType(PI_dr.Item("CHECK_FL"), Integer)
        PO_Struct.DENH_FL = CType(PI_dr.Item("DENH_FL"), Integer)
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), genmTensoFl)
        PO_Struct.SIH_FL = CType(PI_dr.Item("SIH_FL"), genmShaFl)
        PO_Struct.FB_FL = CType(PI_dr.Item("FB_FL"), Integer)
        ' Timestamps are held as text in the invariant yyyy/MM/dd HH:mm:ss form, so the string
        ' does not depend on the user's culture settings.
        PO_Struct.TRK_YMD = CType(PI_dr.Item("TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr.Item("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr.Item("CHG_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim
        PO_Struct.CNTER = CType(PI_dr.Item("CNTER"), Integer)

        ' CNTER_Sir and the name fields come from the ISNULL-wrapped master columns, so they read
        ' -1 or empty when a master row is missing.
        PO_Struct.CNTER_Sir = CType(PI_dr.Item("CNTER_Sir"), Integer)
        PO_Struct.SIRSK_NM1 = CType(PI_dr.Item("SIRSK_NM1"), String).Trim
        PO_Struct.SIRSK_NM2 = CType(PI_dr.Item("SIRSK_NM2"), String).Trim
        PO_Struct.SIRSK_RM = CType(PI_dr.Item("SIRSK_RM"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim
        PO_Struct.INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim

    End Sub
    ''' <summary>
    ''' ストラクチャ コーディング一括取得　(ボディー部)
    ''' </summary>
    ''' <param name="PI_dr">データ行</param>
    ''' <param name="PO_Struct">明細を追加するストラクチャ</param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As gtypShaHd)

        '明細が存在しない行(結合結果がNULL)は追加しない
        If PI_dr.IsNull("MEI_SEQ") Then
            Exit Sub
        End If
        ' Past the NULL check, each column is read without its own test. Every body column except
        ' the ISNULL-wrapped master names must therefore be non-NULL for a stored line.
        Dim ds_Shas As New gtypShaBd
        ds_Shas.Initialize()
        ' MEI_SEQ identifies the line within its voucher and is what Update_D82_SHA_BD and
        ' Delete_D82_SHA_BD later match on.
        ds_Shas.MEI_SEQ = CType(PI_dr.Item("MEI_SEQ"), Integer)
        ds_Shas.LINE_NO = CType(PI_dr.Item("LINE_NO"), Integer)
        ds_Shas.DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim
        ds_Shas.KIN = CType(PI_dr.Item("KIN"), Decimal)
        ds_Shas.ZEIOFF = CType(PI_dr.Item("ZEIOFF"), Decimal)
        ds_Shas.ZEI = CType(PI_dr.Item("ZEI"), Decimal)
        ds_Shas.KAIK_KIN = CType(PI_dr.Item("KAIK_KIN"), Decimal)
        ds_Shas.KAIK_ZEIOFF = CType(PI_dr.Item("KAIK_ZEIOFF"), Decimal)
        ds_Shas.KAIK_ZEI = CType(PI_dr.Item("KAIK_ZEI"), Decimal)
        ds_Shas.MIHA_KIN = CType(PI_dr.Item("MIHA_KIN"), Decimal)
        ds_Shas.MIHA_ZEIOFF = CType(PI_dr.Item("MIHA_ZEIOFF"), Decimal)
        ds_Shas.MIHA_ZEI = CType(PI_dr.Item("MIHA_ZEI"), Decimal)
        ds_Shas.KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim
        ds_Shas.ZEIRIT = CType(PI_dr.Item("ZEIRIT"), Integer)
        ds_Shas.TEG_NO = CType(PI_dr.Item("TEG_NO"), String).Trim
        ds_Shas.FUR_YMD = CType(PI_dr.Item("FUR_YMD"), String).Trim
        ds_Shas.TEG_YMD = CType(PI_dr.Item("TEG_YMD"), String).Trim
        ds_Shas.KOZA_CD = CType(PI_dr.Item("KOZA_CD"), String).Trim
        ' BIKOU is the only text field kept without Trim, so leading or trailing spaces in the
        ' note survive a read and a rewrite.
        ds_Shas.BIKOU = CType(PI_dr.Item("BIKOU"), String)
        ds_Shas.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim
        ds_Shas.CHECK_MK = CType(PI_dr.Item("CHECK_MK"), Integer)
        ds_Shas.TRK_YMD = CType(PI_dr.Item("Bd_TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        ds_Shas.MNT_YMD = CType(PI_dr.Item("Bd_MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        ds_Shas.CHG_YMD = CType(PI_dr.Item("Bd_CHG_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        ds_Shas.INPMAN = CType(PI_dr.Item("Bd_INPMAN"), String).Trim
        ds_Shas.CNTER = CType(PI_dr.Item("Bd_CNTER"), Integer)
        'ボディでは 更新時 一行ごとに　行単位でのロックを掛けるので
        'ここでは何もしない

        ds_Shas.DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim
        ds_Shas.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim
        ds_Shas.KOZA_NM = CType(PI_dr.Item("KOZA_NM"), String).Trim
        ' KOZA_SYU arrives as an integer, 0 when there is no account row, and is converted to
        ' genmKozaSyu on assignment.
        ds_Shas.KOZA_SYU = CType(PI_dr.Item("KOZA_SYU"), Integer)
        ds_Shas.TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim

        '読み込み時の明細の最大SEQ番号をセット
        If PO_Struct.Max_MEI_SEQ < ds_Shas.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = ds_Shas.MEI_SEQ
        End If

        'リストに追加
        PO_Struct.Bd.Add(ds_Shas)

    End Sub
#End Region
#Region "　リスト内のデータを　書き込み(新規追加Or更新Or削除)　(Public WriteFromList)"
    '''<summary>　 支払データ　リスト内の複数データを書き込み(新規追加or更新or削除)</summary>
    ''' <param name="PI_HdList">書き込むデータを保持するリスト</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PI_CanCommit">Trueならばトランザクション処理・Falseならば行わない</param>
    ''' <param name="PO_ErrMsg">失敗時のエラーメッセージ(破棄)</param>
    ''' <param name="PO_SaiWrnMsg">採番警告メッセージ(破棄)</param>
    ''' <returns> 0:正常終了  0以外:エラー
    ''' <para>   0:成功</para>
    ''' <para>-100:排他エラー　指定された</para>
    ''' <para>-150:排他エラー　存在しない</para>
    ''' <para>-255:エラー</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypShaHd), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String) As Integer

        ' Applies each header's KousinSiji in list order: Add inserts, Upd updates, Del deletes
        ' and Skip does nothing. The helpers are called with PI_CanCommit False, so every voucher
        ' shares the one transaction begun here when PI_CanCommit is True. The first failure stops
        ' the loop, and the Finally rolls back all vouchers written so far.
        WriteFromList = -255
        Dim ret As Integer

        ''''''''''''''''''''''''''''''''
        'トランザクション管理用
        Dim blnTrans As Boolean = False


        Try
            PO_ErrMsg = ""
            '初期処理
            If PI_HdList Is Nothing Then
                ' Nothing or an empty list counts as success, and no transaction is started.
                Return 0
            End If
            If PI_HdList.Count = 0 Then
                Return 0
            End If

            ''''''''''''''''''''''''''''''''''''''''''
            'トランザクション開始
            If PI_CanCommit = True Then
                ' When the caller passes False, it must already own a transaction; this routine
                ' then neither begins, commits nor rolls back.
                ret = m_Com01.BeginTrans()
                If ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' blnTrans records that this call owns an open transaction. It is cleared only
                ' after Commit, so any earlier exit makes the Finally roll back.
                blnTrans = True
            End If

            ' Vouchers are written one after another. A later failure also undoes the earlier
            ' ones, because nothing is committed until the loop ends.
            For i As Integer = 0 To PI_HdList.Count - 1

                '********************************************************
                '更新指示に応じた、書込処理
                '********************************************************
                Select Case PI_HdList.Item(i).KousinSiji
                    ' New vouchers get their data number, and possibly voucher number, inside
                    ' InsertOneDenpyo.
                    Case enmKouSiji.Add
                        '********************************************************
                        '新規追加
                        '********************************************************
                        ret = InsertOneDenpyo(PI_HdList.Item(i), _
                                         PI_MntYmd, _
                                         False, _
                                         PO_ErrMsg, _
                                         PO_SaiWrnMsg)
                        ' Any non-zero insert result, including the -100 and -150 lock codes, ends
                        ' the loop with the default -255. Only the update and delete branches pass
                        ' the lock codes through.
                        If ret <> Com01Def.Com01Err.Ok Then
                            Exit Function
                        End If

                    ' UpdateOneDenpyo compares the header's CNTER with the stored one, so each
                    ' header must still carry the CNTER it was read with.
                    Case enmKouSiji.Upd
                        '********************************************************
                        '更新
                        '********************************************************
                        ret = UpdateOneDenpyo(PI_HdList.Item(i), _
                                              PI_MntYmd, _
                                              False, _
                                              PO_ErrMsg)
                        Select Case ret
                            ' -150 and -100 are returned unchanged, so the caller can tell a
                            ' missing or changed row from other failures. Any other non-zero code
                            ' leaves -255.
                            Case -150, -100
                                '排他エラー
                                WriteFromList = ret
                                Exit Function
                            Case 0
                                '成功
                            Case Else
                                Exit Function
                        End Select

                        ' Exit Select only leaves the Case; the loop goes on with the next
                        ' voucher.
                        Exit Select

                    ' A delete needs only the keys, dates and counters of the header; its Bd list
                    ' is not consulted.
                    Case enmKouSiji.Del
                        '********************************************************
                        '削除
                        '********************************************************
                        '支払いデータを削除
                        ret = DeleteOneDenpyo(PI_HdList.Item(i), _
                                              PI_MntYmd, _
                                              False, _
                                              PO_ErrMsg)
                        Select Case ret
                            Case -150, -100
                                '排他エラー
                                WriteFromList = ret
                                Exit Function
                            Case 0
                                '成功
                            Case Else
                                Exit Function
                        End Select

                End Select
            Next

            ''''''''''''''''''''''''''''''
            'コミット
            If PI_CanCommit = True Then
                ' Commit runs once, after every voucher has succeeded. Clearing blnTrans keeps the
                ' Finally from rolling back a committed transaction.
                m_Com01.Commit()
                blnTrans = False
            End If

            Return 0

        Catch ex As Exception
            ' Any exception leaves -255 with a message naming this class and method. The Finally
            ' below still rolls back.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                     & vbCrLf & objStack.GetMethod.Name
            Exit Function
        Finally
            ''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション処理
            If PI_CanCommit = True Then
                If blnTrans = True Then
                    m_Com01.RollBack()
                    blnTrans = False
                End If
            End If
        End Try
    End Function
#End Region

#Region "　一伝票の追加　　(Public InsertOneDenpyo)"
    ''' <summary>
    ''' 一伝票追加　トランザクション「あり」
    ''' ヘッダー、ボディ、仕入先仕入支払累計
    ''' 仕入先支払累計、仕入先仕入支払前払累計の項目も追加
    ''' </summary>
    ''' <param name="PI_HdStruct">追加するデータ</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PI_CanCommit">Trueならばトランザクション処理・Falseならば行わない</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <param name="PO_SaiWrnMsg">採番警告メッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー -150:排他エラー　存在しない -100:排他エラー　指定された</returns>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypShaHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    ByRef PO_SaiWrnMsg As String) As Integer

        Dim wkSaiban As FK01.typSaiban
        ' Adds one voucher. It checks the voucher date, takes a new data number (and a voucher
        ' number unless the numbering method is Nyuryoku), and locks the supplier row. It then
        ' writes the header and the Add lines, builds the R21, R22 and R24 rows from what was
        ' written, and logs history when enabled. PI_HdStruct is ByRef, so the caller's variable
        ' receives the assigned DATA_NO and DEN_NO.
        InsertOneDenpyo = -255
        Dim ret As Integer

        ''''''''''''''''''''''''''''''''
        'トランザクション管理用
        Dim blnTrans As Boolean = False

        Try
            PO_ErrMsg = ""
            ' The warning output is cleared first, so a failed insert never carries a warning left
            ' over from an earlier call.
            PO_SaiWrnMsg = ""
            ''''''''''''''''''''''''''''''''''''''''''''''''
            '事前チェック
            ''''''''''''''''''''''''''''''''''''''''''''''''
            '入力可能年月日のチェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' The dates are compared as strings, so DEN_YMD and the configured bounds must
                ' share one fixed-width form for string order to match calendar order. A blank
                ' bound disables that side. The check runs before any transaction or numbering, so
                ' a rejected date takes no number.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション開始
            ''''''''''''''''''''''''''''''''''''''''''''''''
            If PI_CanCommit = True Then
                ' Begun only when this call owns the transaction. When called from WriteFromList,
                ' the outer transaction covers everything below.
                ret = m_Com01.BeginTrans()
                If ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                blnTrans = True
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            '各種の書込処理
            ''''''''''''''''''''''''''''''''''''''''''''''''
            'データNo採番
            ret = FK01_GetSaiban(True, _
                                 "3", _
                                 PI_HdStruct.DEN_YMD, _
                                 wkSaiban.SAIBANHOU, _
                                 wkSaiban.DATA_NO, _
                                 wkSaiban.DEN_NO, _
                                 PO_ErrMsg, _
                                 wkSaiban.MIN_NO, _
                                 wkSaiban.MAX_NO)
            ' FK01_GetSaiban is called with True, the literal 3 and the voucher date. It fills
            ' wkSaiban with the numbering method, the new data and voucher numbers and the range
            ' limits. A non-zero result ends with -255 and the message it supplied.
            If ret <> 0 Then
                Exit Function
            End If
            ' The new data number replaces whatever the caller supplied, and every write below
            ' keys on it.
            PI_HdStruct.DATA_NO = wkSaiban.DATA_NO
            ' With the Nyuryoku numbering method, the caller's DEN_NO is kept; with any other
            ' method, the generated number overwrites it.
            If wkSaiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                '採番方法が入力以外の場合は採番した伝票Noを設定する
                PI_HdStruct.DEN_NO = wkSaiban.DEN_NO
            End If

            '仕入先マスタの排他チェック
            ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier lock holds the M42_SIRSK row for the rest of the transaction. When
            ' CNTER_Sir is not -1, it fails with -100 if the supplier changed after the voucher
            ' was read. The lock codes are returned unchanged; other failures give -255.
            Select Case ret
                Case -150, -100
                    '排他エラー
                    InsertOneDenpyo = ret
                    Exit Function
                Case 0
                    '成功
                Case Else
                    Exit Function
            End Select

            '********************************************************
            '書込処理
            '********************************************************
            'ヘッダー部
            ret = Insert_D81_SHA_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header goes in first. Its TOTAL_KIN and LINE_CNT are computed inside
            ' Insert_D81_SHA_HD from the in-memory lines, not from the table.
            If ret <> 0 Then
                Exit Function
            End If
            'ボディー部
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' On a new voucher only Add lines are written. Lines marked Upd, Del or Skip are
                ' passed over, because no stored row exists for them yet.
                Select Case PI_HdStruct.Bd.Item(i).KousinSiji
                    Case enmKouSiji.Add
                        '新規追加
                        ret = Insert_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                 PI_HdStruct.Bd.Item(i), PI_MntYmd, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            'Ｒ系の更新
            'R21_SIRSHA
            ret = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' The R rows are built by INSERT ... SELECT from the stored header and lines, so they
            ' must follow the line inserts; run earlier, they would find no lines to aggregate.
            If ret <> 0 Then
                Exit Function
            End If
            'R22_SIHA
            ret = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            'R24_SIRSHAMAE
            ret = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If

            '履歴の作成
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '支払データヘッダ履歴の作成
                ret = Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                ' History is copied, tagged Insert, from the rows just written, and only when
                ' gunyRIREKI_KBN is Yes. Both the header and all its lines are copied.
                If ret <> 0 Then
                    Exit Function
                End If
                '支払データボディ履歴の作成(追加されたデータ全て)
                ret = Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If ret <> 0 Then
                    Exit Function
                End If
            End If

            ''''''''''''''''''''''''''''''
            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrans = False
            End If

            ' The range warning is built only after a successful commit and does not change the
            ' return code. Example: MAX_NO 999999 and DATA_NO 960000 leave 39999 numbers, under
            ' 50000, so the message reports 39,999 remaining. A MAX_NO of 0 skips the check.
            If wkSaiban.MAX_NO <> 0 Then
                If wkSaiban.MAX_NO - wkSaiban.DATA_NO < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf _
                                 & "伝票分類＝支払のデータNoが、" & vbCrLf _
                                 & "あと " & Format(wkSaiban.MAX_NO - wkSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf _
                                 & vbCrLf _
                                 & "システム担当者に連絡して下さい。"
                End If
            End If

            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                     & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                     & vbCrLf & objStack.GetMethod.Name

            Exit Function
        Finally
            ''''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション処理終了(失敗時ロールバック)
            If PI_CanCommit = True Then
                If blnTrans = True Then
                    m_Com01.RollBack()
                    blnTrans = False
                End If
            End If
        End Try
    End Function
#End Region

#Region "　単一伝票の更新　　(Public UpdateOneDenpyo)"
    ''' <summary>
    ''' 一伝票更新　トランザクション「あり」
    ''' ヘッダー・ボディの更新
    ''' 仕入先仕入支払累計、仕入先支払累計
    ''' 仕入先仕入支払前払累計の項目も更新
    ''' </summary>
    ''' <param name="PI_HdStruct">対象データ</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PI_CanCommit">Trueならばトランザクション処理・Falseならば行わない</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功  -255:エラー  -150:排他エラー　存在しない  -100:排他エラー　指定された</returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypShaHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Rewrites one voucher. After the date check it locks the supplier and header rows with
        ' version comparison and updates the header. It then removes the voucher's R21, R22 and
        ' R24 rows, applies each line's KousinSiji, rebuilds the R rows from the stored lines and
        ' logs history when enabled. The in-memory CNTER is not advanced, so the caller must
        ' reload the voucher before updating it again or Lock_D81_SHA_HD reports -100.
        UpdateOneDenpyo = -255
        Dim ret As Integer

        ''''''''''''''''''''''''''''''''
        'トランザクション管理用
        Dim blnTrans As Boolean = False

        Try
            ' The same date-range rule as InsertOneDenpyo applies, checked on the new DEN_YMD
            ' before any lock is taken.
            PO_ErrMsg = ""
            ''''''''''''''''''''''''''''''''''''''''''''''''
            '事前チェック
            ''''''''''''''''''''''''''''''''''''''''''''''''
            '入力可能年月日のチェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション開始
            ''''''''''''''''''''''''''''''''''''''''''''''''
            If PI_CanCommit = True Then
                ret = m_Com01.BeginTrans()
                If ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                blnTrans = True
            End If

            '仕入先マスタの排他チェック
            ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' Insert, update and delete all lock the supplier row before the header row, so every
            ' writer takes the two locks in the same order.
            Select Case ret
                Case -150, -100
                    '排他エラー
                    UpdateOneDenpyo = ret
                    Exit Function
                Case 0
                    '成功
                Case Else
                    Exit Function
            End Select

            '********************************************************
            '排他チェック
            '排他チェックは、ヘッダーのみ(ボディは削除/追加を行うことでロックを満たす)
            '********************************************************
            'ヘッダーのロックチェック
            ret = Lock_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' -150 means the header was deleted after it was read; -100 means its CNTER changed,
            ' that is, someone updated it in between. Both are returned as they are.
            Select Case ret
                ' The lines carry no check of their own, so a stale line list is detected only
                ' through the header's counter.
                Case -150, -100
                    '排他エラー
                    UpdateOneDenpyo = ret
                    Exit Function
                Case 0
                    '成功
                Case Else
                    Exit Function
            End Select

            '********************************************************
            '更新処理
            '********************************************************
            'ヘッダー
            ret = Update_D81_SHA_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            '対象伝票のＲ系データを削除
            ret = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' With the header written, the voucher's old R21, R22 and R24 rows are removed before
            ' the lines change and rebuilt after them, so the R tables reflect only the final
            ' lines.
            If ret <> 0 Then
                Exit Function
            End If
            ret = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            ret = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If

            'ボディの更新
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Skip lines are left as stored. Upd and Del address a stored line by MEI_SEQ, so
                ' those lines must keep the sequence they were read with. Add lines need a MEI_SEQ
                ' not already used in this voucher, or the insert reports a key conflict.
                Select Case PI_HdStruct.Bd.Item(i).KousinSiji
                    Case enmKouSiji.Add
                        '追加
                        ret = Insert_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                         PI_HdStruct.Bd.Item(i), PI_MntYmd, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Function
                        End If

                    ' An update of a line that is no longer stored returns -255 with a no-data
                    ' message and rolls back the whole voucher.
                    Case enmKouSiji.Upd
                        '更新
                        ret = Update_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                PI_HdStruct.Bd.Item(i), PI_MntYmd, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Function
                        End If

                    Case enmKouSiji.Del
                        ' MEI_SEQ is passed, so only this one line is removed; without it,
                        ' Delete_D82_SHA_BD would remove every line of the voucher.
                        ret = Delete_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, _
                                                PI_HdStruct.Bd.Item(i).MEI_SEQ)

                        If ret <> 0 Then
                            Exit Function
                        End If

                End Select

            Next

            'Ｒ系の更新
            'R21_SIRSHA
            ret = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            'R22_SIHA
            ret = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            'R24_SIRSHAMAE
            ret = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If

            '履歴の作成
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '支払データヘッダ履歴の作成
                ret = Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                ' The history is taken after all writes, so an Update log holds the new header and
                ' every remaining line, including ones this call did not change.
                If ret <> 0 Then
                    Exit Function
                End If
                '支払データボディ履歴の作成(更新されたデータ全て)
                ret = Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If ret <> 0 Then
                    Exit Function
                End If
            End If

            ''''''''''''''''''''''''''''''
            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrans = False
            End If
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                               & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                               & vbCrLf & objStack.GetMethod.Name

            Exit Function
        Finally
            ''''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション処理終了(失敗時ロールバック)
            If PI_CanCommit = True Then
                ' Same rollback rule as in InsertOneDenpyo, so a failure after the header update
                ' also restores the old R rows and lines.
                If blnTrans = True Then
                    m_Com01.RollBack()
                    blnTrans = False
                End If
            End If
        End Try

    End Function

#End Region

#Region "　単一伝票の削除　　(Public DeleteOneDenpyo)"
    ''' <summary>
    ''' 一伝票削除　トランザクション「あり」
    ''' ヘッダー・ボディの削除
    ''' 仕入先仕入支払累計、仕入先支払累計
    ''' 仕入先仕入支払前払累計、仕入消込データの項目も削除
    ''' </summary>
    ''' <param name="PI_HdStruct">対象データ</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PI_CanCommit">Trueならばトランザクション処理・Falseならば行わない</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功  -255:エラー  -150:排他エラー　存在しない  -100:排他エラー　指定された</returns>
    ''' <remarks>支払いデータ(D81_SHA_HD、D82_SHA_BD)の削除</remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypShaHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Removes one voucher and everything tied to it. After the date check and both locks, it
        ' logs history, then deletes the header, all lines, the R21, R22 and R24 rows and every
        ' D36_SIR_KESI row whose SHA_DATA_NO is this voucher. The Bd list plays no part; the
        ' deletes work on the stored rows.
        DeleteOneDenpyo = -255
        Dim ret As Integer

        ''''''''''''''''''''''''''''''''
        'トランザクション管理用
        Dim blnTrans As Boolean = False

        Try
            PO_ErrMsg = ""
            ''''''''''''''''''''''''''''''''''''''''''''''''
            '事前チェック
            ''''''''''''''''''''''''''''''''''''''''''''''''
            '入力可能年月日のチェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' The date range applies to deletion as well, so a voucher dated outside the
                ' allowed window cannot be removed.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If


            ''''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション開始
            ''''''''''''''''''''''''''''''''''''''''''''''''
            If PI_CanCommit = True Then
                ' As in the other single-voucher routines, the transaction is opened here only
                ' when the caller asks for it.
                ret = m_Com01.BeginTrans()
                If ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                blnTrans = True
            End If

            '仕入先マスタの排他チェック
            ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' Deletion also holds the supplier row, in the same order as insert and update.
            Select Case ret
                Case -150, -100
                    '排他エラー
                    DeleteOneDenpyo = ret
                    Exit Function
                Case 0
                    '成功
                Case Else
                    Exit Function
            End Select

            '********************************************************
            '排他チェック
            '対象のヘッダを排他チェックする
            '********************************************************
            'ヘッダーのロックチェック
            ret = Lock_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            Select Case ret
                ' A voucher already deleted elsewhere gives -150 here, before any history or
                ' delete runs.
                Case -150, -100
                    '排他エラー
                    DeleteOneDenpyo = ret
                    Exit Function
                Case 0
                    '成功
                Case Else
                    Exit Function
            End Select

            '伝票削除履歴(DR81_SHA_HD_LOG、DR82_SHA_BD_LOG)を作成
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '伝票削除履歴ヘッダ
                ret = Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                ' History must be written before the deletes, because the log routines copy the
                ' live rows with INSERT ... SELECT; after deletion they would copy nothing.
                If ret <> 0 Then
                    Exit Function
                End If
                '伝票削除履歴ボディー全部
                ret = Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If ret <> 0 Then
                    Exit Function
                End If
            End If

            '********************************************************
            '削除処理
            '対象のヘッダ、ボディを削除する
            '********************************************************
            'ヘッダー
            ret = Delete_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            'すべてのボディを削除
            ret = Delete_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' The line delete omits MEI_SEQ, so every stored line of the voucher goes, whatever
            ' the in-memory list holds.
            If ret <> 0 Then
                Exit Function
            End If
            '対応づけられたＲ行を削除
            ret = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            ' These aggregate deletes match rows with DEN_BNR_CD 3 for this data number; zero
            ' matched rows still counts as success.
            ret = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If
            ret = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If ret <> 0 Then
                Exit Function
            End If

            '********************************************************
            'Ｄ36_SIR_KESIの削除(該当削除データの支払いデータに対する削除)
            '********************************************************
            ret = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' The overload keyed only on SHA_DATA_NO clears every link to this voucher, whichever
            ' purchase lines they point to.
            If ret <> 0 Then
                Exit Function
            End If

            ''''''''''''''''''''''''''''''
            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrans = False
            End If

            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name

            Exit Function
        Finally
            ''''''''''''''''''''''''''''''''''''''''''''''''
            'トランザクション処理終了(失敗時ロールバック)
            If PI_CanCommit = True Then
                If blnTrans = True Then
                    m_Com01.RollBack()
                    blnTrans = False
                End If
            End If
        End Try

    End Function
#End Region

#Region "　　各種排他制御関連"
#Region "　　　各行単位での排他制御関連"
    ''' <summary>
    ''' 排他ロック　仕入先マスタ (M42_SIRSK)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SirskCd">仕入先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <param name="PI_OldCnter">取得済みのCNTER(省略可:新規追加時は指定しないこと)</param>
    ''' <returns>0:成功  -150:排他エラー　存在しない  -100:排他エラー　指定された  -255:エラー</returns>
    Public Function Lock_M42_SIRSK(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_SirskCd As String, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Reads the supplier row's CNTER WITH (UPDLOCK), which keeps the row locked until the
        ' surrounding transaction ends, then compares it with PI_OldCnter when one is given.
        ' Results: 0 locked and unchanged, -100 changed since read, -150 row missing, -255 lock
        ' conflict or any other failure. Outside a transaction the lock ends with the statement,
        ' which is why the writers call it only with a transaction open.
        Lock_M42_SIRSK = -255

        'ADOとのやり取りのため
        Dim wkSql As String
        Dim wkCom01Err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            '********************************************************
            '排他制御の為読み込み
            '********************************************************
            'SQL文の編集
            wkSql = ""
            ' The key values are placed into the statement text; the row is found by supplier code
            ' and company.
            wkSql &= "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            wkSql &= "WHERE "
            wkSql &= " SIRSK_CD = '" & PI_SirskCd & "' AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "
            '空のデータセットを生成
            ds = New DataSet()
            'SQLの発行
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, ds, "")

            '結果により処理分岐
            Select Case wkCom01Err
                ' Ok means at least one row came back, so Rows(0) exists below.
                Case Com01Def.Com01Err.Ok
                    '正常終了
                    '排他チェック
                    If PI_OldCnter <> -1 Then
                        ' Example: a supplier read with CNTER 4 that now holds 5 gives -100 and a
                        ' message naming the supplier code.
                        If CType(ds.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            '排他エラー
                            Lock_M42_SIRSK = -100
                            PO_ErrMsg = "対象の仕入先マスタに対して他端末もしくは自端末から更新処理が行われています。" _
                                      & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                            Exit Function
                        End If
                    End If

                ' A lock conflict reported by the gateway keeps the default -255, not -100, and
                ' gets its own message.
                Case Com01Def.Com01Err.LockErr
                    '排他エラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                                & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Function

                ' Inv, the no-rows result, is mapped to -150, meaning the row was deleted.
                Case Com01Def.Com01Err.Inv
                    '排他エラー
                    Lock_M42_SIRSK = -150
                    PO_ErrMsg = "対象の仕入先マスタは他端末もしくは自端末により削除されています。" _
                                & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Function

                ' Any other gateway result is a plain failure and keeps -255.
                Case Else
                    '上記以外は異常終了
                    PO_ErrMsg = "対象の仕入先マスタのロックに失敗しました。" _
                                & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Function

            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        Finally
            'データセットを閉じる
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 排他ロック　D31_SIR_HD
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <param name="PI_OldCnter">取得済みのCNTER(省略可:新規追加時は指定しないこと)</param>
    ''' <returns>0:成功  -150:排他エラー　存在しない  -100:排他エラー　指定された  -255:エラー</returns>
    Public Function Lock_D31_SIR_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Same UPDLOCK read and CNTER comparison as Lock_M42_SIRSK, applied to the D31_SIR_HD row
        ' for a data number and company. The return codes and their meanings match that routine.
        Lock_D31_SIR_HD = -255

        'ADOとのやり取りのため
        Dim wkSql As String
        Dim wkCom01Err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            '********************************************************
            '排他制御の為読み込み
            '********************************************************
            'SQL文の編集
            wkSql = ""
            wkSql &= "SELECT CNTER FROM D31_SIR_HD WITH (UPDLOCK) "
            wkSql &= "WHERE "
            ' The row is found by data number and company.
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "
            '空のデータセットを生成
            ds = New DataSet()
            'SQLの発行
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, ds, "")

            '結果により処理分岐
            Select Case wkCom01Err
                Case Com01Def.Com01Err.Ok
                    '正常終了
                    '排他チェック
                    If PI_OldCnter <> -1 Then
                        If CType(ds.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            '排他エラー
                            Lock_D31_SIR_HD = -100
                            PO_ErrMsg = "対象の仕入データに対して他端末もしくは自端末から更新処理が行われています。" _
                                      & vbCrLf & "(仕入データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                            Exit Function
                        End If
                    End If

                Case Com01Def.Com01Err.LockErr
                    '排他エラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                                & vbCrLf & "(仕入データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.Inv
                    '排他エラー
                    Lock_D31_SIR_HD = -150
                    PO_ErrMsg = "対象の仕入データは他端末もしくは自端末により削除されています。" _
                                & vbCrLf & "(仕入データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Else
                    '上記以外は異常終了
                    PO_ErrMsg = "対象の仕入データのロックに失敗しました。" _
                                & vbCrLf & "(仕入データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        Finally
            'データセットを閉じる
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 排他ロック　D81_SHA_HD
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <param name="PI_OldCnter">取得済みのCNTER(省略可:新規追加時は指定しないこと)</param>
    ''' <returns>0:成功  -150:排他エラー　存在しない  -100:排他エラー　指定された  -255:エラー</returns>
    Public Function Lock_D81_SHA_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Same pattern for the payment header. UpdateOneDenpyo and DeleteOneDenpyo pass the CNTER
        ' read with the voucher. A voucher updated in between has a higher stored CNTER, because
        ' Update_D81_SHA_HD adds 1, and is rejected with -100.
        Lock_D81_SHA_HD = -255

        'ADOとのやり取りのため
        Dim wkSql As String
        Dim wkCom01Err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            '********************************************************
            '排他制御の為読み込み
            '********************************************************
            'SQL文の編集
            wkSql = ""
            ' The UPDLOCK taken here is what makes the later header update and delete in the same
            ' transaction see a row no other writer is changing.
            wkSql &= "SELECT CNTER FROM D81_SHA_HD WITH (UPDLOCK) "
            wkSql &= "WHERE "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "
            '空のデータセットを生成
            ds = New DataSet()
            'SQLの発行
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, ds, "")

            '結果により処理分岐
            Select Case wkCom01Err
                Case Com01Def.Com01Err.Ok
                    '正常終了
                    '排他チェック
                    If PI_OldCnter <> -1 Then
                        If CType(ds.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            '排他エラー
                            Lock_D81_SHA_HD = -100
                            PO_ErrMsg = "対象の支払データに対して他端末もしくは自端末から更新処理が行われています。" _
                                      & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                            Exit Function
                        End If
                    End If

                Case Com01Def.Com01Err.LockErr
                    '排他エラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                                & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.Inv
                    '排他エラー
                    Lock_D81_SHA_HD = -150
                    PO_ErrMsg = "対象の支払データは他端末もしくは自端末により削除されています。" _
                                & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Else
                    '上記以外は異常終了
                    PO_ErrMsg = "対象の支払データのロックに失敗しました。" _
                                & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        Finally
            'データセットを閉じる
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Ｄ81_SHA_HD (支払いデータHD)へのデータの追加
    ''' </summary>
    ''' <param name="PI_HdStruct">追加するデータ</param>
    ''' <param name="PI_MntYmd">処理日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks>支払いデータ(D81_SHA_HD)の追加</remarks>
    Public Function Insert_D81_SHA_HD(ByRef PI_HdStruct As gtypShaHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Writes the header row. TOTAL_KIN and LINE_CNT are derived from Bd, CNTER starts at 0,
        ' and TRK_YMD, MNT_YMD and CHG_YMD all take PI_MntYmd. The text fields TEKI_NM1, TEKI_NM2
        ' and FILE_PATH pass through Com06_ForSql and get an N prefix.
        Insert_D81_SHA_HD = -255
        Dim ret As Com01Def.Com01Err
        '追加SQL文の作成
        Dim wkSb As New StringBuilder
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            wkSb.Length = 0
            ' The column list and the VALUES list below must stay in the same order, because
            ' values are matched by position.
            wkSb.AppendLine("INSERT INTO D81_SHA_HD (")
            wkSb.AppendLine(" KAISYA_CD, ")
            wkSb.AppendLine(" DATA_NO, ")
            wkSb.AppendLine(" SETL_YMD, ")
            wkSb.AppendLine(" MON_SIMYMD, ")
            wkSb.AppendLine(" DEN_YMD, ")
            wkSb.AppendLine(" DEN_NO, ")
            wkSb.AppendLine(" SIHSK_CD, ")
            wkSb.AppendLine(" SIRSK_CD, ")
            wkSb.AppendLine(" TAN_CD, ")
            wkSb.AppendLine(" BUKA_CD, ")
            wkSb.AppendLine(" JIGYOU_CD, ")
            wkSb.AppendLine(" SIME_YMD, ")
            wkSb.AppendLine(" SHADEN_SYU_FL, ")
            wkSb.AppendLine(" TEKI_CD, ")
            wkSb.AppendLine(" TEKI_NM1, ")
            wkSb.AppendLine(" TEKI_NM2, ")
            wkSb.AppendLine(" TUKA_CD, ")
            wkSb.AppendLine(" RATE, ")
            wkSb.AppendLine(" FILE_PATH, ")
            wkSb.AppendLine(" CHECK_FL, ")
            wkSb.AppendLine(" DENH_FL, ")
            wkSb.AppendLine(" TENSO_FL, ")
            wkSb.AppendLine(" SIH_FL, ")
            wkSb.AppendLine(" FB_FL, ")
            wkSb.AppendLine(" TOTAL_KIN, ")
            wkSb.AppendLine(" LINE_CNT, ")
            wkSb.AppendLine(" MNT_PG_ID, ")
            wkSb.AppendLine(" MNT_PC_NM, ")
            wkSb.AppendLine(" TRK_YMD, ")
            wkSb.AppendLine(" MNT_YMD, ")
            wkSb.AppendLine(" CHG_YMD, ")
            wkSb.AppendLine(" INPMAN, ")
            wkSb.AppendLine(" CNTER ")
            wkSb.AppendLine(") VALUES (")
            wkSb.AppendLine(" '" & PI_HdStruct.KAISYA_CD & "', ")
            wkSb.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            wkSb.AppendLine(" '" & PI_HdStruct.SETL_YMD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.MON_SIMYMD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.DEN_YMD & "', ")
            wkSb.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            wkSb.AppendLine(" '" & PI_HdStruct.SIHSK_CD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.SIRSK_CD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.TAN_CD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.BUKA_CD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.JIGYOU_CD & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.SIME_YMD & "', ")
            wkSb.AppendLine(" " & PI_HdStruct.SHADEN_SYU_FL & ", ")
            wkSb.AppendLine(" '" & PI_HdStruct.TEKI_CD & "', ")
            wkSb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            wkSb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.TUKA_CD & "', ")
            wkSb.AppendLine(" " & PI_HdStruct.RATE & ", ")
            wkSb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            wkSb.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            wkSb.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")
            wkSb.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ")
            wkSb.AppendLine(" " & PI_HdStruct.SIH_FL & ", ")
            wkSb.AppendLine(" " & PI_HdStruct.FB_FL & ", ")
            '合計金額を計算して設定(削除チェック以外のレコードの金額の合計 但し 相殺は集計しない)
            'LINE_CNTは相殺のみのデータでも件数に含める
            Dim LineCnt As Integer = 0  '明細のライン数(削除されていない明細の数)
            Dim TotalKin_NoSousai As Decimal = 0 '明細の金額合計(但し相殺は集計しない = Ｄ81に更新)
            ' Lines marked Del are skipped entirely. Of the rest, lines with DelChk unset count
            ' toward LINE_CNT, and those whose DENKU_CD is not 311 also add their KIN to
            ' TOTAL_KIN. Example: KIN 1000 with another code, 500 with code 311 and 200 with
            ' DelChk set give TOTAL_KIN 1000 and LINE_CNT 2.
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd.Item(i).KousinSiji <> enmKouSiji.Del Then
                    '非削除なら
                    If PI_HdStruct.Bd.Item(i).DelChk = False Then
                        Select Case PI_HdStruct.Bd.Item(i).DENKU_CD
                            Case Is <> "311"
                                '相殺以外の集計
                                TotalKin_NoSousai += PI_HdStruct.Bd.Item(i).KIN
                        End Select
                    End If
                    If PI_HdStruct.Bd.Item(i).DelChk = False Then
                        LineCnt += 1
                    End If
                End If
            Next i
            ' The two derived values take the TOTAL_KIN and LINE_CNT positions in the column list.
            wkSb.AppendLine(" " & TotalKin_NoSousai & ", ")
            wkSb.AppendLine(" " & LineCnt & ", ")
            'プログラムIDは実行中のプログラムのID
            wkSb.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            wkSb.AppendLine(" N'" & gstrTanmatuName & "', ")
            wkSb.AppendLine(" '" & PI_MntYmd & "', ")
            wkSb.AppendLine(" '" & PI_MntYmd & "', ")
            wkSb.AppendLine(" '" & PI_MntYmd & "', ")
            wkSb.AppendLine(" '" & PI_HdStruct.INPMAN & "', ")
            ' A new header starts at version 0; each Update_D81_SHA_HD adds 1.
            wkSb.AppendLine(" " & 0 & " ")  'CNTER
            wkSb.AppendLine(") ")

            ' PrKeyErr is reported as a duplicate key and LockErr as a lock conflict. Each gets
            ' its own message naming the data number, and both return -255.
            ret = m_Com01.RunSql(wkSb.ToString, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払データヘッダの追加に失敗しました。" _
                        & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name

            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Ｄ81_SHA_HD (支払いデータHD)データの編集
    ''' </summary>
    ''' <param name="PI_HdStruct">更新するデータ</param>
    ''' <param name="PI_MntYmd">処理日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks>支払いデータ(D81_SHA_HD)の更新</remarks>
    Public Function Update_D81_SHA_HD(ByRef PI_HdStruct As gtypShaHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Dim intTmp As Integer
        ' Overwrites every editable header column, found by DATA_NO and company. It recomputes
        ' TOTAL_KIN and LINE_CNT from Bd exactly as the insert does and adds 1 to CNTER, leaving
        ' TRK_YMD unchanged. It does not compare CNTER itself, so Lock_D81_SHA_HD must run first
        ' in the same transaction.
        Update_D81_SHA_HD = -255
        Dim ret As Com01Def.Com01Err
        '更新SQL文の作成
        Dim wkSb As New StringBuilder
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            wkSb.Length = 0
            ' KAISYA_CD, DATA_NO and TRK_YMD are not in the SET list, so keys and the creation
            ' time stay as first written.
            wkSb.AppendLine("UPDATE D81_SHA_HD SET ")
            wkSb.AppendLine(" SETL_YMD = '" & PI_HdStruct.SETL_YMD & "', ")
            wkSb.AppendLine(" MON_SIMYMD = '" & PI_HdStruct.MON_SIMYMD & "', ")
            wkSb.AppendLine(" DEN_YMD = '" & PI_HdStruct.DEN_YMD & "', ")
            wkSb.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            wkSb.AppendLine(" SIHSK_CD = '" & PI_HdStruct.SIHSK_CD & "', ")
            wkSb.AppendLine(" SIRSK_CD = '" & PI_HdStruct.SIRSK_CD & "', ")
            wkSb.AppendLine(" TAN_CD = '" & PI_HdStruct.TAN_CD & "', ")
            wkSb.AppendLine(" BUKA_CD = '" & PI_HdStruct.BUKA_CD & "', ")
            wkSb.AppendLine(" JIGYOU_CD = '" & PI_HdStruct.JIGYOU_CD & "', ")
            wkSb.AppendLine(" SIME_YMD = '" & PI_HdStruct.SIME_YMD & "', ")
            wkSb.AppendLine(" SHADEN_SYU_FL = " & PI_HdStruct.SHADEN_SYU_FL & ", ")
            wkSb.AppendLine(" TEKI_CD = '" & PI_HdStruct.TEKI_CD & "', ")
            wkSb.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            wkSb.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            wkSb.AppendLine(" TUKA_CD = '" & PI_HdStruct.TUKA_CD & "', ")
            wkSb.AppendLine(" RATE = " & PI_HdStruct.RATE & ", ")
            wkSb.AppendLine(" FILE_PATH = N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            wkSb.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            wkSb.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")
            wkSb.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ")
            wkSb.AppendLine(" SIH_FL = " & PI_HdStruct.SIH_FL & ", ")
            wkSb.AppendLine(" FB_FL = " & PI_HdStruct.FB_FL & ", ")

            '合計金額を計算して設定(削除チェック以外のレコードの金額の合計 但し 相殺は集計しない)
            'LINE_CNTは相殺のみのデータでも件数に含める
            Dim LineCnt As Integer = 0  '明細のライン数(削除されていない明細の数)
            Dim TotalKin_NoSousai As Decimal = 0 '明細の金額合計(但し相殺は集計しない = Ｄ81に更新)
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd.Item(i).KousinSiji <> enmKouSiji.Del Then
                    '非削除なら
                    If PI_HdStruct.Bd.Item(i).DelChk = False Then
                        Select Case PI_HdStruct.Bd.Item(i).DENKU_CD
                            Case Is <> "311"
                                '相殺以外の集計
                                TotalKin_NoSousai += PI_HdStruct.Bd.Item(i).KIN
                        End Select
                    End If
                    If PI_HdStruct.Bd.Item(i).DelChk = False Then
                        LineCnt += 1
                    End If
                End If
            Next i
            wkSb.AppendLine(" TOTAL_KIN = " & TotalKin_NoSousai & ", ")
            wkSb.AppendLine(" LINE_CNT = " & LineCnt & ", ")

            'プログラムIDは実行中のプログラムのID
            wkSb.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            wkSb.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")
            wkSb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            wkSb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            wkSb.AppendLine(" INPMAN = '" & PI_HdStruct.INPMAN & "', ")
            ' The increment is done in SQL, not by writing the loaded value, so any reader holding
            ' the old CNTER now fails the lock check. Example: a stored 3 becomes 4, and a screen
            ' still holding 3 gets -100.
            wkSb.AppendLine(" CNTER = (CNTER + 1) ")
            wkSb.AppendLine("WHERE ")
            ' The row is found by key alone; the version check has already been done by the lock
            ' routine.
            wkSb.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            wkSb.AppendLine(" KAISYA_CD = '" & PI_HdStruct.KAISYA_CD & "' ")

            ret = m_Com01.RunSql(wkSb.ToString, intTmp)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    If intTmp = 0 Then
                        ' intTmp receives the affected row count. 0 means the header vanished and
                        ' is reported as -255 with a no-data message.
                        PO_ErrMsg = "更新データがありませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                        Exit Function
                    End If
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払データヘッダの更新に失敗しました。" _
                        & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Ｄ81_SHA_HD (支払いデータHD)のデータの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks>支払いデータ(D81_SHA_HD)の削除</remarks>
    Public Function Delete_D81_SHA_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                       ByRef PO_ErrMsg As String) As Integer

        ' Deletes the header by key. Unlike the update, zero affected rows is not checked, so
        ' deleting a header that is already gone still returns 0.
        Delete_D81_SHA_HD = -255
        Try
            PO_ErrMsg = ""
            'SQL文の生成
            Dim wkSql As String
            Dim ret As Com01Def.Com01Err

            wkSql = ""
            ' Only the header row goes here; lines, aggregates and links are removed by their own
            ' routines in DeleteOneDenpyo.
            wkSql &= "DELETE FROM D81_SHA_HD "
            wkSql &= "WHERE "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払データヘッダの更新に失敗しました。" _
                        & vbCrLf & "(支払データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Ｄ82_SHA_BD (支払いデータBD)へのデータの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_BdStruct">追加するデータ</param>
    ''' <param name="PI_MntYmd">処理日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks>支払いデータ(D82_SHA_BD)の追加</remarks>
    Public Function Insert_D82_SHA_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PI_BdStruct As gtypShaBd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Inserts one line under the company and data number passed separately, because gtypShaBd
        ' holds no header keys. CNTER starts at 0, the three timestamps take PI_MntYmd, and the
        ' display-name fields are not stored.
        Insert_D82_SHA_BD = -255
        Dim ret As Com01Def.Com01Err
        '追加SQL文の作成
        Dim wkSql As String
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            wkSql = ""
            ' Built by plain concatenation in the same column order as the VALUES part below.
            wkSql &= "INSERT INTO D82_SHA_BD ("
            wkSql &= " KAISYA_CD, "
            wkSql &= " DATA_NO, "
            wkSql &= " MEI_SEQ, "
            wkSql &= " LINE_NO, "
            wkSql &= " DENKU_CD, "
            wkSql &= " KIN, "
            wkSql &= " ZEIOFF, "
            wkSql &= " ZEI, "
            wkSql &= " KAIK_KIN, "
            wkSql &= " KAIK_ZEIOFF, "
            wkSql &= " KAIK_ZEI, "
            wkSql &= " MIHA_KIN, "
            wkSql &= " MIHA_ZEIOFF, "
            wkSql &= " MIHA_ZEI, "
            wkSql &= " KAZEI_CD, "
            wkSql &= " ZEIRIT, "
            wkSql &= " TEG_NO, "
            wkSql &= " FUR_YMD, "
            wkSql &= " TEG_YMD, "
            wkSql &= " KOZA_CD, "
            wkSql &= " BIKOU, "
            wkSql &= " TOKSK_CD, "
            wkSql &= " CHECK_MK, "
            wkSql &= " TRK_YMD, "
            wkSql &= " MNT_YMD, "
            wkSql &= " CHG_YMD, "
            wkSql &= " INPMAN, "
            wkSql &= " CNTER "
            wkSql &= ") VALUES ("
            ' The header keys come from the parameters, so a voucher's DATA_NO assigned by
            ' numbering reaches its lines without being copied into each line structure.
            wkSql &= " '" & PI_KaisyaCd & "', "
            wkSql &= " " & PI_DataNo & ", "
            wkSql &= " " & PI_BdStruct.MEI_SEQ & ", "
            wkSql &= " " & PI_BdStruct.LINE_NO & ", "
            wkSql &= " '" & PI_BdStruct.DENKU_CD & "', "
            wkSql &= " " & PI_BdStruct.KIN & ", "
            wkSql &= " " & PI_BdStruct.ZEIOFF & ", "
            wkSql &= " " & PI_BdStruct.ZEI & ", "
            wkSql &= " " & PI_BdStruct.KAIK_KIN & ", "
            wkSql &= " " & PI_BdStruct.KAIK_ZEIOFF & ", "
            wkSql &= " " & PI_BdStruct.KAIK_ZEI & ", "
            wkSql &= " " & PI_BdStruct.MIHA_KIN & ", "
            wkSql &= " " & PI_BdStruct.MIHA_ZEIOFF & ", "
            wkSql &= " " & PI_BdStruct.MIHA_ZEI & ", "
            wkSql &= " '" & PI_BdStruct.KAZEI_CD & "', "
            wkSql &= " " & PI_BdStruct.ZEIRIT & ", "
            wkSql &= " '" & PI_BdStruct.TEG_NO & "', "
            wkSql &= " '" & PI_BdStruct.FUR_YMD & "', "
            wkSql &= " '" & PI_BdStruct.TEG_YMD & "', "
            wkSql &= " '" & PI_BdStruct.KOZA_CD & "', "
            ' BIKOU passes through Com06_ForSql with an N prefix, and is stored untrimmed as it
            ' was read.
            wkSql &= " N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', "
            wkSql &= " '" & PI_BdStruct.TOKSK_CD & "', "
            wkSql &= " " & PI_BdStruct.CHECK_MK & ", "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & PI_BdStruct.INPMAN & "', "
            wkSql &= " " & 0 & " "  'CNTER
            wkSql &= ") "

            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払データボディの追加に失敗しました。" _
                        & vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Ｄ82_SHA_BD (支払いデータBD)データの編集
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_BdStruct">更新するデータ</param>
    ''' <param name="PI_MntYmd">処理日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns> 0:成功 -255:エラー</returns>
    ''' <remarks>支払データボディ(D82_SHA_BD)の更新</remarks>
    Public Function Update_D82_SHA_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PI_BdStruct As gtypShaBd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Dim intCnt As Integer
        ' Overwrites one stored line found by DATA_NO, MEI_SEQ and company and adds 1 to its
        ' CNTER, leaving TRK_YMD unchanged. No version comparison is made. Zero affected rows
        ' gives -255 with a no-data message.
        Update_D82_SHA_BD = -255
        Dim ret As Com01Def.Com01Err
        '更新SQL文の作成
        Dim wkSql As String
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            wkSql = ""
            ' MEI_SEQ and the keys are not in the SET list, so a line keeps its identity while
            ' LINE_NO and the amounts change.
            wkSql &= "UPDATE D82_SHA_BD SET "
            wkSql &= " LINE_NO = " & PI_BdStruct.LINE_NO & ", "
            wkSql &= " DENKU_CD = '" & PI_BdStruct.DENKU_CD & "', "
            wkSql &= " KIN = " & PI_BdStruct.KIN & ", "
            wkSql &= " ZEIOFF = " & PI_BdStruct.ZEIOFF & ", "
            wkSql &= " ZEI = " & PI_BdStruct.ZEI & ", "
            wkSql &= " KAIK_KIN = " & PI_BdStruct.KAIK_KIN & ", "
            wkSql &= " KAIK_ZEIOFF = " & PI_BdStruct.KAIK_ZEIOFF & ", "
            wkSql &= " KAIK_ZEI = " & PI_BdStruct.KAIK_ZEI & ", "
            wkSql &= " MIHA_KIN = " & PI_BdStruct.MIHA_KIN & ", "
            wkSql &= " MIHA_ZEIOFF = " & PI_BdStruct.MIHA_ZEIOFF & ", "
            wkSql &= " MIHA_ZEI = " & PI_BdStruct.MIHA_ZEI & ", "
            wkSql &= " KAZEI_CD = '" & PI_BdStruct.KAZEI_CD & "', "
            wkSql &= " ZEIRIT = " & PI_BdStruct.ZEIRIT & ", "
            wkSql &= " TEG_NO = '" & PI_BdStruct.TEG_NO & "', "
            wkSql &= " FUR_YMD = '" & PI_BdStruct.FUR_YMD & "', "
            wkSql &= " TEG_YMD = '" & PI_BdStruct.TEG_YMD & "', "
            wkSql &= " KOZA_CD = '" & PI_BdStruct.KOZA_CD & "', "
            wkSql &= " BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', "
            wkSql &= " TOKSK_CD = '" & PI_BdStruct.TOKSK_CD & "', "
            wkSql &= " CHECK_MK = " & PI_BdStruct.CHECK_MK & ", "
            wkSql &= " MNT_YMD = '" & PI_MntYmd & "', "
            wkSql &= " CHG_YMD = '" & PI_MntYmd & "', "
            wkSql &= " INPMAN = '" & PI_BdStruct.INPMAN & "', "
            ' Incremented in SQL like the header's counter.
            wkSql &= " CNTER = (CNTER + 1) "
            wkSql &= "WHERE "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            ' MEI_SEQ in the WHERE limits the update to exactly one line of the voucher.
            wkSql &= " MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ret = m_Com01.RunSql(wkSql, intCnt)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    If intCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Function
                    End If
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払データボディの更新に失敗しました。" _
                        & vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

#End Region

#Region "　　　複数行削除 (Public Delete_D82_SHA_BD)"
    ''' <summary>
    ''' Ｄ82_SHA_BD (支払データBD)データの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">ＤＢアクセスエラー時のメッセージ</param>
    ''' <param name="PI_MeiSeq">対象明細SEQ(省略した場合は対象データNo配下の全ての行を削除する)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks>明細を削除する。支払データ削除処理時は全行削除のため明細SEQの省略が可能。</remarks>
    Public Function Delete_D82_SHA_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                       ByRef PO_ErrMsg As String, _
                                       Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        Delete_D82_SHA_BD = -255
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            Dim wkSql As String
            Dim ret As Com01Def.Com01Err

            wkSql = ""
            ' The AND after each condition is closed by the company condition, which therefore
            ' stays last whether or not MEI_SEQ is added.
            wkSql &= "DELETE FROM D82_SHA_BD "
            wkSql &= "WHERE "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            If PI_MeiSeq <> -1 Then
                wkSql &= " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message names either the single sequence or all lines, matching the
                    ' condition used.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
#End Region
#End Region

#Region "　履歴の作成"
    ''' <summary>
    ''' DR81_SHA_HD_LOG (支払履歴データヘッダ)の追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_LogKbn">履歴区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    Public Function Insert_DR81_SHA_HD_LOG(ByVal PI_KaisyaCd As String, _
                                           ByVal PI_DataNo As Integer, _
                                           ByVal PI_LogKbn As genmLogKbn, _
                                           ByVal PI_MntYmd As String, _
                                           ByRef PO_ErrMsg As String) As Integer
        ' Copies the stored header row into DR81_SHA_HD_LOG with INSERT ... SELECT, so it logs the
        ' table's state at call time: the new values after an insert or update, the last values
        ' before a delete. LOG_FL takes the numeric log kind and MNT_YMD and CHG_YMD take
        ' PI_MntYmd. TRK_YMD, TOTAL_KIN, LINE_CNT and CNTER are copied.
        Insert_DR81_SHA_HD_LOG = -255
        Dim ret As Com01Def.Com01Err
        '追加SQL文の作成
        Dim wkSb As New StringBuilder
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            wkSb.Length = 0
            ' The column list and the SELECT list below are matched by position, so both must
            ' change together.
            wkSb.AppendLine("INSERT INTO DR81_SHA_HD_LOG (")
            wkSb.AppendLine(" KAISYA_CD, ")
            wkSb.AppendLine(" DATA_NO, ")
            wkSb.AppendLine(" SETL_YMD, ")
            wkSb.AppendLine(" MON_SIMYMD, ")
            wkSb.AppendLine(" DEN_YMD, ")
            wkSb.AppendLine(" DEN_NO, ")
            wkSb.AppendLine(" SIHSK_CD, ")
            wkSb.AppendLine(" SIRSK_CD, ")
            wkSb.AppendLine(" TAN_CD, ")
            wkSb.AppendLine(" BUKA_CD, ")
            wkSb.AppendLine(" JIGYOU_CD, ")
            wkSb.AppendLine(" SIME_YMD, ")
            wkSb.AppendLine(" SHADEN_SYU_FL, ")
            wkSb.AppendLine(" TEKI_CD, ")
            wkSb.AppendLine(" TEKI_NM1, ")
            wkSb.AppendLine(" TEKI_NM2, ")
            wkSb.AppendLine(" TUKA_CD, ")
            wkSb.AppendLine(" RATE, ")
            wkSb.AppendLine(" FILE_PATH, ")
            wkSb.AppendLine(" CHECK_FL, ")
            wkSb.AppendLine(" DENH_FL, ")
            wkSb.AppendLine(" TENSO_FL, ")
            wkSb.AppendLine(" SIH_FL, ")
            wkSb.AppendLine(" FB_FL, ")
            wkSb.AppendLine(" LOG_FL, ")
            wkSb.AppendLine(" TOTAL_KIN, ")
            wkSb.AppendLine(" LINE_CNT, ")
            wkSb.AppendLine(" MNT_PG_ID, ")
            wkSb.AppendLine(" MNT_PC_NM, ")
            wkSb.AppendLine(" TRK_YMD, ")
            wkSb.AppendLine(" MNT_YMD, ")
            wkSb.AppendLine(" CHG_YMD, ")
            wkSb.AppendLine(" INPMAN, ")
            wkSb.AppendLine(" CNTER ")
            wkSb.AppendLine(") ")
            ' Reading from D81_SHA_HD rather than from the structure means the log records what
            ' the database holds, including the derived TOTAL_KIN and LINE_CNT.
            wkSb.AppendLine("SELECT ")
            wkSb.AppendLine(" SH.KAISYA_CD, ")
            wkSb.AppendLine(" SH.DATA_NO, ")
            wkSb.AppendLine(" SH.SETL_YMD, ")
            wkSb.AppendLine(" SH.MON_SIMYMD, ")
            wkSb.AppendLine(" SH.DEN_YMD, ")
            wkSb.AppendLine(" SH.DEN_NO, ")
            wkSb.AppendLine(" SH.SIHSK_CD, ")
            wkSb.AppendLine(" SH.SIRSK_CD, ")
            wkSb.AppendLine(" SH.TAN_CD, ")
            wkSb.AppendLine(" SH.BUKA_CD, ")
            wkSb.AppendLine(" SH.JIGYOU_CD, ")
            wkSb.AppendLine(" SH.SIME_YMD, ")
            wkSb.AppendLine(" SH.SHADEN_SYU_FL, ")
            wkSb.AppendLine(" SH.TEKI_CD, ")
            wkSb.AppendLine(" SH.TEKI_NM1, ")
            wkSb.AppendLine(" SH.TEKI_NM2, ")
            wkSb.AppendLine(" SH.TUKA_CD, ")
            wkSb.AppendLine(" SH.RATE, ")
            wkSb.AppendLine(" SH.FILE_PATH, ")
            wkSb.AppendLine(" SH.CHECK_FL, ")
            wkSb.AppendLine(" SH.DENH_FL, ")
            '削除時で赤黒転記ありの場合は転送フラグを置き換える
            If PI_LogKbn = genmLogKbn.Delete Then
                ' TENSO_FL is rewritten only for a Delete log with gunyAKAKUROTENKI_KBN set to
                ' Ari: a stored 1 is logged as 2, and every other value is logged as is. Insert
                ' and Update logs always copy TENSO_FL unchanged.
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    wkSb.AppendLine(" (CASE SH.TENSO_FL ")
                    wkSb.AppendLine("   WHEN " & 1 & " THEN " & 2 & " ")
                    wkSb.AppendLine("   ELSE SH.TENSO_FL ")
                    wkSb.AppendLine("  END) AS TENSO_FL, ")
                Else
                    wkSb.AppendLine(" SH.TENSO_FL, ")
                End If
            Else
                wkSb.AppendLine(" SH.TENSO_FL, ")
            End If
            wkSb.AppendLine(" SH.SIH_FL, ")
            wkSb.AppendLine(" SH.FB_FL, ")
            ' The log kind is written as a quoted number, the text of CInt(PI_LogKbn), leaving the
            ' conversion to the column type.
            wkSb.AppendLine(" '" & CInt(PI_LogKbn) & "', ")
            wkSb.AppendLine(" SH.TOTAL_KIN, ")
            wkSb.AppendLine(" SH.LINE_CNT, ")
            'プログラムIDは実行中のプログラムのID
            wkSb.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            wkSb.AppendLine(" '" & gstrTanmatuName & "', ")
            ' The original creation time is kept, while MNT_YMD and CHG_YMD record when this log
            ' entry was made.
            wkSb.AppendLine(" SH.TRK_YMD, ")
            wkSb.AppendLine(" '" & PI_MntYmd & "', ")
            wkSb.AppendLine(" '" & PI_MntYmd & "', ")
            ' A Delete log records the current user gstrInpMan as INPMAN; Insert and Update logs
            ' copy the stored INPMAN.
            If PI_LogKbn = genmLogKbn.Delete Then
                wkSb.AppendLine(" '" & gstrInpMan & "', ")
            Else
                wkSb.AppendLine(" SH.INPMAN, ")
            End If
            wkSb.AppendLine(" SH.CNTER ")
            wkSb.AppendLine("FROM ")
            wkSb.AppendLine(" D81_SHA_HD AS SH ")
            wkSb.AppendLine("WHERE ")
            wkSb.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            wkSb.AppendLine(" SH.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            ret = m_Com01.RunSql(wkSb.ToString, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払履歴データヘッダ　データNo[" & CStr(PI_DataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払履歴データヘッダ　データNo[" & CStr(PI_DataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払履歴データヘッダの追加に失敗しました。" _
                            & vbCrLf & "(支払履歴データヘッダ　データNo[" & CStr(PI_DataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' DR82_SHA_BD_LOG (支払履歴データボディ)の追加　対象データNoの全明細
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_LogKbn">履歴区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    Public Function Insert_DR82_SHA_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_DataNo As Integer, _
                                               ByVal PI_LogKbn As genmLogKbn, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer
        ' Copies every stored line of the voucher into DR82_SHA_BD_LOG in one INSERT ... SELECT; a
        ' voucher with no lines copies nothing. MNT_YMD and CHG_YMD take PI_MntYmd, INPMAN follows
        ' the same Delete rule as the header log, and TRK_YMD and CNTER are copied.
        Insert_DR82_SHA_BD_LOG_All = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            Dim ret As Com01Def.Com01Err

            'SQL文の生成
            wkSql = ""
            ' The column order here must match the SELECT list below position by position.
            wkSql &= "INSERT INTO DR82_SHA_BD_LOG ("
            wkSql &= " KAISYA_CD, "
            wkSql &= " DATA_NO, "
            wkSql &= " MEI_SEQ, "
            wkSql &= " LINE_NO, "
            wkSql &= " DENKU_CD, "
            wkSql &= " KIN, "
            wkSql &= " ZEIOFF, "
            wkSql &= " ZEI, "
            wkSql &= " KAIK_KIN, "
            wkSql &= " KAIK_ZEIOFF, "
            wkSql &= " KAIK_ZEI, "
            wkSql &= " MIHA_KIN, "
            wkSql &= " MIHA_ZEIOFF, "
            wkSql &= " MIHA_ZEI, "
            wkSql &= " KAZEI_CD, "
            wkSql &= " ZEIRIT, "
            wkSql &= " TEG_NO, "
            wkSql &= " FUR_YMD, "
            wkSql &= " TEG_YMD, "
            wkSql &= " KOZA_CD, "
            wkSql &= " BIKOU, "
            wkSql &= " TOKSK_CD, "
            wkSql &= " CHECK_MK, "
            wkSql &= " TRK_YMD, "
            wkSql &= " MNT_YMD, "
            wkSql &= " CHG_YMD, "
            wkSql &= " INPMAN, "
            wkSql &= " CNTER "
            wkSql &= ") "
            ' Lines are read from D82_SHA_BD, so the log reflects the lines after this call's
            ' writes, not the caller's in-memory list.
            wkSql &= "SELECT "
            wkSql &= " SB.KAISYA_CD, "
            wkSql &= " SB.DATA_NO, "
            wkSql &= " SB.MEI_SEQ, "
            wkSql &= " SB.LINE_NO, "
            wkSql &= " SB.DENKU_CD, "
            wkSql &= " SB.KIN, "
            wkSql &= " SB.ZEIOFF, "
            wkSql &= " SB.ZEI, "
            wkSql &= " SB.KAIK_KIN, "
            wkSql &= " SB.KAIK_ZEIOFF, "
            wkSql &= " SB.KAIK_ZEI, "
            wkSql &= " SB.MIHA_KIN, "
            wkSql &= " SB.MIHA_ZEIOFF, "
            wkSql &= " SB.MIHA_ZEI, "
            wkSql &= " SB.KAZEI_CD, "
            wkSql &= " SB.ZEIRIT, "
            wkSql &= " SB.TEG_NO, "
            wkSql &= " SB.FUR_YMD, "
            wkSql &= " SB.TEG_YMD, "
            wkSql &= " SB.KOZA_CD, "
            wkSql &= " SB.BIKOU, "
            wkSql &= " SB.TOKSK_CD, "
            wkSql &= " SB.CHECK_MK, "
            wkSql &= " SB.TRK_YMD, "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & PI_MntYmd & "', "
            ' On a Delete log every copied line records the current user instead of its stored
            ' INPMAN.
            If PI_LogKbn = genmLogKbn.Delete Then
                wkSql &= " '" & gstrInpMan & "', "
            Else
                wkSql &= " SB.INPMAN, "
            End If
            wkSql &= " SB.CNTER "
            wkSql &= "FROM "
            wkSql &= " D82_SHA_BD AS SB "
            wkSql &= "WHERE "
            wkSql &= " SB.DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " SB.KAISYA_CD = '" & PI_KaisyaCd & "' "

            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払履歴データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払履歴データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "支払履歴データボディの追加に失敗しました。" _
                            & vbCrLf & "(支払履歴データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
#End Region

#Region "　Ｒ系項目の追加・削除項目"
    ''' <summary>
    ''' 仕入先仕入支払累計(R21_SIRSHA)の追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">"001"などの３桁の文字列</param>
    ''' <param name="PI_DataNo">支払データNo</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
    ''' <returns>0:成功  -255:エラー</returns>
    Private Function Insert_R21_SIRSHA(ByVal PI_KaisyaCd As String, _
                                             ByVal PI_DataNo As Integer, _
                                             ByVal PI_MntYmd As String, _
                                             ByRef PO_ErrMsg As String) As Integer
        ' Builds R21_SIRSHA rows for one voucher: one row per DENKU_CD, grouping the stored lines
        ' and multiplying each column's sum by the DENKU master's KAIK_FUGO. Lines whose DENKU_CD
        ' has no C06_DENKU row, or has KAIK_FUGO 0, produce nothing. A voucher without lines
        ' produces no R21 rows.
        Insert_R21_SIRSHA = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            wkSql = ""
            '追加するヘッダでキーを検索して
            'その伝票データNoの金額がある科目をもれなく対象とする
            'R21_SIRSHA
            wkSql &= "INSERT INTO R21_SIRSHA ("
            wkSql &= " KAISYA_CD, "
            wkSql &= " SIHSK_CD, "
            wkSql &= " SIRSK_CD, "
            wkSql &= " SETL_YMD, "
            wkSql &= " MON_SIMYMD, "
            wkSql &= " DEN_YMD, "
            wkSql &= " JIGYOU_CD, "
            ''pk
            wkSql &= " DEN_BNR_CD, "
            ''pk
            wkSql &= " DATA_NO, "
            wkSql &= " DENKU_CD, "
            wkSql &= " ZEIOFF, "
            wkSql &= " ZEI, "
            wkSql &= " IKKATUZEI, "
            wkSql &= " KAIK_ZEIOFF, "
            wkSql &= " KAIK_ZEI, "
            wkSql &= " KAIK_IKKATUZEI, "
            wkSql &= " MIHA_ZEIOFF, "
            wkSql &= " MIHA_ZEI, "
            wkSql &= " MIHA_IKKATUZEI, "
            wkSql &= " KEIJO_FL, "
            wkSql &= " TRK_YMD, "
            wkSql &= " MNT_YMD, "
            wkSql &= " INPMAN "
            wkSql &= ") "
            wkSql &= "SELECT "
            wkSql &= " SH.KAISYA_CD, "
            wkSql &= " SH.SIHSK_CD, "
            wkSql &= " SH.SIRSK_CD, "
            wkSql &= " SH.SETL_YMD, "
            wkSql &= " SH.MON_SIMYMD, "
            wkSql &= " SH.DEN_YMD, "
            wkSql &= " SH.JIGYOU_CD, "
            ''pk
            wkSql &= " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            ''pk
            wkSql &= " SH.DATA_NO, "
            ' DEN_BNR_CD above is the first character of DENKU_CD; a code beginning with 3 gives
            ' 3. Together with DATA_NO and DENKU_CD it is among the columns marked pk.
            wkSql &= " SB.DENKU_CD, "

            ' Each sum is multiplied by KAIK_FUGO; for example, lines of one code with ZEIOFF 1000
            ' and 500 and KAIK_FUGO -1 give ZEIOFF -1500. IKKATUZEI repeats the ZEI sum, and the
            ' KAIK_ and MIHA_ columns follow the same pattern with their own line columns.
            wkSql &= " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "
            wkSql &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "
            wkSql &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS IKKATUZEI, "
            wkSql &= " (SUM(SB.KAIK_ZEIOFF) * DK.KAIK_FUGO) AS KAIK_ZEIOFF, "
            wkSql &= " (SUM(SB.KAIK_ZEI) * DK.KAIK_FUGO) AS KAIK_ZEI, "
            wkSql &= " (SUM(SB.KAIK_ZEI) * DK.KAIK_FUGO) AS KAIK_IKKATUZEI, "
            wkSql &= " (SUM(SB.MIHA_ZEIOFF) * DK.KAIK_FUGO) AS MIHA_ZEIOFF, "
            wkSql &= " (SUM(SB.MIHA_ZEI) * DK.KAIK_FUGO) AS MIHA_ZEI, "
            wkSql &= " (SUM(SB.MIHA_ZEI) * DK.KAIK_FUGO) AS MIHA_IKKATUZEI, "
            ' KEIJO_FL is written as the numeric value of genmKeijoFl.Sumi. INPMAN is the current
            ' user gstrInpMan, not the voucher's INPMAN.
            wkSql &= " " & CType(genmKeijoFl.Sumi, Integer) & " AS KEIJO_FL, "  '計上済み

            wkSql &= " '" & PI_MntYmd & "' AS TRK_YMD, "
            wkSql &= " '" & PI_MntYmd & "' AS MNT_YMD, "
            wkSql &= " '" & gstrInpMan & "' AS INPMAN "
            wkSql &= "FROM "
            wkSql &= " D81_SHA_HD AS SH "

            ' The inner joins drop lines without a header row in the same company and lines whose
            ' DENKU_CD has no master row in that company.
            wkSql &= " INNER JOIN D82_SHA_BD AS SB ON "
            wkSql &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            wkSql &= "   SH.DATA_NO = SB.DATA_NO) "

            wkSql &= " INNER JOIN C06_DENKU AS DK ON "
            wkSql &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSql &= "   SB.DENKU_CD = DK.DENKU_CD) "
            wkSql &= "WHERE "
            wkSql &= " DK.KAIK_FUGO <> 0 AND "
            wkSql &= " SH.DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " SH.KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkSql &= "GROUP BY "
            wkSql &= " SH.KAISYA_CD, "
            wkSql &= " SH.SIHSK_CD, "
            wkSql &= " SH.SIRSK_CD, "
            wkSql &= " SH.SETL_YMD, "
            wkSql &= " SH.MON_SIMYMD, "
            wkSql &= " SH.DEN_YMD, "
            wkSql &= " SH.JIGYOU_CD, "
            wkSql &= " SH.DATA_NO, "
            wkSql &= " SB.DENKU_CD, "
            ' KAIK_FUGO must appear in GROUP BY because it multiplies the sums outside any
            ' aggregate.
            wkSql &= " DK.KAIK_FUGO "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入先仕入支払累計の追加に失敗しました。" _
                        & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' 仕入先仕入支払累計(R21_SIRSHA)の削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">"001"などの３桁の文字列</param>
    ''' <param name="PI_DataNo">支払データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
    ''' <returns>0:成功  -255:エラー</returns>
    Private Function Delete_R21_SIRSHA(ByVal PI_KaisyaCd As String, _
                                             ByVal PI_DataNo As Integer, _
                                             ByRef PO_ErrMsg As String) As Integer
        ' Removes the R21 rows for the data number whose DEN_BNR_CD is 3 within the company. Zero
        ' matched rows counts as success, so UpdateOneDenpyo can call it before rebuilding even
        ' when no rows exist.
        Delete_R21_SIRSHA = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            wkSql = ""
            wkSql &= "DELETE FROM R21_SIRSHA "
            wkSql &= "WHERE "
            ' The fixed DEN_BNR_CD condition means only rows with that value are removed for this
            ' data number.
            wkSql &= " DEN_BNR_CD = '3' AND "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(仕入先仕入支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入先仕入支払累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(仕入先仕入支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same aggregation as Insert_R21_SIRSHA, written into R22_SIHA. The header's SIME_YMD is
    ''' stored as SIH_SIMYMD in place of SETL_YMD, MON_SIMYMD and DEN_YMD, and only ZEIOFF, ZEI and
    ''' IKKATUZEI are summed, each multiplied by KAIK_FUGO.
    ''' </summary>
    Private Function Insert_R22_SIHA(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer
        Insert_R22_SIHA = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            wkSql = ""
            '追加するヘッダでキーを検索して
            'その伝票データNoの金額がある科目をもれなく対象とする
            'R22_SIHA
            wkSql &= "INSERT INTO R22_SIHA ("
            wkSql &= " KAISYA_CD, "
            wkSql &= " SIHSK_CD, "
            wkSql &= " SIRSK_CD, "
            wkSql &= " SIH_SIMYMD, "
            wkSql &= " JIGYOU_CD, "
            ''pk
            wkSql &= " DEN_BNR_CD, "
            ''pk
            wkSql &= " DATA_NO, "
            wkSql &= " DENKU_CD, "
            wkSql &= " ZEIOFF, "
            wkSql &= " ZEI, "
            wkSql &= " IKKATUZEI, "
            wkSql &= " KEIJO_FL, "
            wkSql &= " TRK_YMD, "
            wkSql &= " MNT_YMD, "
            wkSql &= " INPMAN "
            wkSql &= ") "
            wkSql &= "SELECT "
            wkSql &= " SH.KAISYA_CD, "
            wkSql &= " SH.SIHSK_CD, "
            wkSql &= " SH.SIRSK_CD, "
            ' SIME_YMD is grouped on as well, so every R22 row of one voucher carries the header's
            ' SIME_YMD.
            wkSql &= " SH.SIME_YMD AS SIH_SIMYMD, "
            wkSql &= " SH.JIGYOU_CD, "
            ''pk
            wkSql &= " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            ''pk
            wkSql &= " SH.DATA_NO, "
            wkSql &= " SB.DENKU_CD, "

            wkSql &= " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "
            wkSql &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "
            wkSql &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS IKKATUZEI, "
            wkSql &= " " & CType(genmKeijoFl.Sumi, Integer) & " AS KEIJO_FL, "  '計上済み
            wkSql &= " '" & PI_MntYmd & "' AS TRK_YMD, "
            wkSql &= " '" & PI_MntYmd & "' AS MNT_YMD, "
            wkSql &= " '" & gstrInpMan & "' AS INPMAN "
            wkSql &= "FROM "
            wkSql &= " D81_SHA_HD AS SH "

            wkSql &= " INNER JOIN D82_SHA_BD AS SB ON "
            wkSql &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            wkSql &= "   SH.DATA_NO = SB.DATA_NO) "

            wkSql &= " INNER JOIN C06_DENKU AS DK ON "
            wkSql &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSql &= "   SB.DENKU_CD = DK.DENKU_CD) "
            wkSql &= "WHERE "
            wkSql &= " DK.KAIK_FUGO <> 0 AND "

            wkSql &= " SH.DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " SH.KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkSql &= "GROUP BY "
            wkSql &= " SH.KAISYA_CD, "
            wkSql &= " SH.SIHSK_CD, "
            wkSql &= " SH.SIRSK_CD, "
            wkSql &= " SH.SIME_YMD, "
            wkSql &= " SH.JIGYOU_CD, "
            wkSql &= " SH.DATA_NO, "
            wkSql &= " SB.DENKU_CD, "
            wkSql &= " DK.KAIK_FUGO "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入先支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入先支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入先支払累計の追加に失敗しました。" _
                            & vbCrLf & "(仕入先支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Removes the voucher's R22 rows with DEN_BNR_CD 3 in the company; zero matched rows counts as
    ''' success.
    ''' </summary>
    Private Function Delete_R22_SIHA(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer
        Delete_R22_SIHA = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            wkSql = ""
            wkSql &= "DELETE FROM R22_SIHA "
            wkSql &= "WHERE "
            wkSql &= " DEN_BNR_CD = '3' AND "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(仕入先支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入先支払累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(仕入先支払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same shape for R24_SIRSHAMAE, except that the multiplying factor is MHAR_FUGO and only lines
    ''' with a non-zero MHAR_FUGO are kept. A DENKU_CD can therefore appear in R21 and R22 but not
    ''' in R24, or the reverse, depending on which factor is zero.
    ''' </summary>
    Private Function Insert_R24_SIRSHAMAE(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer
        Insert_R24_SIRSHAMAE = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            wkSql = ""
            '追加するヘッダでキーを検索して
            'その伝票データNoの金額がある科目をもれなく対象とする
            'R24_SIRSHAMAE
            wkSql &= "INSERT INTO R24_SIRSHAMAE ("
            wkSql &= " KAISYA_CD, "
            wkSql &= " SIHSK_CD, "
            wkSql &= " SIRSK_CD, "
            wkSql &= " SETL_YMD, "
            wkSql &= " MON_SIMYMD, "
            wkSql &= " DEN_YMD, "
            wkSql &= " JIGYOU_CD, "
            ''pk
            wkSql &= " DEN_BNR_CD, "
            ''pk
            wkSql &= " DATA_NO, "
            wkSql &= " DENKU_CD, "
            wkSql &= " ZEIOFF, "
            wkSql &= " ZEI, "
            wkSql &= " IKKATUZEI, "
            wkSql &= " KEIJO_FL, "
            wkSql &= " TRK_YMD, "
            wkSql &= " MNT_YMD, "
            wkSql &= " INPMAN "
            wkSql &= ") "
            wkSql &= "SELECT "
            wkSql &= " SH.KAISYA_CD, "
            wkSql &= " SH.SIHSK_CD, "
            wkSql &= " SH.SIRSK_CD, "
            wkSql &= " SH.SETL_YMD, "
            wkSql &= " SH.MON_SIMYMD, "
            wkSql &= " SH.DEN_YMD, "
            wkSql &= " SH.JIGYOU_CD, "
            ''pk
            wkSql &= " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            ''pk
            wkSql &= " SH.DATA_NO, "
            wkSql &= " SB.DENKU_CD, "

            ' Example: lines of one code with ZEI 80 and 20 and MHAR_FUGO 1 give ZEI 100 in the
            ' R24 row.
            wkSql &= " (SUM(SB.ZEIOFF) * DK.MHAR_FUGO) AS ZEIOFF, "
            wkSql &= " (SUM(SB.ZEI) * DK.MHAR_FUGO) AS ZEI, "
            ' Unlike R21 and R22, IKKATUZEI here is always 0 rather than a copy of the ZEI sum.
            wkSql &= " 0 AS IKKATUZEI, "
            wkSql &= " " & CType(genmKeijoFl.Sumi, Integer) & " AS KEIJO_FL, "  '計上済み

            wkSql &= " '" & PI_MntYmd & "' AS TRK_YMD, "
            wkSql &= " '" & PI_MntYmd & "' AS MNT_YMD, "
            wkSql &= " '" & gstrInpMan & "' AS INPMAN "
            wkSql &= "FROM "
            wkSql &= " D81_SHA_HD AS SH "

            wkSql &= " INNER JOIN D82_SHA_BD AS SB ON "
            wkSql &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            wkSql &= "   SH.DATA_NO = SB.DATA_NO) "

            wkSql &= " INNER JOIN C06_DENKU AS DK ON "
            wkSql &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSql &= "   SB.DENKU_CD = DK.DENKU_CD) "
            wkSql &= "WHERE "
            ' The filter uses MHAR_FUGO, so the set of rows can differ from the R21 and R22 sets
            ' for the same voucher.
            wkSql &= " DK.MHAR_FUGO <> 0 AND "

            wkSql &= " SH.DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " SH.KAISYA_CD = '" & PI_KaisyaCd & "' "

            wkSql &= "GROUP BY "
            wkSql &= " SH.KAISYA_CD, "
            wkSql &= " SH.SIHSK_CD, "
            wkSql &= " SH.SIRSK_CD, "
            wkSql &= " SH.SETL_YMD, "
            wkSql &= " SH.MON_SIMYMD, "
            wkSql &= " SH.DEN_YMD, "
            wkSql &= " SH.JIGYOU_CD, "
            wkSql &= " SH.DATA_NO, "
            wkSql &= " SB.DENKU_CD, "
            wkSql &= " DK.MHAR_FUGO "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入先仕入支払前払累計の追加に失敗しました。" _
                        & vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Removes the voucher's R24 rows with DEN_BNR_CD 3 in the company; zero matched rows counts as
    ''' success.
    ''' </summary>
    Private Function Delete_R24_SIRSHAMAE(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer
        Delete_R24_SIRSHAMAE = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String
            wkSql = ""
            wkSql &= "DELETE FROM R24_SIRSHAMAE "
            wkSql &= "WHERE "
            ' Same fixed DEN_BNR_CD condition as the R21 and R22 deletes.
            wkSql &= " DEN_BNR_CD = '3' AND "
            wkSql &= " DATA_NO = " & PI_DataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入先仕入支払前払累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
#End Region


#Region "　仕入消込に関する項目"
    ''' <summary>
    ''' 仕入消込データ追加処理　単一レコード
    ''' </summary>
    ''' <param name="PI_SirKesiRec">仕入消込データ構造体</param>
    ''' <param name="PI_MntYmd">更新日時(登録日時と同じ)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    Public Function Insert_D36_SIR_KESI(ByVal PI_SirKesiRec As gtypSirKesi, _
                                         ByVal PI_MntYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer
        ' Inserts one D36_SIR_KESI row from the structure. The three timestamps take PI_MntYmd and
        ' INPMAN is the current user gstrInpMan. A row already stored with the same keys is
        ' reported through PrKeyErr and -255.
        Insert_D36_SIR_KESI = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String

            '追加
            wkSql = ""
            '仕入消込データ 追加
            wkSql &= "INSERT INTO D36_SIR_KESI ("
            wkSql &= " KAISYA_CD, "
            wkSql &= " DATA_NO, "
            wkSql &= " MEI_SEQ, "
            wkSql &= " SHA_DATA_NO, "
            wkSql &= " KESI_KIN, "
            wkSql &= " KAIK_KESI_KIN, "
            wkSql &= " MIHA_KESI_KIN, "
            wkSql &= " TRK_YMD, "
            wkSql &= " MNT_YMD, "
            wkSql &= " CHG_YMD, "
            wkSql &= " INPMAN "
            wkSql &= ") VALUES ("
            ' Values follow the column list position by position; the three amounts are taken from
            ' the structure as given.
            wkSql &= " '" & PI_SirKesiRec.KAISYA_CD & "', "
            wkSql &= " " & PI_SirKesiRec.DATA_NO & ", "
            wkSql &= " " & PI_SirKesiRec.MEI_SEQ & ", "
            wkSql &= " " & PI_SirKesiRec.SHA_DATA_NO & ", "
            wkSql &= " " & PI_SirKesiRec.KESI_KIN & ", "
            wkSql &= " " & PI_SirKesiRec.KAIK_KESI_KIN & ", "
            wkSql &= " " & PI_SirKesiRec.MIHA_KESI_KIN & ", "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & PI_MntYmd & "', "
            wkSql &= " '" & gstrInpMan & "' "
            wkSql &= ")"
            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入消込データの追加に失敗しました。" _
                        & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' 仕入消込データ更新処理　単一レコード
    ''' </summary>
    ''' <param name="PI_SirKesiRec">仕入消込データ構造体</param>
    ''' <param name="PI_MntYmd">更新日時(登録日時と同じ)</param>
    ''' <returns>0:成功 -150:更新対象なし -255:エラー</returns>
    Public Function Update_D36_SIR_KESI(ByVal PI_SirKesiRec As gtypSirKesi, _
                                         ByVal PI_MntYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer
        Dim intCnt As Integer
        ' Updates the three amounts of one link row, found by DATA_NO, MEI_SEQ, SHA_DATA_NO and
        ' company, and adds 1 to its CNTER. Unlike the other update routines in this class, zero
        ' affected rows returns -150 rather than -255.
        Update_D36_SIR_KESI = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String

            '更新
            wkSql = ""
            '仕入消込データ 更新
            wkSql &= "UPDATE D36_SIR_KESI "
            wkSql &= "SET "
            wkSql &= " KESI_KIN = " & PI_SirKesiRec.KESI_KIN & ", "
            wkSql &= " KAIK_KESI_KIN = " & PI_SirKesiRec.KAIK_KESI_KIN & ", "
            wkSql &= " MIHA_KESI_KIN = " & PI_SirKesiRec.MIHA_KESI_KIN & ", "
            wkSql &= " MNT_YMD = '" & PI_MntYmd & "', "
            wkSql &= " CHG_YMD = '" & PI_MntYmd & "', "
            wkSql &= " INPMAN = '" & gstrInpMan & "', "
            ' The counter is incremented, but no routine here compares it before this update.
            wkSql &= " CNTER = CNTER + 1 "
            wkSql &= "WHERE "
            wkSql &= " DATA_NO = " & PI_SirKesiRec.DATA_NO & " AND "
            wkSql &= " MEI_SEQ = " & PI_SirKesiRec.MEI_SEQ & " AND "
            wkSql &= " SHA_DATA_NO = " & PI_SirKesiRec.SHA_DATA_NO & " AND "
            wkSql &= " KAISYA_CD = '" & PI_SirKesiRec.KAISYA_CD & "' "
            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, intCnt)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    If intCnt = 0 Then
                        ' -150 is set before the message, so the caller receives it along with the
                        ' no-data text.
                        Update_D36_SIR_KESI = -150
                        PO_ErrMsg = "更新データがありませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                        Exit Function
                    End If
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入消込データの更新に失敗しました。" _
                        & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                                & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' 仕入消込データ削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SirDataNo">仕入データ側データNo</param>
    ''' <param name="PI_SirMeiSeq">仕入データ側明細SEQ</param>
    ''' <param name="PI_ShaDataNo">支払データ側データNo</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks></remarks>
    Public Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String, _
                                         ByVal PI_SirDataNo As Integer, _
                                         ByVal PI_SirMeiSeq As Integer, _
                                         ByVal PI_ShaDataNo As Integer, _
                                         ByRef PO_ErrMsg As String) As Integer

        ' Deletes the one link between a purchase line and a payment voucher. Zero deleted rows
        ' counts as success.
        Delete_D36_SIR_KESI = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String

            '削除
            wkSql = ""
            wkSql &= "DELETE FROM D36_SIR_KESI "
            wkSql &= "WHERE "
            ' All four key parts are required, so this overload never removes more than the one
            ' link.
            wkSql &= " DATA_NO = " & PI_SirDataNo & " AND "
            wkSql &= " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            wkSql &= " SHA_DATA_NO = " & PI_ShaDataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "]　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "]　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' 仕入消込データ削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_ShaDataNo">支払データ側データNo</param>
    ''' <returns>0:成功 -255:エラー</returns>
    ''' <remarks>消込は自分のどの明細とも対応されている関係上明細SEQの指定ができない</remarks>
    Public Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String, _
                                         ByVal PI_ShaDataNo As Integer, _
                                         ByRef PO_ErrMsg As String) As Integer

        ' Deletes every link whose SHA_DATA_NO is the given payment voucher, whatever purchase
        ' voucher or line it points to. DeleteOneDenpyo uses this overload.
        Delete_D36_SIR_KESI = -255
        Try
            PO_ErrMsg = ""
            Dim wkSql As String

            '削除
            wkSql = ""
            wkSql &= "DELETE FROM D36_SIR_KESI "
            wkSql &= "WHERE "
            ' The purchase-side keys are not tested, so links to several purchase vouchers go in
            ' one statement.
            wkSql &= " SHA_DATA_NO = " & PI_ShaDataNo & " AND "
            wkSql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSql, 0)
            Select Case ret
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(仕入消込データ　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(仕入消込データ　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
            End Select
            Return 0
        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' 仕入消込データのデータNo指定の一括追加処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SirDataNo">仕入データ側データNo</param>
    ''' <param name="PI_ShaDataNo">支払データ側データNo</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(破棄)</param>
    ''' <returns>0:成功 -255:エラー</returns>
    Public Function Insert_D36_SIR_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_SirDataNo As Integer, _
                                        ByVal PI_ShaDataNo As Integer, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer
        ' Creates one link row for each line of purchase voucher PI_SirDataNo whose DENKU master
        ' has GENKAKE_FL Cash, tying each to payment voucher PI_ShaDataNo. The amounts come from
        ' the purchase line through the CASE expressions below, and lines whose relevant amount is
        ' zero are skipped.
        Insert_D36_SIR_KESI = -255
        'SQL文の作成
        Dim wkSb As New StringBuilder
        Try
            PO_ErrMsg = ""

            'SQL文の生成
            wkSb.Length = 0
            wkSb.AppendLine("INSERT INTO D36_SIR_KESI (")
            wkSb.AppendLine(" KAISYA_CD, ")
            wkSb.AppendLine(" DATA_NO, ")
            wkSb.AppendLine(" MEI_SEQ, ")
            wkSb.AppendLine(" SHA_DATA_NO, ")
            wkSb.AppendLine(" KESI_KIN, ")
            wkSb.AppendLine(" KAIK_KESI_KIN, ")
            wkSb.AppendLine(" MIHA_KESI_KIN, ")
            wkSb.AppendLine(" TRK_YMD, ")
            wkSb.AppendLine(" MNT_YMD, ")
            wkSb.AppendLine(" CHG_YMD, ")
            wkSb.AppendLine(" INPMAN ")
            wkSb.AppendLine(") ")
            wkSb.AppendLine("SELECT ")
            wkSb.AppendLine(" D32.KAISYA_CD, ")
            wkSb.AppendLine(" D32.DATA_NO, ")
            wkSb.AppendLine(" D32.MEI_SEQ, ")
            ' The payment data number is a constant column, so every created link points at the
            ' same payment voucher.
            wkSb.AppendLine(" " & PI_ShaDataNo & " AS SHA_DATA_NO, ")
            wkSb.AppendLine(" (CASE ")
            ' For a DENKU with ZEIDEN_FL ZeiLine, KESI_KIN is the line's IKKATUZEI; for any other
            ' DENKU it is KIN.
            wkSb.AppendLine("   WHEN (C06.ZEIDEN_FL = " & CType(genmZeidenFl.ZeiLine, Integer) & ") THEN D32.IKKATUZEI ")
            wkSb.AppendLine("   ELSE D32.KIN ")
            wkSb.AppendLine("  END) AS KESI_KIN, ")
            wkSb.AppendLine(" (CASE ")
            ' The WHEN branches are tried in order, so a ZeiLine line uses KAIK_IKKATUZEI even if
            ' its DENKU_CD is 114. Example: a non-ZeiLine line with code 114 and KIN 3000 gives
            ' KESI 3000, KAIK 0 and MIHA 3000; one with another code and KIN 2000 gives 2000, 2000
            ' and 0.
            wkSb.AppendLine("   WHEN (C06.ZEIDEN_FL = " & CType(genmZeidenFl.ZeiLine, Integer) & ") THEN D32.KAIK_IKKATUZEI ")
            wkSb.AppendLine("   WHEN (D32.DENKU_CD = '114') THEN 0 ")
            wkSb.AppendLine("   ELSE D32.KIN ")
            wkSb.AppendLine("  END) AS KAIK_KESI_KIN, ")
            wkSb.AppendLine(" (CASE ")
            wkSb.AppendLine("   WHEN (C06.ZEIDEN_FL = " & CType(genmZeidenFl.ZeiLine, Integer) & ") THEN D32.MIHA_IKKATUZEI ")
            wkSb.AppendLine("   WHEN (D32.DENKU_CD = '114') THEN D32.KIN ")
            wkSb.AppendLine("   ELSE 0 ")
            wkSb.AppendLine("  END) AS MIHA_KESI_KIN, ")
            wkSb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            wkSb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            wkSb.AppendLine(" '" & PI_MntYmd & "' AS CHG_YMD, ")
            wkSb.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
            wkSb.AppendLine("FROM ")
            ' Lines are read from D32_SIR_BD, so the purchase voucher's lines must already be
            ' stored when this runs.
            wkSb.AppendLine(" D32_SIR_BD AS D32 ")
            wkSb.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            wkSb.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
            wkSb.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")
            wkSb.AppendLine("WHERE ")
            wkSb.AppendLine(" D32.DATA_NO = " & PI_SirDataNo & " AND ")
            ' Only DENKU codes whose GENKAKE_FL is Cash create links.
            wkSb.AppendLine(" C06.GENKAKE_FL = " & CType(genmGenKakeFl.Cash, Integer) & " AND ")
            '金額がゼロの場合は作らない
            wkSb.AppendLine(" NOT( ")
            ' The zero test uses the same split as KESI_KIN, IKKATUZEI for ZeiLine codes and KIN
            ' otherwise, so no link row is created with a zero KESI_KIN.
            wkSb.AppendLine("     (C06.ZEIDEN_FL = " & CType(genmZeidenFl.ZeiLine, Integer) & " AND D32.IKKATUZEI = 0) OR ")
            wkSb.AppendLine("     (C06.ZEIDEN_FL <> " & CType(genmZeidenFl.ZeiLine, Integer) & " AND D32.KIN = 0) ")
            wkSb.AppendLine("    ) AND ")
            wkSb.AppendLine(" D32.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            Dim ret As Com01Def.Com01Err
            ret = m_Com01.RunSql(wkSb.ToString, 0)
            Select Case ret
                ' A link already stored for one of the selected lines and this payment voucher
                ' makes the whole INSERT fail with PrKeyErr. No line of the purchase voucher is
                ' then linked by this call.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    '他端末で処理中（排他エラー）
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '成功
                    Exit Select
                Case Else
                    '失敗
                    PO_ErrMsg = "仕入消込データの追加に失敗しました。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　支払データNo[" & PI_ShaDataNo & "])"
                    Exit Function
            End Select
            Return 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & objStack.GetMethod.Name
            Exit Function
        End Try

    End Function
#End Region

End Class
