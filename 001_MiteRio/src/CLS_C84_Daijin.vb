' Reads and writes the Daijin journal master table C84_DAIJIN, whose rows are keyed by company
' code, TENKI_KBN and slip-type code, joined to the slip-type table C06_DENKU. GetMstLst builds
' one DaijinAccountItem for each qualifying C06 row, carrying the stored C84 columns when such a
' row exists together with the C06 attributes. WriteFromList takes such a list and, by each item's
' KousinSiji, dispatches to InsertOneMst, UpdateOneMst or DeleteOneMst, which wrap the
' single-statement Insert_, Update_ and Delete_C84_DAIJIN functions. Update and delete first lock
' the row with UPDLOCK and compare its CNTER with the value read earlier, so a row changed since
' reading is rejected with -100 and a missing one with -150; each successful update adds one to
' CNTER. PI_CanCommit decides whether a method opens, commits and rolls back its own transaction
' on the shared m_Com01 or runs inside one its caller owns.
Option Strict On
Option Explicit On
Imports System.Text

Public Class CLS_C84_Daijin

    ''' <summary>
    ''' Used only as a prefix in the constructor's exception text.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_C84_Daijin"
    ''' <summary>
    ''' Shared database access object for every query, statement and transaction call in this class;
    ''' it is set once by the constructor, and methods on one instance therefore share its
    ''' transaction state.
    ''' </summary>
    Private m_Com01 As Com01


    ''' <summary>
    ''' Fails fast with an exception when no Com01 is given, so later methods can call m_Com01
    ''' without checking for Nothing; the ByRef argument is only stored, never reassigned.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' One working row for the master maintenance: the C84_DAIJIN columns, the action to apply
    ''' (KousinSiji), state flags, and read-only C06_DENKU attributes that GetMstLst fills from the
    ''' same query.
    ''' </summary>
    Public Structure DaijinAccountItem
        Public KAISYA_CD As String              'CHAR(4)           2.会社コード</T>
        Public TENKI_KBN As Integer             'smallint          0:一般の振替伝票 1:(并行計算)一般の振替伝票</T>
        Public DENKU_CD As String               'varchar(15)       8.伝区コード（伝票区分コード）</T>
        Public KARI_BMN_FL As Integer           'tinyint           24.借方科目部門入力フラグ</T>
        Public KARI_BMN As String               'char(4)           25.借方科目部門コード</T>
        Public KARI_KMK As String               'char(4)           22.借方科目コード</T>
        Public KARI_BUN_FL As Integer           'tinyint           26.借方科目分類入力フラグ</T>
        Public KARI_BUN_KMK1 As String          'char(4)           27.借方科目・分類１コード</T>
        Public KARI_BUN_KMK2 As String          'char(4)           28.借方科目・分類２コード</T>
        Public KARI_HJO_FL As Integer           'tinyint           29.借方補助科目入力フラグ</T>
        Public KARI_HJO As String               'char(6)           30.借方補助科目コード</T>
        Public KASI_BMN_FL As Integer           'tinyint           31.貸方科目部門入力フラグ</T>
        Public KASI_BMN As String               'char(4)           32.貸方科目部門コード</T>
        Public KASI_KMK As String               'char(4)           23.貸方科目コード</T>
        Public KASI_BUN_FL As Integer           'tinyint           33.貸方科目分類入力フラグ</T>
        Public KASI_BUN_KMK1 As String          'char(4)           34.貸方科目・分類１コード</T>
        Public KASI_BUN_KMK2 As String          'char(4)           35.貸方科目・分類２コード</T>
        Public KASI_HJO_FL As Integer           'tinyint           36.貸方補助科目入力フラグ</T>
        Public KASI_HJO As String               'char(6)           37.貸方補助科目コード</T>
        Public TEKIYOU As String                'varchar(40)       10-1.摘要</T>
        Public FUSEN As Integer                 'tinyint           49. 付箋コード</T>
        Public DENSI_BUNSYO As String           'varchar(60)       54. 電子帳簿保存 取引先 文書名等</T>
        Public TRK_YMD As String                'datetime          　　登録年月日</T>
        Public MNT_YMD As String                'datetime          　　最終保守年月日</T>
        Public INPMAN As String                 'varchar(10)       　　最終保守者</T>
        Public CNTER As Integer                 'int               　　操作カウンター</T>

        ''' <summary>
        ''' Chosen action for WriteFromList; Initialize sets Skip, so an item nobody changes is left
        ''' untouched when the list is written.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        ''' <summary>
        ''' Set by SetToStruct: True only when the joined C84 row exists, False for a slip type that
        ''' has no Daijin row yet for the requested TENKI_KBN.
        ''' </summary>
        Public ExistFlg As Boolean
        Public EdtFlg As Boolean
        ''' <summary>
        ''' SetToStruct sets DelChk True for a slip type without a C84 row and False for an existing
        ''' one; EdtFlg is set False in both cases.
        ''' </summary>
        Public DelChk As Boolean
        'ｄｅｎｋｕｎ2を結合して取得
        Public C06_DENKU_CD As String           ' DENKU_CD As String               'varchar(15)       8.伝区コード（伝票区分コード）</T>
        ''' <summary>
        ''' The C06_ fields, with C06_DENKU_CD above, come from the slip-type table through the join
        ''' and are filled for every item whether or not a C84 row exists; none of them is written
        ''' back by the insert or update statements.
        ''' </summary>
        Public C06_DENKU_RM As String           ' DENKU_RM As String               'varchar(30)       9.伝票区分名</T>
        Public C06_GENKAKE_FL As FKDef.genmGenKakeFl    ' GENKAKE_FL As Integer            'tinyint           10.減価償却入力フラグギュメンカキゲンカキャクキフラグ</T>
        Public C06_URIK_FUGO As Integer         ' URIK_FUGO As Integer             'tinyint           14.売掛システム更新符号(0:更新しない, 1:増加, 2:減少)</T>
        Public C06_KAIK_FUGO As Integer         ' KAIK_FUGO As Integer             'tinyint           15.買掛システム更新符号(0:更新しない, 1:増加, 2:減少)</T>
        Public C06_MUKE_FUGO As Integer         ' MUKE_FUGO As Integer             'tinyint           16.支払手形システム更新符号(0:更新しない, 1:増加, 2:減少)</T>
        Public C06_MHAR_FUGO As Integer         ' MHAR_FUGO As Integer             'tinyint           17.受取手形システム更新符号(1:更新しない, 1:増加, 2:減少)</T>
        Public C06_UTIWAKE_FL As FKDef.genmUtiwakeFl    'UTIWAKE_FL As Integer             'tinyint           18.内訳入力対象コード(0:なし, 1:買掛内訳, 2:減価償却内訳)</T>


        ''' <summary>
        ''' Resets every field so a reused structure carries nothing over from a previous row;
        ''' SetToStruct calls it first for each DataRow.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            TENKI_KBN = 0
            DENKU_CD = ""
            KARI_BMN_FL = 0
            KARI_BMN = ""
            KARI_KMK = ""
            KARI_BUN_FL = 0
            KARI_BUN_KMK1 = ""
            KARI_BUN_KMK2 = ""
            KARI_HJO_FL = 0
            KARI_HJO = ""
            KASI_BMN_FL = 0
            KASI_BMN = ""
            KASI_KMK = ""
            KASI_BUN_FL = 0
            KASI_BUN_KMK1 = ""
            KASI_BUN_KMK2 = ""
            KASI_HJO_FL = 0
            KASI_HJO = ""
            TEKIYOU = ""
            FUSEN = 0
            DENSI_BUNSYO = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 is the value Lock_C84_DAIJIN treats as "no counter to compare", so an item never
            ' read from the table skips the CNTER check.
            CNTER = -1

            KousinSiji = enmKouSiji.Skip

            ExistFlg = False
            EdtFlg = False
            ' Defaults match the no-C84-row case in SetToStruct: not existing, not edited, DelChk
            ' True.
            DelChk = True

            C06_DENKU_CD = ""             ' DENKU_CD As String               'varchar(15)       8.伝区コード（伝票区分コード）</T>
            C06_DENKU_RM = ""             ' DENKU_RM As String               'varchar(30)       9.伝票区分名</T>
            C06_GENKAKE_FL = FKDef.genmGenKakeFl.None    ' GENKAKE_FL As Integer            'tinyint           10.減価償却入力フラグギュメンカキゲンカキャクキフラグ</T>
            C06_URIK_FUGO = 0             ' URIK_FUGO As Integer             'tinyint           14.売掛システム更新符号(0:更新しない, 1:増加, 2:減少)</T>
            C06_KAIK_FUGO = 0             ' KAIK_FUGO As Integer             'tinyint           15.買掛システム更新符号(0:更新しない, 1:増加, 2:減少)</T>
            C06_MUKE_FUGO = 0             ' MUKE_FUGO As Integer             'tinyint           16.支払手形システム更新符号(0:更新しない, 1:増加, 2:減少)</T>
            C06_MHAR_FUGO = 0             ' MHAR_FUGO As Integer             'tinyint           17.受取手形システム更新符号(1:更新しない, 1:増加, 2:減少)</T>
            C06_UTIWAKE_FL = FKDef.genmUtiwakeFl.Nasi    'UTIWAKE_FL As Integer             'tinyint           18.内訳入力対象コード(0:なし, 1:買掛内訳, 2:減価償却内訳)</T>

        End Sub
    End Structure
    ''' <summary>
    ''' WriteFromList acts on Add, Upd and Del; Skip and any other value fall to its Case Else and
    ''' are ignored.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1        '更新指示：対象データを削除
        Skip = 0        '更新指示：処理を行わない
        Add = 1         '更新指示：新規追加
        Upd = 2         '更新指示：既存データを更新
    End Enum


    '*****************************************************************************************
    'プロシージャ名  ：GetMstLst
    '機能            ：大臣仕訳マスタ内容全件取得・リストへの読み込み関数
    '引数            ：PI_DenBnrCd()     I   転記先ファイルコード
    '                  PI_TenkiKbn      I   転記種類
    '                  PO_MstList    I   大臣仕訳マスタ読込先リスト
    '                  PO_ErrMsg     O   エラーメッセージ
    '                  PI_DenBnrCd2   I   転記先ファイルコード２　オプション省略可
    'その他】
    '*****************************************************************************************
    Public Function GetMstLst(ByVal PI_DenBnrCd As String, ByVal PI_TenkiKbn As Integer, ByRef PO_MstList As List(Of DaijinAccountItem), ByRef PO_ErrMsg As String, Optional ByVal PI_DenBnrCd2 As String = "") As Integer
        ' Stays -255 on every failure path except the Inv result, which returns 15; only the end
        ' of the Try sets 0.
        GetMstLst = -255

        Dim wRtn As Com01Def.Com01Err   '戻り値
        Dim wSql As String                  '一覧取得用SQL
        Dim wDS As DataSet = Nothing    ' データセット
        Dim wMstKmk As DaijinAccountItem = New DaijinAccountItem       ' 大臣科目

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '事前条件チェック（tbl以外）

            If PO_MstList Is Nothing Then
                ' A missing list is reported through PO_ErrMsg and the function returns -255
                ' without touching the database.
                PO_ErrMsg = "仕訳マスタを設定するリストがNothingです"
                Exit Function

            End If
            'Listをクリア
            PO_MstList.Clear()

            ' The TENKI_KBN and one or two DEN_BNR_CD values choose the rows; the company code
            ' comes from FK01.gstrKaiCd inside MakeSqlRead.
            wSql = MakeSqlRead(PI_DenBnrCd, PI_TenkiKbn, PI_DenBnrCd2)

            wDS = New DataSet
            ' Runs the SELECT into a new DataSet; the result code decides the branch below.
            wRtn = m_Com01.ExecuteAdapter(wSql, wDS, "")
            If wRtn <> Com01Def.Com01Err.Ok Then
                If wRtn = Com01Def.Com01Err.Inv Then
                    ' Inv is the same result Lock_C84_DAIJIN treats as "row not present"; here it
                    ' returns 15 with PO_ErrMsg empty and the list empty.
                    Return 15
                Else
                    PO_ErrMsg = "大臣仕訳マスタの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' One result table per query, so Tables(0) holds all joined rows, already ordered by
            ' C06.DENKU_CD.
            With wDS.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    'データセット全件をstructに詰め直してObjListに追加
                    SetToStruct(.Rows(i), wMstKmk)
                    ' DaijinAccountItem is a structure, so Add stores a copy; reusing wMstKmk for
                    ' the next row does not alter items already added.
                    PO_MstList.Add(wMstKmk)
                Next
            End With

            '戻り値を0で確定
            GetMstLst = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message names this class and method
            ' after the exception text; the return value remains -255.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name

        Finally
            ' Disposal runs on every exit path, including the early returns, and its own failures
            ' are swallowed so they cannot replace the result or message already set.
            Try
                '取得済の場合は破棄
                If wDS IsNot Nothing Then
                    wDS.Dispose()
                    wDS = Nothing
                End If
            Catch ex As Exception
                'Dispose失敗は無視
            End Try
        End Try

    End Function
    ''' <summary>
    ''' Builds the list query: every active C06_DENKU slip type marked for journaling in the chosen
    ''' slip groups of the current company, left-joined to its C84_DAIJIN row for one TENKI_KBN.
    ''' </summary>
    Private Function MakeSqlRead(ByVal PI_DenBnrCd As String, ByVal PI_TenkiKbn As Integer, Optional ByVal PI_DenBnrCd2 As String = "") As String
        Dim wSb As System.Text.StringBuilder = New System.Text.StringBuilder

        wSb.Length = 0
        wSb.AppendLine("SELECT ")
        wSb.AppendLine(" C06.DENKU_CD AS C06_DENKU_CD, ")
        wSb.AppendLine(" C06.DENKU_RM AS C06_DENKU_RM, ")
        wSb.AppendLine(" C06.GENKAKE_FL AS C06_GENKAKE_FL, ")
        wSb.AppendLine(" C06.URIK_FUGO AS C06_URIK_FUGO, ")
        wSb.AppendLine(" C06.KAIK_FUGO AS C06_KAIK_FUGO, ")
        wSb.AppendLine(" C06.MUKE_FUGO AS C06_MUKE_FUGO, ")
        wSb.AppendLine(" C06.MHAR_FUGO AS C06_MHAR_FUGO, ")
        wSb.AppendLine(" C06.UTIWAKE_FL AS C06_UTIWAKE_FL, ")
        ' C84.* brings the table's own columns under their plain names, so DENKU_CD in the result
        ' is the C84 value (NULL without a match) while C06_DENKU_CD is always the slip-type code;
        ' SetToStruct depends on that difference.
        wSb.AppendLine(" C84.* ")
        wSb.AppendLine("FROM ")
        wSb.AppendLine(" C06_DENKU AS C06 ")
        ' LEFT JOIN keeps slip types that have no Daijin row yet, so the list shows them for a
        ' possible Add.
        wSb.AppendLine(" LEFT JOIN C84_DAIJIN AS C84 ON ")
        wSb.AppendLine("  (C06.KAISYA_CD = C84.KAISYA_CD AND ")
        wSb.AppendLine("   C06.DENKU_CD = C84.DENKU_CD AND ")
        ' The TENKI_KBN test sits in the ON clause, not in WHERE; in WHERE it would drop the
        ' unmatched C06 rows, whose C84 columns are NULL. For TENKI_KBN 1, a slip type with only a
        ' TENKI_KBN 0 row still appears, with no C84 data.
        wSb.AppendLine("   C84.TENKI_KBN = " & PI_TenkiKbn & ") ")

        wSb.AppendLine("WHERE ")
        ' Both flags are compared with the literal 1, so only slip types with SIWAKE_FL = 1 and
        ' SIYO_KBN = 1 are listed.
        wSb.AppendLine(" C06.SIWAKE_FL = " & 1 & " AND ")
        wSb.AppendLine(" C06.SIYO_KBN = " & 1 & " AND ")
        ' Empty second code means one slip group; for example codes "A" and "B" give DEN_BNR_CD IN
        ' ('A', 'B') and the rows of both groups in one list.
        If PI_DenBnrCd2 = "" Then
            wSb.AppendLine(" C06.DEN_BNR_CD = '" & SqlText(PI_DenBnrCd) & "' AND ")
        Else
            wSb.AppendLine(" C06.DEN_BNR_CD IN ('" & SqlText(PI_DenBnrCd) & "', '" & SqlText(PI_DenBnrCd2) & "') AND ")
        End If
        ' Company is taken from FK01.gstrKaiCd, not from a parameter, so the list always reflects
        ' that current company code.
        wSb.AppendLine(" C06.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
        wSb.AppendLine("ORDER BY ")
        ' Ordering by slip-type code fixes the list order that GetMstLst passes on.
        wSb.AppendLine(" C06.DENKU_CD ")

        Return wSb.ToString
    End Function

    '*****************************************************************************************
    'プロシージャ名  ：SqlText
    '機能            ：SQL文字列リテラル用に単一引用符をエスケープする関数
    '*****************************************************************************************
    Private Shared Function SqlText(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value can sit inside a '...' literal built by the
        ' methods here: an input of O'K becomes O''K; every quoted string in this class except
        ' TEKIYOU and DENSI_BUNSYO goes through it.
        Return Replace(PI_Value, "'", "''")
    End Function

    '*****************************************************************************************
    'プロシージャ名  ：SetToListコメント：大臣仕訳マスタ内容をstruct変数に取り込む関数
    '機能            ：
    '引数            ：PI_dr           I   大臣仕訳マスタ内容
    '                  PO_Struct     O   struct変数
    'その他】
    '*****************************************************************************************
    Private Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As DaijinAccountItem)

        '動作フラグ初期化
        PO_Struct.Initialize()

        'レコード存在の確認　存在しなければ存在フラグをfalseにしてそのまま戻る
        If IsDBNull(PI_dr("DENKU_CD")) Then
            ' A NULL DENKU_CD from C84.* means the left join found no C84 row; the C84 fields keep
            ' the Initialize defaults, including CNTER -1 and empty codes.
            PO_Struct.ExistFlg = False
            PO_Struct.EdtFlg = False
            PO_Struct.DelChk = True
        Else
            '数値以外の項目単純転記
            PO_Struct.KAISYA_CD = CType(PI_dr("KAISYA_CD"), String).Trim
            ' With a C84 row present, every column is read directly; the string columns are
            ' trimmed because several are fixed-width CHAR and come back space-padded.
            PO_Struct.TENKI_KBN = CType(PI_dr("TENKI_KBN"), Integer)
            PO_Struct.DENKU_CD = CType(PI_dr("DENKU_CD"), String).Trim
            PO_Struct.KARI_BMN_FL = CType(PI_dr("KARI_BMN_FL"), Integer)
            PO_Struct.KARI_BMN = CType(PI_dr("KARI_BMN"), String).Trim
            PO_Struct.KARI_KMK = CType(PI_dr("KARI_KMK"), String).Trim
            PO_Struct.KARI_BUN_FL = CType(PI_dr("KARI_BUN_FL"), Integer)
            PO_Struct.KARI_BUN_KMK1 = CType(PI_dr("KARI_BUN_KMK1"), String).Trim
            PO_Struct.KARI_BUN_KMK2 = CType(PI_dr("KARI_BUN_KMK2"), String).Trim
            PO_Struct.KARI_HJO_FL = CType(PI_dr("KARI_HJO_FL"), Integer)
            PO_Struct.KARI_HJO = CType(PI_dr("KARI_HJO"), String).Trim
            PO_Struct.KASI_BMN_FL = CType(PI_dr("KASI_BMN_FL"), Integer)
            PO_Struct.KASI_BMN = CType(PI_dr("KASI_BMN"), String).Trim
            PO_Struct.KASI_KMK = CType(PI_dr("KASI_KMK"), String).Trim
            PO_Struct.KASI_BUN_FL = CType(PI_dr("KASI_BUN_FL"), Integer)
            PO_Struct.KASI_BUN_KMK1 = CType(PI_dr("KASI_BUN_KMK1"), String).Trim
            PO_Struct.KASI_BUN_KMK2 = CType(PI_dr("KASI_BUN_KMK2"), String).Trim
            PO_Struct.KASI_HJO_FL = CType(PI_dr("KASI_HJO_FL"), Integer)
            PO_Struct.KASI_HJO = CType(PI_dr("KASI_HJO"), String).Trim
            PO_Struct.TEKIYOU = CType(PI_dr("TEKIYOU"), String).Trim
            PO_Struct.FUSEN = CType(PI_dr("FUSEN"), Integer)
            PO_Struct.DENSI_BUNSYO = CType(PI_dr("DENSI_BUNSYO"), String).Trim
            ' Dates are turned into text with the invariant culture so "/" stays a slash whatever
            ' the machine's regional date separator is, e.g. 2:05 pm on the 9th of a month gives
            ' "yyyy/MM/09 14:05:00".
            PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CType(PI_dr("INPMAN"), String).Trim
            ' CNTER read here is the value Lock_C84_DAIJIN later compares with the stored one to
            ' detect a change by someone else.
            PO_Struct.CNTER = CType(PI_dr("CNTER"), Integer)

            '動作フラグセット
            PO_Struct.ExistFlg = True
            ' A freshly read existing row starts as unedited and not marked for deletion.
            PO_Struct.EdtFlg = False
            PO_Struct.DelChk = False
        End If
        ' The C06 columns are filled in both branches, since the slip-type row always exists even
        ' when the C84 row does not.
        PO_Struct.C06_DENKU_CD = CType(PI_dr("C06_DENKU_CD"), String).Trim
        PO_Struct.C06_DENKU_RM = CType(PI_dr("C06_DENKU_RM"), String).Trim
        ' The flag columns are cast straight to their FKDef enums; the stored number becomes the
        ' enum value with the same number.
        PO_Struct.C06_GENKAKE_FL = CType(PI_dr("C06_GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.C06_URIK_FUGO = CType(PI_dr("C06_URIK_FUGO"), Integer)
        PO_Struct.C06_KAIK_FUGO = CType(PI_dr("C06_KAIK_FUGO"), Integer)
        PO_Struct.C06_MUKE_FUGO = CType(PI_dr("C06_MUKE_FUGO"), Integer)
        PO_Struct.C06_MHAR_FUGO = CType(PI_dr("C06_MHAR_FUGO"), Integer)
        PO_Struct.C06_UTIWAKE_FL = CType(PI_dr("C06_UTIWAKE_FL"), FKDef.genmUtiwakeFl)

    End Sub

    '*****************************************************************************************
    'プロシージャ名  ：WriteFromList
    '機能            ：リスト内容を大臣仕訳マスタに書き込む関数
    '                  リスト内の動作フラグをもとに追加・更新・削除を行う
    '引数            ：PI_MstLst     借方科目・貸方科目マスタ内容
    '                  PI_MntYmd     更新・削除処理を行った場合登録する更新年月日
    '                  PI_CanCommit  I   コミット可能コールの場合真
    '                  PO_ErrMsg     O   エラーメッセージ
    'その他】
    'リターン値      ：0:正常終了（不一致あり）
    '                ：-100:ロック失敗
    '                ：-150:対象データなし（削除されていた）
    '                ：-255:プログラムエラー
    '*****************************************************************************************
    Public Function WriteFromList(ByRef PI_MstLst As List(Of DaijinAccountItem), PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' -255 unless the loop finishes, or -100/-150 passed up from an update or delete; -255
        ' also covers a failed insert or transaction start.
        WriteFromList = -255                    '戻り値

        Dim wRtn As Integer
        Dim wTransStart As Boolean = False      'トランザクション中の間真
        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'リストがNothingの場合は0を返す
            If PI_MstLst Is Nothing Then
                ' Nothing or an empty list is a successful no-op and opens no transaction.
                WriteFromList = 0
                Exit Function
            End If

            'リスト内個数０の場合0を返す
            If PI_MstLst.Count = 0 Then
                WriteFromList = 0
                Exit Function
            End If

            'トランザクション開始（コミット可能コールの場合に限る）
            If PI_CanCommit = True Then
                ' With PI_CanCommit False the caller owns the transaction and this method neither
                ' begins, commits nor rolls back.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wTransStart = True
            End If


            For i As Integer = 0 To PI_MstLst.Count - 1
                ' Items are processed in list order; the first failure stops the loop, leaving
                ' later items unprocessed.
                Select Case PI_MstLst(i).KousinSiji
                    Case enmKouSiji.Add
                        '追加処理
                        wRtn = InsertOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        If wRtn <> 0 Then
                            ' An insert failure, including a duplicate key, returns -255 with the
                            ' inner message; the Finally rolls back everything done so far when
                            ' this method opened the transaction.
                            Exit Function
                        End If
                    Case enmKouSiji.Upd
                        '更新処理
                        wRtn = UpdateOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case wRtn
                            ' Concurrency results are passed up unchanged so the caller can tell
                            ' "changed by another" (-100) from "already deleted" (-150).
                            Case -150, -100
                                'ロックに失敗した場合は-100／対象データなしの場合は-150を返す
                                WriteFromList = wRtn
                                Exit Function

                            Case 0
                                '正常終了
                            Case Else
                                ' Any other code from the inner call ends the method with -255.
                                Exit Function
                        End Select
                    Case enmKouSiji.Del
                        '削除処理
                        wRtn = DeleteOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case wRtn
                            Case -150, -100
                                'ロックに失敗した場合は-100／対象データなしの場合は-150を返す
                                WriteFromList = wRtn
                                Exit Function

                            Case 0
                                '正常終了
                            Case Else
                                Exit Function
                        End Select
                    Case Else
                        '処理を行わない
                End Select
            Next i

            'コミット
            If PI_CanCommit = True Then
                ' Clearing wTransStart after Commit is what stops the Finally from rolling back
                ' the committed work.
                m_Com01.Commit()
                wTransStart = False
            End If

            '戻り値を0で確定
            WriteFromList = 0

        Catch ex As Exception
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name
        Finally
            'トランザクション開始以降の場合ロールバックする
            If PI_CanCommit = True Then
                ' Rolls back only when this method began the transaction and did not reach Commit,
                ' i.e. after an early exit or an exception; with PI_CanCommit False a failure
                ' leaves the partial changes to the caller's own transaction.
                If wTransStart = True Then
                    m_Com01.RollBack()
                    wTransStart = False
                End If
            End If
        End Try

    End Function

    '*****************************************************************************************
    'プロシージャ名  ：InsertOneMst
    '機能            ：マスタを追加する関数
    '引数            ：PI_Struct   追加するデータ
    '                  PI_MntYmd   登録する更新年月日
    '                  PI_CanCommit  I   コミット可能コールの場合真
    '                  PO_ErrMsg     O   エラーメッセージ
    'その他】
    'リターン値      ：0:正常終了
    '                ：-255:プログラムエラー
    '*****************************************************************************************
    Public Function InsertOneMst(ByRef PI_Struct As DaijinAccountItem, PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when the INSERT succeeds; all failures return -255 with the reason in
        ' PO_ErrMsg.
        InsertOneMst = -255                     '戻り値
        Dim wTransStart As Boolean = False      'ローカルトランザクション中であればコミット
        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'トランザクション開始（コミット可能コールの場合に限る）
            If PI_CanCommit = True Then
                ' With PI_CanCommit True the insert is its own unit of work: begin, insert,
                ' commit, or roll back in the Finally.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wTransStart = True
            End If

            '大臣マスタの追加(Insert)処理
            If Insert_C84_DAIJIN(PI_Struct, PI_MntYmd, PO_ErrMsg) <> 0 Then
                ' Insert_C84_DAIJIN has already set PO_ErrMsg, so the result is simply left at
                ' -255.
                Exit Function
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                wTransStart = False
            End If

            '戻り値を0で確定
            InsertOneMst = 0

        Catch ex As Exception
            ' Any exception leaves -255 and a message with this method's name; the Finally still
            ' rolls back an open local transaction.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name
        Finally
            'コミット可能コールの場合ロールバックする
            If PI_CanCommit = True Then
                If wTransStart = True Then
                    m_Com01.RollBack()
                    wTransStart = False
                End If
            End If
        End Try
    End Function

    '*****************************************************************************************
    'プロシージャ名  ：UpdateOneMst
    '機能            ：マスタを更新する関数
    '引数            ：PI_Struct   更新するデータ
    '                  PI_MntYmd   更新処理を行った場合登録する更新年月日
    '                  PI_CanCommit  I   コミット可能コールの場合真
    '                  PO_ErrMsg     O   エラーメッセージ
    'その他】
    'リターン値      ：0:正常終了（不一致あり）
    '                ：-100:自端末で処理中または他端末で更新された場合はロックできないのでエラー
    '                ：-150:対象データなし（削除されていた）
    '                ：-255:プログラムエラー
    '*****************************************************************************************
    Public Function UpdateOneMst(ByRef PI_Struct As DaijinAccountItem, PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Result codes: 0 success, -100 counter mismatch, -150 row gone, -255 anything else
        ' including a lock timeout or an update that matched no row.
        UpdateOneMst = -255                               '戻り値
        Dim wRtn As Integer
        Dim wTransStart As Boolean = False      'ローカルトランザクション中であればコミット

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'トランザクション開始（コミット可能コールの場合に限る）
            If PI_CanCommit = True Then
                ' Same transaction pattern as InsertOneMst; the UPDLOCK taken below is held only
                ' while a transaction remains open.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wTransStart = True
            End If

            '対象レコードのロック
            wRtn = Lock_C84_DAIJIN(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            Select Case wRtn
                Case -150, -100
                    UpdateOneMst = wRtn
                    Exit Function

                Case 0
                    '正常終了
                Case Else
                    ' A lock conflict or other failure reported by the lock step returns -255 with
                    ' its message.
                    Exit Function
            End Select

            '大臣マスタの更新(UPDATE)処理
            wRtn = Update_C84_DAIJIN(PI_Struct, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Function
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                wTransStart = False
            End If

            '戻り値を0で確定
            UpdateOneMst = 0

        Catch ex As Exception
            ' An exception keeps the -255 result; the Finally rolls back only a transaction opened
            ' here.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                & vbCrLf & exSt.GetMethod.Name
        Finally
            'コミット可能コールの場合ロールバックする
            If PI_CanCommit = True Then
                If wTransStart = True Then
                    m_Com01.RollBack()
                    wTransStart = False
                End If
            End If
        End Try

    End Function

    '*****************************************************************************************
    'プロシージャ名  ：DeleteOneMst
    '機能            ：マスタを削除する関数
    '引数            ：PI_Struct   削除するデータ
    '                  PI_MntYmd   更新処理を行った場合登録する更新年月日
    '                  PO_ErrMsg   O   エラーメッセージ
    '                  PI_CanCommit  I   コミット可能コールの場合真
    'その他】
    'リターン値      ：0:正常終了（不一致あり）
    '                ：-100:自端末で処理中または他端末で更新された場合はロックできないのでエラー
    '                ：-150:対象データなし（削除されていた）
    '                ：-255:プログラムエラー
    '*****************************************************************************************
    Public Function DeleteOneMst(ByRef PI_Struct As DaijinAccountItem, PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Mirrors UpdateOneMst: lock and counter check first, then the DELETE, with the same
        ' 0/-100/-150/-255 results.
        DeleteOneMst = -255                               '戻り値
        Dim wRtn As Integer
        Dim wTransStart As Boolean = False      'ローカルトランザクション中であればコミット

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'トランザクション開始（コミット可能コールの場合に限る）
            If PI_CanCommit = True Then
                ' A local transaction is opened only for a standalone call; WriteFromList passes
                ' False and supplies its own.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wTransStart = True
            End If

            '対象レコードのロック
            wRtn = Lock_C84_DAIJIN(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            Select Case wRtn
                Case -150, -100
                    DeleteOneMst = wRtn
                    Exit Function

                Case 0
                    '正常終了
                Case Else
                    Exit Function
            End Select

            '大臣マスタの削除(DELETE)処理
            wRtn = Delete_C84_DAIJIN(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Function
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                wTransStart = False
            End If

            '戻り値を0で確定
            DeleteOneMst = 0

        Catch ex As Exception
            ' An exception keeps the -255 result; the Finally rolls back only a transaction opened
            ' here.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
               & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
               & vbCrLf & exSt.GetMethod.Name
        Finally
            'コミット可能コールの場合ロールバックする
            If PI_CanCommit = True Then
                If wTransStart = True Then
                    m_Com01.RollBack()
                    wTransStart = False
                End If
            End If
        End Try
    End Function

    '*****************************************************************************************
    'プロシージャ名  ：Lock_C84_DAIJIN
    'その他】
    '-100:他のユーザーにより、更新されています。
    '-150:他のユーザーにより、削除されています。
    '-255:プログラムエラー
    '*****************************************************************************************
    Public Function Lock_C84_DAIJIN(ByVal PI_KaisyaCd As String, ByVal PI_TenkiKbn As Integer, PI_DenkuCd As String, ByRef PO_ErrMsg As String, Optional PI_OldCnter As Integer = -1) As Integer
        ' Returns 0 when the row exists and, if a counter was given, still matches; -100 for a
        ' counter mismatch, -150 when the row is not present, -255 for lock conflicts and other
        ' failures.
        Lock_C84_DAIJIN = -255

        Dim wRtn As Com01Def.Com01Err   '戻り値
        Dim wSql As StringBuilder       'SQL文
        Dim wDS As DataSet = Nothing

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            wSql = New StringBuilder
            wSql.Length = 0
            ' UPDLOCK is the SQL Server hint that keeps an update lock on the selected row until
            ' the surrounding transaction ends, so another session cannot change it between this
            ' check and the following UPDATE or DELETE.
            wSql.AppendLine("SELECT CNTER FROM C84_DAIJIN WITH (UPDLOCK) ")
            wSql.AppendLine("WHERE ")
            wSql.AppendLine(" TENKI_KBN = " & PI_TenkiKbn & " AND ")
            wSql.AppendLine(" DENKU_CD = '" & SqlText(PI_DenkuCd) & "' AND ")
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' ")

            wDS = New DataSet
            wRtn = m_Com01.ExecuteAdapter(wSql.ToString, wDS, "")
            Select Case wRtn
                Case Com01Def.Com01Err.Ok
                    ' -1, the default and the value Initialize sets, skips the comparison and the
                    ' method only locks and checks existence.
                    If PI_OldCnter <> -1 Then
                        ' Compares the stored counter with the one read earlier; any difference
                        ' means another save happened in between.
                        If CInt(wDS.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            Lock_C84_DAIJIN = -100
                            PO_ErrMsg = "対象の大臣仕訳マスタに対して" _
                                    & "他端末もしくは自端末により更新処理が行われています。" _
                                    & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                            Exit Function
                        End If
                    End If
                ' Inv is treated as the row having been deleted; the message shows TENKI_KBN and
                ' slip-type code.
                Case Com01Def.Com01Err.Inv
                    Lock_C84_DAIJIN = -150
                    PO_ErrMsg = "対象の大臣仕訳マスタは他端末もしくは自端末により削除されています。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Function
                ' Lock conflict: the message is set but the result stays -255, not -100, so
                ' callers handle it as a general failure.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の大臣仕訳マスタのロックに失敗しました。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Function
            End Select

            ' Reached only for Ok with a matching counter or with no counter to compare.
            Lock_C84_DAIJIN = 0

        Catch ex As Exception
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name
        Finally
            ' Disposal runs on every exit path and its own failures are swallowed so they cannot
            ' replace the result or message already set.
            Try
                '取得済の場合は破棄
                If wDS IsNot Nothing Then
                    wDS.Dispose()
                    wDS = Nothing
                End If
            Catch ex As Exception
                'Dispose失敗は無視
            End Try
        End Try

    End Function

    '*****************************************************************************************
    'プロシージャ名  ：Insert_C84_DAIJIN
    '機能            ：大臣仕訳マスタを追加する関数
    '引数            ：PI_Struct   追加するデータ
    '                  PI_MntYmd   登録する更新年月日
    '                  PO_ErrMsg   O   エラーメッセージ
    'その他】
    'リターン値      ：0:正常終了
    '                ：-255:プログラムエラー（主キー重複を含む）
    '*****************************************************************************************
    Public Function Insert_C84_DAIJIN(ByRef PI_Struct As DaijinAccountItem, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes one new row from the item; no transaction handling here, so the caller decides
        ' commit or rollback.
        Insert_C84_DAIJIN = -255                              '戻り値

        Dim wRtn As Com01Def.Com01Err
        Dim wSql As StringBuilder       'SQL文

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '追加SQL文構築
            wSql = New StringBuilder
            wSql.Length = 0
            ' Column list and VALUES list must stay in the same order; each value line matches the
            ' column line at the same position.
            wSql.AppendLine("INSERT INTO C84_DAIJIN (")              '大臣仕訳マスタ
            wSql.AppendLine(" KAISYA_CD, ")                         'CHAR(4)           2.会社コード</T>
            wSql.AppendLine(" TENKI_KBN, ")        'smallint          0:一般の振替伝票 1:(并行計算)一般の振替伝票</T>
            wSql.AppendLine(" DENKU_CD, ")           'varchar(15)       8.伝区コード（伝票区分コード）</T>
            wSql.AppendLine(" KARI_BMN_FL, ")            'tinyint           24.借方科目部門入力フラグ</T>
            wSql.AppendLine(" KARI_BMN, ")   'char(4)           25.借方科目部門コード</T>
            wSql.AppendLine(" KARI_KMK, ") 'char(4)           22.借方科目コード</T>
            wSql.AppendLine(" KARI_BUN_FL, ")    'tinyint           26.借方科目分類入力フラグ</T>
            wSql.AppendLine(" KARI_BUN_KMK1, ")    'char(4)           27.借方科目・分類１コード</T>
            wSql.AppendLine(" KARI_BUN_KMK2, ")        'char(4)           28.借方科目・分類２コード</T>
            wSql.AppendLine(" KARI_HJO_FL, ")         'tinyint           29.借方補助科目入力フラグ</T>
            wSql.AppendLine(" KARI_HJO, ")            'char(6)           30.借方補助科目コード</T>
            wSql.AppendLine(" KASI_BMN_FL, ")            'tinyint           31.貸方科目部門入力フラグ</T>
            wSql.AppendLine(" KASI_BMN, ")   'char(4)           32.貸方科目部門コード</T>
            wSql.AppendLine(" KASI_KMK, ") 'char(4)           23.貸方科目コード</T>
            wSql.AppendLine(" KASI_BUN_FL, ")    'tinyint           33.貸方科目分類入力フラグ</T>
            wSql.AppendLine(" KASI_BUN_KMK1, ")    'char(4)           34.貸方科目・分類１コード</T>
            wSql.AppendLine(" KASI_BUN_KMK2, ")        'char(4)           35.貸方科目・分類２コード</T>
            wSql.AppendLine(" KASI_HJO_FL, ")         'tinyint           36.貸方補助科目入力フラグ</T>
            wSql.AppendLine(" KASI_HJO, ")            'char(6)           37.貸方補助科目コード</T>
            wSql.AppendLine(" TEKIYOU, ")            'varchar(40)       10-1.摘要</T>
            wSql.AppendLine(" FUSEN, ")        'smallint     49. 付箋コード</T>
            wSql.AppendLine(" DENSI_BUNSYO, ")          'varchar(60)  54. 電子帳簿保存 取引先 文書名等</T>
            wSql.AppendLine(" TRK_YMD, ")          'datetime          　　登録年月日</T>
            wSql.AppendLine(" MNT_YMD, ")          'datetime          　　更新年月日</T>
            wSql.AppendLine(" INPMAN, ")         'varchar(10)       　　更新者</T>
            wSql.AppendLine(" CNTER ")               'int               　　操作カウンター</T>
            wSql.AppendLine(") VALUES (")
            wSql.AppendLine(" '" & SqlText(PI_Struct.KAISYA_CD) & "', ")                         'CHAR(4)           2.会社コード</T>
            wSql.AppendLine(" " & PI_Struct.TENKI_KBN & ", ")        'smallint          0:一般の振替伝票 1:(并行計算)一般の振替伝票</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.DENKU_CD) & "', ")           'varchar(15)       8.伝区コード（伝票区分コード）</T>
            wSql.AppendLine(" " & PI_Struct.KARI_BMN_FL & ", ")            'tinyint           24.借方科目部門入力フラグ</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KARI_BMN) & "', ")   'char(4)           25.借方科目部門コード</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KARI_KMK) & "', ") 'char(4)           22.借方科目コード</T>
            wSql.AppendLine(" " & PI_Struct.KARI_BUN_FL & ", ")    'tinyint           26.借方科目分類入力フラグ</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KARI_BUN_KMK1) & "', ")    'char(4)           27.借方科目・分類１コード</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KARI_BUN_KMK2) & "', ")        'char(4)           28.借方科目・分類２コード</T>
            wSql.AppendLine(" " & PI_Struct.KARI_HJO_FL & ", ")         'tinyint           29.借方補助科目入力フラグ</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KARI_HJO) & "', ")            'char(6)           30.借方補助科目コード</T>
            wSql.AppendLine(" " & PI_Struct.KASI_BMN_FL & ", ")            'tinyint           31.貸方科目部門入力フラグ</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KASI_BMN) & "', ")   'char(4)           32.貸方科目部門コード</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KASI_KMK) & "', ") 'char(4)           23.貸方科目コード</T>
            wSql.AppendLine(" " & PI_Struct.KASI_BUN_FL & ", ")    'tinyint           33.貸方科目分類入力フラグ</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KASI_BUN_KMK1) & "', ")    'char(4)           34.貸方科目・分類１コード</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KASI_BUN_KMK2) & "', ")        'char(4)           35.貸方科目・分類２コード</T>
            wSql.AppendLine(" " & PI_Struct.KASI_HJO_FL & ", ")         'tinyint           36.貸方補助科目入力フラグ</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.KASI_HJO) & "', ")            'char(6)           37.貸方補助科目コード</T>
            ' Text columns use Com06.Com06_ForSql with an N prefix for a Unicode literal, instead
            ' of SqlText as the code columns do.
            wSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_Struct.TEKIYOU, False) & "', ")            'varchar(40)       10-1.摘要</T>
            wSql.AppendLine(" " & PI_Struct.FUSEN & ", ")        'smallint     49. 付箋コード</T>
            wSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_Struct.DENSI_BUNSYO, False) & "', ")          'varchar(60)  54. 電子帳簿保存 取引先 文書名等</T>
            ' PI_MntYmd fills both TRK_YMD and MNT_YMD, so a new row starts with equal
            ' registration and maintenance times.
            wSql.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")          'datetime          　　登録年月日</T>
            wSql.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")          'datetime          　　更新年月日</T>
            wSql.AppendLine(" '" & SqlText(PI_Struct.INPMAN) & "', ")         'varchar(10)       　　更新者</T>
            ' New rows start with CNTER 0; the first update makes it 1, which is what a later lock
            ' check compares.
            wSql.AppendLine(" " & 0 & " ")               'int               　　操作カウンター</T>
            wSql.AppendLine(") ")

            ' RunSql returns a Com01Err code that the Select below maps to a message.
            wRtn = m_Com01.RunSql(wSql.ToString)

            Select Case wRtn
                ' A row with the same company, TENKI_KBN and slip-type code already exists, for
                ' example saved from another terminal after this list was read.
                Case Com01Def.Com01Err.PrKeyErr
                    '他端末もしくは自端末で同一キーのマスタ登録があったためエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    'Lockエラーの場合
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Function

                ' Only Ok leads to 0; every other code leaves -255.
                Case Com01Def.Com01Err.Ok
                    '正常終了

                Case Else
                    PO_ErrMsg = "大臣仕訳マスタの追加に失敗しました。" _
                    & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Function

            End Select
            '戻り値を0で確定
            Insert_C84_DAIJIN = 0

        Catch ex As Exception
            ' Exceptions while building or running the statement leave -255 and append this
            ' method's name to the message.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name
        End Try
    End Function

    '*****************************************************************************************
    'プロシージャ名  ：Update_C84_DAIJIN
    '機能            ：大臣仕訳マスタを更新する関数
    '引数            ：PI_Struct   更新する借方科目・貸方科目データ
    '                  PI_MntYmd   更新処理を行った場合登録する更新年月日
    '                  PO_ErrMsg   O   エラーメッセージ
    '追記】
    'リターン値      ：0:正常終了
    '                ：-255:プログラムエラー（更新対象なしを含む）
    '*****************************************************************************************
    Public Function Update_C84_DAIJIN(ByRef PI_Struct As DaijinAccountItem, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Rewrites every non-key data column of one row and adds one to CNTER; the caller is
        ' expected to have locked the row first, as UpdateOneMst does.
        Update_C84_DAIJIN = -255                               '戻り値

        Dim wRtn As Com01Def.Com01Err
        Dim wRowCnt As Integer
        Dim wSql As StringBuilder       'SQL文

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '更新SQL文構築
            wSql = New StringBuilder
            wSql.Length = 0
            ' KAISYA_CD, TENKI_KBN and DENKU_CD appear only in the WHERE clause; the key cannot be
            ' changed by an update.
            wSql.AppendLine("UPDATE C84_DAIJIN SET ")              '大臣仕訳マスタ
            wSql.AppendLine(" KARI_BMN_FL = " & PI_Struct.KARI_BMN_FL & ", ")            'tinyint           24.借方科目部門入力フラグ</T>
            wSql.AppendLine(" KARI_BMN = '" & SqlText(PI_Struct.KARI_BMN) & "', ")   'char(4)           25.借方科目部門コード</T>
            wSql.AppendLine(" KARI_KMK = '" & SqlText(PI_Struct.KARI_KMK) & "', ") 'char(4)           22.借方科目コード</T>
            wSql.AppendLine(" KARI_BUN_FL = " & PI_Struct.KARI_BUN_FL & ", ")    'tinyint           26.借方科目分類入力フラグ</T>
            wSql.AppendLine(" KARI_BUN_KMK1 = '" & SqlText(PI_Struct.KARI_BUN_KMK1) & "', ")    'char(4)           27.借方科目・分類１コード</T>
            wSql.AppendLine(" KARI_BUN_KMK2 = '" & SqlText(PI_Struct.KARI_BUN_KMK2) & "', ")        'char(4)           28.借方科目・分類２コード</T>
            wSql.AppendLine(" KARI_HJO_FL = " & PI_Struct.KARI_HJO_FL & ", ")         'tinyint           29.借方補助科目入力フラグ</T>
            wSql.AppendLine(" KARI_HJO = '" & SqlText(PI_Struct.KARI_HJO) & "', ")            'char(6)           30.借方補助科目コード</T>
            wSql.AppendLine(" KASI_BMN_FL = " & PI_Struct.KASI_BMN_FL & ", ")            'tinyint           31.貸方科目部門入力フラグ</T>
            wSql.AppendLine(" KASI_BMN = '" & SqlText(PI_Struct.KASI_BMN) & "', ")   'char(4)           32.貸方科目部門コード</T>
            wSql.AppendLine(" KASI_KMK = '" & SqlText(PI_Struct.KASI_KMK) & "', ") 'char(4)           23.貸方科目コード</T>
            wSql.AppendLine(" KASI_BUN_FL = " & PI_Struct.KASI_BUN_FL & ", ")    'tinyint           33.貸方科目分類入力フラグ</T>
            wSql.AppendLine(" KASI_BUN_KMK1 = '" & SqlText(PI_Struct.KASI_BUN_KMK1) & "', ")    'char(4)           34.貸方科目・分類１コード</T>
            wSql.AppendLine(" KASI_BUN_KMK2 = '" & SqlText(PI_Struct.KASI_BUN_KMK2) & "', ")        'char(4)           35.貸方科目・分類２コード</T>
            wSql.AppendLine(" KASI_HJO_FL = " & PI_Struct.KASI_HJO_FL & ", ")         'tinyint           36.貸方補助科目入力フラグ</T>
            wSql.AppendLine(" KASI_HJO = '" & SqlText(PI_Struct.KASI_HJO) & "', ")            'char(6)           37.貸方補助科目コード</T>
            wSql.AppendLine(" TEKIYOU = N'" & Com06.Com06_ForSql(PI_Struct.TEKIYOU, False) & "', ")            'varchar(40)       10-1.摘要</T>
            wSql.AppendLine(" FUSEN = " & PI_Struct.FUSEN & ", ")        'smallint     49. 付箋コード</T>
            wSql.AppendLine(" DENSI_BUNSYO = N'" & Com06.Com06_ForSql(PI_Struct.DENSI_BUNSYO, False) & "', ")          'varchar(60)  54. 電子帳簿保存 取引先 文書名等</T>
            ' TRK_YMD is not in the SET list, so the original registration time is kept and only
            ' MNT_YMD moves.
            wSql.AppendLine(" MNT_YMD = '" & SqlText(PI_MntYmd) & "', ")          'datetime          　　更新年月日</T>
            wSql.AppendLine(" INPMAN = '" & SqlText(PI_Struct.INPMAN) & "', ")         'varchar(10)       　　更新者</T>
            ' The counter is incremented in SQL from the stored value, not from the item's CNTER,
            ' so it advances by one per update even if the item held an older value.
            wSql.AppendLine(" CNTER = (CNTER + 1) ")               'int               　　操作カウンター</T>
            wSql.AppendLine("WHERE ")
            wSql.AppendLine(" TENKI_KBN = " & PI_Struct.TENKI_KBN & " AND ")
            wSql.AppendLine(" DENKU_CD = '" & SqlText(PI_Struct.DENKU_CD) & "' AND ")
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(PI_Struct.KAISYA_CD) & "' ")

            ' wRowCnt is passed to RunSql and read below as the number of rows the UPDATE changed.
            wRtn = m_Com01.RunSql(wSql.ToString, wRowCnt)

            Select Case wRtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Function
                ' Ok alone is not enough; the row count is checked next.
                Case Com01Def.Com01Err.Ok
                    'ここは戻り値を取らない

                Case Else
                    PO_ErrMsg = "大臣仕訳マスタの更新に失敗しました。" _
                    & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Function

            End Select
            '戻り値の件数を確認
            If wRowCnt = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" _
                & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                Exit Function
            End If

            '戻り値を0で確定
            Update_C84_DAIJIN = 0

        Catch ex As Exception
            ' Exceptions leave -255 and append this method's name to the message.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name
        End Try
    End Function

    '*****************************************************************************************
    'プロシージャ名  ：Delete_C84_DAIJIN
    '機能            ：大臣仕訳マスタを削除する関数
    '引数            ：PI_KaisyaCd   会社コード
    '                  PI_TenkiKbn   転記種類
    '                  PI_DenkuCd    伝区コード
    '                  PO_ErrMsg   O   エラーメッセージ
    'その他】
    'リターン値      ：0:正常終了
    '                ：-255:プログラムエラー
    '*****************************************************************************************
    Public Function Delete_C84_DAIJIN(ByVal PI_KaisyaCd As String, ByVal PI_TenkiKbn As Integer, PI_DenkuCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Removes one row by its three key fields; no transaction handling here, so the caller
        ' decides commit or rollback.
        Delete_C84_DAIJIN = -255                              '戻り値

        Dim wRtn As Com01Def.Com01Err
        Dim wSql As StringBuilder       'SQL文

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '削除SQL文構築
            wSql = New StringBuilder
            wSql.Length = 0
            wSql.AppendLine("DELETE FROM C84_DAIJIN ")
            wSql.AppendLine("WHERE ")
            wSql.AppendLine(" TENKI_KBN = " & PI_TenkiKbn & " AND ")
            wSql.AppendLine(" DENKU_CD = '" & SqlText(PI_DenkuCd) & "' AND ")
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' ")

            ' Unlike Update_C84_DAIJIN, no row count is read, so a key matching no row still gives
            ' Ok; DeleteOneMst reports a missing row as -150 through its lock step before this
            ' runs.
            wRtn = m_Com01.RunSql(wSql.ToString)

            Select Case wRtn
                ' Only Ok leads to 0; a lock conflict and any other code leave -255 with the
                ' message set below.
                Case Com01Def.Com01Err.Ok
                    '正常終了

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "大臣仕訳マスタの更新に失敗しました。" _
                    & vbCrLf & "(大臣仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Function

            End Select
            '戻り値を0で確定
            Delete_C84_DAIJIN = 0

        Catch ex As Exception
            ' Exceptions leave -255 and append this method's name to the message.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & exSt.GetMethod.ReflectedType.ToString _
                    & vbCrLf & exSt.GetMethod.Name
        End Try
    End Function
End Class
