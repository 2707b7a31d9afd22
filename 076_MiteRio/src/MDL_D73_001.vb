' Imports fixed-width FB receipt files into a review table and then posts the flagged rows as
' receipt slips. GetData chooses a reader by the configured file format. The reader splits each
' file into 200-character records, checks the header, data and trailer order, and passes each
' header's data records to a row builder. The row builder matches a billing customer by payer name
' or by account. GetData then adds the expected collection amount, an optional fee and a remark to
' each row and keeps the table in m_dtFB, which FncKousin needs, so GetData must succeed first.
' FncKousin builds one slip per flagged row with Make_NyuknDenpyo, checks it with
' Check_NyuknDenpyo and inserts every slip in one transaction, resetting the m_Joken conditions of
' the shared search objects before each search.
Imports VBFind.Find
Imports VBKeyMan.KeyMan2
Imports LornefenFkCom

Module MDL_D73_001
    ''' <summary>
    ''' Shared customer search object. GetOneToksk leaves the loaded customer in myData, and
    ''' FncKousin passes it to Make_NyuknDenpyo and Check_NyuknDenpyo.
    ''' </summary>
    Public m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' Account master search, used per record when matching by account and once per FncKousin call
    ''' to load m_dtKoza.
    ''' </summary>
    Public m_clsKoza As CLS_M24_Koza
    ''' <summary>
    ''' Converts each data record's era-based date into the western date stored in FURI_YMD.
    ''' </summary>
    Public m_clsNengo As CLS_C21_Nengo
    ''' <summary>
    ''' Receipt slip access used by FncKousin for the duplicate search and for each insert.
    ''' </summary>
    Public m_clsNyk As ReceiptDataAccess

    ''' <summary>
    ''' Cleared at the start of each FncKousin call; a header is appended only after its insert
    ''' returns RTN_OK.
    ''' </summary>
    Public m_NykHdList As New List(Of ReceiptDataAccess.ReceiptHeader)

    ''' <summary>
    ''' Filled by FK14_SetKazeiInfo at the start of FncKousin; Make_NyuknDenpyo reads rates from it
    ''' through FK14_GetZeirit, so it must be loaded before any slip is built.
    ''' </summary>
    Private m_Kazei() As MDL_FK14.gtypFK14Kazei
    ''' <summary>
    ''' Loaded once per FncKousin call and filtered with DataTable.Select in Make_NyuknDenpyo to
    ''' turn bank, branch, type and number into an account code.
    ''' </summary>
    Private m_dtKoza As DataTable

    ''' <summary>
    ''' Replaced only at the end of a successful GetData, so a failed or cancelled read keeps the
    ''' previous table; FncKousin walks its rows.
    ''' </summary>
    Public m_dtFB As DataTable                             'インポートファイルを展開したもの

    ''' <summary>
    ''' FB入金データを読み込む
    ''' </summary>
    ''' <param name="PI_DirPath"></param>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData(ByVal PI_DirPath As String, _
                            ByRef PO_ds As DataSet, _
                            ByRef PO_ErrMsg As String) As Integer

        Dim sb As New System.Text.StringBuilder()
        ' Stays RTN_ERR on every path that jumps to PrcEnd or throws, and PO_ErrMsg then carries
        ' the failing step's message.
        Dim RtnCode As Integer = RTN_ERR

        Try
            '-----------------------------------
            '初期処理
            '-----------------------------------
            PO_ErrMsg = ""

            '-----------------------------------
            '表示用データテーブル作成
            '-----------------------------------
            Dim dt As New DataTable
            ' MakeDt_ForShowData replaces dt through ByRef with a table whose columns all have
            ' defaults, so the CStr and CDec reads below never meet DBNull.
            If MakeDt_ForShowData(dt, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

            ' The nyusyu setting selects the layout whose header kind code is 03; any other
            ' setting uses the furinyu layout with kind code 01.
            Select Case gunyFB_NYUKIN_FORMAT

                Case FKDef.genmFbNyukinFormat.nyusyu                         '入出金明細
                    If ReadFbFile_nyusyu(PI_DirPath, dt, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                Case Else                                                '振込入金明細
                    If ReadFbFile_furinyu(PI_DirPath, dt, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

            End Select


            '-----------------------------------------------------------------------
            '各項目をセット
            '-----------------------------------------------------------------------
            Dim dr As DataRow
            Dim KaisyuKin As Decimal
            '-----------------------------------------------------------------------
            For LoopCnt As Integer = 0 To dt.Rows.Count - 1

                ' The update flag is 1 only when the row builder found exactly one customer; a
                ' blank code gives 0, and FncKousin skips such rows.
                dr = dt.Rows(LoopCnt)

                '対象FL
                dr("TAISYO_FL") = If(CStr(dr("TOKSK_CD")).Trim() <> "", 1, 0)

                'インポートファイルの振込日での「請求締日」時点の請求残の回収予定額を取得
                KaisyuKin = 0
                ' Unmatched rows skip the query and keep KaisyuKin at 0; a failed query ends the
                ' whole import with RTN_ERR.
                If CStr(dr("TOKSK_CD")).Trim() <> "" AndAlso _
                    Read_YouKaisyuKin(CStr(dr("TOKSK_CD")).Trim(), CStr(dr("FURI_YMD")).Trim(), KaisyuKin, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd
                dr("KAISYU_KIN") = KaisyuKin

                '手数料額(先頭の振込手数料による手数料金額+それ以外の手数料相当額(明細上)としている）
                If gunyFB_NYUKIN_TESURYO_AUTO = genmKyokaKbn.Ari Then  '取込時に逆仕訳の手数料を自動計上する
                    ' The fee is the expected collection minus the transferred amount. For
                    ' example, expected 110000 and transfer 109340 give 660. With a range of 0 to
                    ' 880 this becomes TESU_KIN, the total becomes 110000 and the difference 0.
                    ' Outside the range, TESU_KIN keeps the 0 set by the row builder.
                    Dim wk_KAISYU_KIN As Decimal = KaisyuKin - CDec(dr("FURI_KIN"))
                    If gunyFB_NYUKIN_TESURYO_MIN <= wk_KAISYU_KIN AndAlso wk_KAISYU_KIN <= gunyFB_NYUKIN_TESURYO_MAX Then
                        dr("TESU_KIN") = wk_KAISYU_KIN
                    End If
                Else
                    ' With automatic fees off the fee is forced to 0, so the total is the transfer
                    ' plus the discount.
                    dr("TESU_KIN") = 0
                End If

                '入金額
                dr("NYU_TOTAL_KIN") = CDec(dr("FURI_KIN")) + CDec(dr("TESU_KIN")) + CDec(dr("NEBI_KIN"))

                'OWN備考
                Set_BikouString(dr)

            Next

            'クラス領域への格納
            m_dtFB = dt

            RtnCode = RTN_OK

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message ends with this
            ' module's type name and the method name; the same pattern closes every function here.
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try
PrcEnd:

        Return RtnCode

    End Function

    ''' <summary>
    ''' 表示用DataTable作成
    ''' </summary>
    ''' <param name="PO_dt"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeDt_ForShowData(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR

        Try
            '-----------------------------------
            '初期処理
            '-----------------------------------
            PO_ErrMsg = ""
            ' A new table is created on each call, so the caller's earlier table is replaced
            ' rather than cleared.
            PO_dt = New DataTable

            '-----------------------------------
            'カラムを追加
            '-----------------------------------

            PO_dt.Columns.Add("TOKSK_CD", GetType(String))
            ' Empty-string defaults let CStr(...).Trim() on the customer code work for rows where
            ' no customer was matched.
            PO_dt.Columns("TOKSK_CD").DefaultValue = ""

            PO_dt.Columns.Add("TOKSK_NM", GetType(String))
            PO_dt.Columns("TOKSK_NM").DefaultValue = ""

            ' Set by GetData: 1 registers the row in FncKousin, 0 skips it.
            PO_dt.Columns.Add("TAISYO_FL", GetType(Integer))                             '更新対象
            PO_dt.Columns("TAISYO_FL").DefaultValue = 0

            PO_dt.Columns.Add("FURI_YMD", GetType(String))
            PO_dt.Columns("FURI_YMD").DefaultValue = ""

            ' Amount columns default to 0 so CDec in GetData, Set_BikouString and Make_NyuknDenpyo
            ' never meets DBNull.
            PO_dt.Columns.Add("FURI_KIN", GetType(Decimal))                             '振込額（入金額）
            PO_dt.Columns("FURI_KIN").DefaultValue = 0

            PO_dt.Columns.Add("TESU_KIN", GetType(Decimal))                             '手数料額
            PO_dt.Columns("TESU_KIN").DefaultValue = 0

            PO_dt.Columns.Add("NEBI_KIN", GetType(Decimal))                             '値引額
            PO_dt.Columns("NEBI_KIN").DefaultValue = 0

            PO_dt.Columns.Add("NYU_TOTAL_KIN", GetType(Decimal))                               '入金額（振込額+手数料額+値引額）
            PO_dt.Columns("NYU_TOTAL_KIN").DefaultValue = 0

            PO_dt.Columns.Add("KAISYU_KIN", GetType(Decimal))  '回収予定額
            PO_dt.Columns("KAISYU_KIN").DefaultValue = 0

            ' Holds the total minus the expected collection; Set_BikouString recomputes it after
            ' the fee is known.
            PO_dt.Columns.Add("SA_KIN", GetType(Decimal))  '差額
            PO_dt.Columns("SA_KIN").DefaultValue = 0

            PO_dt.Columns.Add("IRAININ_NM", GetType(String))
            PO_dt.Columns("IRAININ_NM").DefaultValue = ""

            ' Bank, branch, account type and number are filled only when matching by account;
            ' Make_NyuknDenpyo reads them in that mode to find the account code.
            PO_dt.Columns.Add("BANK_CD", GetType(String))                               '銀行コード
            PO_dt.Columns("BANK_CD").DefaultValue = ""

            PO_dt.Columns.Add("BANK_KM", GetType(String))                               '銀行名
            PO_dt.Columns("BANK_KM").DefaultValue = ""

            PO_dt.Columns.Add("SITEN_CD", GetType(String))                              '支店コード
            PO_dt.Columns("SITEN_CD").DefaultValue = ""

            PO_dt.Columns.Add("SITEN_KM", GetType(String))                              '支店名
            PO_dt.Columns("SITEN_KM").DefaultValue = ""

            PO_dt.Columns.Add("KOZA_SYU_FL", GetType(Integer))                          '口座種目
            ' Rows built in payer-name mode keep this default type.
            PO_dt.Columns("KOZA_SYU_FL").DefaultValue = genmKozaSyu.Toza

            PO_dt.Columns.Add("KOZA_NO", GetType(String))                               '口座番号
            PO_dt.Columns("KOZA_NO").DefaultValue = ""

            PO_dt.Columns.Add("BIKOU", GetType(String))
            PO_dt.Columns("BIKOU").DefaultValue = ""

            'カラム追加
            PO_dt.Columns.Add("FB_FILE_NM", GetType(String))
            ' Holds the file name without its folder so each row can be traced to its source file.
            PO_dt.Columns("FB_FILE_NM").DefaultValue = ""

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' FBファイルを読み込む(入出金明細）
    ''' </summary>
    ''' <param name="PI_DirPath"></param>
    ''' <param name="PO_dt"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadFbFile_nyusyu(ByVal PI_DirPath As String, ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR

        Dim bytAllData As String                    '読み込んだデータを格納
        Dim Leng As Integer                         '文字列数
        Dim Index As Integer                        '文字列のインデックス
        ' The current header lives across records and files, so each data record is tied to the
        ' header read before it.
        Dim recHD As New gtypFB_nyusyuHd            '入出金明細ヘッダレコード
        ' Data records collected since the last header; the 8 trailer hands them to
        ' SetShowData_byNyusyu.
        Dim recBdList As New List(Of gtypFB_nyusyuBd)

        Try

            PO_ErrMsg = ""

            ' Only the top level of the folder is read, and every file there is treated as an FB
            ' file whatever its extension.
            Dim iFileList() As String = System.IO.Directory.GetFiles(PI_DirPath, "*", IO.SearchOption.TopDirectoryOnly)

            ' An empty folder is an error, not an empty result.
            If iFileList.Length = 0 Then
                PO_ErrMsg = "指定されたフォルダにはファイルがありません"
                GoTo PrcEnd
            End If

            Dim recBd As gtypFB_nyusyuBd

            '進捗件数の初期化
            Call m_frmSyori.SetBarValue(iFileList.Length, 0, 0)

            ' The progress bar was sized to the file count, and CountUp after each file advances
            ' it by one.
            For fileCnt As Integer = 0 To iFileList.Length - 1

                '-----------------------------------------------------------------------
                'ファイルを一括で読み込み
                '-----------------------------------------------------------------------
                bytAllData = System.IO.File.ReadAllText(iFileList(fileCnt), System.Text.Encoding.GetEncoding(932))

                '-----------------------------------------------------------------------
                '文字列数を取得し、200ごとにバラす。
                '-----------------------------------------------------------------------

                '改行は除く
                bytAllData = bytAllData.Replace(vbCrLf, "")

                ' The file was read with code page 932 (Shift_JIS). After the CRLF pairs are
                ' removed, the text must be a whole number of 200-character records: 600
                ' characters pass as three records and 599 are rejected. An empty file is skipped.
                Leng = bytAllData.Length
                If Leng = 0 Then
                    Continue For
                End If
                If Leng Mod 200 <> 0 Then
                    PO_ErrMsg = "ファイル内の文字数が中途半端です。ファイルを確認してください" & vbCrLf & vbCrLf & _
                        "ファイル : " & iFileList(fileCnt)
                    GoTo PrcEnd
                End If

                ' Counts records in this file for the error messages. The third record (count 2)
                ' is reported at offset 400.
                Dim intRecCnt As Integer = 0

                ' Index steps by 200, so each pass starts at a record boundary and the leading
                ' character selects the record kind.
                For Index = 0 To Leng - 1 Step 200
                    Dim OneLine As String
                    OneLine = bytAllData.Substring(Index)
                    If OneLine.Length = 0 Then Exit For

                    Select Case True

                        Case OneLine.StartsWith("1")            '統括ヘッダレコード
                            ' A new header replaces the previous one. Its kind code must be 03 for
                            ' this layout, otherwise the whole import stops.
                            recHD = New gtypFB_nyusyuHd
                            recHD.Initialize(OneLine)
                            If recHD.SyubetuCd <> "03" Then
                                PO_ErrMsg = "運用設定の「FB入金データフォーマット」には「入出金明細」が設定されていますがヘッダレコードの種別コードが  03 （振込入金通知）ではありません。" & vbCrLf & vbCrLf & _
                                    "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End If

                        Case OneLine.StartsWith("2")             'データレコード
                            ' A blank DataKbn means no header has been read since the start or
                            ' since the last trailer reset, so the data record is rejected.
                            If recHD.DataKbn.Trim() = "" Then                                               'データレコードの前にヘッダレコードがあるかチェック
                                PO_ErrMsg = "データレコードの前にヘッダレコードがありません（データ位置＝" & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End If

                            recBd = New gtypFB_nyusyuBd
                            recBd.Initialize(OneLine)

                            '振込日の和暦INTセット
                            If m_clsNengo.WarekiYmd_ToSeirekiYmd(recBd.IriharaiYmd, recBd.IriharaiYmd_Seireki, PO_ErrMsg) < RTN_OK Then
                                ' The converter's own message is kept and the offset and file name
                                ' are appended.
                                PO_ErrMsg &= vbCrLf & "（データレコードの開始位置 = " & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End If

                            '振込金額が数値に変換できるかチェック
                            Try
                                ' Only checks that the amount parses; SetShowData_byNyusyu
                                ' converts it again with CDec.
                                Decimal.Parse(recBd.TorihikiKin)
                            Catch ex As Exception
                                PO_ErrMsg = "振込額を数値に変換できませんでした（データレコードの開始位置＝" & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End Try

                            '今回の対象は　振替によるもの、かつ　入金　の取引データ
                            If recBd.IriHaraiKbn = "1" AndAlso recBd.TorihikiKbn = "11" Then
                                ' Records of other kinds still pass the checks above but are not
                                ' collected.
                                recBdList.Add(recBd)
                            End If

                        Case OneLine.StartsWith("8")             '統括トレーラ

                            '一個のヘッダに紐づく明細レコードをSelect
                            If recBdList.Count > 0 Then
                                ' A header's records become display rows only when its trailer is
                                ' read, and a group with no collected records adds nothing.
                                If SetShowData_byNyusyu(recHD, recBdList, System.IO.Path.GetFileName(iFileList(fileCnt)), PO_dt, PO_ErrMsg) <> RTN_OK Then GoTo PrcEnd
                            End If

                            ' Resetting from an all-space record is what the DataKbn test relies
                            ' on to reject data records until the next header.
                            recHD.Initialize(New String(" "c, 200))
                            recBdList = New List(Of gtypFB_nyusyuBd)

                        ' End trailers are accepted without processing.
                        Case OneLine.StartsWith("9")             '終結トレーラ

                        Case Else
                            ' Any other leading character stops the import and reports the
                            ' record's offset.
                            PO_ErrMsg = "データ区分が不正です。（位置＝" & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                "ファイル : " & iFileList(fileCnt)
                            GoTo PrcEnd
                    End Select

                    '次のレコードへ
                    intRecCnt += 1
                Next

                '進捗件数更新
                m_frmSyori.CountUp(0)

                ' DoEvents lets the cancel button be handled between files. A cancel returns
                ' RTN_ERR, so GetData keeps the previous m_dtFB.
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PrcEnd
                End If
            Next

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try

PrcEnd:

        Return RtnCode

    End Function

    ''' <summary>
    ''' showデータセット（入出金明細より）
    ''' </summary>
    ''' <param name="PI_recHD"></param>
    ''' <param name="PI_recBdList"></param>
    ''' <param name="PI_fileNm"></param>
    ''' <param name="PO_dt"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetShowData_byNyusyu(ByRef PI_recHD As gtypFB_nyusyuHd, _
                                         ByRef PI_recBdList As List(Of gtypFB_nyusyuBd), _
                                         ByVal PI_fileNm As String, _
                                         ByRef PO_dt As DataTable, _
                                         ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR

        ' Both result lists are reused for every record and cleared before each search.
        Dim lst_Toksk As New List(Of CLS_M32_Toksk.gtypToksk)
        Dim lst_Koza As New List(Of CLS_M24_Koza.gtypKoza)

        Try

            PO_ErrMsg = ""

            ' One display row per collected record; in account mode all rows of a group share the
            ' header's account fields.
            For BdLoop As Integer = 0 To PI_recBdList.Count - 1

                Dim recBd As gtypFB_nyusyuBd = PI_recBdList(BdLoop)


                Dim showDr As DataRow = PO_dt.NewRow()

                '-------------------------------------------------
                '請求先検索(FB入金データの依頼人名、またはM32_Tosk.KOZA_NOから)
                '-------------------------------------------------
                If gunyFB_NYUKIN_SEARCH_SEQSK = FKDef.genmFbNyukinSearch.irainin Then  '請求先マスタから請求先を検索

                    '請求先名から取引先を検索
                    m_clsToksk.m_Joken.Initialize()
                    ' Payer-name matching is limited to parent customers (OyaFl = Oya); the
                    ' furinyu builder does not set this condition.
                    m_clsToksk.m_Joken.IraininNm = recBd.IraininNm
                    m_clsToksk.m_Joken.OyaFl = CLS_M32_Toksk.enmFindOyaFl.Oya
                    lst_Toksk.Clear()
                    If m_clsToksk.GetToksk(lst_Toksk, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                    '該当が1件の場合のみ画面表示
                    If lst_Toksk.Count = 1 Then

                        ' Code and name are set only on exactly one hit. Zero or several hits
                        ' leave the defaults, so GetData marks the row unmatched. The name joins
                        ' NM1 and NM2 with one space: "ABC" and "" give "ABC ".
                        showDr("TOKSK_CD") = lst_Toksk(0).CD
                        showDr("TOKSK_NM") = lst_Toksk(0).NM1.Trim() & " " & lst_Toksk(0).NM2.Trim()

                    End If

                Else                                                                    '口座マスタから請求先を検索

                    '口座Master検索
                    m_clsKoza.m_Joken.Initialize()
                    ' Account matching uses the account in the file header, so every record under
                    ' one header resolves to the same customer.
                    m_clsKoza.m_Joken.BankCd = PI_recHD.BankCd
                    m_clsKoza.m_Joken.SitenCd = PI_recHD.SitenCd
                    m_clsKoza.m_Joken.KozaSyu = PI_recHD.YokinSyumoku
                    m_clsKoza.m_Joken.KozaNo = PI_recHD.KozaNo
                    lst_Koza.Clear()
                    If m_clsKoza.GetKoza(lst_Koza, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                    If lst_Koza.Count > 0 Then

                        m_clsToksk.m_Joken.Initialize()
                        ' Only the first account found is used, and its KOZA_NO becomes the
                        ' condition for the customer search.
                        m_clsToksk.m_Joken.KozaCd = lst_Koza(0).KOZA_NO         '取引先検索時の口座コードセット
                        lst_Toksk.Clear()
                        If m_clsToksk.GetToksk(lst_Toksk, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                        '該当が1件の場合のみ画面表示
                        If lst_Toksk.Count = 1 Then
                            showDr("TOKSK_CD") = lst_Toksk(0).CD
                            showDr("TOKSK_NM") = lst_Toksk(0).NM1.Trim() & " " & lst_Toksk(0).NM2.Trim()
                        End If
                    End If

                    '振込人情報（入出金明細ヘッダから取得)
                    showDr("BANK_CD") = PI_recHD.BankCd
                    ' Bank data is copied in this branch even when no customer matched, so the
                    ' review shows which account the file belongs to.
                    showDr("BANK_KM") = PI_recHD.BankKm
                    showDr("SITEN_CD") = PI_recHD.SitenCd
                    showDr("SITEN_KM") = PI_recHD.SitenKm

                    ' Account type and number feed the m_dtKoza filter in Make_NyuknDenpyo, which
                    ' also tries the number without leading zeros.
                    showDr("KOZA_SYU_FL") = PI_recHD.YokinSyumoku
                    showDr("KOZA_NO") = PI_recHD.KozaNo

                End If

                '入出金明細レコードに存在する情報をセット
                showDr("FURI_YMD") = recBd.IriharaiYmd_Seireki                          '払込日年月日(西暦）
                ' FURI_YMD is the western date produced while reading, and the amount was already
                ' checked to parse.
                showDr("FURI_KIN") = CDec(recBd.TorihikiKin)                            '振込額【対象振込額】



                ' Fee and discount start at 0; GetData may overwrite the fee.
                showDr("TESU_KIN") = 0                                                  '手数料額
                showDr("NEBI_KIN") = 0                                                  '値引額

                'DB未登録情報をセット
                showDr("NYU_TOTAL_KIN") = CDec(showDr("FURI_KIN")) '請求額（入金額+手数料額＋値引額）
                ' These are preliminary. GetData fetches the expected collection and then
                ' recomputes the total and the difference.
                showDr("KAISYU_KIN") = 0 '回収予定額
                showDr("SA_KIN") = CDec(showDr("NYU_TOTAL_KIN")) - CDec(showDr("KAISYU_KIN")) '差額

                showDr("IRAININ_NM") = recBd.IraininNm
                showDr("BIKOU") = ""

                'Table追加
                showDr("FB_FILE_NM") = PI_fileNm
                ' Rows added before a later failure stay in PO_dt, but GetData does not keep the
                ' table when RTN_ERR comes back.
                PO_dt.Rows.Add(showDr)

            Next

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try
PrcEnd:

        Return RtnCode

    End Function

    ''' <summary>
    ''' FBファイルを読み込む(振込入金明細）
    ''' </summary>
    ''' <param name="PI_DirPath"></param>
    ''' <param name="PO_dt"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadFbFile_furinyu(ByVal PI_DirPath As String, ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR

        Dim bytAllData As String                    '読み込んだデータを格納
        Dim Leng As Integer                         '文字列数
        Dim Index As Integer                        '文字列のインデックス
        ' Same grouping rules as ReadFbFile_nyusyu, except the header kind code is 01 and data
        ' records are not filtered.
        Dim recHD As New gtypFB_furinyuHd           '統括ヘッダレコード
        Dim recBdList As New List(Of gtypFB_furinyuBd)

        Try

            PO_ErrMsg = ""

            ' Top-level files only; every file found is parsed.
            Dim iFileList() As String = System.IO.Directory.GetFiles(PI_DirPath, "*", IO.SearchOption.TopDirectoryOnly)

            ' An empty folder is treated as an error.
            If iFileList.Length = 0 Then
                PO_ErrMsg = "指定されたフォルダにはファイルがありません"
                GoTo PrcEnd
            End If

            Dim recBd As gtypFB_furinyuBd

            '進捗件数の初期化
            Call m_frmSyori.SetBarValue(iFileList.Length, 0, 0)

            For fileCnt As Integer = 0 To iFileList.Length - 1

                '-----------------------------------------------------------------------
                'ファイルを一括で読み込み
                '-----------------------------------------------------------------------
                bytAllData = System.IO.File.ReadAllText(iFileList(fileCnt), System.Text.Encoding.GetEncoding(932))

                '-----------------------------------------------------------------------
                '文字列数を取得し、200ごとにバラす。
                '-----------------------------------------------------------------------

                '改行は除く
                bytAllData = bytAllData.Replace(vbCrLf, "")

                Leng = bytAllData.Length
                ' An empty file is skipped; any other length must be a multiple of 200 after CRLF
                ' removal.
                If Leng = 0 Then
                    Continue For
                End If
                If Leng Mod 200 <> 0 Then
                    PO_ErrMsg = "ファイル内の文字数が中途半端です。ファイルを確認してください" & vbCrLf & vbCrLf & _
                        "ファイル : " & iFileList(fileCnt)
                    GoTo PrcEnd
                End If

                ' Counts records for the offsets in error messages: count 2 gives offset 400.
                Dim intRecCnt As Integer = 0

                ' Each pass starts on a 200-character boundary, and the leading character picks
                ' the record kind.
                For Index = 0 To Leng - 1 Step 200
                    Dim OneLine As String
                    OneLine = bytAllData.Substring(Index)
                    If OneLine.Length = 0 Then Exit For

                    Select Case True

                        Case OneLine.StartsWith("1") '統括ヘッダレコード
                            recHD = New gtypFB_furinyuHd
                            recHD.Initialize(OneLine)
                            ' The whole import stops on a header whose kind code is not 01.
                            If recHD.SyubetuCd <> "01" Then
                                PO_ErrMsg = "運用設定の「FB入金データフォーマット」には「振込入金明細」が設定されていますがヘッダレコードの種別コードが  01 （振込入金明細）ではありません。" & vbCrLf & vbCrLf & _
                                "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End If

                        Case OneLine.StartsWith("2")                                        'データレコード
                            ' Relies on the blank header left by the start or by the last trailer
                            ' reset.
                            If recHD.DataKbn.Trim() = "" Then                               'データレコードの前にヘッダレコードがあるかチェック
                                PO_ErrMsg = "データレコードの前にヘッダレコードがありません（データ位置＝" & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End If

                            recBd = New gtypFB_furinyuBd
                            recBd.Initialize(OneLine)

                            '振込日の和暦INTセット
                            If m_clsNengo.WarekiYmd_ToSeirekiYmd(recBd.IriharaiYmd, recBd.IriharaiYmd_Seireki, PO_ErrMsg) < RTN_OK Then
                                ' The offset and file name are appended to the converter's
                                ' message.
                                PO_ErrMsg &= vbCrLf & "（データレコードの開始位置 = " & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End If

                            '振込金額が数値に変換できるかチェック
                            Try
                                ' A parse check only; the row builder converts the amount with
                                ' CDec.
                                Decimal.Parse(recBd.TorihikiKin)
                            Catch ex As Exception
                                PO_ErrMsg = "振込額を数値に変換できませんでした（データレコードの開始位置＝" & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & iFileList(fileCnt)
                                GoTo PrcEnd
                            End Try

                            ' Every data record that passes both checks is collected, unlike the
                            ' nyusyu reader.
                            recBdList.Add(recBd)

                        Case OneLine.StartsWith("8")                                       '統括トレーラ



                            '一個のヘッダに紐づく明細レコードをSelect
                            If recBdList.Count > 0 Then
                                ' Rows are produced only when the trailer closes a group that
                                ' collected records.
                                If SetShowData_byFurinyu(recHD, recBdList, System.IO.Path.GetFileName(iFileList(fileCnt)), PO_dt, PO_ErrMsg) <> RTN_OK Then GoTo PrcEnd
                            End If

                            ' Blanks the header so that later data records need a new header.
                            recHD.Initialize(New String(" "c, 200))
                            recBdList = New List(Of gtypFB_furinyuBd)

                        Case OneLine.StartsWith("9")                                       '終結トレーラ

                        Case Else
                            PO_ErrMsg = "データ区分が不正です。（位置＝" & intRecCnt * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                "ファイル : " & iFileList(fileCnt)
                            GoTo PrcEnd
                    End Select

                    '次のレコードへ
                    intRecCnt += 1
                Next

                '進捗件数更新
                m_frmSyori.CountUp(0)

                ' Cancel between files returns RTN_ERR, leaving m_dtFB unchanged.
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PrcEnd
                End If
            Next

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try

PrcEnd:

        Return RtnCode

    End Function

#Region "振込入金明細"
    ''' <summary>
    ''' showデータセット
    ''' </summary>
    ''' <param name="PI_recHD"></param>
    ''' <param name="PI_recBdList"></param>
    ''' <param name="PI_fileNm"></param>
    ''' <param name="PO_dt"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetShowData_byFurinyu(ByRef PI_recHD As gtypFB_furinyuHd, _
                                          ByRef PI_recBdList As List(Of gtypFB_furinyuBd), _
                                          ByVal PI_fileNm As String, _
                                          ByRef PO_dt As DataTable, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR

        ' Reused for each record and cleared before each search.
        Dim lst_Toksk As New List(Of CLS_M32_Toksk.gtypToksk)
        Dim lst_Koza As New List(Of CLS_M24_Koza.gtypKoza)

        Try

            PO_ErrMsg = ""

            For BdLoop As Integer = 0 To PI_recBdList.Count - 1

                Dim recBd As gtypFB_furinyuBd = PI_recBdList(BdLoop)

                Dim showDr As DataRow = PO_dt.NewRow()

                '-------------------------------------------------
                '請求先検索(FB入金データの依頼人名、またはM32_Tosk.KOZA_NOから)
                '-------------------------------------------------
                If gunyFB_NYUKIN_SEARCH_SEQSK = FKDef.genmFbNyukinSearch.irainin Then  '請求先マスタから請求先を検索

                    '請求先名から取引先を検索
                    m_clsToksk.m_Joken.Initialize()
                    ' No parent-only condition is set here, so every customer with this payer name
                    ' counts toward the single-hit rule.
                    m_clsToksk.m_Joken.IraininNm = recBd.IraininNm
                    lst_Toksk.Clear()
                    If m_clsToksk.GetToksk(lst_Toksk, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                    '該当が1件の場合のみ画面表示
                    If lst_Toksk.Count = 1 Then

                        ' Zero or several hits leave the code blank, and GetData then marks the
                        ' row unmatched.
                        showDr("TOKSK_CD") = lst_Toksk(0).CD
                        showDr("TOKSK_NM") = lst_Toksk(0).NM1.Trim() & " " & lst_Toksk(0).NM2.Trim()

                    End If

                Else                                                                    '口座マスタから請求先を検索

                    '口座Master検索
                    m_clsKoza.m_Joken.Initialize()
                    ' The account comes from the file header, so every record of this group
                    ' resolves to the same customer.
                    m_clsKoza.m_Joken.BankCd = PI_recHD.BankCd
                    m_clsKoza.m_Joken.SitenCd = PI_recHD.SitenCd
                    m_clsKoza.m_Joken.KozaSyu = PI_recHD.YokinSyumoku
                    m_clsKoza.m_Joken.KozaNo = PI_recHD.KozaNo
                    lst_Koza.Clear()
                    If m_clsKoza.GetKoza(lst_Koza, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                    If lst_Koza.Count > 0 Then

                        m_clsToksk.m_Joken.Initialize()
                        ' Only the first account found is used for the customer search.
                        m_clsToksk.m_Joken.KozaCd = lst_Koza(0).KOZA_NO         '取引先検索時の口座コードセット
                        lst_Toksk.Clear()
                        If m_clsToksk.GetToksk(lst_Toksk, PO_ErrMsg) < RTN_OK Then GoTo PrcEnd

                        '該当が1件の場合のみ画面表示
                        If lst_Toksk.Count = 1 Then
                            showDr("TOKSK_CD") = lst_Toksk(0).CD
                            showDr("TOKSK_NM") = lst_Toksk(0).NM1.Trim() & " " & lst_Toksk(0).NM2.Trim()
                        End If
                    End If

                    '振込人情報（振込入金明細ヘッダから取得)
                    showDr("BANK_CD") = PI_recHD.BankCd
                    showDr("BANK_KM") = PI_recHD.BankKm
                    showDr("SITEN_CD") = PI_recHD.SitenCd
                    showDr("SITEN_KM") = PI_recHD.SitenKm

                    ' Used later by the m_dtKoza filter in Make_NyuknDenpyo.
                    showDr("KOZA_SYU_FL") = PI_recHD.YokinSyumoku
                    showDr("KOZA_NO") = PI_recHD.KozaNo

                End If

                '振込入金明細レコードに存在する情報をセット
                showDr("FURI_YMD") = recBd.IriharaiYmd_Seireki                          '払込日年月日(西暦）
                ' The amount is already known to parse, and the date is the western form from
                ' reading.
                showDr("FURI_KIN") = CDec(recBd.TorihikiKin)                            '振込額【対象振込額】



                showDr("TESU_KIN") = 0                                                  '手数料額
                showDr("NEBI_KIN") = 0                                                  '値引額

                'DB未登録情報をセット
                showDr("NYU_TOTAL_KIN") = CDec(showDr("FURI_KIN")) '請求額（入金額+手数料額＋値引額）
                ' Preliminary values; GetData replaces the expected collection, the total and the
                ' difference.
                showDr("KAISYU_KIN") = 0 '回収予定額
                showDr("SA_KIN") = CDec(showDr("NYU_TOTAL_KIN")) - CDec(showDr("KAISYU_KIN")) '差額

                showDr("IRAININ_NM") = recBd.IraininNm
                showDr("BIKOU") = ""

                'Table追加
                showDr("FB_FILE_NM") = PI_fileNm
                ' PO_dt keeps the rows added so far if a later record fails, but GetData drops the
                ' table on RTN_ERR.
                PO_dt.Rows.Add(showDr)

            Next

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try
PrcEnd:

        Return RtnCode

    End Function
#End Region

    '--------------------------------------------------------
    '情報の読み込み
    '--------------------------------------------------------


    ''' <summary>
    ''' 回収予定額の取得
    ''' </summary>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_KijunYmd">積残基準年月日</param>
    ''' <param name="PO_KaisyuKin">回収予定額</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Read_YouKaisyuKin(ByVal PI_SeqskCd As String, _
                                    ByVal PI_KijunYmd As String, _
                                    ByRef PO_KaisyuKin As Decimal, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim sb As New System.Text.StringBuilder()
        Dim RtnCode As Integer = RTN_ERR
        Dim RtnDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' The amount stays 0 unless the query returns a row.
            PO_KaisyuKin = 0

            'SQL文字列用にエスケープ
            Dim wk_SeqskCd As String = Replace(PI_SeqskCd, "'", "''")
            Dim wk_KaiCd As String = Replace(gstrKaiCd, "'", "''")
            ' The base date goes through Com06_DDto99 before it is compared with stored dates, the
            ' same conversion Make_NyuknDenpyo applies to SIME_YMD.
            Dim wk_KijunYmd As String = Replace(Com06_DDto99(PI_KijunYmd), "'", "''")

            'SQL作成①（回収予定データの取得)
            sb.Length = 0
            sb.AppendLine("SELECT ")
            ' Adds three parts: the starting balance, the summed collection schedules and the
            ' summed slips. IsNull turns a missing part into 0, so 50000, 60000 and no slips give
            ' 110000.
            sb.AppendLine(" (IsNull(M63.ST_SEZN_KIN, 0) + IsNull(R13.KAISYU_KIN, 0) + IsNull(R11.NYU_KIN, 0)) AS YOU_KAISYU_KIN ")
            sb.AppendLine("FROM ")           'FROM以降
            sb.AppendLine("")
            sb.AppendLine("( -- 請求残高")
            sb.AppendLine(" SELECT ST_SEZN_KIN ")
            sb.AppendLine(" FROM ")
            sb.AppendLine("  M63_SEQSK_ZAN ")
            sb.AppendLine(" WHERE ")
            sb.AppendLine("  SEQSK_CD = '" & wk_SeqskCd & "' ")
            sb.AppendLine("  AND KAISYA_CD = '" & wk_KaiCd & "'")
            ' The three derived tables are cross-joined. If the balance table has no row for this
            ' customer and company, the query returns no rows and the amount stays 0.
            sb.AppendLine(") AS M63, ")
            sb.AppendLine("")
            sb.AppendLine("( -- 回収予定額集計")
            sb.AppendLine(" SELECT IsNull(SUM(KAISYU_KIN), 0) AS KAISYU_KIN ")
            sb.AppendLine(" FROM  ")
            sb.AppendLine("  R13_KAISYU_YOTEI AS R13 ")
            sb.AppendLine(" WHERE ")
            sb.AppendLine("  R13.SEQSK_CD = '" & wk_SeqskCd & "' ")
            sb.AppendLine("  AND R13.KAISYU_YMD <= '" & wk_KijunYmd & "' ")
            ' Schedules count only when due by the base date and closing after the starting
            ' balance date.
            sb.AppendLine("  AND R13.SIME_YMD > (SELECT ST_SEZN_YMD FROM M63_SEQSK_ZAN WHERE SEQSK_CD = '" & wk_SeqskCd & "' AND KAISYA_CD = '" & wk_KaiCd & "') ")
            sb.AppendLine("  AND R13.KAISYA_CD = '" & wk_KaiCd & "' ")
            sb.AppendLine(") AS R13, ")
            sb.AppendLine("")
            sb.AppendLine("( -- 入金額集計")
            sb.AppendLine(" SELECT SUM(ZEIOFF + ZEI) AS NYU_KIN ")
            sb.AppendLine(" FROM  ")
            sb.AppendLine("  R11_URINYUKN AS R11 ")
            sb.AppendLine(" WHERE ")
            sb.AppendLine("  R11.SEQSK_CD = '" & wk_SeqskCd & "' ")
            ' Only slips whose DEN_BNR_CD is 6 are summed.
            sb.AppendLine("  AND R11.DEN_BNR_CD = '6' ")
            sb.AppendLine("  AND R11.DEN_YMD <= '" & wk_KijunYmd & "' ")
            ' The slip date must fall after the starting balance date and on or before the base
            ' date.
            sb.AppendLine("  AND R11.DEN_YMD > (SELECT ST_SEZN_YMD FROM M63_SEQSK_ZAN WHERE SEQSK_CD = '" & wk_SeqskCd & "' AND KAISYA_CD = '" & wk_KaiCd & "') ")
            sb.AppendLine("  AND R11.KAISYA_CD = '" & wk_KaiCd & "' ")

            sb.AppendLine(") AS R11 ")

            RtnDs = New DataSet
            ' A failed query replaces PO_ErrMsg with a fixed message.
            If gcnnMain.ExecuteAdapter(sb.ToString(), RtnDs, "") < RTN_OK Then
                PO_ErrMsg = "回収予定データの取得に失敗しました"
                GoTo PrcEnd
            End If

            ' Only the first returned row is read.
            If RtnDs.Tables(0).Rows.Count > 0 Then
                PO_KaisyuKin = CDec(RtnDs.Tables(0).Rows(0)("YOU_KAISYU_KIN"))
            End If

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try

PrcEnd:

        Return RtnCode

    End Function

    ''' <summary>
    ''' Recomputes the difference as total minus expected collection, then sets the remark from the
    ''' customer match and the sign of that difference. A total of 100000 against 110000 gives
    ''' -10000 and 入金不足, and equal amounts leave the remark empty.
    ''' </summary>
    Public Sub Set_BikouString(ByRef PO_dr As DataRow)

        Dim wk_KaisyuKin As Decimal = CDec(PO_dr("KAISYU_KIN"))  '回収予定額
        Dim wk_total_kin As Decimal = CDec(PO_dr("NYU_TOTAL_KIN"))  '入金額
        PO_dr("SA_KIN") = wk_total_kin - wk_KaisyuKin '差額

        '得意先が未特定の場合 ・・・ 「請求先自動引当不能」
        If CStr(PO_dr("TOKSK_CD")).Trim() = "" Then
            ' An unmatched row gets this remark whatever the amounts, but the difference is still
            ' stored first.
            PO_dr("BIKOU") = "請求先自動引当不能"
            Exit Sub
        End If

        '入金額と回収予定額の大小
        If wk_total_kin < wk_KaisyuKin Then '入金額 ＜ 回収予定額：「入金不足」

            '備考セット
            PO_dr("BIKOU") = "入金不足"

        ElseIf wk_total_kin > wk_KaisyuKin Then '入金額 ＞ 回収予定額：「入金超過」

            '備考セット
            PO_dr("BIKOU") = "入金超過"

        Else                                                 'それ以外

            '備考セット
            PO_dr("BIKOU") = ""

        End If

    End Sub

    ''' <summary>
    ''' 更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncKousin(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR
        Dim intRtn As Integer

        Dim sb As New System.Text.StringBuilder()
        Dim nyk As ReceiptDataAccess.ReceiptHeader

        Try
            PO_ErrMsg = ""
            ' Rebuilt on each call; only headers whose insert succeeded are appended.
            m_NykHdList.Clear()

            '================================================================================
            '課税情報の取得
            '================================================================================
            intRtn = MDL_FK14.FK14_SetKazeiInfo(m_Kazei, PO_ErrMsg)
            ' Code 15 from FK14_SetKazeiInfo gets its own message; any other failure keeps the
            ' message FK14 returned.
            Select Case intRtn
                Case RTN_OK
                Case 15  'Error6=課税区分マスタのデータが空です。
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                    GoTo PrcEnd
                Case Else
                    GoTo PrcEnd
            End Select

            '================================================================================
            '口座マスタの取得
            '================================================================================
            Dim dsRider As New DataSet
            ' The master is loaded with reset conditions into a table named "kozaMaster".
            m_clsKoza.m_Joken.Initialize()
            intRtn = m_clsKoza.GetKoza(dsRider, "kozaMaster", PO_ErrMsg)
            If intRtn < RTN_OK Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました"
                GoTo PrcEnd
            End If
            ' m_dtKoza must be ready before the loop because Make_NyuknDenpyo filters it for every
            ' slip.
            m_dtKoza = dsRider.Tables("kozaMaster")

            '================================================================================
            'ＤＢ登録処理の実施【入金データを一件ずつDBに登録する】
            '================================================================================
            If gcnnMain.BeginTrans() <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PrcEnd
            End If

            'サーバー日付
            Dim strKousinYmdHms As String = gcnnMain.GetSvrTime(False)

            ' All inserts share one transaction and one server timestamp. Any failure, including a
            ' No in Check_NyuknDenpyo, reaches Finally and rolls back every slip inserted in this
            ' call.
            For showDrLoop As Integer = 0 To m_dtFB.Rows.Count - 1

                Dim showDr As DataRow = m_dtFB.Rows(showDrLoop)

                ' Only rows with a matched customer are registered.
                If CInt(showDr("TAISYO_FL")) <> 0 Then

                    '-----------------------------------------------------------------------
                    '重複チェック
                    '-----------------------------------------------------------------------
                    m_clsNyk.m_Joken.Initialize()
                    ' The duplicate search uses the same customer, the transfer date as both ends
                    ' of the range, and the same total.
                    m_clsNyk.m_Joken.SeqskCd = CStr(showDr("TOKSK_CD"))
                    m_clsNyk.m_Joken.DenYmd_Fr = CStr(showDr("FURI_YMD"))
                    m_clsNyk.m_Joken.DenYmd_To = CStr(showDr("FURI_YMD"))
                    m_clsNyk.m_Joken.TotalKin = CStr(CDec(showDr("NYU_TOTAL_KIN")))
                    Dim lst_Nyuk As New List(Of ReceiptDataAccess.ReceiptHeader)
                    ' A return of RTN_OK is treated as an existing slip with the same customer,
                    ' date and total. Any code above RTN_OK lets the row proceed.
                    intRtn = m_clsNyk.GetDenpyoLst(lst_Nyuk, PO_ErrMsg, True)
                    ' A search error stops the whole run; any code above RTN_OK means no duplicate
                    ' and the row proceeds.
                    If intRtn < RTN_OK Then
                        PO_ErrMsg = "入金伝票の重複チェックに失敗しました"
                        GoTo PrcEnd
                    ElseIf intRtn = RTN_OK Then
                        '重複があった場合
                        If MessageBox.Show(CStr(showDr("TOKSK_NM")).Trim() & "（請求先ｺｰﾄﾞ" & CStr(showDr("TOKSK_CD")).Trim() & ") には同じ日付、同じ金額の入金伝票がありますが登録してもよろしいですか？" &
                        vbCrLf & vbCrLf & "(「はい」をクリックすると登録します。「いいえ」をクリックするとこの伝票は登録されません）",
                        "登録確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                            ' No is the default button, and No skips only this row while the
                            ' transaction continues.
                            GoTo NextRow
                        End If
                    End If

                    '-----------------------------------------------------------------------
                    '得意先情報を読み込む
                    '-----------------------------------------------------------------------
                    intRtn = m_clsToksk.GetOneToksk(CStr(showDr("TOKSK_CD")).Trim(), PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                    ' GetOneToksk leaves the customer in m_clsToksk.myData, which the next two
                    ' calls read, so it must run first. Code 15 means not found and gets its own
                    ' message.
                    If intRtn <> RTN_OK Then
                        If intRtn = 15 Then
                            PO_ErrMsg = "得意先マスタに得意先ﾃﾞｰﾀが見つかりませんでした。（得意先コード=" & CStr(showDr("TOKSK_CD")) & "）"
                        End If
                        GoTo PrcEnd
                    End If


                    '-----------------------------------------------------------------------
                    '入金伝票情報のセット
                    '-----------------------------------------------------------------------
                    nyk = New ReceiptDataAccess.ReceiptHeader

                    ' Builds the header and up to three detail lines from the row and the loaded
                    ' customer.
                    intRtn = Make_NyuknDenpyo(showDr, m_clsToksk.myData, nyk, PO_ErrMsg)
                    If intRtn <> RTN_OK Then GoTo PrcEnd

                    '入金伝票INSERT時の対象請求チェック
                    intRtn = Check_NyuknDenpyo(m_clsToksk.myData, nyk, PO_ErrMsg)
                    ' A refusal from the date and billing checks ends the run with a rollback.
                    If intRtn <> RTN_OK Then GoTo PrcEnd

                    Dim strSetNoHime As String = ""
                    ' Each slip is inserted with the timestamp taken once before the loop.
                    intRtn = m_clsNyk.InsertOneDenpyo(nyk, strKousinYmdHms, False, PO_ErrMsg, strSetNoHime)
                    If intRtn <> RTN_OK Then GoTo PrcEnd

                    m_NykHdList.Add(nyk)
                End If

NextRow:
            Next

            'Commit
            gcnnMain.Commit()

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        Finally
            ' Runs on every exit, including GoTo jumps out of the Try; a rollback happens whenever
            ' RtnCode is not RTN_OK, so only a run that reached Commit keeps its slips.
            If RtnCode <> RTN_OK Then
                'ロールバック
                gcnnMain.RollBack()
            End If
        End Try

PrcEnd:
        Return RtnCode

    End Function

    ''' <summary>
    ''' 伝票明細を作成する
    ''' </summary>
    ''' <param name="PI_tokskRec"></param>
    ''' <param name="PO_denpyoBd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_NyuknDenpyo(ByRef PI_showDr As DataRow, _
                                      ByRef PI_tokskRec As CLS_M32_Toksk.gtypToksk, _
                                      ByRef PO_nykHd As ReceiptDataAccess.ReceiptHeader, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR
        Dim SimeYmdArgs As FK01.gtypSimeYmdChkArgs
        ' Stays empty in payer-name mode or when no account matches, so the detail lines then
        ' carry a blank account code.
        Dim wk_KozaCd As String = ""                                        '明細.口座コードセット用
        Dim nykBd As ReceiptDataAccess.ReceiptDetail

        Try
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            '入金伝票情報のセット
            '-----------------------------------------------------------------------
            PO_nykHd = New ReceiptDataAccess.ReceiptHeader
            PO_nykHd.Initialize()

            '---------------------------------------------
            '（請求）締日取得用オブジェクト
            '---------------------------------------------
            SimeYmdArgs = New FK01.gtypSimeYmdChkArgs
            SimeYmdArgs.Initialize()

            ' Index 0 of the collection arrays holds the TUDO settings and indexes 1 to 3 the
            ' three closing days, each padded to two digits, so 5 becomes "05".
            SimeYmdArgs.SIME_TYPE = PI_tokskRec.SIME_TYPE

            SimeYmdArgs.KAISYU_CD(0) = Trim(PI_tokskRec.KAISYU_CD_TUDO)
            SimeYmdArgs.KAISYU_NM(0) = Trim(PI_tokskRec.KAISYU_NM_TUDO)

            '締日１
            SimeYmdArgs.SIME_YMD(1) = CStr(PI_tokskRec.SIME_YMD1).PadLeft(2, "0"c)
            SimeYmdArgs.KAISYU_CD(1) = Trim(PI_tokskRec.KAISYU_CD1)
            SimeYmdArgs.KAISYU_NM(1) = Trim(PI_tokskRec.KAISYU_NM1)

            '締日２
            SimeYmdArgs.SIME_YMD(2) = CStr(PI_tokskRec.SIME_YMD2).PadLeft(2, "0"c)
            SimeYmdArgs.KAISYU_CD(2) = Trim(PI_tokskRec.KAISYU_CD2)
            SimeYmdArgs.KAISYU_NM(2) = Trim(PI_tokskRec.KAISYU_NM2)

            '締日３
            SimeYmdArgs.SIME_YMD(3) = CStr(PI_tokskRec.SIME_YMD3).PadLeft(2, "0"c)
            SimeYmdArgs.KAISYU_CD(3) = Trim(PI_tokskRec.KAISYU_CD3)
            SimeYmdArgs.KAISYU_NM(3) = Trim(PI_tokskRec.KAISYU_NM3)

            '中掛
            SimeYmdArgs.KET_MD(0) = Trim(PI_tokskRec.CHUKET_MD)
            ' KET index 0 holds the CHUKET settings and index 1 the HONKET settings.
            SimeYmdArgs.KET_KAISYU_CD(0) = Trim(PI_tokskRec.CHUKET_KAISYU_CD)
            SimeYmdArgs.KET_KAISYU_NM(0) = Trim(PI_tokskRec.CHUKET_KAISYU_NM)

            '本掛
            SimeYmdArgs.KET_MD(1) = Trim(PI_tokskRec.HONKET_MD)
            SimeYmdArgs.KET_KAISYU_CD(1) = Trim(PI_tokskRec.HONKET_KAISYU_CD)
            SimeYmdArgs.KET_KAISYU_NM(1) = Trim(PI_tokskRec.HONKET_KAISYU_NM)

            '口座の検索【口座Masterを検索することによりコードを取得】
            If gunyFB_NYUKIN_SEARCH_SEQSK <> FKDef.genmFbNyukinSearch.irainin Then '（口座Master検索位置）銀行・支店・預金種目・口座番号で検索
                ' Tries the account number as stored in the row and again trimmed without leading
                ' zeros, so "0012345" also matches a master row with "12345". The first match
                ' supplies the account code.
                Dim rowKoz() As DataRow = m_dtKoza.Select("BANK_CD = '" & Replace(CStr(PI_showDr("BANK_CD")), "'", "''") & "' AND " & _
                                                                      "SITEN_CD = '" & Replace(CStr(PI_showDr("SITEN_CD")), "'", "''") & "' AND " & _
                                                                      "KOZA_SYU = " & CStr(CInt(PI_showDr("KOZA_SYU_FL"))) & " AND " & _
                                                                      " (" & _
                                                                         "KOZA_NO = '" & Replace(CStr(PI_showDr("KOZA_NO")), "'", "''") & "' OR KOZA_NO = '" & Replace(CStr(PI_showDr("KOZA_NO")).Trim().TrimStart("0"c), "'", "''") & "'" & _
                                                                      ")")
                If rowKoz.Length > 0 Then
                    wk_KozaCd = CStr(rowKoz(0)("KOZA_CD")).Trim()
                End If
            End If

            '伝票ヘッダ情報をセット
            PO_nykHd.Initialize()
            PO_nykHd.KAISYA_CD = gstrKaiCd                                      '会社コード
            PO_nykHd.TOKSK_CD = PI_tokskRec.CD.Trim()                         '請求先コード
            ' The billing code is set equal to the customer code.
            PO_nykHd.SEQSK_CD = PO_nykHd.TOKSK_CD.Trim().Trim()                          '請求先コード
            PO_nykHd.TOKSK_NM1 = PI_tokskRec.NM1.Trim()                      '請求先名１
            PO_nykHd.TOKSK_NM2 = PI_tokskRec.NM2.Trim()                      '請求先名２

            '売上担当コード、部門コード、事業所コードセット
            If gunyINP_TAN_KBN = genmInpTanKbn.Login Then
                ' In login mode the staff, department and office come from the signed-in user;
                ' otherwise from the customer's sales staff.
                PO_nykHd.TAN_CD = gstrInpMan
                PO_nykHd.BUKA_CD = gstrInpBuka
                PO_nykHd.JIGYOU_CD = gstrInpJigyou
            Else
                'FK02より部門コードを求める（営業担当コード部門マスタ検索)
                FK02.FK02_Search_Tanto(PI_tokskRec.EIG_TNT_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")

                ' FK02_Search_Tanto fills the shared FK02.gusrFK02_Tanto, which the next two lines
                ' read straight after the search.
                PO_nykHd.TAN_CD = PI_tokskRec.EIG_TNT_CD                            '売上担当者コード.請求先マスタ.営業用担当者コード
                PO_nykHd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD                      '売上部門コード.FK02(営業担当コード検索.部門コード)
                PO_nykHd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD                  '売上事業所コード.FK02(営業担当コード検索.事業所コード)
            End If

            ' Fixed description text marks the slip as made by this import, together with the FB
            ' import flag.
            PO_nykHd.TEKI_NM1 = "FB入金ｲﾝﾎﾟｰﾄによる"                             '摘要名１
            PO_nykHd.TEKI_NM2 = "自動作成"
            PO_nykHd.IMPORT_FL = genmNyuImportFl.fb_import    'ＦＢ入金インポートフラグ
            ' The slip date is the transfer date, and the settlement, month-end and closing dates
            ' below all derive from it.
            PO_nykHd.DEN_YMD = CStr(PI_showDr("FURI_YMD"))                         '伝票.伝票年月日

            '決算日年月日取得
            FK01.FK01_CalcKessanYmd(PO_nykHd.DEN_YMD, PO_nykHd.SETL_YMD)
            '月末請求取得
            FK01.FK01_CalcMonSimYmd(PO_nykHd.DEN_YMD, PO_nykHd.MON_SIMYMD)

            '請求締日の算出
            If FK01.FK01_CalcSimeYmd(PO_nykHd.DEN_YMD, _
                                     SimeYmdArgs.SIME_TYPE, SimeYmdArgs.SIME_YMD, SimeYmdArgs.KET_MD, _
                                     PO_nykHd.SIME_YMD) <> RTN_OK Then
                PO_ErrMsg = "自動作成する入金データの請求締日の算出に失敗しました"
                GoTo PrcEnd
            End If

            ' Converted with Com06_DDto99 so Check_NyuknDenpyo can compare it with the customer's
            ' billing dates.
            PO_nykHd.SIME_YMD = Com06_DDto99(PO_nykHd.SIME_YMD)

            PO_nykHd.INPMAN = gstrInpMan                                              '入力担当者コード
            PO_nykHd.KousinSiji = ReceiptDataAccess.EditKind.Add

            '-----------------------------------------------------------------------
            '振込額
            '-----------------------------------------------------------------------
            If CDec(PI_showDr("FURI_KIN")) <> 0 Then

                nykBd = New ReceiptDataAccess.ReceiptDetail
                nykBd.Initialize()
                nykBd.MEI_SEQ = PO_nykHd.Details.Count + 1                           '明細連番= List(Of 明細のサイズ) + 1
                nykBd.LINE_NO = nykBd.MEI_SEQ                                   '行番号
                ' The transfer line carries no tax: ZEIOFF equals KIN, ZEI is 0 and the tax code
                ' is blank.
                nykBd.DENKU_CD = "610"                                          '伝区コード（現金）
                nykBd.KIN = CDec(PI_showDr("FURI_KIN"))                                         '売上金額
                nykBd.ZEIOFF = nykBd.KIN                                        '税抜金額
                nykBd.ZEI = 0                                                   '消費税額
                nykBd.KOZA_CD = wk_KozaCd                                       '口座コード

                '課税区分コード
                nykBd.KAZEI_CD = ""

                ' The payer name, cut to 20 by Com06_StrCut, goes into the remark only in
                ' payer-name mode.
                If gunyFB_NYUKIN_SEARCH_SEQSK = FKDef.genmFbNyukinSearch.irainin Then         '請求先マスタから検索時のみ備考にセット
                    nykBd.BIKOU = Com06_StrCut(CStr(PI_showDr("IRAININ_NM")), 20, "L", False)   '備考１
                End If

                nykBd.INPMAN = gstrInpMan                                               '入力担当者コード

                nykBd.KousinSiji = ReceiptDataAccess.EditKind.Add

                PO_nykHd.Details.Add(nykBd)

            End If

            '-----------------------------------------------------------------------
            '手数料額
            '-----------------------------------------------------------------------
            If CDec(PI_showDr("TESU_KIN")) <> 0 Then

                nykBd = New ReceiptDataAccess.ReceiptDetail
                nykBd.Initialize()
                nykBd.MEI_SEQ = PO_nykHd.Details.Count + 1                           '明細連番= List(Of 明細のサイズ) + 1
                nykBd.LINE_NO = nykBd.MEI_SEQ                                   '行番号
                nykBd.DENKU_CD = "611"                                          '伝区コード
                nykBd.KIN = CDec(PI_showDr("TESU_KIN"))                                         '売上金額
                nykBd.ZEIOFF = nykBd.KIN                                        '税抜金額
                nykBd.ZEI = 0                                                   '消費税額
                nykBd.KOZA_CD = wk_KozaCd                                       '口座コード
                ' Com07_CalcZeiOff splits KIN as tax-inclusive, using the rate for the slip date
                ' and the customer's rounding flag, and overwrites the ZEIOFF and ZEI set above.
                nykBd.KAZEI_CD = gunyKAZEI_SIR_CD                               '課税区分コード
                nykBd.ZEIRIT = FK14_GetZeirit(m_Kazei, nykBd.KAZEI_CD, PO_nykHd.DEN_YMD)
                Com07_CalcZeiOff(nykBd.KIN, nykBd.ZEIRIT, Com07_Zeikbn.Uti, PI_tokskRec.TAX_HSU_FL, nykBd.ZEIOFF, nykBd.ZEI)

                nykBd.INPMAN = gstrInpMan                                               '入力担当者コード

                nykBd.KousinSiji = ReceiptDataAccess.EditKind.Add

                PO_nykHd.Details.Add(nykBd)
            End If

            '-----------------------------------------------------------------------
            '値引額
            '-----------------------------------------------------------------------
            If CDec(PI_showDr("NEBI_KIN")) <> 0 Then

                nykBd = New ReceiptDataAccess.ReceiptDetail
                nykBd.Initialize()
                nykBd.MEI_SEQ = PO_nykHd.Details.Count + 1                           '明細連番= List(Of 明細のサイズ) + 1
                nykBd.LINE_NO = nykBd.MEI_SEQ                                   '行番号
                nykBd.DENKU_CD = "617"                                          '伝区コード
                nykBd.KIN = CDec(PI_showDr("NEBI_KIN"))                                         '売上金額
                nykBd.ZEIOFF = nykBd.KIN                                        '税抜金額
                nykBd.ZEI = 0                                                   '消費税額
                ' Discount lines carry no account code. Any TAX_PROC_FL other than Nasi selects
                ' gunyKAZEI_URI_CD, and Nasi selects gunyHIKZI_URI_CD.
                nykBd.KOZA_CD = ""                                              '口座コード

                '伝票.課税区分（対象請求先に紐づくコードセット）

                '消費税自動計算区分(1:自動計算なし,2:請求先内税,3:請求先外税）
                If PI_tokskRec.TAX_PROC_FL <> genmTaxProcFl.Nasi Then
                    nykBd.KAZEI_CD = gunyKAZEI_URI_CD
                Else
                    nykBd.KAZEI_CD = gunyHIKZI_URI_CD
                End If
                nykBd.ZEIRIT = FK14_GetZeirit(m_Kazei, nykBd.KAZEI_CD, PO_nykHd.DEN_YMD)
                ' Same tax-inclusive split as the fee line, with the discount's own tax code.
                Com07_CalcZeiOff(nykBd.KIN, nykBd.ZEIRIT, Com07_Zeikbn.Uti, PI_tokskRec.TAX_HSU_FL, nykBd.ZEIOFF, nykBd.ZEI)

                nykBd.INPMAN = gstrInpMan                                               '入力担当者コード

                nykBd.KousinSiji = ReceiptDataAccess.EditKind.Add

                PO_nykHd.Details.Add(nykBd)
            End If

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try

PrcEnd:

        Return RtnCode

    End Function

    ''' <summary>
    ''' 入金伝票登録前のチェック
    ''' </summary>
    ''' <param name="PI_tokskRec"></param>
    ''' <param name="PO_nykHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Check_NyuknDenpyo(ByRef PI_tokskRec As CLS_M32_Toksk.gtypToksk, _
                                       ByRef PO_nykHd As ReceiptDataAccess.ReceiptHeader, _
                                       ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_ERR

        Try

            ' Runs the checks in order, and the first failing check returns RTN_ERR.
            PO_ErrMsg = ""

            '-------------------------------------------------------------------
            '入力可能年月日(自）
            '-------------------------------------------------------------------
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' Dates are compared as strings, so the limit and DEN_YMD must share one
                ' fixed-width format; a blank limit disables the check.
                If gunyINP_MIN_YMD > PO_nykHd.DEN_YMD Then
                    PO_ErrMsg = "入金日が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため登録できません"

                    PO_ErrMsg &= vbCrLf & vbCrLf & "請求先名：" & PO_nykHd.TOKSK_NM1 & " " & PO_nykHd.TOKSK_NM2 & "（" & PO_nykHd.SEQSK_CD & "　）"

                    GoTo PrcEnd

                End If
            End If

            '-------------------------------------------------------------------
            '入力可能年月日(至）
            '-------------------------------------------------------------------
            If Trim(gunyINP_MAX_YMD) <> "" Then
                ' A slip dated exactly on either limit passes.
                If gunyINP_MAX_YMD < PO_nykHd.DEN_YMD Then
                    PO_ErrMsg = "入金日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より後ため登録できません"

                    PO_ErrMsg &= vbCrLf & vbCrLf & "請求先名：" & PO_nykHd.TOKSK_NM1 & " " & PO_nykHd.TOKSK_NM2 & "（" & PO_nykHd.SEQSK_CD & "　）"

                    GoTo PrcEnd

                End If
            End If


            '-------------------------------------------------------------------
            '請求確定日
            '-------------------------------------------------------------------
            If Trim(PI_tokskRec.SEIQ_KAKUTEI_YMD) <> "" Then
                ' A billing confirmation dated on or after the slip's closing date blocks the
                ' slip, and FncKousin then rolls back the whole run.
                If PI_tokskRec.SEIQ_KAKUTEI_YMD >= PO_nykHd.SIME_YMD Then
                    PO_ErrMsg = Com06_DayFmt(Com06_99toDD(PI_tokskRec.SEIQ_KAKUTEI_YMD)) & "の請求確定済みのため登録できません。"

                    PO_ErrMsg &= vbCrLf & vbCrLf & "請求先名：" & PO_nykHd.TOKSK_NM1 & " " & PO_nykHd.TOKSK_NM2 & "（" & PO_nykHd.SEQSK_CD & "　）"

                    GoTo PrcEnd

                End If
            End If

            '-------------------------------------------------------------------
            '請求締日
            '-------------------------------------------------------------------
            If Trim(PI_tokskRec.SEIQ_SIM_YMD) <> "" Then
                ' A billing closing dated on or after the slip's closing date only warns. Yes
                ' continues, while No returns RTN_ERR and rolls back every slip of this run,
                ' unlike the duplicate prompt's No, which skips one row.
                If PI_tokskRec.SEIQ_SIM_YMD >= PO_nykHd.SIME_YMD Then

                    PO_ErrMsg = Com06_DayFmt(Com06_99toDD(PI_tokskRec.SEIQ_SIM_YMD)) & "の請求締切済みです。入金伝票作成後に再度請求締切処理を行ってください"

                    PO_ErrMsg &= vbCrLf & vbCrLf & "請求先名：" & PO_nykHd.TOKSK_NM1 & " " & PO_nykHd.TOKSK_NM2 & "（" & PO_nykHd.SEQSK_CD & "　）"

                    PO_ErrMsg &= vbCrLf & vbCrLf & "登録処理を続行してもよろしいですか？"
                    If MessageBox.Show(PO_ErrMsg, "FB入金インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        PO_ErrMsg = "処理を中止しました"
                        GoTo PrcEnd
                    End If
                End If
            End If

            RtnCode = RTN_OK

        Catch ex As Exception
            Dim StackF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StackF.GetMethod().ReflectedType.ToString() & vbCrLf & StackF.GetMethod().Name
        End Try

PrcEnd:

        Return RtnCode

    End Function


    ''' <summary>
    ''' Values run 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum enmTenken As Integer
        Tenken12 = 0
        Teki_1
        Teki_2
    End Enum

    ''' <summary>
    ''' Yotei is 0 and Jissi is 1 by default numbering.
    ''' </summary>
    Public Enum TyohyoSyu
        Yotei
        Jissi
    End Enum

End Module
