' Renames codes of one kind, such as customer, product, staff, account or category codes, across
' the tables and columns each function lists, for the company held in gstrKaiCd. ReadFile appends
' trimmed old/new pairs to the shared m_ChgList, and ChangeErrCheck and every Change function read
' that same list. For each table entry a Change function calls LockRec, which takes UPDLOCK on the
' matching rows or on their header rows, and then ChangeRec, which runs a one-column UPDATE.
' ChangeTanCd also calls ChangeInpman for INPMAN columns found in the system catalog. History rows
' are written through FK01_WriteUnyoInfo with PG_ID F70, the value ReadRireki filters C15_UNYO on.
Option Strict Off
Option Explicit On

Imports FKCom
Imports FKCom.clsFukaFieldKanshi
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields


''' <summary>
''' Shared routines for renaming codes. Each Change* function walks m_ChgList, validates every
''' old/new pair, locks and updates every listed table and column, then writes one history row
''' per pair. All functions return 0 on success, or a negative value with PO_ErrMsg set.
''' </summary>
Module CodeChangeModule

    '*******************************************************************************
    '機能      : 変更対象の区分
    '*******************************************************************************
    Public Enum enmTaisyo

        ''' <summary>
        ''' Members take implicit values from 0 in the order listed. Inserting one in the middle
        ''' shifts every later value.
        ''' </summary>
        TokskCd                 '取引先
        ''' <summary>
        ''' Declaration order fixes each value. TokskCd is 0 and SirskCd is 1, so the ten
        ''' single-code kinds take 0 to 9 before the category slots begin at 10.
        ''' </summary>
        SirskCd                 '仕入先
        HinCd                   '品名
        NounyuCd                '納入先
        ChokusoCd               '直送先
        SoukoCd                 '倉庫
        JigyouCd                '事業所
        BukaCd                  '部課
        TanCd                   '担当
        KozaCd                  '口座
        ''' <summary>
        ''' The five customer category slots take 10 to 14. ChangeErrCheck lists all five in one
        ''' Case, while ChangeTokskBnrCd takes its slot as the separate string PI_Kbn; nothing in
        ''' this module turns one of these members into that digit.
        ''' </summary>
        TokskBnrCd1
        TokskBnrCd2
        TokskBnrCd3
        TokskBnrCd4
        TokskBnrCd5
        ''' <summary>
        ''' Supplier category slots 1 to 5 take the values 15 to 19 and share one Case in
        ''' ChangeErrCheck, with one 4-character limit for all five.
        ''' </summary>
        SirskBnrCd1
        SirskBnrCd2
        SirskBnrCd3
        SirskBnrCd4
        SirskBnrCd5
        ''' <summary>
        ''' Six product category slots take 20 to 25, one more slot than the customer and supplier
        ''' groups. ChangeHinBnrCd builds HIN_BNR_CD1 to HIN_BNR_CD6 from its own PI_Kbn string, not
        ''' from these members.
        ''' </summary>
        HinBnrCd1
        HinBnrCd2
        HinBnrCd3
        HinBnrCd4
        HinBnrCd5
        HinBnrCd6
        ''' <summary>
        ''' Last member, value 26. ChangeErrCheck has a Case for every member from TokskCd to here
        ''' and no Case Else, so a member added later gets only the full-width and quote tests until
        ''' it is given its own Case.
        ''' </summary>
        TikuCd
    End Enum

    ''' <summary>
    ''' One table/column pair to rename. tblJpnNm is used only in error messages.
    ''' </summary>
    Private Structure typCdChange
        ''' <summary>コード変更対象テーブル情報構造体</summary>
        ''' <remarks>初期値設定</remarks>
        Dim tblNm As String             'テーブル名
        Dim tblJpnNm As String          'テーブル日本語名
        ''' <summary>
        ''' Column to rewrite in tblNm. One table can appear in a list several times with different
        ''' ColNm values, and each appearance becomes its own lock query and its own UPDATE.
        ''' </summary>
        Dim ColNm As String             'カラム名
        ''' <summary>
        ''' テーブル情報設定
        ''' </summary>
        ''' <param name="PI_tblNm">　テーブル名</param>
        ''' <param name="PI_JpnNm">　テーブル日本語名</param>
        ''' <param name="PI_ColNm">　カラム名</param>
        ''' <remarks></remarks>
        Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)

            ' A structure is a value type: this changes the caller's variable, and List.Add
            ' later stores a copy. Reusing the variable for the next entry therefore leaves
            ' entries already added unchanged.
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ' Values are stored exactly as passed; nothing here checks for empty names or for a
            ' triple that was already added.
            ColNm = PI_ColNm

        End Sub
    End Structure

    ''' <summary>変更情報設定用構造体</summary>
    ''' <remarks>初期値設定</remarks>
    Public Structure ChgInfo
        ''' <summary>
        ''' Filled from ReadFile with both codes already trimmed.
        ''' </summary>
        Dim OldCd As String         '旧コード
        ''' <summary>
        ''' The value ChangeRec writes in place of OldCd. ChangeErrCheck tests only this field for
        ''' full-width text, quotes and length.
        ''' </summary>
        Dim NewCd As String         '新コード
        ''' <summary>
        ''' 変更情報設定
        ''' </summary>
        ''' <param name="PI_OldCd">　旧コード</param>
        ''' <param name="PI_NewCd">　新コード</param>
        ''' <remarks></remarks>
        Sub Initialize(ByVal PI_OldCd As String, ByVal PI_NewCd As String)
            ' Plain assignment with no trimming or validation. ReadFile trims both values and
            ' rejects empty or equal ones before it calls this.
            OldCd = PI_OldCd
            NewCd = PI_NewCd
        End Sub
    End Structure
    ''' <summary>入力担当者</summary>
    ''' <remarks>入力担当者</remarks>
    Public m_inpmanNm As String

    ''' <summary>
    ''' 得意先コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeTokskCd(ByRef PO_ErrMsg As String) As Integer

        ' Every early exit returns -255; only reaching the end of the loop sets 0. Each pair
        ' is finished (checks, every table, history row) before the next one starts. A failure
        ' on pair n leaves earlier pairs fully changed and pair n changed up to the failing
        ' table. This function does not undo anything.
        ChangeTokskCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbTokuiC99を参考の事

        ' Assigned only in the branch where the old-code search returns 0. Every pair must pass
        ' that branch before it reaches the history write, so the name logged comes from the
        ' current pair's record.
        Dim strTokskNm As String        '得意先名
        ' One result holder for the searches, the case check, each lock, each update and the
        ' history write. The tests below read its sign or the specific values 0, 15 and -100.
        Dim intRtn As Integer

        ' Scratch value: each entry is reset with New, filled by SetValue and then copied into the
        ' list by Add, so changing it afterwards does not touch what was added.
        Dim typCdChanges As typCdChange
        ' Entries are walked in the order they are added, so the order of the SetValue blocks
        ' below is the order in which tables are locked and renamed.
        Dim clsCdChanges As New List(Of typCdChange)

        ' Any exception inside the pair loop goes to the Catch, which leaves the result at -255
        ' and replaces PO_ErrMsg with the exception text and the method name.
        Try

            ' Cleared so that a 0 result comes back with empty text; each failing step sets its
            ' own message, or keeps the helper's, before jumping to the exit label.
            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Toksk(m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                ' The name is read from the old record before the rename so the history row
                ' can show it.
                If intRtn = 0 Then
                    ' Both name parts are trimmed and joined by one space. For TOKSK_NM1 'ABC  '
                    ' and an empty TOKSK_NM2 the logged name is 'ABC ' with one trailing space.
                    strTokskNm = gusrFK02_Toksk.TOKSK_NM1.Trim & " " & gusrFK02_Toksk.TOKSK_NM2.Trim
                ElseIf intRtn = 15 Then
                    ' 15 is the search result for not found. Any other non-zero result is
                    ' reported as a failed check.
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeTokskCdExit
                Else
                    ' Reached for any search result other than 0 and 15, whether negative or some
                    ' other positive value; the pair is not renamed and the call ends.
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeTokskCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Toksk(m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                ' For the new code, 0 means it already exists and a negative value is a failed
                ' check. Any other positive value, such as not found, lets the pair through.
                If intRtn = 0 Then
                    ' The new code is searched with exactly the same arguments as the old one, so
                    ' both codes are judged against the same set of customer records.
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeTokskCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeTokskCdExit
                End If

                '小文字、大文字で同じコードとして登録できないので
                'チェックする。（チェックを行うことと、行わないことで異なることが気になったため）
                '但し、今回の更新前後のコードが小文字、大文字のみの違いの場合は
                'このチェックは行わない
                If m_ChgList(i).NewCd.ToLower <> m_ChgList(i).OldCd.ToLower Then
                    ' Skipped when the two codes differ only in case, because the one record
                    ' found would be the one being renamed. A -100 result gets its own
                    ' message; any other negative result keeps the message CheckCd_Lower set.
                    Dim clsTOKSK As New CLS_M32_Toksk(gcnnMain)
                    ' A new checker is built for every pair on gcnnMain, the connection that
                    ' LockRec and ChangeRec also use for this pair's tables.
                    intRtn = clsTOKSK.CheckCd_Lower(m_ChgList(i).NewCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        If intRtn = -100 Then
                            PO_ErrMsg = "[" & m_ChgList(i).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                        End If
                        GoTo ChangeTokskCdExit
                    End If
                End If

                ' The master row comes first, then every table holding the code as TOKSK_CD.
                ' The SEQSK_CD entries further down rename the same code where it appears as
                ' the billing party.
                typCdChanges = New typCdChange
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' Header tables like this one are not in LockRec's join list, so LockRec selects
                ' CNTER directly from the rows of this table that hold the old code.
                typCdChanges.SetValue("D01_MIT_HD", "見積ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D06_JYU_HD", "受注ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' D71_NYUKN_HD locks its own rows through CNTER here, while LockRec also uses it
                ' as the header it locks for D72_NYUKN_BD.
                typCdChanges.SetValue("D71_NYUKN_HD", "入金ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' D82_SHA_BD is not one of the body tables LockRec joins to a header, so its own
                ' rows take the UPDLOCK through the plain CNTER select.
                typCdChanges.SetValue("D82_SHA_BD", "支払ボディ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR82_SHA_BD_LOG", "支払履歴ボディ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' Suppliers refer to a customer through SOUSAI_TOKSK_CD, so that column is
                ' renamed too.
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "SOUSAI_TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M52_HIN", "商品マスタ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M54_TOKSK_HIN_TNK", "得意先別商品単価マスタ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M91_TOKSK_YOSAN", "得意先予算マスタ", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' History copies of the master are renamed too, so MR32_TOKSK_LOG rows written
                ' under the old code show the new code afterwards.
                typCdChanges.SetValue("MR32_TOKSK_LOG", "得意先履歴", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SOUSAI_TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR52_HIN_LOG", "商品履歴", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R11_URINYUKN", "得意先売上入金累計", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R12_SEIQ", "得意先請求累計", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "TOKSK_CD")
                clsCdChanges.Add(typCdChanges)

                '請求先変更対応
                typCdChanges = New typCdChange
                ' From here the billing-party columns follow. D11_URI_HD appears a second time, so
                ' a sales header whose TOKSK_CD and SEQSK_CD both hold the old code is changed by
                ' two separate UPDATE statements.
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D71_NYUKN_HD", "入金ヘッダ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' LU10_SEIQ is one of the four tables for which LockRec selects KAISYA_CD rather
                ' than CNTER, so it does not need a CNTER column.
                typCdChanges.SetValue("LU10_SEIQ", "請求締切データ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' M32_TOKSK gets a second UPDATE here. A customer billed to itself has TOKSK_CD
                ' and SEQSK_CD both A; the first entry turns TOKSK_CD into B and this entry turns
                ' SEQSK_CD from A into B, so the row still bills itself. Other customers billed to
                ' A are changed to B as well.
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The billing balance master carries the code only as SEQSK_CD and is renamed in
                ' that column.
                typCdChanges.SetValue("M63_SEQSK_ZAN", "請求先残高マスタ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR32_TOKSK_LOG", "得意先履歴", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R11_URINYUKN", "得意先売上入金累計", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R12_SEIQ", "得意先請求累計", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R13_KAISYU_YOTEI", "回収予定データ", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "SEQSK_CD")
                clsCdChanges.Add(typCdChanges)


                ' Each table is locked and updated immediately instead of locking every table
                ' first. A lock failure part way through leaves the tables before it already
                ' updated.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    ' Declared inside the loop and overwritten from the list on every pass, so
                    ' nothing carries over from one entry to the next.
                    Dim typData As typCdChange
                    typData = New typCdChange
                    ' The list is already typed, so CType only yields a copy of the stored
                    ' structure; changing typData here would not change the list.
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    ' The lock is requested by the old code, the same value ChangeRec matches
                    ' next. With no PI_OtherCond passed, both queries filter only on this column
                    ' and KAISYA_CD.
                    If intRtn < 0 Then
                        GoTo ChangeTokskCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    ' A negative ChangeRec result comes back with a message naming the table
                    ' through tblJpnNm, and the exit passes that message to the caller unchanged.
                    If intRtn < 0 Then
                        GoTo ChangeTokskCdExit
                    End If

                Next

                '運用設定への履歴書き込み(得意先コードを変更しました [旧コード]から[新コード]　得意先名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                ' KEY_VAL is passed empty for every history row, so the rows written here are told
                ' apart by UNYO_VAL and the remark text rather than by a key.
                Dim strKEY_VAL As String = ""
                ' InvariantInfo keeps the / and : separators literal whatever the user's
                ' culture, and the time is given to the millisecond. ReadRireki finds these
                ' rows by this prefix together with PG_ID F70.
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' For old code A001 and new code B001 the remark reads 得意先コードを[A001]から[B001]に変更.
                Dim strBIKOU_1 As String = "得意先コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"
                ' m_chgTime and m_inpmanNm are passed as a single space-separated string. The
                ' name found in the old-code check is passed alongside it.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strTokskNm, "", "")
                ' The helper's own message is kept after the prefix, so the caller sees both that
                ' the history write failed and the reason FK01_WriteUnyoInfo gave.
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeTokskCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    ' Cancel takes effect only here, between pairs, so a user cancel never
                    ' stops a pair half way. Pairs already done stay changed and the function
                    ' returns -255.
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeTokskCdExit
                End If

            Next  '得意先コードでのLoop 終了

            ' Set only after the last pair. With an empty m_ChgList the loop body never runs and
            ' the function returns 0 without touching any table or writing any history.
            ChangeTokskCd = 0

        Catch ex As Exception
            ' GetFrame(0) of a trace built here names this function, not the frame that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, then the type that declares this
            ' method and the method name on separate lines.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

' Every GoTo in the loop lands here with the result still at -255, and the Catch path falls
' through to the same Return.
ChangeTokskCdExit:

        Return ChangeTokskCd

    End Function

    ''' <summary>
    ''' 仕入先コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeSirskCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as ChangeTokskCd: -255 on every early exit, pairs handled one at a time,
        ' and no undo of earlier pairs.
        ChangeSirskCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbSiiresakiC99を参考の事

        ' Set from the old supplier record when its search returns 0, and passed with the pair's
        ' history row.
        Dim strSirskNm As String        '仕入先名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Sirsk(m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                If intRtn = 0 Then
                    ' The supplier name is taken from the old record before it is renamed.
                    strSirskNm = gusrFK02_Sirsk.SIRSK_NM1.Trim & " " & gusrFK02_Sirsk.SIRSK_NM2.Trim
                ElseIf intRtn = 15 Then
                    ' As for customers, 15 is the not-found result here; every other non-zero
                    ' result falls to the branch below and is reported as a failed check.
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeSirskCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeSirskCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Sirsk(m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeSirskCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeSirskCdExit
                End If

                '小文字、大文字で同じコードとして登録できないので
                'チェックする。（チェックを行うことと、行わないことで異なることが気になったため）
                '但し、今回の更新前後のコードが小文字、大文字のみの違いの場合は
                'このチェックは行わない
                If m_ChgList(i).NewCd.ToLower <> m_ChgList(i).OldCd.ToLower Then
                    ' Skipped for case-only renames. A -100 result gets its own message; other
                    ' negatives keep the message from CheckCd_Lower.
                    Dim clsSIRSK As New CLS_M42_Sirsk(gcnnMain)
                    ' Built per pair on gcnnMain and used only when the two codes differ by more
                    ' than letter case.
                    intRtn = clsSIRSK.CheckCd_Lower(m_ChgList(i).NewCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        If intRtn = -100 Then
                            PO_ErrMsg = "[" & m_ChgList(i).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                        End If
                        GoTo ChangeSirskCdExit
                    End If
                End If

                '仕入先マスタへのコード変更
                typCdChanges = New typCdChange
                ' SIRSK_CD is renamed across documents and masters first. SOUSAI_SIRSK_CD
                ' follows where customers point at this supplier, then SIHSK_CD where the
                ' supplier is the payee.
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D02_MIT_BD", "見積ボディ", "SIRSK_CD")
                ' D02_MIT_BD is not in LockRec's join list, so its own rows are locked.
                ' D07_JYU_BD, next, is locked instead through its D06_JYU_HD headers, joined on
                ' JDATA_NO.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D07_JYU_BD", "受注ボディ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D21_HTU_HD", "発注ヘッダ", "SIRSK_CD")
                ' Order headers lock their own rows through CNTER, while LockRec locks these same
                ' headers when the order body D22_HTU_BD is renamed.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D31_SIR_HD", "仕入ヘッダ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D72_NYUKN_BD", "入金ボディ", "SIRSK_CD")
                ' LockRec locks the matching D71_NYUKN_HD header rows for this body table, joining
                ' on DATA_NO, rather than the body rows themselves.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D81_SHA_HD", "支払ヘッダ", "SIRSK_CD")
                ' D81_SHA_HD is renamed both here in SIRSK_CD and further down in SIHSK_CD, so a
                ' payment header holding the old code in both columns is changed twice, one column
                ' each time.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR72_NYUKN_BD_LOG", "入金履歴ボディ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品ｺｰﾄﾞマスタ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                '売掛・相殺先で使用されている場合の変更対応
                typCdChanges = New typCdChange
                ' Customers refer to a supplier through SOUSAI_SIRSK_CD, so the customer
                ' master and its history are included.
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "SOUSAI_SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M34_CHOKUSOSAKI", "直送先マスタ", "SIRSK_CD")
                ' The direct-delivery master refers to a supplier through SIRSK_CD, so its rows
                ' follow the rename.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M52_HIN", "商品マスタ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M55_SIRSK_HIN_TNK", "仕入先別商品単価マスタ", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR32_TOKSK_LOG", "得意先履歴", "SOUSAI_SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR52_HIN_LOG", "商品履歴", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIRSK_CD")
                ' The supplier total tables appear twice in this list, once for SIRSK_CD here and
                ' once for SIHSK_CD further down.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R22_SIHA", "仕入先支払累計", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "SIRSK_CD")
                clsCdChanges.Add(typCdChanges)

                '支払先変更対応
                typCdChanges = New typCdChange
                ' These SIHSK_CD entries rename the same code where it appears as the payment
                ' party.
                typCdChanges.SetValue("D31_SIR_HD", "仕入ヘッダ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D81_SHA_HD", "支払ヘッダ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' LS10_SIHA is one of the four tables LockRec reads through KAISYA_CD instead of
                ' CNTER.
                typCdChanges.SetValue("LS10_SIHA", "支払締切データ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' Second pass over M42_SIRSK. A supplier that pays itself has SIRSK_CD and
                ' SIHSK_CD both S; the first entry of the list changed SIRSK_CD to the new code,
                ' and this one changes SIHSK_CD, so the row keeps pointing at itself.
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The payment balance master carries the code only as SIHSK_CD and is renamed in
                ' that column.
                typCdChanges.SetValue("M64_SIHSK_ZAN", "支払先残高マスタ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R22_SIHA", "仕入先支払累計", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R23_KESAI_YOTEI", "決済予定データ", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "SIHSK_CD")
                clsCdChanges.Add(typCdChanges)

                ' Lock and update happen one table at a time, in the order the list was built.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    ' A copy of the stored entry; the list itself is only read inside this loop.
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    ' A failed lock skips ChangeRec for this entry and ends the whole call with
                    ' -255, leaving the earlier entries of this pair already renamed.
                    If intRtn < 0 Then
                        GoTo ChangeSirskCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeSirskCdExit
                    End If

                Next

                '運用設定への履歴書き込み
                '(仕入先コードを変更しました [旧コード]から[新コード]　仕入先名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                ' The milliseconds follow a colon, not a dot, as the :fff part of the pattern
                ' shows. Now is read when this row is built, after all of the pair's updates have
                ' run.
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "仕入先コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' m_chgTime is never assigned in this module; it is joined to m_inpmanNm by one
                ' space, and the supplier name read from the old record goes in the next argument.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strSirskNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeSirskCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeSirskCdExit
                End If

            Next  '仕入先コードでのLoop 終了

            ' Set only after the last pair has been renamed, logged and not cancelled.
            ChangeSirskCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

' Shared exit for every failure path; the value returned is the -255 set at the top.
ChangeSirskCdExit:

        Return ChangeSirskCd

    End Function

    ''' <summary>
    ''' 品名コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeHinCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions; the result stays -255 unless every pair
        ' completes.
        ChangeHinCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbHinmeiC99を参考の事

        ' Set from HIN_NM and HIN_NM2 of the old product record and passed to the history write.
        Dim strHINNm As String          '品名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象商品の存在チェック
                intRtn = FK02.FK02_Search_Hin(m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                ' The empty strings and zeros after SiyoAll are passed the same way for the old
                ' code here and the new code below, so both searches apply the same conditions.
                If intRtn = 0 Then
                    ' Both product name parts are joined with a space for the history row.
                    strHINNm = gusrFK02_Hin.HIN_NM.Trim & " " & gusrFK02_Hin.HIN_NM2.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeHinCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeHinCdExit
                End If

                '変更後の商品コードの存在チェック
                intRtn = FK02.FK02_Search_Hin(m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeHinCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeHinCdExit
                End If

                '小文字、大文字で同じコードとして登録できないので
                'チェックする。（チェックを行うことと、行わないことで異なることが気になったため）
                '但し、今回の更新前後のコードが小文字、大文字のみの違いの場合は
                'このチェックは行わない
                If m_ChgList(i).NewCd.ToLower <> m_ChgList(i).OldCd.ToLower Then
                    ' Skipped for case-only renames, where the only match would be the product
                    ' being renamed.
                    Dim clsHIN As New CLS_M52_Hin(gcnnMain)
                    ' Built per pair on gcnnMain, and only when the codes differ by more than
                    ' letter case.
                    intRtn = clsHIN.CheckCd_Lower(m_ChgList(i).NewCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        If intRtn = -100 Then
                            PO_ErrMsg = "[" & m_ChgList(i).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                        End If
                        GoTo ChangeHinCdExit
                    End If
                End If

                ' The product master comes first, then documents, history, per-customer and
                ' per-supplier masters, totals and stock prices.
                typCdChanges = New typCdChange
                typCdChanges.SetValue("M52_HIN", "商品マスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D02_MIT_BD", "見積ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D07_JYU_BD", "受注ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' LockRec locks the D11_URI_HD header rows for this body table, joined on DATA_NO.
                typCdChanges.SetValue("D12_URI_BD", "売上ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' LockRec locks the D21_HTU_HD header rows for order bodies, joined on HDATA_NO
                ' rather than DATA_NO.
                typCdChanges.SetValue("D22_HTU_BD", "発注ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D32_SIR_BD", "仕入ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' LockRec locks the D41_NYUSYU_HD header rows for this body table, joined on
                ' DATA_NO.
                typCdChanges.SetValue("D42_NYUSYU_BD", "入出庫ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                ' Production headers hold the product in KANSEIHIN_CD rather than HIN_CD.
                typCdChanges.SetValue("D61_PRD_HD", "生産ヘッダ", "KANSEIHIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' D62_PRD_BD is not in LockRec's join list, so its own rows are locked through
                ' CNTER.
                typCdChanges.SetValue("D62_PRD_BD", "生産ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR22_HTU_BD_LOG", "発注履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR32_SIR_BD_LOG", "仕入履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR42_NYUSYU_BD_LOG", "入出庫履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                ' The production history header also holds the product in KANSEIHIN_CD, matching
                ' D61_PRD_HD.
                typCdChanges.SetValue("DR61_PRD_HD_LOG", "生産履歴ヘッダ", "KANSEIHIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR62_PRD_BD_LOG", "生産履歴ボディ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                '商品管理状況マスタ系
                typCdChanges = New typCdChange
                typCdChanges.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品コードマスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' Per-warehouse product rows carry HIN_CD and are renamed like any other master.
                typCdChanges.SetValue("M53_SOUKO_HIN", "倉庫別商品マスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M54_TOKSK_HIN_TNK", "得意先別商品単価マスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M55_SIRSK_HIN_TNK", "仕入先別商品単価マスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The composition header holds its finished product in KANSEIHIN_CD rather than
                ' HIN_CD.
                typCdChanges.SetValue("M59_KOUSEI_HD", "構成商品マスタヘッダ", "KANSEIHIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' M59_KOUSEI_BD appears twice, once per column, because each entry issues its
                ' own single-column UPDATE.
                typCdChanges.SetValue("M59_KOUSEI_BD", "構成商品マスタボディ", "KANSEIHIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M59_KOUSEI_BD", "構成商品マスタボディ", "HIN_CD")
                ' Second UPDATE on M59_KOUSEI_BD. A body row holding the old code in both
                ' KANSEIHIN_CD and HIN_CD is changed in both columns, one statement each.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M67_TUKA_TNK", "通貨別単価マスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M95_HIN_YOSAN", "商品予算マスタ", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR52_HIN_LOG", "商品履歴", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                '商品累計系
                typCdChanges = New typCdChange
                ' The per-warehouse totals hold HIN_CD; ChangeSoukoCd renames the same table in
                ' its SOUKO_CD column.
                typCdChanges.SetValue("R31_SOUKO_HIN", "商倉庫別商品累計品履歴", "HIN_CD")
                clsCdChanges.Add(typCdChanges)

                '商品在庫テーブル系
                typCdChanges = New typCdChange
                typCdChanges.SetValue("M65_HIN_ZAIKO_TNK", "在庫単価テーブル", "HIN_CD")
                ' Last entry; stock prices are renamed after the totals in the same pass.
                clsCdChanges.Add(typCdChanges)

                ' Each entry's lock is followed straight away by its UPDATE before the next entry
                ' is locked, so a later lock failure leaves earlier tables changed.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeHinCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeHinCdExit
                    End If

                Next

                '運用設定への履歴書き込み(品名コードを変更しました [旧コード]から[新コード]　品名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' For old P-1 and new P-2 the remark reads 商品コードを[P-1]から[P-2]に変更.
                Dim strBIKOU_1 As String = "商品コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strHINNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeHinCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeHinCdExit
                End If

            Next  'コードでのLoop 終了

            ' Reached only if every pair finished; an exception or any GoTo leaves the result at
            ' -255.
            ChangeHinCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeHinCdExit:

        Return ChangeHinCd

    End Function

    ''' <summary>
    ''' 納入先コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeNounyuCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions. This kind has no case-only duplicate check.
        ChangeNounyuCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbNouNyuL99を参考の事

        ' Read from NOUNYU_NM1 and NOUNYU_NM2 of the old record for the history row.
        Dim strNounyuNm As String       '納入先名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Nounyusaki("", m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' The search is by code with an empty first argument. 0 means found and 15
                ' means not found.
                If intRtn = 0 Then
                    ' Both name parts are trimmed and joined by one space, as for customers.
                    strNounyuNm = gusrFK02_Nounyu.NOUNYU_NM1.Trim & " " & gusrFK02_Nounyu.NOUNYU_NM2.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeNounyuCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeNounyuCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Nounyusaki("", m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeNounyuCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeNounyuCdExit
                End If

                ' The delivery address master comes first, then the headers and history
                ' headers that carry NOUNYU_CD.
                typCdChanges = New typCdChange
                typCdChanges.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' These headers hold NOUNYU_CD directly; none of them is in LockRec's join list,
                ' so each locks its own rows through CNTER.
                typCdChanges.SetValue("D01_MIT_HD", "見積ヘッダ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D06_JYU_HD", "受注ヘッダ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "NOUNYU_CD")
                clsCdChanges.Add(typCdChanges)

                ' Lock and update alternate per entry, in the order the list was built.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeNounyuCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeNounyuCdExit
                    End If

                Next

                '運用設定への履歴書き込み(納入先コードを変更しました [旧コード]から[新コード]　納入先名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "納入先コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' The delivery address name read from the old record is logged with the pair.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strNounyuNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeNounyuCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeNounyuCdExit
                End If

            Next  'コードでのLoop 終了

            ' Set only when every pair has been renamed, logged and not cancelled.
            ChangeNounyuCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeNounyuCdExit:

        Return ChangeNounyuCd

    End Function

    ''' <summary>
    ''' 直送先コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeChokusoCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions. This kind has no case-only duplicate check.
        ChangeChokusoCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbChokusoC99を参考の事

        ' Read from CHOKUSO_NM1 and CHOKUSO_NM2 of the old record. This function builds no list;
        ' its tables come from the Select below.
        Dim strChokusoNm As String      '直送先名
        Dim intRtn As Integer

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Chokuso("", m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                If intRtn = 0 Then
                    ' Trimmed name parts joined by one space.
                    strChokusoNm = gusrFK02_Chokuso.CHOKUSO_NM1.Trim & " " & gusrFK02_Chokuso.CHOKUSO_NM2.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeChokusoCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeChokusoCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Chokuso("", m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeChokusoCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeChokusoCdExit
                End If

                ' Tables come from a fixed Select over j from 0 to 4 rather than a list.
                ' Adding a table means raising the upper bound and adding a Case.
                For j As Integer = 0 To 4

                    ' Each Case from 0 to 4 sets all three names before they are used, and Case
                    ' Else jumps past the lock and update, so no name is read unset.
                    Dim strTable As String
                    Dim strJpnNm As String
                    Dim strColNm As String

                    ' j picks the entry: 0 is the direct-delivery master itself, 1 and 2 the order
                    ' and purchase headers, 3 and 4 their history headers, all in CHOKUSO_CD.
                    Select Case j
                        Case 0
                            strTable = "M34_CHOKUSOSAKI"
                            strJpnNm = "直送先マスタ"
                            strColNm = "CHOKUSO_CD"

                        Case 1
                            strTable = "D21_HTU_HD"
                            strJpnNm = "発注ヘッダ"
                            strColNm = "CHOKUSO_CD"

                        Case 2
                            strTable = "D31_SIR_HD"
                            strJpnNm = "仕入ヘッダ"
                            strColNm = "CHOKUSO_CD"

                        Case 3
                            strTable = "DR21_HTU_HD_LOG"
                            strJpnNm = "発注履歴ヘッダ"
                            strColNm = "CHOKUSO_CD"

                        Case 4
                            strTable = "DR31_SIR_HD_LOG"
                            strJpnNm = "仕入履歴ヘッダ"
                            strColNm = "CHOKUSO_CD"

                        ' Never taken while the loop runs 0 to 4; it only matters if the bound is
                        ' raised without a matching Case.
                        Case Else
                            GoTo NextTable

                    End Select

                    'ロック
                    intRtn = LockRec(strTable, strJpnNm, strColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeChokusoCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(strTable, strJpnNm, strColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeChokusoCdExit
                    End If

' Placed just before Next so that a skipped index still advances the loop.
NextTable:
                Next

                '運用設定への履歴書き込み(直送先コードを変更しました [旧コード]から[新コード]　直送先名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "直送先コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logged after all five tables have been renamed for this pair.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strChokusoNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeChokusoCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeChokusoCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeChokusoCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeChokusoCdExit:

        Return ChangeChokusoCd

    End Function

    ''' <summary>
    ''' 倉庫コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeSoukoCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions; a warehouse code is at most 4 characters
        ' per ChangeErrCheck.
        ChangeSoukoCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbSoukoC99を参考の事

        ' Read from SOUKO_NM of the old record; warehouses have a single name part, so no space is
        ' added.
        Dim strSoukoNm As String        '倉庫名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Souko(m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                If intRtn = 0 Then
                    ' Single trimmed name with nothing joined.
                    strSoukoNm = gusrFK02_Souko.SOUKO_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeSoukoCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeSoukoCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Souko(m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeSoukoCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeSoukoCdExit
                End If

                typCdChanges = New typCdChange
                ' Warehouse master first, then bodies, the three in/out header columns,
                ' production, history, product masters and totals.
                typCdChanges.SetValue("M50_SOUKO", "倉庫マスタ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D02_MIT_BD", "見積ボディ", "SOUKO_CD")
                ' D02_MIT_BD is not in LockRec's join list, so its own rows take the lock.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D07_JYU_BD", "受注ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D12_URI_BD", "売上ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D22_HTU_BD", "発注ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D32_SIR_BD", "仕入ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The in/out header holds a warehouse in three columns. Each gets its own
                ' UPDATE, so one header row can be changed up to three times.
                typCdChanges.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "NYUSOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "SYUSOUKO_CD")
                ' Second of the three D41_NYUSYU_HD columns. A header row holding the old code in
                ' both NYUSOUKO_CD and SYUSOUKO_CD is changed by this entry and by the one above.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "IDOSOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D42_NYUSYU_BD", "入出庫ボディ", "SOUKO_CD")
                ' LockRec locks the D41_NYUSYU_HD header rows for this body table, joined on
                ' DATA_NO; the three header entries above have already changed those headers' own
                ' warehouse columns.
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                ' Production header and body both carry SOUKO_CD, and neither is in LockRec's join
                ' list.
                typCdChanges.SetValue("D61_PRD_HD", "生産ヘッダ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D62_PRD_BD", "生産ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR22_HTU_BD_LOG", "発注履歴ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR32_SIR_BD_LOG", "仕入履歴ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "NYUSOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "SYUSOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "IDOSOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR42_NYUSYU_BD_LOG", "入出庫履歴ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR61_PRD_HD_LOG", "生産ヘッダ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR62_PRD_BD_LOG", "生産ボディ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The product master holds a warehouse in SOUKO_CD, so product rows follow the
                ' rename.
                typCdChanges.SetValue("M52_HIN", "商品マスタ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M53_SOUKO_HIN", "倉庫別商品マスタ", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR52_HIN_LOG", "商品履歴", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' Last entry for warehouses; ChangeHinCd renames R31_SOUKO_HIN in its HIN_CD
                ' column.
                typCdChanges.SetValue("R31_SOUKO_HIN", "倉庫別商品累計", "SOUKO_CD")
                clsCdChanges.Add(typCdChanges)


                ' Every entry is locked and then updated before the next entry is touched.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    ' Copy of the stored entry for this pass.
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeSoukoCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeSoukoCdExit
                    End If

                Next

                '運用設定への履歴書き込み(倉庫コードを変更しました [旧コード]から[新コード]　倉庫名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "倉庫コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the warehouse name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strSoukoNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeSoukoCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeSoukoCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeSoukoCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeSoukoCdExit:

        Return ChangeSoukoCd

    End Function

    ''' <summary>
    ''' 事業所コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeJigyouCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions; an office code is at most 2 characters per
        ' ChangeErrCheck.
        ChangeJigyouCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbJigyouC99を参考の事

        ' Read from JIGYOU_NM of the old office record.
        Dim strJigyouNm As String   '事業所名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)
        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Jigyou(m_ChgList(i).OldCd, False)
                ' The office search passes only the code and False, unlike the customer, supplier,
                ' product, delivery, direct-delivery, warehouse, staff and account searches, which
                ' also pass SiyoAll.
                If intRtn = 0 Then
                    strJigyouNm = gusrFK02_Jigyou.JIGYOU_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeJigyouCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeJigyouCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Jigyou(m_ChgList(i).NewCd, False)

                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeJigyouCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeJigyouCdExit
                End If

                ' Document headers and their history come first, then masters that belong to
                ' an office, then the total tables.
                typCdChanges = New typCdChange
                ' Except D81_SHA_HD, which LockRec sends through its body-table branch, the
                ' headers in this list are not in LockRec's join list and lock their own rows.
                typCdChanges.SetValue("M20_JIGYOUSYO", "事業所マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D01_MIT_HD", "見積ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D06_JYU_HD", "受注ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D21_HTU_HD", "発注ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D31_SIR_HD", "仕入ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                typCdChanges.SetValue("D61_PRD_HD", "生産ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D71_NYUKN_HD", "入金ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D81_SHA_HD", "支払ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR21_HTU_HD_LOG", "発注履歴ボディ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR61_PRD_HD_LOG", "生産履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                '以下非明細テーブル
                typCdChanges = New typCdChange
                ' The department master belongs to an office through JIGYOU_CD, so departments
                ' follow the rename.
                typCdChanges.SetValue("M28_BUKA", "部課マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The customer, delivery, direct-delivery, supplier, warehouse and product masters
                ' each record an office and are renamed one after another.
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M34_CHOKUSOSAKI", "直送先マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M50_SOUKO", "倉庫マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M52_HIN", "商品マスタ", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR32_TOKSK_LOG", "得意先履歴", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR52_HIN_LOG", "商品履歴", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                '累計テーブル系
                typCdChanges = New typCdChange
                ' Customer and supplier totals carry JIGYOU_CD and are renamed last for this pair.
                typCdChanges.SetValue("R11_URINYUKN", "得意先売上入金累計", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R12_SEIQ", "得意先請求累計", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R22_SIHA", "仕入先支払累計", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "JIGYOU_CD")
                clsCdChanges.Add(typCdChanges)

                ' Entries are locked and updated one at a time in list order.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeJigyouCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeJigyouCdExit
                    End If

                Next

                '運用設定への履歴書き込み(事業所コードを変更しました [旧コード]から[新コード]　事業所名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "事業所コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the office name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strJigyouNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeJigyouCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeJigyouCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeJigyouCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeJigyouCdExit:

        Return ChangeJigyouCd

    End Function

    ''' <summary>
    ''' 部課コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeBukaCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions; a department code is at most 4 characters.
        ChangeBukaCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbBukeC99を参考の事

        ' Read from BUKA_NM of the old department record.
        Dim strBukaNm As String         '部課名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Buka(m_ChgList(i).OldCd, False, "")
                If intRtn = 0 Then
                    ' Single trimmed name.
                    strBukaNm = gusrFK02_Buka.BUKA_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeBukaCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeBukaCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Buka(m_ChgList(i).NewCd, False, "")
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeBukaCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeBukaCdExit
                End If

                typCdChanges = New typCdChange
                ' Department master first, then every header that records a department and its
                ' history, then the staff master.
                typCdChanges.SetValue("M28_BUKA", "部課マスタ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D01_MIT_HD", "見積ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D06_JYU_HD", "受注ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D21_HTU_HD", "発注ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D31_SIR_HD", "仕入ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' D61_PRD_HD is not in LockRec's join list, so its own rows take the lock.
                typCdChanges.SetValue("D61_PRD_HD", "生産ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D71_NYUKN_HD", "入金ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D81_SHA_HD", "支払ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                '2012.01.20 生産追加
                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR61_PRD_HD_LOG", "生産履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                '以下非明細テーブル
                typCdChanges = New typCdChange
                ' Staff records carry BUKA_CD, so the staff master is renamed along with the
                ' documents.
                typCdChanges.SetValue("M29_TANTO", "担当者マスタ", "BUKA_CD")
                clsCdChanges.Add(typCdChanges)

                ' Lock then update per entry, in list order.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeBukaCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)

                    If intRtn < 0 Then
                        GoTo ChangeBukaCdExit
                    End If

                Next


                '運用設定への履歴書き込み(部課コードを変更しました [旧コード]から[新コード]　部課名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "部課コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the department name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strBukaNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeBukaCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeBukaCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeBukaCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeBukaCdExit:

        Return ChangeBukaCd

    End Function

    ''' <summary>
    ''' 担当者コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeTanCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions. ChangeInpman also runs for each pair before
        ' the history row is written.
        ChangeTanCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbTanC99を参考の事

        ' Read from TAN_NM of the old staff record.
        Dim strTan_NM As String         '担当者名
        Dim intRtn As Integer
        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Tanto(m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                If intRtn = 0 Then
                    ' Single trimmed name.
                    strTan_NM = gusrFK02_Tanto.TAN_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeTanCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeTanCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Tanto(m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeTanCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeTanCdExit
                End If

                ' The staff master comes first, then settings, logs, documents, and the tables
                ' that hold the code as EIG_TNT_CD.
                typCdChanges = New typCdChange
                ' Staff master first; INPMAN columns are not in this list and are handled
                ' afterwards by ChangeInpman.
                typCdChanges.SetValue("M29_TANTO", "得意先担当者マスタ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' C11_KOUMOKU holds rows per staff member in TAN_CD, so those rows follow the
                ' rename.
                typCdChanges.SetValue("C11_KOUMOKU", "項目スキップM", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                '運用設定にはロックがかかることはないので
                'コードの更新を行うだけでよい
                typCdChanges = New typCdChange
                ' C15_UNYO goes through LockRec and ChangeRec like every other entry in the
                ' list.
                typCdChanges.SetValue("C15_UNYO", "運用設定マスタ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' C16_OPERATION_LOG is one of the four tables LockRec reads through KAISYA_CD
                ' rather than CNTER, so its lock query does not refer to CNTER.
                typCdChanges.SetValue("C16_OPERATION_LOG", "操作ログ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D01_MIT_HD", "見積ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D06_JYU_HD", "受注ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D21_HTU_HD", "発注ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D31_SIR_HD", "仕入ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D61_PRD_HD", "生産ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D71_NYUKN_HD", "入金ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D81_SHA_HD", "支払ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR61_PRD_HD_LOG", "生産履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                '売掛・請求残高マスタ 'EIG_TNT_CDを請求・仕入先と合わせる
                typCdChanges = New typCdChange
                ' These tables hold the staff code in EIG_TNT_CD rather than TAN_CD.
                typCdChanges.SetValue("LS10_SIHA", "支払締切データ", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("LU10_SEIQ", "請求締切データ", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The permission master holds TAN_CD and is renamed with the other masters.
                typCdChanges.SetValue("M30_KENGEN", "担当者権限マスタ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The customer, supplier and warehouse masters and the customer and supplier
                ' history hold the staff code as EIG_TNT_CD.
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M50_SOUKO", "倉庫マスタ", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M93_TANTO_YOSAN", "担当者予算マスタ", "TAN_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR32_TOKSK_LOG", "得意先履歴", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "EIG_TNT_CD")
                clsCdChanges.Add(typCdChanges)

                ' Each entry is locked and then updated; ChangeInpman runs only after every listed
                ' table has succeeded.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeTanCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeTanCdExit
                    End If

                Next

                '入力担当者の変更
                intRtn = ChangeInpman(m_ChgList(i).OldCd, m_ChgList(i).NewCd, PO_ErrMsg)
                ' A failing INPMAN table ends the call with -255 after all listed tables, and the
                ' INPMAN tables before it in name order, are already renamed; no history row is
                ' written for the pair.
                If intRtn < 0 Then
                    GoTo ChangeTanCdExit
                End If

                '運用設定への履歴書き込み(担当者コードを変更しました [旧コード]から[新コード]　担当者名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "担当者コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the staff name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strTan_NM, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeTanCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeTanCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeTanCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeTanCdExit:

        Return ChangeTanCd

    End Function

    ''' <summary>
    ''' 口座コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeKozaCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions; an account code is at most 7 characters.
        ChangeKozaCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbKouzaC99を参考の事

        ' Read from KOZA_NM of the old account record.
        Dim strKozaNm As String       '口座名
        Dim intRtn As Integer
        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Koza(m_ChgList(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll)
                If intRtn = 0 Then
                    ' Single trimmed name.
                    strKozaNm = gusrFK02_Koza.KOZA_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeKozaCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeKozaCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Koza(m_ChgList(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll)
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeKozaCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeKozaCdExit
                End If

                typCdChanges = New typCdChange
                ' Account master first, then the payment body tables, the company and office
                ' masters, fees, and the customer and supplier masters with their history.
                typCdChanges.SetValue("M24_KOZA", "口座マスタ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)


                typCdChanges = New typCdChange
                ' LockRec locks the D71_NYUKN_HD header rows for this body table, joined on
                ' DATA_NO.
                typCdChanges.SetValue("D72_NYUKN_BD", "入金ボディ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' D82_SHA_BD is not in LockRec's join list, so its own rows are locked.
                typCdChanges.SetValue("D82_SHA_BD", "支払ボディ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR72_NYUKN_BD_LOG", "入金履歴ボディ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR82_SHA_BD_LOG", "支払履歴ボディ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The company master holds an account in KOZA_CD and is renamed like any other
                ' table.
                typCdChanges.SetValue("M02_KAISYA", "会社マスタ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' The office master holds up to four accounts in KOZA_CD_1 to KOZA_CD_4, and
                ' each column is renamed separately.
                typCdChanges.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_1")
                clsCdChanges.Add(typCdChanges)


                typCdChanges = New typCdChange
                ' An office row holding the old code in two of the four slots is changed in both,
                ' one UPDATE per column.
                typCdChanges.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_2")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_3")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_4")
                clsCdChanges.Add(typCdChanges)


                typCdChanges = New typCdChange
                ' M25_FURI_TESURYO is one of the four tables LockRec reads through KAISYA_CD
                ' rather than CNTER.
                typCdChanges.SetValue("M25_FURI_TESURYO", "振込手数料マスタ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR32_TOKSK_LOG", "得意先履歴", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "KOZA_CD")
                clsCdChanges.Add(typCdChanges)

                ' Lock and update alternate per entry in list order.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeKozaCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeKozaCdExit
                    End If

                Next

                '運用設定への履歴書き込み(口座コードを変更しました [旧コード]から[新コード]　口座名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "口座コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the account name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strKozaNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeKozaCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeKozaCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeKozaCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeKozaCdExit:

        Return ChangeKozaCd

    End Function

    ''' <summary>
    ''' 得意先分類_コード変更 メイン処理
    ''' </summary>
    ''' <param name="PI_Kbn">      区分[1-5]</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeTokskBnrCd(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer

        ' PI_Kbn is the category slot, 1 to 5. It selects the master rows and is appended to
        ' the column name in the customer master and its history.
        ChangeTokskBnrCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbTokuiBC99を参考の事

        ' Read from BNR_NM of the old category record found with the slot in PI_Kbn.
        Dim strTokBnrNm As String       '得意先分類名
        Dim intRtn As Integer

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1


                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_TokskBnr(PI_Kbn, m_ChgList(i).OldCd, False)
                If intRtn = 0 Then
                    ' Single trimmed category name.
                    strTokBnrNm = gusrFK02_TokskBnr.BNR_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeTokskBnrCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeTokskBnrCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_TokskBnr(PI_Kbn, m_ChgList(i).NewCd, False)
                ' The new code is searched with the same PI_Kbn as the old one, and judged by 0,
                ' negative and other values as in the other functions.
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeTokskBnrCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeTokskBnrCdExit
                End If

                ' j runs from 0 to 2: the category master filtered by slot, then the numbered
                ' column in the customer master and in its history.
                For j As Integer = 0 To 2

                    ' Declared in the loop; every Case from 0 to 2 assigns all three names before
                    ' they are used.
                    Dim strTable As String
                    Dim strJpnNm As String
                    Dim strColNm As String
                    ' Initialised on every pass, because a Dim with an initializer runs each time
                    ' through the loop, so passes 1 and 2 do not inherit the slot filter set in
                    ' pass 0.
                    Dim strOther As String = ""

                    Select Case j
                        Case 0
                            strTable = "M31_TOKSK_BNR"
                            strJpnNm = "得意先分類マスタ"
                            ' The master's column carries no slot number; the slot is given
                            ' through strOther instead.
                            strColNm = "TOKSK_BNR_CD"
                            ' All slots share one master table, so its rows are narrowed by
                            ' TOKSK_BNR_KBN. PI_Kbn goes into the SQL as it is and must be a
                            ' plain digit.
                            strOther = " TOKSK_BNR_KBN = '" & PI_Kbn & "' AND "

                        Case 1
                            strTable = "M32_TOKSK"
                            ' In the customer master each slot has its own column, so here the
                            ' slot picks the column name rather than adding a condition.
                            strJpnNm = "得意先マスタ"
                            ' PI_Kbn is appended to the column name: 3 gives TOKSK_BNR_CD3.
                            strColNm = "TOKSK_BNR_CD" & PI_Kbn

                        Case 2
                            strTable = "MR32_TOKSK_LOG"
                            strJpnNm = "得意先履歴"
                            ' Same numbered column in the history table; slot 5 gives
                            ' TOKSK_BNR_CD5.
                            strColNm = "TOKSK_BNR_CD" & PI_Kbn

                        ' Never taken while j runs 0 to 2.
                        Case Else
                            GoTo NextTable
                    End Select


                    'ロック
                    intRtn = LockRec(strTable, strJpnNm, strColNm, m_ChgList(i).OldCd, PO_ErrMsg, strOther)
                    ' strOther is empty for the two numbered columns, so only the master
                    ' lookup is narrowed by slot.
                    If intRtn < 0 Then
                        GoTo ChangeTokskBnrCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(strTable, strJpnNm, strColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg, strOther)
                    If intRtn < 0 Then
                        GoTo ChangeTokskBnrCdExit
                    End If

' Sits before Next so that a skipped index still advances the loop.
NextTable:
                Next

                '運用設定への履歴書き込み(得意先分類コードを変更しました [旧コード]から[新コード]　得意先分類名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' The remark names the codes only. For slot 2 with old 01 and new 02 it reads
                ' 得意先分類コードを[01]から[02]に変更, the same text a slot 3 rename of those codes would give.
                Dim strBIKOU_1 As String = "得意先分類コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strTokBnrNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeTokskBnrCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeTokskBnrCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeTokskBnrCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeTokskBnrCdExit:

        Return ChangeTokskBnrCd

    End Function

    ''' <summary>
    ''' 仕入先分類_コード変更 メイン処理
    ''' </summary>
    ''' <param name="PI_Kbn">      区分[1-5]</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeSirskBnrCd(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer

        ' PI_Kbn is the supplier category slot, 1 to 5, used the same way as in
        ' ChangeTokskBnrCd.
        ChangeSirskBnrCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbSiireBC99を参考の事

        ' Read from BNR_NM of the old supplier category found with PI_Kbn.
        Dim strSirskBnrNm As String     '仕入先分類名
        Dim intRtn As Integer

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_SirskBnr(PI_Kbn, m_ChgList(i).OldCd, False)

                If intRtn = 0 Then
                    ' Single trimmed category name.
                    strSirskBnrNm = gusrFK02_SirskBnr.BNR_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeSirskBnrCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeSirskBnrCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_SirskBnr(PI_Kbn, m_ChgList(i).NewCd, False)

                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeSirskBnrCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeSirskBnrCdExit
                End If

                ' Three fixed passes: the category master with its slot filter, the numbered
                ' supplier master column, and the numbered history column.
                For j As Integer = 0 To 2

                    Dim strTable As String
                    Dim strJpnNm As String
                    Dim strColNm As String
                    ' Reset to empty on every pass, so only pass 0 carries the slot filter.
                    Dim strOther As String = ""

                    Select Case j
                        Case 0
                            strTable = "M41_SIRSK_BNR"
                            strJpnNm = "仕入先分類マスタ"
                            ' The master's column has no slot suffix; the slot goes in through
                            ' strOther.
                            strColNm = "SIRSK_BNR_CD"
                            ' The master holds all slots, so its rows are narrowed by
                            ' SIRSK_BNR_KBN.
                            strOther = " SIRSK_BNR_KBN = '" & PI_Kbn & "' AND "

                        Case 1
                            strTable = "M42_SIRSK"
                            strJpnNm = "仕入先マスタ"
                            ' PI_Kbn is appended to the column name: 2 gives SIRSK_BNR_CD2.
                            strColNm = "SIRSK_BNR_CD" & PI_Kbn

                        Case 2
                            strTable = "MR42_SIRSK_LOG"
                            strJpnNm = "仕入先履歴"
                            ' The history table uses the same numbered column; slot 4 gives
                            ' SIRSK_BNR_CD4.
                            strColNm = "SIRSK_BNR_CD" & PI_Kbn

                        Case Else
                            GoTo NextTable

                    End Select

                    'ロック
                    intRtn = LockRec(strTable, strJpnNm, strColNm, m_ChgList(i).OldCd, PO_ErrMsg, strOther)
                    If intRtn < 0 Then
                        GoTo ChangeSirskBnrCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(strTable, strJpnNm, strColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg, strOther)
                    If intRtn < 0 Then
                        GoTo ChangeSirskBnrCdExit
                    End If

' Before Next so that a skipped index still advances the loop.
NextTable:
                Next

                '運用設定への履歴書き込み(仕入先分類コードを変更しました [旧コード]から[新コード]　仕入先分類名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' The remark gives the two codes but not the slot number.
                Dim strBIKOU_1 As String = "仕入先分類コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strSirskBnrNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeSirskBnrCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeSirskBnrCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeSirskBnrCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeSirskBnrCdExit:

        Return ChangeSirskBnrCd

    End Function

    ''' <summary>
    ''' 品名分類_コード変更 メイン処理
    ''' </summary>
    ''' <param name="PI_Kbn">      区分[1-6]</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeHinBnrCd(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer

        ' PI_Kbn is the product category slot, 1 to 6, used the same way as in
        ' ChangeTokskBnrCd.
        ChangeHinBnrCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbHinBC99を参考の事

        ' Read from BNR_NM of the old product category found with PI_Kbn.
        Dim strHinBnrNm As String       '商品分類名
        Dim intRtn As Integer

        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_HinBnr(PI_Kbn, m_ChgList(i).OldCd, False)
                If intRtn = 0 Then
                    ' Single trimmed category name.
                    strHinBnrNm = gusrFK02_HinBnr.BNR_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeHinBnrCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeHinBnrCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_HinBnr(PI_Kbn, m_ChgList(i).NewCd, False)
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeHinBnrCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeHinBnrCdExit
                End If

                ' Three fixed passes over the category master and the numbered columns in the
                ' product master and its history.
                For j As Integer = 0 To 2

                    Dim strTable As String
                    Dim strJpnNm As String
                    Dim strColNm As String
                    ' Reset on each pass, so passes 1 and 2 run with no extra condition.
                    Dim strOther As String = ""

                    Select Case j
                        Case 0
                            strTable = "M51_HIN_BNR"
                            strJpnNm = "商品分類マスタ"
                            ' Master column without a slot suffix; the slot goes in through
                            ' strOther.
                            strColNm = "HIN_BNR_CD"
                            ' The master holds all slots, so its rows are narrowed by
                            ' HIN_BNR_KBN.
                            strOther = " HIN_BNR_KBN = '" & PI_Kbn & "' AND "

                        Case 1
                            strTable = "M52_HIN"
                            strJpnNm = "商品マスタ"
                            ' PI_Kbn is appended to the column name: 6 gives HIN_BNR_CD6.
                            strColNm = "HIN_BNR_CD" & PI_Kbn

                        Case 2
                            strTable = "MR52_HIN_LOG"
                            strJpnNm = "商品履歴"
                            ' Numbered column in the product history; slot 1 gives HIN_BNR_CD1.
                            strColNm = "HIN_BNR_CD" & PI_Kbn

                        Case Else
                            GoTo NextTable

                    End Select

                    'ロック
                    intRtn = LockRec(strTable, strJpnNm, strColNm, m_ChgList(i).OldCd, PO_ErrMsg, strOther)
                    If intRtn < 0 Then
                        GoTo ChangeHinBnrCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(strTable, strJpnNm, strColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg, strOther)
                    If intRtn < 0 Then
                        GoTo ChangeHinBnrCdExit
                    End If

' Before Next so that a skipped index still advances the loop.
NextTable:
                Next

                '運用設定への履歴書き込み(商品分類コード区分を変更しました [旧コード]から[新コード]　商品分類名：XXXXXXXXXXXXXXX)
                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' The history text includes the slot number, so renames in different slots can
                ' be told apart.
                Dim strBIKOU_1 As String = "商品分類コード" & PI_Kbn & "を[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the category name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strHinBnrNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeHinBnrCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeHinBnrCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeHinBnrCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeHinBnrCdExit:

        Return ChangeHinBnrCd

    End Function

    ''' <summary>
    ''' 地区コード変更 メイン処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeTikuCd(ByRef PO_ErrMsg As String) As Integer

        ' Same flow as the other change functions; an area code is at most 4 characters.
        ChangeTikuCd = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbChikuC99を参考の事

        ' Read from BNR_NM of the old area record.
        Dim strTikuNm As String        '地区名
        Dim intRtn As Integer

        Dim typCdChanges As typCdChange
        Dim clsCdChanges As New List(Of typCdChange)
        Try

            PO_ErrMsg = ""

            '========================================
            ' コード変更できる状態かのチェック
            '========================================
            For i As Integer = 0 To m_ChgList.Count - 1

                '対象コードの存在チェック
                intRtn = FK02.FK02_Search_Tiku(m_ChgList(i).OldCd, False)
                If intRtn = 0 Then
                    ' The area name is read from BNR_NM.
                    strTikuNm = gusrFK02_Tiku.BNR_NM.Trim
                ElseIf intRtn = 15 Then
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] は登録されていません"
                    GoTo ChangeTikuCdExit
                Else
                    PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] のチェックに失敗しました"
                    GoTo ChangeTikuCdExit
                End If

                '変更後コードの存在チェック
                intRtn = FK02.FK02_Search_Tiku(m_ChgList(i).NewCd, False)
                If intRtn = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] は既に登録されているため指定できません"
                    GoTo ChangeTikuCdExit
                ElseIf intRtn < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] のチェックに失敗しました"
                    GoTo ChangeTikuCdExit
                End If

                typCdChanges = New typCdChange
                ' Area master first, then headers and their history, the closing data, then the
                ' customer and supplier masters.
                typCdChanges.SetValue("M27_TIKU", "地区マスタ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                ' None of the headers in this list is in LockRec's join list, so each locks its
                ' own rows through CNTER.
                typCdChanges.SetValue("D01_MIT_HD", "見積ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D06_JYU_HD", "受注ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D11_URI_HD", "売上ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D21_HTU_HD", "発注ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("D31_SIR_HD", "仕入ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                '売掛・請求残高マスタ
                typCdChanges = New typCdChange
                ' The closing data for payments and billing also carries TIKU_CD.
                typCdChanges.SetValue("LS10_SIHA", "支払締切データ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("LU10_SEIQ", "請求締切データ", "TIKU_CD")
                ' LU10_SEIQ, like LS10_SIHA above, is locked through a KAISYA_CD select.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M32_TOKSK", "得意先マスタ", "TIKU_CD")
                ' Customer and supplier masters hold TIKU_CD, so their rows follow the rename.
                clsCdChanges.Add(typCdChanges)

                typCdChanges = New typCdChange
                typCdChanges.SetValue("M42_SIRSK", "仕入先マスタ", "TIKU_CD")
                clsCdChanges.Add(typCdChanges)

                ' Lock then update per entry.
                For j As Integer = 0 To clsCdChanges.Count - 1

                    Dim typData As typCdChange
                    typData = New typCdChange
                    typData = CType(clsCdChanges(j), typCdChange)

                    'ロック
                    intRtn = LockRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeTikuCdExit
                    End If

                    '対象テーブルのコード変更処理
                    intRtn = ChangeRec(typData.tblNm, typData.tblJpnNm, typData.ColNm, m_ChgList(i).NewCd, m_ChgList(i).OldCd, PO_ErrMsg)
                    If intRtn < 0 Then
                        GoTo ChangeTikuCdExit
                    End If

                Next

                '運用設定への履歴書き込み(地区コードを変更しました [旧コード]から[新コード]　地区名：XXXXXXXXXXXXXXX)

                Dim strPG_ID As String = "F70"
                Dim strKEY_VAL As String = ""
                Dim strUNYO_VAL As String = "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim strBIKOU_1 As String = "地区コードを[" & m_ChgList(i).OldCd & "]から[" & m_ChgList(i).NewCd & "]に変更"

                ' Logs the area name read before the rename.
                intRtn = FK01_WriteUnyoInfo(strPG_ID, strKEY_VAL, strUNYO_VAL, strBIKOU_1, PO_ErrMsg, False, False, m_chgTime & " " & m_inpmanNm, strTikuNm, "", "")
                If intRtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    GoTo ChangeTikuCdExit
                End If

                'フォームの進行状況を進める
                m_frmSyori.CountUp(0)

                'Formに貼るとS-Phase書き込み中に下にあるFormが書き換わらないのが解消されるのでいれておく
                Application.DoEvents()

                '操作の中止が行われた場合
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ChangeTikuCdExit
                End If

            Next  'コードでのLoop 終了

            ChangeTikuCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

ChangeTikuCdExit:

        Return ChangeTikuCd

    End Function

    ''' <summary>
    ''' 入力担当者 コード変更 メイン処理
    ''' </summary>
    ''' <param name="PI_OldCd">      旧コード</param>
    ''' <param name="PI_NewCd">      新コード</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeInpman(ByVal PI_OldCd As String, ByVal PI_NewCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only after every table found has been locked and updated. The first
        ' failure stops the loop, and tables earlier in the order are left already changed.
        ChangeInpman = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbHinBC99を参考の事

        ' Holds the LockRec and ChangeRec result for each table found.
        Dim intRtn As Integer
        Dim strCommand As String        '実行コマンド
        ' Starts as Nothing so the Finally block can tell whether a DataSet was ever made.
        Dim objDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            strCommand = ""

            ' Lists the user tables (xtype 'U') that hold an INPMAN column, using the SQL
            ' Server system views. Tables added later with that column are picked up without
            ' editing this code.
            strCommand = "SELECT "
            strCommand = strCommand & " SYSOBJ.name AS TABLE_NAME "
            strCommand = strCommand & "FROM "
            strCommand = strCommand & " syscolumns AS SYSCOL, "
            ' sysobjects supplies each table's name and type and syscolumns each column's name;
            ' the WHERE joins the two on id.
            strCommand = strCommand & " sysobjects AS SYSOBJ "

            strCommand = strCommand & "WHERE "
            strCommand = strCommand & " SYSOBJ.xtype = 'U' AND "
            ' Column names are unique within a table, so a table with an INPMAN column appears
            ' once in the result.
            strCommand = strCommand & " SYSCOL.id = SYSOBJ.id AND "
            strCommand = strCommand & " SYSCOL.name = 'INPMAN' AND "
            ' Tables whose names start with W are left out.
            strCommand = strCommand & " SYSOBJ.name NOT LIKE 'W%' "

            ' Ordering by name makes every run lock and update the tables in the same
            ' sequence.
            strCommand = strCommand & "ORDER BY SYSOBJ.name"

            objDs = New DataSet
            ' The catalog query runs on gcnnMain, the same connection the locks and updates below
            ' use.
            Select Case gcnnMain.ExecuteAdapter(strCommand, objDs, "")
                ' Inv is accepted the same as Ok, and the loop then runs over whatever rows
                ' came back.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' The query rows arrive in the first table of objDs, one TABLE_NAME per row,
                    ' in name order.
                    Dim objDt1 As DataTable = objDs.Tables(0)

                    ' For each table found, LockRec and then ChangeRec run before the next table
                    ' is touched.
                    For i As Integer = 0 To objDt1.Rows.Count - 1

                        ' These three tables hold INPMAN but are never renamed.
                        If objDt1.Rows(i)("TABLE_NAME").ToString() = "C21_NENGO" Or
                           objDt1.Rows(i)("TABLE_NAME").ToString() = "M01_KAZEI_HD" Or
                           objDt1.Rows(i)("TABLE_NAME").ToString() = "M01_KAZEI_BD" Then

                            ' Only these three names are skipped; every other table found is
                            ' locked and renamed.
                            Continue For
                        End If

                        'ロック
                        intRtn = LockRec(objDt1.Rows(i)("TABLE_NAME").ToString(), "", "INPMAN", PI_OldCd, PO_ErrMsg)
                        ' The Japanese name is passed empty, so LockRec and ChangeRec show the raw
                        ' table name. If a table found here is in LockRec's join list, its header
                        ' rows are locked, with INPMAN compared on the body alias.
                        If intRtn < 0 Then
                            GoTo ChangeInpmanExit
                        End If

                        '対象テーブルのコード変更処理
                        intRtn = ChangeRec(objDt1.Rows(i)("TABLE_NAME").ToString(), "", "INPMAN", PI_NewCd, PI_OldCd, PO_ErrMsg)
                        ' An UPDATE failure also ends the loop, leaving tables earlier in name
                        ' order already changed.
                        If intRtn < 0 Then
                            GoTo ChangeInpmanExit
                        End If

                    Next

                    ' Disposed and cleared on success so the Finally block finds Nothing and skips
                    ' a second Dispose.
                    objDs.Dispose()
                    objDs = Nothing

                    ' Set only after every table found has been renamed.
                    ChangeInpman = 0
                ' Any status other than Ok or Inv means the table list could not be read, and no
                ' table is touched.
                Case Else
                    ' The result stays -255 and the caller receives this message.
                    PO_ErrMsg = "入力担当者列があるテーブル名の取得に失敗しました"
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            ' Jumps out of the Catch to the exit label, with the Finally block running on the way.
            GoTo ChangeInpmanExit
        Finally
            ' Errors from Dispose are ignored so they cannot replace the message already set.
            Try
                If Not IsNothing(objDs) Then
                    objDs.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

' Reached from the GoTo paths and by falling out of the Try; the value returned is whatever
' ChangeInpman holds.
ChangeInpmanExit:

        Return ChangeInpman

    End Function

    ''' <summary>
    ''' コード変更テーブルのロック
    ''' </summary>
    ''' <param name="PI_Table">Y ロッククエリーの発行対象テーブル</param>
    ''' <param name="PI_TableJpn">Y テーブル名の日本語名称</param>
    ''' <param name="PI_Col">      Y 旧コードが格納されているフィールド名称</param>
    ''' <param name="PI_OldCd">    Y 旧コードの値</param>
    ''' <param name="PO_ErrMsg">   N エラーメッセージ</param>
    ''' <param name="PI_OtherCond">N 条件（条件文の末尾に[ AND ]を指定する事）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function LockRec(ByVal PI_Table As String, ByVal PI_TableJpn As String, ByVal PI_Col As String, ByVal PI_OldCd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OtherCond As String = "") As Integer

        ' Stays -255 until the lock query returns Ok or Inv. LockErr exits with the busy
        ' message; any other result falls through to the generic lock failure message.
        LockRec = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbHinBC99を参考の事

        ' Built by one of four branches below, chosen by PI_Table.
        Dim strCommand As String        '実行コマンド
        ' Nothing until the query runs, so the Finally check skips Dispose when building the
        ' command fails.
        Dim objDs As DataSet = Nothing

        Try

            ' Cleared so that a 0 result returns empty text.
            PO_ErrMsg = ""

            ' An empty Japanese name makes the messages show the raw table name.
            If PI_TableJpn = "" Then
                PI_TableJpn = PI_Table
            End If

            strCommand = ""
            ' The SELECT is run only for its UPDLOCK; the rows it returns are never read. The
            ' lock lasts as long as whatever transaction is open on gcnnMain, and this
            ' function does not begin one.
            Select Case PI_Table

                ' For body tables, the lock is taken on the header rows joined on JDATA_NO. A
                ' header whose lines carry the old code is therefore held while those lines
                ' are renamed.
                Case "D07_JYU_BD"
                    ' The header's CNTER is selected, so for a sales-order body row with the old
                    ' code it is the matching header row that takes the UPDLOCK.
                    strCommand = "SELECT H.CNTER FROM D06_JYU_HD AS H WITH (UPDLOCK) "
                    strCommand = strCommand & "INNER JOIN " & PI_Table & " AS B ON "
                    ' The old code is quoted with each ' doubled, so O'K is sent as 'O''K'. The
                    ' column carries the B. prefix because it belongs to the body.
                    strCommand = strCommand & " B." & PI_Col & "  = '" & Replace(PI_OldCd, "'", "''") & "' AND "
                    ' Both header and body are limited to the current company, once in the
                    ' join and once in WHERE.
                    strCommand = strCommand & " B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    strCommand = strCommand & "WHERE H.KAISYA_CD = '" & gstrKaiCd & "' "

                Case "D22_HTU_BD"
                    ' Order bodies join their header on HDATA_NO instead of JDATA_NO.
                    strCommand = "SELECT H.CNTER FROM D21_HTU_HD AS H WITH (UPDLOCK) "
                    strCommand = strCommand & "INNER JOIN " & PI_Table & " AS B ON "
                    strCommand = strCommand & " B." & PI_Col & "  = '" & Replace(PI_OldCd, "'", "''") & "' AND "
                    ' The body is limited to the current company inside the join, and the header
                    ' in the WHERE below.
                    strCommand = strCommand & " B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    strCommand = strCommand & "WHERE "
                    strCommand = strCommand & " H.KAISYA_CD = '" & gstrKaiCd & "' "

                ' These body tables share a DATA_NO join to their header. D81_SHA_HD reaches
                ' the inner Case Else and is joined to itself.
                Case "D12_URI_BD",
                     "D32_SIR_BD",
                     "D42_NYUSYU_BD",
                     "D72_NYUKN_BD",
                     "D81_SHA_HD"

                    ' Header table for the body in PI_Table, chosen by the inner Select.
                    Dim strTblHD As String
                    ' Maps each body table to its header: D12_URI_BD to D11_URI_HD, D32_SIR_BD to
                    ' D31_SIR_HD, D42_NYUSYU_BD to D41_NYUSYU_HD, and D72_NYUKN_BD to
                    ' D71_NYUKN_HD.
                    Select Case PI_Table
                        Case "D12_URI_BD"
                            strTblHD = "D11_URI_HD"

                        Case "D32_SIR_BD"
                            strTblHD = "D31_SIR_HD"

                        Case "D42_NYUSYU_BD"
                            strTblHD = "D41_NYUSYU_HD"

                        Case "D72_NYUKN_BD"
                            strTblHD = "D71_NYUKN_HD"

                        Case Else
                            strTblHD = "D81_SHA_HD"

                    End Select

                    ' Same shape as the two branches above, with the header table picked just
                    ' before.
                    strCommand = "SELECT H.CNTER FROM " & strTblHD & " AS H WITH (UPDLOCK) "
                    strCommand = strCommand & "INNER JOIN " & PI_Table & " AS B ON "
                    strCommand = strCommand & " B." & PI_Col & "  = '" & Replace(PI_OldCd, "'", "''") & "' AND "
                    ' These pairs join on DATA_NO.
                    strCommand = strCommand & " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    ' WHERE has no trailing space, but the next piece starts with one, giving
                    ' WHERE H.KAISYA_CD = and the company code.
                    strCommand = strCommand & "WHERE"
                    strCommand = strCommand & " H.KAISYA_CD = '" & gstrKaiCd & "' "

                ' These tables are read through KAISYA_CD rather than CNTER. Any column would
                ' do, since only the lock matters. Every table that reaches the final Case
                ' Else must have a CNTER column.
                Case "C16_OPERATION_LOG", _
                     "LS10_SIHA", _
                     "LU10_SEIQ", _
                     "M25_FURI_TESURYO"

                    ' PI_OtherCond is used only in this form and in Case Else below. The join
                    ' forms above never include it.
                    strCommand = "SELECT KAISYA_CD FROM " & PI_Table & " WITH (UPDLOCK) WHERE "
                    ' The column is used without an alias, since only one table is read.
                    strCommand = strCommand & PI_Col & "  = '" & Replace(PI_OldCd, "'", "''") & "' AND "
                    ' Empty, or a condition ending in AND. For example, TOKSK_BNR_KBN = '2' AND
                    ' places the slot test between the code test and the company test.
                    strCommand = strCommand & PI_OtherCond
                    strCommand = strCommand & " KAISYA_CD = '" & gstrKaiCd & "' "

                Case Else

                    ' Default form for every other table: CNTER is selected from PI_Table itself,
                    ' filtered by the code, any extra condition and the company.
                    strCommand = "SELECT CNTER FROM " & PI_Table & " WITH (UPDLOCK) WHERE "
                    strCommand = strCommand & PI_Col & "  = '" & Replace(PI_OldCd, "'", "''") & "' AND "
                    strCommand = strCommand & PI_OtherCond
                    strCommand = strCommand & " KAISYA_CD = '" & gstrKaiCd & "' "

            End Select

            ' objDs is disposed and set to Nothing before Exit Function, and Finally disposes
            ' it only if it is still set.
            objDs = New DataSet
            ' Runs the select on gcnnMain and fills objDs; only the returned status is acted on.
            Select Case gcnnMain.ExecuteAdapter(strCommand, objDs, "")
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    objDs.Dispose()
                    objDs = Nothing
                    LockRec = 0
                    Exit Function

                ' LockErr keeps the result at -255, so callers stop on a busy row just as they
                ' do on any other failure.
                Case Com01Def.Com01Err.LockErr
                    ' Exit Function returns the -255 set at the top; the Finally block still runs.
                    PO_ErrMsg = "他の端末または他の処理で処理中のためロックできません。(" & PI_TableJpn & ")"
                    Exit Function

            End Select

            ' Reached for any status other than Ok, Inv and LockErr; the function then ends with
            ' -255.
            PO_ErrMsg = "ロックに失敗しました。(" & PI_TableJpn & ")"


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' An exception leaves the result at -255 with the exception text in PO_ErrMsg.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Dispose errors are swallowed so the message already set stays in place.
            Try
                If Not IsNothing(objDs) Then
                    objDs.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try

    End Function

    ''' <summary>
    ''' レコードのコード変更
    ''' </summary>
    ''' <param name="PI_Table">Y 処理を行うテーブル</param>
    ''' <param name="PI_TableJpn">Y テーブル名の日本語名称</param>
    ''' <param name="PI_Col">      Y 旧コードが格納されているフィールド名称</param>
    ''' <param name="PI_NewCd">    Y 新コードの値</param>
    ''' <param name="PI_OldCd">    Y 旧コードの値</param>
    ''' <param name="PO_ErrMsg">   N エラーメッセージ</param>
    ''' <param name="PI_OtherCond">N 条件（条件文の末尾に[ AND ]を指定する事）</param>
    ''' <returns>0=OK, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ChangeRec(ByVal PI_Table As String, ByVal PI_TableJpn As String, ByVal PI_Col As String, ByVal PI_NewCd As String, ByVal PI_OldCd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OtherCond As String = "") As Integer

        ' Stays -255 unless the UPDATE returns Ok or Inv. LockErr and every other result leave
        ' it negative with PO_ErrMsg set.
        ChangeRec = -255

        Try

            ' Cleared so that a 0 result returns empty text.
            PO_ErrMsg = ""

            ' An empty Japanese name falls back to the table name, so messages for
            ' ChangeInpman, which passes an empty name, still name the table.
            If PI_TableJpn = "" Then
                PI_TableJpn = PI_Table
            End If

            Dim strCommand As String
            strCommand = ""
            ' Only the code values are quoted, with each ' doubled: old code A'1 is written as
            ' 'A''1'. Table and column names are inserted as they are and must be plain
            ' identifiers.
            strCommand = "UPDATE " & PI_Table & " SET " & PI_Col & " = '" & Replace(PI_NewCd, "'", "''") & "' "
            ' The WHERE matches only rows still holding the old code, so running the same pair
            ' again later finds nothing to change.
            strCommand = strCommand & "WHERE "
            strCommand = strCommand & PI_Col & " = '" & Replace(PI_OldCd, "'", "''") & "' AND "
            ' PI_OtherCond sits between the code test and the company test, so it must end in
            ' AND. For category slot 3 the clause reads TOKSK_BNR_CD = 'old' AND
            ' TOKSK_BNR_KBN = '3' AND  KAISYA_CD = '...'.
            strCommand = strCommand & PI_OtherCond
            ' Every update is limited to the current company. Rows of other companies holding
            ' the same code are never changed.
            strCommand = strCommand & " KAISYA_CD = '" & gstrKaiCd & "' "


            ' The UPDATE runs on gcnnMain, the same connection LockRec used for its UPDLOCK, so
            ' both share whatever transaction is open on it.
            Select Case gcnnMain.RunSql(strCommand, 0)

                ' Inv is accepted the same as Ok. No other result counts as success.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                ' LockErr gets its own wording, separate from the general update failure below.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。(" & PI_TableJpn & ")"
                    ' Exit Function returns -255 without reaching the 0 below.
                    Exit Function

                Case Else
                    PO_ErrMsg = "更新に失敗しました。（" & PI_TableJpn & ")"
                    Exit Function

            End Select

            ' Reached only through the empty Ok and Inv case.
            ChangeRec = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text replaces any earlier message; the result stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' コード変更用のデータをファイルから読込む
    ''' </summary>
    ''' <param name="PI_FilePath">      Iファイルパス</param>
    ''' <param name="PI_Skip1Line">     I１行目を読み飛ばす場合True、読み飛ばさない場合False</param>
    ''' <param name="PO_ErrMsg">       エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0 正常終了 - 0=異常終了 それ以外=エラーコード</returns>
    ''' <remarks></remarks>
    Public Function ReadFile(ByVal PI_FilePath As String, ByVal PI_Skip1Line As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every failure. Control falls through to the ReadFileErr label at the
        ' end, which returns that value with PO_ErrMsg set.
        ReadFile = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbTokuiC99を参考の事
        ' Nothing until the file opens, so the Finally block closes only a reader that exists.
        Dim reader As IO.StreamReader = Nothing
        Dim strbuf As String
        Dim arrField() As String
        Try

            PO_ErrMsg = ""

            ' A separate Try handles open failures, so they get a plain message instead of the
            ' exception text.
            Try
                ' The file is decoded as Shift-JIS. If the file cannot be opened, the read
                ' stops before anything is added to m_ChgList.
                reader = New IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                ' The GoTo leaves both Try blocks; the outer Finally runs with reader still
                ' Nothing.
                GoTo ReadFileErr
            End Try

            Dim intRelLine As Integer = 1   '現在の行位置(1開始)
            ' EndOfStream ends the loop, so an empty file adds nothing and returns 0.
            Do Until reader.EndOfStream

                ' ReadLine removes the line ending, so a CR LF pair never reaches the tab split.
                strbuf = reader.ReadLine()      '１行のテキストを読み込む

                ' Only the first physical line is ever skipped, and only when PI_Skip1Line is
                ' True.
                If (PI_Skip1Line = False) Or (PI_Skip1Line = True And intRelLine <> 1) Then
                    'ヘッダ行とでない場合のみ処理を行う

                    '項目数は2つのみ
                    arrField = Split(strbuf, vbTab)

                    ' Splitting on tab never drops empty fields. A blank line gives one field
                    ' and a line ending in a tab gives three, and either stops the whole read.
                    If arrField.Length <> 2 Then
                        ' For a line reading A001 with no tab, Split returns one field and the
                        ' message names that line.
                        PO_ErrMsg = intRelLine & "行目の項目が２つではありません。１行に旧コードと新コードの２つを指定してください"
                        GoTo ReadFileErr
                    End If

                    ' Fields are compared after Trim, so leading and trailing spaces never
                    ' become part of a code.
                    If arrField(0).Trim = "" Then
                        ' Checked after the field count, so a line with two fields, one of them
                        ' blank, gets this more specific message.
                        PO_ErrMsg = intRelLine & "行目の旧コードがありません。"
                        GoTo ReadFileErr
                    End If

                    If arrField(1).Trim = "" Then
                        PO_ErrMsg = intRelLine & "行目の新コードがありません。"
                        GoTo ReadFileErr
                    End If

                    ' The comparison is case-sensitive. A1 to a1 passes as a case-only rename,
                    ' which the case checks in the change functions then let through.
                    If arrField(0).Trim = arrField(1).Trim Then
                        ' For a line of A1, a tab, then a space and A1, trimming makes both fields
                        ' A1 and the line is rejected.
                        PO_ErrMsg = intRelLine & "行目の旧コードと新コードが同じです。"
                        GoTo ReadFileErr
                    End If

                    Dim ChgInfos As ChgInfo
                    ChgInfos = New ChgInfo
                    ' Trimmed values are stored, so a file line of space, A1, space, tab, B1
                    ' yields the pair A1 and B1.
                    ChgInfos.Initialize(arrField(0).Trim, arrField(1).Trim)

                    ' Pairs are appended to m_ChgList, which this function never clears. Pairs
                    ' read before a failing line stay in the list, and duplicate pairs are not
                    ' detected here.
                    m_ChgList.Add(ChgInfos)

                End If

                intRelLine = intRelLine + 1
            Loop

            ' Closed on success here and set to Nothing below, so the Finally block does not close
            ' it a second time.
            reader.Close()
            reader.Dispose()
            reader = Nothing

            ' 0 only after every line has been read and accepted.
            ReadFile = 0
            ' Exit Function still runs the Finally block, where reader is already Nothing.
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            GoTo ReadFileErr
        Finally
            ' Close and Dispose errors are ignored so they cannot replace the message already set.
            Try
                If Not IsNothing(reader) Then
                    reader.Close()
                    reader.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

' Falls off the end, returning the -255 still held in ReadFile, with PO_ErrMsg set.
ReadFileErr:


    End Function

    ''' <summary>
    ''' 運用設定から履歴を読んで来る
    ''' </summary>
    ''' <param name="PI_TaisyoNm">   I対象とする名称名</param>
    ''' <param name="PO_Date_Inpman">O入力担当者と日付時刻</param>
    ''' <param name="PO_Info">       O調整情報</param>
    ''' <param name="PO_Nm">         O調整情報2</param>
    ''' <param name="PO_ErrMsg">       エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0 正常終了 - 0=異常終了 それ以外=エラーコード</returns>
    ''' <remarks></remarks>
    Public Function ReadRireki(ByVal PI_TaisyoNm As String, ByRef PO_Date_Inpman As List(Of String), ByRef PO_Info As List(Of String), ByRef PO_Nm As List(Of String), ByRef PO_ErrMsg As String) As Integer

        ' -255 on any failure. By then the three lists may already have been cleared.
        ReadRireki = -255            ' ﾒｲﾝ処理中断 ｶｯｺの中はFkbTokuiC99を参考の事
        Dim strCommand As String
        ' Nothing until the query runs, so the Finally check skips Dispose when an earlier step
        ' fails.
        Dim objDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' The three lists are filled in parallel, one entry per C15_UNYO row, so index i
            ' in each list refers to the same row. None of the three may be Nothing, because
            ' Clear is called on each.
            PO_Date_Inpman.Clear()
            PO_Info.Clear()
            PO_Nm.Clear()

            '調整履歴一覧を取得
            strCommand = ""
            ' UNYO_VAL goes to PO_Info, BIKOU_1 to PO_Date_Inpman and BIKOU_2 to PO_Nm.
            strCommand = "SELECT UNYO_VAL, BIKOU_1, BIKOU_2 FROM C15_UNYO "
            strCommand = strCommand & "WHERE "
            ' A blank PI_TaisyoNm drops the UNYO_VAL filter and returns every F70 row.
            ' Otherwise it matches as a prefix: コード変更履歴 matches the UNYO_VAL the change
            ' functions write.
            If PI_TaisyoNm.Trim <> "" Then
                ' The filter is trimmed and each ' doubled; for コード変更履歴 the clause reads UNYO_VAL
                ' LIKE 'コード変更履歴%'. A % or _ inside the filter acts as a LIKE wildcard.
                strCommand = strCommand & " UNYO_VAL LIKE '" & Replace(PI_TaisyoNm.Trim, "'", "''") & "%' AND "
            End If
            ' F70 must match the PG_ID the change functions write their history rows with.
            strCommand = strCommand & " PG_ID = '" & "F70" & "' AND KAISYA_CD = '" & gstrKaiCd & "' "
            ' Rows are sorted by the text of BIKOU_1, descending.
            strCommand = strCommand & "ORDER BY BIKOU_1 DESC "
            objDs = New DataSet
            ' Runs the select on gcnnMain and fills objDs with the matching rows.
            Select Case gcnnMain.ExecuteAdapter(strCommand, objDs, "")
                Case Com01Def.Com01Err.Ok
                    ' Rows are added in the query's order, so index 0 holds the row with the
                    ' greatest BIKOU_1 text.
                    For i As Integer = 0 To objDs.Tables(0).Rows.Count - 1
                        ' ToString on a database null gives empty text, so a null column becomes
                        ' an empty entry after Trim.
                        PO_Date_Inpman.Add(objDs.Tables(0).Rows(i)("BIKOU_1").ToString.Trim)
                        PO_Info.Add(objDs.Tables(0).Rows(i)("UNYO_VAL").ToString.Trim)
                        PO_Nm.Add(objDs.Tables(0).Rows(i)("BIKOU_2").ToString.Trim)
                    Next

                ' Inv counts as success and leaves all three lists empty.
                Case Com01Def.Com01Err.Inv

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため履歴の取得に失敗しました。"
                    GoTo ReadRirekiErr

                ' Any other status ends with -255 and this message, and the lists stay cleared.
                Case Else
                    PO_ErrMsg = "履歴の取得に失敗しました。"
                    GoTo ReadRirekiErr

            End Select

            ' Disposed and cleared so the Finally block skips a second Dispose.
            objDs.Dispose()
            objDs = Nothing

            ReadRireki = 0
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            ' Jumps to the exit label with -255; the Finally block runs on the way.
            GoTo ReadRirekiErr
        Finally
            Try
                If Not IsNothing(objDs) Then
                    objDs.Dispose()
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try


' Falls off the end, so the function returns the -255 still held in ReadRireki.
ReadRirekiErr:

    End Function

    ''' <summary>
    ''' コード変更の事前チェック
    ''' </summary>
    ''' <param name="PI_Taisyo">   I対象のコード</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ　（セットするのは呼び出し元で行う）</param>
    ''' <returns>0 正常終了 - 0=異常終了 それ以外=エラーコード</returns>
    ''' <remarks></remarks>
    Public Function ChangeErrCheck(ByVal PI_Taisyo As enmTaisyo, ByRef PO_ErrMsg As String) As Integer

        ' Runs over the whole m_ChgList and stops at the first pair that fails. The result is
        ' 0 only if every pair passes; otherwise it stays -255 and PO_ErrMsg names the failing
        ' code.
        ChangeErrCheck = -255
        ' Used only to count bytes: half-width characters take one byte in Shift_JIS and
        ' full-width ones two. A1 is 2 bytes and 2 characters; Ａ1 is 3 bytes and 2 characters, so
        ' it fails below.
        Dim EncSjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try

            PO_ErrMsg = ""

            ' Checks pairs in list order; a failure on the third pair leaves the first two checked
            ' and the rest unchecked.
            For i As Integer = 0 To m_ChgList.Count - 1

                '文字種のチェック
                If EncSjis.GetByteCount(m_ChgList(i).NewCd) <> m_ChgList(i).NewCd.Length Then
                    ' Only the new code is tested for full-width text; old codes pass this check
                    ' untested.
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] に全角文字が入っています"
                    GoTo ChangeErrCheckErr
                End If

                ' Only the new code is checked for a quote. Old codes still reach the SQL,
                ' where LockRec and ChangeRec double each quote.
                If m_ChgList(i).NewCd.IndexOf("'") >= 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています"
                    GoTo ChangeErrCheckErr
                End If

                '変更コード毎のチェック
                Select Case PI_Taisyo

                    ' Each pair is checked for full-width text, then quotes, then the rules of its
                    ' kind, and the first failure ends the whole check.
                    Case enmTaisyo.TokskCd

                        ' Per the message, the 14-digit all-nines code is reserved by the
                        ' system. It can be neither the code renamed nor the code renamed to.
                        If m_ChgList(i).OldCd = "99999999999999" Then
                            PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] はシステムで使用するため変更できません"
                            GoTo ChangeErrCheckErr
                        End If
                        If m_ChgList(i).NewCd = "99999999999999" Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] はシステムで使用するため登録できません"
                            GoTo ChangeErrCheckErr
                        End If

                        ' Only the new code's length is limited. Full-width text was already
                        ' rejected above, so Length here equals the Shift_JIS byte count and
                        ' 14 means 14 bytes.
                        If m_ChgList(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    ' Suppliers share the customer rules: the same reserved code and the same
                    ' 14-character limit.
                    Case enmTaisyo.SirskCd

                        If m_ChgList(i).OldCd = "99999999999999" Then
                            PO_ErrMsg = "旧コード [ " & m_ChgList(i).OldCd & "] はシステムで使用するため変更できません"
                            GoTo ChangeErrCheckErr
                        End If
                        If m_ChgList(i).NewCd = "99999999999999" Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & "] はシステムで使用するため登録できません"
                            GoTo ChangeErrCheckErr
                        End If

                        If m_ChgList(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    ' Products, delivery and direct-delivery addresses have no reserved code, only
                    ' the 14-character limit.
                    Case enmTaisyo.HinCd

                        If m_ChgList(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.NounyuCd

                        If m_ChgList(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.ChokusoCd

                        If m_ChgList(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.SoukoCd

                        ' Limits differ by kind. Warehouse, department, staff, the three
                        ' category groups and area allow 4 characters, office allows 2,
                        ' account allows 7, and the other code kinds allow 14.
                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    ' Offices allow 2 characters: AB passes and ABC fails.
                    Case enmTaisyo.JigyouCd

                        If m_ChgList(i).NewCd.Length > 2 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 2 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.BukaCd

                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.TanCd

                        ' Per the message, 9999 is the administrator staff code. It can't be
                        ' renamed, and no other code can be renamed to it.
                        If m_ChgList(i).OldCd = "9999" Then
                            PO_ErrMsg = "旧コードに管理者の担当者コード [ " & m_ChgList(i).OldCd & "] は指定できません"
                            GoTo ChangeErrCheckErr
                        End If

                        If m_ChgList(i).NewCd = "9999" Then
                            PO_ErrMsg = "新コードに管理者の担当者コード [ " & m_ChgList(i).NewCd & "] は指定できません"
                            GoTo ChangeErrCheckErr
                        End If

                        ' The code of the staff member currently logged in can't be renamed.
                        ' Another user must log in to change it.
                        If m_ChgList(i).OldCd = gstrInpMan Then
                            ' gstrInpMan is compared with the old code as written; under binary
                            ' comparison, the default when Option Compare is not set, letter case
                            ' must match.
                            PO_ErrMsg = "ログイン担当者のコードを変更することはできません" & vbCrLf & "別の担当者でログインして担当者コードを変更してください"
                            GoTo ChangeErrCheckErr
                        End If

                        ' The 4-character limit for staff is checked after the reserved-code and
                        ' login checks.
                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.KozaCd

                        ' Accounts allow 7 characters: 1234567 passes and 12345678 fails.
                        If m_ChgList(i).NewCd.Length > 7 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 7 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If


                    ' All five customer category slots share one 4-character limit. The
                    ' supplier and product category groups below work the same way.
                    Case enmTaisyo.TokskBnrCd1, enmTaisyo.TokskBnrCd2, enmTaisyo.TokskBnrCd3, enmTaisyo.TokskBnrCd4, enmTaisyo.TokskBnrCd5

                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.SirskBnrCd1, enmTaisyo.SirskBnrCd2, enmTaisyo.SirskBnrCd3, enmTaisyo.SirskBnrCd4, enmTaisyo.SirskBnrCd5

                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.HinBnrCd1, enmTaisyo.HinBnrCd2, enmTaisyo.HinBnrCd3, enmTaisyo.HinBnrCd4, enmTaisyo.HinBnrCd5, enmTaisyo.HinBnrCd6

                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If

                    Case enmTaisyo.TikuCd

                        ' Areas share the 4-character limit.
                        If m_ChgList(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(i).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            GoTo ChangeErrCheckErr
                        End If


                End Select


            Next  'コードでのLoop

            ' With an empty m_ChgList the loop is skipped and the check passes.
            ChangeErrCheck = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

' Every failure lands here with -255, and the Catch path falls through to the same Return.
ChangeErrCheckErr:

        Return ChangeErrCheck

    End Function

End Module
