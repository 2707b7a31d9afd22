' Holds work-area structures for the supplier master and its balance table M64_SIHSK_ZAN, along
' with the routines that update, delete, lock-check and case-check those records and load company
' defaults. FncUpdateZan and FncDeleteZan both call FncLockZanMyRec first, which takes an UPDLOCK
' on the balance row and compares its CNTER. Only after that check passes do they build SQL
' against the row selected by supplier code and gstrKaiCd. FncUpdateZan writes only the balance
' columns whose flags are set in m_zanTrkSiji, and it always increments CNTER so that stale copies
' fail the next counter check. Every routine runs SQL through the shared m_Com01 helper and
' reports errors through PO_ErrMsg. gtypSirsk.Initialize(True) pulls its tax, rounding and
' honorific defaults from C15_UNYO through GetUserDefData.
Option Strict Off
Option Explicit On
Imports System.Text
Imports FK_DLL.Com01Def
Imports MST_COMMON.MstDef


Partial Public Class CLS_M42_Sirsk
#Region "仕入先データ構造体の定義"
    ''' <summary>ワークエリア　仕入先マスタ用</summary>
    Public Structure gtypSirsk
        ''' <summary>
        ''' Each field holds one column of a supplier master row; enum-typed fields hold flag
        ''' columns, and the paired _CD/_NM or _CD/_RM fields carry a code together with its display
        ''' name.
        ''' </summary>
        Dim CD As String
        Dim KM As String
        Dim NM1 As String
        Dim NM2 As String
        Dim KEISYO_NM As String
        Dim RM As String
        Dim YAYOI_HJO As String
        Dim BUGYO_TORISK As String
        Dim DAIJIN_HJO As String
        Dim TIKU_CD As String
        Dim TIKU_NM As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim ADR3 As String
        Dim ADR4 As String
        Dim TELNO As String
        Dim FAXNO As String
        Dim MAIL As String
        Dim URL As String
        Dim GOTANTOU As String
        Dim SIME_TYPE As genmSimeType
        Dim KAISYU_CD_TUDO As String
        Dim KAISYU_NM_TUDO As String
        Dim SIME_YMD1 As Integer
        Dim KAISYU_CD1 As String
        Dim KAISYU_NM1 As String
        Dim SIME_YMD2 As Integer
        Dim KAISYU_CD2 As String
        Dim KAISYU_NM2 As String
        Dim SIME_YMD3 As Integer
        Dim KAISYU_CD3 As String
        Dim KAISYU_NM3 As String
        Dim GENKAKE_FL As genmGenKakeFl
        Dim TESUURYO_FL As genmTesuuryoFl
        Dim TEGATA_SITE As Integer
        Dim CHU_PRN_FL As genmChuPrnFL
        Dim SIRSK_SYUBETU As genmSirskSyubetu
        Dim SIRSK_KBN1 As String
        Dim SIRSK_KBN2 As String
        Dim SIRSK_KBN3 As String
        Dim SIRSK_KBN4 As String
        Dim SIRSK_KBN5 As String
        Dim KNG_HSU_FL As genmKngHsuFl
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim EIG_TNT_CD As String
        Dim EIG_TNT_RM As String
        Dim GAIKOKU_FL As genmGaikokuFl
        Dim SIRSK_BNR_CD1 As String
        Dim SIRSK_BNR_NM1 As String
        Dim SIRSK_BNR_CD2 As String
        Dim SIRSK_BNR_NM2 As String
        Dim SIRSK_BNR_CD3 As String
        Dim SIRSK_BNR_NM3 As String
        Dim SIRSK_BNR_CD4 As String
        Dim SIRSK_BNR_NM4 As String
        Dim SIRSK_BNR_CD5 As String
        Dim SIRSK_BNR_NM5 As String
        Dim OYA_FL As genmOyaFl
        Dim SIHSK_CD As String
        Dim SIHSK_RM As String
        Dim TKA_SYURUI As genmSirskTkaSyurui
        Dim TKA_KAKE_RATE As Integer
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim TAX_HSU_FL As genmTaxHsuFl
        Dim KOZA_CD As String
        Dim KOZA_NM As String
        Dim KOZA_SYU As genmKozaSyu
        Dim SOUSAI_TOKSK_CD As String
        Dim SOUSAI_TOKSK_RM As String
        Dim TUKA_CD As String
        Dim TUKA_NM As String
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim BIKOU3 As String
        Dim SIYO_KBN As genmSiyoKbn
        Dim SHA_SIM_YMD As String
        Dim SHA_FL As Integer
        Dim FB_FL As genmFbFl
        Dim FB_BANK_CD As String
        Dim FB_BANK_NM As String
        Dim FB_BANK_KN As String
        Dim FB_SITEN_CD As String
        Dim FB_SITEN_NM As String
        Dim FB_SITEN_KN As String
        Dim FB_KOZA_NO As String
        Dim FB_KOZA_SYU As genmKozaSyu
        Dim FB_KOZA_KN As String
        Dim FB_TAKO_FL As genmFbTakoFl
        Dim FB_TESURYO_FL As genmFbTesuryoFl
        Dim FB_TESURYO As Decimal
        Dim FB_FURI_HOU_FL As genmFbFuriHouFl
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Initialize sets the counter to -1 rather than 0, so a freshly initialized record cannot
        ''' be mistaken for one read with counter 0.
        ''' </summary>
        Dim CNTER As Integer
        Dim INPMAN_NM As String
        Dim KousinSiji As defKousin
        ''' <summary>
        ''' Resets every field to an empty string, zero or a fixed enum default. When PI_UserMstDef
        ''' is True, it then overwrites KEISYO_NM, TAX_PROC_FL, TAX_HSU_FL and KNG_HSU_FL with the
        ''' company's stored defaults.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_UserMstDef As Boolean = False)
            Me.CD = ""
            Me.KM = ""
            Me.NM1 = ""
            Me.NM2 = ""
            Me.KEISYO_NM = ""
            Me.RM = ""
            Me.YAYOI_HJO = ""
            Me.BUGYO_TORISK = ""
            Me.DAIJIN_HJO = ""
            Me.TIKU_CD = ""
            Me.TIKU_NM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.MAIL = ""
            Me.URL = ""
            Me.GOTANTOU = ""
            Me.SIME_TYPE = genmSimeType.Tuki
            Me.KAISYU_CD_TUDO = ""
            Me.KAISYU_NM_TUDO = ""
            ' Only the first closing day gets a nonzero default (99); the second and third start
            ' at 0, while SIME_TYPE starts at Tuki.
            Me.SIME_YMD1 = 99
            Me.KAISYU_CD1 = ""
            Me.KAISYU_NM1 = ""
            Me.SIME_YMD2 = 0
            Me.KAISYU_CD2 = ""
            Me.KAISYU_NM2 = ""
            Me.SIME_YMD3 = 0
            Me.KAISYU_CD3 = ""
            Me.KAISYU_NM3 = ""
            Me.GENKAKE_FL = genmGenKakeFl.Kake
            Me.TESUURYO_FL = genmTesuuryoFl.Senpou
            Me.TEGATA_SITE = 0
            Me.CHU_PRN_FL = genmChuPrnFL.Common
            Me.SIRSK_SYUBETU = genmSirskSyubetu.Common
            Me.SIRSK_KBN1 = ""
            Me.SIRSK_KBN2 = ""
            Me.SIRSK_KBN3 = ""
            Me.SIRSK_KBN4 = ""
            Me.SIRSK_KBN5 = ""
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.JIGYOU_CD = ""
            Me.JIGYOU_RM = ""
            Me.EIG_TNT_CD = ""
            Me.EIG_TNT_RM = ""
            Me.GAIKOKU_FL = genmGaikokuFl.Uti
            Me.SIRSK_BNR_CD1 = ""
            Me.SIRSK_BNR_NM1 = ""
            Me.SIRSK_BNR_CD2 = ""
            Me.SIRSK_BNR_NM2 = ""
            Me.SIRSK_BNR_CD3 = ""
            Me.SIRSK_BNR_NM3 = ""
            Me.SIRSK_BNR_CD4 = ""
            Me.SIRSK_BNR_NM4 = ""
            Me.SIRSK_BNR_CD5 = ""
            Me.SIRSK_BNR_NM5 = ""
            Me.OYA_FL = genmOyaFl.Oya
            Me.SIHSK_CD = ""
            Me.SIHSK_RM = ""
            Me.TKA_SYURUI = genmSirskTkaSyurui.HyojunSir
            Me.TKA_KAKE_RATE = 100
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.KOZA_CD = ""
            Me.KOZA_NM = ""
            ' Under Option Strict Off, the literal 0 converts implicitly to genmKozaSyu, whereas
            ' FB_KOZA_SYU below is given the named member Toza.
            Me.KOZA_SYU = 0
            Me.SOUSAI_TOKSK_CD = ""
            Me.SOUSAI_TOKSK_RM = ""
            Me.TUKA_CD = ""
            Me.TUKA_NM = ""
            Me.BIKOU = ""
            Me.BIKOU2 = ""
            Me.BIKOU3 = ""
            Me.SIYO_KBN = genmSiyoKbn.SiyoOn
            Me.SHA_SIM_YMD = ""
            Me.SHA_FL = 0
            Me.FB_FL = genmFbFl.Sinai
            Me.FB_BANK_CD = ""
            Me.FB_BANK_NM = ""
            Me.FB_BANK_KN = ""
            Me.FB_SITEN_CD = ""
            Me.FB_SITEN_NM = ""
            Me.FB_SITEN_KN = ""
            Me.FB_KOZA_NO = ""
            Me.FB_KOZA_SYU = genmKozaSyu.Toza
            Me.FB_KOZA_KN = ""
            Me.FB_TAKO_FL = genmFbTakoFl.Tako
            Me.FB_TESURYO_FL = genmFbTesuryoFl.Jido
            Me.FB_TESURYO = 0
            Me.FB_FURI_HOU_FL = genmFbFuriHouFl.Densin
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.INPMAN_NM = ""
            ' KousinSiji starts at Skip, so a reset record carries no update instruction until a
            ' caller sets one.
            Me.KousinSiji = defKousin.Skip
            'ユーザー定義の初期値を反映
            If PI_UserMstDef = True Then
                ' Assigning Nothing to a structure only zeroes it; the real defaults come from
                ' GetUserDefData, which calls gtypSirskDef.Initialize before reading anything.
                Dim typDef As CLS_M42_Sirsk.gtypSirskDef = Nothing
                ' A new CLS_M42_Sirsk bound to gcnnMain is created only so that the private
                ' GetUserDefData can be reached from inside this nested structure; each
                ' Initialize(True) call therefore queries C15_UNYO again.
                Dim clsSirsk As New CLS_M42_Sirsk(gcnnMain)
                ' If the query fails or finds no rows, typDef keeps the gtypSirskDef defaults,
                ' which equal the values set just above, so the four fields end up unchanged.
                clsSirsk.GetUserDefData(typDef)
                Me.KEISYO_NM = typDef.KEISYO_NM
                Me.TAX_PROC_FL = typDef.TAX_PROC_FL
                Me.TAX_HSU_FL = typDef.TAX_HSU_FL
                Me.KNG_HSU_FL = typDef.KNG_HSU_FL
            End If
        End Sub
    End Structure
#End Region

#Region "仕入先残高データ構造体の定義"
    ''' <summary>ワークエリア　仕入先残高マスタ用</summary>
    Public Structure gtypSihskZan
        ''' <summary>
        ''' One row of M64_SIHSK_ZAN. Unlike gtypSirsk, the closing days here are strings, and each
        ''' balance column has a matching import flag.
        ''' </summary>
        Dim CD As String                    '仕入先コード
        Dim NM1 As String                   '                             名称１           
        Dim NM2 As String                   '                             名称２           
        Dim RM As String                    '                             略名             
        Dim SIME_TYPE As genmSimeType       '                             締区分
        Dim SIME_YMD1 As String             '                             締日１
        Dim SIME_YMD2 As String             '                             締日２
        Dim SIME_YMD3 As String             '                             締日３
        Dim ST_KAZN_YMD As String           ' 処理対象年月               （                閉塞処理単位）
        Dim ST_KAZN_KIN As Decimal          ' 前回仕入金額               （当月仕入となっていた）
        Dim ST_MIZN_KIN As Decimal          ' 当月仕入金額               （月締の対象）
        Dim ST_MAZN_YMD As String           ' 前月支払予定年月           （支払管理の内部変数）
        Dim ST_MAZN_KIN As Decimal          ' 前月支払予定金額           （支払高を走らせるとここに値をいれる）
        Dim ST_SHZN_YMD As String           ' 仕入締年月　　　　　　　　　　支払  終了時にセット
        Dim ST_SHZN_KIN As Decimal          ' 仕入締金額（１締）　　　　　　支払  
        Dim CNTER As Integer                ' カウンター
        ''' <summary>
        ''' These per-record flags are cleared by Initialize, but FncUpdateZan decides which columns
        ''' to write from m_zanTrkSiji, not from these fields.
        ''' </summary>
        Dim importST_KAZN_YMD As Boolean    ' フラグ(出力処理用)
        Dim importST_KAZN_KIN As Boolean    ' フラグ(出力処理用)
        Dim importST_MIZN_KIN As Boolean    ' フラグ(出力処理用)
        Dim importST_MAZN_YMD As Boolean    ' フラグ(出力処理用)
        Dim importST_MAZN_KIN As Boolean    ' フラグ(出力処理用)
        Dim importST_SHZN_YMD As Boolean    ' フラグ(出力処理用)
        Dim importST_SHZN_KIN As Boolean    ' フラグ(出力処理用)
        ''' <summary>
        ''' Here SIME_TYPE defaults to Tudo, whereas gtypSirsk.Initialize uses Tuki.
        ''' </summary>
        Public Sub Initialize()
            Me.CD = ""                      '仕入先コード
            Me.NM1 = ""                     '                             名称１           
            Me.NM2 = ""                     '                             名称２           
            Me.RM = ""                      '                             略名             
            Me.SIME_TYPE = genmSimeType.Tudo '                            締区分           
            Me.SIME_YMD1 = ""               '                             締日１           
            Me.SIME_YMD2 = ""               '                             締日２           
            Me.SIME_YMD3 = ""               '                             締日３           
            Me.ST_KAZN_YMD = ""             ' 処理対象年月               （                閉塞処理単位）
            Me.ST_KAZN_KIN = 0              ' 前回仕入金額               （当月仕入となっていた）
            Me.ST_MIZN_KIN = 0              ' 当月仕入金額               （月締の対象）
            Me.ST_MAZN_YMD = ""             ' 前月支払予定年月           （支払管理の内部変数）
            Me.ST_MAZN_KIN = 0              ' 前月支払予定金額           （支払高を走らせるとここに値をいれる）
            Me.ST_SHZN_YMD = ""             ' 仕入締年月　　　　　　　　　　支払  終了時にセット
            Me.ST_SHZN_KIN = 0              ' 仕入締金額（１締）　　　　　　支払  
            ' A counter of -1 makes FncLockZanMyRec skip the counter comparison, so passing a
            ' freshly initialized record to FncUpdateZan checks only that the row exists and can
            ' be locked.
            Me.CNTER = -1                   ' カウンター                
            Me.importST_KAZN_YMD = False    ' フラグ(出力処理用)
            Me.importST_KAZN_KIN = False
            Me.importST_MIZN_KIN = False
            Me.importST_MAZN_YMD = False
            Me.importST_MAZN_KIN = False
            Me.importST_SHZN_YMD = False
            Me.importST_SHZN_KIN = False
        End Sub
    End Structure
    ''' <summary>一覧出力する項目の一覧</summary>
    Public Structure gtypSihskZanTrk
        ''' <summary>
        ''' Selects which of the seven balance columns an update writes; each flag corresponds to
        ''' one optional SET clause in FncUpdateZan.
        ''' </summary>
        Dim importST_KAZN_YMD As Boolean    ' フラグ(出力処理用)
        Dim importST_KAZN_KIN As Boolean    ' フラグ(出力処理用)
        Dim importST_MIZN_KIN As Boolean    ' フラグ(出力処理用)
        Dim importST_MAZN_YMD As Boolean    ' フラグ(出力処理用)
        Dim importST_MAZN_KIN As Boolean    ' フラグ(出力処理用)
        Dim importST_SHZN_YMD As Boolean    ' フラグ(出力処理用)
        Dim importST_SHZN_KIN As Boolean    ' フラグ(出力処理用)
        ''' <summary>
        ''' Turns every column off; an update built from this state still changes MNT_YMD, INPMAN
        ''' and CNTER.
        ''' </summary>
        Public Sub Initialize()
            Me.importST_KAZN_YMD = False
            Me.importST_KAZN_KIN = False
            Me.importST_MIZN_KIN = False
            Me.importST_MAZN_YMD = False
            Me.importST_MAZN_KIN = False
            Me.importST_SHZN_YMD = False
            Me.importST_SHZN_KIN = False
        End Sub
        ''' <summary>
        ''' Turns every column on, so FncUpdateZan writes all seven balance values from the passed
        ''' record.
        ''' </summary>
        Public Sub AllOn()
            Me.importST_KAZN_YMD = True
            Me.importST_KAZN_KIN = True
            Me.importST_MIZN_KIN = True
            Me.importST_MAZN_YMD = True
            Me.importST_MAZN_KIN = True
            Me.importST_SHZN_YMD = True
            Me.importST_SHZN_KIN = True
        End Sub
    End Structure
#End Region

#Region "仕入先マスタIUDメゾット"
#Region "仕入先残高マスタIUD"
    '''=========================================================================
    ''' <summary>Function   : Public Function FncUpdateZan</summary>
    ''' <param name="PI_Struct">(INP)更新するデータ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ（エラー時のみ）</param>
    ''' <param name="PI_MntYmd">(INP)省略可能。空白でない場合、ここに指定された日付を更新するデータの更新年月日にセットします。</param>
    ''' <returns>integer   : 0=正常、-1以下=システムエラー、-100=排他発生</returns>
    ''' <remarks>Note       : 仕入先残高マスタを更新</remarks>
    '''=========================================================================
    Public Function FncUpdateZan(ByRef PI_Struct As CLS_M42_Sirsk.gtypSihskZan _
                            , ByRef PO_ErrMsg As String _
                            , Optional ByVal PI_MntYmd As String = "") As Integer

        Dim strSqlCommand As String
        Dim comErr As Com01Def.Com01Err
        Dim iLockRet As Integer
        Dim intUpdateRecord As Integer

        ' Starts at -255 so that every Exit Function without an explicit value reports a system
        ' error. This covers a non-single-row update, other RunSql failures and exceptions.
        FncUpdateZan = -255

        Try
            PO_ErrMsg = ""

            ' Passes the caller's counter so that the row must both exist and still carry the
            ' counter that was read. The lock routine's result is returned unchanged: -100 for a
            ' counter mismatch, -150 for a missing row, -255 otherwise. Under SQL Server's UPDLOCK
            ' semantics, the lock lasts only as long as the enclosing transaction.
            iLockRet = Me.FncLockZanMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            If iLockRet <> 0 Then
                FncUpdateZan = iLockRet
                Exit Function
            End If

            '更新SQL文の作成
            strSqlCommand = "UPDATE M64_SIHSK_ZAN SET "
            ' Each optional clause ends with ", ", and the fixed MNT_YMD, INPMAN and CNTER
            ' assignments always follow. The SET list is therefore never empty and never ends in a
            ' comma, even when every flag is off.
            If m_zanTrkSiji.importST_KAZN_YMD = True Then
                ' Date values pass through Com06_DDto99 and then have single quotes doubled before
                ' being embedded as string literals.
                strSqlCommand = strSqlCommand & " ST_KAZN_YMD = '" & Replace(Com06_DDto99(PI_Struct.ST_KAZN_YMD), "'", "''") & "', "
            End If
            If m_zanTrkSiji.importST_KAZN_KIN = True Then
                ' Amount columns are concatenated without quotes because they are numeric columns.
                strSqlCommand = strSqlCommand & " ST_KAZN_KIN = " & PI_Struct.ST_KAZN_KIN & ", "
            End If
            If m_zanTrkSiji.importST_MIZN_KIN = True Then
                strSqlCommand = strSqlCommand & " ST_MIZN_KIN = " & PI_Struct.ST_MIZN_KIN & ", "
            End If
            If m_zanTrkSiji.importST_MAZN_YMD = True Then
                strSqlCommand = strSqlCommand & " ST_MAZN_YMD = '" & Replace(Com06_DDto99(PI_Struct.ST_MAZN_YMD), "'", "''") & "', "
            End If
            If m_zanTrkSiji.importST_MAZN_KIN = True Then
                strSqlCommand = strSqlCommand & " ST_MAZN_KIN = " & PI_Struct.ST_MAZN_KIN & ", "
            End If
            If m_zanTrkSiji.importST_SHZN_YMD = True Then
                strSqlCommand = strSqlCommand & " ST_SHZN_YMD = '" & Replace(Com06_DDto99(PI_Struct.ST_SHZN_YMD), "'", "''") & "', "
            End If
            If m_zanTrkSiji.importST_SHZN_KIN = True Then
                strSqlCommand = strSqlCommand & " ST_SHZN_KIN = " & PI_Struct.ST_SHZN_KIN & ", "
            End If
            ' An empty PI_MntYmd stamps the server time from gcnnMain.GetSvrTime(False); any other
            ' value is written as given after quote doubling.
            If PI_MntYmd = "" Then
                strSqlCommand = strSqlCommand & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            Else
                strSqlCommand = strSqlCommand & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "',"
            End If
            strSqlCommand = strSqlCommand & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            ' The counter is incremented in the database itself. For example, a caller that read 5
            ' passes the check, the row becomes 6, and another terminal still holding 5 gets -100
            ' from its own lock check.
            strSqlCommand = strSqlCommand & " CNTER = (CNTER + 1) "
            strSqlCommand = strSqlCommand & "WHERE "                                           '更新条件
            ' The row is identified by supplier code together with the current company code
            ' gstrKaiCd, the same key that FncLockZanMyRec locked.
            strSqlCommand = strSqlCommand & " SIHSK_CD = '" & Replace(PI_Struct.CD, "'", "''") & "' AND "
            strSqlCommand = strSqlCommand & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            comErr = m_Com01.RunSql(strSqlCommand, intUpdateRecord)
            Select Case comErr
                ' A lock error during the UPDATE returns -115, which is distinct from the -100
                ' that a counter mismatch in the lock check returns.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_Struct.CD & "])"
                    FncUpdateZan = -115
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    ' Zero or several affected rows leave the message set and return -255, because
                    ' the key is expected to match exactly one row.
                    If intUpdateRecord <> 1 Then
                        '本来ここの条件を通った場合は何か不具合
                        '更新が対象件数が 1件 と異なっていた場合
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_Struct.CD & "])"
                        Exit Function
                    End If
                Case Else
                    PO_ErrMsg = "支払先残高マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_Struct.CD & "])"
                    Exit Function
            End Select
            FncUpdateZan = 0  '正常終了
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(False)
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and FncUpdateZan. The return value stays -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod().Name
        End Try

    End Function

    '''=========================================================================
    ''' <summary>Function   : Private Function FncDeleteZan</summary>
    ''' <param name="PI_SihskCd">(INP)仕入先コード</param>
    ''' <param name="PI_OnlyNotNeed">
    ''' True ：不要なデータのみ削除
    ''' False：対象データ全件を問答無用で削除
    ''' </param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ（エラー時のみ）</param>
    ''' <returns>integer   : 0=正常、-1以下=システムエラー、-100=排他発生、-150=削除対象のデータが存在しない</returns>
    ''' <remarks>Note       : インデックスで支払先残高マスタを削除</remarks>
    '''=========================================================================
    Private Function FncDeleteZan(ByRef PI_SihskCd As String _
                                , ByRef PI_OnlyNotNeed As Boolean _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim strSqlCommand As String
        Dim comErr As Com01Def.Com01Err
        Dim iLockRet As Integer
        Dim intDeleteRecord As Integer

        ' Starts at -255 so that lock failures, SQL failures and exceptions all return a system
        ' error.
        FncDeleteZan = -255

        Try
            PO_ErrMsg = ""

            ' No counter is passed, so the lock check verifies only that the row exists and can be
            ' locked.
            iLockRet = Me.FncLockZanMyRec(PI_SihskCd, PO_ErrMsg)
            ' A missing balance row counts as success with an empty message, which lets callers
            ' delete unconditionally.
            If iLockRet = -150 Then '-150は存在しない場合のコード
                PO_ErrMsg = ""
                FncDeleteZan = 0
                Exit Function
            ElseIf iLockRet < 0 Then
                PO_ErrMsg = "支払先残高マスタの存在チェックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                Exit Function
            End If

            'データがあったら削除
            strSqlCommand = "DELETE FROM M64_SIHSK_ZAN WHERE "
            strSqlCommand = strSqlCommand & " SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND "
            ' With PI_OnlyNotNeed True, the added conditions restrict the delete to a row whose
            ' dates are all empty and whose amounts are all zero. A row carrying any balance
            ' survives. Each condition ends in AND, and the company condition closes the chain.
            If PI_OnlyNotNeed = True Then
                strSqlCommand = strSqlCommand & " ST_KAZN_YMD = '' AND "
                strSqlCommand = strSqlCommand & " ST_KAZN_KIN = 0 AND "
                strSqlCommand = strSqlCommand & " ST_MIZN_KIN = 0 AND "
                strSqlCommand = strSqlCommand & " ST_MAZN_YMD = '' AND "
                strSqlCommand = strSqlCommand & " ST_MAZN_KIN = 0 AND "
                strSqlCommand = strSqlCommand & " ST_SHZN_YMD = '' AND "
                strSqlCommand = strSqlCommand & " ST_SHZN_KIN = 0 AND "
            End If
            strSqlCommand = strSqlCommand & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"

            ' intDeleteRecord is not checked, so deleting zero rows, for example a row kept
            ' because it held balances, still returns 0.
            comErr = m_Com01.RunSql(strSqlCommand, intDeleteRecord)
            Select Case comErr
                Case Com01Def.Com01Err.Ok
                    ' Do nothing
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "支払先残高マスタの削除に失敗しました。ロックエラー　"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "支払先残高マスタの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                    Exit Function
            End Select

            FncDeleteZan = 0  '正常終了
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(False)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod().Name
        End Try

    End Function

#End Region
#End Region

#Region "既存チェックメゾット"
    '''=========================================================================
    ''' <summary>Function   : Public Function FncLockZanMyRec</summary>
    ''' <param name="PI_SihskCd">(INP)仕入先コード</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ（エラー時のみ）</param>
    ''' <returns>integer   : 0=正常（レコードが存在した）,-1以下=システムエラー,-100=排他発生,-150=存在しなかった</returns>
    ''' <remarks>Note       : 該当レコードが存在するかチェックする。
    ''' </remarks>
    '''=========================================================================
    Public Function FncLockZanMyRec(ByVal PI_SihskCd As String _
                                , ByRef PO_ErrMsg As String _
                                , Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim strSqlCommand As String
        Dim comErr As Com01Def.Com01Err
        Dim datasetADP As DataSet = Nothing

        ' Starts at -255, so a lock error, any unexpected ExecuteAdapter result or an exception
        ' returns -255, and only a counter mismatch (-100) or a missing row (-150) return a
        ' distinct code.
        FncLockZanMyRec = -255

        Try
            PO_ErrMsg = ""
            strSqlCommand = ""
            'UPDLOCKはレコードが存在する事を確認してロックするもので　無ければロック抜け
            strSqlCommand = "SELECT CNTER FROM M64_SIHSK_ZAN WITH (UPDLOCK) "
            strSqlCommand = strSqlCommand & "WHERE "
            strSqlCommand = strSqlCommand & " SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND "
            strSqlCommand = strSqlCommand & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            datasetADP = New DataSet
            comErr = m_Com01.ExecuteAdapter(strSqlCommand, datasetADP, "")
            Select Case comErr
                ' A lock conflict returns -255 with a busy message, not -100; -100 is reserved for
                ' a counter mismatch.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    'OK
                    If PI_OldCnter <> -1 Then
                        ' Only the first returned row is compared. For example, a caller holding 3
                        ' while the table holds 4 gets -100. The default -1 skips this comparison
                        ' entirely.
                        If PI_OldCnter <> CType(datasetADP.Tables(0).Rows(0).Item("CNTER"), Integer) Then
                            '異常終了
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                            FncLockZanMyRec = -100
                            Exit Function
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    '削除されてた
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                    ' -150 is the code FncDeleteZan treats as success, while FncUpdateZan passes
                    ' it through as a failure.
                    FncLockZanMyRec = -150
                    Exit Function
                Case Else
                    PO_ErrMsg = "支払先残高マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先残高マスタ　支払先コード[" & PI_SihskCd & "])"
                    Exit Function
            End Select

            ' Disposing here and setting the variable to Nothing leaves the Finally block only the
            ' early-exit paths to dispose.
            datasetADP.Dispose()
            datasetADP = Nothing

            FncLockZanMyRec = 0  '正常終了
        Catch ex As Exception
            Dim st As New StackTrace(False)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod().Name
            Exit Function
        Finally
            Try
                If datasetADP Is Nothing = False Then
                    datasetADP.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function
#End Region

#Region "コードの存在チェックメゾット"
    ''' <summary>
    ''' Checks whether a supplier code exists in M42_SIRSK that matches the given code only when
    ''' letter case is ignored. It returns 0 when no row matches or the trimmed codes are identical,
    ''' -100 when they differ only in case, and -255 on a read failure or exception.
    ''' </summary>
    Public Function CheckCd_Lower(ByVal PI_Cd As String _
                            , ByRef PO_ErrMsg As String) As Integer

        Dim sbSql As New StringBuilder()
        Dim iRet As Integer                     '戻り値
        Dim ds As New DataSet
        Dim comErr As Com01Def.Com01Err

        CheckCd_Lower = -255

        Try
            PO_ErrMsg = ""
            sbSql.Length = 0
            sbSql.AppendLine("SELECT SIRSK_CD FROM M42_SIRSK")
            sbSql.AppendLine("WHERE ")
            ' The input is trimmed and both sides are lowered, so the query finds a code
            ' regardless of its stored case.
            sbSql.AppendLine(" LOWER(SIRSK_CD) = LOWER('" & Replace(PI_Cd.Trim, "'", "''") & "') ")
            sbSql.AppendLine(" AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ds = New DataSet
            comErr = m_Com01.ExecuteAdapter(sbSql.ToString, ds, "")
            ' Results ordered below Ok are treated as read failures and return -255; Inv is then
            ' tested separately as "no row found".
            If comErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入れ先マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '読み込んだデータを戻り値用にセット
            If comErr = Com01Def.Com01Err.Inv Then   '該当データが存在しないとき
                iRet = 0
            ElseIf CType(ds.Tables(0).Rows(0).Item("SIRSK_CD"), String).Trim <> PI_Cd.Trim Then  '大文字小文字を区別して一致しないとき
                iRet = -100
            Else
                iRet = 0
            End If

            Return iRet
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(False)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod().Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
#End Region

#Region "他マスタからのユーザー定義の読み出し"
    ''' <summary>
    ''' Carries the four supplier defaults that can be configured per company. Its Initialize values
    ''' equal those of gtypSirsk.Initialize, so any setting that is absent changes nothing.
    ''' </summary>
    Public Structure gtypSirskDef
        Dim KEISYO_NM As String
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim TAX_HSU_FL As genmTaxHsuFl
        Dim KNG_HSU_FL As genmKngHsuFl
        Sub Initialize()
            Me.KEISYO_NM = ""
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.KNG_HSU_FL = genmKngHsuFl.Down
        End Sub
    End Structure
    ''' <summary>
    ''' Loads rows from C15_UNYO for the current company and copies the four recognized keys into
    ''' PO_TokskDef. Every failure is silent: any value not read keeps its Initialize default.
    ''' </summary>
    Private Sub GetUserDefData(ByRef PO_TokskDef As CLS_M42_Sirsk.gtypSirskDef)
        Dim sbSql As New StringBuilder()
        Dim intCnt As Integer
        Dim ds As DataSet = Nothing
        Dim strVal As String

        Try
            PO_TokskDef.Initialize()
            sbSql.Length = 0
            sbSql.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            sbSql.AppendLine("FROM C15_UNYO ")
            ' The LIKE pattern can return keys beyond the four handled below; the Select Case
            ' ignores any other key.
            sbSql.AppendLine("WHERE UNYO_KEY LIKE '%M42Def%' AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")

            ds = New DataSet
            ' Any result other than Ok, including no matching rows, returns immediately with only
            ' the Initialize defaults set.
            If m_Com01.ExecuteAdapter(sbSql.ToString, ds, "") <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If

            With ds.Tables(0)
                For intCnt = 0 To .Rows.Count - 1
                    strVal = .Rows(intCnt).Item("UNYO_KEY")
                    Select Case strVal
                        Case "M42Def_KEISYO_NM"
                            ' Values arrive as untyped column values and convert implicitly under
                            ' Option Strict Off. A value that cannot convert to the target enum
                            ' throws, and the exception is swallowed.
                            PO_TokskDef.KEISYO_NM = .Rows(intCnt).Item("UNYO_VAL")
                        Case "M42Def_TAX_PROC_FL"
                            PO_TokskDef.TAX_PROC_FL = .Rows(intCnt).Item("UNYO_VAL")
                        Case "M42Def_TAX_HSU_FL"
                            PO_TokskDef.TAX_HSU_FL = .Rows(intCnt).Item("UNYO_VAL")
                        Case "M42Def_KNG_HSU_FL"
                            PO_TokskDef.KNG_HSU_FL = .Rows(intCnt).Item("UNYO_VAL")
                    End Select
                Next
            End With

        Catch ex As Exception

        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Sub
#End Region

#Region "検索エリア用構造体"

    ''' ワークエリア　検索用
    Partial Public Structure gtypSearch
        ' 検索条件
        Dim Cd1 As String
        ''' <summary>
        ''' The structure defines no Initialize, so until a caller sets them, string fields start as
        ''' Nothing and numeric or enum fields start at 0.
        ''' </summary>
        Dim Cd2 As String
        Dim Cd_Not As String
        Dim Cd_Like As String
        Dim Km_Like As String
        Dim Nm_Like As String
        Dim Rm_Like As String
        Dim YayoiHjo As String
        Dim BugyoTorisk As String
        Dim DaijinHjo As String
        Dim TikuCd As String                ' 2011.03.30 追加：地区マスタ設定対応：INDEX項目として地区マスタの追加
        Dim PostNo As String
        Dim Adr_Like As String
        Dim TelNo As String
        Dim FaxNo As String
        Dim MailNo As String
        Dim Url As String
        Dim Gotantou As String
        ''' <summary>
        ''' SimeType and TaxProcKbn are plain Integers, while most other selection fields use the
        ''' enmFind enums.
        ''' </summary>
        Dim SimeType As Integer
        Dim SimeYmd_Any As String
        Dim GenKakeKbn As enmFindGenKakeKbn
        Dim SihaHou1 As enmFindSihaHou
        Dim SihaHou2 As enmFindSihaHou
        Dim SihaKijyn As String
        Dim KijynWake As enmFindKijynWake
        Dim TesuuryoKbn As enmFindTesuuryoKbn
        Dim TegataSite As String
        Dim ChuPrnKbn As enmFindChuPrnKbn
        Dim SirskSyubetu As enmFindSirskSyubetu
        Dim SirskKbn1 As String
        Dim SirskKbn2 As String
        Dim SirskKbn3 As String
        Dim SirskKbn4 As String
        Dim SirskKbn5 As String
        Dim KngHsuKbn As enmFindKngHsuKbn
        Dim JigyouCd As String
        Dim EigTntCd As String
        Dim GaikokuFl As enmFindGaikokuFl
        Dim SirskBnrCd1 As String
        Dim SirskBnrCd2 As String
        Dim SirskBnrCd3 As String
        Dim SirskBnrCd4 As String
        Dim SirskBnrCd5 As String
        Dim OyaFl As enmFindOyaFl
        Dim SihskCd As String
        Dim TkaSyurui As enmFindTkaSyurui
        Dim TkaKakeRate As String
        Dim TaxProcKbn As Integer
        Dim TaxHsuKbn As enmFindTaxHsuKbn
        Dim KozaCd As String
        Dim SousaiTokskCd As String
        Dim TukaCd As String
        Dim Bikou As String
        Dim Bikou2 As String
        Dim Bikou3 As String
        Dim SiyoKbn As defFindSiyoKbn
        Dim ShaSimYmd As String
        Dim ShaFl As String
        ' 日付範囲
        Dim TrkDate1 As String
        Dim TrkDate2 As String
        Dim MntDate1 As String
        ''' <summary>
        ''' TrkDate1/TrkDate2 and MntDate1/MntDate2 are held as strings, not dates, like the TRK_YMD
        ''' and MNT_YMD fields of gtypSirsk.
        ''' </summary>
        Dim MntDate2 As String
        ' 以下２つは検索条件としては使用しない
        Dim Inpman As String
        Dim Cnter As Integer
        ' 検索オプション
        Dim Junjo As Integer
    End Structure
#End Region

End Class
