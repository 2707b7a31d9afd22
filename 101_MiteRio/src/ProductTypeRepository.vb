' Reads, inserts, updates and deletes rows of the product-type master table M62_HIN_SYU through
' the Com01 instance given to the constructor, and every statement carries the company code from
' FK01.gstrKaiCd. All reads build their SELECT through FncMakeSqlRead, which turns the shared
' search conditions in m_Joken into a WHERE clause. Where records are wanted, SetToStruct maps
' each row into a ProductTypeRecord. Writes either open and commit their own transaction or join
' one the caller runs. Update and delete first lock the row through FncLockMyRec, and delete also
' runs FncDeleteCheck so that a type still in use is refused. The public methods report through an
' integer code and PO_ErrMsg, and they catch exceptions into that message.
Option Strict On
Option Explicit On

Imports System
Imports Microsoft.VisualBasic

''' <summary>
''' An instance keeps one search condition set, m_Joken, from call to call, so the filters set for
''' one read still apply to the next read made on the same instance.
''' </summary>
Public Class ProductTypeRepository

    'クラス名定数
    Private Const C_CLASS_NAME As String = "ProductTypeRepository"

    '------------------------------------------------------------------------------------------------------------------------
    ' 構造体定義
    '------------------------------------------------------------------------------------------------------------------------
    Public Structure ProductTypeRecord
        Public Code As String                    '商品種別コード
        ''' <summary>
        ''' Written to and read from HIN_SYU_BNR as the enum's numeric value, not its name.
        ''' </summary>
        Public Division As FKDef.genmHinSyuBnr               '品種分類区分
        Public Name As String                    '商品種別名
        Public Remarks As String                    '商品種別略名
        ''' <summary>
        ''' Each of the six usage areas pairs an adoption flag with a priority number. Initialize
        ''' sets every flag to SiyoOff and every priority to 255.
        ''' </summary>
        Public OrderUsage As FKDef.genmHinSyuSiyo                 '採用区分（受注）
        Public OrderSortKey As Integer             '優先順位（受注）
        Public SIYO_URI As FKDef.genmHinSyuSiyo                 '採用区分（売上）
        Public JUNJO_URI As Integer             '優先順位（売上）
        Public PurchaseOrderUsage As FKDef.genmHinSyuSiyo                 '採用区分（発注）
        Public JUNJO_HTU As Integer             '優先順位（発注）
        Public PurchaseUsage As FKDef.genmHinSyuSiyo                 '採用区分（仕入）
        Public JUNJO_SIR As Integer             '優先順位（仕入）
        Public StockMovementUsage As FKDef.genmHinSyuSiyo                 '採用区分（入出庫）
        Public JUNJO_NSK As Integer             '優先順位（入出庫）
        Public ProductionUsage As FKDef.genmHinSyuSiyo                 '採用区分（生産）
        Public JUNJO_PRD As Integer             '優先順位（生産）
        ''' <summary>
        ''' Held as text. SetToStruct formats the database value as yyyy/MM/dd HH:mm:ss. FncInsert
        ''' and FncUpdate write the text back as a quoted literal, or use the server time when it is
        ''' empty.
        ''' </summary>
        Public RegisteredDate As String               '登録日時
        Public ModifiedDate As String               '最終更新日時
        Public INPMAN As String                    '最終更新者
        ''' <summary>
        ''' FncUpdate passes this value to FncLockMyRec as the expected counter, so it must be the
        ''' value read with the row for the change check to mean anything.
        ''' </summary>
        Public CNTER As Integer             '更新カウンタ
        '以下は必要な場合に使用する項目
        Public KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Brings every field to its no-data state. SetToStruct and GetOneHinSyu call it before
        ''' filling, so any field the read does not set keeps these values.
        ''' </summary>
        Public Sub Initialize()
            Code = ""
            Division = FKDef.genmHinSyuBnr.Zaiko
            Name = ""
            Remarks = ""
            OrderUsage = FKDef.genmHinSyuSiyo.SiyoOff
            ' 255 is the default priority for all six areas.
            OrderSortKey = 255
            SIYO_URI = FKDef.genmHinSyuSiyo.SiyoOff
            JUNJO_URI = 255
            PurchaseOrderUsage = FKDef.genmHinSyuSiyo.SiyoOff
            JUNJO_HTU = 255
            PurchaseUsage = FKDef.genmHinSyuSiyo.SiyoOff
            JUNJO_SIR = 255
            StockMovementUsage = FKDef.genmHinSyuSiyo.SiyoOff
            JUNJO_NSK = 255
            ProductionUsage = FKDef.genmHinSyuSiyo.SiyoOff
            JUNJO_PRD = 255
            RegisteredDate = ""
            ModifiedDate = ""
            INPMAN = ""
            ' -1 marks a record that was not read from the table. When FncUpdate passes -1 on to
            ' FncLockMyRec, the update-counter comparison is skipped.
            CNTER = -1
            ' None of the SQL in this class reads or writes KousinSiji, so after a read it is
            ' always Skip.
            KousinSiji = MstDef.defKousin.Skip
        End Sub

    End Structure

    ''' <summary>
    ''' Holds the filters that FncMakeSqlRead reads from m_Joken. An empty string, All or -1 in a
    ''' field leaves that filter out, so an initialized value selects every type of the company.
    ''' </summary>
    Public Structure gtypSearch

        Public Code As String                    '商品種別コード
        Public Division As enmFindHinSyuBnr                '品種分類区分
        ''' <summary>
        ''' The registered and modified date bounds are inclusive (&gt;= and &lt;=) and go into the
        ''' SQL as quoted text.
        ''' </summary>
        Public TrkDate1 As String               '登録日時Fromなら
        Public TrkDate2 As String               '登録日時Toなら
        Public MntDate1 As String               '更新日時Fromなら
        Public MntDate2 As String               '更新日時Toなら
        Public Inpman As String                    '最終更新者
        ''' <summary>
        ''' -1 turns off the CNTER filter. Any other value, 0 included, adds an equality test.
        ''' </summary>
        Public Cnter As Integer             '更新カウンタ
        Public Junjo As Integer             '処理順序


        ''' <summary>
        ''' The constructor calls this, so a new repository starts with no filters.
        ''' </summary>
        Public Sub Initialize()
            Code = ""
            Division = enmFindHinSyuBnr.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0
        End Sub
    End Structure
    ''' <summary>
    ''' All (-1) is the only value that leaves out the HIN_SYU_BNR filter. Any other value is
    ''' written as its number inside quotes; for example, Seisan gives HNS.HIN_SYU_BNR = '3'.
    ''' </summary>
    Public Enum enmFindHinSyuBnr
        All = -1                    '全て
        Inventory = 1                   '在庫品
        Hattyu = 2                   '発注品
        Seisan = 3                   '製造品
        Sonota = 9
    End Enum
    '------------------------------------------------------------------------------------------------------------------------
    ' メンバー変数定義
    '------------------------------------------------------------------------------------------------------------------------
    Public DataAccess As Com01           'DatabaseAccessクラスのインスタンス

    ''' <summary>
    ''' Public and kept between calls. FncMakeSqlRead reads it on every read. GetHinSyu with a type
    ''' code and GetOneHinSyu overwrite its Code and leave it set. Nothing in the class resets it
    ''' after the constructor.
    ''' </summary>
    Public m_Joken As gtypSearch
    '------------------------------------------------------------------------------------------------------------------------
    ' プロシージャー
    '------------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Rejecting Nothing here lets every other method use DataAccess without checking it.
        If PI_Com01 Is Nothing Then
            Throw New Exception("ProductTypeRepository初期化エラー  PI_Com01がNothingです")
        End If
        DataAccess = PI_Com01
        m_Joken.Initialize()
    End Sub

#Region "   読込系メソッド"
    '***********************************************************************************************
    ' プロシージャー名: GetHinSyu() As Integer
    ' プロシージャー概略: 商品種別をすべて取得する
    '***********************************************************************************************
    Public Overloads Function GetHinSyu(ByRef PO_DataList As List(Of ProductTypeRecord) _
                              , ByRef PO_ErrMsg As String) As Integer
        ' Fills PO_DataList with every row matching m_Joken, in type-code order. Returns 0 on
        ' success. Returns 15 when ExecuteAdapter reports Inv, with PO_ErrMsg left empty. Returns
        ' -255 on a read error, a Nothing list or an exception, with a message in PO_ErrMsg.
        Dim strSQL As String
        Dim intRtn As Com01Def.Com01Err
        Dim dsHinSyu As DataSet = Nothing
        ' One structure is reused for every row. Because ProductTypeRecord is a Structure, Add
        ' stores a copy, so later rows do not overwrite earlier entries.
        Dim typHinSyu As New ProductTypeRecord
        Dim intRtnCs As Integer = -255

        Try
            '**********初期処理**********
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "商品種別データを設定するリストがNothingです"
                GoTo Err_Renamed
            End If

            ' Cleared before the read, so after a failed read or the 15 case the caller gets an
            ' empty list rather than old entries.
            PO_DataList.Clear()

            '**********データ取得**********
            strSQL = ""
            'SQL文作成
            strSQL = FncMakeSqlRead()

            '読込処理実行
            dsHinSyu = New DataSet
            intRtn = DataAccess.ExecuteAdapter(strSQL, dsHinSyu, "")
            ' A negative result is checked before Inv, so any negative code takes the -255 path.
            If intRtn < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                GoTo Err_Renamed
            End If

            If intRtn = Com01Def.Com01Err.Inv Then
                intRtnCs = 15
                ' Setting the variable to Nothing after Dispose keeps the Finally block from
                ' disposing the DataSet a second time.
                dsHinSyu.Dispose()
                dsHinSyu = Nothing
                GoTo Err_Renamed
            End If

            '取得したデータを商品種別型リストに設定する
            With dsHinSyu.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    SetToStruct(.Rows(i), typHinSyu)
                    PO_DataList.Add(typHinSyu)
                Next
            End With
            '後処理
            dsHinSyu.Dispose()
            dsHinSyu = Nothing

            intRtnCs = 0
            GoTo Exit_Renamed

        Catch ex As Exception
            ' StackFrame(0) is this method itself, so the message ends with this class and method
            ' name.
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Dispose errors are swallowed here so that they cannot replace the result already
            ' held in intRtnCs.
            Try
                If dsHinSyu IsNot Nothing Then
                    dsHinSyu.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

' Both labels mark the same Return. Each GoTo out of the Try runs the Finally block first, so the
' DataSet is disposed on every path.
Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function

    '***********************************************************************************************
    ' プロシージャー名: SetToStruct
    ' プロシージャー概略: DataRowの内容を商品種別の構造体に設定する
    ' 機能説明:
    '           DataRowの内容を構造体に設定し返す
    '           商品種別をすべて取得したりｐ一つ商品種別を取得したりするときに使用
    ' 返り値: 無し
    ' 引数 :  (I)   PI_DataRow            データが入っているデータロウオブジェクト
    '         (O)   PO_Struct             商品種別の構造体(無いようを設定して返す)
    '***********************************************************************************************
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow _
                           , ByRef PO_Struct As ProductTypeRecord)
        ' Initialize runs first, which resets KousinSiji to Skip. That is the one field the row
        ' does not supply; every other field is overwritten from a column.
        PO_Struct.Initialize()
        With PI_DataRow

            ' Columns are read by name with CType, so a NULL value or a missing column throws.
            ' Every caller runs this inside its Try and turns the exception into -255.
            PO_Struct.Code = CType(.Item("HIN_SYU_CD"), String)               '商品種別コード
            PO_Struct.Division = CType(.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)             '品種分類区分（代表品種）
            PO_Struct.Name = CType(.Item("HIN_SYU_NM"), String)               '商品種別名
            PO_Struct.Remarks = CType(.Item("HIN_SYU_RM"), String)               '商品種別略名
            PO_Struct.OrderUsage = CType(.Item("SIYO_JYU"), FKDef.genmHinSyuSiyo)           '採用区分（受注）
            PO_Struct.OrderSortKey = CType(.Item("JUNJO_JYU"), Integer)        '優先順位（受注）
            PO_Struct.SIYO_URI = CType(.Item("SIYO_URI"), FKDef.genmHinSyuSiyo)           '採用区分（売上）
            PO_Struct.JUNJO_URI = CType(.Item("JUNJO_URI"), Integer)        '優先順位（売上）
            PO_Struct.PurchaseOrderUsage = CType(.Item("SIYO_HTU"), FKDef.genmHinSyuSiyo)           '採用区分（発注）
            PO_Struct.JUNJO_HTU = CType(.Item("JUNJO_HTU"), Integer)        '優先順位（発注）
            PO_Struct.PurchaseUsage = CType(.Item("SIYO_SIR"), FKDef.genmHinSyuSiyo)           '採用区分（仕入）
            PO_Struct.JUNJO_SIR = CType(.Item("JUNJO_SIR"), Integer)        '優先順位（仕入）
            PO_Struct.StockMovementUsage = CType(.Item("SIYO_NSK"), FKDef.genmHinSyuSiyo)           '採用区分（入出庫）
            PO_Struct.JUNJO_NSK = CType(.Item("JUNJO_NSK"), Integer)        '優先順位（入出庫）
            PO_Struct.ProductionUsage = CType(.Item("SIYO_PRD"), FKDef.genmHinSyuSiyo)           '採用区分（生産）
            PO_Struct.JUNJO_PRD = CType(.Item("JUNJO_PRD"), Integer)        '優先順位（生産）
            ' Both date columns use the invariant culture, so the text does not depend on the
            ' machine's regional settings. FncInsert and FncUpdate send non-empty text back
            ' through Com06.Com06_ForSql.
            PO_Struct.RegisteredDate = CType(.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)               '登録日時
            PO_Struct.ModifiedDate = CType(.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)               '最終更新日時
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String)               '最終更新者
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)                  '更新カウンタ
        End With

    End Sub

    '***********************************************************************************************
    ' プロシージャー名: GetHinSyu() As Integer
    ' プロシージャー概略: 商品種別をすべて取得する
    '***********************************************************************************************
    Public Overloads Function GetHinSyu(ByRef PO_Ds As DataSet _
                                                 , ByRef PI_TableNm As String _
                                                 , ByRef PO_ErrMsg As String) As Integer

        '**********初期処理**********
        Dim strSql As String
        ' Runs the same m_Joken-filtered SELECT but loads the rows into the caller's DataSet under
        ' PI_TableNm instead of building records. The DataSet stays the caller's and is neither
        ' cleared nor disposed here. Returns 0 on success, 15 on Inv, and -255 otherwise.
        Dim intRtn As Com01Def.Com01Err
        Dim intRtnCs As Integer = -255


        Try
            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "商品種別データを設定するDataSetがNothingです"
                GoTo Err_Renamed
            End If

            '**********データ取得**********
            strSql = ""
            'SQL文作成
            strSql = FncMakeSqlRead()

            '読込処理実行
            intRtn = DataAccess.ExecuteAdapter(strSql, PO_Ds, PI_TableNm)

            If intRtn < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                GoTo Err_Renamed
            End If

            ' Unlike the list overloads, there is no DataSet of this method's own to dispose on
            ' the 15 path.
            If intRtn = Com01Def.Com01Err.Inv Then
                intRtnCs = 15
                GoTo Err_Renamed
            End If

            '処理継続
            intRtnCs = 0

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

Err_Renamed:

        '終了処理

        Return intRtnCs
    End Function

    '***********************************************************************************************
    ' プロシージャー名: FncMakeSqlRead() As String
    ' プロシージャー概略: 商品種別を取得するデータセット連絡用のＳＱＬ文を作成する
    '***********************************************************************************************
    Private Function FncMakeSqlRead() As String
        ' Builds the SELECT from m_Joken at the moment of the call. Each optional condition ends
        ' in " AND ", and the company-code condition, always added last, completes it, so the
        ' WHERE clause is valid whatever subset of filters is set. For example, with Division =
        ' Hattyu and Cnter = 3 the clause is HNS.HIN_SYU_BNR = '2' AND HNS.CNTER = 3 AND
        ' HNS.KAISYA_CD = '...', followed by the ORDER BY.
        Dim strSql As String

        '**********初期処理**********
        strSql = ""


        '**********データ取得**********
        strSql = ""
        strSql = "SELECT "
        strSql &= " HNS.*  "
        strSql &= "FROM "
        strSql &= " M62_HIN_SYU AS HNS "

        '条件が入っていればとSQL文へ追加していく
        With m_Joken
            ' WHERE is added unconditionally because the company condition is always present.
            strSql &= "WHERE "
            '      ※外部キー or 主キー → 等号 (=) または不等否 (<>)
            '      ※外部キー or 主キー以外 → like句（if 文字列項目：自動付加される空白が邪魔くさければ等号×）
            '                               　符号 (=) ＊自動付加される空白が無視される数値（数量）等が対象
            '                               　範囲指定………メソッドが確定するまでは符号(>=,<=)で暫定対処(フェーズ２以降)
            If .Code <> "" Then
                ' Text filters pass through Com06.Com06_ForSql before being quoted. The Division
                ' and Cnter values are concatenated directly.
                strSql &= " HNS.HIN_SYU_CD = '" & Com06.Com06_ForSql(.Code, False) & "' AND "
            End If

            If .Division <> enmFindHinSyuBnr.All Then strSql &= " HNS.HIN_SYU_BNR = '" & .Division & "' AND "

            If .TrkDate1 <> "" Then
                strSql &= " HNS.TRK_YMD >= '" & Com06.Com06_ForSql(.TrkDate1, False) & "' AND "
            End If
            If .TrkDate2 <> "" Then
                strSql &= " HNS.TRK_YMD <= '" & Com06.Com06_ForSql(.TrkDate2, False) & "' AND "
            End If
            If .MntDate1 <> "" Then
                strSql &= " HNS.MNT_YMD >= '" & Com06.Com06_ForSql(.MntDate1, False) & "' AND "
            End If
            If .MntDate2 <> "" Then
                strSql &= " HNS.MNT_YMD <= '" & Com06.Com06_ForSql(.MntDate2, False) & "' AND "
            End If

            If .Inpman <> "" Then
                strSql &= " HNS.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND "
            End If


            '更新カウンター
            If .Cnter <> -1 Then
                strSql &= " HNS.CNTER = " & .Cnter & " AND "
            End If

            ' The only condition with no trailing AND, so it must stay last.
            strSql &= " HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' Rows are always ordered by type code ascending. GetOneHinSyu's first row is
            ' therefore the lowest matching code.
            strSql &= "ORDER BY HNS.HIN_SYU_CD ASC "
        End With
        Return strSql
    End Function


    '***********************************************************************************************
    ' プロシージャー名: GetHinSyu() As Integer
    ' プロシージャー概略: 商品種別をすべて取得する
    '***********************************************************************************************

    Public Overloads Function GetHinSyu(ByRef PI_DenBnrCd As String _
                              , ByRef PI_HinSyuCd As String _
                              , ByRef PO_DataList As List(Of ProductTypeRecord) _
                              , ByRef PO_ErrMsg As String) As Integer

        ' Reads the types matching PI_HinSyuCd by writing it into m_Joken.Code and reusing the
        ' shared SELECT. The other m_Joken filters still apply, and the code stays in m_Joken
        ' after the return. An empty PI_HinSyuCd removes the code filter. Returns 0, 15 on Inv, or
        ' -255, like the list overload.
        Dim strSQL As String
        Dim intRtn As Com01Def.Com01Err
        Dim dsBetu As DataSet = Nothing
        Dim typBetu As New ProductTypeRecord
        Dim intRtnCs As Integer = -255


        Try
            '**********初期処理**********
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "商品種別データを設定するリストがNothingです"
                GoTo Err_Renamed
            End If

            PO_DataList.Clear()

            ' Must be set before FncMakeSqlRead, which reads m_Joken when it is called.
            m_Joken.Code = PI_HinSyuCd

            '**********データ取得**********
            strSQL = ""
            'SQL文作成
            strSQL = FncMakeSqlRead()

            '読込処理実行
            dsBetu = New DataSet
            intRtn = DataAccess.ExecuteAdapter(strSQL, dsBetu, "")
            If intRtn < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                GoTo Err_Renamed
            End If

            If intRtn = Com01Def.Com01Err.Inv Then
                intRtnCs = 15
                dsBetu.Dispose()
                dsBetu = Nothing
                GoTo Err_Renamed
            End If


            '取得したデータを商品種別型リストに設定する
            With dsBetu.Tables(0)
                ' Same per-row copy into the list as in the first overload.
                For i As Integer = 0 To .Rows.Count - 1
                    SetToStruct(.Rows(i), typBetu)
                    PO_DataList.Add(typBetu)
                Next
            End With
            '後処理
            dsBetu.Dispose()
            dsBetu = Nothing

            intRtnCs = 0
            GoTo Exit_Renamed

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If dsBetu IsNot Nothing Then
                    dsBetu.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function
    '***********************************************************************************************
    ' プロシージャー名: GetOneHinSyu
    ' プロシージャー概略: 商品種別を一件取得する
    ' 引数 :  (O)   PO_Data            商品種別
    '         (O)   PO_ErrMsg          エラーメッセージ( 1:データが無しの場合)
    '***********************************************************************************************
    Public Function GetOneHinSyu(PI_DenBnrCd As String _
                                 , PI_HinSyuCd As String _
                                  , ByRef PO_Data As ProductTypeRecord _
                                  , ByRef PO_ErrMsg As String) As Integer
        ' Loads one type into PO_Data by filtering on PI_HinSyuCd through m_Joken.Code and mapping
        ' the first row returned. In the 15 case PO_Data keeps its Initialize values, CNTER -1
        ' included, which a caller can test.
        Dim strSQL As String
        Dim intRtn As Com01Def.Com01Err
        Dim dsHinSyu As DataSet = Nothing
        Dim intRtnCs As Integer = -255

        Try
            PO_ErrMsg = ""
            m_Joken.Code = PI_HinSyuCd

            ' Initialized first so that PO_Data holds defined values on every early exit.
            PO_Data.Initialize()

            '**********データ取得**********
            strSQL = ""
            'SQL文作成
            strSQL = FncMakeSqlRead()


            '読込処理実行

            dsHinSyu = New DataSet
            intRtn = DataAccess.ExecuteAdapter(strSQL, dsHinSyu, "")
            If intRtn < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                GoTo Err_Renamed
            End If

            If intRtn = Com01Def.Com01Err.Inv Then
                intRtnCs = 15
                dsHinSyu.Dispose()
                dsHinSyu = Nothing
                GoTo Err_Renamed
            End If

            '取得したデータを商品種別型に設定する
            With dsHinSyu.Tables(0).Rows(0)
                ' Only Rows(0) is mapped. If PI_HinSyuCd is empty the code filter is off, and this
                ' is the lowest code among the matches.
                SetToStruct(dsHinSyu.Tables(0).Rows(0), PO_Data)
            End With
            '後処理
            dsHinSyu.Dispose()
            dsHinSyu = Nothing

            intRtnCs = 0
            GoTo Exit_Renamed
        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If dsHinSyu IsNot Nothing Then
                    dsHinSyu.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function
#End Region

#Region "   更新系"
    '***********************************************************************************************
    ' プロシージャー名: FncInsert
    ' プロシージャー概略: 一行挿入する
    ' 引数 :  (I)   PI_AddStruct        商品種別データ構造体
    '         (I)   PI_CanCommit        コミットをするかどうか
    '         (O)   PO_ErrMsg           エラーメッセージ
    '***********************************************************************************************
    Public Function FncInsert(ByRef PI_AddStruct As ProductTypeRecord _
                               , ByRef PI_CanCommit As Boolean _
                               , ByRef PO_ErrMsg As String) As Integer
        ' Inserts PI_AddStruct as a new row for the company. Returns 0 on success, -100 when
        ' RunSql reports a primary-key clash, -115 when it reports a lock, and -255 for any other
        ' failure or an exception. With PI_CanCommit True the method owns the transaction. With
        ' False, it neither commits nor rolls back, leaving both to the caller.
        Dim strSQL As String
        Dim intRtn As Com01Def.Com01Err
        ' True only while a transaction opened by this method is open. It decides whether Finally
        ' rolls back.
        Dim blnCmt As Boolean = False
        Dim intReturn As Integer = -255

        Try
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit Then
                intRtn = DataAccess.BeginTrans()
                If intRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Err_Renamed
                End If
                blnCmt = True
            End If


            'データ設定
            strSQL = ""
            strSQL = "INSERT INTO M62_HIN_SYU ("                  '商品種別マスタ
            strSQL &= " KAISYA_CD, "
            strSQL &= " HIN_SYU_CD, "
            strSQL &= " HIN_SYU_BNR, "
            strSQL &= " HIN_SYU_NM, "
            strSQL &= " HIN_SYU_RM, "
            strSQL &= " SIYO_JYU, "
            strSQL &= " JUNJO_JYU, "
            strSQL &= " SIYO_URI, "
            strSQL &= " JUNJO_URI, "
            strSQL &= " SIYO_HTU, "
            strSQL &= " JUNJO_HTU, "
            strSQL &= " SIYO_SIR, "
            strSQL &= " JUNJO_SIR, "
            strSQL &= " SIYO_NSK, "
            strSQL &= " JUNJO_NSK, "
            strSQL &= " SIYO_PRD, "
            strSQL &= " JUNJO_PRD, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN, "
            strSQL &= " CNTER "
            strSQL &= ") VALUES ("
            strSQL &= "'" & FK01.gstrKaiCd & "', "                               '会社コード
            strSQL &= "'" & Com06.Com06_ForSql(PI_AddStruct.Code, False) & "', "                                       '商品種別コード
            ' Division and all flag and priority fields are written as bare numbers. VB's & turns
            ' an enum into its underlying value, so SiyoOff is written as its number.
            strSQL &= "" & PI_AddStruct.Division & ", "                                         '品種分類区分
            strSQL &= "'" & Com06.Com06_ForSql(PI_AddStruct.Name, False) & "', "            '商品種別名
            strSQL &= "'" & Com06.Com06_ForSql(PI_AddStruct.Remarks, False) & "', "            '商品種別略名
            strSQL &= "" & PI_AddStruct.OrderUsage & ", "                                         '採用区分（受注）
            strSQL &= "" & PI_AddStruct.OrderSortKey & ", "                                        '優先順位（受注）
            strSQL &= "" & PI_AddStruct.SIYO_URI & ", "                                         '採用区分（売上）
            strSQL &= "" & PI_AddStruct.JUNJO_URI & ", "                                        '優先順位（売上）
            strSQL &= "" & PI_AddStruct.PurchaseOrderUsage & ", "                                         '採用区分（発注）
            strSQL &= "" & PI_AddStruct.JUNJO_HTU & ", "                                        '優先順位（発注）
            strSQL &= "" & PI_AddStruct.PurchaseUsage & ", "                                         '採用区分（仕入）
            strSQL &= "" & PI_AddStruct.JUNJO_SIR & ", "                                        '優先順位（仕入）
            strSQL &= "" & PI_AddStruct.StockMovementUsage & ", "                                         '採用区分（入出庫）
            strSQL &= "" & PI_AddStruct.JUNJO_NSK & ", "                                        '優先順位（入出庫）
            strSQL &= "" & PI_AddStruct.ProductionUsage & ", "                                         '採用区分（生産）
            strSQL &= "" & PI_AddStruct.JUNJO_PRD & ", "                                        '優先順位（生産）
            ' An empty RegisteredDate or ModifiedDate is replaced by the value of
            ' FK01.gcnnMain.GetSvrTime(False), quoted.
            If PI_AddStruct.RegisteredDate <> "" Then
                strSQL &= "'" & Com06.Com06_ForSql(PI_AddStruct.RegisteredDate, False) & "', "                                     '登録日時
            Else
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            If PI_AddStruct.ModifiedDate <> "" Then
                strSQL &= "'" & Com06.Com06_ForSql(PI_AddStruct.ModifiedDate, False) & "', "                                     '最終更新日時
            Else
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            strSQL &= "'" & Com06.Com06_ForSql(PI_AddStruct.INPMAN, False) & "', "                             '最終更新者
            ' A new row always starts with update counter 0, whatever CNTER the structure holds.
            ' FncUpdate then raises it by one on each update.
            strSQL &= "0 "                                                       '更新カウンター
            strSQL &= ") "

            '追加処理実行
            intRtn = DataAccess.RunSql(strSQL)
            ' The two specific codes are matched before the catch-all Is <> 0, because Select Case
            ' takes the first Case that matches.
            Select Case intRtn
                Case Com01Def.Com01Err.PrKeyErr
                    'キー重複
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_AddStruct.Code & "])"
                    intReturn = -100
                    GoTo Err_Renamed

                Case Com01Def.Com01Err.LockErr
                    'ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_AddStruct.Code & "])"
                    intReturn = -115
                    GoTo Err_Renamed

                Case Is <> 0
                    '失敗
                    PO_ErrMsg = "商品種別マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_AddStruct.Code & "])"
                    ' The generic failure leaves intReturn at -255, which triggers the rollback in
                    ' Finally.
                    GoTo Err_Renamed

                Case 0
                    '処理成功
                    If PI_CanCommit Then
                        DataAccess.Commit()
                        ' Clearing the flag after Commit keeps Finally from rolling back a
                        ' committed transaction.
                        blnCmt = False
                    End If

            End Select

            intReturn = 0
            GoTo Exit_Renamed

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Finally also runs on every GoTo out of the Try. Any exit with a non-zero result
            ' rolls back a transaction this method opened, including an exception, which leaves
            ' the result at -255. If BeginTrans failed, blnCmt is still False and nothing is
            ' rolled back.
            If intReturn <> 0 And PI_CanCommit And blnCmt Then
                DataAccess.RollBack()
                blnCmt = False
            End If
        End Try

Err_Renamed:
Exit_Renamed:
        Return intReturn
    End Function

    '***********************************************************************************************
    ' プロシージャー名: FncUpdate
    ' プロシージャー概略: 一行更新する
    ' 機能説明:
    '           商品種別データの更新を行う
    '           ロック処理もここで行う(他端末更新チェック)
    '           (ロック済みの行に対して呼び出された場合はロック処理はしない)
    ' 引数 :  (I)   PI_UpdStruct        更新したい内容の商品種別データ構造体
    '         (I)   PI_CanCommit        コミットをするかどうか
    '         (O)   PO_ErrMsg           エラーメッセージ
    '***********************************************************************************************
    Public Function FncUpdate(ByRef PI_UpdStruct As ProductTypeRecord _
                               , ByRef PI_CanCommit As Boolean _
                               , ByRef PO_ErrMsg As String) As Integer
        ' Overwrites the editable columns of the row with PI_UpdStruct.Code after locking it. When
        ' PI_UpdStruct.CNTER is not -1, it also checks that the stored counter still matches.
        ' HIN_SYU_CD, KAISYA_CD and TRK_YMD are not changed. Returns 0 on success, or
        ' FncLockMyRec's code: -100 if the counter changed, -150 if the row is gone, -255 if the
        ' lock failed. Returns -115 on a lock error from the UPDATE, and -255 when no single row
        ' was updated or on any other failure.
        Dim strSQL As String
        Dim intReturn As Com01Def.Com01Err
        Dim blnCmt As Boolean = False
        Dim intRecordCount As Integer
        Dim intRtn As Integer
        Dim intRtnCs As Integer = -255

        Try
            PO_ErrMsg = ""
            'トランザクション開始
            If PI_CanCommit Then
                intReturn = DataAccess.BeginTrans()
                If intReturn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Err_Renamed
                End If
                blnCmt = True
            End If

            'ロック中の確認
            intRtn = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            If intRtn <> 0 Then
                intRtnCs = intRtn
                GoTo Err_Renamed
            End If

            '更新処理
            strSQL = ""
            strSQL = "UPDATE M62_HIN_SYU" & " SET "
            strSQL &= " HIN_SYU_BNR = " & PI_UpdStruct.Division & ", "           '品種分類区分
            strSQL &= " HIN_SYU_NM = '" & Com06.Com06_ForSql(PI_UpdStruct.Name, False) & "', "     '商品種別名
            strSQL &= " HIN_SYU_RM = '" & Com06.Com06_ForSql(PI_UpdStruct.Remarks, False) & "', "     '商品種別略名
            strSQL &= " SIYO_JYU = " & PI_UpdStruct.OrderUsage & ", "                 '採用区分（受注）
            strSQL &= " JUNJO_JYU = " & PI_UpdStruct.OrderSortKey & ", "               '優先順位（受注）
            strSQL &= " SIYO_URI = " & PI_UpdStruct.SIYO_URI & ", "                 '採用区分（売上）
            strSQL &= " JUNJO_URI = " & PI_UpdStruct.JUNJO_URI & ", "               '優先順位（売上）
            strSQL &= " SIYO_HTU = " & PI_UpdStruct.PurchaseOrderUsage & ", "                 '採用区分（発注）
            strSQL &= " JUNJO_HTU = " & PI_UpdStruct.JUNJO_HTU & ", "               '優先順位（発注）
            strSQL &= " SIYO_SIR = " & PI_UpdStruct.PurchaseUsage & ", "                 '採用区分（仕入）
            strSQL &= " JUNJO_SIR = " & PI_UpdStruct.JUNJO_SIR & ", "               '優先順位（仕入）
            strSQL &= " SIYO_NSK = " & PI_UpdStruct.StockMovementUsage & ", "                 '採用区分（入出庫）
            strSQL &= " JUNJO_NSK = " & PI_UpdStruct.JUNJO_NSK & ", "               '優先順位（入出庫）
            strSQL &= " SIYO_PRD = " & PI_UpdStruct.ProductionUsage & ", "                 '採用区分（生産）
            strSQL &= " JUNJO_PRD = " & PI_UpdStruct.JUNJO_PRD & ", "               '優先順位（生産）
            If PI_UpdStruct.ModifiedDate <> "" Then
                strSQL &= " MNT_YMD = '" & Com06.Com06_ForSql(PI_UpdStruct.ModifiedDate, False) & "', "             '最終更新日時
            Else
                strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            strSQL &= " INPMAN = '" & Com06.Com06_ForSql(PI_UpdStruct.INPMAN, False) & "', "                   '最終更新者
            ' The counter is raised in SQL, not taken from the structure. The stored value becomes
            ' the old value plus one, e.g. 4 becomes 5, whatever CNTER the caller passed.
            strSQL &= " CNTER = (CNTER + 1) "                                      '更新カウンター
            strSQL &= "WHERE "
            strSQL &= " HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.Code, False) & "' AND "
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' intRecordCount receives the number of rows affected. Only exactly 1 counts as
            ' success.
            intReturn = DataAccess.RunSql(strSQL, intRecordCount)
            Select Case intReturn
                Case Com01Def.Com01Err.LockErr
                    'ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_UpdStruct.Code & "])"
                    intRtnCs = -115
                    GoTo Err_Renamed

                Case 0
                    '処理成功
                    If intRecordCount = 1 Then
                        If PI_CanCommit Then
                            DataAccess.Commit()
                            blnCmt = False
                        End If
                    Else
                        ' Any count other than 1 leaves intRtnCs at -255, so Finally rolls back a
                        ' transaction this method opened.
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_UpdStruct.Code & "])"
                        GoTo Err_Renamed
                    End If

                Case Is <> 0
                    '失敗
                    PO_ErrMsg = "商品種別マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_UpdStruct.Code & "])"
                    GoTo Err_Renamed
            End Select

            intRtnCs = 0
            GoTo Exit_Renamed

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Same rollback rule as FncInsert, keyed on intRtnCs.
            If intRtnCs <> 0 And PI_CanCommit And blnCmt Then
                DataAccess.RollBack()
                blnCmt = False
            End If
        End Try
Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function

    '***********************************************************************************************
    ' プロシージャー名: FncDelete
    ' プロシージャー概略: 一行削除する
    ' 機能説明:
    '           商品種別データの削除を行う
    '           ロック処理もここで行う(他端末更新チェック)
    '           (ロック済みの行に対して呼び出された場合はロック処理はしない)
    ' 引数 :  (I)   PI_Cd            削除すべき商品種別コード
    '         (I)   PI_CanCommit        コミットをするかどうか
    '         (O)   PO_ErrMsg           エラーメッセージ
    '***********************************************************************************************
    Public Function FncDelete(PI_Cd As String _
                               , ByRef PI_CanCommit As Boolean _
                               , ByRef PO_ErrMsg As String) As Integer
        ' Deletes one type, but only after FncDeleteCheck finds no use of it and FncLockMyRec
        ' confirms that the row exists and can be locked. No counter is compared, so a row changed
        ' since the caller read it is still deleted.
        Dim strSQL As String
        Dim intRtn As Com01Def.Com01Err
        Dim blnCmt As Boolean = False
        Dim intChkRtn As Integer
        ' Returns 0 on success, -105 when the type is in use, -150 when already
        ' deleted, -115 on a lock conflict during the DELETE, and -255 otherwise.
        Dim intRtnCs As Integer = -255


        Try
            PO_ErrMsg = ""

            '使用チェック
            intChkRtn = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The usage check runs before the transaction starts. A use in one of the six body
            ' tables or in the product master comes back as 15 and is mapped to -105.
            If intChkRtn < 0 Then
                ' A failed check (-255) returns with the check's own message in PO_ErrMsg.
                GoTo Err_Renamed
            End If
            If intChkRtn = 15 Then
                intRtnCs = -105
                GoTo Err_Renamed
            End If

            'トランザクション開始
            If PI_CanCommit Then
                intRtn = DataAccess.BeginTrans()
                If intRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Err_Renamed
                End If
                blnCmt = True
            End If


            'ロック中の確認
            intChkRtn = FncLockMyRec(PI_Cd, PO_ErrMsg)
            ' With no counter passed, the lock check only confirms the row is present (otherwise
            ' -150) and lockable. Its code is returned unchanged.
            If intChkRtn <> 0 Then
                intRtnCs = intChkRtn
                GoTo Err_Renamed
            End If


            '削除処理
            strSQL = ""
            strSQL = "DELETE FROM M62_HIN_SYU "
            'WHERE
            strSQL &= "WHERE "

            strSQL &= " HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "


            ' RunSql is called without a row count here. The lock check above has already found
            ' the row.
            intRtn = DataAccess.RunSql(strSQL)
            Select Case intRtn
                Case Com01Def.Com01Err.LockErr
                    'ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_Cd & "])"
                    intRtnCs = -115
                    GoTo Err_Renamed

                ' Success falls out of the Select to the commit below.
                Case 0
                    '処理成功
                    '処理継続

                Case Is <> 0
                    '失敗
                    PO_ErrMsg = "商品種別マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_Cd & "])"
                    GoTo Err_Renamed
            End Select

            'ここまで処理できているのであれば確定
            If PI_CanCommit Then
                ' With PI_CanCommit False, the delete stays pending in the caller's transaction.
                DataAccess.Commit()
                blnCmt = False
            End If

            intRtnCs = 0
            GoTo Exit_Renamed

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If intRtnCs <> 0 And PI_CanCommit And blnCmt Then
                DataAccess.RollBack()
                blnCmt = False
            End If

        End Try
Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function

    Public Function FncLockMyRec(PI_Cd As String _
                                  , ByRef PO_ErrMsg As String _
                                  , Optional PI_OldCnter As Integer = -1) As Integer
        ' Reads the row's CNTER with the SQL Server UPDLOCK hint, which holds an update lock on
        ' the row until the enclosing transaction ends. Called outside a transaction, the lock
        ' lasts only for the SELECT. Returns 0 when the row is found and, if PI_OldCnter is not
        ' -1, its counter equals PI_OldCnter. Returns -100 when the counter differs, -150 on Inv,
        ' which the code reports as deleted, and -255 for a lock error, any other error or an
        ' exception.
        Dim strSQL As String
        Dim intReturn As Com01Def.Com01Err
        Dim dsHinSyu As DataSet = Nothing
        Dim intRtnCs As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL = ""
            strSQL = "SELECT CNTER FROM M62_HIN_SYU WITH (UPDLOCK) "      '商品種別マスタ
            strSQL &= "WHERE "
            strSQL &= " HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            dsHinSyu = New DataSet
            intReturn = DataAccess.ExecuteAdapter(strSQL, dsHinSyu, "")
            Select Case intReturn
                Case Com01Def.Com01Err.LockErr
                    'ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_Cd & "])"
                    ' The lock-error case keeps intRtnCs at -255, even though its message says
                    ' another user holds the row.
                    GoTo Err_Renamed

                Case Com01Def.Com01Err.Ok
                    '処理成功
                    If PI_OldCnter <> -1 Then
                        ' Compares only the first row found for this type and company code. For
                        ' example, PI_OldCnter 4 with stored CNTER 4 passes, while stored 5
                        ' returns -100.
                        If CType(dsHinSyu.Tables(0).Rows(0).Item("CNTER"), Integer) = PI_OldCnter Then
                            '処理成功
                            GoTo BreakRetry
                        Else
                            '他の端末により更新されている
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_Cd & "])"
                            intRtnCs = -100
                            GoTo Err_Renamed
                        End If
                    Else
                        '先頭でロックテスト
                        '処理成功
                        GoTo BreakRetry
                    End If


                Case Com01Def.Com01Err.Inv
                    '他端末で削除されている
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_Cd & "])"
                    intRtnCs = -150
                    GoTo Err_Renamed

                Case Else
                    'ほかのエラー
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg &= "(商品種別マスタ" & ChrW(12288) & "商品種別コード[" & PI_Cd & "])"
                    GoTo Err_Renamed
            End Select

' Success exit for both counter branches. The DataSet is disposed and cleared here so Finally has
' nothing left to dispose.
BreakRetry:
            dsHinSyu.Dispose()
            dsHinSyu = Nothing
            intRtnCs = 0
            GoTo Exit_Renamed

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If dsHinSyu IsNot Nothing Then
                    dsHinSyu.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function

    ''' <summary>
    ''' Checks whether a product type is still referenced. Returns 0 when unused, 15 when a
    ''' body table or the product master uses it, and -255 when a query fails. PO_ErrMsg names
    ''' the table that uses it.
    ''' </summary>
    Public Function FncDeleteCheck(PI_DelCd As String _
                                    , ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim intReturn As Com01Def.Com01Err
        Dim dsCheck As DataSet = Nothing
        Dim intCount As Integer
        Dim strTable As String
        Dim strMsg As String
        Dim intRtnCs As Integer = -255

        Try
            PO_ErrMsg = ""

            'トランザクション外でチェックを行う

            strTable = ""
            strMsg = ""
            intCount = 0

            'トランザクション記録系での使用チェック
            Do While intCount <= 5

                ' intCount from 0 to 5 selects the six body tables in turn, each with the display
                ' name used in the message. The loop stops at the first table holding a row with
                ' this type code.
                Select Case intCount
                    Case 0
                        strTable = "D07_JYU_BD"
                        strMsg = "受注ボディ"
                    Case 1
                        strTable = "D12_URI_BD"
                        strMsg = "売上ボディ"
                    Case 2
                        strTable = "D22_HTU_BD"
                        strMsg = "発注ボディ"
                    Case 3
                        strTable = "D32_SIR_BD"
                        strMsg = "仕入ボディ"
                    Case 4
                        strTable = "D42_NYUSYU_BD"
                        strMsg = "入出庫ボディ"
                    Case 5
                        strTable = "D62_PRD_BD"
                        strMsg = "生産ボディ"
                End Select

                strSQL = ""
                strSQL = "SELECT HIN_SYU_CD FROM " & strTable & " WHERE HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' "
                strSQL &= " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "
                '検索処理実行
                dsCheck = New DataSet
                intReturn = DataAccess.ExecuteAdapter(strSQL, dsCheck, "")

                Select Case intReturn
                    ' A 0 result is treated as at least one row found, so the type is in use and
                    ' 15 is returned without checking the remaining tables.
                    Case 0
                        PO_ErrMsg = "この商品種別は" & strMsg & "で使用されているため削除できません(商品種別コード[" & PI_DelCd & "])"
                        intRtnCs = 15
                        GoTo Err_Renamed
                    ' Inv is treated as no use in this table, and the loop moves on to the next
                    ' one.
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = strMsg & "での使用チェックに失敗しました(商品種別コード[" & PI_DelCd & "])"
                        GoTo Err_Renamed
                End Select

                ' Each iteration's DataSet is disposed before the next one is created. The DataSet
                ' from an early exit is disposed in Finally.
                dsCheck.Dispose()
                intCount = intCount + 1
            Loop

            'マスタでの使用チェック
            strSQL = ""
            strSQL = "SELECT CNTER FROM M52_HIN  "
            strSQL &= "WHERE "
            ' A product counts as using the type if any one of its seven type-code columns equals
            ' PI_DelCd.
            strSQL &= "(HIN_SYU_CD_HTU = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' OR HIN_SYU_CD_SIR = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' OR "
            strSQL &= " HIN_SYU_CD_JYU = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' OR HIN_SYU_CD_URI = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' OR "
            strSQL &= " HIN_SYU_CD_NSK = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' OR HIN_SYU_CD_AZK = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' OR "
            strSQL &= " HIN_SYU_CD_PRD = '" & Com06.Com06_ForSql(PI_DelCd, False) & "'  ) AND "
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '検索処理実行
            dsCheck = New DataSet
            intReturn = DataAccess.ExecuteAdapter(strSQL, dsCheck, "")

            Select Case intReturn
                ' Here the found case is matched against Com01Err.Ok. The result is still 15, with
                ' a message naming the product master.
                Case Com01Def.Com01Err.Ok
                    PO_ErrMsg = "この商品種別は商品マスタで使用されているため削除できません(商品種別コード[" & PI_DelCd & "])"
                    intRtnCs = 15
                Case Com01Def.Com01Err.Inv
                    ' Reaching 0 here means none of the six body tables and no product row uses
                    ' the type.
                    intRtnCs = 0
                Case Else
                    PO_ErrMsg = "商品マスタでの使用チェックに失敗しました(商品種別コード[" & PI_DelCd & "])"
                    GoTo Err_Renamed
            End Select

            dsCheck.Dispose()
            dsCheck = Nothing

            GoTo Exit_Renamed

        Catch ex As Exception
            Dim st As New StackFrame(0)     'のエラー発生シーケンスが入る
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If dsCheck IsNot Nothing Then
                    dsCheck.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try
Err_Renamed:
Exit_Renamed:
        Return intRtnCs
    End Function
#End Region

End Class
