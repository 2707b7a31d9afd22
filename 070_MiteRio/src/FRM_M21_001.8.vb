' Builds an Excel export of one master table for this form. CreateKoumokuList fills a caller-owned
' column list: first the code and name columns for the chosen target, then four common audit
' columns. MakeExcel_Direct picks the master to read from the form field m_curTaisyo, not from
' that list, and fills a DataSet. It then writes a header row from the list and one sheet row per
' fetched row, saves the file and hands its path to COM08_OpenFile. Each list entry's SqlColNm is
' looked up by name in the fetched table, so the list should be built for the same target as
' m_curTaisyo. The Dispose override releases the designer's components.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.EditorDataSources
Imports GrapeCity.Win.EditorDataSources.DbImplementation

Imports GMDef
Imports MstDef

Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナで必要です。

#Region "変数の定義"

#End Region

    ''' ******************************************************************************
    '''　<summary>出力リストを作成 </summary>
    '''　<param name="PI_Taisyo">  (INPUT) 対象 </param>
    '''　<param name="PO_KoumokuList">  (REF) 項目リスト </param>
    '''　<remarks>QUIPSのExcel出力用</remarks>
    ''' ******************************************************************************
    Private Sub CreateKoumokuList(ByVal PI_Taisyo As enmTaisyo,
                                  ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))
        ' One working entry is reused for every column. Initialize is called before each column is
        ' filled, so no value from the previous column leaks into the next one.
        Dim udt As New gtypMstListKoumoku

        ' The list is rebuilt from empty on every call, so calling this twice never doubles the
        ' columns. The caller must pass an existing list, because Clear is called on it directly.
        PO_KoumokuList.Clear()

        '-----------------------------------------------------------
        'コード・名称を追加
        With PO_KoumokuList
            ' The order of the Add calls below is the left-to-right column order of the sheet.
            ' Every case adds a code column first, then its name column or columns. Tekiyou and
            ' Bikou each add two text columns after the code, so they get three columns in all. A
            ' value that matches no case gets only the four common columns appended after the
            ' Select.
            Select Case PI_Taisyo
                ' All five customer-category levels use the same SQL column names and differ only
                ' in the Japanese header. The level is chosen in MakeExcel_Direct by the number
                ' passed to GetTokskBnr, not by the column name. The supplier and item categories
                ' below follow the same pattern.
                Case enmTaisyo.TkBnr1                               '得意先分類１
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類１コード"
                    udt.SqlColNm = "TOKSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類１名称"
                    udt.SqlColNm = "TOKSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.TkBnr2                               '得意先分類２
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類２コード"
                    udt.SqlColNm = "TOKSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類２名称"
                    udt.SqlColNm = "TOKSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.TkBnr3                               '得意先分類３
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類３コード"
                    udt.SqlColNm = "TOKSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類３名称"
                    udt.SqlColNm = "TOKSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.TkBnr4                               '得意先分類４
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類４コード"
                    udt.SqlColNm = "TOKSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類４名称"
                    udt.SqlColNm = "TOKSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.TkBnr5                               '得意先分類５
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類５コード"
                    udt.SqlColNm = "TOKSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "得意先分類５名称"
                    udt.SqlColNm = "TOKSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                ' The supplier-category cases mirror the customer ones, with SIRSK_BNR_CD and
                ' SIRSK_BNR_NM. The level number is again supplied only when the data is fetched.
                Case enmTaisyo.SkBnr1                               '仕入先分類１
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類１コード"
                    udt.SqlColNm = "SIRSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類１名称"
                    udt.SqlColNm = "SIRSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.SkBnr2                               '仕入先分類２
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類２コード"
                    udt.SqlColNm = "SIRSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類２名称"
                    udt.SqlColNm = "SIRSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.SkBnr3                               '仕入先分類３
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類３コード"
                    udt.SqlColNm = "SIRSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類３名称"
                    udt.SqlColNm = "SIRSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.SkBnr4                               '仕入先分類４
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類４コード"
                    udt.SqlColNm = "SIRSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類４名称"
                    udt.SqlColNm = "SIRSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.SkBnr5                               '仕入先分類５
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類５コード"
                    udt.SqlColNm = "SIRSK_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "仕入先分類５名称"
                    udt.SqlColNm = "SIRSK_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                ' The item category has six levels, one more than the customer and supplier
                ' categories. This matches the six GetHinBnr calls in MakeExcel_Direct.
                Case enmTaisyo.HnBnr1                               '品分類１
                    udt.Initialize()
                    udt.JpnColNm = "品分類１コード"
                    udt.SqlColNm = "HIN_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "品分類１名称"
                    udt.SqlColNm = "HIN_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.HnBnr2                               '品分類２
                    udt.Initialize()
                    udt.JpnColNm = "品分類２コード"
                    udt.SqlColNm = "HIN_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "品分類２名称"
                    udt.SqlColNm = "HIN_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.HnBnr3                               '品分類３
                    udt.Initialize()
                    udt.JpnColNm = "品分類３コード"
                    udt.SqlColNm = "HIN_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "品分類３名称"
                    udt.SqlColNm = "HIN_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.HnBnr4                               '品分類４
                    udt.Initialize()
                    udt.JpnColNm = "品分類４コード"
                    udt.SqlColNm = "HIN_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "品分類４名称"
                    udt.SqlColNm = "HIN_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.HnBnr5                               '品分類５
                    udt.Initialize()
                    udt.JpnColNm = "品分類５コード"
                    udt.SqlColNm = "HIN_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "品分類５名称"
                    udt.SqlColNm = "HIN_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.HnBnr6                               '品分類６
                    udt.Initialize()
                    udt.JpnColNm = "品分類６コード"
                    udt.SqlColNm = "HIN_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "品分類６名称"
                    udt.SqlColNm = "HIN_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                ' From here on, each target is a single master with no level number. Each uses its
                ' own code and name column names.
                Case enmTaisyo.Tani                                 '単位コード
                    udt.Initialize()
                    udt.JpnColNm = "単位コード"
                    udt.SqlColNm = "TANI_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "単位名称"
                    udt.SqlColNm = "TANI_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.Keisyo                               '敬称コード
                    udt.Initialize()
                    udt.JpnColNm = "敬称コード"
                    udt.SqlColNm = "KEISYO_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "敬称"
                    udt.SqlColNm = "KEISYO_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.Tiku                                 '地区コード
                    udt.Initialize()
                    udt.JpnColNm = "地区コード"
                    udt.SqlColNm = "TIKU_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "地区"
                    udt.SqlColNm = "TIKU_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.SoBnr                                '倉庫分類
                    udt.Initialize()
                    udt.JpnColNm = "倉庫分類コード"
                    udt.SqlColNm = "SOUKO_BNR_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "倉庫分類名称"
                    udt.SqlColNm = "SOUKO_BNR_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                Case enmTaisyo.MitTekiyo                            '見積摘要コード
                    udt.Initialize()
                    udt.JpnColNm = "見積摘要コード"
                    udt.SqlColNm = "MITTEKI_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "見積摘要"
                    udt.SqlColNm = "MITTEKI_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                ' Here the second and third columns come from TEKI_NM1 and TEKI_NM2. The header
                ' for each is the plain label with a trailing digit.
                Case enmTaisyo.Tekiyou                              '摘要コード
                    udt.Initialize()
                    udt.JpnColNm = "摘要コード"
                    udt.SqlColNm = "TEKI_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "摘要１"
                    udt.SqlColNm = "TEKI_NM1"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "摘要２"
                    udt.SqlColNm = "TEKI_NM2"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

                ' The first remark column is BIKOU_NM with no digit, while the second is
                ' BIKOU_NM2. Any change must keep these exact names, because they are looked up by
                ' name in the fetched table.
                Case enmTaisyo.Bikou                                '備考コード
                    udt.Initialize()
                    udt.JpnColNm = "備考コード"
                    udt.SqlColNm = "BIKOU_CD"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "備考1"
                    udt.SqlColNm = "BIKOU_NM"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)
                    udt.Initialize()
                    udt.JpnColNm = "備考2"
                    udt.SqlColNm = "BIKOU_NM2"
                    udt.XlsDataType = defMstListExcelFormat.xlText
                    udt.checked = False
                    .Add(udt)

            End Select

            ' These four audit columns are appended for every target, after the target-specific
            ' ones. The two dates and the update counter are marked xlGeneral, but no FormatStr is
            ' given here. In MakeExcel_Direct, an xlGeneral column with an empty FormatStr is
            ' formatted and written as text, just like an xlText column.
            udt.Initialize()
            udt.JpnColNm = "登録日時"
            udt.SqlColNm = "TRK_YMD"
            udt.XlsDataType = defMstListExcelFormat.xlGeneral
            udt.checked = False
            .Add(udt)
            udt.Initialize()
            udt.JpnColNm = "更新日時"
            udt.SqlColNm = "MNT_YMD"
            udt.XlsDataType = defMstListExcelFormat.xlGeneral
            udt.checked = False
            .Add(udt)
            udt.Initialize()
            ' The operator column is plain text. Its value goes through the same trim and
            ' line-break replacement as the code and name columns.
            udt.JpnColNm = "入力担当者"
            udt.SqlColNm = "INPMAN_RM"
            udt.XlsDataType = defMstListExcelFormat.xlText
            udt.checked = False
            .Add(udt)
            udt.Initialize()
            ' CNTER is the last column added, so it becomes the rightmost column of the sheet.
            udt.JpnColNm = "更新回数"
            udt.SqlColNm = "CNTER"
            udt.XlsDataType = defMstListExcelFormat.xlGeneral
            udt.checked = False
            .Add(udt)
        End With

    End Sub

    ''' ******************************************************************************
    '''　<summary>QUIPSのExcelファイルを作成（実行結果画面データ使用版）</summary>
    '''　<param name="PI_OutList">    (INPUT)     出力リスト</param>
    '''　<param name="PI_FileNm">     (INPUT)     出力ファイル(フルパス)</param>
    '''　<param name="PO_ErrMsg">     (OUTPUT)    エラーメッセージ</param>
    ''' ******************************************************************************
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of gtypMstListKoumoku),
                                      ByRef PI_FileNm As String,
                                      ByRef PO_ErrMsg As String) As Integer
        ' nRet is only set inside the Select below. If m_curTaisyo matches no case, nRet keeps the
        ' Integer default 0 and the checks after the fetch let processing continue.
        Dim nRet As Integer
        Dim dstDataSource As DataSet = Nothing
        Dim RowIdx As Integer
        Dim clsXls As System.IO.FileInfo        'エクセルファイル操作
        Dim clsXlsPkg As OfficeOpenXml.ExcelPackage = Nothing
        Dim clsXlsSheet As OfficeOpenXml.ExcelWorksheet
        Dim strSqlColNm As String
        Dim strJpnColNm As String

        ' -255 is the result for every path except full success. That covers a failed fetch, no
        ' data, and any exception. Only the assignment near the end of the Try replaces it with 0.
        MakeExcel_Direct = -255

        Try
            ' The message is cleared first, so a caller that gets 0 back also sees an empty
            ' message. On failure, the message is filled by the fetch, by the no-data check, or by
            ' the Catch block.
            PO_ErrMsg = ""

            ' The fetch methods fill this DataSet. Only its first table is read afterwards. The
            ' Finally block disposes it on every path.
            dstDataSource = New DataSet

            '得意先分類取得
            Select Case m_curTaisyo
                ' The master is chosen from m_curTaisyo, not from PI_OutList. For category masters
                ' the level is passed as a literal number, for example TkBnr3 calls GetTokskBnr
                ' with 3. Each branch passes the same empty string as the third argument and
                ' routes the fetch's message into PO_ErrMsg.
                Case enmTaisyo.TkBnr1
                    nRet = m_clsTkBnr.GetTokskBnr(1, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.TkBnr2
                    nRet = m_clsTkBnr.GetTokskBnr(2, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.TkBnr3
                    nRet = m_clsTkBnr.GetTokskBnr(3, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.TkBnr4
                    nRet = m_clsTkBnr.GetTokskBnr(4, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.TkBnr5
                    nRet = m_clsTkBnr.GetTokskBnr(5, dstDataSource, "", PO_ErrMsg)

                    '仕入先分類取得
                Case enmTaisyo.SkBnr1
                    nRet = m_clsSkBnr.GetSirskBnr(1, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.SkBnr2
                    nRet = m_clsSkBnr.GetSirskBnr(2, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.SkBnr3
                    nRet = m_clsSkBnr.GetSirskBnr(3, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.SkBnr4
                    nRet = m_clsSkBnr.GetSirskBnr(4, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.SkBnr5
                    nRet = m_clsSkBnr.GetSirskBnr(5, dstDataSource, "", PO_ErrMsg)

                    '品分類取得
                Case enmTaisyo.HnBnr1
                    nRet = m_clsHnBnr.GetHinBnr(1, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.HnBnr2
                    nRet = m_clsHnBnr.GetHinBnr(2, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.HnBnr3
                    nRet = m_clsHnBnr.GetHinBnr(3, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.HnBnr4
                    nRet = m_clsHnBnr.GetHinBnr(4, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.HnBnr5
                    nRet = m_clsHnBnr.GetHinBnr(5, dstDataSource, "", PO_ErrMsg)
                Case enmTaisyo.HnBnr6
                    nRet = m_clsHnBnr.GetHinBnr(6, dstDataSource, "", PO_ErrMsg)

                    '単位マスター取得
                Case enmTaisyo.Tani
                    nRet = m_clsTani.GetTani(dstDataSource, "", PO_ErrMsg)

                    '敬称
                Case enmTaisyo.Keisyo
                    nRet = m_clsKeisyo.GetKeisyo(dstDataSource, "", PO_ErrMsg)

                    '地区
                Case enmTaisyo.Tiku
                    nRet = m_clsTiku.GetTiku(dstDataSource, "", PO_ErrMsg)

                    '倉庫分類
                Case enmTaisyo.SoBnr
                    nRet = m_clsSoBnr.GetSoukoBnr(dstDataSource, "", PO_ErrMsg)

                    '見積摘要
                Case enmTaisyo.MitTekiyo
                    nRet = m_clsMiTeki.GetMitTekiyo(dstDataSource, "", PO_ErrMsg)

                    '摘要
                Case enmTaisyo.Tekiyou
                    nRet = m_clsTekiyou.GetTekiyou(dstDataSource, "", PO_ErrMsg)

                    '備考
                Case enmTaisyo.Bikou
                    nRet = m_clsBikou.GetBikou(dstDataSource, "", PO_ErrMsg)
            End Select

            ' A negative result exits with the fetch's own message and keeps -255. A result of
            ' exactly 15 is treated by this code as "nothing to output": it gets its own message
            ' and also returns -255. Any other value goes on to build the file.
            If nRet < 0 Then
                Exit Try
            ElseIf nRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            'ファイルオープン
            clsXls = New System.IO.FileInfo(PI_FileNm)

            ' An existing file is deleted so the package starts a new, empty workbook instead of
            ' loading the old one. Loading the old one could already contain a sheet named Sheet1,
            ' and adding a second one with that name would fail. A fresh FileInfo is created
            ' because the old object still holds the state from before the delete.
            If clsXls.Exists Then
                clsXls.Delete()
                clsXls = New System.IO.FileInfo(PI_FileNm)
            End If

            ' The package is not written until Save is called. If an exception happens before
            ' then, the Finally block only disposes the package and no new file is left at the
            ' path.
            clsXlsPkg = New OfficeOpenXml.ExcelPackage(clsXls)
            clsXlsSheet = clsXlsPkg.Workbook.Worksheets.Add("Sheet1")

            '-----------------------------------------------------------------------------------
            'ヘッダ項目の設定
            RowIdx = 1                          '行インデックス 
            ' EPPlus cells and columns are 1-based, so list entry mno goes to column mno + 1
            ' (entry 0 is column A). Each column gets the Meiryo UI font. A column gets FormatStr
            ' as its number format only when it is xlGeneral and has a FormatStr. Every other
            ' column gets "@", Excel's text format.
            For mno As Integer = 0 To PI_OutList.Count - 1
                clsXlsSheet.Cells(RowIdx, mno + 1).Value = PI_OutList(mno).JpnColNm
                clsXlsSheet.Column(mno + 1).Style.Font.Name = "Meiryo UI"

                If PI_OutList(mno).XlsDataType = defMstListExcelFormat.xlGeneral Then
                    If PI_OutList(mno).FormatStr <> "" Then
                        clsXlsSheet.Column(mno + 1).Style.Numberformat.Format = PI_OutList(mno).FormatStr
                    Else
                        clsXlsSheet.Column(mno + 1).Style.Numberformat.Format = "@"
                    End If
                Else
                    clsXlsSheet.Column(mno + 1).Style.Numberformat.Format = "@"
                End If
            Next
            ' After the single header row, RowIdx is 2, so the first data row goes to sheet row 2.
            RowIdx += 1                             '行インデックスを更新

            'データ部分の設定
            For rno As Integer = 0 To dstDataSource.Tables(0).Rows.Count - 1        '行
                With dstDataSource.Tables(0).Rows(rno)
                    For mno As Integer = 0 To PI_OutList.Count - 1                  '項目
                        strSqlColNm = PI_OutList(mno).SqlColNm
                        strJpnColNm = PI_OutList(mno).JpnColNm

                        ' Cells are written as numbers only when the column is xlGeneral and has a
                        ' FormatStr, matching the header loop's formatting. The database value is
                        ' converted to Decimal, and a null is written as 0.
                        If PI_OutList(mno).XlsDataType = defMstListExcelFormat.xlGeneral And PI_OutList(mno).FormatStr <> "" Then
                            If Not .IsNull(strSqlColNm) Then
                                clsXlsSheet.Cells(RowIdx, mno + 1).Value = CType(.Item(strSqlColNm), Decimal)
                            Else
                                clsXlsSheet.Cells(RowIdx, mno + 1).Value = 0
                            End If
                        Else
                            ' The text path is used for every other column. A null becomes an
                            ' empty string.
                            If Not .IsNull(strSqlColNm) Then
                                ' The value is converted to a string and trimmed, then each
                                ' carriage-return plus line-feed pair becomes one space, so a cell
                                ' shows on one line. For example, " A" CR LF "B " becomes "A B". A
                                ' lone line feed without a carriage return is left as it is.
                                clsXlsSheet.Cells(RowIdx, mno + 1).Value = Replace(CType(.Item(strSqlColNm), String).Trim, Chr(13) & Chr(10), " ")
                            Else
                                clsXlsSheet.Cells(RowIdx, mno + 1).Value = ""
                            End If
                        End If
                    Next
                End With
                RowIdx += 1                                         '行インデックスを更新
            Next
            ' Column widths are fitted after all data is written, so the widths account for the
            ' data rows as well as the headers. The saved path is then passed to COM08_OpenFile.
            clsXlsSheet.Cells.AutoFitColumns()
            clsXlsPkg.Save()
            COM08_OpenFile(PI_FileNm)
            ' The DataSet is released and set to Nothing here. That way, the Finally block's
            ' Nothing check skips disposing it a second time.
            dstDataSource.Dispose()
            dstDataSource = Nothing

            ' This is the only place the function returns 0. It is reached after the file has been
            ' saved and passed to COM08_OpenFile.
            MakeExcel_Direct = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself. The message therefore
            ' carries the exception text, the declaring type and the method name, separated by
            ' blank lines. The return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' This runs on every path, including the early Exit Try exits after the fetch. A
            ' DataSet already released on the success path was set to Nothing there, so it is
            ' skipped here.
            If Not dstDataSource Is Nothing Then
                dstDataSource.Dispose()
                dstDataSource = Nothing
            End If

            ' The package is disposed whether or not Save ran. It stays Nothing if the failure
            ' happened before it was created.
            If Not clsXlsPkg Is Nothing Then
                clsXlsPkg.Dispose()
                clsXlsPkg = Nothing
            End If
        End Try
    End Function

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only for an explicit dispose (disposing True) and only
        ' if the container was created. The base class is always called, so its own cleanup runs
        ' in either case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
