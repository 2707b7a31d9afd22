' Shared constants and state for the credit management table (与信管理表) program: window and message
' titles, result codes, INI section and key names, search field names, error messages, Excel
' layout numbers, an output type enum and sheet names. Every member is Shared, so each value
' exists once per application domain and every caller reads and writes the same copy. Search
' conditions, INI data, the printer name and a window handle are kept in shared fields behind
' properties. The Hashtable getters return a new empty table when their field is Nothing, so
' callers need no null check, but entries added to that new table are not kept.
Imports System.Data.SqlClient    ' SQL Action 用
Imports System.Data              ' データセットを使用する場合必要
Imports FarPoint.Win.Spread
Imports VBReport

''' <summary>
''' 与信管理表　共通定数
''' </summary>
''' <remarks></remarks>
Public Class LU52_Const

#Region " 共通定数定義 "

    '---------------------------------------------
    '★定数定義
    '--------------------------------------------------------
    'プログラム名を定数へ入れる
    '--------------------------------------------------------
    'フォームテキスト
    Public Shared ReadOnly CSTR_FORM_NAME As String = "与信管理表"

    'メッセージボックス用タイトル
    Public Shared ReadOnly CSTR_MSGBOX_TITLE As String = "与信管理表"

    'メッセージボックス用タイトル
    Public Shared ReadOnly CSTR_COM09_001_GETDATA_TITLE As String = "与信管理データ取得"
    Public Shared ReadOnly CSTR_COM09_001_SETDATA_TITLE As String = "与信管理データ出力"

    '処理カウントMAX(※これはmodSYUのMAX数である)
    Public Shared ReadOnly CSTR_SYORI_GETDATA_MAX As Integer = 7

    Public Shared ReadOnly CSTR_PG_ID As String = "LU52"

#End Region

#Region " レターポジション定義 "

    'レターポジション定義
    Public Shared ReadOnly CINT_RET_EXIST As Integer = 0                      '該当データが存在する =0
    ''' <summary>
    ''' A result is classified by comparing it with these fields, so the four codes must stay
    ''' distinct; only the error code is negative.
    ''' </summary>
    Public Shared ReadOnly CINT_RET_NOTHNG As Integer = 15                    '該当データが存在しない =15
    Public Shared ReadOnly CINT_RET_REFER_CANCEL As Integer = 100             '得意先参照画面から戻ってきた =100
    Public Shared ReadOnly CINT_RET_ERR_NUMBER As Integer = -255              'エラー発生 =-255

#End Region

#Region " 検索・設定項目 "

    '初期化ファイル 情報キー
    'Section
    Public Shared ReadOnly CSTR_INI_KEY_SECTION_FRM As String = "FRM_LU52_001"
    ''' <summary>
    ''' The field names are internal, but the string values are the INI key names, so changing a
    ''' value (for example "GamenHeight") makes previously saved window settings unreadable.
    ''' </summary>
    Public Shared ReadOnly CSTR_INI_KEY_FORM_STATE As String = "WindowState"
    Public Shared ReadOnly CSTR_INI_KEY_FORM_WIDTH As String = "GamenWidth"
    Public Shared ReadOnly CSTR_INI_KEY_FORM_HIGHT As String = "GamenHeight"
    Public Shared ReadOnly CSTR_INI_KEY_LOCATION_TOP As String = "GamenTop"
    Public Shared ReadOnly CSTR_INI_KEY_LOCATION_LEFT As String = "GamenLeft"

    ''' <summary>
    ''' The output conditions live in a second section, separate from the window layout section
    ''' above.
    ''' </summary>
    Public Shared ReadOnly CSTR_INI_KEY_SECTION_FIXED As String = "LU52_FIXED_CONDITION"
    Public Shared ReadOnly CSTR_INI_KEY_PREVIEW As String = "PREVIEW"               'ﾌﾟﾚﾋﾞｭｰ
    Public Shared ReadOnly CSTR_INI_PRINTER_YOSIN As String = "PRINTER_YOSIN"        '与信出力する時の出力プリンター設定
    Public Shared ReadOnly CSTR_INI_KEY_YOSIN_ZERO As String = "RAD_YOSIN_ZERO"      '与信ゼロ
    Public Shared ReadOnly CSTR_INI_KEY_SAIKEN_ZERO As String = "RAD_SAIKEN_ZERO"      '売上債権ゼロ
    ''' <summary>
    ''' "IKKATUZEI" is also the search key defined further down, so the INI key and the search key
    ''' are identical strings.
    ''' </summary>
    Public Shared ReadOnly CSTR_INI_KEY_IKKATUZEI As String = "IKKATUZEI"
    Public Shared ReadOnly CSTR_INI_KEY_SYUTUTYPE As String = "SYUTUTYPE"       '出力形式
    'テーブル情報
    '検索欄DBフィールド名称
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN1_CD As String = "TokuKbn1Cd"
    ''' <summary>
    ''' The customer classification fields come as five Cd/Nm pairs, numbered 1 to 5, that differ
    ''' only in their digit.
    ''' </summary>
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN1_NM As String = "TokuKbn1Nm"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN2_CD As String = "TokuKbn2Cd"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN2_NM As String = "TokuKbn2Nm"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN3_CD As String = "TokuKbn3Cd"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN3_NM As String = "TokuKbn3Nm"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN4_CD As String = "TokuKbn4Cd"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN4_NM As String = "TokuKbn4Nm"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN5_CD As String = "TokuKbn5Cd"
    Public Shared ReadOnly CSTR_SERCH_TOKUKBN5_NM As String = "TokuKbn5Nm"
    ''' <summary>
    ''' The search keys differ from the INI keys only in case ("Rad_Yosin_Zero" against
    ''' "RAD_YOSIN_ZERO"), and a default Hashtable compares keys case-sensitively, so the two are
    ''' separate entries.
    ''' </summary>
    Public Shared ReadOnly CSTR_SERCH_YOSIN_ARI As String = "Rad_Yosin_Zero"      '与信ゼロ
    Public Shared ReadOnly CSTR_SERCH_SAIKEN_ARI As String = "Rad_Saiken_Zero"    '債券ゼロ
    Public Shared ReadOnly CSTR_SERCH_IKKATUZEI As String = "IKKATUZEI"    '一括税区分

#End Region

#Region " エラーメッセージ "

    'エラーメッセージ
    Public Shared ReadOnly ERROR_PG_LOAD As String = "このアプリケーションを複数起動することはできません。"
    Public Shared ReadOnly ERROR_CHK_OUTPUT As String = "与信管理表の出力チェックが入っていません。"
    Public Shared ReadOnly ERROR_PRINTER As String = "出力プリンターが設定されていません。"
    '↓「与信管理表」テンプレートファイルが存在しません。
    Public Shared ReadOnly ERROR_TEMP_FILE As String = "「与信管理表」テンプレートファイルが存在しません。"
    Public Shared ReadOnly ERROR_STOP_OUTPUT As String = "処理を中止しました。"
    Public Shared ReadOnly ERROR_DB_UNYO_SET As String = "運用設定マスタの登録/更新に失敗しました。"
    Public Shared ReadOnly ERROR_DB_UNYO_GET As String = "運用設定マスタの取得に失敗しました。"
    Public Shared ReadOnly ERROR_DEN_T As String = "得意先コードの範囲を正しく入力してください。"
    Public Shared ReadOnly ERROR_DENDAY As String = "伝票日付を入力してください。"
    Public Shared ReadOnly ERROR_TEGDAY As String = "手形期日を入力してください。"
    '↓ マスタ関連のエラーメッセージ
    Public Shared ReadOnly ERROR_TOKSK As String = "得意先マスタの取得に失敗しました。"
    Public Shared ReadOnly ERROR_KIJITU As String = "期日変換データの取得に失敗しました。"      '20120622 追加
    '↓ ワークテーブル関連のエラーメッセージ
    Public Shared ReadOnly ERROR_WLU_GET As String = "ワークテーブルの取得に失敗しました。"        '20120622 追加
    ''' <summary>
    ''' Each work table update step has its own message: customer master, receivables, payables,
    ''' advances received, notes receivable and notes payable.
    ''' </summary>
    Public Shared ReadOnly ERROR_WLU_UPDATE_TOKSK As String = "ワークテーブルの更新(得意先マスタ)に失敗しました。"
    Public Shared ReadOnly ERROR_WLU_UPDATE_URI As String = "ワークテーブルの更新(売掛残高)に失敗しました。"
    Public Shared ReadOnly ERROR_WLU_UPDATE_KAI As String = "ワークテーブルの更新(買掛残高)に失敗しました。"
    Public Shared ReadOnly ERROR_WLU_UPDATE_MAE As String = "ワークテーブルの更新(前受残高)に失敗しました。"
    Public Shared ReadOnly ERROR_WLU_UPDATE_UKETE As String = "ワークテーブルの更新(受取手形)に失敗しました。"
    Public Shared ReadOnly ERROR_WLU_UPDATE_SITE As String = "ワークテーブルの更新(支払手形)に失敗しました。"
    Public Shared ReadOnly ERROR_WLU_CLEAR As String = "ワークテーブルの初期化に失敗しました。"
    ''' <summary>
    ''' The message reports a retrieval that returned 0 rows.
    ''' </summary>
    Public Shared ReadOnly ERROR_GETDATA As String = "データ取得結果は0件でした。"

#End Region


#Region " Excel定数定義 "
    '行 
    Public Shared ReadOnly CINT_PAGE_START_ROW As Integer = 9                '3ページ目以降開始行
    ''' <summary>
    ''' These row numbers have no link to the template in this code, so they must be kept in step
    ''' with the sheet layout by hand.
    ''' </summary>
    Public Shared ReadOnly CINT_PAGE_ROW As Integer = 60                     '改ページ行数

    '列 
    Public Shared ReadOnly CINT_PAGE_COLS_TEGATA As Integer = 12             '手形管理で使用する列数
    ''' <summary>
    ''' There are 12 columns for the bills sheet and 17 for the receivables and payables sheet.
    ''' </summary>
    Public Shared ReadOnly CINT_PAGE_COLS_SAIKEN As Integer = 17             '債権債務管理で使用する列数

    'Excel定数
    Public Enum SyutuType As Integer
        ''' <summary>
        ''' BillsAndCredits is the value 2, not Bills Or Credits (which is 1), so output types must
        ''' be tested by equality, not as bit flags.
        ''' </summary>
        Bills = 0
        Credits = 1
        BillsAndCredits = 2
    End Enum


    'シート名
    Public Shared ReadOnly CSTR_TEMP_SAVE_FILE_PATH_LABEL As String = "\FkHb_ListFmtLU52_与信管理表"                'シート名 使ってない
    Public Shared ReadOnly CSTR_TEMP_SHEET_NM_YOSIN_TEG As String = "LU52_与信管理表(手形管理)"
    ''' <summary>
    ''' This name has a space before "(債権債務管理)" and the bills sheet name has none; a lookup by sheet
    ''' name must match each string exactly.
    ''' </summary>
    Public Shared ReadOnly CSTR_TEMP_SHEET_NM_YOSIN_SAI As String = "LU52_与信管理表 (債権債務管理)"


#End Region

    'ウィンドウハンドル返し用
    Public Shared ReadOnly CINT_PARAM_WIN_HANDLE As Integer = 1


#Region " 共通戻り値 "

    ''' <summary>
    ''' Both tables start empty, so they are Nothing only after a property is assigned Nothing.
    ''' </summary>
    Private Shared _searchCondition As Hashtable = New Hashtable
    Private Shared _iniData As Hashtable = New Hashtable
    ''' <summary>
    ''' These fields are Public as well as backing properties, so a direct write skips the setters'
    ''' Nothing handling.
    ''' </summary>
    Public Shared _priEstLabel As String = String.Empty
    Public Shared _win_Handle_Yobidasi_Moto_ As Integer = 0

    ''' <summary>
    ''' MyWinHandleプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property MyWinHandle() As Integer
        Get
            ' The handle passes through unchanged, with no validation; 0 is the starting value.
            Return _win_Handle_Yobidasi_Moto_
        End Get
        Set(ByVal value As Integer)

            _win_Handle_Yobidasi_Moto_ = value

        End Set
    End Property


    ''' <summary>
    ''' MyOutputJyokenプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property MyOutputJyoken() As Hashtable
        Get
            ' The fresh table is not stored, so entries added to it through the getter are lost.
            If _searchCondition Is Nothing Then
                Return New Hashtable
            End If
            Return _searchCondition
        End Get
        Set(ByVal value As Hashtable)
            ' Assigning Nothing leaves the field Nothing; otherwise the caller's table is stored
            ' by reference, so the caller's later changes show here too.
            _searchCondition = Nothing
            If value IsNot Nothing Then
                _searchCondition = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' ワークテーブルデータ書込み用
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property MyIniData() As Hashtable
        Get
            ' As with the search conditions, a missing table yields a new, unstored empty one.
            If _iniData Is Nothing Then
                Return New Hashtable
            End If
            Return _iniData
        End Get
        Set(ByVal value As Hashtable)
            ' Assigning Nothing clears the field; any other table is kept by reference.
            _iniData = Nothing
            If value IsNot Nothing Then
                _iniData = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 与信管理
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property MyPrinterYosin() As String
        Get
            ' In VB, Nothing = String.Empty is True, so even a Nothing written straight into the
            ' public field comes back as String.Empty and the getter never returns Nothing.
            If _priEstLabel = String.Empty Then
                Return String.Empty
            End If
            Return _priEstLabel
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing therefore stores String.Empty.
            _priEstLabel = String.Empty
            If value IsNot Nothing Then
                _priEstLabel = value
            End If
        End Set
    End Property

#End Region

End Class
