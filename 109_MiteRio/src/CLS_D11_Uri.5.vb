' Writes one sales slip back to the database as one fixed sequence of locks, updates, deletes and
' inserts, with one entry point for normal slips and one for the slip whose DEN_NO is 999999999.
' Each step returns an integer code, and any nonzero code ends the sequence through Exit Try. The
' caller gets 0 only when every step succeeded, -100 or -150 when a lock or lookup step reported
' them, and otherwise -255 with PO_ErrMsg filled by the failing step. When PI_CanCommit is True
' the function opens its own transaction through m_Com01, and the Finally block rolls it back
' unless Commit was reached; when it is False the caller owns the transaction. Derived records are
' deleted before the body rows are written and inserted again afterwards, so they are rebuilt from
' the slip's final state.
Option Strict On
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.SpreadService
Imports GrapeCity.Win.ElementPanel

Partial Public Class CLS_D11_Uri

    'UpdateOneDenpyo
    '伝票データ更新処理
    '  PI_HdStruct.Bd.Count() > 0 のとき、呼び出し元のロジックで、
    '  PI_HdStruct.Bd の全要素の .KousinSiji は、「.KousinSiji = enmKouSiji.Del」でないことが前提
    'PI_HdStruct   : 伝票データを保持している構造体
    '              : 呼び出し元からは、DATA_NO = -1 を渡す意図でも良い（関数内で参照しないため)
    '                  （但し行Noがある場合は必ず設定する必要あり)
    'PI_MntYmd     : 更新年月日
    'PI_AutoUpdate_JyuSyukkaFl 
    '              : True  : 自動的に受注データの出荷フラグを更新する(通常時)
    '              : False : 自動的に受注データの出荷フラグを更新しない(請求時一括消費税時)
    'PI_CanCommit  : False の場合、外側でトランザクションを管理（Commit/RollBack）するため、
    '                この関数内では、ＤＢ処理でのトランザクションの開始(BeginTrans)、
    '                コミット(Commit)、ロールバック(RollBack)は行わない
    'PO_ErrMsg     : 処理結果メッセージ
    'Return        :  0 : 正常終了
    '             : -100 : DBアクセスキー違反(or 他のクライアントで更新された）発生のためロック中止
    '                      （UpdateErrMsg には、その旨のメッセージが転記されている)
    '             : -150 : 指定されたキーでレコードが見つからなかった場合
    '             :  省略 : 他のSQLエラー
    '             :  上記以外(負の値) : その他エラー
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As CLS_D11_Uri.gtypUriHd _
                                    , ByVal PI_MntYmd As String _
                                    , ByVal PI_CanCommit As Boolean _
                                    , ByRef PO_ErrMsg As String _
                                    , Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True _
                                    , Optional ByVal PI_RirekiKousinFl As Boolean = True _
                                    ) As Integer
        Const PROC_NAME As String = "UpdateOneDenpyo関数"
        ' Stays -255 for any failure that is not passed on as -100 or -150; only the final success
        ' path sets 0.
        Dim RtnInt As Integer = -255
        ' True only between a successful BeginTrans and Commit; the Finally block reads it to
        ' decide whether to roll back, so it must be cleared right after Commit.
        Dim TransStart As Boolean = False
        ' Serves as the loop index first over JyuUpdList and then over the body rows; the two
        ' loops do not overlap.
        Dim Android As Integer
        Dim Bnp As Integer
        ' Filled by GetSyukkaNoMax for each added row; the new shipment record is numbered one
        ' above it.
        Dim JyuSyukkaNoMax As Integer
        Dim JyuUpdList As New List(Of CLS_D11_Uri.typJyuUpd)
        ' Collects each distinct "JDATA_NO,JMEI_SEQ" pair found in the body rows, and the whole
        ' set is handed to Update_D07_JYU_BD_SYUKKA_FL after the row loop.
        Dim Syh_Upd_RecUnique As List(Of String) = New List(Of String) _
            (New String() {})
        Dim Key As String

        Try
            'パラメータチェック,他初期処理
            Syh_Upd_RecUnique.Clear()
            PO_ErrMsg = ""
            ' DEN_NO 999999999 marks the slip handled by UpdateOneDenpyo_IkkatuZei; the check
            ' returns before any transaction opens, so nothing needs rolling back and the result
            ' is -255.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "請求時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                            "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DATA_NO = " & CStr(PI_HdStruct.DATA_NO) & "、" & _
                            "PI_HdStruct.DEN_NO = '" & CStr(PI_HdStruct.DEN_NO) & "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D11_Uri." & PROC_NAME & ">"
                Return RtnInt
            End If

            '受注ロック用構造体(JyuUpdList)の作成
            Bnp = MakeJyuUpdList(CLS_D11_Uri.enmKouSiji.Upd, PI_HdStruct, JyuUpdList, PO_ErrMsg)
            ' Of the nonzero results from MakeJyuUpdList, only -100 is passed through; any other
            ' code, -150 included, leaves -255.
            If Bnp <> 0 Then
                If Bnp = -100 Then
                    RtnInt = -100
                End If
                Exit Try
            End If

            ' The transaction opens after the list is built and before the first lock, so every
            ' lock and write below falls inside it.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransStart = True
            End If

            '受注レコードの排他制御
            For Android = 0 To JyuUpdList.Count - 1
                ' Each order header in JyuUpdList is locked with the CNTER value carried in its
                ' entry and then updated; a failed update ends the run with -255.
                Bnp = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, JyuUpdList(Android).JDATA_NO, PO_ErrMsg, JyuUpdList(Android).CNTER)
                Select Case Bnp
                    Case 0
                        Bnp = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, JyuUpdList(Android).JDATA_NO, PO_ErrMsg)
                        If Bnp <> 0 Then
                            Exit Try
                        End If
                    ' A -150 here does not abort, so an order header that is no longer found is
                    ' skipped; the two lock steps below instead return -150 to the caller.
                    Case -150
                        '該当レコードなしの場合は次へ
                    Case -100
                        RtnInt = Bnp
                        Exit Try
                    Case Else
                        Exit Try
                End Select
            Next Android

            '締日付マスターレコードの排他制御
            Bnp = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            ' Both -150 and -100 are returned as they are; any other nonzero code ends the run
            ' with -255.
            Select Case Bnp
                Case 0
                Case -150,-100
                    RtnInt = Bnp
                    Exit Try
                Case Else
                    Exit Try
            End Select
            '売上ヘッダーレコードの排他制御
            Bnp = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Same handling as the previous lock, this time for the sales header, checked against
            ' the CNTER held in the header struct.
            Select Case Bnp
                Case 0
                Case -150,-100
                    RtnInt = Bnp
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '締日付マスターレコードUPDATE処理
            Bnp = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            ' The closing-date master is written only after all three lock stages have returned 0,
            ' so no write happens before every lock is held.
            If Bnp <> 0 Then
                Exit Try
            End If
            '売上ヘッダーレコードUPDATE処理
            Bnp = Update_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '売上入力データのDELETE
            Bnp = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            ' This delete and the three that follow clear records that the Insert_ calls after the
            ' body loop rebuild; the False argument differs from the True passed by
            ' UpdateOneDenpyo_IkkatuZei.
            If Bnp <> 0 Then
                Exit Try
            End If

            '請求データのDELETE
            Bnp = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '売掛減額データのDELETE
            Bnp = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '倉庫別品名データのDELETE
            Bnp = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '回収予定データの更新
            '  ※事前に、同じ売上伝票NOの回収予定データは全てDELETEしておく必要あり
            '    （UpdateOneDenpyo関数を呼ぶ前に処理しておく必要あり）
            '  AutoMake_KaisyuYoteiData にセットされている列挙子により、Insert/Update を判断
            If PI_HdStruct.AutoMake_KaisyuYoteiData <> 0 Then
                ' The delete runs before the body loop for any nonzero AutoMake_KaisyuYoteiData,
                ' but the reinsert near the end happens only for ReMake; any other nonzero value
                ' deletes the records without recreating them here.
                Bnp = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If Bnp <> 0 Then
                    Exit Try
                End If
            End If

            ' One pass over the body rows both collects order keys and applies each row's
            ' KousinSiji; a value other than Add, Upd or Del matches no Case and writes nothing.
            For Android = 0 To PI_HdStruct.Bd.Count - 1
                ' Rows with JDATA_NO 0 are not tied to an order. For JDATA_NO 1205 and JMEI_SEQ 3
                ' the key is "1205,3", and IndexOf stops a second row with the same pair from
                ' being added. The key is collected before the switch, so deleted rows count too.
                If PI_HdStruct.Bd(Android).JDATA_NO <> 0 Then
                    Key = CStr(PI_HdStruct.Bd(Android).JDATA_NO) & "," & CStr(PI_HdStruct.Bd(Android).JMEI_SEQ)
                    If Syh_Upd_RecUnique.IndexOf(Key) = -1 Then Syh_Upd_RecUnique.Add(Key)
                End If

                '売上ヘッダーレコードの中の各売上ボディーレコードのUPDATE/INSERT/DELETE処理
                Select Case PI_HdStruct.Bd(Android).KousinSiji
                    Case CLS_D11_Uri.enmKouSiji.Add
                        ' Add: the body row is inserted first, and the order-side records follow
                        ' only for rows whose JMEI_SEQ is above 0.
                        Bnp = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(Android), PI_MntYmd, PO_ErrMsg)
                        If Bnp <> 0 Then
                            Exit Try
                        End If

                        '受注ロック処理及び関連レコードの更新
                        '（伝票入力時の「Case CLS_D01_NyuR.enmKouSiji.Add」の処理と流れを合わせること）
                        If PI_HdStruct.Bd(Android).JMEI_SEQ > 0 Then
                            ' Reads the current highest shipment number for this order line into
                            ' JyuSyukkaNoMax; the insert below uses that value plus one, so a
                            ' maximum of 2 gives the new record number 3.
                            Bnp = GetSyukkaNoMax(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(Android).JDATA_NO _
                                                 , PI_HdStruct.Bd(Android).JMEI_SEQ, JyuSyukkaNoMax _
                                                 , 0, PO_ErrMsg)
                            If Bnp <> 0 Then
                                Exit Try
                            End If

                            'D07_JYU_BD
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                ' The order line's shipment flag is written from the row's
                                ' SYUKKA_FL only when PI_AutoUpdate_JyuSyukkaFl is True, while the
                                ' D08 record is inserted either way.
                                Bnp = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(Android).JDATA_NO _
                                                        , PI_HdStruct.Bd(Android).JMEI_SEQ, PI_HdStruct.Bd(Android).SYUKKA_FL _
                                                        , PI_MntYmd, PO_ErrMsg)
                                If Bnp <> 0 Then
                                    Exit Try
                                End If
                            End If

                            'D08_JYU_SYUKKA
                            Bnp = Insert_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(Android).JDATA_NO _
                                                        , PI_HdStruct.Bd(Android).JYU_NO _
                                                        , PI_HdStruct.Bd(Android).JMEI_SEQ _
                                                        , JyuSyukkaNoMax + 1 _
                                                        , PI_HdStruct.DATA_NO _
                                                        , PI_HdStruct.Bd(Android).MEI_SEQ _
                                                        , PI_HdStruct.Bd(Android).SUR _
                                                        , PI_HdStruct.Bd(Android).JUR _
                                                        , PI_HdStruct.Bd(Android).KIN _
                                                        , PI_MntYmd _
                                                        , PO_ErrMsg)
                            If Bnp <> 0 Then
                                Exit Try
                            End If
                            
                        End If

                    ' Upd: unlike Add, no new shipment number is fetched. The existing D08 record
                    ' is found by this slip's DATA_NO and the row's MEI_SEQ and rewritten with the
                    ' row's SUR, JUR and KIN.
                    Case CLS_D11_Uri.enmKouSiji.Upd
                        '売上ボディーテーブルの更新。
                        Bnp = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(Android), PI_MntYmd, PO_ErrMsg)
                        If Bnp <> 0 Then
                            Exit Try
                        End If

                        '受注ロック処理及び関連レコードの更新
                        If PI_HdStruct.Bd(Android).JMEI_SEQ > 0 Then
                            'D07_JYU_BD
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                Bnp = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(Android).JDATA_NO _
                                                        , PI_HdStruct.Bd(Android).JMEI_SEQ, PI_HdStruct.Bd(Android).SYUKKA_FL _
                                                        , PI_MntYmd, PO_ErrMsg)
                                If Bnp <> 0 Then
                                    Exit Try
                                End If
                            End If

                            'D08_JYU_SYUKKA
                            Bnp = Update_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO _
                                                        , PI_HdStruct.Bd(Android).MEI_SEQ _
                                                        , PI_HdStruct.Bd(Android).SUR _
                                                        , PI_HdStruct.Bd(Android).JUR _
                                                        , PI_HdStruct.Bd(Android).KIN _
                                                        , PI_MntYmd _
                                                        , PO_ErrMsg)
                            If Bnp <> 0 Then
                                Exit Try
                            End If
                        End If


                    ' Del: the body row goes first. The order line's flag is then recomputed from
                    ' the other shipments, and the row's D08 and D16 records are deleted.
                    Case CLS_D11_Uri.enmKouSiji.Del
                        '売上ボディーテーブルの削除。
                        Bnp = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(Android).MEI_SEQ)
                        If Bnp <> 0 Then
                            Exit Try
                        End If

                        '受注ロック処理及び関連レコードの更新
                        If PI_HdStruct.Bd(Android).JMEI_SEQ > 0 Then
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                ' KeepSFL is the order line's flag once this row's shipment is
                                ' gone, derived from SyukkaCnt_Other, SyukkaSur_Other and JyuSur,
                                ' which the caller must fill. With JyuSur 10 and a count of 2, a
                                ' sum of 10 or more gives All and a sum of 6 gives Itibu; a count
                                ' of 0 gives Mi whatever the sum.
                                Dim KeepSFL As genmSyukkaFl
                                With PI_HdStruct.Bd(Android)
                                    If .SyukkaCnt_Other > 0 Then             '※SyukkaCntは、呼び出し元で設定済みであること
                                        '出荷レコード数が1以上のとき
                                        If .SyukkaSur_Other >= .JyuSur Then  'SyukkaSurは、呼び出し元で設定済みであること
                                            '出荷数合計が受注数と同じか多い場合、出荷完了とする
                                            KeepSFL = genmSyukkaFl.All
                                        Else
                                            '受注数 > 出荷数合計 であるなら、出荷数一部とする
                                            KeepSFL = genmSyukkaFl.Itibu
                                        End If
                                    Else
                                        '出荷レコード数がゼロのとき、出荷未とする
                                        KeepSFL = genmSyukkaFl.Mi
                                    End If
                                End With
                                With PI_HdStruct.Bd(Android)
                                    Bnp = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO _
                                                            , .JMEI_SEQ, KeepSFL _
                                                            , PI_MntYmd, PO_ErrMsg)
                                End With
                                If Bnp <> 0 Then
                                    Exit Try
                                End If
                            End If
                            With PI_HdStruct.Bd(Android)
                                ' The D08 deletion is keyed by DATA_NO and MEI_SEQ and runs even
                                ' when the flag update above was skipped.
                                Bnp = Delete_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, .MEI_SEQ)
                            End With
                            If Bnp <> 0 Then
                                Exit Try
                            End If
                        End If

                        ' This D16 delete for the row's MEI_SEQ runs for every deleted row,
                        ' including rows whose JMEI_SEQ is 0.
                        Bnp = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(Android).MEI_SEQ)
                        If Bnp <> 0 Then
                            Exit Try
                        End If

                End Select
            Next Android

            'D07_JYU_BDのSYUKKA_FL更新（今まで出荷済で受注済として残る状態があった場合、出荷未にする）
            '（一応、上記の「受注ロック処理及び関連レコードの更新」の処理がおかしい場合はこちらの処理でカバーする)
            Bnp = Update_D07_JYU_BD_SYUKKA_FL(Syh_Upd_RecUnique, PO_ErrMsg)
            ' Runs once, after every row write, with all collected keys; it is called even when
            ' the list is empty.
            If Bnp <> 0 Then
                Exit Try
            End If
            '受注帳票用の集計項目更新
            If PI_HdStruct.JDATA_NO <> 0 Then
                ' Only slips whose header JDATA_NO is nonzero reach this order-side update.
                Bnp = Update_D07_JYU_BD_FooterNebiki(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PI_MntYmd, PO_ErrMsg)
                If Bnp <> 0 Then
                    Exit Try
                End If
            End If

            '売上入力データ*のInsert
            Bnp = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' From here the records cleared before the body loop are inserted again in the order
            ' R11, R12, R14, R31, each keyed by DATA_NO with PI_MntYmd.
            If Bnp <> 0 Then
                Exit Try
            End If

            '請求データのInsert
            Bnp = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '売掛減額データのINSERT処理
            '※計上済で計上日を変更した場合にこの処理が必要なため、「請求時一括消費税伝票の場合
            '　の特別処理」では、この処理を末尾にまとめることとした。このため、借or貸以外の入力し
            '　ない値は、NULLにせず代表的な値（0 or Space等）で更新している
            Bnp = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '倉庫別品名データの*INSERT処理
            '※出庫日を変更した場合にこの処理が必要なため、「請求時一括消費税伝票の場合
            '　の特別処理」では、この処理を末尾にまとめることとした
            Bnp = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Bnp <> 0 Then
                Exit Try
            End If

            '計上済でない場合、売上消込データを削除する
            If Not PI_HdStruct.KEIJO_FL = genmKeijoFl.Sumi Then
                ' Runs only when KEIJO_FL is not Sumi, and passes -1 where the per-row delete in
                ' the Del case passes MEI_SEQ.
                Bnp = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
                If Bnp <> 0 Then
                    Exit Try
                End If
            End If

            '回収予定データをReMakeの場合、一旦DELETEしてからINSERT
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                ' ReMake is the only value that rebuilds the schedule here. It uses
                ' GokeiKin_for_KaisyuYoteiData and KaisyuMstRec from the header and relies on the
                ' delete done before the body loop.
                Bnp = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD _
                                                , PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec _
                                                , PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0)
                If Bnp <> 0 Then
                    Exit Try
                End If
            End If

            ' History rows are written only when the caller allows it and FK01.gunyRIREKI_KBN
            ' equals Yes: the header log first, then all body rows, as the last writes before
            ' commit.
            If PI_RirekiKousinFl = True AndAlso FK01.gunyRIREKI_KBN = CLng(genmRirekiKbn.Yes) Then
                '売上ヘッダーレコードの登録（バックアップ）
                Bnp = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Bnp <> 0 Then
                    Exit Try
                End If

                ' - D12 - 
                Bnp = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Bnp <> 0 Then
                    Exit Try
                End If
            End If

            '↓請求時一括消費税伝票時の特別処理（更新）は行わない


            If PI_CanCommit Then
                ' Clearing TransStart right after Commit keeps the Finally block from rolling
                ' back. If Commit throws, the flag is still True and a rollback is attempted.
                m_Com01.Commit()
                TransStart = False
            End If

            ' The only place 0 is assigned; every early Exit Try skips it.
            RtnInt = 0
            Exit Try


        Catch ex As Exception
            ' Frame 0 is this function's own frame, so the message names CLS_D11_Uri and this
            ' function, not the method that threw. RtnInt is left at its current value, normally
            ' -255.
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & SF.GetMethod.ReflectedType.ToString & vbCrLf _
                        & SF.GetMethod.Name
        Finally
            ' Runs on success, early exit and exception alike. With PI_CanCommit False nothing is
            ' rolled back here, and the caller must undo partial writes.
            If PI_CanCommit Then
                If TransStart = True Then
                    m_Com01.RollBack()
                    TransStart = False
                End If
            End If
        End Try
        Return RtnInt

    End Function

    '【関数名】   UpdateOneDenpyo_IkkatuZei
    '【機能概要】 請求時一括消費税伝票の１伝票に対するDBの各テーブルの更新処理
    '  ・請求時一括消費税伝票の場合、回収予定データのデータとして回収予定データを更新して
    '    おくことはできないため、このパターンでの仕様はない（するのは関数を分けた方が安全）
    '  ・自動受注更新はNEVERで動くため、このパターンでの仕様はない（するのは関数を分けた方が安全）
    'PI_HdStruct    : 伝票データを保持している構造体
    '               : 呼び出し元からは、DATA_NO = -1 を渡す意図でも良い（関数内で参照しないため)
    '                 （但し行Noがある場合は必ず設定する必要あり)
    'PI_MntYmd      : 更新年月日
    'PI_CanCommit   : False の場合、外側でトランザクションを管理（Commit/RollBack）するため、
    '　　　　　　　　 この関数内では、ＤＢ処理でのトランザクションの開始(BeginTrans)、
    '　　　　　　　　 コミット(Commit)、ロールバック(RollBack)は行わない
    'PO_ErrMsg      : 処理結果メッセージ
    'PI_NeedTokskLock
    '               : 通常、締日付マスターをUpdateしているため「True」を渡すことになるはず。
    '　　　　　　　　 ただし、通常売上計上のように必ず締日付マスターのロック取得後の処理として
    '　　　　　　　　 行われる場合、ここでロックを取る必要がないため「False」を渡し、二重ロック
    '　　　　　　　　 する事態を回避することとしている
    '【戻り値】     0  : 正常終了
    '           : -100 : DBアクセスキー違反(or 他のクライアントで更新された）発生のためロック中止
    '　　　　　　　　  （UpdateErrMsg には、その旨のメッセージが転記されている)
    '           : -150 : 指定されたキーでレコードが見つからなかった場合
    '           :  省略 : 他のSQLエラー
    '           :    上記以外(負の値) : その他エラー
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As CLS_D11_Uri.gtypUriHd _
                                         , ByVal PI_MntYmd As String _
                                         , ByVal PI_CanCommit As Boolean _
                                         , ByRef PO_ErrMsg As String _
                                         , Optional ByVal PI_NeedTokskLock As Boolean = True _
                                         ) As Integer
        Const PROC_NAME As String = "UpdateOneDenpyo_IkkatuZei関数"
        ' Same return convention as UpdateOneDenpyo: -255 unless a lock reports -100 or -150 or
        ' the whole run completes.
        Dim RtnInt As Integer = -255
        Dim TransStart As Boolean = False
        ' Serves both as the body-row index and as the result of Update_D11_URI_HD, while Android
        ' holds every other step's code.
        Dim r As Integer
        Dim Android As Integer

        Try
            PO_ErrMsg = ""
            ' Accepts only DEN_NO 999999999, the mirror of the check in UpdateOneDenpyo; a
            ' rejection returns -255 before any transaction opens.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                            "UpdateOneDenpyo関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DATA_NO = " & CStr(PI_HdStruct.DATA_NO) & "、" & _
                            "PI_HdStruct.DEN_NO = '" & CStr(PI_HdStruct.DEN_NO) & "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D11_Uri." & PROC_NAME & ">"
                Return RtnInt
            End If

            ' An empty body list is rejected here, before the transaction opens, so the later
            ' Count > 0 test always passes.
            If PI_HdStruct.Bd.Count < 1 Then
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf & _
                            "（PI_HdStruct.Bd.Count = " & CStr(PI_HdStruct.Bd.Count) & "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D11_Uri." & PROC_NAME & ">"
                Return RtnInt
            End If

            If PI_CanCommit Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransStart = True
            End If

            '締日付マスターレコードの排他制御
            If PI_NeedTokskLock = True Then
                ' With PI_NeedTokskLock False the closing-date master lock is skipped entirely.
                ' This function never updates that master and has no order-header locking at all.
                Android = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
                Select Case Android
                    Case 0
                    Case -150,-100
                        RtnInt = Android
                        Exit Try
                    Case Else
                        Exit Try
                End Select
            End If
            '売上ヘッダーレコードの排他制御
            Android = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Both -150 and -100 are passed back unchanged; any other nonzero code ends with -255.
            Select Case Android
                Case 0
                Case -150,-100
                    RtnInt = Android
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '売上ヘッダーレコードUPDATE処理
            r = Update_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If r <> 0 Then
                Exit Try
            End If

            '売上入力データのDELETE
            Android = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            ' The deletes pass True where UpdateOneDenpyo passes False. There is no R31 delete
            ' here and no matching R31 insert later.
            If Android <> 0 Then
                Exit Try
            End If

            '請求データのDELETE
            Android = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Android <> 0 Then
                Exit Try
            End If

            '売掛減額データのDELETE
            Android = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Android <> 0 Then
                Exit Try
            End If

            '回収予定データの更新
            '  ※事前に、同じ売上伝票NOの回収予定データは全てDELETEしておく必要あり
            '    （UpdateOneDenpyo関数の処理で紛れ込む可能性あり）
            '  AutoMake_KaisyuYoteiData にセットされている列挙子により、Insert/Update を判断
            '  ➤請求時一括消費税伝票の場合、回収予定データのデータとして回収予定データを更新して
            '    おくことはできないため、このパターンでの処理はない
            If PI_HdStruct.AutoMake_KaisyuYoteiData <> 0 Then
                ' Same ordering as UpdateOneDenpyo: the delete comes before the body writes, and
                ' the rebuild happens only for ReMake.
                Android = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If Android <> 0 Then
                    Exit Try
                End If
            End If

            If PI_HdStruct.Bd.Count > 0 Then
                ' Every body row is updated through Update_D12_URI_BD whatever its KousinSiji. No
                ' order-side records, shipment numbers or D16 rows are touched.
                For r = 0 To PI_HdStruct.Bd.Count - 1
                    '売上ボディーテーブルの更新。
                    Android = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(r), PI_MntYmd, PO_ErrMsg)
                    If Android <> 0 Then
                        Exit Try
                    End If

                    '受注ロック処理及び関連レコードの更新
                    '（請求時一括消費税伝票処理においては、なし）

                Next r
            End If

            '売上入力データのInsert
            Android = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Rebuilds R11, R12 and R14 after the body writes, in that order.
            If Android <> 0 Then
                Exit Try
            End If

            '請求データのInsert
            Android = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Android <> 0 Then
                Exit Try
            End If

            '売掛減額データのINSERT処理
            '※計上済で変更した場合にこの処理が必要なため、「請求時一括消費税伝票の場合の特別処理」で
            '  は、この処理を末尾にまとめることとした
            Android = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Android <> 0 Then
                Exit Try
            End If

            '回収予定データをReMakeの場合、一旦DELETEしてからINSERT
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                Android = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD _
                                                , PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec _
                                                , PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0)
                If Android <> 0 Then
                    Exit Try
                End If
            End If


            ' History writing depends only on FK01.gunyRIREKI_KBN, since this function has no
            ' parameter to suppress it.
            If FK01.gunyRIREKI_KBN = CLng(genmRirekiKbn.Yes) Then
                '売上ヘッダーレコードの登録（バックアップ）
                Android = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Android <> 0 Then
                    Exit Try
                End If


                ' - D12 - 
                Android = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Android <> 0 Then
                    Exit Try
                End If
            End If


            If PI_CanCommit Then
                ' TransStart is cleared right after Commit so the Finally block does not roll back
                ' a committed transaction.
                m_Com01.Commit()
                TransStart = False
            End If

            RtnInt = 0
            Exit Try


        Catch ex As Exception
            ' Frame 0 names this function, and RtnInt keeps its current value, normally -255.
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & SF.GetMethod.ReflectedType.ToString & vbCrLf _
                        & SF.GetMethod.Name
        Finally
            ' Rolls back only a transaction this function opened and did not commit; with
            ' PI_CanCommit False the caller handles it.
            If PI_CanCommit Then
                If TransStart = True Then
                    m_Com01.RollBack()
                    TransStart = False
                End If
            End If
        End Try
        Return RtnInt

    End Function


End Class
