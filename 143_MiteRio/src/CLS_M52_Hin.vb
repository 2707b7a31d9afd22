' Reads the product master either into a list of gtypHin records or into a DataSet the caller
' supplies, using the Com01 instance handed to the constructor for all database access. The
' constructor stores that Com01 and resets the search condition m_Joken. Each GetHin overload
' builds the SELECT text with FncMakeSqlRead and runs it through m_Com01.ExecuteAdapter. It then
' returns 0 when rows were read, 15 when ExecuteAdapter reports Inv (no matching data), or -255 on
' any failure, with the reason in PO_ErrMsg. The list overload copies each row field by field
' through SetToStruct and disposes its own DataSet, while the DataSet overload leaves the filled
' table with the caller.
Option Explicit On
Option Strict On


Imports System.Reflection
Imports FarPoint.Win.Spread


Partial Public Class CLS_M52_Hin

#Region "クラス内定数"
    ''' <summary>
    ''' Used as the prefix of the constructor's exception text, so the failing class can be
    ''' identified from the message.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M52_Hin"
#End Region
    ''' <summary>
    ''' Shared by both GetHin overloads for running SQL. The constructor refuses Nothing, so it is
    ''' always set once an instance exists.
    ''' </summary>
    Public m_Com01 As Com01      'COMクラス
    ''' <summary>
    ''' Reset by the constructor before any query can run. Being Public, it can also be changed by
    ''' callers between construction and a GetHin call.
    ''' </summary>
    Public m_Joken As gtypSearch    '検索条件

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)

        ' Throwing here rather than returning means no instance can exist without a database
        ' helper, so GetHin never has to check m_Com01.
        If (PI_Com01) Is Nothing Then
            Throw New System.Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
        ' Puts the search condition into its starting state for every new instance.
        m_Joken.Initialize()

        Return

    End Sub

    ''' <summary>
    '''  商品データを取得する 1件単位で一覧表示する明細データ s.SADT
    ''' </summary>
    ''' <param name="PO_DataList">List(Of gtypHin) データリスト</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHin(ByRef PO_DataList As List(Of gtypHin), ByRef PO_ErrMsg As String) As Integer
        Dim memSqlVw As String
        Dim memDs As DataSet = Nothing             'データセット
        Dim retCOM01 As Com01Def.Com01Err
        Dim memIndx As Integer
        Dim memREc As gtypHin = Nothing
        Dim PI_LikeChk As Boolean = False          'LIKE条件使用 TRUE: 使用 FALSE: 未使用

        ' Starting from -255 means that any exit which does not set a code, including the Catch
        ' path, reports failure.
        GetHin = -255
        Try
            PO_ErrMsg = ""
            ' Checked before Clear, because calling Clear on Nothing would raise an exception
            ' instead of returning the message.
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "商品データを設定するリストがNothingです"
                GetHin = -255
                Exit Function
            End If
            ' Clearing here makes the list hold only this call's rows. On return code 15 or a read
            ' failure it stays empty, while an exception during copying can leave the rows added
            ' before it.
            PO_DataList.Clear()

            '   商品マスタの読み込み
            memSqlVw = ""
            ' The local flag is always False, so the LIKE condition is never requested by this
            ' overload.
            memSqlVw = FncMakeSqlRead(PI_LikeChk)

            memDs = New DataSet
            ' An empty table name is passed, and the rows are afterwards read back positionally as
            ' Tables(0).
            retCOM01 = m_Com01.ExecuteAdapter(memSqlVw, memDs, "")

            ' Negative codes mean the read failed. The function exits without disposing memDs,
            ' leaving that to the Finally block.
            If (retCOM01) < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                GetHin = -255
                Exit Function
            ElseIf (retCOM01 = Com01Def.Com01Err.Inv) Then
                '   該当データ無し
                GetHin = 15
                ' Disposed and set to Nothing before exiting, so the Finally block sees Nothing
                ' and does not dispose it a second time.
                memDs.Dispose()
                memDs = Nothing
                Exit Function
            End If

            ' Rows are copied in table order. For example, with 3 rows the index runs 0, 1, 2 and
            ' three records are appended.
            For memIndx = 0 To memDs.Tables(0).Rows.Count - 1
                ' The same memREc variable is reused for every row. SetToStruct initializes it
                ' first, so no field value carries over from the previous row.
                SetToStruct(memDs.Tables(0).Rows(memIndx), memREc)
                PO_DataList.Add(memREc)

            Next

            'テーブル破棄 
            memDs.Dispose()
            ' Setting Nothing after Dispose tells the Finally block there is nothing left to
            ' release.
            memDs = Nothing

            GetHin = 0

        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is GetHin itself, so the message ends with this
            ' class and method name. The return value stays -255 from the start of the function.
            Dim st As New StackTrace
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                 sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
                 sf.GetMethod.Name

        Finally
            ' The inner Try keeps a failing Dispose from replacing the return code or the message
            ' already set.
            Try
                If (memDs) Is Nothing Then
                Else
                    memDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' DataRowの内容をstructに移送する
    ''' </summary>
    ''' <param name="PI_DataRow"></param>
    ''' <param name="PO_Struct"></param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypHin)
        ' Every column read below must exist in the row's table, or the Item lookup raises an
        ' exception that reaches the caller's Catch.
        Dim memDataRow As DataRow

        ' Resets every field before the copy, so the struct holds only values from this row.
        PO_Struct.Initialize(False)             '初期化

        memDataRow = PI_DataRow
        With PO_Struct
            ' CType on a DBNull value raises InvalidCastException, so each column must come back
            ' with a value. A single null column aborts the whole GetHin call with -255.
            .CD = CType(memDataRow.Item("HIN_CD"), String)              '商品コード
            .KM = CType(memDataRow.Item("HIN_KM"), String)              '商品略名
            .NM1 = CType(memDataRow.Item("HIN_NM"), String)             '商品名称１
            .NM2 = CType(memDataRow.Item("HIN_NM2"), String)            '商品名称２
            .RM = CType(memDataRow.Item("HIN_RM"), String)
            .JIGYOU_CD = CType(memDataRow.Item("JIGYOU_CD"), String)         '事業所コード
            .JIGYOU_RM = CType(memDataRow.Item("JIGYOU_RM"), String)            '事業所名略称
            .SOUKO_CD = CType(memDataRow.Item("SOUKO_CD"), String)            '倉庫コード
            .SOUKO_RM = CType(memDataRow.Item("SOUKO_RM"), String)       '倉庫名略称
            ' The stored number is converted straight to the enum type. A value with no matching
            ' member still converts, without error.
            .LOT_FL = CType(memDataRow.Item("LOT_FL"), FKDef.genmLotFl)            'ﾛｯﾄ対象
            .HIN_BNR_CD1 = CType(memDataRow.Item("HIN_BNR_CD1"), String)     '品名分類ｺｰﾄﾞ1
            .HIN_BNR_NM1 = CType(memDataRow.Item("HIN_BNR_NM1"), String)     '品名分類1名称
            .HIN_BNR_CD2 = CType(memDataRow.Item("HIN_BNR_CD2"), String)     '品名分類ｺｰﾄﾞ2
            .HIN_BNR_NM2 = CType(memDataRow.Item("HIN_BNR_NM2"), String)     '品名分類2名称
            .HIN_BNR_CD3 = CType(memDataRow.Item("HIN_BNR_CD3"), String)     '品名分類ｺｰﾄﾞ3
            .HIN_BNR_NM3 = CType(memDataRow.Item("HIN_BNR_NM3"), String)     '品名分類3名称
            .HIN_BNR_CD4 = CType(memDataRow.Item("HIN_BNR_CD4"), String)     '品名分類ｺｰﾄﾞ4
            .HIN_BNR_NM4 = CType(memDataRow.Item("HIN_BNR_NM4"), String)     '品名分類4名称
            .HIN_BNR_CD5 = CType(memDataRow.Item("HIN_BNR_CD5"), String)     '品名分類ｺｰﾄﾞ5
            .HIN_BNR_NM5 = CType(memDataRow.Item("HIN_BNR_NM5"), String)     '品名分類5名称
            .HIN_BNR_CD6 = CType(memDataRow.Item("HIN_BNR_CD6"), String)     '品名分類ｺｰﾄﾞ6
            .HIN_BNR_NM6 = CType(memDataRow.Item("HIN_BNR_NM6"), String)     '品名分類6名称
            .TUKA_CD = CType(memDataRow.Item("TUKA_CD"), String)            '通貨コード
            .SYOKEIHI_FL = CType(memDataRow.Item("SYOKEIHI_FL"), Integer)
            .BUGYO_KARI_KMK = CType(memDataRow.Item("BUGYO_KARI_KMK"), String)
            .BUGYO_KARI_HJO_FL = CType(memDataRow.Item("BUGYO_KARI_HJO_FL"), Integer)
            .BUGYO_KARI_HJO = CType(memDataRow.Item("BUGYO_KARI_HJO"), String)
            .YAYOI_KARI_KMK = CType(memDataRow.Item("YAYOI_KARI_KMK"), String)
            .YAYOI_KARI_HJO_FL = CType(memDataRow.Item("YAYOI_KARI_HJO_FL"), Integer)
            .YAYOI_KARI_HJO = CType(memDataRow.Item("YAYOI_KARI_HJO"), String)
            .DAIJIN_KARI_KMK = CType(memDataRow.Item("DAIJIN_KARI_KMK"), String)
            .DAIJIN_KARI_HJO_FL = CType(memDataRow.Item("DAIJIN_KARI_HJO_FL"), Integer)
            .DAIJIN_KARI_HJO = CType(memDataRow.Item("DAIJIN_KARI_HJO"), String)
            .ZAIKO_YOUHI = CType(memDataRow.Item("ZAIKO_YOUHI"), FKDef.genmZaikoYouhi)          '在庫要否
            .KAKERITU_YOUHI = CType(memDataRow.Item("KAKERITU_YOUHI"), FKDef.genmKakerituYouhi)    '掛率要否
            .HIN_SYU_CD_HTU = CType(memDataRow.Item("HIN_SYU_CD_HTU"), String)
            .HIN_SYU_RM_HTU = CType(memDataRow.Item("HIN_SYU_RM_HTU"), String)
            .HIN_SYU_CD_SIR = CType(memDataRow.Item("HIN_SYU_CD_SIR"), String)
            .HIN_SYU_RM_SIR = CType(memDataRow.Item("HIN_SYU_RM_SIR"), String)
            .HIN_SYU_CD_JYU = CType(memDataRow.Item("HIN_SYU_CD_JYU"), String)
            .HIN_SYU_RM_JYU = CType(memDataRow.Item("HIN_SYU_RM_JYU"), String)
            .HIN_SYU_CD_URI = CType(memDataRow.Item("HIN_SYU_CD_URI"), String)
            .HIN_SYU_RM_URI = CType(memDataRow.Item("HIN_SYU_RM_URI"), String)
            .HIN_SYU_CD_NSK = CType(memDataRow.Item("HIN_SYU_CD_NSK"), String)
            .HIN_SYU_RM_NSK = CType(memDataRow.Item("HIN_SYU_RM_NSK"), String)
            .HIN_SYU_CD_PRD = CType(memDataRow.Item("HIN_SYU_CD_PRD"), String)
            .HIN_SYU_RM_PRD = CType(memDataRow.Item("HIN_SYU_RM_PRD"), String)
            .KOUSEI_FL = CType(memDataRow.Item("KOUSEI_FL"), FKDef.genmKouseiFl)             '構成品フラグ
            .HIN_KBN1 = CType(memDataRow.Item("HIN_KBN1"), String)          '品区分1
            .HIN_KBN2 = CType(memDataRow.Item("HIN_KBN2"), String)          '品区分2
            .HIN_KBN3 = CType(memDataRow.Item("HIN_KBN3"), String)          '品区分3
            .HIN_KBN4 = CType(memDataRow.Item("HIN_KBN4"), String)          '品区分4
            .HIN_KBN5 = CType(memDataRow.Item("HIN_KBN5"), String)      '品区分5
            .KAZEI_URICD = CType(memDataRow.Item("KAZEI_URICD"), String)      '課税売上区分コード
            .KAZEI_URIRM = CType(memDataRow.Item("KAZEI_URIRM"), String)       '課税売上区分名称
            .KAZEI_SIRCD = CType(memDataRow.Item("KAZEI_SIRCD"), String)      '課税仕入区分コード
            .KAZEI_SIRRM = CType(memDataRow.Item("KAZEI_SIRRM"), String)       '課税仕入区分名称
            .TANA_HOU = CType(memDataRow.Item("TANA_HOU"), FKDef.genmTanaHou)          '棚卸法
            .GENKA_HOU = CType(memDataRow.Item("GENKA_HOU"), FKDef.genmGenkaHou)        '原価法
            ' Price columns are taken as Decimal, so any numeric column type the database returns
            ' converts without the rounding of floating point.
            .HGEN_TNK_NUKI = CType(memDataRow.Item("HGEN_TNK_NUKI"), Decimal)     '税抜
            .HGEN_JUR_TNK_NUKI = CType(memDataRow.Item("HGEN_JUR_TNK_NUKI"), Decimal)  '税抜
            .HSIR_TNK_NUKI = CType(memDataRow.Item("HSIR_TNK_NUKI"), Decimal)          '税抜
            .HSIR_TNK_KOMI = CType(memDataRow.Item("HSIR_TNK_KOMI"), Decimal)        '税込
            .HSIR_JUR_TNK_NUKI = CType(memDataRow.Item("HSIR_JUR_TNK_NUKI"), Decimal)          '税抜
            .HSIR_JUR_TNK_KOMI = CType(memDataRow.Item("HSIR_JUR_TNK_KOMI"), Decimal)        '税込
            .ZAIKO_TNK_NUKI = CType(memDataRow.Item("ZAIKO_TNK_NUKI"), Decimal)     '在庫単価 税抜
            .ZAIKO_TNK_KOMI = CType(memDataRow.Item("ZAIKO_TNK_KOMI"), Decimal)     '在庫単価 税込
            .ZAIKO_CASE_TNK_NUKI = CType(memDataRow.Item("ZAIKO_CASE_TNK_NUKI"), Decimal) '在庫ケース単価 税抜
            .ZAIKO_CASE_TNK_KOMI = CType(memDataRow.Item("ZAIKO_CASE_TNK_KOMI"), Decimal) '在庫ケース単価 税込
            .ZAIKO_JUR_TNK_NUKI = CType(memDataRow.Item("ZAIKO_JUR_TNK_NUKI"), Decimal) '在庫重量単価 税抜
            .ZAIKO_JUR_TNK_KOMI = CType(memDataRow.Item("ZAIKO_JUR_TNK_KOMI"), Decimal) '在庫重量単価 税込
            .HURI_TNK_NUKI = CType(memDataRow.Item("HURI_TNK_NUKI"), Decimal)     '振替単価 税抜
            .HURI_TNK_KOMI = CType(memDataRow.Item("HURI_TNK_KOMI"), Decimal)       '振替単価 税込
            .HURI_CASE_TNK_NUKI = CType(memDataRow.Item("HURI_CASE_TNK_NUKI"), Decimal)  '振替ケース単価 税抜
            .HURI_CASE_TNK_KOMI = CType(memDataRow.Item("HURI_CASE_TNK_KOMI"), Decimal) '振替ケース単価 税込
            .HURI_JUR_TNK_NUKI = CType(memDataRow.Item("HURI_JUR_TNK_NUKI"), Decimal) '振替重量単価 税抜
            .HURI_JUR_TNK_KOMI = CType(memDataRow.Item("HURI_JUR_TNK_KOMI"), Decimal)  '振替重量単価 税込
            .URI_TNK1_NUKI = CType(memDataRow.Item("URI_TNK1_NUKI"), Decimal)                 '売上単価1 税抜
            .URI_TNK1_KOMI = CType(memDataRow.Item("URI_TNK1_KOMI"), Decimal)   '売上単価1 税込
            .URI_TNK2_NUKI = CType(memDataRow.Item("URI_TNK2_NUKI"), Decimal)            '売上単価2 税抜
            .URI_TNK2_KOMI = CType(memDataRow.Item("URI_TNK2_KOMI"), Decimal) '売上単価2 税込
            .URI_TNK3_NUKI = CType(memDataRow.Item("URI_TNK3_NUKI"), Decimal)            '売上単価3 税抜
            .URI_TNK3_KOMI = CType(memDataRow.Item("URI_TNK3_KOMI"), Decimal) '売上単価3 税込
            .URI_TNK4_NUKI = CType(memDataRow.Item("URI_TNK4_NUKI"), Decimal)            '売上単価4 税抜
            .URI_TNK4_KOMI = CType(memDataRow.Item("URI_TNK4_KOMI"), Decimal) '売上単価4 税込
            .URI_CASE_TNK1_NUKI = CType(memDataRow.Item("URI_CASE_TNK1_NUKI"), Decimal)      '売上ケース単価1 税抜
            .URI_CASE_TNK1_KOMI = CType(memDataRow.Item("URI_CASE_TNK1_KOMI"), Decimal)   '売上ケース単価1 税込
            .URI_CASE_TNK2_NUKI = CType(memDataRow.Item("URI_CASE_TNK2_NUKI"), Decimal)      '売上ケース単価2 税抜
            .URI_CASE_TNK2_KOMI = CType(memDataRow.Item("URI_CASE_TNK2_KOMI"), Decimal) '売上ケース単価2 税込
            .URI_CASE_TNK3_NUKI = CType(memDataRow.Item("URI_CASE_TNK3_NUKI"), Decimal)      '売上ケース単価3 税抜
            .URI_CASE_TNK3_KOMI = CType(memDataRow.Item("URI_CASE_TNK3_KOMI"), Decimal)  '売上ケース単価3 税込
            .URI_CASE_TNK4_NUKI = CType(memDataRow.Item("URI_CASE_TNK4_NUKI"), Decimal)       '売上ケース単価4 税抜
            .URI_CASE_TNK4_KOMI = CType(memDataRow.Item("URI_CASE_TNK4_KOMI"), Decimal)       '売上ケース単価4 税込
            .URI_JUR_TNK1_NUKI = CType(memDataRow.Item("URI_JUR_TNK1_NUKI"), Decimal)       '売上重量単価1 税抜
            .URI_JUR_TNK1_KOMI = CType(memDataRow.Item("URI_JUR_TNK1_KOMI"), Decimal)   '売上重量単価1 税込
            .URI_JUR_TNK2_NUKI = CType(memDataRow.Item("URI_JUR_TNK2_NUKI"), Decimal)       '売上重量単価2 税抜
            .URI_JUR_TNK2_KOMI = CType(memDataRow.Item("URI_JUR_TNK2_KOMI"), Decimal)      '売上重量単価2 税込
            .URI_JUR_TNK3_NUKI = CType(memDataRow.Item("URI_JUR_TNK3_NUKI"), Decimal)       '売上重量単価3 税抜
            .URI_JUR_TNK3_KOMI = CType(memDataRow.Item("URI_JUR_TNK3_KOMI"), Decimal)      '売上重量単価3 税込
            .URI_JUR_TNK4_NUKI = CType(memDataRow.Item("URI_JUR_TNK4_NUKI"), Decimal)       '売上重量単価4 税抜
            .URI_JUR_TNK4_KOMI = CType(memDataRow.Item("URI_JUR_TNK4_KOMI"), Decimal)       '売上重量単価4 税込
            .TANI_NM = CType(memDataRow.Item("TANI_NM"), String)             '単位名称
            .TOKSK_CD = CType(memDataRow.Item("TOKSK_CD"), String)            '得意先コード
            .TOKSK_RM = CType(memDataRow.Item("TOKSK_RM"), String)            '得意先名略称
            .SIRSK_CD = CType(memDataRow.Item("SIRSK_CD"), String)             '仕入先コード
            .SIRSK_RM = CType(memDataRow.Item("SIRSK_RM"), String)             '仕入先名略称
            .HATU_LOTTO = CType(memDataRow.Item("HATU_LOTTO"), Decimal)      'ロット発注数量
            ' Converted to Integer. A fractional value would be rounded by CType rather than
            ' rejected.
            .LEAD_TIME = CType(memDataRow.Item("LEAD_TIME"), Integer)             'リードタイム
            .TANKA_FL = CType(memDataRow.Item("TANKA_FL"), String)            '単価フラグ
            .G_TANKA_FL = CType(memDataRow.Item("G_TANKA_FL"), String)
            .ZAI_TANKA_FL = CType(memDataRow.Item("ZAI_TANKA_FL"), String)
            .HIRI_SUR = CType(memDataRow.Item("HIRI_SUR"), Decimal)
            .TANI_JUR = CType(memDataRow.Item("TANI_JUR"), Decimal)      '単位重量
            .JUR_TANI_NM = CType(memDataRow.Item("JUR_TANI_NM"), String)         '重量単位名称
            .CASE_TANI_NM = CType(memDataRow.Item("CASE_TANI_NM"), String)          'ケース単位名称
            .KNG_HSU_FL = CType(memDataRow.Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)      '金額端数フラグ
            .BIKOU = CType(memDataRow.Item("BIKOU"), String)            '備考1
            .BIKOU2 = CType(memDataRow.Item("BIKOU2"), String)            '備考2
            .BIKOU3 = CType(memDataRow.Item("BIKOU3"), String)            '備考3
            .SIYO_KBN = CType(memDataRow.Item("SIYO_KBN"), FKDef.genmSiyoKbn)             '使用区分
            .HINDO = CType(memDataRow.Item("HINDO"), String)            '頻度ｺｰﾄﾞ
            ' Dates become text with the invariant culture, so the slash separator and 24-hour
            ' clock do not depend on the machine's regional settings.
            .TRK_YMD = CType(memDataRow.Item("TRK_YMD"), DateTime). _
                ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CType(memDataRow.Item("MNT_YMD"), DateTime). _
                ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .INPMAN = CType(memDataRow.Item("INPMAN"), String)
            .INPMAN_RM = CType(memDataRow.Item("INPMAN_RM"), String)
            ' CNTER is copied into the record together with the other columns.
            .CNTER = CType(memDataRow.Item("CNTER"), Integer)             '登録カウント用

            ' The column name differs in case from the field name. DataRow lookup by name matches
            ' columns regardless of case when the name is unambiguous.
            .denCount = CType(memDataRow.Item("DenCount"), Integer)
        End With
        ' Only the local alias is released. The row passed in by the caller is not affected.
        memDataRow = Nothing

    End Sub

    ''' <summary>
    '''  商品データを取得する 1件単位で一覧表示する明細データ s.SADT
    ''' </summary>
    ''' <param name="PO_Ds">DataRow データセット</param>
    ''' <param name="PI_TableNm">String テーブル名称</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHin(ByRef PO_Ds As DataSet, _
                            ByRef PI_TableNm As String, _
                            ByRef PO_ErrMsg As String) As Integer
        ' Unlike the list overload, this one hands back the raw table, so the caller works with
        ' DataRow columns rather than gtypHin fields.
        Dim memSqlVw As String
        Dim retCOM01 As Com01Def.Com01Err
        Dim PI_LikeChk As Boolean = False          'LIKE条件使用 TRUE: 使用 FALSE: 未使用

        ' Same convention as the list overload: anything that does not reach the success line
        ' reports -255.
        GetHin = -255
        Try

            PO_ErrMsg = ""

            ' The caller must create the DataSet. This overload only fills it and never creates
            ' one.
            If (PO_Ds Is Nothing) Then
                PO_ErrMsg = "商品データを設定するDataSetがNothingです"
                GetHin = -255
                Exit Function
            End If

            memSqlVw = ""
            ' The SQL is run next by ExecuteAdapter, which fills PO_Ds under the name PI_TableNm
            ' so the caller can find the table by that name.
            memSqlVw = FncMakeSqlRead(PI_LikeChk)
            'データセット作成
            retCOM01 = m_Com01.ExecuteAdapter(memSqlVw, PO_Ds, PI_TableNm)
            ' A negative code is a read failure. Whatever ExecuteAdapter left in PO_Ds stays
            ' there, because the DataSet belongs to the caller.
            If (retCOM01) < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                GetHin = -255
                Exit Function
            ElseIf (retCOM01 = Com01Def.Com01Err.Inv) Then
                '   該当データ無し
                GetHin = 15

                ' No Dispose here or in a Finally block, since disposing would release a DataSet
                ' the caller still owns.
                Exit Function
            End If

            ' Reached only when ExecuteAdapter returned neither a negative code nor Inv.
            GetHin = 0

        Catch ex As Exception

            ' Builds the same message as the list overload, naming this class and GetHin. The
            ' return value stays -255.
            Dim st As New StackTrace
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                 sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
                 sf.GetMethod.Name

        End Try

    End Function
End Class
