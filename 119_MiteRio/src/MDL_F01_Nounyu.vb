' Imports delivery-destination master rows from a tab- or comma-separated text file into the
' database in one transaction. Import_Nounyu reads the file and has GetMasterList_NeedAlways
' create the CLS_M33_Nounyu accessor. It has GetOtherMaster load the customer and office lists
' only when those columns are selected. For each data line it calls CheckDataLine to validate the
' fields into a gtypNounyu, then Kousin to insert or update the row. Field positions follow
' m_arrID, whose entries are MyId values, the same values SetListNounyuItem stores in its ListView
' item tags. CheckDataLine sets m_existMyRec for Kousin, so the two must run in that order for
' each row.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports GrapeCity.Spreadsheet
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports GrapeCity.Spreadsheet.Data
Imports System.Drawing
Imports FarPoint.Win.Spread.SheetView

Module MDL_F01_Nounyu

#Region "モジュール変数"

    ''' <summary>
    ''' The numeric value of each member is what m_arrID holds and what SetListNounyuItem stores in
    ''' an item's Tag, so reordering members changes how selected IDs are read. ListEnd equals the
    ''' member count and bounds the loop in SetListNounyuItem.
    ''' </summary>
    Private Enum MyId
        NOUNYU_CD                     '納入先コード
        NOUNYU_KM                     '納入先カナ名（フリガナ）
        NOUNYU_NM1                    '納入先名１
        NOUNYU_NM2                    '納入先名２
        KEISYO_NM                     '敬称
        NOUNYU_RM                     '納入先略名（検索用）
        POST_NO                       '郵便番号
        ADR1                          '住所１
        ADR2                          '住所２
        ADR3                          '住所３
        ADR4                          '住所４
        TELNO                         '電話番号
        FAXNO                         'ＦＡＸ番号
        MAIL                          'メールアドレス
        URL                           'URL
        TOKSK_CD                      '得意先コード
        JIGYOU_CD                     '事業所コード
        BIKOU                         '備考
        SIYO_KBN                      '使用区分
        ListEnd                       'ID一覧の終了値
    End Enum
    ''' <summary>
    ''' Created anew by GetMasterList_NeedAlways for each import; CheckDataLine uses it to lock and
    ''' read an existing row, and Kousin uses it to insert or update.
    ''' </summary>
    Private m_clsNounyu As CLS_M33_Nounyu             '納入先クラス
    Private m_clsJigyou As OfficeRepository             '事業所クラス
    Private m_clsToksk As CLS_M32_Toksk               '得意先クラス
    ''' <summary>
    ''' Filled by GetOtherMaster only when JIGYOU_CD is among the selected columns; CheckDataLine
    ''' searches it linearly by trimmed Code.
    ''' </summary>
    Private m_lstJigyou As New List(Of OfficeRepository.OfficeRecord)   '事業所一覧（入力チェック用）
    ''' <summary>
    ''' Filled by GetOtherMaster only when TOKSK_CD is among the selected columns; CheckDataLine
    ''' searches it linearly by trimmed CD.
    ''' </summary>
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)     '得意先一覧（入力チェック用）
    ''' <summary>
    ''' Set by CheckDataLine from the lock result for the current row's code; read by
    ''' CheckDataLine's date stamping and by Kousin to choose insert or update.
    ''' </summary>
    Private m_existMyRec As Boolean                           'レコード存在状況
    ''' <summary>
    ''' True when the file supplies the short-name column; when False, CheckDataLine derives the
    ''' short name from name 1.
    ''' </summary>
    Private m_existIdRm As Boolean                            '略名項目の存在状況

#End Region

#Region "モジュール内変数"

#End Region

#Region "Publicメソッド"

    ''' <summary>
    ''' 納入先マスタの指定ファイルの取り込みを行う（上書き）
    ''' </summary>
    ''' <param name="PI_FilePath">取り込み対象のパス</param>
    ''' <param name="PI_IdLineNo">ID現在セルの行番号</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常  0以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function Import_Nounyu(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result on every early exit, so only reaching the end of the Try returns
        ' 0, and the Finally block treats any nonzero result as a reason to roll back.
        Dim intReturn As Integer = -255
        Dim blnTransBegin As Boolean = False

        Try

            PO_ErrMsg = ""
            ' Counters restart for each import; Kousin increments them per row, so after a stop
            ' they count the rows handled before it, even though those rows are rolled back.
            m_insCnt = 0
            m_updCnt = 0

            ' An empty path returns -255 before the progress form or any master is touched.
            If PI_FilePath = "" Then
                PO_ErrMsg = "納入先マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            ' m_frmSyori must already refer to a progress form; it is used without a Nothing check
            ' here and in GetMasterList_NeedAlways.
            m_frmSyori.SetBarValue(1, 0, 0)

            '-----------------------------------------------------------------------
            ' ファイルを行ごとにリストへ格納
            '-----------------------------------------------------------------------
            Dim lines() As String
            ' The whole file is read into memory before any line is checked.
            If m_txtCharactorCode = 0 Then
                lines = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                lines = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' DoEvents lets the progress form process its cancel button; a cancel before the
            ' transaction simply returns, while a later one causes a rollback.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' マスタリスト取得
            ' ※常に取得するマスタのみ
            '-----------------------------------------------------------------------
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
                ' Exits here and just below happen before the transaction begins, so there is
                ' nothing to roll back.
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' その他マスタリスト取得
            '-----------------------------------------------------------------------
            If GetOtherMaster(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' The bar range becomes the total line count, including lines before PI_IdLineNo that
            ' the loop skips.
            m_frmSyori.SetBarValue(lines.Length, 0, 0)

            '-----------------------------------------------------------------------
            ' トランザクション開始
            '-----------------------------------------------------------------------
            If gcnnMain.BeginTrans <> 0 Then
                '失敗時のエラーメッセージ設定
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                ' From here on, any exit that leaves intReturn nonzero rolls back everything
                ' written by this import.
                blnTransBegin = True
            End If

            '-----------------------------------------------------------------------
            ' 行ごとに処理
            '-----------------------------------------------------------------------
            For lngIndex As Integer = PI_IdLineNo To lines.Length - 1

                ' Lines are 0-based but reported 1-based. With PI_IdLineNo = 1, lines(0) is
                ' skipped, work starts at lines(1), and an error there is reported as 2行目. A file
                ' with no lines past PI_IdLineNo commits an empty transaction and returns 0.
                Dim strLine As String = lines(lngIndex)

                '-------------------------------------------------------------------
                ' データ行 入力チェックおよび更新用構造体への変換
                '-------------------------------------------------------------------
                Dim typNounyu As New CLS_M33_Nounyu.gtypNounyu
                ' CheckDataLine validates the line, loads any stored row into typNounyu and sets
                ' m_existMyRec, which Kousin reads next.
                If CheckDataLine(strLine, typNounyu, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = (lngIndex + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                '-------------------------------------------------------------------
                ' マスタ更新（差分更新）
                '-------------------------------------------------------------------
                If Kousin(typNounyu, PO_ErrMsg) <> 0 Then
                    ' The line number is prefixed to whichever message the failing step set.
                    PO_ErrMsg = (lngIndex + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                ' A cancel inside the loop abandons the whole file: the Finally block rolls back
                ' the rows already written.
                m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            '-----------------------------------------------------------------------
            ' コミット
            '-----------------------------------------------------------------------
            gcnnMain.Commit()
            ' Cleared after the commit so the Finally block cannot roll back a committed
            ' transaction.
            blnTransBegin = False

            intReturn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            'ロールバック判断
            If intReturn <> 0 And blnTransBegin = True Then
                ' Runs only when the transaction was opened and the import did not finish, whether
                ' through a validation error, a cancel or an exception.
                gcnnMain.RollBack()
                blnTransBegin = False
            End If
        End Try

        Return intReturn

    End Function

#End Region

#Region "Privateメソッド"

    ''' <summary>
    ''' 常に取得するマスタリストを取得する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        ' Creates the CLS_M33_Nounyu accessor on gcnnMain for this import and offers one cancel
        ' point; returns 0 on success and -255 on cancel or exception.
        Dim intReturn As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(1, 0, 0)

            '納入先クラス
            m_clsNounyu = New CLS_M33_Nounyu(gcnnMain)
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intReturn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return intReturn

    End Function

    ''' <summary>
    ''' その他のマスタ(コードの入力チェック用)を取得
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer

        ' Scans the selected column IDs once. It records whether the short-name column is present
        ' and loads the customer or office list only when that code column is selected. As long as
        ' m_arrID is unchanged before CheckDataLine runs, that method never searches a list that
        ' was not loaded.
        Dim intReturn As Integer = -255

        Try
            PO_ErrMsg = ""

            '略称項目取込有無
            m_existIdRm = False
            For ii As Integer = 0 To m_arrID.Count - 1
                If m_arrID(ii) = CInt(MyId.NOUNYU_RM) Then
                    m_existIdRm = True
                End If
                Select Case CInt(m_arrID(ii))
                    Case CInt(MyId.TOKSK_CD)
                        '得意先クラス
                        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
                        ' A negative result ends the scan with the accessor's message in PO_ErrMsg
                        ' and a -255 return.
                        If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                    Case CInt(MyId.JIGYOU_CD)
                        '事業所クラス
                        m_clsJigyou = New OfficeRepository(gcnnMain)
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                End Select
            Next

            intReturn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return intReturn

    End Function

    ''' <summary>
    ''' データの行を分解しデータチェックを行う(納入先マスタ)
    ''' </summary>
    ''' <param name="PI_Line">データ行</param>
    ''' <param name="PO_Struct">データ構造体（このプロシージャで値が設定される）</param>
    ''' <param name="PO_ErrMsg">エラーが発生した場合のエラーメッセージ</param>
    ''' <returns>0なら正常、0以外なら失敗</returns>
    ''' <remarks></remarks>
    Private Function CheckDataLine(ByVal PI_Line As String,
                                   ByRef PO_Struct As CLS_M33_Nounyu.gtypNounyu,
                                   ByRef PO_ErrMsg As String) As Integer
        ' Splits one line and reads field ii as the column whose ID is m_arrID(ii), validating
        ' each into PO_Struct; returns 0 only when every selected field passes. Fields beyond
        ' m_arrID.Count are ignored.
        Dim intReturn As Integer = -255
        Dim strLineSplit() As String
        Dim intRtnVal As Integer

        ' Used only to detect double-byte characters in the code: a half-width character is one
        ' Shift_JIS byte, so a byte count above the character count means at least one full-width
        ' character.
        Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim strErrStart As String
        Dim blnExistsValue As Boolean

        Try
            PO_ErrMsg = ""

            ' Defaults are set before any field is read, so a new row without the name columns is
            ' stored with (名称なし) as both name 1 and short name.
            PO_Struct.Initialize()

            PO_Struct.NM1 = "(名称なし)"
            '略称名称の未取込時は名称なしを設定。
            PO_Struct.RM = "(名称なし)"

            strLineSplit = Nothing
            ' The separator is a single character and quotes are not parsed, so in comma mode a
            ' comma inside a quoted value still splits the field.
            If m_txtSeparator = 0 Then
                strLineSplit = PI_Line.Split(System.Convert.ToChar(vbTab))
            Else
                strLineSplit = PI_Line.Split(System.Convert.ToChar(","))
            End If

            '行の要素数がID数より極端に少ない場合
            If strLineSplit.Length < m_arrID.Count Then
                ' Only a shortfall is rejected: a line with more fields than selected columns
                ' passes and the extra fields are dropped. An empty line splits into one field, so
                ' it fails here whenever two or more columns are selected.
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            '設定ID数ぶんチェック
            For ii As Integer = 0 To m_arrID.Count - 1

                '空白を除去しトリム
                strLineSplit(ii) = strLineSplit(ii).Trim
                ' Spaces are trimmed before the quotes are removed, so spaces inside the quotes
                ' stay; for example, " AB " keeps its inner spaces as  AB .
                Dim strTrim As String = strLineSplit(ii).Trim

                'Trim対象 文字が""で囲まれている場合、""を除去
                '半角スペースで項目数を合わせている場合を想定し、半角スペースは除く
                '一番先頭が""であれば除去する、一番後ろが""であれば除去する
                If strTrim <> "" Then
                    ' A leading and a trailing double quote are removed independently: "A12" and
                    ' "A12 both give A12, and a lone " becomes empty, which the second check
                    ' guards against before calling Substring.
                    If strTrim.Substring(0, 1) = """" Then
                        strTrim = strTrim.Substring(1)
                    End If
                    If strTrim <> "" AndAlso strTrim.Substring(strTrim.Length - 1, 1) = """" Then
                        strTrim = strTrim.Substring(0, strTrim.Length - 1)
                    End If
                End If

                '項目ID別
                Select Case CInt(m_arrID(ii))
                    ' The code column is the key. Its checks run in order (empty, full-width,
                    ' single quote, forbidden symbols, Com06_IsCdVal, then more than 14
                    ' characters), and the first failure sets the message; for example, ABC-01
                    ' passes them all.
                    Case CInt(MyId.NOUNYU_CD)                 ' 納入先コード
                        '-----------------------------------------------------------
                        ' 納入先コード
                        '-----------------------------------------------------------
                        strErrStart = "納入先ｺｰﾄﾞ" & " (" & CStr(ii + 1) & "列目) "
                        ' 入力チェック（単体）
                        If strTrim = "" Then
                            ' エラー - 未入力
                            PO_ErrMsg = strErrStart & "が指定されていません"
                            Exit Try
                        End If
                        If SJIS.GetByteCount(strTrim) <> strTrim.Length Then
                            ' エラー - 半角以外入力している
                            PO_ErrMsg = strErrStart & "に全角文字が入っています" &
                                                "     値 = " & strTrim
                            Exit Try
                        End If
                        If strTrim.IndexOf("'") >= 0 Then
                            ' エラー - 半角の「'」が存在
                            PO_ErrMsg = strErrStart & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                                "     値 = " & strTrim
                            Exit Try
                        End If

                        ' Or evaluates every IndexOf, but any single listed symbol is enough to
                        ' reject the code.
                        If strTrim.IndexOf("*") >= 0 Or
                            strTrim.IndexOf("/") >= 0 Or
                            strTrim.IndexOf("!") >= 0 Or
                            strTrim.IndexOf("#") >= 0 Or
                            strTrim.IndexOf("&") >= 0 Or
                            strTrim.IndexOf("?") >= 0 Or
                            strTrim.IndexOf("@") >= 0 Or
                            strTrim.IndexOf("(") >= 0 Or
                            strTrim.IndexOf(")") >= 0 Or
                            strTrim.IndexOf("<") >= 0 Or
                            strTrim.IndexOf(">") >= 0 Or
                            strTrim.IndexOf("[") >= 0 Or
                            strTrim.IndexOf("]") >= 0 Or
                            strTrim.IndexOf("「") >= 0 Or
                            strTrim.IndexOf("」") >= 0 Or
                            strTrim.IndexOf("{") >= 0 Or
                            strTrim.IndexOf("}") >= 0 Or
                            strTrim.IndexOf("【") >= 0 Or
                            strTrim.IndexOf("】") >= 0 Or
                            strTrim.IndexOf("|") >= 0 Or
                            strTrim.IndexOf("~") >= 0 Or
                            strTrim.IndexOf("`") >= 0 Or
                            strTrim.IndexOf("^") >= 0 Or
                            strTrim.IndexOf("_") >= 0 Or
                            strTrim.IndexOf("=") >= 0 Or
                            strTrim.IndexOf(":") >= 0 Or
                            strTrim.IndexOf(";") >= 0 Then
                            'エラー　使用済み記号が入っている
                            PO_ErrMsg = strErrStart & "に下記いずれかの使用禁止記号が入っています" & vbCrLf &
                                                                      "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf &
                                                                      "値 = " & strTrim
                            Exit Try
                        End If

                        If Com06.Com06_IsCdVal(strTrim) = False Then
                            ' エラー - 半角英数以外が含まれている
                            PO_ErrMsg = strErrStart & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" &
                                                "     値 = " & strTrim
                            Exit Try
                        End If
                        ' After the full-width check, every character is one Shift_JIS byte, so
                        ' comparing Length with 14 enforces the byte limit named in the message.
                        If strTrim.Length > 14 Then
                            ' エラー - バイト数
                            PO_ErrMsg = strErrStart & "が" & CStr(14) & "ﾊﾞｲﾄを超えています" &
                                                "     値 = " & strTrim
                            Exit Try
                        End If

                        '納入先コード
                        PO_Struct.CD = strTrim

                        'このコードが存在するかどうか調べる
                        m_existMyRec = False
                        ' FncLockMyRec serves as the existence test: 0 means found, -150 means a
                        ' new code, and any other value ends the check with the message it set.
                        intRtnVal = m_clsNounyu.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        If intRtnVal <> 0 Then
                            If intRtnVal = -150 Then
                                'レコードなし（新規導入データ）
                                m_existMyRec = False
                            Else
                                'エラー
                                Exit Try
                            End If
                        Else
                            'レコードあり
                            m_existMyRec = True

                            ' Loading the stored row overwrites PO_Struct. Columns placed before
                            ' the code column in m_arrID are replaced by stored values, columns
                            ' after it override them, and columns absent from the file keep their
                            ' stored values on update. A stored short name also replaces the
                            ' (名称なし) default, so name 1 does not overwrite it unless it is itself
                            ' (名称なし) or blank.
                            intRtnVal = m_clsNounyu.GetOneNounyu(PO_Struct.CD, PO_Struct, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If intRtnVal < 0 Then
                                'エラー
                                Exit Try
                            End If
                            'OKの場合は何もしない
                        End If
                    ' Free-text fields such as this one are only cut by Com06_StrCut to the limit
                    ' their tooltip in SetListNounyuItem advertises; they may be blank and get no
                    ' other validation.
                    Case CInt(MyId.NOUNYU_KM)                 ' 納入先カナ名（フリガナ）
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        PO_Struct.KM = strTrim
                    Case CInt(MyId.NOUNYU_NM1)                ' 納入先名１
                        '-----------------------------------------------------------
                        ' 納入先名１
                        '-----------------------------------------------------------
                        strErrStart = "納入先名１ " & " (" & CStr(ii + 1) & "列目) "
                        ' 入力チェック（単体）
                        If strTrim = "" Then
                            ' エラー - 未入力
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrStart & "は必ず値を指定してください"
                            Exit Try
                        End If
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        ' With no short-name column, a short name that is still the default or
                        ' blank is copied from name 1 and cut to 20. A new row therefore gets a
                        ' searchable short name, while an existing real short name is kept.
                        PO_Struct.NM1 = strTrim
                        '略称項目の未取込時は名称からコピー
                        If m_existIdRm = False And (PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "") Then
                            '名称をコピーするので、カットの長さは20byte
                            PO_Struct.RM = Com06.Com06_StrCut(strTrim, 20, "L", False)
                        End If
                    Case CInt(MyId.NOUNYU_NM2)                ' 納入先名２
                        '----------------------------------------
                        ' 納入先名２
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        PO_Struct.NM2 = strTrim
                    Case CInt(MyId.KEISYO_NM)                 ' 敬称
                        '----------------------------------------
                        ' 敬称
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 4, "L", False)
                        PO_Struct.KEISYO_NM = strTrim
                    Case CInt(MyId.NOUNYU_RM)                 ' 納入先略名（検索用）
                        '----------------------------------------
                        ' 納入先略名（検索用）
                        '----------------------------------------
                        strErrStart = "納入先略名 " & " (" & CStr(ii + 1) & "列目) "
                        ' 入力チェック（単体）
                        If strTrim = "" Then
                            ' エラー - 未入力
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrStart & "は必ず値を指定してください"
                            Exit Try
                        End If
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 20, "L", False)
                        ' When this column is selected an empty value is rejected, unlike the
                        ' optional text fields.
                        PO_Struct.RM = strTrim
                    Case CInt(MyId.POST_NO)                   ' 郵便番号
                        '----------------------------------------
                        ' 郵便番号
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 8, "L", False)
                        PO_Struct.POST_NO = strTrim
                    Case CInt(MyId.ADR1)                      ' 住所１
                        '----------------------------------------
                        ' 住所１
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        PO_Struct.ADR1 = strTrim
                    Case CInt(MyId.ADR2)                      ' 住所２
                        '----------------------------------------
                        ' 住所２
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        PO_Struct.ADR2 = strTrim
                    Case CInt(MyId.ADR3)                      ' 住所３
                        '----------------------------------------
                        ' 住所３
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        PO_Struct.ADR3 = strTrim
                    Case CInt(MyId.ADR4)                      ' 住所４
                        '----------------------------------------
                        ' 住所４
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 100, "L", False)
                        PO_Struct.ADR4 = strTrim
                    Case CInt(MyId.TELNO)                     ' 電話番号
                        '----------------------------------------
                        ' 電話番号
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 20, "L", False)
                        PO_Struct.TELNO = strTrim
                    Case CInt(MyId.FAXNO)                     ' ＦＡＸ番号
                        '----------------------------------------
                        ' ＦＡＸ番号
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 20, "L", False)
                        PO_Struct.FAXNO = strTrim
                    Case CInt(MyId.MAIL)                      ' メールアドレス
                        '----------------------------------------
                        ' メールアドレス
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 50, "L", False)
                        PO_Struct.MAIL = strTrim
                    Case CInt(MyId.URL)                       ' URL
                        '----------------------------------------
                        ' URL
                        '----------------------------------------
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 50, "L", False)
                        PO_Struct.URL = strTrim
                    Case CInt(MyId.TOKSK_CD)                  ' 得意先コード
                        ' A blank customer code skips the lookup and is stored as empty. A
                        ' non-blank code must equal a trimmed CD in m_lstToksk.
                        If strTrim <> "" Then
                            '-----------------------------------------------------------
                            ' 得意先コード
                            '-----------------------------------------------------------
                            blnExistsValue = False
                            For lngIndex As Integer = 0 To m_lstToksk.Count - 1
                                ' Linear search that stops at the first match.
                                If m_lstToksk(lngIndex).CD.Trim = strTrim Then
                                    blnExistsValue = True
                                    Exit For
                                End If
                            Next
                            If blnExistsValue = False Then
                                ' エラー - 存在しない
                                PO_ErrMsg = "得意先ｺｰﾄﾞ" & " (" & CStr(ii + 1) & "列目) " & "に未登録のコードが指定されています" &
                                                "     値 = " & strTrim
                                Exit Try
                            End If
                        End If
                        ' 項目をセット
                        PO_Struct.TOKSK_CD = strTrim
                    Case CInt(MyId.JIGYOU_CD)                 ' 事業所コード
                        ' A blank office code is stored as empty without a lookup; a non-blank
                        ' code must equal a trimmed Code in m_lstJigyou.
                        If strTrim <> "" Then
                            '-----------------------------------------------------------
                            ' 事業所ｺｰﾄﾞ
                            '-----------------------------------------------------------
                            ' 入力チェック(単体)
                            blnExistsValue = False
                            For lngIndex As Integer = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(lngIndex).Code.Trim = strTrim Then
                                    blnExistsValue = True
                                    Exit For
                                End If
                            Next
                            If blnExistsValue = False Then
                                ' エラー - 存在しない
                                PO_ErrMsg = "事業所コード" & " (" & CStr(ii + 1) & "列目) " & "に未登録のコードが指定されています" &
                                                "     値 = " & strTrim
                                Exit Try
                            End If
                        End If
                        ' 項目をセット
                        PO_Struct.JIGYOU_CD = strTrim
                    Case CInt(MyId.BIKOU)                     ' 備考
                        ' ★全角OK変換　今の所特にチェック無し
                        strTrim = Com06.Com06_StrCut(strTrim, 40, "L", False)
                        PO_Struct.BIKOU = strTrim
                    Case CInt(MyId.SIYO_KBN)                ' 使用区分
                        '-----------------------------------------------------------
                        ' 使用区分
                        '-----------------------------------------------------------
                        ' 入力チェック（単体）
                        If strTrim <> CStr(FKDef.genmSiyoKbn.SiyoOff) And
                           strTrim <> CStr(FKDef.genmSiyoKbn.SiyoOn) Then
                            ' After trimming, only the exact string forms of the two enum values
                            ' are accepted; anything else, an empty field included, is rejected,
                            ' so the CInt below cannot fail.
                            PO_ErrMsg = "使用区分" & " (" & CStr(ii + 1) & "列目) " &
                                        "に " & CStr(FKDef.genmSiyoKbn.SiyoOff) & "," &
                                                CStr(FKDef.genmSiyoKbn.SiyoOn) & " 以外の値が指定されています" &
                                        "     値 = " & CStr(strTrim)
                            Exit Try
                        End If
                        ' Converts the already validated string to the enum type.
                        PO_Struct.SIYO_KBN = CType(CInt(strTrim), FKDef.genmSiyoKbn)            ' 使用区分
                        ' ▲ID_SIYO_KBN
                    Case Else
                        ' Reached for an ID that is not one of the data columns handled above,
                        ' such as ListEnd or a value outside the enum.
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & m_arrID(ii)
                        Exit Try
                End Select

            Next

            ' For an existing row only the change date and operator are refreshed, so the
            ' registration date loaded by GetOneNounyu is kept. A new row also takes its
            ' registration date from the server clock.
            If m_existMyRec Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)                  ' 最終変更日
                PO_Struct.INPMAN = gstrInpMan                              ' 入力担当者
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)                  ' 最終変更日
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)                  ' 登録日
                PO_Struct.INPMAN = gstrInpMan                              ' 入力担当者
            End If

            intReturn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return intReturn

    End Function

    ''' <summary>
    ''' データの行を更新する
    ''' </summary>
    ''' <returns>0なら正常、0以外なら失敗</returns>
    ''' <remarks></remarks>
    Private Function Kousin(ByRef PI_Struct As CLS_M33_Nounyu.gtypNounyu,
                            ByRef PO_ErrMsg As String) As Integer
        ' Writes the row checked most recently by CheckDataLine: the m_existMyRec value from that
        ' call chooses FncInsert or FncUpdate, and the matching counter rises only after a
        ' non-negative result.
        Dim intReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            If m_existMyRec = False Then
                If m_clsNounyu.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_insCnt = m_insCnt + 1
            Else
                If m_clsNounyu.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_updCnt = m_updCnt + 1
            End If

            intReturn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return intReturn

    End Function

    ''' <summary>
    ''' 納入先マスタインポート項目リストを作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SetListNounyuItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer

        ' Fills the ListView with one item per offered column, each tagged with its MyId value;
        ' when the ListView is Nothing, it returns -255 without changing anything.
        Dim intReturn As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' Cleared first so repeated calls do not duplicate items.
            PO_ListView.Items.Clear()

            '-----------------------------------------------------------------------
            '納入先マスタ   
            '-----------------------------------------------------------------------
            For lngIndex As Integer = 0 To CInt(MyId.ListEnd) - 1
                ' Each item's Tag is the loop index, which equals its MyId value. Tooltips start
                ' with a line break, and for text columns they state the same limit CheckDataLine
                ' passes to Com06_StrCut.
                Dim lvi As ListViewItem = New ListViewItem
                Select Case lngIndex
                    Case CInt(MyId.NOUNYU_CD)                    ' 納入先コード
                        ' The code column is skipped, so no item is ever offered for it.
                        Continue For
                    Case CInt(MyId.NOUNYU_KM)                    ' 納入先カナ名   |100  |    | ID_NOUNYU_KM |
                        lvi.Text = "納入先カナ名"
                        lvi.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.NOUNYU_NM1)                   ' 納入先名１     |100  |    | ID_NOUNYU_NM1|
                        lvi.Text = "納入先名１"
                        lvi.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.NOUNYU_NM2)                   ' 納入先名２     |100  |    | ID_NOUNYU_NM2|
                        lvi.Text = "納入先名２"
                        lvi.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.KEISYO_NM)                    ' 敬称           | 4   |    | ID_KEISYO_NM |
                        lvi.Text = "敬称"
                        lvi.ToolTipText = vbCrLf & 4 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.NOUNYU_RM)                    ' 納入先略名    |20   |    | ID_NOUNYU_RM |
                        lvi.Text = "納入先略名"
                        lvi.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.POST_NO)                      ' 郵便番号       | 8   |    | ID_POST_NO   |
                        lvi.Text = "郵便番号"
                        lvi.ToolTipText &= vbCrLf & 8 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.ADR1)                         ' 住所１         |100  |    | ID_ADR1      |
                        lvi.Text = "住所１"
                        lvi.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.ADR2)                         ' 住所２         |100  |    | ID_ADR2      |
                        lvi.Text = "住所２"
                        lvi.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.ADR3)                         ' 住所３         |100  |    | ID_ADR3      |
                        If gunyGAIKOKU_RIYO <> FKDef.genmKyokaKbn.Nasi Then
                            lvi.Text = "住所３"
                            lvi.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If
                    Case CInt(MyId.ADR4)                         ' 住所４         |100  |    | ID_ADR4      |
                        If gunyGAIKOKU_RIYO <> FKDef.genmKyokaKbn.Nasi Then
                            lvi.Text = "住所４"
                            lvi.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"
                        Else
                            Continue For
                        End If
                    Case CInt(MyId.TELNO)                        ' 電話番号       |20   |    | ID_TELNO     |
                        lvi.Text = "電話番号   "
                        lvi.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.FAXNO)                        ' ＦＡＸ番号     |20   |    | ID_FAXNO     |
                        lvi.Text = "ＦＡＸ番号"
                        lvi.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.MAIL)                         ' メールアドレス |50   |    | ID_MAIL      |
                        lvi.Text = "メールアドレス"
                        lvi.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.URL)                          ' URL            |50   |    | ID_URL       |
                        lvi.Text = "URL"
                        lvi.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.TOKSK_CD)                     ' 得意先ｺｰﾄﾞ      | 10    |    | ID_TOKSK_CD  | 半角英数記号
                        lvi.Text = "得意先コード"
                        lvi.ToolTipText &= vbCrLf & "得意先マスタに登録済みのコードを指定"
                    Case CInt(MyId.JIGYOU_CD)                    ' 事業所コード    |   10  |    | ID_JIGYOU_CD | 半角英数記号
                        lvi.Text = "事業所コード"
                        lvi.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"
                    Case CInt(MyId.BIKOU)                        ' 備考           | 40  |    | ID_BIKOU     |
                        lvi.Text = "備考"
                        lvi.ToolTipText &= vbCrLf & 40 & " ﾊﾞｲﾄまで"
                    Case CInt(MyId.SIYO_KBN)                        ' 使用区分           | 1    | ○ | ID_SIYO_KBN  |
                        lvi.Text = "使用区分"
                        lvi.ToolTipText &= vbCrLf & "数字を指定"
                        lvi.ToolTipText &= vbCrLf & "0:使用しない　1:使用する"
                End Select
                ' アイテムにIDを持たせる
                lvi.Tag = lngIndex
                ' リストビューにアイテムを追加
                PO_ListView.Items.Add(lvi)
            Next

            ' Reached only after every offered column has been added.
            intReturn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return intReturn

    End Function

#End Region

End Module
