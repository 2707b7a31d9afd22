' Copies one database result row into the form's in-memory estimate records: SetToStructHd fills a
' header record and SetToStructBd fills one detail line. Each reads columns by name and converts
' each value with CType. Every column used must therefore exist in the row and hold a non-null
' value that converts to the target type. Otherwise the copy throws partway through, and because
' the target is passed ByRef, the fields assigned before the failing column keep their new values.
' The header routine also zeroes the header's computed totals and gives it an empty detail list,
' so detail lines filled by SetToStructBd can be added to it afterwards.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports MiteRio.BaseClass
Imports MiteRio.FKDef.FKCom
Imports MiteRio.FKDef.RS
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Imports System.Math
Imports MiteRio.FKCom
Imports MiteRio.FKCom.DB
Imports MiteRio.FKCom.Com
Imports MiteRio.FKDef.DB
Imports MiteRio.FKDef.Com
Imports MiteRio.FKDef.genmHB
Imports MiteRio.FKDef.genmDR
Imports MiteRio.FKDef.genmEigyou

Imports MiteRio.GLOBAL
Imports MiteRio.FKG_Encrypt
Imports MiteRio.FKG_Sosin

Partial Public Class FRM_DR01_001
    Inherits MiteRio.FRM_COM01_001

#Region "メソッド・ファンクション"

#Region "DB関連"
#Region "構造体セット"

    ''' <summary>
    ''' Fills every stored header field from the row, then resets the derived totals and the detail
    ''' list. A header filled here starts with no detail lines and zero totals, whatever it held
    ''' before the call. A missing column name makes DataRow.Item throw. A DBNull value makes the
    ''' String, Integer or Decimal conversion throw. Neither case is caught here, so it reaches the
    ''' caller.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As typHd)
        ' Header code and name columns are trimmed after conversion, so trailing padding from
        ' fixed-width columns is removed before the values are compared or shown.
        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim                                                           '会社コード
        PO_Struct.MDATA_NO = CType(PI_dr.Item("MDATA_NO"), Integer)                                                                 '見積データ番号
        PO_Struct.MIT_NO = CType(PI_dr.Item("MIT_NO"), String).Trim                                                                 '見積番号
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim                                                               '伝票日付
        PO_Struct.TIKU_CD = CType(PI_dr.Item("TIKU_CD"), String).Trim                                                               '地区コード
        PO_Struct.TIKU_NM = CType(PI_dr.Item("TIKU_NM"), String).Trim                                                               '地区名
        PO_Struct.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim                                                             '取引先コード
        PO_Struct.TOKSK_NM1 = CType(PI_dr.Item("TOKSK_NM1"), String).Trim                                                           '取引先名1
        PO_Struct.TOKSK_NM2 = CType(PI_dr.Item("TOKSK_NM2"), String).Trim                                                           '取引先名2
        PO_Struct.GOTANTOU = CType(PI_dr.Item("GOTANTOU"), String).Trim                                                             '御担当
        ' Casting to an enum does not check that the stored number is one of the defined members.
        ' A value outside the listed 0, 1, 2 and 9 is kept as a bare number, and later code that
        ' branches on this field would match none of its named cases.
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)                                               '消費税転嫁方法(0:明細課税 1:伝票課税 2:非課税 9:伝票課税（内税）)
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim                                                                 '担当者コード
        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim                                                                 '担当者略名
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim                                                               '部課コード
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim                                                           '事業所コード
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim                                                           '事業所略名
        PO_Struct.KENMEI = CType(PI_dr.Item("KENMEI"), String).Trim                                                                 '件名
        PO_Struct.NOUNYU_CD = CType(PI_dr.Item("NOUNYU_CD"), String).Trim                                                           '納入先コード
        PO_Struct.NOUNYU_NM1 = CType(PI_dr.Item("NOUNYU_NM1"), String).Trim                                                         '納入先名1
        PO_Struct.NOUNYU_NM2 = CType(PI_dr.Item("NOUNYU_NM2"), String).Trim                                                         '納入先名2
        PO_Struct.POST_NO = CType(PI_dr.Item("POST_NO"), String).Trim                                                               '郵便番号
        PO_Struct.ADR1 = CType(PI_dr.Item("ADR1"), String).Trim                                                                     '住所1
        PO_Struct.ADR2 = CType(PI_dr.Item("ADR2"), String).Trim                                                                     '住所2
        PO_Struct.ADR3 = CType(PI_dr.Item("ADR3"), String).Trim                                                                     '住所3
        PO_Struct.ADR4 = CType(PI_dr.Item("ADR4"), String).Trim                                                                     '住所4
        PO_Struct.TELNO = CType(PI_dr.Item("TELNO"), String).Trim                                                                   '電話番号
        PO_Struct.FAXNO = CType(PI_dr.Item("FAXNO"), String).Trim                                                                   'FAX番号
        PO_Struct.NOUNYU_GOTANTOU = CType(PI_dr.Item("NOUNYU_GOTANTOU"), String).Trim                                               '御担当
        ' Same enum conversion as the tax method above. An undefined state number in the row is
        ' accepted unchanged rather than rejected.
        PO_Struct.MIT_STATE = CType(PI_dr.Item("MIT_STATE"), FKDef.genmMitState)                                                    '見積状態
        PO_Struct.JYU_KAKUDO = CType(PI_dr.Item("JYU_KAKUDO"), String).Trim                                                         '受注確度
        PO_Struct.JYU_RELAY_FL = CType(PI_dr.Item("JYU_RELAY_FL"), FKDef.genmJyuRelayFl)                                            '受注中継フラグ(0:直販,1:代理店)
        PO_Struct.NOUNYUKIGEN_CD = CType(PI_dr.Item("NOUNYUKIGEN_CD"), String).Trim                                                 '納入期限コード
        PO_Struct.NOUNYUKIGEN_NM = CType(PI_dr.Item("NOUNYUKIGEN_NM"), String).Trim                                                 '納入期限名
        PO_Struct.NOUNYUBASYO_CD = CType(PI_dr.Item("NOUNYUBASYO_CD"), String).Trim                                                 '納入場所コード
        PO_Struct.NOUNYUBASYO_NM = CType(PI_dr.Item("NOUNYUBASYO_NM"), String).Trim                                                 '納入場所名
        PO_Struct.TORIHIKI_CD = CType(PI_dr.Item("TORIHIKI_CD"), String).Trim                                                       '取引区分コード
        PO_Struct.TORIHIKI_NM = CType(PI_dr.Item("TORIHIKI_NM"), String).Trim                                                       '取引区分名
        PO_Struct.YUKOKIGEN_CD = CType(PI_dr.Item("YUKOKIGEN_CD"), String).Trim                                                     '有効期限コード
        PO_Struct.YUKOKIGEN_NM = CType(PI_dr.Item("YUKOKIGEN_NM"), String).Trim                                                     '有効期限名
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim                                                               '摘要コード
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim                                                             '摘要1
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim                                                             '摘要2
        PO_Struct.TUKA_CD = CType(PI_dr.Item("TUKA_CD"), String).Trim                                                               '通貨コード
        ' The exchange rate is kept as Decimal, not floating point, so foreign-currency amounts
        ' derived from it later keep exact decimal digits.
        PO_Struct.RATE = CType(PI_dr.Item("RATE"), Decimal)                                                                         '為替レート
        PO_Struct.SHIP_VIA = CType(PI_dr.Item("SHIP_VIA"), String).Trim                                                             '船便
        PO_Struct.VESSEL_NAME_TITLE = CType(PI_dr.Item("VESSEL_NAME_TITLE"), String).Trim                                           '船名タイトル
        PO_Struct.VESSEL_NAME = CType(PI_dr.Item("VESSEL_NAME"), String).Trim                                                       '船名
        PO_Struct.MEMO = CType(PI_dr.Item("MEMO"), String).Trim                                                                     'メモ
        PO_Struct.DEN_FL = CType(PI_dr.Item("DEN_FL"), Integer)                                                                     '伝票フラグ
        PO_Struct.LOG_FL = CType(PI_dr.Item("LOG_FL"), FKDef.genmLogKbn)                                                            '処理区分
        PO_Struct.MNT_PG_ID = CType(PI_dr.Item("MNT_PG_ID"), String).Trim                                                           '処理プログラムID
        PO_Struct.MNT_PC_NM = CType(PI_dr.Item("MNT_PC_NM"), String).Trim                                                           '処理コンピュータ名
        ' The timestamp is converted to a string, not kept as a date. The InvariantInfo format
        ' makes the separators literal slashes and colons on every machine regardless of regional
        ' settings. The text keeps milliseconds, written with a colon before the three fractional
        ' digits, so two saves within the same second still produce different text.
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)                                                     '処理年月日
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim                                                                 '入力者
        PO_Struct.INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim                                                           '入力者略称
        ' The counter is copied unchanged from the row, so the record carries the exact value that
        ' was read.
        PO_Struct.CNTER = CType(PI_dr.Item("CNTER"), Integer)                                                                       '更新カウンター

        ' None of these totals come from the row; they are set to zero here. A header reused for
        ' another record therefore never carries sums from the previous one, and any later summing
        ' starts from a clean base.
        PO_Struct.ZEIOFF_Sum = 0                                                                                                    '計上額（税抜）
        PO_Struct.ZEI_Sum = 0                                                                                                       '消費税額
        PO_Struct.IKKATUZEI_Sum = 0                                                                                                 '一括税額
        PO_Struct.ZEI_Denpyo = 0                                                                                                    '伝票税額
        PO_Struct.KIN_Sum = 0                                                                                                       '金額（税込計）
        PO_Struct.GENKA_Sum = 0                                                                                                     '原価
        PO_Struct.NEBIKI_Sum = 0                                                                                                    '値引
        PO_Struct.ArariGak = 0                                                                                                      '粗利額
        ' The margin rate is reset along with the amounts, so until the totals are recomputed a
        ' zero here means "not yet calculated", not an actual zero margin.
        PO_Struct.ArariRit = 0                                                                                                      '粗利率
        PO_Struct.GokeiKin = 0                                                                                                      '伝票金額
        PO_Struct.Gaika_Sum = 0                                                                                                     '外貨計

        ' A new list replaces whatever list the field referred to before, so detail lines from an
        ' earlier record are not shared with this one. The Clear call that follows leaves the new
        ' list empty.
        PO_Struct.Bd = New List(Of typBd)
        PO_Struct.Bd.Clear()
    End Sub
    ''' <summary>
    ''' Fills one detail line from a row using the same conversions and failure rules as the header
    ''' routine. It does not touch the header's totals or add the line to the header's list; the
    ''' caller must do both if they are needed.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As typBd)
        ' The line number is copied unchanged from the row, so the order of detail lines depends
        ' on how the caller adds them.
        PO_Struct.LINE_NO = CType(PI_dr.Item("LINE_NO"), Integer)                                                                   '行番号
        PO_Struct.LOSS_FL = CType(PI_dr.Item("LOSS_FL"), FKDef.genmMitLossFl)                                                       '失注フラグ
        PO_Struct.DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim                                                             '伝区コード
        PO_Struct.DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim                                                             '伝区略名
        PO_Struct.JYU_SUMI_FL = CType(PI_dr.Item("JYU_SUMI_FL"), FKDef.genmJyuSumiFl)                                               '受注済フラグ
        PO_Struct.HIN_CD = CType(PI_dr.Item("HIN_CD"), String).Trim                                                                 '品名コード
        ' Unlike most code and name columns, the item name, specification, input flags, weight
        ' unit name and both remarks are converted without Trim. Any leading or trailing spaces
        ' stored in these columns are kept exactly as read.
        PO_Struct.HIN_NM1 = CType(PI_dr.Item("HIN_NM1"), String)                                                                    '品名名称１
        PO_Struct.KIKAKU = CType(PI_dr.Item("KIKAKU"), String)                                                                      '規格
        PO_Struct.HIN_SYU_CD = CType(PI_dr.Item("HIN_SYU_CD"), String).Trim                                                         '品種コード
        PO_Struct.HIN_SYU_RM = CType(PI_dr.Item("HIN_SYU_RM"), String).Trim                                                         '品種略名
        PO_Struct.G_TANKA_FL = CType(PI_dr.Item("G_TANKA_FL"), String)                                                              '原単価入力フラグ
        PO_Struct.TANKA_FL = CType(PI_dr.Item("TANKA_FL"), String)                                                                  '単価入力フラグ
        ' The quantity, weight, price and amount columns are all read as Decimal. Comparisons and
        ' arithmetic on them later are therefore exact, with no binary rounding; for example, 0.1
        ' plus 0.2 equals 0.3.
        PO_Struct.IRI_SUR = CType(PI_dr.Item("IRI_SUR"), Decimal)                                                                   '入数
        PO_Struct.CASE_SUR = CType(PI_dr.Item("CASE_SUR"), Decimal)                                                                 'ケース数
        PO_Struct.JUR_TANI_NM = CType(PI_dr.Item("JUR_TANI_NM"), String)                                                            '重量単位名
        PO_Struct.SUR = CType(PI_dr.Item("SUR"), Decimal)                                                                           '数量
        PO_Struct.TANI_NM = CType(PI_dr.Item("TANI_NM"), String).Trim                                                               '単位名
        PO_Struct.JUR = CType(PI_dr.Item("JUR"), Decimal)                                                                           '重量
        PO_Struct.TANKA = CType(PI_dr.Item("TANKA"), Decimal)                                                                       '単価（税抜）
        ' The amount is read as stored. It is not recomputed from quantity times unit price here,
        ' so a row whose stored amount differs from that product keeps the stored amount.
        PO_Struct.KIN = CType(PI_dr.Item("KIN"), Decimal)                                                                           '金額（税込）
        PO_Struct.GENTANKA = CType(PI_dr.Item("GENTANKA"), Decimal)                                                                 '原単価
        PO_Struct.GEN_ZEIOFF = CType(PI_dr.Item("GEN_ZEIOFF"), Decimal)                                                             '原価金額（税抜）
        PO_Struct.GAI_TANKA = CType(PI_dr.Item("GAI_TANKA"), Decimal)                                                               '外貨単価
        PO_Struct.GAI_KIN = CType(PI_dr.Item("GAI_KIN"), Decimal)                                                                   '外貨金額
        PO_Struct.SOUKO_CD = CType(PI_dr.Item("SOUKO_CD"), String).Trim                                                             '倉庫コード
        PO_Struct.SOUKO_RM = CType(PI_dr.Item("SOUKO_RM"), String).Trim                                                             '倉庫略名
        PO_Struct.SIRSK_CD = CType(PI_dr.Item("SIRSK_CD"), String).Trim                                                             '仕入先コード
        PO_Struct.SIRSK_RM = CType(PI_dr.Item("SIRSK_RM"), String).Trim                                                             '仕入先略名
        PO_Struct.BIKOU = CType(PI_dr.Item("BIKOU"), String)                                                                        '備考１
        PO_Struct.BIKOU2 = CType(PI_dr.Item("BIKOU2"), String)                                                                      '備考２
        PO_Struct.KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim                                                             '課税区分コード
        PO_Struct.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim                                                             '課税区分略名
        ' The check marker is read as a plain Integer, not an enum, so any stored number is
        ' accepted as it is.
        PO_Struct.CHECK_MK = CType(PI_dr.Item("CHECK_MK"), Integer)                                                                 'チェック区分
        ' The tax-exclusive amount, tax and lump-sum tax are taken from the row as stored. They
        ' are separate from the header totals, which SetToStructHd resets to zero.
        PO_Struct.ZEIOFF = CType(PI_dr.Item("ZEIOFF"), Decimal)                                                                     '税抜額
        PO_Struct.ZEI = CType(PI_dr.Item("ZEI"), Decimal)                                                                           '消費税額
        PO_Struct.IKKATUZEI = CType(PI_dr.Item("IKKATUZEI"), Decimal)                                                               '一括税額
    End Sub
#End Region
#End Region

#End Region
End Class
