' Builds and runs the operation-log search. GetData_OpeLog first calls SubMakeJokenSql, which
' turns the shared m_Joken conditions into a WHERE fragment in m_JokenSql. It then wraps that
' fragment in a SELECT on C16_OPERATION_LOG ordered by OPE_DATE and loads the rows into the
' DataSet table "OpeLog", which is also kept in m_dtOpeLog. WriteUnyo_SaveLogMonth saves the log
' retention months from m_Joken, and the Joken structure carries every search field.
Option Strict On
Option Explicit On

Imports System.Text
Imports GrapeCity.Win


Module OperationLogData
    '検索条件用SQL文字列変数
    Public m_JokenSql As StringBuilder = New StringBuilder

    ''' <summary>
    '''   操作ログデータ取得
    ''' </summary>
    ''' <param name="PO_ds">   （OUT）  取得データ（DataSet）</param>
    ''' <param name="PO_ErrMsg">（OUT）  エラーメッセージ</param>
    ''' 
    ''' <returns>0        ：正常
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetData_OpeLog(ByRef PO_ds As DataSet, _
                                   ByRef PO_ErrMsg As String) As Integer

        'SQL文字列
        Dim f_SB As System.Text.StringBuilder = New StringBuilder

        ' Every failure path returns -255, and the value becomes 0 only after the table is loaded.
        Dim result As Integer

        '初期化
        result = -255

        Try
            '戻り値（エラーメッセージ）初期化
            PO_ErrMsg = ""
            f_SB.Length = 0             'SQL文字列

            f_SB.AppendLine("SELECT * FROM ")
            f_SB.AppendLine("C16_OPERATION_LOG ")


            '検索条件SQL文字列作成
            SubMakeJokenSql(PO_ErrMsg)

            '条件指定がある場合
            If m_JokenSql.Length <> 0 Then
                f_SB.AppendLine("WHERE ")

                'WHERE句条件文字列を追加
                f_SB.Append(m_JokenSql)
            End If

            '最後に並び順条件を追加
            f_SB.AppendLine(" ORDER BY ")

            f_SB.AppendLine(" OPE_DATE ASC ")


            'DataSetの初期化
            Try
                ' Remove throws when no "OpeLog" table exists yet, as on the first search. The
                ' empty Catch ignores that, so ExecuteAdapter can fill a new table under the same
                ' name.
                PO_ds.Tables.Remove("OpeLog")
            Catch ex As Exception
            End Try

            'SQL文を実行し、DataSetを取得する
            If gcnnMain.ExecuteAdapter(f_SB.ToString, PO_ds, "OpeLog") < 0 Then
                '異常終了時メッセージ
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Return result
            End If

            m_dtOpeLog = PO_ds.Tables("OpeLog")

            '正常終了
            result = 0

        Catch ex As Exception
            ' Frame 0 is this function itself, so the message names this module and GetData_OpeLog
            ' rather than the method that threw.
            Dim f_st As New StackTrace(0)

            '戻り値にメッセージ取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & f_st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & f_st.GetFrame(0).GetMethod.Name
        End Try


        Return result
    End Function

#Region "検索条件文字列生成"
    ''' <summary>
    '''検索条件SQL文字列作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    '''</remarks>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Clearing the shared builder keeps conditions from an earlier search from carrying over.
        m_JokenSql.Length = 0

        Dim f_ds As DataSet = New DataSet

        Dim result As Integer

        '初期化
        result = -255

        ' Each optional clause ends in AND, and the unconditional KAISYA_CD clause closes the
        ' chain, so a new condition must follow that pattern and come before it. For example, with
        ' only LogTntCd set and both flags False, the result is the TAN_CD, PG_ID <> 'C16', TANID
        ' <> 'AS01' and KAISYA_CD clauses joined by AND.
        With m_Joken
            '担当者コード
            If .LogTntCd <> "" Then
                m_JokenSql.AppendLine(" TAN_CD = '" & Com06_ForSql(.LogTntCd, False) & "' AND ")
            End If

            '対象日付FROM
            If .OpeYmdFr <> "" Then
                ' FROM starts at 00:00:00 and TO ends at 23:59:59, so a range from one date to the
                ' same date covers that whole day.
                m_JokenSql.AppendLine(" OPE_DATE >= '" & Com06_DayFmt(.OpeYmdFr) & " 00:00:00' AND ")
                Console.WriteLine(m_JokenSql)
            End If

            '対象日付TO
            If .OpeYmdTo <> "" Then
                m_JokenSql.AppendLine(" OPE_DATE <= '" & Com06_DayFmt(.OpeYmdTo) & " 23:59:59' AND ")
            End If

            '顧問先名
            If .CliNm_Like <> "" Then
                ' With LOWER on both sides and % at each end, this is a case-insensitive substring
                ' match.
                m_JokenSql.AppendLine(" (LOWER(CLIENT_NAME) LIKE LOWER('%" & Com06_ForSql(.CliNm_Like, False) & "%')) AND ")
            End If

            'PG
            If .PG_ID <> "" Then
                m_JokenSql.AppendLine(" PG_ID = '" & Com06_ForSql(.PG_ID, False) & "' AND ")
            End If

            'メニュー
            If .MenuNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(MENU_NM) LIKE LOWER('%" & Com06_ForSql(.MenuNm_Like, False) & "%')) AND ")

            End If

            '操作区分
            If .OpeKbn <> "" Then
                m_JokenSql.AppendLine("OPE_KBN = '" & Com06_ForSql(.OpeKbn, False) & "' AND ")

            End If

            '担当者
            If .TanID <> "" Then
                m_JokenSql.AppendLine("TANID = '" & Com06_ForSql(.TanID, False) & "' AND ")
            End If

            'C16除外（操作ログ自体）
            If .C16Log = False Then
                ' Both flags are False after Joken.Initialize, so by default this program's own
                ' rows and rows for TANID AS01 are left out.
                m_JokenSql.AppendLine("PG_ID <> 'C16' AND ")
            End If

            'ASログ除外
            If .ASLog = False Then
                m_JokenSql.AppendLine("TANID <> 'AS01' AND ")
            End If

            '会社コード(企業系には必要)
            m_JokenSql.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")

            result = 0

        End With

        Return result

    End Function
#End Region

#Region "ログ保存期間の書込"
    ''' <summary>
    ''' ログ保存期間を運用情報に書き込む
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteUnyo_SaveLogMonth()
        Dim f_strErrMsg As String = ""

        ' Running SaveLogM through CInt and back to text stores a plain integer, so "06" is
        ' written as "6".
        Try
            ' CInt throws when SaveLogM is empty or not numeric; nothing is written and the
            ' error message is shown to the user.
            FK01_WriteUnyoInfo("", "", "LOGSAVE_MONTH", CInt(m_Joken.SaveLogM).ToString(), f_strErrMsg, True, True, "", "", "", "")
        Catch ex As Exception
            f_strErrMsg = ex.Message
        End Try

        ' This box shows both an error reported through f_strErrMsg by FK01_WriteUnyoInfo and a
        ' caught exception.
        If f_strErrMsg <> "" Then
            MsgBox(f_strErrMsg, MsgBoxStyle.Exclamation)
        End If

    End Sub

#End Region


#Region "構造体定義"
    ''' <summary>
    ''' Joken is a value type, so copies of m_Joken are independent, and Initialize must be called
    ''' on m_Joken itself to reset it.
    ''' </summary>
    Structure Joken
        Dim OpeYmdFr As String      '操作日付FROM
        Dim OpeYmdTo As String      '操作日付TO
        Dim LogTntCd As String      '担当者コード
        Dim LogTntRm As String      '担当者名
        Dim MenuNm_Like As String   'メニュー
        Dim OpeKbn As String        '操作区分
        Dim OpeDetail As String     '操作内容
        Dim CliNm_Like As String    '顧問先名
        Dim CompNm As String        '会社名
        Dim KaisyaCd As String      '会社コード
        Dim PG_ID As String         'PG
        Dim TanID As String         '担当者
        Dim C16Log As Boolean       'C16操作ログ自体
        Dim ASLog As Boolean        'ASログ除外
        Dim SaveLogM As String      'ログ保存期間

        ''' <summary>
        ''' メンバー変数の初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            OpeYmdFr = ""
            OpeYmdTo = ""
            LogTntCd = ""
            LogTntRm = ""
            MenuNm_Like = ""
            OpeKbn = ""
            OpeDetail = ""
            CliNm_Like = ""
            CompNm = ""
            KaisyaCd = ""
            PG_ID = ""
            TanID = ""
            C16Log = False
            ASLog = False
            SaveLogM = ""
            FK01_ReadUnyo_SaveLogMonth(SaveLogM)
        End Sub

    End Structure
#End Region

#Region "列挙型定義"
    '発行区分
    Public Enum enmHakkoKbn
        ''' <summary>
        ''' In each of these enums, 0 means no filter and 1 and 2 are the two opposite states.
        ''' </summary>
        All = 0         'すべて
        Yet = 1         '未発行
        Already = 2     '発行済
    End Enum

    '小数印字区分（ゼロ・空白）
    Public Enum enmInjiDecimalZero
        Nasi = 0       'なし
        Zero = 1       'ゼロ
        Space = 2      '空白
    End Enum

    '計上フラグ
    Public Enum enmKeijoFl
        All = 0         'すべて
        FlgOn = 1       'フラグON
        FlgOff = 2      'フラグOFF
    End Enum

    'マーク区分
    Public Enum enmMark
        All = 0         'すべて
        MarkOn = 1      'マークON
        MarkOff = 2      'マークOFF
    End Enum
#End Region


End Module
