''' <summary>
''' Builds in-memory data for a Zengin-format transfer file from the payment slips of one slip date.
''' MakeSql produces a query that nets each supplier's payment and fee lines per paying account.
''' ReadShaData walks those rows in query order, checks the master data and groups the rows into a
''' three-level tree: paying bank, paying account, destination transfer. The grouping only works
''' because the ORDER BY keeps all rows of one bank and one account together. Progress and
''' cancellation go through the shared m_frmSyori form, and each structure needs Initialize before
''' its list is used.
''' </summary>
Module ZenginFileData
    ''' <summary>
    ''' Account-type codes stored in the built structures; ReadShaData maps master value 2 to the
    ''' checking code and 1 to the ordinary code.
    ''' </summary>
    Public Const MC_FB_KOZA_SYU_FUTU As String = "1"                'ＦＢ口座種別（普通）
    Public Const MC_FB_KOZA_SYU_TOZA As String = "2"                'ＦＢ口座種別（当座）

    ''' <summary>
    ''' One destination transfer: a supplier's receiving bank, branch and account, with the net
    ''' amount paid into it.
    ''' </summary>
    Public Structure TransferDetail                                 'TO口座明細情報
        Public FB_BANK_CD As String                                 'ＦＢ取引銀行番号
        Public FB_BANK_KN As String                                 'ＦＢ銀行カナ名
        Public FB_SITEN_CD As String                                'ＦＢ銀行支店番号
        Public FB_SITEN_KN As String                                'ＦＢ銀行支店カナ名
        Public FB_KOZA_NO As String                                 'ＦＢ口座番号
        Public FB_KOZA_SYU As String                                'ＦＢ口座種別
        Public FB_KOZA_KN As String                                 'ＦＢ口座名義カナ
        Public KIN As Decimal                                       '支払金額
        Public Sub Initialize()
            FB_BANK_CD = ""                                         'ＦＢ取引銀行番号
            FB_BANK_KN = ""                                         'ＦＢ銀行カナ名
            FB_SITEN_CD = ""                                        'ＦＢ銀行支店番号
            FB_SITEN_KN = ""                                        'ＦＢ銀行支店カナ名
            FB_KOZA_NO = ""                                         'ＦＢ口座番号
            FB_KOZA_SYU = ""                                        'ＦＢ口座種別
            FB_KOZA_KN = ""                                         'ＦＢ口座名義カナ
            KIN = 0                                                 '支払金額
        End Sub
    End Structure
    ''' <summary>
    ''' One paying account inside a bank, holding its destination transfers; ReadShaData keeps
    ''' GokeiCnt and GokeiKin equal to the count and sum of the ToKoza entries.
    ''' </summary>
    Public Structure AccountGroup                                   'MY口座明細情報
        Public SITEN_CD As String                                   '銀行支店番号
        Public SITEN_KM As String                                   '銀行支店名
        Public KOZA_NO As String                                    '口座番号
        Public FB_IRAI_CD As String                                 'ＦＢ振込依頼人コード
        Public KANAMEIGI As String                                  '口座名義人名カナ
        Public KOZA_SYU As String                                   '口座種別
        Public GokeiCnt As Integer                                  '（改行単位）件数
        Public GokeiKin As Decimal                                  '（口座単位）支払金額計
        Public ToKoza As List(Of TransferDetail)                    'TO口座明細
        ''' <summary>
        ''' A structure declared with New still has ToKoza set to Nothing, so this must run before
        ''' the first Add. Adding the structure to a list copies its fields, but ToKoza stays a
        ''' shared reference. Assigning a fresh list here is what keeps an account already stored
        ''' from picking up later transfers.
        ''' </summary>
        Public Sub Initialize()
            SITEN_CD = ""                                           '銀行支店番号
            SITEN_KM = ""                                           '銀行支店名
            KOZA_NO = ""                                            '口座番号
            FB_IRAI_CD = ""                                         'ＦＢ振込依頼人コード
            KANAMEIGI = ""                                          '口座名義人名カナ
            KOZA_SYU = ""                                           '口座種別
            GokeiCnt = 0                                            '（改行単位）件数
            GokeiKin = 0                                            '（口座単位）支払金額計
            ToKoza = New List(Of TransferDetail)
            ToKoza.Clear()

        End Sub
    End Structure
    ''' <summary>
    ''' One paying bank with its accounts in MyKoza; this is the top level of the tree that
    ''' ReadShaData returns.
    ''' </summary>
    Public Structure BankGroup                                          'MY銀行口座情報
        Public BANK_CD As String                                        '銀行コード
        Public BANK_KM As String                                        '銀行名
        Public MyKoza As List(Of AccountGroup)                          'MY口座明細
        ''' <summary>
        ''' Same role as AccountGroup.Initialize: the new MyKoza list keeps the copy of this bank
        ''' already added to PO_FbMyBank separate from the next bank's accounts.
        ''' </summary>
        Public Sub Initialize()
            BANK_CD = ""                                                '銀行コード
            BANK_KM = ""                                                '銀行名
            MyKoza = New List(Of AccountGroup)
            MyKoza.Clear()
        End Sub
    End Structure
    '---------------------------------------------------------------
    ' 機能      : 支払データを読み込み、全銀フォーマット用に編集する
    ' 
    ' 返り値    : 0:正常　15:該当データなし　-255:エラー
    ' 
    ' 機能説明  : 
    ' 
    ' 備考      : 
    '--------------------------------------------------------------
    Public Function ReadShaData(ByRef PI_DenYmd As String, ByRef PO_FbMyBank As List(Of BankGroup), _
                                ByRef PO_GokeiCntOfAll As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every path that leaves through Exit Try or the Catch: a read failure, a
        ' validation error, cancellation or an exception. 15 means no data and 0 means success.
        Dim RtnCode As Integer = -255                               '戻り値
        Dim SqlStr As String                                        'SQL文
        Dim ComErr As Com01Def.Com01Err                            'エラーハンドラ
        Dim dsSHA As DataSet = Nothing
        Dim wkFbMyBk As New BankGroup
        Dim wkFbMyKz As New AccountGroup
        Dim wkFbToKz As New TransferDetail
        ' Sentinel for the bank break: the first counted row differs from it and starts the first
        ' bank. After the loop, the sentinel tells whether any row was counted at all.
        Dim hldBK_CD As String = "*---Dummy---*"                    'ブレーク銀行
        Dim hldBK_KM As String = "*---Dummy---*"
        Try
            ' Outputs are reset first, so the caller sees only what this call built; banks
            ' completed before a validation error or cancellation stay in PO_FbMyBank.
            PO_FbMyBank.Clear()
            PO_GokeiCntOfAll = 0
            PO_ErrMsg = ""
            'SQL作成
            SqlStr = MakeSql(PI_DenYmd)
            dsSHA = New DataSet
            ComErr = FK01.gcnnMain.ExecuteAdapter(SqlStr, dsSHA, "")
            If ComErr <> Com01Def.Com01Err.Ok Then
                ' An Inv result from the adapter is treated as no matching data (15) with no
                ' message; any other failure returns -255 with a message.
                If ComErr = Com01Def.Com01Err.Inv Then
                    RtnCode = 15
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました"
                End If
                Exit Try
            End If
            ' The bar is sized to all rows, and CountUp runs for every row, including skipped
            ' zero-amount rows, so the bar reaches the end.
            m_frmSyori.SetBarValue(dsSHA.Tables(0).Rows.Count, 0, 0)
            For RecCount As Integer = 0 To dsSHA.Tables(0).Rows.Count - 1
                With dsSHA.Tables(0).Rows(RecCount)
                    ' A row whose net amount is zero (for example, a 440 payment fully offset by a
                    ' 440 fee) adds no transfer and causes no group break, but it still counts for
                    ' progress and cancellation. A negative net amount, where the fee exceeds the
                    ' payment, is rejected further down.
                    If CDec(.Item("KIN")) <> 0 Then
                        ' A blank BANK_CD here comes from the LEFT JOIN finding no account master
                        ' row, which IsNull turns into ''. The error is reported against the
                        ' supplier.
                        If CStr(.Item("BANK_CD")).Trim = "" Then              '銀行コードが設定されていない？
                            PO_ErrMsg = "支払伝票で取引口座が指定されていないデータがあります。" _
                                       & vbNewLine & _
                                       "（仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        End If
                        ' Bank break on code or name. Worked case, with rows for bank A account 1,
                        ' bank A account 1, then bank B: row 1 breaks with nothing stored yet. Row
                        ' 2 matches both keys and only appends a transfer. Row 3 stores account 1
                        ' and bank A, then starts bank B, which is stored after the loop.
                        If CStr(.Item("BANK_CD")) <> hldBK_CD OrElse _
                            CStr(.Item("BANK_KM")) <> hldBK_KM Then
                            '銀行が変わった
                            If hldBK_CD <> "*---Dummy---*" Then
                                ' Closes the previous group: the open account goes into its bank,
                                ' then the bank into the output. The Initialize calls below give
                                ' both working variables new lists, so these stored copies are not
                                ' changed again.
                                wkFbMyBk.MyKoza.Add(wkFbMyKz)
                                PO_FbMyBank.Add(wkFbMyBk)
                            End If
                            hldBK_CD = .Item("BANK_CD")
                            hldBK_KM = .Item("BANK_KM")
                            If CStr(.Item("BANK_CD")).Trim = "" Then   '銀行コードが設定されていない？
                                PO_ErrMsg = "【全銀フォーマットエラー】" _
                                           & vbNewLine & _
                                           "銀行コードが入力されていないデータがあります。" _
                                           & vbNewLine & _
                                           "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                Exit Try
                            Else
                                wkFbMyBk.Initialize()
                                wkFbMyBk.BANK_CD = .Item("BANK_CD")
                                wkFbMyBk.BANK_KM = .Item("BANK_KM")
                                ' A new bank always opens a new account, so the paying-account
                                ' fields are checked here as well as at the account break below.
                                If CStr(.Item("SITEN_CD")).Trim = "" Then   '支店コードが設定されていない？
                                    PO_ErrMsg = "【全銀フォーマットエラー】" _
                                               & vbNewLine & _
                                               "支店コードが入力されていないデータがあります。" _
                                               & vbNewLine & _
                                               "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                    Exit Try
                                ElseIf CStr(.Item("KOZA_NO")).Trim = "" Then   '口座番号が設定されていない？
                                    PO_ErrMsg = "【全銀フォーマットエラー】" _
                                               & vbNewLine & _
                                               "口座番号が入力されていないデータがあります。" _
                                               & vbNewLine & _
                                               "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                    Exit Try
                                ElseIf CStr(.Item("FB_IRAI_CD")).Trim = "" Then   'ＦＢ振込依頼人コードが設定されていない？
                                    PO_ErrMsg = "【全銀フォーマットエラー】" _
                                               & vbNewLine & _
                                               "振込依頼人コードが入力されていないデータがあります。" _
                                               & vbNewLine & _
                                               "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                    Exit Try
                                ElseIf CInt(.Item("KOZA_SYU")) < 1 OrElse _
                                    CInt(.Item("KOZA_SYU")) > 2 Then   '口座種別がおかしい？
                                    PO_ErrMsg = "【全銀フォーマットエラー】" _
                                               & vbNewLine & _
                                               "口座種別が不正なデータがあります。" _
                                               & vbNewLine & _
                                               "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                    Exit Try
                                End If
                                wkFbMyKz.Initialize()
                                wkFbMyKz.SITEN_CD = .Item("SITEN_CD")
                                wkFbMyKz.SITEN_KM = .Item("SITEN_KM")
                                wkFbMyKz.KOZA_NO = .Item("KOZA_NO")
                                wkFbMyKz.FB_IRAI_CD = .Item("FB_IRAI_CD")
                                wkFbMyKz.KANAMEIGI = .Item("KANAMEIGI")
                                ' KOZA_SYU is 1 or 2 here after the range check, so 2 maps to the
                                ' checking code and 1 to the ordinary code. A value CInt cannot
                                ' convert throws and ends in the Catch.
                                If CInt(.Item("KOZA_SYU")) = 2 Then
                                    wkFbMyKz.KOZA_SYU = ZenginFileData.MC_FB_KOZA_SYU_TOZA
                                Else
                                    wkFbMyKz.KOZA_SYU = ZenginFileData.MC_FB_KOZA_SYU_FUTU
                                End If
                            End If

                        ElseIf CStr(.Item("SITEN_CD")) <> wkFbMyKz.SITEN_CD OrElse _
                                CStr(.Item("SITEN_KM")) <> wkFbMyKz.SITEN_KM OrElse _
                                CStr(.Item("KOZA_NO")) <> wkFbMyKz.KOZA_NO Then
                            '口座が変わった
                            wkFbMyBk.MyKoza.Add(wkFbMyKz)
                            ' Reached when the bank is unchanged but the branch code, branch name
                            ' or account number differs; the previous account has just been stored
                            ' in the current bank. Fields such as FB_IRAI_CD are not part of the
                            ' key, so rows that differ only there stay in the same account.
                            If CStr(.Item("SITEN_CD")).Trim = "" Then   '支店コードが設定されていない？
                                PO_ErrMsg = "【全銀フォーマットエラー】" _
                                           & vbNewLine & _
                                           "支店コードが入力されていないデータがあります。" _
                                           & vbNewLine & _
                                           "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                Exit Try
                            ElseIf CStr(.Item("KOZA_NO")).Trim = "" Then   '口座番号が設定されていない？
                                PO_ErrMsg = "【全銀フォーマットエラー】" _
                                           & vbNewLine & _
                                           "口座番号が入力されていないデータがあります。" _
                                           & vbNewLine & _
                                           "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                Exit Try
                            ElseIf CStr(.Item("FB_IRAI_CD")).Trim = "" Then   'ＦＢ振込依頼人コードが設定されていない？
                                PO_ErrMsg = "【全銀フォーマットエラー】" _
                                           & vbNewLine & _
                                           "振込依頼人コードが入力されていないデータがあります。" _
                                           & vbNewLine & _
                                           "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                Exit Try
                            ElseIf CInt(.Item("KOZA_SYU")) < 1 OrElse _
                                CInt(.Item("KOZA_SYU")) > 2 Then   '口座種別がおかしい？
                                PO_ErrMsg = "【全銀フォーマットエラー】" _
                                           & vbNewLine & _
                                           "口座種別が不正なデータがあります。" _
                                           & vbNewLine & _
                                           "（口座マスタ　口座コード[" & CStr(.Item("KOZA_CD")) & "]）"
                                Exit Try
                            End If
                            ' Same construction as at the bank break; the new account starts with
                            ' an empty ToKoza list.
                            wkFbMyKz.Initialize()
                            wkFbMyKz.SITEN_CD = .Item("SITEN_CD")
                            wkFbMyKz.SITEN_KM = .Item("SITEN_KM")
                            wkFbMyKz.KOZA_NO = .Item("KOZA_NO")
                            wkFbMyKz.FB_IRAI_CD = .Item("FB_IRAI_CD")
                            wkFbMyKz.KANAMEIGI = .Item("KANAMEIGI")
                            If CInt(.Item("KOZA_SYU")) = 2 Then
                                wkFbMyKz.KOZA_SYU = ZenginFileData.MC_FB_KOZA_SYU_TOZA
                            Else
                                wkFbMyKz.KOZA_SYU = ZenginFileData.MC_FB_KOZA_SYU_FUTU
                            End If
                        End If

                        ' Destination checks run for every counted row, whether or not a group
                        ' broke. They are reported by supplier code because these values come from
                        ' the supplier master.
                        If CStr(.Item("FB_BANK_CD")).Trim = "" Then       'ＦＢ取引銀行番号が設定されていない？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                                        & vbNewLine & _
                                        "FB取引銀行番号が入力されていないデータがあります。" _
                                        & vbNewLine & _
                                        "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CStr(.Item("FB_BANK_KN")).Trim = "" Then   'ＦＢ取引銀行カナ名が設定されていない？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "FB銀行カナ名が入力されていないデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CStr(.Item("FB_SITEN_CD")).Trim = "" Then  'ＦＢ支店コードが設定されていない？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "FB銀行支店番号が入力されていないデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CStr(.Item("FB_SITEN_KN")).Trim = "" Then  'ＦＢ支店カナ名が設定されていない？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "FB銀行支店カナ名が入力されていないデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CStr(.Item("FB_KOZA_NO")).Trim = "" Then   'ＦＢ口座番号が設定されていない？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "FB口座番号が入力されていないデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CInt(.Item("FB_KOZA_SYU")) < 1 OrElse _
                                CInt(.Item("FB_KOZA_SYU")) > 2 Then   'ＦＢ口座種別がおかしい？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "FB口座種別が不正なデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CStr(.Item("FB_KOZA_KN")).Trim = "" Then   'ＦＢ口座名義人名カナが設定されていない？
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "FB口座名義カナが入力されていないデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        ElseIf CDec(.Item("KIN")) < 0 Then '支払額がマイナス
                            PO_ErrMsg = "【全銀フォーマットエラー】" _
                            & vbNewLine & _
                            "振込金額がマイナスのデータがあります。" _
                            & vbNewLine & _
                            "（仕入先マスタ　仕入先コード[" & CStr(.Item("SIRSK_CD")) & "]）"
                            Exit Try
                        End If
                        ' wkFbToKz is reused for every row; it holds only strings and a Decimal,
                        ' so List.Add stores an independent copy.
                        wkFbToKz.Initialize()
                        wkFbToKz.FB_BANK_CD = .Item("FB_BANK_CD")                               'ＦＢ取引銀行番号
                        wkFbToKz.FB_BANK_KN = .Item("FB_BANK_KN")                               'ＦＢ銀行カナ名
                        wkFbToKz.FB_SITEN_CD = .Item("FB_SITEN_CD")                             'ＦＢ銀行支店番号
                        wkFbToKz.FB_SITEN_KN = .Item("FB_SITEN_KN")                             'ＦＢ銀行支店カナ名
                        wkFbToKz.FB_KOZA_NO = .Item("FB_KOZA_NO")                               'ＦＢ口座番号
                        If CInt(.Item("FB_KOZA_SYU")) = 2 Then
                            wkFbToKz.FB_KOZA_SYU = ZenginFileData.MC_FB_KOZA_SYU_TOZA           'ＦＢ口座種別
                        Else
                            wkFbToKz.FB_KOZA_SYU = ZenginFileData.MC_FB_KOZA_SYU_FUTU           'ＦＢ口座種別
                        End If
                        wkFbToKz.FB_KOZA_KN = .Item("FB_KOZA_KN")                               'ＦＢ口座名義カナ
                        wkFbToKz.KIN = .Item("KIN")                                             '支払金額
                        ' GokeiCnt and GokeiKin grow only here, so they match the entries of
                        ' ToKoza; PO_GokeiCntOfAll is the same count taken across all banks.
                        wkFbMyKz.ToKoza.Add(wkFbToKz)
                        wkFbMyKz.GokeiCnt += 1
                        wkFbMyKz.GokeiKin += wkFbToKz.KIN                                       '（口座単位）支払金額計
                        PO_GokeiCntOfAll += 1
                    End If
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form process a cancel click. The flag is checked
                    ' after each row, including skipped zero-amount rows.
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End With
            Next RecCount
            'end of loop
            If hldBK_CD <> "*---Dummy---*" Then
                ' Stores the last open account and bank, which no later break would store; this is
                ' skipped when no row had a non-zero amount.
                wkFbMyBk.MyKoza.Add(wkFbMyKz)
                PO_FbMyBank.Add(wkFbMyBk)
            End If

            ' An empty output here means every row netted to zero, which is reported as 15, the
            ' same as an empty query result.
            If PO_FbMyBank.Count > 0 Then
                RtnCode = 0
            Else
                RtnCode = 15
            End If
        Catch ex As Exception
            ' Frame 0 is ReadShaData itself, so the message names this function and not the line
            ' that threw.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed, so they cannot replace the return code or message
            ' already set.
            Try
                If Not dsSHA Is Nothing Then
                    dsSHA.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return RtnCode

    End Function
    '---------------------------------------------------------------
    ' 機能      : 支払データ検索時に使用するＳＱＬ文を作成する
    ' 
    ' 返り値    : SQL文
    ' 
    ' 機能説明  : 
    ' 
    ' 備考      : 
    '--------------------------------------------------------------
    Public Function MakeSql(ByVal PI_DenYmd As String) As String
        Dim strSQL As New Text.StringBuilder
        Dim rtn As String = ""
        ' Single quotes are doubled so the date and company code can sit inside the SQL string
        ' literals below.
        Dim wkDenYmd As String = Replace(PI_DenYmd, "'", "''")
        Dim wkKaiCd As String = Replace(FK01.gstrKaiCd, "'", "''")
        '----------------------------------------------------------
        'SQL文の作成
        '----------------------------------------------------------
        strSQL.Length = 0
        ' Account master columns are wrapped in IsNull because M24 is LEFT JOINed. A body line
        ' whose KOZA_CD has no master row yields '' values, which ReadShaData rejects with a
        ' message.
        strSQL.AppendLine("SELECT ")

        '口座マスタ関連のカラム（Mine）
        strSQL.AppendLine(" IsNull(M24.BANK_CD, '') AS BANK_CD, ")                       '銀行コード
        strSQL.AppendLine(" IsNull(M24.BANK_KM, '') AS BANK_KM, ")                       '銀行名
        strSQL.AppendLine(" IsNull(M24.SITEN_CD, '') AS SITEN_CD, ")                     '銀行支店番号
        strSQL.AppendLine(" IsNull(M24.SITEN_KM, '') AS SITEN_KM, ")                     '銀行支店名
        strSQL.AppendLine(" IsNull(M24.KOZA_NO, '') AS KOZA_NO, ")                       '口座番号
        strSQL.AppendLine(" IsNull(M24.FB_IRAI_CD, '') AS FB_IRAI_CD, ")                 'ＦＢ振込依頼人コード
        strSQL.AppendLine(" IsNull(M24.KANAMEIGI, '') AS KANAMEIGI, ")                   '口座名義人名カナ
        strSQL.AppendLine(" IsNull(M24.KOZA_SYU, '') AS KOZA_SYU, ")                     '口座種別

        '仕入先マスタ関連のカラム（Yours）
        strSQL.AppendLine(" M42.FB_BANK_CD, M42.FB_BANK_KN, M42.FB_SITEN_CD, M42.FB_SITEN_KN, ")     '銀行コード, 銀行名, 銀行支店番号, 銀行支店名
        strSQL.AppendLine(" M42.FB_KOZA_NO, M42.FB_KOZA_SYU, M42.FB_KOZA_KN, ")                      '口座番号, 口座種別, 口座名義カナ

        '取引先コード, 振込額合計（支払明細）
        strSQL.AppendLine(" D81.SIRSK_CD, ")                                            '仕入先コード
        strSQL.AppendLine(" D82.KOZA_CD, ")                                              '口座コード
        ' KIN is summed per group, and because the subquery reverses the fee sign it is the net
        ' transfer. For example, a 310 line of 10000 and a 311 line of 440 for the same supplier
        ' and account give 9560.
        strSQL.AppendLine(" SUM(D82.KIN) AS KIN ")                                      '振込金額

        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D81_SHA_HD AS D81 ")
        ' M42 is INNER JOINed, so a header whose supplier has no master row drops out of the
        ' result entirely.
        strSQL.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
        strSQL.AppendLine("  (D81.KAISYA_CD = M42.KAISYA_CD AND ")
        strSQL.AppendLine("   D81.SIRSK_CD = M42.SIRSK_CD) ")
        strSQL.AppendLine(" INNER JOIN ( ")

        ' Only lines of type 310 or 311 with a non-zero amount, from flagged headers of the given
        ' date and company, enter this set; 311 amounts are negated.
        strSQL.AppendLine("   /* ↓↓　対象となり得る支払ボディの振込料伝区の金額の符号を反転した結果セット　↓↓ */ ")
        strSQL.AppendLine("    SELECT ")
        strSQL.AppendLine("     D82.KAISYA_CD, D82.DATA_NO, D82.MEI_SEQ, D82.KOZA_CD, ")
        strSQL.AppendLine("     ( ")
        strSQL.AppendLine("      CASE ")
        strSQL.AppendLine("       WHEN D82.DENKU_CD IN ('311') ")
        strSQL.AppendLine("        THEN (D82.KIN * -1) ")
        strSQL.AppendLine("       ELSE D82.KIN ")
        strSQL.AppendLine("      END ")
        strSQL.AppendLine("     ) AS KIN ")
        strSQL.AppendLine("    FROM ")
        strSQL.AppendLine("     D82_SHA_BD AS D82 ")
        strSQL.AppendLine("     INNER JOIN D81_SHA_HD AS D81 ON ")
        strSQL.AppendLine("      (D82.KAISYA_CD = D81.KAISYA_CD AND ")
        strSQL.AppendLine("       D82.DATA_NO = D81.DATA_NO) ")
        strSQL.AppendLine("    WHERE ")
        strSQL.AppendLine("     D81.FB_FL = 1 AND ")
        strSQL.AppendLine("     D81.DEN_YMD = '" & wkDenYmd & "' AND ")
        strSQL.AppendLine("     D82.DENKU_CD IN ('310', '311') AND ")                       '支払 or 振込料
        strSQL.AppendLine("     D82.KIN <> 0 AND ")
        strSQL.AppendLine("     D81.KAISYA_CD = '" & wkKaiCd & "' ")
        strSQL.AppendLine("   /* ↑↑　対象となり得る支払ボディの振込料伝区の金額の符号を反転した結果セット　↑↑ */ ")

        strSQL.AppendLine("  ) AS D82 ON ")
        strSQL.AppendLine("  (D81.KAISYA_CD = D82.KAISYA_CD AND ")
        strSQL.AppendLine("   D81.DATA_NO = D82.DATA_NO) ")
        ' LEFT JOIN keeps body lines whose account code has no master row, so they surface as
        ' blank bank data and are not silently dropped.
        strSQL.AppendLine(" LEFT JOIN M24_KOZA AS M24 ON ")
        strSQL.AppendLine("  (D82.KAISYA_CD = M24.KAISYA_CD AND ")
        strSQL.AppendLine("   D82.KOZA_CD = M24.KOZA_CD) ")
        ' The outer filter repeats the header conditions used inside the subquery.
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" D81.FB_FL = 1 AND ")
        strSQL.AppendLine(" D81.DEN_YMD = '" & wkDenYmd & "' AND ")
        strSQL.AppendLine(" D81.KAISYA_CD = '" & wkKaiCd & "' ")
        ' Grouping by every selected column except KIN yields one row per supplier, paying account
        ' and destination account.
        strSQL.AppendLine("GROUP BY ")
        strSQL.AppendLine(" M24.BANK_CD, M24.BANK_KM, M24.SITEN_CD, M24.SITEN_KM, ")
        strSQL.AppendLine(" M24.KOZA_NO, M24.FB_IRAI_CD, M24.KANAMEIGI, M24.KOZA_SYU, ")
        strSQL.AppendLine(" M42.FB_BANK_CD, M42.FB_BANK_KN, M42.FB_SITEN_CD, M42.FB_SITEN_KN, ")
        strSQL.AppendLine(" M42.FB_KOZA_NO, M42.FB_KOZA_SYU, M42.FB_KOZA_KN, ")
        strSQL.AppendLine(" D81.SIRSK_CD, ")
        strSQL.AppendLine(" D82.KOZA_CD ")
        ' The ORDER BY starts with the bank and account columns that ReadShaData uses as break
        ' keys, which keeps each bank's and each account's rows together. Reordering these columns
        ' would split groups in the output.
        strSQL.AppendLine("ORDER BY ")
        strSQL.AppendLine(" M24.BANK_CD, M24.BANK_KM, M24.SITEN_CD, M24.SITEN_KM, ")
        strSQL.AppendLine(" M24.KOZA_NO, M24.FB_IRAI_CD, M24.KANAMEIGI, M24.KOZA_SYU, ")
        strSQL.AppendLine(" M42.FB_BANK_CD, M42.FB_BANK_KN, M42.FB_SITEN_CD, M42.FB_SITEN_KN, ")
        strSQL.AppendLine(" M42.FB_KOZA_NO, M42.FB_KOZA_SYU, M42.FB_KOZA_KN, ")
        strSQL.AppendLine(" D81.SIRSK_CD, ")
        strSQL.AppendLine(" D82.KOZA_CD ")

        rtn = strSQL.ToString

        Return rtn
    End Function
End Module
