' Declares part of a Windows Forms class derived from FRM_COM01_001 for the screen named in
' C_GAMEN_NAME. It holds the form's WithEvents control fields and constants for spread style names
' and for program IDs paired with executable names. Its private fields hold the form's working
' state: header records before and after editing, combo data-source arrays, per-program permission
' integers, background-work info records and stock-check flag arrays. The one method in this part,
' Sleep, blocks the calling thread.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.CLS_D11_Uri

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so handler methods elsewhere in the class can attach to its DoWork and
    ''' RunWorkerCompleted events with Handles clauses instead of AddHandler.
    ''' </summary>
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboEditor_Kazei As Ctl_GcColorCombo
    Friend WithEvents lblGotantou_Sama As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents cboEditor_Bikou As Ctl_GcColorCombo
    Friend WithEvents txtTekiNm1 As Ctl_GcColorText
    Friend WithEvents cboEditor_TankaFl As Ctl_GcColorCombo
    ''' <summary>
    ''' Ctl_GcColorNum rather than a text control, so this field holds a numeric entry, unlike the
    ''' neighbouring Ctl_GcColorText fields.
    ''' </summary>
    Friend WithEvents txtNebiki As Ctl_GcColorNum
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNebiki_Title As System.Windows.Forms.Label
    ''' <summary>
    ''' A Label, not an editor, so the user cannot type into it; its text changes only when code
    ''' assigns it.
    ''' </summary>
    Friend WithEvents lblZeiOffGokeiKin As Label
    Friend WithEvents lblZeiOffGokeiKin_Title As Label
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents lblMemo As Label
    Friend WithEvents txtTekiNm2 As Ctl_GcColorText
    Friend WithEvents lblDenpyoInfo As Label
    Friend WithEvents chkSokuden_NhnLst As Ctl_ColorCheck
    Friend WithEvents pnlSokuden As Panel
    Friend WithEvents lblDenpyoSyu As Label
    Friend WithEvents lblVessel As System.Windows.Forms.Label
    Friend WithEvents lblShipVia_Title As System.Windows.Forms.Label
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnVessel As System.Windows.Forms.Button
    Friend WithEvents lblTuka_Title As System.Windows.Forms.Label
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents cboVesselNameTitle As Ctl_GcColorCombo
    Friend WithEvents lblRate_Tani As System.Windows.Forms.Label
    Friend WithEvents cboTuka As Ctl_GcColorCombo
    Friend WithEvents txtRate As Ctl_GcColorNum
    Friend WithEvents lblRate_Title As System.Windows.Forms.Label
    Friend WithEvents lblNounyuGotantou_Sama As Label
    Friend WithEvents txtAdr3 As Ctl_GcColorText
    Friend WithEvents txtNounyuGotantou As Ctl_GcColorText
    Friend WithEvents txtAdr4 As Ctl_GcColorText
    Friend WithEvents lblNounyuGotantou_Title As Label
    ''' <summary>
    ''' Also a Label, so this total is display-only in the same way as lblZeiOffGokeiKin.
    ''' </summary>
    Friend WithEvents lblGokeiGaika As Label
    Friend WithEvents lblGokeiGaika_Title As Label

    ''' <summary>
    ''' C_GAMEN_NAME is the screen title text and C_MODULE_NAME repeats the class name as a string.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "売上入力"
    Private Const C_MODULE_NAME As String = "FRM_D11_001"

    '売上伝票のスプレッドの貸借行(2行)
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    'デフォルト値の定義

    '消費税の品名
    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"

    '単価フラグの明細単位名称
    Private Const C_TANKAFL_NM_SUR As String = "数量"
    Private Const C_TANKAFL_NM_CASE As String = "ケース"
    Private Const C_TANKAFL_NM_JUR As String = "重量"

    '取引先マスタ起動用
    Private Const C_TOKMST_PGID As String = "M32"
    ''' <summary>
    ''' A bare file name with no directory part; it is paired with C_TOKMST_PGID just above, as each
    ''' exe constant in this block is paired with the PGID constant before it.
    ''' </summary>
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"
    '品名マスタ起動用
    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"

    '納品明細照会起動用
    Private Const C_NHNLST_PGID As String = "DL11"
    Private Const C_NHNLST_EXENAME As String = "FkHb_DL11.exe"
    ' 概略 売上一覧起動用
    Private Const C_GAILST_URI_PGID As String = "DL43"
    Private Const C_GAILST_URI_EXENAME As String = "FkHb_DL43.exe"

    '受注データ起動用
    Private Const C_JYUDSP_PGID As String = "D06S"

    'スタイル名（スプレッド用）
    Private Const C_STYLENAME_CHK As String = "styChk"                    'チェックボックス用
    ''' <summary>
    ''' These strings are keys for named styles, so each value must stay distinct; two constants
    ''' with the same text would refer to one shared style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"                    '2022/02/24 金額用スタイル名を追加
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>
    ''' A second integer style name next to styNum; as its name says, it differs only in hiding
    ''' zero.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    ''' <summary>
    ''' NUMERIC(13,2) means 13 digits in all with 2 after the point, so at most 11 integer digits,
    ''' for example 99,999,999,999.99.
    ''' </summary>
    Private Const C_STYLENAME_SUR As String = "stySur"                    'NUMERIC(13,2)用
    Private Const C_STYLENAME_JUR As String = "styJur"                    'NUMERIC(13,2)用
    ''' <summary>
    ''' NUMERIC(12,3) leaves 9 integer digits and 3 decimals, for example 999,999,999.999.
    ''' </summary>
    Private Const C_STYLENAME_TANKA As String = "styTanka"                'NUMERIC(12,3)用
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"         '2022/03/16 外貨単価用スタイル名を追加
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"             '2022/04/06 外貨金額用スタイル名を追加
    ''' <summary>
    ''' NUMERIC(15,5) leaves 10 integer digits and 5 decimals, for example 9,999,999,999.99999.
    ''' </summary>
    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"         'NUMERIC(15,5)用
    Private Const C_STYLENAME_GENKA As String = "styGenka"                'NUMERIC(15,5)用

    '明細スプレッドの情報（汎用メソッドで使用）
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    '2022/02/14 START
    ''2022/02/12 始業点明細で行の移動を行っていない状態で始業点明細のF11を押した場合に誤ったセルが選択されてしまう現象対処に伴い一部修正
    Private m_curEditor As Control
    '2022/02/14 END

    'モード
    Private m_Mode As FRM_D11_001.MyMode
    '明細貸借コピーで使用

    Private m_Kengen As typKengen

    Private m_GamenKyoka As typGamenKyoka

    '売上伝票番号のフォーカスの自動移行を行うか？

    '呼出時の前画面情報構造体
    Private m_Target As typTarget

    '連続入力時に呼び出し元のデータを引き継ぐために使用

    '初期値を売上登録時にデフォルトセットする

    'USE_KBNマスタの権限記録用
    Private m_nKyokaKbn_TokMst As Integer
    ''' <summary>
    ''' One integer per launchable program whose PGID and exe constants appear above, matched by the
    ''' same name suffix.
    ''' </summary>
    Private m_nKyokaKbn_HinMst As Integer
    Private m_nKyokaKbn_NhnLst As Integer
    Private m_nKyokaKbn_GaiLstUri As Integer
    Private m_nKyokaKbn_JyuDsp As Integer

    '売上伝票クラス
    Private m_clsUri As CLS_D11_Uri
    '受注データクラス
    Private m_clsJyu As CLS_D06_Jyu
    '取引先クラス
    Private m_clsToksk As CLS_M32_Toksk
    '回収状況クラス
    Private m_clsKaisyu As CLS_M23_Kaisyu

    '変更前の売上情報
    Private m_UriOld As CLS_D11_Uri.gtypUriHd
    '変更後の売上情報
    Private m_UriNew As CLS_D11_Uri.gtypUriHd
    '請求先取引先
    Private m_Toksk As CLS_M32_Toksk.gtypToksk
    '出荷先取引先（行き先マスタ）
    Private m_Seqsk As CLS_M32_Toksk.gtypToksk

    ''' <summary>
    ''' An array of MDL_FK14 records, separate from m_KazeiUri, which is built from the FK07 type
    ''' used for the combo.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

    '販売DBの通貨マスタのテーブル

    '採番テーブル構造体
    Private m_Saiban As FK01.typSaiban
    '担当者情報
    Private m_Tanto As FK02.gtypTanto_Rec

    ''' <summary>
    ''' Two arrays of the same FK07 record type: this one keeps the full set and m_Denku keeps a
    ''' narrowed subset, so re-narrowing can start again from the full set.
    ''' </summary>
    Private m_DenkuUriAll() As FK07.gtypFK07Denku     '伝区コンボデータソース(担当者で絞り込む前)
    Private m_Denku() As FK07.gtypFK07Denku           '伝区コンボデータソース(売上コードで絞り込む)
    Private m_nInitDenkuIdx As Integer

    Private m_Hinsyu() As FK07.gtypFK07Hinsyu         '品種コンボデータソース(伝区コードで絞り込む)
    Private m_Tani() As FK07.gtypFK07Tani             '単位コンボデータソース(伝区コードで絞り込む)
    Private m_KazeiUri() As FK07.gtypFK07Kazei          '課税区分コンボデータソース
    Private m_Bikou() As FK07.gtypFK07Bikou           '備考コンボデータソース

    '明細項目入力のための動作変数
    Private m_MeisaiInput_JLineNo As typMeiJLineNoInput
    ''' <summary>
    ''' Working copies of the records picked during detail-line input, one field per lookup kind,
    ''' each typed from a different module.
    ''' </summary>
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    Private m_MeisaiInput_Souko As FK13.gtypFK13SelData
    Private m_MeisaiInput_LotNo As FK13Lot.gtypFK13SelLot
    Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

    'フィールド直前の情報を格納
    Private m_PreVal As typPreVal

    '2022/08/08 伝票データ更新処理から移動 START
    '2022/08/08 伝票データ更新処理から移動 END

    '金額関連項目の集計用構造体変数
    Private m_BdTotal As typBdTotal

    '在庫数量のフォーマットを保持

    '速伝処理区分（無変換、速伝変換、種別変換）
    Private m_nSokudenType As enmSokudenType

    ''' <summary>
    ''' Three separate info records, so foreground updates and the with-wait and no-wait kicks can
    ''' each track their own state without overwriting one another.
    ''' </summary>
    Private m_BgKousin As typBgKousinInfo
    Private m_BgKick_WithWait As typBgKickInfo
    Private m_BgKick_NoWait As typBgKickInfo

    '請求日付、納品日付構造体変数
    Private m_KjnDate As typKjnDate

    'SQL作成時に必要なパラメータ
    '締め日付チェック時に必要な項目
    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    '回収区分コードの初期値

    '汎用のSQL起動用引数(売上金額)
    Private m_FK08UriTnkArg As FK08.gtypFK08UriTnkArg
    '汎用のSQL起動用引数(仕入金額)
    Private m_FK08SirTnkArg As FK08.gtypFK08SirTnkArg

    '在庫確認済フラグを保持するための構造体 0:自動在庫数チェック 1:通常在庫数チェック
    Private m_ZaikoChecked() As FKDef_input.typDef_input_ZaikoChecked
    ''' <summary>
    ''' Same element type as m_ZaikoChecked, but a separate array, so the two sets of flags are
    ''' sized and cleared independently.
    ''' </summary>
    Private m_ZaikoChecked_Lot() As FKDef_input.typDef_input_ZaikoChecked

    'grpHdのHeight

    '2022/08/16 売上基本情報出力起動使用 START
    '2022/08/16 売上基本情報出力起動使用 END

    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' Thread.Sleep blocks whichever thread calls it. On the UI thread, the form stops
        ' repainting and handling input for that time. A value of 0 gives up the rest of the time
        ' slice, and -1 waits forever. Any other negative value throws
        ' ArgumentOutOfRangeException.
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
