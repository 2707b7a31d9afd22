' Holds the shared state and fixed values of the ML61 label program: read-only strings and numbers
' for message text, settings keys, search keys, label layout and display formats, plus five shared
' properties that keep a window handle, a search flag, the search-condition table, the settings
' table and a label printer name. All members are Shared, so every caller in the process reads and
' writes the same values without creating an instance. The Hashtable getters never return Nothing,
' and the printer getter turns Nothing into an empty string, so callers can use their results
' without a null check.
Option Strict Off
Option Explicit On

Public Class ML61_Const

    ''------------------Value--------------------------------
    'ウインド ハンドル
    Public Shared _win_Handle_Yobidasi_Moto_ As Integer = 0

    '検索条件クラス
    Private Shared _searchCondition As Hashtable = New Hashtable
    '設定値保存
    Private Shared _iniData As Hashtable = New Hashtable
    '共通仮ラベルプリンタ名
    Public Shared _priEstLabel As String = String.Empty

    '検索フラグ
    Private Shared _retSyosai As Boolean

    '------------------Const--------------------------------
    ''メニュー起動のフォーム名
    Public Shared ReadOnly CSTR_FORM_NAME As String = "ラベル"

    ''-------------------------------------
    'フォーム名：ラベル
    '-------------------------------------
    Public Shared ReadOnly CSTR_MSGBOX_TITLE As String = "ラベル"
    Public Shared ReadOnly CSTR_COM09_001_SPR_TITLE As String = "画面データ作成"
    Public Shared ReadOnly CSTR_COM09_001_TITLE As String = "帳票データ作成"
    '--------------------------------
    'プログラムID
    Public Shared ReadOnly CSTR_PG_ID As String = "ML61"
    '画面ID
    Public Shared ReadOnly CSTR_FRM_ML61_001 As String = "FRM_ML61_001"
    ''' <summary>
    ''' The delimiter has a space on each side, so joining "A" and "B" with it gives "A , B", and
    ''' splitting text needs the same spacing to match.
    ''' </summary>
    Public Shared ReadOnly cstrDelim As String = " , "
    '戻り値
    Public Shared ReadOnly CINT_RET_EXIST As Integer = 0
    '検索データなし
    Public Shared ReadOnly CINT_RET_NOTHNG As Integer = 15
    Public Shared ReadOnly CINT_RET_REFER_CANCEL As Integer = 100
    ''' <summary>
    ''' This is the only negative return code, so a caller that tests for a value below zero catches
    ''' only this one.
    ''' </summary>
    Public Shared ReadOnly CINT_RET_ERR_NUMBER As Integer = -255

    '共通設定INIファイルのセクション=画面ID
    Public Shared ReadOnly CSTR_INI_KEY_SECTION_FRM As String = "FRM_ML61_001"

    'ウィンドウ状態
    Public Shared ReadOnly CSTR_INI_KEY_FORM_STATE As String = "WindowState"
    'ウィンドウサイズ（幅、高さ）
    Public Shared ReadOnly CSTR_INI_KEY_FORM_WIDTH As String = "GamenWidth"
    ''' <summary>
    ''' The INI key is the string value "GamenHeight", not the constant's name, so renaming the
    ''' constant leaves the stored key unchanged.
    ''' </summary>
    Public Shared ReadOnly CSTR_INI_KEY_FORM_HIGHT As String = "GamenHeight"
    ' ウィンドウ位置（topleft）
    Public Shared ReadOnly CSTR_INI_KEY_LOCATION_TOP As String = "GamenTop"
    ''' <summary>
    ''' The section name text equals the screen ID CSTR_FRM_ML61_001, so changing one without the
    ''' other makes the two differ.
    ''' </summary>
    Public Shared ReadOnly CSTR_INI_KEY_LOCATION_LEFT As String = "GamenLeft"

    '運用設定マスタの各設定
    Public Shared ReadOnly CSTR_INI_KEY_SECTION_FIXED As String = "ML61_FIXED_CONDITION"
    Public Shared ReadOnly CSTR_INI_KEY_PREVIEW As String = "PREVIEW"
    Public Shared ReadOnly CSTR_INI_KEY_SORT As String = "SORT"
    Public Shared ReadOnly CSTR_INI_KEY_INJI_KINGAKU As String = "INJI_KINGAKU"
    Public Shared ReadOnly CSTR_INI_KEY_PAGE_GROUP As String = "PAGE_GROUP"
    Public Shared ReadOnly CSTR_INI_PRINTER_LABEL As String = "PRINTER_LABEL"

    '検索条件キー
    Public Shared ReadOnly CSTR_SERCH_HTUNO_F As String = "HtuNo_F"
    Public Shared ReadOnly CSTR_SERCH_HTUNO_T As String = "HtuNo_T"
    Public Shared ReadOnly CSTR_SERCH_JYUNO_F As String = "JyuNo_F"
    Public Shared ReadOnly CSTR_SERCH_JYUNO_T As String = "JyuNo_T"
    Public Shared ReadOnly CSTR_SERCH_HTUDATE_F As String = "HtuDate_F"
    Public Shared ReadOnly CSTR_SERCH_HTUDATE_T As String = "HtuDate_T"
    Public Shared ReadOnly CSTR_SERCH_SIIRE As String = "SirskCd"
    Public Shared ReadOnly CSTR_SERCH_SIIRE_NM As String = "SirskNm"
    Public Shared ReadOnly CSTR_SERCH_CHOKU_CD As String = "ChokusoCd"
    Public Shared ReadOnly CSTR_SERCH_CHOKU_NM As String = "ChokusoNm"
    Public Shared ReadOnly CSTR_SERCH_TXTCHOKU_NM As String = "TxtChokusoNm"
    Public Shared ReadOnly CSTR_SERCH_JIGYO_INDEX As String = "JigyoIndex"
    Public Shared ReadOnly CSTR_SERCH_JIGYO_ITEM As String = "JigyoItem"
    Public Shared ReadOnly CSTR_SERCH_BUKA As String = "BukaCd"
    ''' <summary>
    ''' With a Hashtable built on the default comparer, keys match case-sensitively, so "BukaNM"
    ''' here and a lookup with "BukaNm" would be different entries.
    ''' </summary>
    Public Shared ReadOnly CSTR_SERCH_BUKA_NM As String = "BukaNM"
    Public Shared ReadOnly CSTR_SERCH_TANTO As String = "Tanto"
    Public Shared ReadOnly CSTR_SERCH_TANTO_NM As String = "TantoNM"
    Public Shared ReadOnly CSTR_SERCH_NONYU_KIJITU_F As String = "NonyuKijitu_F"
    Public Shared ReadOnly CSTR_SERCH_NONYU_KIJITU_T As String = "NonyuKijitu_T"
    Public Shared ReadOnly CSTR_SERCH_TEKIYO As String = "Tekiyo"
    Public Shared ReadOnly CSTR_SERCH_NYUKA As String = "NyukaKbn"
    Public Shared ReadOnly CSTR_SERCH_SHOHIN As String = "ShohinCd"
    Public Shared ReadOnly CSTR_SERCH_SHOHIN_NM As String = "ShohinNM"
    Public Shared ReadOnly CSTR_SERCH_HINNM As String = "HinNm"
    Public Shared ReadOnly CSTR_SERCH_KENNM As String = "KenNm"
    Public Shared ReadOnly CSTR_SERCH_BIKO As String = "Biko"
    Public Shared ReadOnly CSTR_SERCH_MARK As String = "Mark"
    Public Shared ReadOnly CSTR_SERCH_INPUT As String = "Input"
    Public Shared ReadOnly CSTR_SERCH_INPUT_NM As String = "InputNM"

    ''メッセージ
    Public Shared ReadOnly CMSG_W_PG_LOAD As String = "このアプリケーションを複数起動することはできません。"
    Public Shared ReadOnly CMSG_W_MAIN_MENU As String = "メインメニューから起動してください。"
    Public Shared ReadOnly CMSG_I_NO_DATA As String = "発行データがありません。"
    Public Shared ReadOnly CMSG_I_OUTPUT As String = "現在出力中です。"
    Public Shared ReadOnly CMSG_I_NO_OUTPUT As String = "出力データがありません。再度検索してください。"
    Public Shared ReadOnly CMSG_I_NO_SELECT As String = "出力対象データが選択されていません。一覧から出力したいデータを選択してください。"
    Public Shared ReadOnly CMSG_W_CHK_OUTPUT As String = "ラベルの出力チェックが入っていません。"
    Public Shared ReadOnly CMSG_W_PRINTER As String = "出力プリンターが設定されていません。"
    Public Shared ReadOnly CMSG_W_TEMP_FILE As String = "「ラベル」テンプレートファイルが存在しません。"
    Public Shared ReadOnly CMSG_W_STOP_OUTPUT As String = "処理を中止しました。"
    Public Shared ReadOnly CMSG_W_DB_UNYO_SET As String = "運用設定マスタの登録/更新に失敗しました。"
    Public Shared ReadOnly CMSG_W_DB_UNYO_GET As String = "運用設定マスタの取得に失敗しました。"
    Public Shared ReadOnly CMSG_W_IMG_FILE As String = "会社ロゴイメージファイルが存在しません。"
    Public Shared ReadOnly CMSG_W_RANGE_DEN_T As String = "得意先コードの範囲を正しく入力してください。"
    Public Shared ReadOnly CMSG_W_RANGE_DEN_S As String = "仕入先コードの範囲を正しく入力してください。"
    Public Shared ReadOnly CMSG_W_RANGE_DEN_N As String = "納入先コードの範囲を正しく入力してください。"
    Public Shared ReadOnly CMSG_W_RANGE_MAISU As String = "枚数を入力してください。"

    'ラベルレイアウト 6×2
    Public Shared ReadOnly CINT_PAGE_MAX_ROW As Integer = 12
    ''' <summary>
    ''' CINT_PAGE_MAX_ROW equals CINT_ROW_DATA times CINT_COL_DATA, 2 × 6 = 12, so changing one
    ''' factor without the product makes them disagree.
    ''' </summary>
    Public Shared ReadOnly CINT_ROW_DATA As Integer = 2
    Public Shared ReadOnly CINT_COL_DATA As Integer = 6
    Public Shared ReadOnly CINT_DATA_ROW As Integer = 18
    Public Shared ReadOnly CINT_DATA_COL As Integer = 12
    Public Shared ReadOnly CINT_PRINT_ROW As Integer = 70

    ''' <summary>
    ''' The second set follows the same pattern for the sheet named ラベル7×3: 3 × 7 = 21 in
    ''' CINT_PAGE_MAX_ROW_2.
    ''' </summary>
    Public Shared ReadOnly CINT_PAGE_MAX_ROW_2 As Integer = 21
    Public Shared ReadOnly CINT_ROW_DATA_2 As Integer = 3
    Public Shared ReadOnly CINT_COL_DATA_2 As Integer = 7
    Public Shared ReadOnly CINT_DATA_ROW_2 As Integer = 14
    Public Shared ReadOnly CINT_DATA_COL_2 As Integer = 11
    Public Shared ReadOnly CINT_PRINT_ROW_2 As Integer = 75

    'テンプレートパス
    Public Shared ReadOnly CSTR_TEMP_SAVE_FILE_PATH_LABEL As String = "\ラベル"
    ''' <summary>
    ''' The path starts with a backslash, so appending it to a folder with no trailing separator,
    ''' such as "C:\Temp", yields "C:\Temp\ラベル", while a folder already ending in a backslash gives
    ''' a doubled separator.
    ''' </summary>
    Public Shared ReadOnly CSTR_TEMP_SHEET_NM_LABEL As String = "ラベル6×2"
    Public Shared ReadOnly CSTR_TEMP_SHEET_NM_LABEL_2 As String = "ラベル7×3"

    'フォントサイズ
    Public Shared ReadOnly CINT_VBREP_FMT_MEISAI_FONT_POINT As Integer = 10
    Public Shared ReadOnly CINT_VBREP_FMT_HEADER_FONT_POINT As Integer = 16

    '書式定数
    Public Shared ReadOnly CSTR_VBREP_FMT_TOCURRENCY As String = "#,##0"
    ''' <summary>
    ''' The pattern groups thousands and rounds away decimals, so 1234567.6 prints as "1,234,568"
    ''' under a culture that uses comma grouping.
    ''' </summary>
    Public Shared ReadOnly CSTR_VBREP_FMT_TOMMDD As String = "MM/dd"
    ''' <summary>
    ''' In .NET formats "gg" is the era specifier and yy the year within that era, so an era name
    ''' appears only when the culture's calendar has eras, such as the Japanese calendar.
    ''' </summary>
    Public Shared ReadOnly CSTR_VBREP_FMT_TOJAP_DATE As String = "gggyy年MM月dd日"
    ''' <summary>
    ''' The % in the pattern multiplies the value by 100, so 0.1234 prints as "12.34%".
    ''' </summary>
    Public Shared ReadOnly CSTR_VBREP_FMT_TOPARCENT As String = "##0.00%"

    'パラメータ定数
    'ウィンハンドル
    Public Shared ReadOnly CINT_PARAM_WIN_HANDLE As Integer = 1
    '速報
    Public Shared ReadOnly CINT_PARAM_SOKUDEN As Integer = 2
    'コード種別内容一覧の存在チェック用キーコード
    Public Shared ReadOnly CINT_PARAM_KEY_CODE As Integer = 3
    '-------------------------------------
    'ユーティリティ
    '-------------------------------------
    '呼出し元ウィンドウハンドル
    Public Shared Property MyWinHandle() As Integer
        Get
            ' The backing field is Public, so it can also be written directly; both paths share
            ' one value.
            Return _win_Handle_Yobidasi_Moto_
        End Get
        Set(ByVal value As Integer)
            _win_Handle_Yobidasi_Moto_ = value
        End Set
    End Property

    '検索フラグ
    Public Shared Property MySearchFlg() As Boolean
        Get
            ' The field has no initializer, so the flag reads False until something sets it.
            Return _retSyosai
        End Get
        Set(ByVal Value As Boolean)
            _retSyosai = Value
        End Set
    End Property

    '検索条件クラス
    Public Shared Property MyOutputJyoken() As Hashtable
        Get
            ' The fallback table is new on each call and is not stored in the field, so entries a
            ' caller adds to it are not kept; only the setter puts a table into the field.
            If _searchCondition Is Nothing Then
                Return New Hashtable
            End If
            Return _searchCondition
        End Get
        Set(ByVal value As Hashtable)
            ' Clearing first means that assigning Nothing leaves the field Nothing, after which
            ' the getter hands out a fresh empty table on every read.
            _searchCondition = Nothing
            If Not value Is Nothing Then
                _searchCondition = value
            End If
        End Set
    End Property

    Public Shared Property MyIniData() As Hashtable
        Get
            ' Same rule as the search-condition table: a Nothing field yields a new, unsaved empty
            ' table.
            If _iniData Is Nothing Then
                Return New Hashtable
            End If
            Return _iniData
        End Get
        Set(ByVal value As Hashtable)
            _iniData = Nothing
            If Not value Is Nothing Then
                _iniData = value
            End If
        End Set
    End Property
    Public Shared Property MyPrinterLabel() As String
        Get
            ' VB string equality treats Nothing as equal to String.Empty, so if the public field
            ' was set to Nothing directly, this branch still returns String.Empty rather than
            ' Nothing.
            If _priEstLabel = String.Empty Then
                Return String.Empty
            End If
            Return _priEstLabel
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is stored as String.Empty, so after any assignment through this
            ' property the field holds either a name or an empty string.
            _priEstLabel = String.Empty
            If Not Value Is Nothing Then
                _priEstLabel = Value
            End If
        End Set
    End Property

End Class
