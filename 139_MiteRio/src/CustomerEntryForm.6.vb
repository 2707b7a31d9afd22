' Builds new rows and per-column help text for the customer master grid on this entry form. The
' column constants bind readable names to enmCol positions, and the DEF_ constants hold the codes
' a new row starts with. SpdAddRow appends one row to spdMaster's active sheet and sets its cell
' styles. It then writes each default code next to the display name that MstDef.GetValListNm looks
' up for it, and finally applies cell locking through SetSpdCellLock. ShowSetumei turns the column
' under focus into a guide sentence in lblSetumei, taking length and range limits from the
' matching single-record editors, so the text follows those controls' MaxLength and
' orgMinValue/orgMaxValue settings.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    '定数定義 
    '列番号（enmCol の列）
    Private Const C_COL_DEL As Integer = enmCol.DelBtn
    ''' <summary>
    ''' This has the same value as C_COL_TokskCd. SpdAddRow uses it as the left edge of the range
    ''' that gets the plain text style, running from here to the sheet's last column.
    ''' </summary>
    Private Const C_COL_START_DATA As Integer = enmCol.Code
    Private Const C_COL_TokskCd As Integer = enmCol.Code
    Private Const C_COL_TOKSK_RN As Integer = enmCol.Name1
    Private Const C_COL_TOKSK_A_RN As Integer = enmCol.Name2
    Private Const C_COL_KEISYO_NM As Integer = enmCol.KeisyoNm
    Private Const C_COL_TOKSK_RN_KJ As Integer = enmCol.ShortName
    Private Const C_COL_KANA As Integer = enmCol.KanaName
    ''' <summary>
    ''' Many settings come as a code column plus a name column. SpdAddRow writes the code and then
    ''' the name looked up from that same code, so the two cells of a pair agree when a row is first
    ''' added.
    ''' </summary>
    Private Const C_COL_GaikokuFl As Integer = enmCol.ForeignFlag
    Private Const C_COL_GaikokuFl_Nm As Integer = enmCol.ForeignFlagName
    Private Const C_COL_TUKA_CD As Integer = enmCol.CurrencyCode
    Private Const C_COL_POST_NO As Integer = enmCol.PostNo
    Private Const C_COL_ADR_1 As Integer = enmCol.Address1
    Private Const C_COL_ADR_2 As Integer = enmCol.Address2
    Private Const C_COL_ADR_3 As Integer = enmCol.Address3
    Private Const C_COL_ADR_4 As Integer = enmCol.Address4
    Private Const C_COL_TELNO As Integer = enmCol.Telno
    Private Const C_COL_FAXNO As Integer = enmCol.FaxNumber
    Private Const C_COL_MAILADDRESS As Integer = enmCol.Mail
    Private Const C_COL_WebURL As Integer = enmCol.Url
    Private Const C_COL_BIKO_1 As Integer = enmCol.Remarks
    Private Const C_COL_BIKO_2 As Integer = enmCol.Remarks2
    Private Const C_COL_BIKO_3 As Integer = enmCol.Remarks3
    Private Const C_COL_TANCYO_CD As Integer = enmCol.SalesStaffCode
    Private Const C_COL_TANCYO_RN_CD As Integer = enmCol.SalesStaffName
    Private Const C_COL_JIG_CD As Integer = enmCol.BusinessCode
    Private Const C_COL_JIG_RN As Integer = enmCol.BusinessName
    Private Const C_COL_SIYO_FL_SKY As Integer = enmCol.ParentFlag
    Private Const C_COL_SIYO_FL_SKY_Nm As Integer = enmCol.ParentFlagName
    Private Const C_COL_SKY_GRP_CD As Integer = enmCol.NyukinGrpKbn
    Private Const C_COL_SIME_YMD_KEISIKI As Integer = enmCol.SimeTypeNm
    Private Const C_COL_SIME_YMD As Integer = enmCol.SimeYmd1
    Private Const C_COL_YSN_JKY_STYMD As Integer = enmCol.Ysn_t_day
    ''' <summary>
    ''' The credit limit, bill site and price rate columns, plus the update count, get the integer
    ''' style in SpdAddRow, and most of them receive numeric Values rather than Text.
    ''' </summary>
    Private Const C_COL_YSN_JKY_GAK As Integer = enmCol.BudgetTargetAmount
    Private Const C_COL_YSN_RNJ_STYMD As Integer = enmCol.Ysn_r_day
    Private Const C_COL_YSN_RNJ_GAK As Integer = enmCol.BudgetResultAmount
    Private Const C_COL_SEKY_PRN_FL As Integer = enmCol.InvoicePrintFlag
    Private Const C_COL_SEKY_PRN_FL_Nm As Integer = enmCol.InvoicePrintFlagName
    Private Const C_COL_TSHBT As Integer = enmCol.TokskSyubetu
    Private Const C_COL_TSHBT_Nm As Integer = enmCol.TokskSyubetuNm
    Private Const C_COL_TESYURYO_TNTKB As Integer = enmCol.TesuuryoFl
    Private Const C_COL_TESYURYO_TNTKB_Nm As Integer = enmCol.TesuuryoFlNm
    Private Const C_COL_TEGATA_SITE As Integer = enmCol.TegataSite
    Private Const C_COL_KZA_KBN_1 As Integer = enmCol.AccountCode
    Private Const C_COL_KZA_KBN_2 As Integer = enmCol.AccountName
    Private Const C_COL_SOSAI_SIR_CD As Integer = enmCol.SousaiSirskCd
    Private Const C_COL_SS_RN_CD As Integer = enmCol.SousaiSirskRm
    Private Const C_COL_IRAININ_NM As Integer = enmCol.IraininNm
    ''' <summary>
    ''' This column holds a Boolean checkbox value: it shares the delete-check style and starts as
    ''' False in a new row.
    ''' </summary>
    Private Const C_COL_FB_HRK_KZA_DATA_SKS_FL As Integer = enmCol.AutoDebitRequired
    Private Const C_COL_JIDO_HIKI_KOZA_SITEI As Integer = enmCol.JidoHikiKozaFl
    Private Const C_COL_JIDO_HIKI_KOZA_SITEI_Nm As Integer = enmCol.AutoDebitAccountFlagName
    Private Const C_COL_JIDO_BANK_CD As Integer = enmCol.JidoBankCd
    Private Const C_COL_JIDO_BANK_NM As Integer = enmCol.JidoBankNm
    Private Const C_COL_JIDO_SITEN_CD As Integer = enmCol.JidoSitenCd
    Private Const C_COL_JIDO_SITEN_NM As Integer = enmCol.JidoSitenNm
    Private Const C_COL_JIDO_KOZA_SYU As Integer = enmCol.JidoKozaSyu
    Private Const C_COL_JIDO_KOZA_SYU_Nm As Integer = enmCol.JidoKozaSyuNm
    Private Const C_COL_JIDO_KOZA_NO As Integer = enmCol.JidoKozaNo
    Private Const C_COL_JIDO_KOZA_MEIGI As Integer = enmCol.JidoMeigi
    Private Const C_COL_TAX_PROC_FL As Integer = enmCol.TaxProcFl
    Private Const C_COL_TAX_PROC_FL_Nm As Integer = enmCol.TaxProcFlNm
    Private Const C_COL_TAX_HSU_FL As Integer = enmCol.TaxRoundingFlag
    Private Const C_COL_TAX_HSU_FL_Nm As Integer = enmCol.TaxRoundingFlagName
    Private Const C_COL_KNG_HSU_FL As Integer = enmCol.ExchangeRoundingFlag
    Private Const C_COL_KNG_HSU_FL_Nm As Integer = enmCol.ExchangeRoundingFlagName
    Private Const C_COL_TKA_SYURUI As Integer = enmCol.TkaSyurui
    Private Const C_COL_TKA_SYURUI_Nm As Integer = enmCol.TkaSyuruiNm
    Private Const C_COL_TKA_KAKE_RATE As Integer = enmCol.TkaKakeRate
    Private Const C_COL_SKY_TANCYO As Integer = enmCol.Gotantou
    Private Const C_COL_NHN_PRN_FL As Integer = enmCol.DeliveryPrintFlag
    Private Const C_COL_NHN_PRN_FL_Nm As Integer = enmCol.DeliveryPrintFlagName
    Private Const C_COL_KAIGAI_PRN_FL_Nm As Integer = enmCol.ForeignReceiptPrintFlagName
    Private Const C_COL_KBNSET1_CD As Integer = enmCol.TokskKbn1
    Private Const C_COL_KBNSET2_CD As Integer = enmCol.TokskKbn2
    Private Const C_COL_KBNSET3_CD As Integer = enmCol.TokskKbn3
    Private Const C_COL_KBNSET4_CD As Integer = enmCol.TokskKbn4
    Private Const C_COL_KBNSET5_CD As Integer = enmCol.TokskKbn5
    Private Const C_COL_TOKBNR1_CD As Integer = enmCol.SpecialBannerCode1
    Private Const C_COL_TOKBNR2_CD As Integer = enmCol.SpecialBannerCode2
    Private Const C_COL_TOKBNR3_CD As Integer = enmCol.SpecialBannerCode3
    Private Const C_COL_TOKBNR4_CD As Integer = enmCol.SpecialBannerCode4
    Private Const C_COL_TOKBNR5_CD As Integer = enmCol.SpecialBannerCode5
    Private Const C_COL_TIKU_CD_1 As Integer = enmCol.RegionCode
    Private Const C_COL_TIKU_CD_2 As Integer = enmCol.RegionName
    Private Const C_COL_UNSOKAI_CD As Integer = enmCol.UnsouCd
    Private Const C_COL_UN_RN_CD As Integer = enmCol.UnsouNm
    Private Const C_COL_SFKM_CD As Integer = enmCol.SoufuCd
    Private Const C_COL_SF_RN_CD As Integer = enmCol.SoufuRm
    Private Const C_COL_YAY_HJ As Integer = enmCol.YayoiSlip
    Private Const C_COL_KJ_TRI_CD As Integer = enmCol.BugyoTorisk
    Private Const C_COL_DAI_DAIJN_HJ_CD As Integer = enmCol.DaijinHjo
    Private Const C_COL_SIYO_FL As Integer = enmCol.UsageType
    Private Const C_COL_SIYO_FL_Nm As Integer = enmCol.UsageTypeName
    Private Const C_COL_SEQ_SIME_YMD As Integer = enmCol.SeiqSimYmd
    Private Const C_COL_SEQ_KAKUTEI_YMD As Integer = enmCol.BillingConfirmDate
    Private Const C_COL_REGIST_DT As Integer = enmCol.RegisterDate
    Private Const C_COL_UPDDATE As Integer = enmCol.MaintenanceDate
    Private Const C_COL_INSTID As Integer = enmCol.Inpman
    ''' <summary>
    ''' New rows start with the text "0" here, under the integer style.
    ''' </summary>
    Private Const C_COL_UPD_KOSIN_KAISU As Integer = enmCol.Cnter

    '追加行の規定値（SpdAddRow の各行のコメントの値）
    Private Const DEF_OK As Integer = 0
    ''' <summary>
    ''' Default codes are strings because they are written to cell Text and passed to GetValListNm
    ''' as list keys. For example, "0" becomes the domestic/foreign code and its name comes from
    ''' m_listGaikokuFl.
    ''' </summary>
    Private Const DEF_TOKSK_D_KBN As String = "0"
    ''' <summary>
    ''' The currency code is written as is; no name column is paired with it in SpdAddRow.
    ''' </summary>
    Private Const DEF_TOKSK_TUKA_CD As String = "JPY"
    Private Const DEF_TOKSK_TSHBT As String = "0"
    Private Const DEF_SIYO_FL_ENABLE As String = "1"
    Private Const DEF_NYUKIN_GRP As String = "0"
    ''' <summary>
    ''' This and the next blank constants are fixed-width runs of spaces (four here, eight for
    ''' DEF_JOBI_STYMD), so the cells start as space-padded text rather than an empty string.
    ''' </summary>
    Private Const DEF_SKYSK_CD As String = "    "
    Private Const DEF_SKYSK_GRP_CD As String = "    "
    Private Const DEF_JOBI_STYMD As String = "        "
    Private Const DEF_TAX_HSU_FL As String = "0"
    Private Const DEF_KNG_HSU_FL As String = "0"
    Private Const DEF_TANKA_SYURUI As String = "0"
    Private Const DEF_NHN_PRN_KBN As String = "1"
    Private Const DEF_SEKY_PRN_KBN As String = "1"
    Private Const DEF_TESYURYO_TNTKB As String = "0"
    Private Const DEF_JIDO_KOZA_SYUBETU As String = "1"
    ''' <summary>
    ''' New rows pass this together with an empty date when building the last-closing cell through
    ''' CreateSeiqSimString.
    ''' </summary>
    Private Const C_FGN_DISPKBN_NONE As Integer = 0      '請求書発行状況なし（CreateSeiqSimString の 1 以外）

    ''' <summary>
    ''' スプレッドに行追加
    ''' </summary>
    ''' <returns></returns>
    Private Function SpdAddRow() As Integer

        ' This collects any text for the warning box shown in Finally. It stays empty on the
        ' normal path, so no box appears then.
        Dim strMSG As String = ""
        ' The return value is preset to -255. Any exit that skips a Return statement (the lock
        ' failure's Exit Function, or the Catch) hands back this value.
        SpdAddRow = -255
        ' This is a work record whose initialized fields later supply the honorific and the tax
        ' settings of the new row.
        Dim typTokskWk As New CLS_M32_Toksk.gtypToksk
        Dim intRow As Integer
        Dim strDefVal As String

        Try

            ' Without add permission the method returns DEF_OK and adds no row, so a zero result
            ' does not prove that a row was added.
            If m_kengenAdd = False Then
                Return DEF_OK
            End If

            With spdMaster.ActiveSheet

                ' The row is appended at the end. With 5 rows (indexes 0 to 4), AddRows inserts at
                ' index 5, RowCount becomes 6, and intRow is 6 - 1 = 5.
                .AddRows(.RowCount, 1)
                intRow = .RowCount - 1

                ' The delete column gets the checkbox-style delete-check style rather than text.
                .Cells(intRow, C_COL_DEL).StyleName = C_STYLENAME_DELCHK '「削除」のセル属性を削除チェックに
                ' This range assignment must come before the single-cell style lines below,
                ' because they override it for particular columns. Reversing the order would reset
                ' them all to plain text.
                .Cells(intRow, C_COL_START_DATA, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT 'すべてのセルの属性を文字入力に
                ' Integer style for the amount and count columns, overriding the text style just
                ' applied.
                .Cells(intRow, C_COL_YSN_JKY_GAK).StyleName = C_STYLENAME_INTEGER '与信常備限度額
                .Cells(intRow, C_COL_YSN_RNJ_GAK).StyleName = C_STYLENAME_INTEGER '与信臨時限度額
                .Cells(intRow, C_COL_TEGATA_SITE).StyleName = C_STYLENAME_INTEGER '手形サイト
                .Cells(intRow, C_COL_TKA_KAKE_RATE).StyleName = C_STYLENAME_INTEGER '単価掛率
                .Cells(intRow, C_COL_UPD_KOSIN_KAISU).StyleName = C_STYLENAME_INTEGER '更新回数
                ' These two codes keep text input but are aligned to the right.
                .Cells(intRow, C_COL_KJ_TRI_CD).StyleName = C_STYLENAME_TEXT_RIGHT '奉行取引先
                .Cells(intRow, C_COL_DAI_DAIJN_HJ_CD).StyleName = C_STYLENAME_TEXT_RIGHT '大蔵大臣補助
                .Cells(intRow, C_COL_FB_HRK_KZA_DATA_SKS_FL).StyleName = C_STYLENAME_DELCHK 'FB振替依頼

                '追加行の初期値設定
                ' 国内/海外区分 規定値：0(国内)
                strDefVal = DEF_TOKSK_D_KBN
                .Cells(intRow, C_COL_GaikokuFl).Text = strDefVal '国内/海外区分コード
                ' GetValListNm maps the code to its display name from the given list. Every
                ' code/name pair below follows this pattern with its own list.
                .Cells(intRow, C_COL_GaikokuFl_Nm).Text = MstDef.GetValListNm(m_listGaikokuFl, strDefVal) '国内/海外区分名

                '通貨 規定値：日本円(JPY)
                .Cells(intRow, C_COL_TUKA_CD).Text = DEF_TOKSK_TUKA_CD

                '事業所 値：事業所(cboItiranJigyou.SelectedItem.Tag)
                .Cells(intRow, C_COL_JIG_CD).Text = CStr(cboItiranJigyou.SelectedItem.Tag)
                ' The office code comes from the selected item's Tag and the name from its Text.
                ' If SelectedItem is Nothing, the previous line throws, and the Catch reports it
                ' with a -255 result.
                .Cells(intRow, C_COL_JIG_RN).Text = cboItiranJigyou.SelectedItem.Text

                '得意先種別 規定値：0(非該当)
                strDefVal = DEF_TOKSK_TSHBT
                .Cells(intRow, C_COL_TSHBT).Text = strDefVal '得意先種別コード
                .Cells(intRow, C_COL_TSHBT_Nm).Text = MstDef.GetValListNm(m_listTokskSyubetu, strDefVal) '得意先種別名

                '使用区分 規定値：1(使用する)
                strDefVal = DEF_SIYO_FL_ENABLE
                ' The billing-side usage flag takes its name from m_listSeqSiyoKbn. The general
                ' usage flag at C_COL_SIYO_FL later gets the same code "1", but its name comes
                ' from m_listSiyoKbn.
                .Cells(intRow, C_COL_SIYO_FL_SKY).Text = strDefVal '使用区分コード
                .Cells(intRow, C_COL_SIYO_FL_SKY_Nm).Text = MstDef.GetValListNm(m_listSeqSiyoKbn, strDefVal) '使用区分名

                '入金グループ 規定値：なし(0)
                .Cells(intRow, 32).Text = DEF_NYUKIN_GRP

                '締日 規定値：月末(99)
                .Cells(intRow, C_COL_SIME_YMD).Text = CStr(99)

                '請求先 規定値：なし"    "
                .Cells(intRow, 45).Text = DEF_SKYSK_CD

                '請求先グループ 規定値：なし"    "
                .Cells(intRow, C_COL_SKY_GRP_CD).Text = DEF_SKYSK_GRP_CD

                '締切形式 規定値："        "
                .Cells(intRow, C_COL_SIME_YMD_KEISIKI).Text = CreateSimeTypeString(intRow)

                '与信常備終了日 規定値："        "
                .Cells(intRow, C_COL_YSN_JKY_STYMD).Text = DEF_JOBI_STYMD

                '与信常備限度額 規定値：0
                .Cells(intRow, C_COL_YSN_JKY_GAK).Value = 0

                '与信臨時終了日 規定値："        "
                .Cells(intRow, C_COL_YSN_RNJ_STYMD).Text = DEF_JOBI_STYMD

                '与信臨時限度額 規定値：0
                .Cells(intRow, C_COL_YSN_RNJ_GAK).Value = 0

                '税処理区分 規定値：処理区分への規定値
                Select Case FK01.gunyZEI_KEISAN
                    ' This maps the system-wide tax calculation setting to a code: DenpyoUti gives
                    ' "2", DenpyoSoto "1", DenMeisaiSoto "3", Nasi "9", and any other value "0".
                    Case FKDef.genmZeiKeisan.DenpyoUti
                        strDefVal = CStr(2)
                    Case FKDef.genmZeiKeisan.DenpyoSoto
                        strDefVal = CStr(1)
                    Case FKDef.genmZeiKeisan.DenMeisaiSoto
                        strDefVal = CStr(3)
                    Case FKDef.genmZeiKeisan.Nasi
                        strDefVal = CStr(9)
                    Case Else
                        strDefVal = CStr(0)
                End Select
                ' These two cells are written again after typTokskWk.Initialize. The last write
                ' wins, so the row ends up showing typTokskWk.TAX_PROC_FL and its name, not the
                ' code chosen by the Select.
                .Cells(intRow, C_COL_TAX_PROC_FL).Text = strDefVal
                .Cells(intRow, C_COL_TAX_PROC_FL_Nm).Text = MstDef.GetValListNm(m_listTaxProcFl, strDefVal)

                '税端数区分 規定値：0(通常)
                strDefVal = DEF_TAX_HSU_FL
                ' Later replaced by typTokskWk.TAX_HSU_FL, in the same way as the tax processing
                ' code.
                .Cells(intRow, C_COL_TAX_HSU_FL).Text = strDefVal
                .Cells(intRow, C_COL_TAX_HSU_FL_Nm).Text = MstDef.GetValListNm(m_listTaxHsuFl, strDefVal)

                '金額端数区分 規定値：0(通常)
                strDefVal = DEF_KNG_HSU_FL
                ' Later replaced by typTokskWk.KNG_HSU_FL, in the same way.
                .Cells(intRow, C_COL_KNG_HSU_FL).Text = strDefVal
                .Cells(intRow, C_COL_KNG_HSU_FL_Nm).Text = MstDef.GetValListNm(m_listKngHsuFl, strDefVal)

                '単価種類 規定値：0(個別)
                strDefVal = DEF_TANKA_SYURUI
                ' Unit price type "0" with its name taken from m_listTkaSyurui; the rate column
                ' below starts at 100.
                .Cells(intRow, C_COL_TKA_SYURUI).Text = strDefVal
                .Cells(intRow, C_COL_TKA_SYURUI_Nm).Text = MstDef.GetValListNm(m_listTkaSyurui, strDefVal)

                '単価掛率 規定値：100
                .Cells(intRow, C_COL_TKA_KAKE_RATE).Value = 100

                '納品書種類 規定値：0(標準)=>1(１）
                strDefVal = DEF_NHN_PRN_KBN
                ' Delivery slip and invoice types both start at code "1", each named from its own
                ' list.
                .Cells(intRow, C_COL_NHN_PRN_FL).Text = strDefVal
                .Cells(intRow, C_COL_NHN_PRN_FL_Nm).Text = MstDef.GetValListNm(m_listNhnPrnFl, strDefVal)

                '請求書種類 規定値：0(非該当)=>1(１）
                strDefVal = DEF_SEKY_PRN_KBN
                .Cells(intRow, C_COL_SEKY_PRN_FL).Text = strDefVal
                .Cells(intRow, C_COL_SEKY_PRN_FL_Nm).Text = MstDef.GetValListNm(m_listSekPrnFl, strDefVal)

                '手数料負担区分 規定値：0(先方)
                strDefVal = DEF_TESYURYO_TNTKB
                ' Fee-bearing code "0", named from m_listTesuuryoFl.
                .Cells(intRow, C_COL_TESYURYO_TNTKB).Text = strDefVal
                .Cells(intRow, C_COL_TESYURYO_TNTKB_Nm).Text = MstDef.GetValListNm(m_listTesuuryoFl, strDefVal)

                '手形サイト 規定値：0
                .Cells(intRow, C_COL_TEGATA_SITE).Value = 0

                '使用区分 規定値：1(使用する)
                strDefVal = DEF_SIYO_FL_ENABLE
                ' Second usage flag column, given the same "1" as the billing-side flag but named
                ' from a different list.
                .Cells(intRow, C_COL_SIYO_FL).Text = strDefVal '使用区分コード
                .Cells(intRow, C_COL_SIYO_FL_Nm).Text = MstDef.GetValListNm(m_listSiyoKbn, strDefVal) '使用区分名

                'FB振替依頼 規定値：false
                .Cells(intRow, C_COL_FB_HRK_KZA_DATA_SKS_FL).Value = False

                '引落口座指定 規定値：振込先口座コード
                strDefVal = "1"
                ' Value receives the string "1" directly, and the name cell is looked up from that
                ' same code.
                .Cells(intRow, C_COL_JIDO_HIKI_KOZA_SITEI).Value = strDefVal '引落口座指定
                .Cells(intRow, C_COL_JIDO_HIKI_KOZA_SITEI_Nm).Text = MstDef.GetValListNm(m_listJidoHikiKozaFl, strDefVal) '引落口座指定名

                '引落口座種別 規定値：1(普通)
                strDefVal = DEF_JIDO_KOZA_SYUBETU
                ' The account type code is written through Value as a string, and its name comes
                ' from m_listJidoKozaSyu.
                .Cells(intRow, C_COL_JIDO_KOZA_SYU).Value = strDefVal '引落口座種別コード
                .Cells(intRow, C_COL_JIDO_KOZA_SYU_Nm).Text = MstDef.GetValListNm(m_listJidoKozaSyu, strDefVal) '引落口座種別

                '最終請求締切日/最終請求確定日 規定値：なし
                .Cells(intRow, C_COL_SEQ_SIME_YMD).Text = CreateSeiqSimString("", C_FGN_DISPKBN_NONE)
                ' The confirmation date cell is built from an empty date string.
                .Cells(intRow, C_COL_SEQ_KAKUTEI_YMD).Text = CreateSeiqKakuteiString("")


                '更新回数 規定値：0
                .Cells(intRow, C_COL_UPD_KOSIN_KAISU).Text = "0"

                '得意先区分は得意先コード順のデフォルト値として取得
                typTokskWk.Initialize(True)

                ' Initialize(True) fills the work record. Its honorific and the three tax fields
                ' below become the row's final values.
                .Cells(intRow, C_COL_KEISYO_NM).Text = typTokskWk.KEISYO_NM '敬称

                '税処理区分
                .Cells(intRow, C_COL_TAX_PROC_FL).Text = CStr(typTokskWk.TAX_PROC_FL)
                ' The field itself is passed to GetValListNm, while the code cell uses CStr of it.
                .Cells(intRow, C_COL_TAX_PROC_FL_Nm).Text = MstDef.GetValListNm(m_listTaxProcFl, typTokskWk.TAX_PROC_FL)

                '税端数区分
                .Cells(intRow, C_COL_TAX_HSU_FL).Text = CStr(typTokskWk.TAX_HSU_FL)
                ' Overwrites the DEF_TAX_HSU_FL value written earlier.
                .Cells(intRow, C_COL_TAX_HSU_FL_Nm).Text = MstDef.GetValListNm(m_listTaxHsuFl, typTokskWk.TAX_HSU_FL)

                '金額端数区分
                .Cells(intRow, C_COL_KNG_HSU_FL).Text = CStr(typTokskWk.KNG_HSU_FL)
                ' Overwrites the DEF_KNG_HSU_FL value written earlier.
                .Cells(intRow, C_COL_KNG_HSU_FL_Nm).Text = MstDef.GetValListNm(m_listKngHsuFl, typTokskWk.KNG_HSU_FL)


                '行のセルロック設定
                If SetSpdCellLock(intRow, intRow, strMSG) < 0 Then
                    ' A negative lock result leaves through Exit Function, so the caller gets
                    ' -255. Finally still runs and shows strMSG if it is non-empty.
                    Exit Function
                End If

            End With
            ' The success path returns 0, and Finally then runs with strMSG normally empty.
            Return DEF_OK

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and SpdAddRow.
            Dim st As New StackTrace() ' メソッドに関する情報
            Dim sf As StackFrame = st.GetFrame(0) ' 0 番目はすなわちコードの先頭から数えて何番目にあたるかを表します
            ' Message layout: the exception text, a blank line, the reflected type name, then the
            ' method name on its own line.
            strMSG = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally

            ' Finally runs on every exit, including the early permission Return, but the warning
            ' box appears only when strMSG holds text.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    ''' <summary>
    ''' 説明欄表示
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' VB Select Case takes the first Case whose value matches PI_Col. A column that matches no
        ' Case falls to Else.
        Select Case PI_Col

            Case C_COL_DEL
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case C_COL_TokskCd
                ' The limit is read from txtCd.MaxLength each time, so changing that control
                ' changes the help text. A MaxLength of 10 shows "10".
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & Me.txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"

            Case C_COL_TOKSK_RN  '名称１
                ' / is floating-point division, so a MaxLength of 40 reads as 20 full-width and 40
                ' half-width characters. & converts the Double to text.
                lblSetumei.Text = "【名称１】必須入力です。全角" & Me.txtNm1.MaxLength / 2 & "文字、半角" & Me.txtNm1.MaxLength & "文字まで指定できます"

            Case C_COL_TOKSK_A_RN  '名称２
                lblSetumei.Text = "【名称２】全角" & Me.txtNm2.MaxLength / 2 & "文字、半角" & Me.txtNm2.MaxLength & "文字まで指定できます"

            Case C_COL_KEISYO_NM   '敬称
                lblSetumei.Text = "【敬称】全角" & Me.txtKeisyoNm.MaxLength / 2 & "文字、半角" & Me.txtKeisyoNm.MaxLength & "文字まで指定できます"

            Case C_COL_TOKSK_RN_KJ   '略名
                lblSetumei.Text = "【略名】必須入力です。全角" & Me.txtRm.MaxLength / 2 & "文字、半角" & Me.txtRm.MaxLength & "文字まで指定できます"

            Case C_COL_GaikokuFl_Nm   '国内/海外
                lblSetumei.Text = "【国内/海外】リストから選択してください"

            Case C_COL_TUKA_CD   '通貨
                lblSetumei.Text = "【通貨】必須入力です。国内得意先の場合は変更できません"

            Case C_COL_ADR_1   '住所１
                lblSetumei.Text = "【住所１】全角" & Me.txtAdr1.MaxLength / 2 & "文字、半角" & Me.txtAdr1.MaxLength & "文字まで指定できます"

            Case C_COL_ADR_2   '住所２
                lblSetumei.Text = "【住所２】全角" & Me.txtAdr2.MaxLength / 2 & "文字、半角" & Me.txtAdr2.MaxLength & "文字まで指定できます"

            Case C_COL_ADR_3   '住所３
                lblSetumei.Text = "【住所３】半角" & Me.txtAdr3.MaxLength & "文字まで指定できます。海外文書のみ出力されます"

            Case C_COL_ADR_4   '住所４
                lblSetumei.Text = "【住所４】半角" & Me.txtAdr4.MaxLength & "文字まで指定できます。海外文書のみ出力されます"

            Case C_COL_KANA   'カナ
                lblSetumei.Text = "【カナ】全角" & Me._kanaTextBox.MaxLength / 2 & "文字、半角" & Me._kanaTextBox.MaxLength & "文字まで指定できます"

            Case C_COL_POST_NO   '郵便番号
                lblSetumei.Text = "【郵便番号】" & Me.txtPostNo.MaxLength & "文字まで指定できます"

            Case C_COL_TELNO   '電話番号
                lblSetumei.Text = "【電話番号】" & Me.txtTelno.MaxLength & "文字まで指定できます"

            Case C_COL_FAXNO   'FAX
                lblSetumei.Text = "【FAX】" & Me.txtFaxno.MaxLength & "文字まで指定できます"

            Case C_COL_MAILADDRESS   'メールアドレス
                lblSetumei.Text = "【メール】" & Me.txtMail.MaxLength & "文字まで指定できます"

            Case C_COL_WebURL   'WebURL
                lblSetumei.Text = "【URL】" & Me.txtUrl.MaxLength & "文字まで指定できます"

            Case C_COL_BIKO_1   '備考1
                lblSetumei.Text = "【備考】全角" & Me.txtBikou.MaxLength / 2 & "文字、半角" & Me.txtBikou.MaxLength & "文字まで指定できます"

            Case C_COL_BIKO_2   '備考2
                lblSetumei.Text = "【備考】全角" & Me.txtBikou2.MaxLength / 2 & "文字、半角" & Me.txtBikou2.MaxLength & "文字まで指定できます"

            Case C_COL_BIKO_3   '備考3
                lblSetumei.Text = "【備考】全角" & Me.txtBikou3.MaxLength / 2 & "文字、半角" & Me.txtBikou3.MaxLength & "文字まで指定できます"

            ' One help text covers all five classification code columns.
            Case C_COL_KBNSET1_CD, C_COL_KBNSET2_CD, C_COL_KBNSET3_CD, C_COL_KBNSET4_CD, C_COL_KBNSET5_CD   '得意先区分コード後
                lblSetumei.Text = "【得意先区分】半角1文字を指定できます。検索に利用します"

            Case C_COL_JIG_RN   '事業所
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"

            ' All five customer classification columns share one help text.
            Case C_COL_TOKBNR1_CD, C_COL_TOKBNR2_CD, C_COL_TOKBNR3_CD, C_COL_TOKBNR4_CD, C_COL_TOKBNR5_CD   '得意先分類１コード後～得意先分類５コード後
                lblSetumei.Text = "【得意先分類】帳票によっては得意先分類ごとに出力・集計されます"

            ' The staff code and name columns share the same text.
            Case C_COL_TANCYO_CD, C_COL_TANCYO_RN_CD   '担当者コード,担当者名略名
                lblSetumei.Text = "【営業担当】必須入力です。得意先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます"

            Case C_COL_TSHBT_Nm   '得意先種別
                lblSetumei.Text = "【得意先種別】リストから選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case C_COL_TIKU_CD_1, C_COL_TIKU_CD_2   '地区コード後
                lblSetumei.Text = "【地区】帳票によっては地区ごとに出力・集計されます"

            ' This compares against the literal 30 rather than a named constant. If an earlier
            ' Case constant also equals 30, that earlier Case is the one taken.
            Case 30  '請求先
                lblSetumei.Text = "【請求先】必須入力です。請求書の宛先や残高（売掛/前受/請求）の集計単位になります。別得意先を請求先にする場合は登録済みの得意先コードを指定してください。"

            ' The literal 31 is subject to the same first-match rule.
            Case 31   '入金グループ
                lblSetumei.Text = "【入金ｸﾞﾙｰﾌﾟ】本社がまとめて入金するなど、本社・支店に同じ値を設定してグループ化すると、合計請求書の発行や入金振替処理ができます。"

            Case C_COL_SIME_YMD_KEISIKI   '締日形式
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case C_COL_YSN_JKY_STYMD   '与信常備終了日
                lblSetumei.Text = "【与信常備終了日】通常の与信管理終了日を入力してください。請求先として使用する得意先のみ設定できます。"

            Case C_COL_YSN_JKY_GAK   '与信常備限度額
                ' {0:N0} adds group separators and drops decimals, so 1000000 shows as "1,000,000"
                ' under the current culture.
                lblSetumei.Text = "【与信常備限度額】入力画面に表示されます。請求先として使用する得意先のみ設定できます。" & String.Format("{0:N0}", txtYsn_t_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_t_gak.orgMaxValue) & "が指定できます"

            Case C_COL_YSN_RNJ_STYMD   '与信臨時終了日
                lblSetumei.Text = "【与信臨時終了日】臨時の与信管理終了日を入力してください。請求先として使用する得意先のみ設定できます。"

            Case C_COL_YSN_RNJ_GAK   '与信臨時限度額
                lblSetumei.Text = "【与信臨時限度額】入力画面に表示されます。請求先として使用する得意先のみ設定できます。" & String.Format("{0:N0}", txtYsn_r_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_r_gak.orgMaxValue) & "が指定できます"

            Case C_COL_TAX_PROC_FL_Nm   '税処理区分
                lblSetumei.Text = "【税処理区分】リストから選択してください。請求時外税を選択した場合は現掛区分に現金は設定できません"

            Case C_COL_TAX_HSU_FL_Nm   '税端数区分
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"

            Case C_COL_KNG_HSU_FL_Nm   '金額端数区分
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"

            Case C_COL_TKA_SYURUI_Nm   '単価種類
                lblSetumei.Text = "【単価種類】売上時に商品に登録されているどの単価を採用するか、リストから選択してください"
                ' The foreign currency note is appended on a new line only when foreign currency
                ' use is set to Ari.
                If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                    lblSetumei.Text &= ControlChars.CrLf & "通貨が外貨の場合は通貨別単価マスタから単価を取得するため単価種類の設定は無視されます"
                End If

            Case C_COL_TKA_KAKE_RATE   '単価掛率
                ' The range is joined without a format string, so the minimum and maximum appear
                ' without group separators.
                lblSetumei.Text = "【単価掛率】採用単価への掛率を設定します。" & txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"

            Case C_COL_SKY_TANCYO   '先方担当者
                lblSetumei.Text = "【先方担当者】全角" & Me.txtGotantou.MaxLength / 2 & "文字、半角" & Me.txtGotantou.MaxLength & "文字まで指定できます"

            Case C_COL_NHN_PRN_FL_Nm   '納品書種類
                lblSetumei.Text = "【納品書種類】リストから選択してください。国内得意先のみ利用します。"

            Case C_COL_SEKY_PRN_FL_Nm   '請求書種類
                lblSetumei.Text = "【請求書種類】リストから選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。国内得意先のみ利用します。"

            Case C_COL_KAIGAI_PRN_FL_Nm   '海外文書(受注)
                lblSetumei.Text = "【海外文書(受注)】リストから選択してください。海外得意先のみ利用します。"

            Case C_COL_UNSOKAI_CD, C_COL_UN_RN_CD   '運送会社コード
                lblSetumei.Text = "【運送会社】売上入力時に初期設定される運送会社です"

            Case C_COL_SFKM_CD, C_COL_SF_RN_CD   '送付元コード
                lblSetumei.Text = "【送付元】売上入力時に初期設定される送付元です"

            Case C_COL_TESYURYO_TNTKB_Nm   '手数料負担区分
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"

            Case C_COL_TEGATA_SITE   '手形サイト
                ' The bill site range is quoted in days, taken from txtTegataSite's limits.
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"

            Case C_COL_KZA_KBN_1, C_COL_KZA_KBN_2   '口座区分コード1～2
                lblSetumei.Text = "【取引口座】指定した口座が入金入力で初期表示されます"

            Case C_COL_SOSAI_SIR_CD, C_COL_SS_RN_CD   '相殺仕入先コード
                lblSetumei.Text = "【相殺仕入先】入金入力で相殺指定時に初期表示される仕入先です。請求先として使用する得意先のみ設定できます。"

            Case C_COL_IRAININ_NM
                ' The transfer requester name limit comes from txtIraininNm.MaxLength, stated as
                ' half-width characters.
                lblSetumei.Text = "【振込依頼人名】FB入金ｲﾝﾎﾟｰﾄで請求先引当に利用します。半角" & txtIraininNm.MaxLength & "文字まで指定できます"

            Case C_COL_FB_HRK_KZA_DATA_SKS_FL   'FB振替依頼
                lblSetumei.Text = "【FB振替依頼】FB振替依頼作成を作成する得意先の場合はチェックをつけます"

            Case C_COL_JIDO_HIKI_KOZA_SITEI, C_COL_JIDO_HIKI_KOZA_SITEI_Nm   '引落口座指定
                lblSetumei.Text = "【引落口座指定】振替依頼（引落）をする口座の指定方法を選択します"

            Case C_COL_JIDO_BANK_CD   '引落銀行ｺｰﾄﾞ
                ' The bank and branch code texts say "specify" a fixed number of digits equal to
                ' MaxLength, while the name fields say "up to".
                lblSetumei.Text = "【引落銀行ｺｰﾄﾞ】振替依頼（引落）をする口座の銀行ｺｰﾄﾞを指定します。半角数字 " & txtJidoBankCd.MaxLength & "文字を指定します"

            Case C_COL_JIDO_BANK_NM   '引落銀行名
                lblSetumei.Text = "【引落銀行名】振替依頼（引落）をする口座の銀行名を指定します。半角英数字ｶﾅ " & txtJidoBankNm.MaxLength & "文字まで指定できます"

            Case C_COL_JIDO_SITEN_CD   '引落支店ｺｰﾄﾞ
                lblSetumei.Text = "【引落支店ｺｰﾄﾞ】振替依頼（引落）をする口座の支店ｺｰﾄﾞを指定します。半角数字 " & txtJidoSitenCd.MaxLength & "文字を指定します"

            Case C_COL_JIDO_SITEN_NM   '引落支店名
                lblSetumei.Text = "【引落支店名】振替依頼（引落）をする口座の支店名を指定します。半角英数字ｶﾅ " & txtJidoSitenNm.MaxLength & "文字まで指定できます"

            Case C_COL_JIDO_KOZA_SYU, C_COL_JIDO_KOZA_SYU_Nm   '引落口座種別
                lblSetumei.Text = "【引落口座種別】振替依頼（引落）をする口座の種別を指定します"

            Case C_COL_JIDO_KOZA_NO   '引落口座番号
                lblSetumei.Text = "【引落口座番号】振替依頼（引落）をする口座の口座番号を指定します。半角数字 " & txtJidoKozaNo.MaxLength & "文字まで指定できます"

            Case C_COL_JIDO_KOZA_MEIGI   '引落口座名義
                lblSetumei.Text = "【引落口座名義】振替依頼（引落）をする口座の名義を指定します。半角英数字ｶﾅ " & txtJidoMeigi.MaxLength & "文字まで指定できます"

            Case C_COL_YAY_HJ   '弥生補助
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case C_COL_KJ_TRI_CD   '奉行取引先
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case C_COL_DAI_DAIJN_HJ_CD   '大蔵大臣補助
                lblSetumei.Text = "【大蔵大臣補助】大蔵大臣行に転記する際の補助科目です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case C_COL_SIYO_FL, C_COL_SIYO_FL_Nm   '使用区分
                ' Both the usage code and name columns show the same explanation.
                lblSetumei.Text = "【使用区分】「売上停止」は見積、受注、売上入力時に検索表示されません。「使用しない」にすると全ての伝票入力時や検索時に表示されません。"

            Case C_COL_SEQ_SIME_YMD   '最終請求締切日
                lblSetumei.Text = "【最終請求締切日】最終請求締切日と請求書発行状況です"

            Case C_COL_SEQ_KAKUTEI_YMD   '最終請求確定日
                lblSetumei.Text = "【最終請求確定日】最終請求確定日です"

            Case C_COL_REGIST_DT   '登録日時
                lblSetumei.Text = "【登録日時】登録日時です"

            Case C_COL_UPDDATE   '更新日時
                lblSetumei.Text = "【更新日時】最終更新日時です"

            Case C_COL_INSTID   '入力担当者
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"

            Case C_COL_UPD_KOSIN_KAISU  '更新回数
                lblSetumei.Text = "【更新回数】更新された回数です"

            ' Clearing the label means a column without help text does not keep the previous
            ' column's text.
            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub


End Class
