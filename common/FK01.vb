' Holds the start-up state and helpers the program screens share. FK01_Initialize reads the
' command line, sets folder paths, opens gcnnMain, and loads company, operator, settings and
' permission data into public variables that later calls read. DbFill and DbRun refuse to run
' without gcnnMain, so start-up must succeed first. All SQL goes through them with positional @pN
' parameters. The rest covers operation and run logs, settings rows, permission bits, a
' per-terminal registry of running programs that blocks conflicting ones, document number
' allocation under update locks, closing, due and fiscal date rules, and rounding.
Option Explicit On
Option Strict Off

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' FK01：全プログラム共通モジュール
''' 起動引数・フォルダ・接続(gcnnMain)・会社/担当者/運用情報のグローバル変数、
''' 開始/終了処理、操作ログ、運用情報(C15_UNYO)、担当者権限(M30_KENGEN)、
''' 起動PG(C14_ACTIVE_PG / C13_KINSI_PG)、採番(C03_SAIBANOYA / C04_SAIBANKO)、
''' 締日・決算日(C02_HANB_NDO)の計算、画面の共通処理。
''' </summary>
Public Module FK01

#Region "定数・列挙型"
    Public Const RTN_OK As Integer = 0
    ''' <summary>
    ''' RTN_ERR, RTN_ERR_EXCEPTION and RTN_NG all hold -255, so a caller cannot tell them apart by
    ''' value.
    ''' </summary>
    Public Const RTN_ERR As Integer = -255
    Public Const RTN_ERR_EXCEPTION As Integer = -255
    Public Const RTN_NG As Integer = -255
    ''' <summary>他端末で更新済み（カウンター不一致）</summary>
    Public Const RTN_MOT As Integer = -100
    ''' <summary>他端末で削除済み</summary>
    Public Const RTN_INV As Integer = -150
    ''' <summary>メッセージの改行（C_CRLF2 は空行を挟む改行）</summary>
    Public Const C_CRLF As String = vbCrLf
    Public Const C_CRLF2 As String = vbCrLf & vbCrLf

    Public Const RC_SUB_NORMAL_END As Integer = 0
    Public Const RC_SUB_INTERNAL_ERR As Integer = -255

    '締日チェック（FK01_CheckSimeYmd）の戻り値と締日の添字
    Public Const FUNCTION_NORMAL_END As Integer = 0
    Public Const FUNCTION_ERR As Integer = -255
    Public Const CONDITION_ERR As Integer = 1
    ''' <summary>
    ''' Indexes 1 to 3 address closing-day slots in gtypSimeYmdChkArgs. Slot 0 serves the
    ''' per-transaction case in FK01_CheckSimeYmd.
    ''' </summary>
    Public Const IDX_SIME_1 As Integer = 1
    Public Const IDX_SIME_2 As Integer = 2
    Public Const IDX_SIME_3 As Integer = 3
    Public Const IDX_KET_1 As Integer = 0     '決算（KET_*）の添字：中間決算
    Public Const IDX_KET_2 As Integer = 1     '決算（KET_*）の添字：本決算

    '与信チェック
    Public Const CHECK_YOSINGAKU_KYAKUSAKI As Integer = 1
    Public Const YOSIN_CHECK_YES As Integer = 1

    ''' <summary>FK01_Initialize の戻り値</summary>
    Public Enum FK01_INIT_RESULT_DEFINE As Integer
        FK01_INIT_OK = 0
        FK01_INIT_ERR = -255
    End Enum

    ''' <summary>FK01_FncCheckHyojiPG の戻り値</summary>
    Public Enum CheckHyojiPG_Status As Integer
        NotOpen = 0
        ''' <summary>
        ''' 15 also serves as the "not found" result of other functions in this module, such as
        ''' FK01_GetUnyoInfoOne and FK01_CalcKessanYmd.
        ''' </summary>
        MainForm = 15
    End Enum

    ''' <summary>伝区の売掛符号（C06_DENKU.URIK_FUGO）</summary>
    Public Enum enumURIK_FUGO As Integer
        Other = 0
    End Enum

    ''' <summary>伝区の現掛区分（C06_DENKU.GENKAKE_FL）</summary>
    Public Enum enumGENKAKE_FL As Integer
        Uri = 1
    End Enum

    ''' <summary>外国区分</summary>
    Public Enum FK01_GAIKOKU_FL As Integer
        JYOUNAI = 0
    End Enum

    ''' <summary>入力担当者区分（運用情報 INP_TAN_KBN）</summary>
    Public Enum genuINP_TAN_KBN As Integer
        CODE = 0
    End Enum

    '権限ビット（M30_KENGEN.KYOKA_KBN / C12_PROGRAM.KINOU_MAX）
    Private Const KENGEN_USE As Integer = 1
    Private Const KENGEN_EXECUTE As Integer = 2
    Private Const KENGEN_ADD As Integer = 4
    Private Const KENGEN_EDIT As Integer = 8
    Private Const KENGEN_DELETE As Integer = 16
    Private Const KENGEN_EXPORT As Integer = 32
    Private Const KENGEN_PRINT As Integer = 64
    Private Const KENGEN_EXCEL As Integer = 128
    Private Const KENGEN_SYOKAI As Integer = 256
    ''' <summary>
    ''' 511 is the sum of the nine bits from 1 to 256, so HasBit is true for each of them.
    ''' </summary>
    Private Const KENGEN_ALL As Integer = 511

    '全権限を持つ担当者
    Private Const C_ADMIN_TANCD As String = "9999"
#End Region

#Region "構造体"
    ''' <summary>運用情報（C15_UNYO）1件</summary>
    Public Structure gtypUnyoInfo
        Dim TAN_CD As String
        Dim PGID As String
        Dim KEY_NM As String
        Dim UNYO_KEY As String
        Dim UNYO_VAL As String
        Dim HENKO_OK As Boolean
        Dim HYOJI_OK As Boolean
        Dim BIKOU_1 As String
        Dim BIKOU_2 As String
        Dim BIKOU_3 As String

        ''' <summary>1件分を設定する（変更可・表示は 1 が True）</summary>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String,
                           ByVal PI_Val As String, ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer,
                           Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", Optional ByVal PI_Bikou3 As String = "")
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            UNYO_KEY = PI_Key
            KEY_NM = PI_KeyNm
            UNYO_VAL = PI_Val
            ' Only exactly 1 becomes True; 0, 2 or -1 all give False.
            HENKO_OK = (PI_HenkoOk = 1)
            HYOJI_OK = (PI_HyojiOk = 1)
            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub
    End Structure

    ''' <summary>採番情報</summary>
    Public Structure typSaiban
        Dim SAIBANHOU As FKDef.genmSaibanHou
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim MIN_NO As Integer
        Dim MAX_NO As Integer
    End Structure

    ''' <summary>締日チェック用引数（添字0は都度、1～3は締日1～3。KETは0～1）</summary>
    Public Structure gtypSimeYmdChkArgs
        Dim SIME_TYPE As FKDef.genmSimeType
        Dim SIME_YMD() As String
        Dim KAISYU_CD() As String
        Dim KAISYU_NM() As String
        Dim KET_MD() As String
        Dim KET_KAISYU_CD() As String
        Dim KET_KAISYU_NM() As String

        Public Sub Initialize()
            SIME_TYPE = FKDef.genmSimeType.Tuki
            ' Four slots: 0 for the per-transaction case and 1 to 3 for closing days. The KET
            ' arrays have two slots, for interim and full settlement.
            SIME_YMD = New String() {"", "", "", ""}
            KAISYU_CD = New String() {"", "", "", ""}
            KAISYU_NM = New String() {"", "", "", ""}
            KET_MD = New String() {"", ""}
            KET_KAISYU_CD = New String() {"", ""}
            KET_KAISYU_NM = New String() {"", ""}
        End Sub
    End Structure

    ''' <summary>販売年度（C02_HANB_NDO）1件</summary>
    Public Structure gtypHanbInfo
        Dim SETL_YMD As String
        Dim FROM_YMD As String
        Dim TO_YMD As String
        Dim KISU As Integer
        Dim MON_SIMYMD() As String

        Public Sub Initialize()
            SETL_YMD = ""
            FROM_YMD = ""
            TO_YMD = ""
            KISU = 0
            ' New String(11) gives twelve elements, indexes 0 to 11, one per month of the fiscal
            ' year. Each is filled with "" so later comparisons never meet Nothing.
            MON_SIMYMD = New String(11) {}
            For i As Integer = 0 To 11
                MON_SIMYMD(i) = ""
            Next
        End Sub
    End Structure

    ''' <summary>入力項目の文字種設定</summary>
    Public Structure typEditerCharSet
        Dim Format As String
        Dim ImeMode As System.Windows.Forms.ImeMode
    End Structure
#End Region

#Region "グローバル変数"
    '接続
    Public gcnnMain As Com01

    '起動引数
    Public gstrKaiCd As String = ""
    Public gstrInpMan As String = ""
    Public gstrTanmatu As String = ""
    Public gstrTanmatuName As String = ""
    ''' <summary>
    ''' After FK01_Initialize, element 0 holds the executable path, and extra command-line arguments
    ''' start at index 1.
    ''' </summary>
    Public gstrAddParam As String() = New String() {}

    'プログラム
    Public gstrPgID As String = ""
    Public gstrPgNm As String = ""
    Public gstrFormCaption As String = ""

    '会社・担当者
    Public gstrKaiMei As String = ""
    Public gstrKaiRyk As String = ""
    Public gstrInpBuka As String = ""
    Public gstrInpJigyou As String = ""
    Public gstrSetlYmd As String = ""

    'フォルダ・ファイル
    Public gstrExeDirNm As String = ""
    Public gstrDirNm As String = ""
    Public gstrRegDirNm As String = ""
    Public gstrMyRegDirNm As String = ""
    Public gstrXlsDirNm As String = ""
    Public gstrLogDirNm As String = ""
    Public gstrMyLogDirNm As String = ""
    Public gstrMyTmpDirNm As String = ""
    Public gstrImgDirNm As String = ""
    Public gstrSkinDirNm As String = ""
    Public gstrMyIniFullPath As String = ""
    Public gstrMyPgIniFullPath As String = ""

    'プリンタ・FAQ
    Public gstrDefaultPrinterNm As String = ""
    Public gstrFAQ_VerNo As String = ""
    Public gstrFAQ_UserId As String = ""
    Public gstrFAQ_Url As String = ""

    '名称（運用情報）
    Public gstrKIKAKU_TITLE As String = ""
    Public gstrHIN_BNR1 As String = ""
    Public gstrHIN_BNR2 As String = ""
    Public gstrHIN_BNR3 As String = ""
    Public gstrHIN_BNR4 As String = ""
    Public gstrHIN_BNR5 As String = ""
    Public gstrHIN_BNR6 As String = ""
    Public gstrHIN_KBN1 As String = ""
    Public gstrHIN_KBN2 As String = ""
    Public gstrHIN_KBN3 As String = ""
    Public gstrHIN_KBN4 As String = ""
    Public gstrHIN_KBN5 As String = ""
    Public gstrTOKSK_KBN1 As String = ""
    Public gstrTOKSK_KBN2 As String = ""
    Public gstrTOKSK_KBN3 As String = ""
    Public gstrTOKSK_KBN4 As String = ""
    Public gstrTOKSK_KBN5 As String = ""
    Public gstrSIRSK_KBN1 As String = ""
    Public gstrSIRSK_KBN2 As String = ""
    Public gstrSIRSK_KBN3 As String = ""
    Public gstrSIRSK_KBN4 As String = ""
    Public gstrSIRSK_KBN5 As String = ""

    '小数桁・書式（運用情報）
    Public gKetaTANKA_SYOSU_DISP As Integer = 0
    Public gKetaSUR_SYOSU_DISP As Integer = 0
    Public gKetaJUR_SYOSU_DISP As Integer = 0
    Public gKetaTANKA_SYOSU_CALC As Integer = 0
    Public gKetaSUR_SYOSU_CALC As Integer = 0
    Public gKetaJUR_SYOSU_CALC As Integer = 0
    ''' <summary>
    ''' These formats stay "#,##0" until FK01_GetUnyoInfoComm rebuilds them from the digit counts
    ''' through NumFormat.
    ''' </summary>
    Public gstrFmtTankaSyosuDisp As String = "#,##0"
    Public gstrFmtSurSyosuDisp As String = "#,##0"
    Public gstrFmtJurSyosuDisp As String = "#,##0"
    Public gstrFmtNagasaSyosuDisp As String = "#,##0"
    Public gstrFmtTankaSyosuCalc As String = "#,##0"

    '入力項目の文字種
    Public gusrEditerCharSet_MstCd As typEditerCharSet = New typEditerCharSet With {.Format = "Aa9#", .ImeMode = System.Windows.Forms.ImeMode.Disable}
    Public gusrEditerCharSet_DenNo As typEditerCharSet = New typEditerCharSet With {.Format = "9", .ImeMode = System.Windows.Forms.ImeMode.Disable}

    '画面の色
    Public gcolorModeNew As System.Drawing.Color = System.Drawing.Color.FromArgb(204, 255, 204)
    Public gcolorModeEdt As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 192)
    Public gcolorModeDel As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 204, 204)
    Public gcolorGokeiBack As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 204)
    Public gcolorGokeiFore As System.Drawing.Color = System.Drawing.Color.Black
    Public gcolorLightBlue As System.Drawing.Color = System.Drawing.Color.FromArgb(204, 236, 255)
    Public gcolorChangeRow As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 204, 153)
    Public gcolorLabelBack As System.Drawing.Color = System.Drawing.Color.FromArgb(220, 230, 241)
    Public gcolorLabelFore As System.Drawing.Color = System.Drawing.Color.Black
    Public gcolorButtonBack As System.Drawing.Color = System.Drawing.SystemColors.Control

    '運用情報（会社共通：PG_ID = '' / TAN_CD = ''、UNYO_KEY は gunyの後の名前）
    Public gunyINP_MIN_YMD As String = ""
    Public gunyINP_MAX_YMD As String = ""
    Public gunyINP_MIN_YMD_JYUHTU As String = ""
    Public gunyINP_MAX_YMD_JYUHTU As String = ""
    ''' <summary>
    ''' Month-day of the fiscal year end. A DD of 99 is turned into the month's last day by
    ''' DayOfMonth and written back as yyyyMM99 by FK01_CalcKessanYmd.
    ''' </summary>
    Public gunyKESSAN_MD As String = "0399"
    Public gunyZAIKO_KAISI_YMD As String = ""
    Public gunyRECALCGENKA_END_YM As String = ""
    Public gunyNEBIKI_CD As String = ""
    Public gunyZEI_CD As String = ""
    Public gunyKAZEI_URI_CD As String = ""
    Public gunyKAZEI_SIR_CD As String = ""
    Public gunyHIKZI_URI_CD As String = ""
    Public gunyHIKZI_SIR_CD As String = ""
    Public gunySMTP_SERVER As String = ""
    Public gunyPORT As String = ""
    Public gunyWR_SERVER_NAME As String = ""
    Public gunyWR_DB_NAME As String = ""
    Public gunyWR_DB_USER_NAME As String = ""
    Public gunyWR_KEIYAKU_ID As String = ""
    Public gunyFB_NYUKIN_TESURYO_MIN As Decimal = 0D
    Public gunyFB_NYUKIN_TESURYO_MAX As Decimal = 0D
    Public gunyTOKHIN_TANKA_KBN As FKDef.genmTokhinTankaKbn
    Public gunySIRHIN_TANKA_KBN As FKDef.genmSirhinTankaKbn
    Public gunyAKAKUROTENKI_KBN As Integer = 0
    Public gunyBUGYO_I_KETA_DEN_NO As Integer = 0
    Public gunyBUGYO_I_KETA_BMN_CD As Integer = 0
    Public gunyBUGYO_I_KETA_KMK_CD As Integer = 0
    Public gunyBUGYO_I_KETA_HJO_CD As Integer = 0
    Public gunyBUGYO_I_KETA_TORSK_CD As Integer = 0
    Public gunyCALC_LAST_SIR_TNK As Integer = 0
    Public gunyCHECK_GENKAWARE As Integer = 0
    Public gunyCHECK_YOSINGAKU As Integer = 0
    Public gunyCHECK_ZAIKO As Integer = 0
    Public gunyDENPYO_KENSAKU_INIT_ON As Integer = 0
    Public gunyDEN_SEARCH_TOP As Integer = 0
    Public gunyMST_SEARCH_TOP As Integer = 0
    Public gunyFB_HIKI_NYUKIN_OPTION As Integer = 0
    Public gunyFB_NYUKIN_FORMAT As Integer = 0
    Public gunyFB_NYUKIN_SEARCH_SEQSK As Integer = 0
    Public gunyFB_NYUKIN_TESURYO_AUTO As Integer = 0
    Public gunyGAIKOKU_RIYO As Integer = 0
    Public gunyGENKA_HOU As Integer = 0
    Public gunyTANA_HOU As Integer = 0
    Public gunyHTU_HISSU_JYUNO As Integer = 0
    Public gunyURI_HISSU_JYUNO As Integer = 0
    Public gunySIR_HISSU_HTUNO As Integer = 0
    Public gunyHYOJI_SETTEI_TANTO As Integer = 0
    Public gunyINP_TAN_KBN As Integer = 0
    Public gunyJYU_PRIORITY_YUKOZAIKO As Integer = 0
    Public gunyURI_PRIORITY_YUKOZAIKO As Integer = 0
    Public gunyJYU_USE_DOJIHTU As Integer = 0
    Public gunyJYU_USE_MITGENKA As Integer = 0
    Public gunyJYU_YOSHIN_CHECK As Integer = 0
    Public gunyKAIKEI_SOFT As Integer = 0
    Public gunyKNSK_INIT_JIGYOU As Integer = 0
    Public gunyKNSK_INIT_SIR_CHOKUSO As Integer = 0
    Public gunyKNSK_INIT_SIR_HIN As Integer = 0
    Public gunyKNSK_INIT_URI_HIN As Integer = 0
    Public gunyKNSK_INIT_URI_NOUNYU As Integer = 0
    Public gunyMAIL_SECURITY As Integer = 0
    Public gunyMIHARAI_OPTION As Integer = 0
    Public gunyNEBIKI_LAST_LINE_NO As Integer = 0
    Public gunyTAX_LAST_LINE_NO As Integer = 0
    Public gunyNISSU_LOT_DISP As Integer = 0
    Public gunyPRD_KAISO_COUNT As Integer = 0
    Public gunyRIREKI_KBN As Integer = 0
    Public gunySIHAKYOKA_KBN As Integer = 0
    Public gunyTENKIKYOKA_KBN As Integer = 0
    Public gunySIWAKE_BMN As Integer = 0
    Public gunyTANA_SUR_KBN As Integer = 0
    Public gunyURI_USE_JYUGENKA As Integer = 0
    Public gunyUSE_GENKA_TO_TANKA As Integer = 0
    Public gunyUSE_IRISU_CASE As Integer = 0
    Public gunyUSE_NYUKN_KESI As Integer = 0
    Public gunyUSE_SHA_KESI As Integer = 0
    Public gunyUSE_RELAY_SOUKO_HENKO As Integer = 0
    Public gunyUSE_SOUKO As Integer = 0
    Public gunyUSE_ZEIDENPYU As Integer = 0
    Public gunyWEB_REPORT_OPTION As Integer = 0
    Public gunyYUKOUZAIKO_KBN As Integer = 0
    Public gunyZAIKO_KJN As Integer = 0
    Public gunyZEI_KEISAN As Integer = 0
    Public gunyZEI_SANSYUTU As Integer = 0

    'このプログラムの許可区分（FK01_Kengen_Can*(-1) で使う）
    Private m_intKyokaKbn As Integer = 0
    'FK01_Initialize の blnOwner（True：終了時に起動PGの登録を消す）
    Private m_blnOwner As Boolean = False
    'ログイン担当者名（操作ログ用）
    Private m_strInpManNm As String = ""
#End Region

#Region "SQL の実行（値はパラメータ @p0, @p1 … で渡す）"
    ''' <summary>SQL に現れる @p0, @p1 … だけを SqlParameter にする（Nothing は NULL）</summary>
    Private Function SqlParams(ByVal PI_Sql As String, ByVal PI_Prms() As Object) As SqlParameter()
        ' Parameter i is named @p followed by i, and it is added only when that exact name occurs
        ' in the SQL. This lets callers pass one fixed value list while the SQL text uses only
        ' some of it.
        Dim lst As New List(Of SqlParameter)
        If PI_Prms IsNot Nothing Then
            For i As Integer = 0 To PI_Prms.Length - 1
                Dim nm As String = "@p" & i.ToString(CultureInfo.InvariantCulture)
                ' The negative lookahead stops @p1 from matching inside @p10. For example, with
                ' "A=@p0 AND B=@p2" and three values, @p1 is not sent. A name used twice, such as
                ' @p0 in FK01_FncEntry_PGID, still produces one parameter.
                If Not Regex.IsMatch(PI_Sql, Regex.Escape(nm) & "(?![0-9])") Then Continue For
                Dim v As Object = PI_Prms(i)
                ' Nothing becomes DBNull so the server receives SQL NULL.
                If v Is Nothing Then v = DBNull.Value
                ' Enum values are sent as their Int32 number.
                If TypeOf v Is [Enum] Then v = Convert.ToInt32(v)
                Dim prm As New SqlParameter(nm, v)
                ' Strings are typed NVarChar so text is sent as Unicode.
                If TypeOf v Is String Then prm.SqlDbType = SqlDbType.NVarChar
                lst.Add(prm)
            Next
        End If
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' Without a connection this returns Err. Otherwise it returns ExecuteAdapter's code. Callers
    ''' treat a negative code as failure and Inv as no row, and they read Tables(0).Rows(0) only
    ''' when the code is Ok.
    ''' </summary>
    Private Function DbFill(ByVal PI_Sql As String, ByRef PO_ds As DataSet, ByVal ParamArray PI_Prms() As Object) As Com01Def.Com01Err
        If gcnnMain Is Nothing Then Return Com01Def.Com01Err.Err
        ' A caller passing Nothing gets a new DataSet back through the ByRef argument, as
        ' FncRead_C01_TANMATU_NowLogin and FK01_GetHanbInfoAll rely on.
        If PO_ds Is Nothing Then PO_ds = New DataSet
        Return gcnnMain.ExecuteAdapter(PI_Sql, PO_ds, "", SqlParams(PI_Sql, PI_Prms))
    End Function

    ''' <summary>
    ''' PO_Affected receives the affected row count. Callers that pass a literal 0 hand VB a
    ''' temporary copy, so they discard the count.
    ''' </summary>
    Private Function DbRun(ByVal PI_Sql As String, ByRef PO_Affected As Integer, ByVal ParamArray PI_Prms() As Object) As Com01Def.Com01Err
        If gcnnMain Is Nothing Then Return Com01Def.Com01Err.Err
        Return gcnnMain.RunSql(PI_Sql, PO_Affected, SqlParams(PI_Sql, PI_Prms))
    End Function

    Private Function ExMsg(ByVal ex As Exception) As String
        ' Frame 0 of the exception's own trace is the frame where it was thrown. If it is
        ' available, the message gets that method's reflected type and name appended after a blank
        ' line.
        Dim sf As StackFrame = New StackTrace(ex).GetFrame(0)
        If sf Is Nothing OrElse sf.GetMethod Is Nothing Then Return ex.Message
        Return ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
    End Function

    ''' <summary>
    ''' Nothing and DBNull give "". Any other value goes through CStr and is trimmed, so padded char
    ''' columns compare without trailing spaces.
    ''' </summary>
    Private Function NzStr(ByVal PI_Val As Object) As String
        If PI_Val Is Nothing OrElse TypeOf PI_Val Is DBNull Then Return ""
        Return CStr(PI_Val).Trim
    End Function

    Private Function NzInt(ByVal PI_Val As Object) As Integer
        Dim s As String = NzStr(PI_Val)
        Dim d As Decimal
        ' Parses any number style invariantly and truncates toward zero. For example, "12.9" gives
        ' 12, "-3.7" gives -3, and "" or "abc" gives 0.
        If Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return CInt(Math.Truncate(d))
        Return 0
    End Function
#End Region

#Region "開始・終了"
    ''' <summary>
    ''' 開始処理：起動引数（会社 担当者 端末ID 端末名 [追加…]）、フォルダ、接続、会社・プログラム・担当者・運用情報。
    ''' </summary>
    ''' <param name="PI_blnOwner">True：このプログラムの起動PG登録を終了時に消す</param>
    ''' <returns>0=正常、負数=異常（PO_ErrMsg に内容）</returns>
    Public Function FK01_Initialize(ByVal PI_blnOwner As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Every failure path returns FK01_INIT_ERR with a message in PO_ErrMsg; nothing is shown
        ' to the user from here.
        PO_ErrMsg = ""
        Try
            ' Read by FK01_Finalize to decide whether this process removes its running-program
            ' registration.
            m_blnOwner = PI_blnOwner

            '起動引数：0=実行ファイル 1=会社 2=担当者 3=端末ID 4=端末名 5以降=追加（gstrAddParam(1)以降、(0)は実行ファイル）
            Dim args() As String = Environment.GetCommandLineArgs()
            ' Five entries are required: the executable itself plus company, operator, terminal ID
            ' and terminal name.
            If args.Length < 5 Then
                PO_ErrMsg = "起動引数が不足しています。" & vbCrLf & "メインメニューから起動してください。"
                Return FK01_INIT_RESULT_DEFINE.FK01_INIT_ERR
            End If
            ' Arguments are trimmed, so later key comparisons in SQL use values without spaces at
            ' the ends.
            gstrKaiCd = args(1).Trim
            gstrInpMan = args(2).Trim
            gstrTanmatu = args(3).Trim
            gstrTanmatuName = args(4).Trim
            Dim lst As New List(Of String)
            lst.Add(args(0))
            For i As Integer = 5 To args.Length - 1
                lst.Add(args(i))
            Next
            gstrAddParam = lst.ToArray

            ' Folders come before the connection, because the connection file path and the log
            ' folder are built from them.
            If FK01_SetCommonDir(PO_ErrMsg) <> 0 Then Return FK01_INIT_RESULT_DEFINE.FK01_INIT_ERR

            '接続
            gcnnMain = New Com01()
            ' The connection string comes from MainDB.udl in the registration folder, which
            ' FK01_SetCommonDir sets to the executable folder. A negative result aborts with the
            ' connection's own message.
            If gcnnMain.SetConnectionString("", Path.Combine(gstrRegDirNm, "MainDB.udl")) < 0 Then
                PO_ErrMsg = gcnnMain.ErrorMessage
                Return FK01_INIT_RESULT_DEFINE.FK01_INIT_ERR
            End If
            ' Tells the connection object to log into the same folder as the run log.
            gcnnMain.m_logDir = gstrMyLogDirNm

            ' Runs only after gcnnMain exists, because every lookup inside it goes through DbFill.
            If FK01_LoadLoginInfo(PO_ErrMsg) <> 0 Then Return FK01_INIT_RESULT_DEFINE.FK01_INIT_ERR

            '現在のプリンタ（終了時に FK01_SetDefaultPrinter で戻す）
            Try
                ' Remembers the printer that was default at start-up. If it cannot be read, the
                ' value becomes "", and FK01_SetDefaultPrinter then skips it.
                gstrDefaultPrinterNm = New System.Drawing.Printing.PrinterSettings().PrinterName
            Catch ex As Exception
                gstrDefaultPrinterNm = ""
            End Try

            Return FK01_INIT_RESULT_DEFINE.FK01_INIT_OK
        Catch ex As Exception
            ' Any unexpected exception still ends start-up with FK01_INIT_ERR and a message naming
            ' the method where it was thrown.
            PO_ErrMsg = ExMsg(ex)
            Return FK01_INIT_RESULT_DEFINE.FK01_INIT_ERR
        End Try
    End Function

    ''' <summary>会社・プログラム・担当者・運用情報・権限・決算日を読む（gcnnMain と gstrKaiCd/gstrInpMan/gstrPgID が前提）</summary>
    Private Function FK01_LoadLoginInfo(ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""

        '会社
        Dim ret As Com01Def.Com01Err = DbFill("SELECT KAISYA_NM, KAISYA_RM FROM M02_KAISYA WHERE KAISYA_CD = @p0", ds, gstrKaiCd)
        ' The company row is required: both a read failure and a missing row stop start-up.
        If ret < 0 Then
            PO_ErrMsg = "会社マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        ElseIf ret = Com01Def.Com01Err.Inv Then
            PO_ErrMsg = "会社コード[" & gstrKaiCd & "]は会社マスタに登録されていません。"
            Return -255
        End If
        ' Safe to index because ret is Ok here, meaning at least one row came back.
        gstrKaiMei = NzStr(ds.Tables(0).Rows(0)("KAISYA_NM"))
        gstrKaiRyk = NzStr(ds.Tables(0).Rows(0)("KAISYA_RM"))

        'プログラム名
        ds = New DataSet
        gstrPgNm = ""
        ' The program name is optional, and any result other than Ok leaves it "". gstrPgID is
        ' never assigned in this module, so its value at FK01_Initialize time drives this lookup,
        ' the permission read and the per-program ini path.
        If DbFill("SELECT PG_NM FROM C12_PROGRAM WHERE KAISYA_CD = @p0 AND PG_ID = @p1", ds, gstrKaiCd, gstrPgID) = Com01Def.Com01Err.Ok Then
            gstrPgNm = NzStr(ds.Tables(0).Rows(0)("PG_NM"))
        End If

        '担当者の部課・事業所
        ds = New DataSet
        gstrInpBuka = ""
        gstrInpJigyou = ""
        m_strInpManNm = ""
        ' LEFT JOIN keeps an operator who has no department row, and ISNULL turns the missing
        ' office code into ''. A missing operator is not an error: the three fields simply stay
        ' "".
        ret = DbFill("SELECT TN.TAN_RM, TN.BUKA_CD, ISNULL(BK.JIGYOU_CD, '') AS JIGYOU_CD FROM M29_TANTO AS TN " &
                     "LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = TN.KAISYA_CD " &
                     "WHERE TN.KAISYA_CD = @p0 AND TN.TAN_CD = @p1", ds, gstrKaiCd, gstrInpMan)
        If ret < 0 Then
            PO_ErrMsg = "担当者マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        ElseIf ret = Com01Def.Com01Err.Ok Then
            m_strInpManNm = NzStr(ds.Tables(0).Rows(0)("TAN_RM"))
            gstrInpBuka = NzStr(ds.Tables(0).Rows(0)("BUKA_CD"))
            gstrInpJigyou = NzStr(ds.Tables(0).Rows(0)("JIGYOU_CD"))
        End If

        '運用情報
        If FK01_GetUnyoInfoComm(PO_ErrMsg) < 0 Then Return -255

        'このプログラムの権限
        If FK01_GetKengen(gstrPgID, gstrInpMan, m_intKyokaKbn, PO_ErrMsg) <> 0 Then Return -255

        '当期の決算年月日
        Dim strSetl As String = ""
        ' The server date is used so that all terminals agree. When GetSvrTime returns "", the
        ' local clock is used instead.
        Dim strToday As String = gcnnMain.GetSvrTime(True)
        If strToday = "" Then strToday = Now.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        ' Only a 0 result sets gstrSetlYmd. A result of 15 (date before the oldest fiscal year) or
        ' -255 leaves the previous value.
        If FK01_CalcKessanYmd(strToday, strSetl) = 0 Then
            gstrSetlYmd = strSetl
        End If
        ' Succeeds even when no fiscal year end could be found.
        Return 0
    End Function

    ''' <summary>終了処理：起動PGの登録を消し、接続を閉じる</summary>
    Public Sub FK01_Finalize()
        Try
            If gcnnMain IsNot Nothing Then
                ' The registration is removed only when this process took ownership at start-up
                ' and both the program and terminal are known.
                If m_blnOwner AndAlso gstrPgID <> "" AndAlso gstrTanmatu <> "" Then
                    ' An empty message argument discards the error text; the result is not
                    ' checked, so a failed delete does not stop Close.
                    FK01_FncClear_PGID(gstrPgID, "")
                End If
                ' Any exception is swallowed so that shutdown always completes.
                gcnnMain.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' フォルダの設定（すべて実行ファイルのフォルダの下。無いフォルダは作る）
    ''' </summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_SetCommonDir(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' BaseDirectory ends with a separator. It is trimmed so that gstrExeDirNm has no
            ' trailing separator when other code joins it.
            Dim exeDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            gstrExeDirNm = exeDir
            ' The base, registration and spreadsheet folders all point at the executable folder
            ' itself.
            gstrDirNm = exeDir
            gstrRegDirNm = exeDir
            gstrMyRegDirNm = exeDir
            gstrXlsDirNm = exeDir
            gstrLogDirNm = Path.Combine(exeDir, "Log")
            gstrMyLogDirNm = gstrLogDirNm
            gstrMyTmpDirNm = Path.Combine(exeDir, "Temp")
            gstrImgDirNm = Path.Combine(exeDir, "Image")
            gstrSkinDirNm = Path.Combine(exeDir, "Skin")
            ' Only the log, temp, image and skin subfolders are created; CreateDirectory is called
            ' only for those that are missing.
            For Each d As String In New String() {gstrLogDirNm, gstrMyTmpDirNm, gstrImgDirNm, gstrSkinDirNm}
                If Not Directory.Exists(d) Then Directory.CreateDirectory(d)
            Next
            gstrMyIniFullPath = Path.Combine(gstrRegDirNm, "FkHanbai.ini")
            ' The file name embeds gstrPgID as it is at this moment. For example, an ID of ABC
            ' gives FkHb_ABC.ini, and an empty ID gives FkHb_.ini.
            gstrMyPgIniFullPath = Path.Combine(gstrMyRegDirNm, "FkHb_" & gstrPgID & ".ini")
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "フォルダの設定に失敗しました。" & vbCrLf & ExMsg(ex)
            Return -255
        End Try
    End Function
#End Region

#Region "ログ"
    ''' <summary>操作ログ（C16_OPERATION_LOG）を1件書く</summary>
    ''' <returns>0=正常、負数=異常</returns>
    Public Function FK01_WriteOpeLog(ByVal PI_OpeKbn As String, Optional ByVal PI_OpeDetail As String = "") As Integer
        Try
            If gcnnMain Is Nothing Then Return -255
            ' Prefers the terminal name from the command line and falls back to the machine name.
            Dim computerNm As String = If(gstrTanmatuName <> "", gstrTanmatuName, Environment.MachineName)
            ' OPE_DATE comes from the server's GETDATE, so log times follow the server clock.
            ' CLIENT_NAME receives the company name (@p6), and TANID receives the terminal ID.
            Dim ret As Com01Def.Com01Err = DbRun(
                "INSERT INTO C16_OPERATION_LOG (KAISYA_CD, OPE_DATE, TAN_CD, TAN_RM, MENU_NM, OPE_KBN, OPE_DETAIL, CLIENT_NAME, COMPUTER_NAME, PG_ID, TANID) " &
                "VALUES (@p0, GETDATE(), @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", 0,
                gstrKaiCd, gstrInpMan, m_strInpManNm, gstrPgNm, If(PI_OpeKbn, ""), If(PI_OpeDetail, ""),
                gstrKaiMei, computerNm, gstrPgID, gstrTanmatu)
            ' Any code other than Ok, including Inv, is reported as -255. Exceptions also return
            ' -255 and never reach the caller.
            If ret <> Com01Def.Com01Err.Ok Then Return -255
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>実行ログ（ログフォルダの JikkoLog_yyyyMM.log）に1行書く</summary>
    Public Sub FK01_WriteJikkoLog(ByVal PI_Msg As String)
        Try
            ' Does nothing before FK01_SetCommonDir has set the folder.
            If gstrMyLogDirNm = "" Then Exit Sub
            If Not Directory.Exists(gstrMyLogDirNm) Then Directory.CreateDirectory(gstrMyLogDirNm)
            ' One file per calendar month, named from the current year and month, so
            ' FK01_KillOldLog can remove whole months.
            Dim fileNm As String = Path.Combine(gstrMyLogDirNm, "JikkoLog_" & Now.ToString("yyyyMM", CultureInfo.InvariantCulture) & ".log")
            ' Writes one tab-separated UTF-8 line: timestamp, program ID, operator, message. Any
            ' I/O error is swallowed so logging never interrupts the caller.
            File.AppendAllText(fileNm, Now.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture) & vbTab &
                               gstrPgID & vbTab & gstrInpMan & vbTab & PI_Msg & vbCrLf, Encoding.UTF8)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>ログフォルダの PI_Pattern に合うファイルのうち、ログ保存期間（月数）より古いものを消す</summary>
    Public Sub FK01_KillOldLog(ByVal PI_Pattern As String)
        Try
            Dim saveMonth As String = ""
            ' The retention setting is read from the company-wide row for each call.
            FK01_ReadUnyo_SaveLogMonth(saveMonth)
            ' A missing or non-numeric setting means nothing is deleted.
            If saveMonth = "" OrElse Not IsNumeric(saveMonth) Then Exit Sub
            If gstrMyLogDirNm = "" OrElse Not Directory.Exists(gstrMyLogDirNm) Then Exit Sub
            ' For example, a setting of 6 removes matching files last written more than six months
            ' before now.
            Dim limit As Date = Now.AddMonths(-CInt(saveMonth))
            For Each f As String In Directory.GetFiles(gstrMyLogDirNm, PI_Pattern)
                ' Age is judged by the file's last write time, not by the month in its name.
                If File.GetLastWriteTime(f) < limit Then File.Delete(f)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>ログ保存期間（月数、運用情報 LOGSAVE_MONTH）を読む。無ければ空</summary>
    Public Sub FK01_ReadUnyo_SaveLogMonth(ByRef PO_SaveMonth As String)
        Dim val As String = ""
        PO_SaveMonth = ""
        ' Reads the company-wide row, with empty program and operator. Any result other than 0
        ' leaves the output "".
        If FK01_GetUnyoInfoOne("", "", "LOGSAVE_MONTH", val, "") = 0 Then
            PO_SaveMonth = val.Trim
        End If
    End Sub
#End Region

#Region "運用情報（C15_UNYO）"
    ''' <summary>運用情報を1件読む</summary>
    ''' <returns>0=あり、15=なし（PO_Val は空）、-255=異常</returns>
    Public Function FK01_GetUnyoInfoOne(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByVal PI_Key As String,
                                        ByRef PO_Val As String, ByRef PO_ErrMsg As String,
                                        Optional ByRef PO_Bikou1 As String = "", Optional ByRef PO_Bikou2 As String = "",
                                        Optional ByRef PO_Bikou3 As String = "") As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        PO_Val = ""
        Try
            ' Nothing arguments become "" so they match company-wide rows, which are stored with
            ' empty keys.
            Dim ret As Com01Def.Com01Err = DbFill(
                "SELECT UNYO_VAL, BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2 AND UNYO_KEY = @p3",
                ds, gstrKaiCd, If(PI_PgId, ""), If(PI_TanCd, ""), If(PI_Key, ""))
            If ret < 0 Then
                PO_ErrMsg = "運用情報の読み込みに失敗しました。"
                Return -255
            ElseIf ret = Com01Def.Com01Err.Inv Then
                ' A missing row returns 15 with PO_Val "", and the BIKOU outputs keep whatever the
                ' caller passed in.
                Return 15
            End If
            ' Only the first row is read if several match.
            With ds.Tables(0).Rows(0)
                PO_Val = NzStr(.Item("UNYO_VAL"))
                PO_Bikou1 = NzStr(.Item("BIKOU_1"))
                PO_Bikou2 = NzStr(.Item("BIKOU_2"))
                PO_Bikou3 = NzStr(.Item("BIKOU_3"))
            End With
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>保守用パスワード（運用情報 Menu の HOSYU_PASSWORD、全社共通＝会社コード空白）と照合する。大文字小文字は区別しない。
    ''' 設定が無い・空・読めないときは一致しない</summary>
    Public Function FK01_ChkHosyuPassword(ByVal PI_Pass As String) As Boolean
        Dim ds As New DataSet
        ' The company code is passed as "" rather than gstrKaiCd, so this row is shared across
        ' companies. Any result other than Ok, including no row, gives False.
        If DbFill("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2 AND UNYO_KEY = @p3",
                  ds, "", "Menu", "", "HOSYU_PASSWORD") <> Com01Def.Com01Err.Ok Then Return False
        Dim strVal As String = NzStr(ds.Tables(0).Rows(0)("UNYO_VAL"))
        ' UCase makes the comparison case-insensitive. A stored empty value never matches, not
        ' even an empty input.
        Return strVal <> "" AndAlso UCase(If(PI_Pass, "")) = UCase(strVal)
    End Function

    ''' <summary>運用情報を読む（PI_Key が空ならそのプログラム・担当者の全件）</summary>
    Public Sub FK01_GetUnyoInfo(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByVal PI_Key As String,
                                ByRef PO_List As List(Of gtypUnyoInfo), ByRef PO_ErrMsg As String,
                                Optional ByVal PI_Reserve As String = "")
        Dim ds As New DataSet
        PO_ErrMsg = ""
        Try
            ' The caller's list is reused and cleared. On a read failure the list stays empty and
            ' only PO_ErrMsg reports it.
            If PO_List Is Nothing Then PO_List = New List(Of gtypUnyoInfo)
            PO_List.Clear()
            Dim sql As String = "SELECT PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO " &
                                "WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2"
            ' The key filter is added only when a key is given. @p3 is always passed, but
            ' SqlParams drops it when the SQL does not mention it.
            If If(PI_Key, "") <> "" Then sql &= " AND UNYO_KEY = @p3"
            ' Sorted by key, so screens listing settings see a stable order.
            sql &= " ORDER BY UNYO_KEY"
            Dim ret As Com01Def.Com01Err = DbFill(sql, ds, gstrKaiCd, If(PI_PgId, ""), If(PI_TanCd, ""), If(PI_Key, ""))
            If ret < 0 Then
                PO_ErrMsg = "運用情報の読み込みに失敗しました。"
                Exit Sub
            End If
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim u As New gtypUnyoInfo
                u.PGID = NzStr(dr("PG_ID"))
                u.TAN_CD = NzStr(dr("TAN_CD"))
                u.UNYO_KEY = NzStr(dr("UNYO_KEY"))
                u.KEY_NM = NzStr(dr("KEY_NM"))
                u.UNYO_VAL = NzStr(dr("UNYO_VAL"))
                ' The flags become True only for the text "1"; anything else, including NULL,
                ' gives False.
                u.HENKO_OK = (NzStr(dr("HENKO_OK")) = "1")
                u.HYOJI_OK = (NzStr(dr("HYOJI_OK")) = "1")
                u.BIKOU_1 = NzStr(dr("BIKOU_1"))
                u.BIKOU_2 = NzStr(dr("BIKOU_2"))
                u.BIKOU_3 = NzStr(dr("BIKOU_3"))
                PO_List.Add(u)
            Next
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
        End Try
    End Sub

    ''' <summary>運用情報を書く（あれば更新、無ければ追加）。備考1～3は呼び出し側が渡す順（F10 の履歴は担当者・年月、F70 は日時と担当者・名称）、
    ''' PI_KaisyaCd は書く会社（空ならログイン中の会社、093 の会社追加は新しい会社）</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_WriteUnyoInfo(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByVal PI_Key As String,
                                       ByVal PI_Val As String, ByRef PO_ErrMsg As String,
                                       Optional ByVal PI_HenkoOk As Boolean = True, Optional ByVal PI_HyojiOk As Boolean = True,
                                       Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "",
                                       Optional ByVal PI_Bikou3 As String = "", Optional ByVal PI_KaisyaCd As String = "",
                                       Optional ByVal PI_KeyNm As String = "") As Integer
        PO_ErrMsg = ""
        Try
            Dim cnt As Integer = 0
            ' One parameter array serves both statements, so @p0 to @p11 mean the same values in
            ' the UPDATE and the INSERT. An empty company code writes to the logged-in company.
            Dim prms() As Object = {If(String.IsNullOrEmpty(PI_KaisyaCd), gstrKaiCd, PI_KaisyaCd), If(PI_PgId, ""), If(PI_TanCd, ""), If(PI_Key, ""), If(PI_Val, ""),
                                    If(PI_KeyNm, ""), If(PI_Bikou1, ""), If(PI_Bikou2, ""), If(PI_Bikou3, ""),
                                    If(PI_HenkoOk, "1", "0"), If(PI_HyojiOk, "1", "0"), gstrInpMan}
            ' The UPDATE is tried first, and cnt receives the number of rows it changed. The
            ' counter column goes up by one on each update.
            Dim ret As Com01Def.Com01Err = DbRun(
                "UPDATE C15_UNYO SET UNYO_VAL = @p4, KEY_NM = @p5, BIKOU_1 = @p6, BIKOU_2 = @p7, BIKOU_3 = @p8, " &
                "HENKO_OK = @p9, HYOJI_OK = @p10, MNT_YMD = GETDATE(), INPMAN = @p11, CNTER = CNTER + 1 " &
                "WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2 AND UNYO_KEY = @p3", cnt, prms)
            ' Any code other than Ok stops here, before an insert is attempted.
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "運用情報の更新に失敗しました。"
                Return -255
            End If
            ' Zero rows updated means the key does not exist yet, so the row is inserted.
            If cnt = 0 Then
                ' A new row starts with an empty CAPTION, counter 1, and both the register and
                ' maintenance dates from the server.
                ret = DbRun("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL, KEY_NM, BIKOU_1, BIKOU_2, BIKOU_3, " &
                            "CAPTION, HENKO_OK, HYOJI_OK, CNTER, INPMAN, TRK_YMD, MNT_YMD) " &
                            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, N'', @p9, @p10, 1, @p11, GETDATE(), GETDATE())", cnt, prms)
                If ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用情報の追加に失敗しました。"
                    Return -255
                End If
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>運用情報を1件書く（構造体で渡す）</summary>
    Public Function FK01_WriteUnyoInfo(ByVal PI_Unyo As gtypUnyoInfo, ByRef PO_ErrMsg As String) As Integer
        ' Always writes to the logged-in company, because the company argument is passed as "".
        Return FK01_WriteUnyoInfo(PI_Unyo.PGID, PI_Unyo.TAN_CD, PI_Unyo.UNYO_KEY, PI_Unyo.UNYO_VAL, PO_ErrMsg,
                                  PI_Unyo.HENKO_OK, PI_Unyo.HYOJI_OK, PI_Unyo.BIKOU_1, PI_Unyo.BIKOU_2, PI_Unyo.BIKOU_3, "", PI_Unyo.KEY_NM)
    End Function

    ''' <summary>会社共通の運用情報（PG_ID・TAN_CD が空）を gunyXXX・gKeta・書式・名称に読み込む</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_GetUnyoInfoComm(ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        Try
            ' Reads only company-wide rows, with empty program and operator.
            Dim ret As Com01Def.Com01Err = DbFill("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = N'' AND TAN_CD = N''", ds, gstrKaiCd)
            If ret < 0 Then
                PO_ErrMsg = "運用情報の読み込みに失敗しました。"
                Return -255
            End If
            ' Keys are compared case-sensitively. If a key occurs twice, the later row wins.
            Dim u As New Dictionary(Of String, String)(StringComparer.Ordinal)
            For Each dr As DataRow In ds.Tables(0).Rows
                u(NzStr(dr("UNYO_KEY"))) = NzStr(dr("UNYO_VAL"))
            Next
            ' The default applies only to an absent key. A present key with an empty value yields
            ' "". For example, a KESSAN_MD row with an empty value gives "" rather than "0399".
            Dim S As Func(Of String, String, String) = Function(k, def) If(u.ContainsKey(k), u(k), def)
            ' Numeric settings go through NzInt, so a missing key gives 0, "2.7" gives 2, and text
            ' gives 0.
            Dim I As Func(Of String, Integer) = Function(k) NzInt(S(k, "0"))

            ' Each global is overwritten on every call, so calling this again reloads all values,
            ' and missing keys fall back to their defaults.
            gunyINP_MIN_YMD = S("INP_MIN_YMD", "")
            gunyINP_MAX_YMD = S("INP_MAX_YMD", "")
            gunyINP_MIN_YMD_JYUHTU = S("INP_MIN_YMD_JYUHTU", "")
            gunyINP_MAX_YMD_JYUHTU = S("INP_MAX_YMD_JYUHTU", "")
            gunyKESSAN_MD = S("KESSAN_MD", "0399")
            gunyZAIKO_KAISI_YMD = S("ZAIKO_KAISI_YMD", "")
            gunyRECALCGENKA_END_YM = S("RECALCGENKA_END_YM", "")
            gunyNEBIKI_CD = S("NEBIKI_CD", "")
            gunyZEI_CD = S("ZEI_CD", "")
            gunyKAZEI_URI_CD = S("KAZEI_URI_CD", "")
            gunyKAZEI_SIR_CD = S("KAZEI_SIR_CD", "")
            gunyHIKZI_URI_CD = S("HIKZI_URI_CD", "")
            gunyHIKZI_SIR_CD = S("HIKZI_SIR_CD", "")
            gunySMTP_SERVER = S("SMTP_SERVER", "")
            gunyPORT = S("PORT", "")
            gunyWR_SERVER_NAME = S("WR_SERVER_NAME", "")
            gunyWR_DB_NAME = S("WR_DB_NAME", "")
            gunyWR_DB_USER_NAME = S("WR_DB_USER_NAME", "")
            gunyWR_KEIYAKU_ID = S("WR_KEIYAKU_ID", "")
            ' Fees are read through the integer helper, so fractions are lost before CDec. For
            ' example, "150.5" becomes 150.
            gunyFB_NYUKIN_TESURYO_MIN = CDec(I("FB_NYUKIN_TESURYO_MIN"))
            gunyFB_NYUKIN_TESURYO_MAX = CDec(I("FB_NYUKIN_TESURYO_MAX"))
            ' Cast straight from the integer, giving the enum value 0 when the key is missing.
            gunyTOKHIN_TANKA_KBN = CType(I("TOKHIN_TANKA_KBN"), FKDef.genmTokhinTankaKbn)
            gunySIRHIN_TANKA_KBN = CType(I("SIRHIN_TANKA_KBN"), FKDef.genmSirhinTankaKbn)
            gunyAKAKUROTENKI_KBN = I("AKAKUROTENKI_KBN")
            ' The key read is BUGYO_I_KETA_DENNO, without the underscore that the variable name
            ' has.
            gunyBUGYO_I_KETA_DEN_NO = I("BUGYO_I_KETA_DENNO")
            gunyBUGYO_I_KETA_BMN_CD = I("BUGYO_I_KETA_BMN_CD")
            gunyBUGYO_I_KETA_KMK_CD = I("BUGYO_I_KETA_KMK_CD")
            gunyBUGYO_I_KETA_HJO_CD = I("BUGYO_I_KETA_HJO_CD")
            gunyBUGYO_I_KETA_TORSK_CD = I("BUGYO_I_KETA_TORSK_CD")
            gunyCALC_LAST_SIR_TNK = I("CALC_LAST_SIR_TNK")
            gunyCHECK_GENKAWARE = I("CHECK_GENKAWARE")
            gunyCHECK_YOSINGAKU = I("CHECK_YOSINGAKU")
            gunyCHECK_ZAIKO = I("CHECK_ZAIKO")
            gunyDENPYO_KENSAKU_INIT_ON = I("DENPYO_KENSAKU_INIT_ON")
            gunyDEN_SEARCH_TOP = I("DEN_SEARCH_TOP")
            gunyMST_SEARCH_TOP = I("MST_SEARCH_TOP")
            gunyFB_HIKI_NYUKIN_OPTION = I("FB_HIKI_NYUKIN_OPTION")
            gunyFB_NYUKIN_FORMAT = I("FB_NYUKIN_FORMAT")
            gunyFB_NYUKIN_SEARCH_SEQSK = I("FB_NYUKIN_SEARCH_SEQSK")
            gunyFB_NYUKIN_TESURYO_AUTO = I("FB_NYUKIN_TESURYO_AUTO")
            gunyGAIKOKU_RIYO = I("GAIKOKU_RIYO")
            gunyGENKA_HOU = I("GENKA_HOU")
            gunyTANA_HOU = I("TANA_HOU")
            gunyHTU_HISSU_JYUNO = I("HTU_HISSU_JYUNO")
            gunyURI_HISSU_JYUNO = I("URI_HISSU_JYUNO")
            gunySIR_HISSU_HTUNO = I("SIR_HISSU_HTUNO")
            gunyHYOJI_SETTEI_TANTO = I("HYOJI_SETTEI_TANTO")
            gunyINP_TAN_KBN = I("INP_TAN_KBN")
            gunyJYU_PRIORITY_YUKOZAIKO = I("JYU_PRIORITY_YUKOZAIKO")
            gunyURI_PRIORITY_YUKOZAIKO = I("URI_PRIORITY_YUKOZAIKO")
            gunyJYU_USE_DOJIHTU = I("JYU_USE_DOJIHTU")
            gunyJYU_USE_MITGENKA = I("JYU_USE_MITGENKA")
            gunyJYU_YOSHIN_CHECK = I("JYU_YOSHIN_CHECK")
            gunyKAIKEI_SOFT = I("KAIKEI_SOFT")
            gunyKNSK_INIT_JIGYOU = I("KNSK_INIT_JIGYOU")
            gunyKNSK_INIT_SIR_CHOKUSO = I("KNSK_INIT_SIR_CHOKUSO")
            gunyKNSK_INIT_SIR_HIN = I("KNSK_INIT_SIR_HIN")
            gunyKNSK_INIT_URI_HIN = I("KNSK_INIT_URI_HIN")
            gunyKNSK_INIT_URI_NOUNYU = I("KNSK_INIT_URI_NOUNYU")
            gunyMAIL_SECURITY = I("MAIL_SECURITY")
            gunyMIHARAI_OPTION = I("MIHARAI_OPTION")
            gunyNEBIKI_LAST_LINE_NO = I("NEBIKI_LAST_LINE_NO")
            gunyTAX_LAST_LINE_NO = I("TAX_LAST_LINE_NO")
            gunyNISSU_LOT_DISP = I("NISSU_LOT_DISP")
            gunyPRD_KAISO_COUNT = I("PRD_KAISO_COUNT")
            gunyRIREKI_KBN = I("RIREKI_KBN")
            gunySIHAKYOKA_KBN = I("SIHAKYOKA_KBN")
            gunyTENKIKYOKA_KBN = I("TENKIKYOKA_KBN")
            gunySIWAKE_BMN = I("SIWAKE_BMN")
            gunyTANA_SUR_KBN = I("TANA_SUR_KBN")
            gunyURI_USE_JYUGENKA = I("URI_USE_JYUGENKA")
            gunyUSE_GENKA_TO_TANKA = I("USE_GENKA_TO_TANKA")
            gunyUSE_IRISU_CASE = I("USE_IRISU_CASE")
            gunyUSE_NYUKN_KESI = I("USE_NYUKN_KESI")
            gunyUSE_SHA_KESI = I("USE_SHA_KESI")
            gunyUSE_RELAY_SOUKO_HENKO = I("USE_RELAY_SOUKO_HENKO")
            gunyUSE_SOUKO = I("USE_SOUKO")
            gunyUSE_ZEIDENPYU = I("USE_ZEIDENPYU")
            ' This global is filled from the key WR_OPTION.
            gunyWEB_REPORT_OPTION = I("WR_OPTION")
            gunyYUKOUZAIKO_KBN = I("YUKOUZAIKO_KBN")
            gunyZAIKO_KJN = I("ZAIKO_KJN")
            gunyZEI_KEISAN = I("ZEI_KEISAN")
            gunyZEI_SANSYUTU = I("ZEI_SANSYUTU")

            '小数桁と書式
            gKetaTANKA_SYOSU_DISP = I("TANKA_SYOSU_DISP")
            gKetaSUR_SYOSU_DISP = I("SUR_SYOSU_DISP")
            gKetaJUR_SYOSU_DISP = I("JUR_SYOSU_DISP")
            gKetaTANKA_SYOSU_CALC = I("TANKA_SYOSU_CALC")
            gKetaSUR_SYOSU_CALC = I("SUR_SYOSU_CALC")
            gKetaJUR_SYOSU_CALC = I("JUR_SYOSU_CALC")
            ' Each format gets as many zero places as its digit count. For example, 2 gives
            ' "#,##0.00".
            gstrFmtTankaSyosuDisp = NumFormat(gKetaTANKA_SYOSU_DISP)
            gstrFmtSurSyosuDisp = NumFormat(gKetaSUR_SYOSU_DISP)
            gstrFmtJurSyosuDisp = NumFormat(gKetaJUR_SYOSU_DISP)
            ' The length digit count is used only to build its format; it is not kept as a
            ' separate number.
            gstrFmtNagasaSyosuDisp = NumFormat(I("NAGASA_SYOSU_DISP"))
            gstrFmtTankaSyosuCalc = NumFormat(gKetaTANKA_SYOSU_CALC)

            '名称
            gstrKIKAKU_TITLE = S("KIKAKU_TITLE", "")
            gstrHIN_BNR1 = S("HIN_BNR1", "")
            gstrHIN_BNR2 = S("HIN_BNR2", "")
            gstrHIN_BNR3 = S("HIN_BNR3", "")
            gstrHIN_BNR4 = S("HIN_BNR4", "")
            gstrHIN_BNR5 = S("HIN_BNR5", "")
            gstrHIN_BNR6 = S("HIN_BNR6", "")
            gstrHIN_KBN1 = S("HIN_KBN1", "")
            gstrHIN_KBN2 = S("HIN_KBN2", "")
            gstrHIN_KBN3 = S("HIN_KBN3", "")
            gstrHIN_KBN4 = S("HIN_KBN4", "")
            gstrHIN_KBN5 = S("HIN_KBN5", "")
            gstrTOKSK_KBN1 = S("TOKSK_KBN1", "")
            gstrTOKSK_KBN2 = S("TOKSK_KBN2", "")
            gstrTOKSK_KBN3 = S("TOKSK_KBN3", "")
            gstrTOKSK_KBN4 = S("TOKSK_KBN4", "")
            gstrTOKSK_KBN5 = S("TOKSK_KBN5", "")
            gstrSIRSK_KBN1 = S("SIRSK_KBN1", "")
            gstrSIRSK_KBN2 = S("SIRSK_KBN2", "")
            gstrSIRSK_KBN3 = S("SIRSK_KBN3", "")
            gstrSIRSK_KBN4 = S("SIRSK_KBN4", "")
            gstrSIRSK_KBN5 = S("SIRSK_KBN5", "")
            ' Reaching here means every global has been assigned, from the row or from its
            ' default.
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' A count of 0 or less gives a format with no decimal part. 3 gives "#,##0.000".
    ''' </summary>
    Private Function NumFormat(ByVal PI_Keta As Integer) As String
        If PI_Keta <= 0 Then Return "#,##0"
        Return "#,##0." & New String("0"c, PI_Keta)
    End Function
#End Region

#Region "権限（M30_KENGEN、担当者機能制限 089 が保守）"
    ''' <summary>担当者のプログラムに対する許可区分を読む</summary>
    ''' <remarks>9999 は全権限。担当者に権限データが1件も無ければ TAN_CD が空の行（既定）を使う。</remarks>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_GetKengen(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByRef PO_KyokaKbn As Integer, ByRef PO_ErrMsg As String) As Integer
        ' PO_KyokaKbn starts at 0, so any early failure leaves no permission bits set.
        Dim kengen As Dictionary(Of String, Integer) = Nothing
        PO_ErrMsg = ""
        PO_KyokaKbn = 0
        Try
            ' ReadKengen returns Nothing for the administrator operator, which is mapped to every
            ' bit.
            If ReadKengen(PI_TanCd, kengen, PO_ErrMsg) <> 0 Then Return -255
            If kengen Is Nothing Then
                PO_KyokaKbn = KENGEN_ALL
            ElseIf kengen.ContainsKey(Trim(PI_PgId)) Then
                ' The program ID is trimmed, and the dictionary keys were trimmed by NzStr, so
                ' padding on either side still matches. A program with no entry keeps 0, meaning
                ' no rights.
                PO_KyokaKbn = kengen(Trim(PI_PgId))
            End If
            ' RTN_OK is 0, the success value this function promises.
            Return RTN_OK
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 担当者のプログラムごとの許可区分を読む。9999 は Nothing（全権限）。
    ''' 担当者の行が1件も無ければ TAN_CD が空の行（全担当者の既定）を使う。
    ''' </summary>
    Private Function ReadKengen(ByVal PI_TanCd As String, ByRef PO_Kengen As Dictionary(Of String, Integer), ByRef PO_ErrMsg As String) As Integer
        ' Nothing is the result for the administrator code; for every other operator a dictionary
        ' is returned, possibly empty.
        PO_Kengen = Nothing
        ' The administrator code is compared after trimming, and no database read is made for it.
        If Trim(PI_TanCd) = C_ADMIN_TANCD Then Return 0
        Dim ds As New DataSet
        ' The operator's own rows and the default rows with empty TAN_CD are fetched together in
        ' one query.
        Dim ret As Com01Def.Com01Err = DbFill(
            "SELECT TAN_CD, PG_ID, KYOKA_KBN FROM M30_KENGEN WHERE KAISYA_CD = @p0 AND (TAN_CD = @p1 OR TAN_CD = N'')",
            ds, gstrKaiCd, Trim(PI_TanCd))
        If ret < 0 Then
            PO_ErrMsg = "担当者権限マスタの読み込みに失敗しました。"
            Return -255
        End If
        ' If the operator has even one own row, the whole own set is used and the defaults are
        ' ignored. For example, with own rows for program A and defaults for A and B, program B
        ' gets no entry and so no rights.
        Dim hasOwn As Boolean = False
        For Each dr As DataRow In ds.Tables(0).Rows
            If NzStr(dr("TAN_CD")) <> "" Then hasOwn = True
        Next
        Dim tanCd As String = If(hasOwn, Trim(PI_TanCd), "")
        PO_Kengen = New Dictionary(Of String, Integer)(StringComparer.Ordinal)
        For Each dr As DataRow In ds.Tables(0).Rows
            ' If a program appears twice for the chosen operator, the later row's value wins.
            If NzStr(dr("TAN_CD")) = tanCd Then PO_Kengen(NzStr(dr("PG_ID"))) = NzInt(dr("KYOKA_KBN"))
        Next
        Return 0
    End Function

    Private Function HasBit(ByVal PI_Kbn As Integer, ByVal PI_Bit As Integer) As Boolean
        '-1 はこのプログラムの権限
        Dim k As Integer = If(PI_Kbn = -1, m_intKyokaKbn, PI_Kbn)
        ' For example, a value of 13 is 1+4+8: use, add and edit are true, and execute is false.
        Return (k And PI_Bit) <> 0
    End Function

    ''' <summary>
    ''' Each Can function tests one bit. Pass a value from FK01_GetKengen, or -1 for the rights
    ''' loaded for this program at start-up.
    ''' </summary>
    Public Function FK01_Kengen_CanUse(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_USE)
    End Function
    Public Function FK01_Kengen_CanExecute(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_EXECUTE)
    End Function
    Public Function FK01_Kengen_CanAdd(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_ADD)
    End Function
    Public Function FK01_Kengen_CanEdit(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_EDIT)
    End Function
    Public Function FK01_Kengen_CanDelete(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_DELETE)
    End Function
    Public Function FK01_Kengen_CanExport(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_EXPORT)
    End Function
    Public Function FK01_Kengen_CanPrint(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_PRINT)
    End Function
    Public Function FK01_Kengen_CanExcel(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_EXCEL)
    End Function
    Public Function FK01_Kengen_CanSyokai(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasBit(PI_KyokaKbn, KENGEN_SYOKAI)
    End Function
#End Region

#Region "起動PG（C14_ACTIVE_PG、同時稼動制御 C13_KINSI_PG、端末 C01_TANMATU）"
    ''' <summary>
    ''' 起動するプログラムをこの端末の起動PGに登録する。同時稼動禁止のプログラムが起動中なら登録しない。
    ''' </summary>
    ''' <param name="PO_TanId">起動中の禁止プログラムの端末ID</param>
    ''' <param name="PO_PgNm">起動中の禁止プログラムの名称</param>
    ''' <param name="PO_blnDisp">True：禁止プログラムはこの端末で表示中</param>
    ''' <returns>0=登録した、1=禁止プログラムが起動中、-255=異常</returns>
    Public Function FK01_FncEntry_PGID(ByVal PI_PgId As String, ByRef PO_TanId As String, ByRef PO_PgNm As String,
                                       ByRef PO_ErrMsg As String, ByRef PO_blnDisp As Boolean) As Integer
        Dim ds As New DataSet
        Dim blnTrans As Boolean = False
        Dim rtn As Integer = -255
        PO_ErrMsg = ""
        PO_TanId = ""
        PO_PgNm = ""
        PO_blnDisp = False
        Try
            ' An empty ID is rejected before a transaction is opened.
            If Trim(PI_PgId) = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Return -255
            End If
            ' The locked read, the delete and the insert run in one transaction, so the UPDLOCK
            ' rows stay locked until commit or rollback.
            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return -255
            End If
            ' From here on, the Finally block rolls back unless the commit succeeds.
            blnTrans = True

            ' Looks both ways in C13: programs this one forbids and programs that forbid this one.
            ' A matching running program on any terminal of the company counts. Sorting by
            ' terminal, then program, fixes which conflict is reported.
            Dim ret As Com01Def.Com01Err = DbFill(
                "SELECT C14.PG_ID, C14.TANID, ISNULL(C12.PG_NM, '') AS PG_NM FROM C14_ACTIVE_PG AS C14 WITH (UPDLOCK) " &
                "LEFT JOIN C12_PROGRAM AS C12 ON C12.PG_ID = C14.PG_ID AND C12.KAISYA_CD = C14.KAISYA_CD " &
                "WHERE C14.KAISYA_CD = @p0 AND (" &
                " C14.PG_ID IN (SELECT KINSI_PGID FROM C13_KINSI_PG WHERE KAISYA_CD = @p0 AND PG_ID = @p1) OR " &
                " C14.PG_ID IN (SELECT PG_ID FROM C13_KINSI_PG WHERE KAISYA_CD = @p0 AND KINSI_PGID = @p1)) " &
                "ORDER BY C14.TANID, C14.PG_ID", ds, gstrKaiCd, Trim(PI_PgId))
            ' Exit Try leaves rtn at -255, and the Finally block rolls back.
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If
            ' Any row means a conflict: rtn becomes 1, and only the first row is reported.
            If ret = Com01Def.Com01Err.Ok Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                PO_TanId = NzStr(dr("TANID"))
                PO_PgNm = NzStr(dr("PG_NM"))
                ' Falls back to the program ID when C12 has no name for it.
                If PO_PgNm = "" Then PO_PgNm = NzStr(dr("PG_ID"))
                ' True when the conflicting program runs on this same terminal; FK01_OpenPg words
                ' its message from this.
                PO_blnDisp = (PO_TanId = gstrTanmatu)
                ' Nothing is registered in this case, and the transaction is rolled back.
                rtn = 1
                Exit Try
            End If

            '前回の登録が残っていれば消してから登録
            If DbRun("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2", 0,
                     gstrKaiCd, gstrTanmatu, Trim(PI_PgId)) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの削除に失敗しました。"
                Exit Try
            End If
            ' The row is registered with HWND 0. FK01_FncCheckHyojiPG ignores such rows until
            ' FK01_UpdateActivePG writes the real window handle.
            If DbRun("INSERT INTO C14_ACTIVE_PG (HWND, PG_ID, TANID, KAISYA_CD) VALUES (0, @p0, @p1, @p2)", 0,
                     Trim(PI_PgId), gstrTanmatu, gstrKaiCd) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの登録に失敗しました。"
                Exit Try
            End If
            ' A failed commit leaves blnTrans True, so the Finally block rolls back.
            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                Exit Try
            End If
            ' Cleared only after a successful commit, so the Finally block does not roll back
            ' committed work.
            blnTrans = False
            rtn = 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            rtn = -255
        Finally
            ' Runs on every exit while the transaction is open, including the conflict case and
            ' exceptions.
            If blnTrans Then gcnnMain.RollBack()
        End Try
        ' 0 only when the registration was committed.
        Return rtn
    End Function

    ''' <summary>この端末の起動PGの登録を消す（PI_PgId が空ならこの端末の全件）</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_FncClear_PGID(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim sql As String = "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1"
            ' With an empty ID, every registration of this terminal in this company is removed.
            ' @p2 is passed anyway and dropped by SqlParams.
            If Trim(PI_PgId) <> "" Then sql &= " AND PG_ID = @p2"
            ' A delete that matches no rows still counts as success.
            If DbRun(sql, 0, gstrKaiCd, gstrTanmatu, Trim(PI_PgId)) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの削除に失敗しました。"
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>起動PGにこのプログラムの画面のハンドルを書く（登録が無ければ登録する）。端末マスタの実行中PGも書く</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_UpdateActivePG(ByVal PI_PgId As String, ByVal PI_hWnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim cnt As Integer = 0
            ' The handle is stored as Int64 so it fits on both 32- and 64-bit processes.
            If DbRun("UPDATE C14_ACTIVE_PG SET HWND = @p3 WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2", cnt,
                     gstrKaiCd, gstrTanmatu, Trim(PI_PgId), PI_hWnd.ToInt64) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの更新に失敗しました。"
                Return -255
            End If
            ' No row to update means there was no registration, so one is inserted with the
            ' handle.
            If cnt = 0 Then
                If DbRun("INSERT INTO C14_ACTIVE_PG (HWND, PG_ID, TANID, KAISYA_CD) VALUES (@p0, @p1, @p2, @p3)", 0,
                         PI_hWnd.ToInt64, Trim(PI_PgId), gstrTanmatu, gstrKaiCd) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "起動PGテーブルの登録に失敗しました。"
                    Return -255
                End If
            End If
            '端末マスタの実行中PG（端末が無ければ何もしない）
            DbRun("UPDATE C01_TANMATU SET PG_ID = @p1, PG_NM = @p2 WHERE RTRIM(RISID) = @p0", 0, gstrTanmatu, Trim(PI_PgId), gstrPgNm)
            ' The terminal-table update's result is not checked, so 0 is returned whether or not a
            ' terminal row was changed.
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' この端末でプログラムの画面が表示中か調べる（PI_PgId が空なら自分以外のいずれか）
    ''' </summary>
    ''' <returns>15=表示中（PO_hWnd に画面のハンドル）、0=表示していない、-255=異常</returns>
    Public Function FK01_FncCheckHyojiPG(ByVal PI_PgId As String, ByRef PO_hWnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' The handle starts as Zero, so callers get Zero whenever the result is not 15.
        PO_hWnd = IntPtr.Zero
        Try
            ' HWND <> 0 skips registrations that have no window yet.
            Dim sql As String = "SELECT HWND FROM C14_ACTIVE_PG WHERE HWND <> 0 AND KAISYA_CD = @p0 AND TANID = @p1"
            If Trim(PI_PgId) <> "" Then
                sql &= " AND PG_ID = @p2"
            Else
                ' With no ID, this looks for any other program than this one on the terminal. Both
                ' @p2 and @p3 are passed, and SqlParams keeps only the one the SQL uses.
                sql &= " AND PG_ID <> @p3"
            End If
            Dim ret As Com01Def.Com01Err = DbFill(sql, ds, gstrKaiCd, gstrTanmatu, Trim(PI_PgId), gstrPgID)
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Return -255
            End If
            ' No row means nothing is shown, returned as 0.
            If ret = Com01Def.Com01Err.Inv Then Return CheckHyojiPG_Status.NotOpen
            ' If several rows match, the first row's handle is used.
            PO_hWnd = New IntPtr(CLng(ds.Tables(0).Rows(0)("HWND")))
            Return CheckHyojiPG_Status.MainForm
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>この会社にログイン中の端末（C01_TANMATU で担当者が入っている行）を読む</summary>
    Public Function FncRead_C01_TANMATU_NowLogin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' Only a negative result is a failure; no logged-in terminals still returns 0 with an
            ' empty table.
            If DbFill("SELECT * FROM C01_TANMATU WHERE KAISYA_CD = @p0 AND LTRIM(RTRIM(ISNULL(INPMAN, ''))) <> '' ORDER BY RISID", PO_ds, gstrKaiCd) < 0 Then
                PO_ErrMsg = "端末マスタの取得に失敗しました。"
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Win32 calls, used when the handle belongs to another process.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Function IsIconic(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>画面を最前面に出す</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_FncToTopGamen(ByVal PI_hWnd As IntPtr, Optional ByRef PO_ErrMsg As String = "") As Integer
        PO_ErrMsg = ""
        Try
            ' A zero handle does nothing and counts as success.
            If PI_hWnd = IntPtr.Zero Then Return 0
            ' FromHandle finds controls only in this process, so a non-Nothing result means the
            ' window is local.
            Dim ctl As Control = Control.FromHandle(PI_hWnd)
            If ctl IsNot Nothing Then
                ' For a child control, its form is the window raised.
                Dim frm As Form = If(TypeOf ctl Is Form, CType(ctl, Form), ctl.FindForm)
                If frm IsNot Nothing Then
                    ' Restores a minimized form first, because BringToFront and Activate do not
                    ' un-minimize it.
                    Dim toTop As Action = Sub()
                                              If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
                                              frm.BringToFront()
                                              frm.Activate()
                                          End Sub
                    ' BeginInvoke hands the work to the form's UI thread when called from another
                    ' thread and does not wait for it.
                    If frm.InvokeRequired Then frm.BeginInvoke(toTop) Else toTop()
                End If
                Return 0
            End If
            '他のプロセスの画面
            Try
                ' 9 is the Win32 SW_RESTORE value, used only when the window is minimized.
                If IsIconic(PI_hWnd) Then ShowWindow(PI_hWnd, 9)
                ' Failures to load user32 or find the entry point are ignored, and 0 is still
                ' returned.
                SetForegroundWindow(PI_hWnd)
            Catch ex As DllNotFoundException
            Catch ex As EntryPointNotFoundException
            End Try
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The Integer handle is wrapped in an IntPtr; the behaviour is the same as the IntPtr form.
    ''' </summary>
    Public Function FK01_FncToTopGamen(ByVal PI_hWnd As Integer, Optional ByRef PO_ErrMsg As String = "") As Integer
        Return FK01_FncToTopGamen(New IntPtr(PI_hWnd), PO_ErrMsg)
    End Function

    ''' <summary>呼び出し元の画面を最前面に出す</summary>
    Public Function FK01_FncToTopGamenEx(ByVal PI_hWnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        ' Same as FK01_FncToTopGamen, with PO_ErrMsg required.
        Return FK01_FncToTopGamen(PI_hWnd, PO_ErrMsg)
    End Function

    Public Function FK01_FncToTopGamenEx(ByVal PI_hWnd As Integer, ByRef PO_ErrMsg As String) As Integer
        Return FK01_FncToTopGamen(New IntPtr(PI_hWnd), PO_ErrMsg)
    End Function

    ''' <summary>プログラムを起動する（表示中なら最前面に出す。同時稼動禁止なら知らせる）</summary>
    Public Sub FK01_OpenPg(ByVal PI_PgId As String)
        Dim strMsg As String = ""
        Dim blnEntry As Boolean = False
        Try
            ' The trimmed ID is used for the lookup, registration and executable name.
            Dim pgId As String = Trim(PI_PgId)
            If pgId = "" Then Exit Sub
            Dim hWnd As IntPtr
            ' A shown window is found first, so an already open program is brought forward instead
            ' of being started again.
            Dim rtn As Integer = FK01_FncCheckHyojiPG(pgId, hWnd, strMsg)
            If rtn < 0 Then Exit Try
            ' An error from the check skips straight to the Finally block, which shows the check's
            ' message.
            If rtn = CheckHyojiPG_Status.MainForm Then
                FK01_FncToTopGamen(hWnd, strMsg)
                Exit Try
            End If
            Dim tanId As String = "", pgNm As String = "", blnDisp As Boolean
            ' Registration is where a conflicting program blocks the start.
            rtn = FK01_FncEntry_PGID(pgId, tanId, pgNm, strMsg, blnDisp)
            ' The message depends on whether the conflicting program runs on this terminal or
            ' another one.
            If rtn > 0 Then
                If blnDisp Then
                    strMsg = "『" & pgNm & "』 が表示中のため、起動することはできません。"
                Else
                    strMsg = "他の端末で 『" & pgNm & "』 が起動されているため、起動することはできません。"
                End If
                Exit Try
            ElseIf rtn < 0 Then
                Exit Try
            End If
            ' Set only after registration succeeded, so the Finally block removes the registration
            ' if the start then fails.
            blnEntry = True
            ' The executable is FkHb_ plus the ID plus .exe in the executable folder.
            Dim exePath As String = Path.Combine(gstrExeDirNm, "FkHb_" & pgId & ".exe")
            ' Passes the same four values, in the same order, that FK01_Initialize reads from the
            ' command line.
            Dim prm As String = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName
            ' A Nothing result from Process.Start is treated as a failure; an exception is caught
            ' below.
            If Process.Start(exePath, prm) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。"
                Exit Try
            End If
            ' Cleared after a successful start, so the registration stays in place for the started
            ' program.
            blnEntry = False
        Catch ex As Exception
            strMsg = ExMsg(ex)
        Finally
            ' FK01_FncClear_PGID trims the ID itself, so passing the untrimmed argument removes
            ' the same row.
            If blnEntry Then FK01_FncClear_PGID(PI_PgId, "")
            ' Any message is shown once, at the end, captioned with this program's name.
            If strMsg <> "" Then MessageBox.Show(strMsg, gstrPgNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "採番（C03_SAIBANOYA / C04_SAIBANKO、採番管理 049 が保守）"
    ''' <summary>
    ''' 伝票分類の採番。PI_blnUpdate=True は番号を進めて書く（呼び出し側のトランザクションの中で）、
    ''' False は次の番号を見るだけ。
    ''' </summary>
    ''' <param name="PI_DenBnrCd">伝票分類コード</param>
    ''' <param name="PI_DenYmd">伝票日付 yyyyMMdd（月・年採番の期と月を決める）</param>
    ''' <param name="PO_SaibanHou">採番方法</param>
    ''' <param name="PO_DataNo">データNo（常に1つ進む）</param>
    ''' <param name="PO_DenNo">伝票No（手入力のときは0）</param>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_GetSaiban(ByVal PI_blnUpdate As Boolean, ByVal PI_DenBnrCd As String, ByVal PI_DenYmd As String,
                                   ByRef PO_SaibanHou As FKDef.genmSaibanHou, ByRef PO_DataNo As Integer, ByRef PO_DenNo As Integer,
                                   ByRef PO_ErrMsg As String, ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' Both numbers start at 0 so every early return leaves them at 0.
        PO_DataNo = 0
        PO_DenNo = 0
        Try
            Dim oya As DataRow = Nothing
            ' The parent row is read with UPDLOCK only in update mode. A missing parent row is an
            ' error in both modes.
            If ReadSaibanOya(PI_blnUpdate, PI_DenBnrCd, oya, PO_ErrMsg) <> 0 Then Return -255
            ' The numbering method from the parent row decides which counter is used below.
            PO_SaibanHou = CType(NzInt(oya("SAIBANHOU")), FKDef.genmSaibanHou)
            PO_MinNo = NzInt(oya("MIN_NO"))
            PO_MaxNo = NzInt(oya("MAX_NO"))
            ' The data number is always the parent's DATA_NO plus one. In view mode nothing is
            ' written, so the number is only a preview.
            PO_DataNo = NzInt(oya("DATA_NO")) + 1

            Dim koCol As String = ""
            Dim setlYmd As String = ""
            Dim curNo As Integer = 0
            Select Case PO_SaibanHou
                Case FKDef.genmSaibanHou.EikyuRenban
                    ' Permanent numbering reads its counter from the parent's EIQ_NO and never
                    ' looks at the fiscal year.
                    curNo = NzInt(oya("EIQ_NO"))
                Case FKDef.genmSaibanHou.Nen, FKDef.genmSaibanHou.Tuki
                    Dim hanb As New gtypHanbInfo
                    Dim tuki As Integer = 0
                    ' Year and month numbering need the fiscal year that contains the document
                    ' date.
                    If FindHanbNdo(Com06_99toDD(PI_DenYmd), hanb, tuki) <> 0 Then
                        ' In view mode a missing fiscal year is not an error: control jumps to
                        ' NoKo and the document number stays 0.
                        If Not PI_blnUpdate Then GoTo NoKo
                        PO_ErrMsg = "伝票日付[" & PI_DenYmd & "]の販売年度が販売年度マスタにありません。"
                        Return -255
                    End If
                    ' The child row is keyed by the fiscal year end found for the date.
                    setlYmd = hanb.SETL_YMD
                    ' Year numbering uses NEN_NO. Month numbering uses TUKI_NO_ plus the month
                    ' index from FindHanbNdo; for example, month 3 reads TUKI_NO_3.
                    koCol = If(PO_SaibanHou = FKDef.genmSaibanHou.Nen, "NEN_NO", "TUKI_NO_" & tuki.ToString(CultureInfo.InvariantCulture))
                    ds = New DataSet
                    ' The column name comes only from the fixed strings above. The lock hint is
                    ' added only in update mode.
                    Dim ret As Com01Def.Com01Err = DbFill(
                        "SELECT " & koCol & " AS NO FROM C04_SAIBANKO" & If(PI_blnUpdate, " WITH (UPDLOCK)", "") &
                        " WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1 AND SETL_YMD = @p2", ds, gstrKaiCd, PI_DenBnrCd, setlYmd)
                    ' LockErr is tested before the general negative check, so a lock conflict gets
                    ' its own message.
                    If ret = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他の端末で処理中のため採番できません。"
                        Return -255
                    ElseIf ret < 0 Then
                        PO_ErrMsg = "採番管理マスタ（子）の読み込みに失敗しました。"
                        Return -255
                    ElseIf ret = Com01Def.Com01Err.Inv Then
                        ' A missing child row is handled like a missing fiscal year: in view mode
                        ' it goes to NoKo, in update mode it is an error.
                        If Not PI_blnUpdate Then GoTo NoKo
                        PO_ErrMsg = "採番管理マスタ（子）に伝票分類[" & PI_DenBnrCd & "]決算年月日[" & setlYmd & "]がありません。"
                        Return -255
                    End If
                    ' The current counter in the chosen child column.
                    curNo = NzInt(ds.Tables(0).Rows(0)("NO"))
            End Select

            ' Manual entry (Nyuryoku) leaves the document number at 0, since the user types it.
            If PO_SaibanHou <> FKDef.genmSaibanHou.Nyuryoku Then
                PO_DenNo = curNo + 1
                ' A MAX_NO of 0 means no upper limit. Past the limit, numbering wraps to MIN_NO,
                ' or 1 when MIN_NO is 0 or less. For example, with min 100, max 999 and current
                ' 999, the next number is 100.
                If PO_MaxNo > 0 AndAlso PO_DenNo > PO_MaxNo Then PO_DenNo = Math.Max(PO_MinNo, 1)
                ' A number below MIN_NO is raised to it. For example, with min 100 and current 5,
                ' the next number is 100 rather than 6.
                If PO_DenNo < PO_MinNo Then PO_DenNo = PO_MinNo
            End If

            ' Update mode writes back the numbers just calculated. The caller's transaction keeps
            ' the UPDLOCK rows held until it commits.
            If PI_blnUpdate Then
                Dim cnt As Integer = 0
                ' EIQ_NO is written only for permanent numbering. Year and month counters live in
                ' the child row instead.
                Dim sql As String = "UPDATE C03_SAIBANOYA SET DATA_NO = @p2, " &
                                    If(PO_SaibanHou = FKDef.genmSaibanHou.EikyuRenban, "EIQ_NO = @p3, ", "") &
                                    "MNT_YMD = GETDATE(), INPMAN = @p4, CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1"
                ' Exactly one row must change; cnt is reused for the child update below.
                If DbRun(sql, cnt, gstrKaiCd, PI_DenBnrCd, PO_DataNo, PO_DenNo, gstrInpMan) <> Com01Def.Com01Err.Ok OrElse cnt <> 1 Then
                    PO_ErrMsg = "採番管理マスタの更新に失敗しました。"
                    Return -255
                End If
                ' koCol is set only for year and month numbering, so permanent and manual
                ' numbering skip the child update.
                If koCol <> "" Then
                    If DbRun("UPDATE C04_SAIBANKO SET " & koCol & " = @p3, MNT_YMD = GETDATE(), INPMAN = @p4, CNTER = CNTER + 1 " &
                             "WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1 AND SETL_YMD = @p2", cnt,
                             gstrKaiCd, PI_DenBnrCd, setlYmd, PO_DenNo, gstrInpMan) <> Com01Def.Com01Err.Ok OrElse cnt <> 1 Then
                        PO_ErrMsg = "採番管理マスタ（子）の更新に失敗しました。"
                        Return -255
                    End If
                End If
            End If
            Return 0
' Reached only in view mode. The method, data number and min/max limits have already been filled
' in.
NoKo:
            '見るだけで期・子が無いとき：伝票Noは出さない
            PO_DenNo = 0
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>採番管理（親）のデータNoだけの採番（ロット連番など）</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_GetSaiban_Oya(ByVal PI_blnUpdate As Boolean, ByVal PI_DenBnrCd As String, ByRef PO_SaibanHou As Integer,
                                       ByRef PO_DataNo As Integer, ByRef PO_ErrMsg As String,
                                       ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        PO_ErrMsg = ""
        Try
            Dim oya As DataRow = Nothing
            ' Takes the same lock and gives the same errors as FK01_GetSaiban, but ignores the
            ' numbering method and counters.
            If ReadSaibanOya(PI_blnUpdate, PI_DenBnrCd, oya, PO_ErrMsg) <> 0 Then Return -255
            PO_SaibanHou = NzInt(oya("SAIBANHOU"))
            PO_MinNo = NzInt(oya("MIN_NO"))
            PO_MaxNo = NzInt(oya("MAX_NO"))
            ' The data number is the parent's DATA_NO plus one; in view mode nothing is written.
            PO_DataNo = NzInt(oya("DATA_NO")) + 1
            ' Only DATA_NO and the maintenance fields change, and exactly one row must be updated.
            If PI_blnUpdate Then
                Dim cnt As Integer = 0
                If DbRun("UPDATE C03_SAIBANOYA SET DATA_NO = @p2, MNT_YMD = GETDATE(), INPMAN = @p3, CNTER = CNTER + 1 " &
                         "WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1", cnt, gstrKaiCd, PI_DenBnrCd, PO_DataNo, gstrInpMan) <> Com01Def.Com01Err.Ok OrElse cnt <> 1 Then
                    PO_ErrMsg = "採番管理マスタの更新に失敗しました。"
                    Return -255
                End If
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' With PI_blnLock the row gets UPDLOCK, which holds only inside the caller's transaction.
    ''' </summary>
    Private Function ReadSaibanOya(ByVal PI_blnLock As Boolean, ByVal PI_DenBnrCd As String, ByRef PO_Row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' A Nothing document class becomes "", which then fails as a missing row.
        Dim ret As Com01Def.Com01Err = DbFill(
            "SELECT SAIBANHOU, DATA_NO, EIQ_NO, MIN_NO, MAX_NO FROM C03_SAIBANOYA" & If(PI_blnLock, " WITH (UPDLOCK)", "") &
            " WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1", ds, gstrKaiCd, If(PI_DenBnrCd, ""))
        ' LockErr comes before the generic negative check so lock conflicts get their own message.
        If ret = Com01Def.Com01Err.LockErr Then
            PO_ErrMsg = "他の端末で処理中のため採番できません。"
            Return -255
        ElseIf ret < 0 Then
            PO_ErrMsg = "採番管理マスタの読み込みに失敗しました。"
            Return -255
        ElseIf ret = Com01Def.Com01Err.Inv Then
            PO_ErrMsg = "採番管理マスタに伝票分類[" & PI_DenBnrCd & "]がありません。"
            Return -255
        End If
        ' The first row is returned; the caller reads its columns by name.
        PO_Row = ds.Tables(0).Rows(0)
        Return 0
    End Function
#End Region

#Region "販売年度・締日・決算日"
    ''' <summary>日付を含む販売年度と、その中の月（1～12）を探す</summary>
    ''' <returns>0=あり、15=なし、-255=異常</returns>
    Private Function FindHanbNdo(ByVal PI_Ymd As String, ByRef PO_Hanb As gtypHanbInfo, ByRef PO_Tuki As Integer) As Integer
        Dim ds As New DataSet
        ' The yyyyMMdd strings have fixed-width digits, so comparing them as text orders them like
        ' dates. @p1 appears twice but is sent once.
        Dim ret As Com01Def.Com01Err = DbFill("SELECT * FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 AND FROM_YMD <= @p1 AND TO_YMD >= @p1", ds, gstrKaiCd, PI_Ymd)
        If ret < 0 Then Return -255
        ' No fiscal year containing the date gives 15, and the outputs keep their previous values.
        If ret = Com01Def.Com01Err.Inv Then Return 15
        PO_Hanb = HanbFromRow(ds.Tables(0).Rows(0))
        PO_Tuki = 0
        ' The month is the first one whose stored closing date is on or after the date. For
        ' example, if month 1 closes on the 20th and the date is the 25th of that month, month 2
        ' is chosen.
        For i As Integer = 0 To 11
            Dim m As String = Com06_99toDD(PO_Hanb.MON_SIMYMD(i))
            ' Empty closing entries are skipped.
            If m <> "" AndAlso PI_Ymd <= m Then
                PO_Tuki = i + 1
                Exit For
            End If
        Next
        If PO_Tuki = 0 Then
            '月次締日が無ければ期首からの月数
            Dim f As Date = YmdToDate(PO_Hanb.FROM_YMD)
            Dim d As Date = YmdToDate(PI_Ymd)
            ' Without closing dates, the month is counted from the fiscal year start and clamped
            ' to 1 to 12. For example, a year starting in October with a date in February gives
            ' (12+2)-10+1 = 5.
            PO_Tuki = Math.Min(12, Math.Max(1, (d.Year * 12 + d.Month) - (f.Year * 12 + f.Month) + 1))
        End If
        Return 0
    End Function

    Private Function HanbFromRow(ByVal dr As DataRow) As gtypHanbInfo
        Dim h As New gtypHanbInfo
        ' Initialize first, so MON_SIMYMD exists before it is filled.
        h.Initialize()
        h.SETL_YMD = NzStr(dr("SETL_YMD"))
        h.FROM_YMD = NzStr(dr("FROM_YMD"))
        h.TO_YMD = NzStr(dr("TO_YMD"))
        h.KISU = NzInt(dr("KISU"))
        For i As Integer = 0 To 11
            ' Columns MON_SIMYMD_1 to MON_SIMYMD_12 go into indexes 0 to 11.
            h.MON_SIMYMD(i) = NzStr(dr("MON_SIMYMD_" & (i + 1).ToString(CultureInfo.InvariantCulture)))
        Next
        Return h
    End Function

    Private Function YmdToDate(ByVal PI_Ymd As String) As Date
        ' ParseExact throws on text that is not yyyyMMdd; callers rely on their Try blocks or
        ' check with TryYmd first.
        Return Date.ParseExact(Com06_99toDD(PI_Ymd), "yyyyMMdd", CultureInfo.InvariantCulture)
    End Function

    Private Function TryYmd(ByVal PI_Ymd As String, ByRef PO_Date As Date) As Boolean
        ' Slashes are removed and Nothing becomes "", so both yyyy/MM/dd and yyyyMMdd are
        ' accepted.
        Dim t As String = Com06_99toDD(If(PI_Ymd, "").Replace("/", "").Trim)
        ' Returns False instead of throwing on a malformed or impossible date.
        Return Date.TryParseExact(t, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, PO_Date)
    End Function

    Private Function DateToYmd(ByVal PI_Date As Date) As String
        Return PI_Date.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>年月の指定日（99 か月末以上は月末）</summary>
    Private Function DayOfMonth(ByVal PI_Year As Integer, ByVal PI_Month As Integer, ByVal PI_Day As Integer) As Date
        Dim last As Integer = Date.DaysInMonth(PI_Year, PI_Month)
        ' A day past the month's length is clamped to the last day. For example, 31 in a 30-day
        ' month gives the 30th, and 99 always gives the month's last day.
        Return New Date(PI_Year, PI_Month, Math.Min(PI_Day, last))
    End Function

    ''' <summary>
    ''' 伝票日付の締日を求める。月締めは締日1～3（"05"、"20"、"99"=月末）と決算締め（KET_MD "MMDD"）のうち
    ''' 伝票日付以後で最も早い日、都度は伝票日付、週締めは締日1の曜日（91=月曜～96=土曜、97=日曜）の日。
    ''' </summary>
    ''' <returns>0=正常（PO_SimeYmd に yyyyMMdd）、-255=異常</returns>
    Public Function FK01_CalcSimeYmd(ByVal PI_DenYmd As String, ByVal PI_SimeType As FKDef.genmSimeType,
                                     ByVal PI_SimeYmd() As String, ByVal PI_KetMd() As String, ByRef PO_SimeYmd As String) As Integer
        PO_SimeYmd = ""
        Try
            Dim den As Date
            ' An unreadable document date returns -255 before any rule is applied.
            If Not TryYmd(PI_DenYmd, den) Then Return -255
            Select Case PI_SimeType
                ' Per-transaction closing closes on the document date itself.
                Case FKDef.genmSimeType.Tudo
                    PO_SimeYmd = DateToYmd(den)
                    Return 0
                Case FKDef.genmSimeType.Syu
                    If PI_SimeYmd Is Nothing OrElse PI_SimeYmd.Length < 2 OrElse Not IsNumeric(PI_SimeYmd(1)) Then Return -255
                    '週締めの締日は 91=月曜 … 96=土曜、97=日曜
                    Dim code As Integer = CInt(PI_SimeYmd(1))
                    ' Codes outside 91 to 97 are rejected.
                    If code < 91 OrElse code > 97 Then Return -255
                    ' DayOfWeek counts Sunday as 0 and Monday as 1. So 91 to 96 map to 1 to 6,
                    ' Monday to Saturday, and 97 gives 7 Mod 7 = 0, Sunday.
                    Dim wd As Integer = (code - 90) Mod 7
                    Dim d As Date = den
                    ' Counting starts at the document date, so a date already on the closing
                    ' weekday closes that day; at most six steps are taken.
                    While CInt(d.DayOfWeek) <> wd
                        d = d.AddDays(1)
                    End While
                    PO_SimeYmd = DateToYmd(d)
                    Return 0
            End Select

            ' MaxValue is a sentinel: if no rule gives a date, it stays and -255 is returned.
            Dim best As Date = Date.MaxValue
            If PI_SimeYmd IsNot Nothing Then
                ' Only slots 1 to 3 are read; a shorter array limits the loop, and slot 0 is
                ' ignored.
                For i As Integer = 1 To Math.Min(3, PI_SimeYmd.Length - 1)
                    Dim s As String = If(PI_SimeYmd(i), "").Trim
                    ' Empty, non-numeric, zero and negative days are skipped.
                    If s = "" OrElse Not IsNumeric(s) OrElse CInt(s) <= 0 Then Continue For
                    Dim dd As Integer = CInt(s)
                    Dim c As Date = DayOfMonth(den.Year, den.Month, dd)
                    ' A date equal to the document date is kept. An earlier one moves to the same
                    ' day next month. For example, closing on the 20th for a date on the 25th
                    ' gives the 20th of next month, while 99 always gives this month's end.
                    If c < den Then
                        Dim n As Date = den.AddMonths(1)
                        c = DayOfMonth(n.Year, n.Month, dd)
                    End If
                    ' The earliest candidate over all rules wins.
                    If c < best Then best = c
                Next
            End If
            If PI_KetMd IsNot Nothing Then
                For Each k As String In PI_KetMd
                    Dim s As String = If(k, "").Trim
                    ' Settlement entries must be four digits, MMDD; anything else is skipped.
                    If s.Length <> 4 OrElse Not IsNumeric(s) Then Continue For
                    Dim mm As Integer = CInt(s.Substring(0, 2))
                    Dim dd As Integer = CInt(s.Substring(2, 2))
                    ' Out-of-range months and non-positive days are skipped; DayOfMonth clamps
                    ' large days to month end.
                    If mm < 1 OrElse mm > 12 OrElse dd <= 0 Then Continue For
                    Dim c As Date = DayOfMonth(den.Year, mm, dd)
                    ' A settlement day already past this year moves to next year. For example,
                    ' 0331 with a date in May gives March 31 of the following year.
                    If c < den Then c = DayOfMonth(den.Year + 1, mm, dd)
                    If c < best Then best = c
                Next
            End If
            ' Nothing usable was configured, so -255 is returned with an empty result.
            If best = Date.MaxValue Then Return -255
            PO_SimeYmd = DateToYmd(best)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 締日が締日条件に合うか調べる。合えば回収コード・名称を返す。
    ''' </summary>
    ''' <returns>FUNCTION_NORMAL_END=合う、CONDITION_ERR=合わない、FUNCTION_ERR=日付の誤り</returns>
    Public Function FK01_CheckSimeYmd(ByVal PI_SimeYmd As String, ByVal PI_Args As gtypSimeYmdChkArgs,
                                      ByRef PO_KaisyuCd As String, ByRef PO_KaisyuNm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_KaisyuCd = ""
        PO_KaisyuNm = ""
        Try
            Dim sime As Date
            ' A closing date that cannot be parsed is reported as FUNCTION_ERR, not as a mismatch.
            If Not TryYmd(PI_SimeYmd, sime) Then
                PO_ErrMsg = "締日の日付が正しくありません。"
                Return FUNCTION_ERR
            End If
            ' PI_Args is a ByVal copy, so Initialize only fills the local copy with empty slots
            ' and does not affect the caller.
            If PI_Args.SIME_YMD Is Nothing Then PI_Args.Initialize()
            ' True when the closing date is the last day of its month.
            Dim isLast As Boolean = (sime.Day = Date.DaysInMonth(sime.Year, sime.Month))
            Select Case PI_Args.SIME_TYPE
                Case FKDef.genmSimeType.Tudo
                    PO_KaisyuCd = ArgAt(PI_Args.KAISYU_CD, 0)
                    PO_KaisyuNm = ArgAt(PI_Args.KAISYU_NM, 0)
                    Return FUNCTION_NORMAL_END
                Case FKDef.genmSimeType.Syu
                    Dim s As String = ArgAt(PI_Args.SIME_YMD, 1)
                    ' Uses the same weekday mapping as FK01_CalcSimeYmd: 91 to 96 are Monday to
                    ' Saturday, and 97 is Sunday.
                    If IsNumeric(s) AndAlso CInt(sime.DayOfWeek) = (CInt(s) - 90) Mod 7 Then
                        PO_KaisyuCd = ArgAt(PI_Args.KAISYU_CD, 1)
                        PO_KaisyuNm = ArgAt(PI_Args.KAISYU_NM, 1)
                        Return FUNCTION_NORMAL_END
                    End If
                    Return CONDITION_ERR
            End Select
            ' Slots are tried in order 1, 2, 3, and the first match supplies the collection code.
            For i As Integer = 1 To 3
                Dim s As String = ArgAt(PI_Args.SIME_YMD, i)
                If s = "" OrElse Not IsNumeric(s) OrElse CInt(s) <= 0 Then Continue For
                Dim dd As Integer = CInt(s)
                ' A month-end date also matches any configured day at or past it. For example, day
                ' 31 or 99 matches the 30th of a 30-day month, and day 30 matches the last day of
                ' February.
                If sime.Day = dd OrElse (isLast AndAlso dd >= sime.Day) Then
                    PO_KaisyuCd = ArgAt(PI_Args.KAISYU_CD, i)
                    PO_KaisyuNm = ArgAt(PI_Args.KAISYU_NM, i)
                    Return FUNCTION_NORMAL_END
                End If
            Next
            ' Settlement rules need the month to match as well, and they are tried only after
            ' every closing-day slot missed.
            For j As Integer = 0 To 1
                Dim s As String = ArgAt(PI_Args.KET_MD, j)
                If s.Length <> 4 OrElse Not IsNumeric(s) Then Continue For
                Dim mm As Integer = CInt(s.Substring(0, 2))
                Dim dd As Integer = CInt(s.Substring(2, 2))
                ' Same day rule as above, with interim settlement (index 0) tried before full
                ' settlement.
                If sime.Month = mm AndAlso (sime.Day = dd OrElse (isLast AndAlso dd >= sime.Day)) Then
                    PO_KaisyuCd = ArgAt(PI_Args.KET_KAISYU_CD, j)
                    PO_KaisyuNm = ArgAt(PI_Args.KET_KAISYU_NM, j)
                    Return FUNCTION_NORMAL_END
                End If
            Next
            ' No rule matched; the collection code and name stay "".
            Return CONDITION_ERR
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return FUNCTION_ERR
        End Try
    End Function

    Private Function ArgAt(ByVal PI_Ary() As String, ByVal PI_Idx As Integer) As String
        ' A missing array or an index past its end gives "", so short or uninitialised argument
        ' arrays are tolerated.
        If PI_Ary Is Nothing OrElse PI_Idx > PI_Ary.Length - 1 Then Return ""
        Return If(PI_Ary(PI_Idx), "").Trim
    End Function

    ''' <summary>締日から回収（支払）予定日を求める：締日の月＋加算月の指定日（99・月末以上は月末）</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_CalcYoteiYmd(ByVal PI_SimeYmd As String, ByVal PI_AddMonth As Integer, ByVal PI_Day As Integer, ByRef PO_YoteiYmd As String) As Integer
        PO_YoteiYmd = ""
        Try
            Dim sime As Date
            ' A day of 0 or less is rejected, as is an unreadable closing date.
            If Not TryYmd(PI_SimeYmd, sime) OrElse PI_Day <= 0 Then Return -255
            ' Starting from the first of the closing month keeps AddMonths from clamping. For
            ' example, +1 month with day 10 gives the 10th of the next month, and day 99 gives
            ' that month's end.
            Dim m As Date = New Date(sime.Year, sime.Month, 1).AddMonths(PI_AddMonth)
            PO_YoteiYmd = DateToYmd(DayOfMonth(m.Year, m.Month, PI_Day))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 決算年月日（KESSAN_MD "MMDD"、DD=99 は月末）から1年分の月次締日12件を求める（期首の月から）。
    ''' 月末締めは yyyyMM99 で返す。
    ''' </summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_CalcNenkanMonSimYmd(ByVal PI_SetlYmd As String, ByVal PI_FromYmd As String, ByRef PO_MonSimYmd() As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim setl As Date, from As Date
            ' Both dates must parse, or the function fails with a message.
            If Not TryYmd(PI_SetlYmd, setl) OrElse Not TryYmd(PI_FromYmd, from) Then
                PO_ErrMsg = "決算年月日・期首年月日が正しくありません。"
                Return -255
            End If
            ' The raw text is kept to see whether the caller wrote month end as 99.
            Dim setlRaw As String = If(PI_SetlYmd, "").Replace("/", "").Trim
            ' Month-end closing applies when the raw value ends in 99 or the parsed date is the
            ' last day of its month.
            Dim isLast As Boolean = setlRaw.EndsWith("99") OrElse setl.Day = Date.DaysInMonth(setl.Year, setl.Month)
            Dim res(11) As String
            ' Counting starts from the first day of the start month so that AddMonths never
            ' clamps.
            Dim m As Date = New Date(from.Year, from.Month, 1)
            '期首が締日の翌日より前でなければ、最初の締日はその月
            For i As Integer = 0 To 11
                Dim mm As Date = m.AddMonths(i)
                If isLast Then
                    ' Month-end entries are written as yyyyMM99 rather than as a real date.
                    res(i) = mm.ToString("yyyyMM", CultureInfo.InvariantCulture) & "99"
                Else
                    ' Other days are clamped per month. For example, settlement day 30 gives the
                    ' 28th or 29th in February.
                    res(i) = DateToYmd(DayOfMonth(mm.Year, mm.Month, setl.Day))
                End If
            Next
            '期首の日が締日より後なら翌月から
            If Not isLast AndAlso from.Day > setl.Day Then
                For i As Integer = 0 To 11
                    Dim mm As Date = m.AddMonths(i + 1)
                    res(i) = DateToYmd(DayOfMonth(mm.Year, mm.Month, setl.Day))
                Next
            End If
            ' The result array is assigned only on success, so a failure leaves the caller's array
            ' untouched.
            PO_MonSimYmd = res
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>日付の月次締日（販売年度マスタの月次締日、無ければ決算日の日で月ごとに締める）</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_CalcMonSimYmd(ByVal PI_Ymd As String, ByRef PO_MonSimYmd As String) As Integer
        PO_MonSimYmd = ""
        Try
            Dim d As Date
            ' An unreadable date returns -255 before any lookup.
            If Not TryYmd(PI_Ymd, d) Then Return -255
            Dim ymd As String = DateToYmd(d)
            Dim hanb As New gtypHanbInfo
            Dim tuki As Integer = 0
            ' A result of 15 (no fiscal year) is not an error here; it falls through to the
            ' KESSAN_MD rule.
            Dim r As Integer = FindHanbNdo(ymd, hanb, tuki)
            ' A database error stops here with -255.
            If r < 0 Then Return -255
            ' When r is 0, FindHanbNdo has already clamped tuki to 1..12, so tuki - 1 is a valid
            ' index. An empty stored entry also falls through.
            If r = 0 AndAlso hanb.MON_SIMYMD(tuki - 1) <> "" Then
                PO_MonSimYmd = hanb.MON_SIMYMD(tuki - 1)
                Return 0
            End If
            '決算日の日（KESSAN_MD の DD）で締める
            Dim dd As String = If(gunyKESSAN_MD.Length = 4, gunyKESSAN_MD.Substring(2, 2), "99")
            ' A non-numeric day part also falls back to month end.
            Dim day As Integer = If(IsNumeric(dd), CInt(dd), 99)
            Dim c As Date = DayOfMonth(d.Year, d.Month, day)
            ' If this month's closing day has already passed, the closing moves to next month,
            ' like the closing-day rule in FK01_CalcSimeYmd.
            If c < d Then
                Dim n As Date = d.AddMonths(1)
                c = DayOfMonth(n.Year, n.Month, day)
            End If
            ' Month-end closing returns yyyyMM99. Other days return the real date, so day 31 in a
            ' 30-day month comes back as the 30th.
            PO_MonSimYmd = If(day >= 99, c.ToString("yyyyMM", CultureInfo.InvariantCulture) & "99", DateToYmd(c))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 日付を含む年度の決算年月日。販売年度マスタにあればその SETL_YMD、最新の年度より後なら運用情報の
    ''' 決算月日（KESSAN_MD）から求める。最古の年度より前は 15。
    ''' </summary>
    ''' <returns>0=正常、15=最古の年度より前、-255=異常</returns>
    Public Function FK01_CalcKessanYmd(ByVal PI_Ymd As String, ByRef PO_SetlYmd As String) As Integer
        PO_SetlYmd = ""
        Try
            Dim d As Date
            If Not TryYmd(PI_Ymd, d) Then Return -255
            Dim ymd As String = DateToYmd(d)
            Dim ds As New DataSet
            ' Ascending by SETL_YMD, so the first row is the oldest fiscal year.
            Dim ret As Com01Def.Com01Err = DbFill("SELECT SETL_YMD, FROM_YMD, TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 ORDER BY SETL_YMD", ds, gstrKaiCd)
            ' A database error gives -255; no rows skips straight to the KESSAN_MD rule.
            If ret < 0 Then Return -255
            If ret = Com01Def.Com01Err.Ok Then
                Dim rows As DataRowCollection = ds.Tables(0).Rows
                ' A date before the oldest year's start returns 15 without trying the KESSAN_MD
                ' rule.
                If ymd < NzStr(rows(0)("FROM_YMD")) Then Return 15
                For Each dr As DataRow In rows
                    ' TO_YMD goes through Com06_99toDD before the comparison. A date not inside
                    ' any stored year, including one after the newest, falls through to the
                    ' KESSAN_MD rule.
                    If NzStr(dr("FROM_YMD")) <= ymd AndAlso ymd <= Com06_99toDD(NzStr(dr("TO_YMD"))) Then
                        PO_SetlYmd = NzStr(dr("SETL_YMD"))
                        Return 0
                    End If
                Next
            End If
            '決算月日から：日付以後で最初の決算月日
            Dim md As String = If(gunyKESSAN_MD.Length = 4 AndAlso IsNumeric(gunyKESSAN_MD), gunyKESSAN_MD, "0399")
            Dim mm As Integer = CInt(md.Substring(0, 2))
            Dim dd As Integer = CInt(md.Substring(2, 2))
            Dim c As Date = DayOfMonth(d.Year, mm, dd)
            ' The first settlement date on or after the date. For example, with 0331, a date in
            ' May gives next year's March 31, and a date in early March gives this year's.
            If c < d Then c = DayOfMonth(d.Year + 1, mm, dd)
            ' A DD of 99 returns yyyyMM99; other days return the clamped real date.
            PO_SetlYmd = If(dd >= 99, c.ToString("yyyyMM", CultureInfo.InvariantCulture) & "99", DateToYmd(c))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>決算年月日の販売年度を読む</summary>
    ''' <returns>0=正常、15=なし、-255=異常</returns>
    Public Function FK01_GetHanbInfo(ByVal PI_SetlYmd As String, ByRef PO_Info As gtypHanbInfo, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        Try
            ' Reset first, so a miss returns empty strings and a twelve-slot array instead of
            ' stale data.
            PO_Info.Initialize()
            '決算年月日は月末を yyyyMM99 とも書くので、どちらの形でも探す
            Dim setl As String = If(PI_SetlYmd, "").Trim
            ' If several forms match, only the first row is used.
            Dim ret As Com01Def.Com01Err = DbFill("SELECT * FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 AND SETL_YMD IN (@p1, @p2, @p3)", ds,
                                                  gstrKaiCd, setl, Com06_99toDD(setl), Com06_DDto99(setl))
            If ret < 0 Then
                PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                Return -255
            ElseIf ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "販売年度マスタに決算年月日[" & PI_SetlYmd & "]がありません。"
                Return 15
            End If
            ' Filled only when a row was found; 15 and -255 leave the reset values.
            PO_Info = HanbFromRow(ds.Tables(0).Rows(0))
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>販売年度を全件読む（新しい順）</summary>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function FK01_GetHanbInfoAll(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' No rows is still success; only a negative result fails.
            If DbFill("SELECT * FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 ORDER BY SETL_YMD DESC", PO_ds, gstrKaiCd) < 0 Then
                PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 指定桁に丸める。端数処理区分（genmKngHsuFl）：0=切捨、1=切上、2=四捨五入、
    ''' 11/12=1つ下の桁で四捨五入してから切上/四捨五入。負の数は絶対値で処理する。
    ''' </summary>
    Public Function FK01_RoundDecimal(ByVal PI_Value As Double, ByVal PI_Keta As Integer, ByVal PI_HsuFl As Integer) As Decimal
        ' The Double is converted with CDec and rounded by the Decimal overload.
        Return FK01_RoundDecimal(CDec(PI_Value), PI_Keta, PI_HsuFl)
    End Function

    Public Function FK01_RoundDecimal(ByVal PI_Value As Decimal, ByVal PI_Keta As Integer, ByVal PI_HsuFl As Integer) As Decimal
        Dim v As Decimal = PI_Value
        ' Rounding works on the absolute value and then restores the sign, so Down moves toward
        ' zero and Up moves away from it. For example, -1.21 rounded Up to 1 place gives -1.3.
        Dim sign As Integer = Math.Sign(v)
        Dim a As Decimal = Math.Abs(v)
        Dim keta As Integer = Math.Max(0, PI_Keta)
        ' A negative digit count is treated as 0.
        Dim p As Decimal = CDec(Math.Pow(10, keta))
        Select Case PI_HsuFl
            ' The two-stage modes first round half away from zero at one extra digit. For example,
            ' 1.2451 to 1 place with UpDown_2dan becomes 1.25 and then 1.3, while plain rounding
            ' gives 1.2.
            Case FKDef.genmKngHsuFl.Up_2dan, FKDef.genmKngHsuFl.UpDown_2dan
                a = Math.Round(a, keta + 1, MidpointRounding.AwayFromZero)
        End Select
        Select Case PI_HsuFl
            Case FKDef.genmKngHsuFl.Down
                ' Truncation at the digit. For example, 1.29 to 1 place gives 1.2.
                a = Math.Truncate(a * p) / p
            Case FKDef.genmKngHsuFl.Up, FKDef.genmKngHsuFl.Up_2dan
                ' Ceiling at the digit. For example, 1.2004 with Up gives 1.3, but Up_2dan first
                ' rounds it to 1.20 and gives 1.2.
                a = Math.Ceiling(a * p) / p
            Case Else
                ' Every other value, including UpDown_2dan after its first stage, rounds half away
                ' from zero. For example, 2.45 to 1 place gives 2.5.
                a = Math.Round(a, keta, MidpointRounding.AwayFromZero)
        End Select
        ' Zero input gives sign 0 and so returns 0 for every mode.
        Return sign * a
    End Function
#End Region

#Region "画面の共通処理"
    ''' <summary>タイトル下メニューに使えるプログラムの一覧を作る（項目の Tag はプログラムID、FK01_OpenPg で起動）</summary>
    Public Sub FK01_SetTitleMenu(ByVal PI_Menu As MenuStrip)
        Try
            If PI_Menu Is Nothing Then Exit Sub
            Dim ds As New DataSet
            ' Only programs in use (SIYO_KBN 1) with a positive display position are listed,
            ' excluding this program, ordered by group and then position.
            Dim ret As Com01Def.Com01Err = DbFill(
                "SELECT C12.PG_ID, C12.PG_NM, C12.BUNRUI_NO, C12.HYOJI_ITI FROM C12_PROGRAM AS C12 " &
                "WHERE C12.KAISYA_CD = @p0 AND C12.SIYO_KBN = 1 AND C12.HYOJI_ITI > 0 AND C12.PG_ID <> @p1 " &
                "ORDER BY C12.BUNRUI_NO, C12.HYOJI_ITI", ds, gstrKaiCd, gstrPgID)
            ' Any result other than Ok, including no rows, leaves the menu unchanged.
            If ret <> Com01Def.Com01Err.Ok Then Exit Sub
            Dim kengen As Dictionary(Of String, Integer) = Nothing
            ' Uses the same permission rules as FK01_GetKengen. Nothing (the administrator) lets
            ' every program through.
            If ReadKengen(gstrInpMan, kengen, "") <> 0 Then Exit Sub
            Dim top As New ToolStripMenuItem("メニュー(&M)")
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim pgId As String = NzStr(dr("PG_ID"))
                Dim kbn As Integer = KENGEN_ALL
                ' A program missing from a non-administrator's permissions gets 0 and is left out.
                If kengen IsNot Nothing Then kbn = If(kengen.ContainsKey(pgId), kengen(pgId), 0)
                If Not FK01_Kengen_CanUse(kbn) Then Continue For
                Dim item As New ToolStripMenuItem(NzStr(dr("PG_NM")))
                item.Tag = pgId
                top.DropDownItems.Add(item)
            Next
            ' The top item is added only when at least one program passed. Any exception leaves
            ' the menu as it was.
            If top.DropDownItems.Count > 0 Then PI_Menu.Items.Add(top)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>メニューの中から表示名が一致する項目を探して使用可否を設定する</summary>
    Public Sub FK01_SetMenuItemEnable(ByVal PI_Menu As MenuStrip, ByVal PI_Text As String, ByVal PI_Enabled As Boolean)
        If PI_Menu Is Nothing Then Exit Sub
        SetItemEnable(PI_Menu.Items, PI_Text, PI_Enabled)
    End Sub

    Private Sub SetItemEnable(ByVal PI_Items As ToolStripItemCollection, ByVal PI_Text As String, ByVal PI_Enabled As Boolean)
        ' Every item with matching text is changed, not just the first.
        For Each it As ToolStripItem In PI_Items
            If it.Text = PI_Text Then it.Enabled = PI_Enabled
            ' Recursion reaches submenus at any depth.
            If TypeOf it Is ToolStripMenuItem Then SetItemEnable(CType(it, ToolStripMenuItem).DropDownItems, PI_Text, PI_Enabled)
        Next
    End Sub

    ''' <summary>
    ''' Win32 call that changes the user's default printer.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winspool.drv", CharSet:=System.Runtime.InteropServices.CharSet.Auto, EntryPoint:="SetDefaultPrinter")>
    Private Function WinSetDefaultPrinter(ByVal pszPrinter As String) As Boolean
    End Function

    ''' <summary>通常使うプリンタを設定する（起動時のプリンタに戻すときなど）</summary>
    Public Sub FK01_SetDefaultPrinter(ByVal PI_PrinterNm As String)
        Try
            ' Empty or blank names are skipped, which covers the case where no printer was
            ' recorded at start-up.
            If If(PI_PrinterNm, "").Trim = "" Then Exit Sub
            ' The Boolean result is ignored, and any exception is swallowed.
            WinSetDefaultPrinter(PI_PrinterNm)
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>FAQ の URL（FkHanbai.ini の [FAQ] URL に バージョンNo・ユーザーIDを付ける）</summary>
    Public Function GetFAQ_Url(ByVal PI_VerNo As String, ByVal PI_UserId As String) As String
        Dim baseUrl As String = ""
        ' Without an ini path, the base URL stays "" and only the query part is returned.
        If gstrMyIniFullPath <> "" Then Com05_IniGet(gstrMyIniFullPath, "FAQ", "URL", baseUrl)
        ' Both values are trimmed and escaped for a URL. For example, a version of "1.0 b" becomes
        ' "1.0%20b".
        Return baseUrl & "?ver=" & Uri.EscapeDataString(If(PI_VerNo, "").Trim) & "&id=" & Uri.EscapeDataString(If(PI_UserId, "").Trim)
    End Function
#End Region

End Module
