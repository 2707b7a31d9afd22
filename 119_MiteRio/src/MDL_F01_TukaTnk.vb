' Imports a tab- or comma-separated file of prices keyed by currency code and item code, inserting
' or updating one record per line through CLS_M67_TukaTnk. Import_TukaTnk reads the whole file and
' calls GetMasterList_NeedAlways to cache the currency and item masters. It then runs every line
' in one transaction on gcnnMain. For each line, CheckDataLine parses and validates the line into
' a struct and sets m_existMyRec; Kousin then reads that flag to choose insert or update, so the
' two must run in that order for the same line. SetListTukaTnkItem fills a ListView with the price
' columns, each tagged with its MyId value.
Option Strict On
Option Explicit On

Imports System.Text
Imports MiteRio.FK01

Module MDL_F01_TukaTnk
    ''' <summary>
    ''' Every function here returns this on success; callers treat any other value, including the
    ''' -255 starting value, as failure.
    ''' </summary>
    Private Const STS_OK As Integer = 0        '正常終了

    ''' <summary>
    ''' Created in GetMasterList_NeedAlways, so that call must precede CheckDataLine and Kousin,
    ''' which both use it.
    ''' </summary>
    Private m_clsTukaTnk As CLS_M67_TukaTnk = Nothing
    ''' <summary>
    ''' Set only while the HIN_CD column of a line is processed, and read by Kousin for that same
    ''' line to choose insert or update.
    ''' </summary>
    Private m_existMyRec As Boolean

    '抽出したマスタをメモリに保持
    Private m_clsTuka As CLS_M65_Tuka = Nothing
    ''' <summary>
    ''' Master lists filled once per import and scanned linearly by CheckDataLine to check that a
    ''' code exists.
    ''' </summary>
    Private m_clsHin As CLS_M52_Hin = Nothing
    Private m_lstTuka As New List(Of CLS_M65_Tuka.gtypTuka)
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)

    ''' <summary>
    ''' CSVデータインポートメイン (CSV読込みから対象テーブル投入まで)
    ''' </summary>
    ''' <param name="PI_FilePath">ファイルディレクトリ</param>
    ''' <param name="PO_ErrMsg">Msg</param>
    ''' <returns>0:正常 0以外:Error</returns>
    ''' <remarks></remarks>
    Public Function Import_TukaTnk(ByVal PI_FilePath As String, PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Every Exit Try before success leaves -255 here, which makes the Finally block roll back
        ' any open transaction.
        Dim RtRdValue As Integer = -255
        ' True only between BeginTrans and Commit, so failures before the transaction starts never
        ' call RollBack.
        Dim gudtTrnSts As Boolean = False

        Try
            PO_ErrMsg = ""
            ' Kousin increments these counters, so resetting them here makes them count only this
            ' run.
            m_insCnt = 0            'インポート追加レコード件数カウンター初期化
            m_updCnt = 0            'インポート更新レコード件数カウンター初期化

            'ファイルパスチェック
            If PI_FilePath = "" Then
                PO_ErrMsg = "通貨別単価マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            '処理前プロセスバー設定
            m_frmSyori.SetBarValue(1, 0, 0)

            'ファイル読込み (全データをメモリ上にテンポラリ作成)
            Dim ImportDatas As String()
            ' 0 reads the file as code page 932 (Shift_JIS); any other value reads it as UTF-8.
            ' All lines are loaded into memory at once.
            If m_txtCharactorCode = 0 Then
                ImportDatas = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))          'SJIS
            Else
                ImportDatas = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))        'UTF-8
            End If

            ' DoEvents lets the progress form handle a cancel click before CancelClicked is
            ' tested; no transaction is open yet, so nothing is rolled back.
            m_frmSyori.CountUp(0)                             '処理プロセスバーカウントアップ
            Application.DoEvents()                                          'ｲﾍﾞﾝﾄｷｭｰ実行
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'マスタリストの取得
            If GetMasterList_NeedAlways(PO_ErrMsg) <> STS_OK Then
                Exit Try
            End If

            '処理前プロセスバー設定
            m_frmSyori.SetBarValue(ImportDatas.Length, 0, 0)

            'トランザクション開始
            If gcnnMain.BeginTrans <> STS_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            gudtTrnSts = True                                         'トランザクションフラグON

            For i As Integer = PI_IdLineNo To ImportDatas.Length - 1
                Dim DataStruct As New CLS_M67_TukaTnk.gtypTukaTnk

                'データ行のメモリ上一時蓄積 (入力チェック)
                If CheckDataLine(ImportDatas(i), DataStruct, PO_ErrMsg) <> STS_OK Then
                    PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                '更新
                If Kousin(DataStruct, PO_ErrMsg) <> STS_OK Then
                    PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                m_frmSyori.CountUp(3)                             '処理プロセスバーカウントアップ
                Application.DoEvents()                                          'ｲﾍﾞﾝﾄｷｭｰ実行
                ' A cancel here returns -255, so rows already written in this run are rolled back.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            'コミット
            gcnnMain.Commit()
            gudtTrnSts = False                                        'トランザクションフラグOFF

            RtRdValue = STS_OK
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' module's type name and method name.
            Dim objStkTrc As New StackTrace()
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                     objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                                     objStkFrm.GetMethod.Name

        Finally
            'Rollback
            If RtRdValue <> STS_OK And gudtTrnSts = True Then
                ' Runs on any failure path after BeginTrans, including exceptions and cancels.
                gcnnMain.RollBack()
                gudtTrnSts = False
            End If
        End Try
        Return RtRdValue
    End Function

    ''' <summary>
    ''' マスタリストの取得
    ''' </summary>
    ''' <param name="PO_ErrMsg">Msg</param>
    ''' <returns>0:正常 0以外:Error</returns>
    ''' <remarks></remarks>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        ' Each failed step exits with -255 and leaves PO_ErrMsg as the called method set it.
        Dim RtRdValue As Integer = -255

        Try
            PO_ErrMsg = ""

            'プロセス開始
            m_frmSyori.SetBarValue(3, 0, 0)

            '通貨単価クラス用意
            m_clsTukaTnk = New CLS_M67_TukaTnk(gcnnMain)
            m_frmSyori.CountUp(1)                             '処理プロセスバーカウントアップ
            Application.DoEvents()                                          'ｲﾍﾞﾝﾄｷｭｰ実行
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '通貨マスタメモリ読込み
            m_clsTuka = New CLS_M65_Tuka(gcnnMain)
            ' A negative return from GetTuka means failure; its message stays in PO_ErrMsg.
            If m_clsTuka.GetTuka(m_lstTuka, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)                             '処理プロセスバーカウントアップ
            Application.DoEvents()                                          'ｲﾍﾞﾝﾄｷｭｰ実行
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '品目マスタメモリ読込み
            m_clsHin = New CLS_M52_Hin(gcnnMain)
            ' Same rule for the item master: a negative return aborts the import before the
            ' transaction starts.
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)                             '処理プロセスバーカウントアップ
            Application.DoEvents()                                          'ｲﾍﾞﾝﾄｷｭｰ実行
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            RtRdValue = STS_OK
            Exit Try

        Catch ex As Exception
            Dim objStkTrc As New StackTrace()
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                     objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                                     objStkFrm.GetMethod.Name

        Finally

        End Try
        Return RtRdValue
    End Function

    ''' <summary>
    ''' データ行の内容チェック
    ''' </summary>
    ''' <param name="PI_Line">取込み元データ行</param>
    ''' <param name="PO_Struct">格納データ</param>
    ''' <param name="PO_ErrMsg">Msg</param>
    ''' <returns>0:正常 0以外:Error</returns>
    ''' <remarks></remarks>
    Private Function CheckDataLine(ByVal PI_Line As String, ByRef PO_Struct As CLS_M67_TukaTnk.gtypTukaTnk, ByRef PO_ErrMsg As String) As Integer
        Dim RtRdValue As Integer = -255
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            ' Resets the struct, so fields without a configured column keep their initialized
            ' values unless a stored row is fetched later.
            PO_Struct.Initialize()

            Dim arrItem As String() = Nothing
            ' m_txtSeparator 0 means tab; any other value means comma. Quotes are removed per
            ' field only after splitting, so a separator inside quotes still divides fields.
            If m_txtSeparator = 0 Then      'TAB
                arrItem = PI_Line.Split(ControlChars.Tab)
            Else                            ',カンマ
                arrItem = PI_Line.Split(CChar(","))
            End If

            '項目数チェック
            If arrItem.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            Dim strTtl As String
            Dim blnKNR As Boolean   '在りません

            ' Only the first m_arrID.Count fields are read, and field i is interpreted by
            ' m_arrID(i), not by its position.
            For i As Integer = 0 To m_arrID.Count - 1
                'trim
                arrItem(i) = arrItem(i).Trim

                'かっこ外し
                Dim obj As String = arrItem(i).Trim
                ' Strips one leading and one trailing double quote, so "USD" becomes USD. A lone
                ' quote becomes empty after the first strip, and the second guard stops Substring
                ' from running on an empty string.
                If obj <> "" Then
                    If obj.Substring(0, 1) = """" Then obj = obj.Substring(1)
                    If obj <> "" AndAlso obj.Substring(obj.Length - 1, 1) = """" Then obj = obj.Substring(0, obj.Length - 1)
                End If

                Select Case m_arrID(i)
                'コードチェック
                '-------------------------------------------------------------------------
                    Case CType(MyId.TUKA_CD, Integer)
                        ' The column number in messages is one-based.
                        strTtl = "通貨コード" & "  " & "(" & i + 1 & "列目)  "

                        If obj = "" Then
                            PO_ErrMsg = strTtl & "が指定されていません"
                            Exit Try
                        End If

                        'JPYダメ
                        If obj = "JPY" Then
                            PO_ErrMsg = strTtl & "に「JPY」は指定できません"
                            Exit Try
                        End If

                        '存在チェック (インポートの場合、新旧データが混在するため、マスタＣＤチェックを行う)　郵便番号マスタは別
                        '----------------------------------
                        blnKNR = False
                        ' The master code is trimmed before comparison, and obj is already
                        ' trimmed. The match is exact and case-sensitive.
                        For aa As Integer = 0 To m_lstTuka.Count - 1
                            If m_lstTuka(aa).CD.Trim = obj Then
                                blnKNR = True
                                Exit For
                            End If
                        Next

                        If blnKNR = False Then
                            PO_ErrMsg = strTtl & "に未登録のコードが指定されています     値 = " & obj
                            Exit Try
                        End If

                        'OK
                        PO_Struct.TUKA_CD = obj

                    ' The existence lookup below uses TUKA_CD, which has been set only if its
                    ' column comes before HIN_CD in m_arrID.
                    Case CType(MyId.HIN_CD, Integer)
                        strTtl = "商品コード" & "  " & "(" & i + 1 & "列目)  "

                        If obj = "" Then
                            PO_ErrMsg = strTtl & "が指定されていません"
                            Exit Try
                        End If

                        '存在チェック (インポートの場合、新旧データが混在するため、マスタＣＤチェックを行う)　郵便番号マスタは別
                        '----------------------------------
                        blnKNR = False
                        For aa As Integer = 0 To m_lstHin.Count - 1
                            If m_lstHin(aa).CD.Trim = obj Then
                                blnKNR = True
                                Exit For
                            End If
                        Next

                        If blnKNR = False Then
                            PO_ErrMsg = strTtl & "に未登録のコードが指定されています     値 = " & obj
                            Exit Try
                        End If

                        'OK
                        PO_Struct.HIN_CD = obj

                        'データが既に存在するかチェック
                        m_existMyRec = False
                        ' STS_OK means the row exists and is then fetched into PO_Struct. Price
                        ' columns processed after HIN_CD are assigned after this fetch; those
                        ' processed earlier come before it.
                        Dim rtn As Integer = m_clsTukaTnk.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                        If rtn = STS_OK Then
                            m_existMyRec = True
                            rtn = m_clsTukaTnk.GetOneTukaTnk(PO_Struct.TUKA_CD, PO_Struct.HIN_CD, PO_Struct, PO_ErrMsg)
                            If rtn < 0 Then
                                Exit Try
                            End If
                        ElseIf rtn = -150 Then
                            m_existMyRec = False
                        Else
                            ' Any other result aborts the line with the message FncLockMyRec
                            ' produced.
                            Exit Try
                        End If

                    Case CType(MyId.URI_SUR_TNK, Integer)
                        strTtl = "数量売上単価" & " " & "(" & i + 1 & "列目)" & " "

                        ' An empty field is not numeric, so every configured price column must
                        ' contain a value.
                        If Not IsNumeric(obj) Then
                            PO_ErrMsg = strTtl & "が数値ではありません     値 = " & obj
                            Exit Try
                        End If

                        ' The range is inclusive: 0 and 999999999 pass, while -1 or 1000000000
                        ' fail. Fractional values such as 12.5 are accepted.
                        If CDec(obj) < 0 Or CDec(obj) > 999999999 Then
                            PO_ErrMsg = strTtl & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & obj
                            Exit Try
                        End If

                        PO_Struct.URI_SUR_TNK = CDec(obj)

                    Case CType(MyId.URI_JUR_TNK, Integer)
                        strTtl = "重量売上単価" & " " & "(" & i + 1 & "列目)" & " "

                        If Not IsNumeric(obj) Then
                            PO_ErrMsg = strTtl & "が数値ではありません     値 = " & obj
                            Exit Try
                        End If

                        If CDec(obj) < 0 Or CDec(obj) > 999999999 Then
                            PO_ErrMsg = strTtl & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & obj
                            Exit Try
                        End If

                        PO_Struct.URI_JUR_TNK = CDec(obj)

                    Case CType(MyId.URI_CASE_TNK, Integer)
                        strTtl = "ｹｰｽ売上単価" & " " & "(" & i + 1 & "列目)" & " "

                        If Not IsNumeric(obj) Then
                            PO_ErrMsg = strTtl & "が数値ではありません     値 = " & obj
                            Exit Try
                        End If

                        If CDec(obj) < 0 Or CDec(obj) > 999999999 Then
                            PO_ErrMsg = strTtl & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & obj
                            Exit Try
                        End If

                        PO_Struct.URI_CASE_TNK = CDec(obj)

                    Case CType(MyId.SIR_SUR_TNK, Integer)
                        strTtl = "数量仕入単価" & " " & "(" & i + 1 & "列目)" & " "

                        If Not IsNumeric(obj) Then
                            PO_ErrMsg = strTtl & "が数値ではありません     値 = " & obj
                            Exit Try
                        End If

                        If CDec(obj) < 0 Or CDec(obj) > 999999999 Then
                            PO_ErrMsg = strTtl & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & obj
                            Exit Try
                        End If

                        PO_Struct.SIR_SUR_TNK = CDec(obj)

                    Case CType(MyId.SIR_JUR_TNK, Integer)
                        strTtl = "重量仕入単価" & " " & "(" & i + 1 & "列目)" & " "

                        If Not IsNumeric(obj) Then
                            PO_ErrMsg = strTtl & "が数値ではありません     値 = " & obj
                            Exit Try
                        End If

                        If CDec(obj) < 0 Or CDec(obj) > 999999999 Then
                            PO_ErrMsg = strTtl & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & obj
                            Exit Try
                        End If

                        PO_Struct.SIR_JUR_TNK = CDec(obj)

                    ' Reached for any configured ID with no case here, such as ListEnd, and the
                    ' whole line fails.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(i))
                        Exit Try
                End Select
            Next

            '更新者セット
            If m_existMyRec = True Then     '更新
                PO_Struct.INPMAN = gstrInpMan
            Else                            '新規
                PO_Struct.INPMAN = gstrInpMan
            End If

            RtRdValue = STS_OK
            Exit Try

        Catch ex As Exception
            Dim objStkTrc As New StackTrace()
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                     objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                                     objStkFrm.GetMethod.Name

        Finally

        End Try
        Return RtRdValue
    End Function

    ''' <summary>
    ''' 更新
    ''' </summary>
    ''' <param name="PI_Struct">格納データ</param>
    ''' <param name="PO_ErrMsg">Msg</param>
    ''' <returns>0:正常 0以外:Error</returns>
    ''' <remarks></remarks>
    Private Function Kousin(ByRef PI_Struct As CLS_M67_TukaTnk.gtypTukaTnk, ByRef PO_ErrMsg As String) As Integer
        ' A failure leaves the counters unchanged for this line because Exit Try skips the
        ' increment.
        Dim RtRdValue As Integer = -255

        Try
            PO_ErrMsg = ""

            If m_existMyRec = False Then    'insert
                ' A negative return from FncInsert or FncUpdate is failure, and Import_TukaTnk
                ' then rolls back the whole run.
                If m_clsTukaTnk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                m_insCnt += 1

            Else                            'update
                If m_clsTukaTnk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                m_updCnt += 1

            End If

            RtRdValue = STS_OK
            Exit Try

        Catch ex As Exception
            Dim objStkTrc As New StackTrace()
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                     objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                                     objStkFrm.GetMethod.Name

        Finally

        End Try
        Return RtRdValue
    End Function

    ''' <summary>
    ''' インポート項目リストに項目を設定
    ''' </summary>
    ''' <param name="PO_ListView">設定先</param>
    ''' <param name="PO_ErrMsg">msg</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetListTukaTnkItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 when the ListView is Nothing or an exception occurs.
        Dim RtRdValue As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' Clearing first means repeated calls do not add duplicate items.
            PO_ListView.Items.Clear()

            'ＬＶオブジェクト
            Dim m_LvObject As ListViewItem
            '項目の数
            For i As Integer = 0 To CInt(MyId.ListEnd) - 1
                '重複を無くすため、一旦クリア
                m_LvObject = New ListViewItem
                '--項目データ取り込み
                Select Case i

                '-------------------------------------------------
                    Case CType(MyId.URI_SUR_TNK, Integer)
                        m_LvObject.Text = "数量売上単価"
                        ' ToolTipText starts empty, so each tooltip begins with a line break.
                        m_LvObject.ToolTipText &= vbCrLf & "数値を指定"
                        m_LvObject.ToolTipText &= vbCrLf & "0～" & CStr(999999999)
                    '--
                    Case CType(MyId.URI_JUR_TNK, Integer)
                        m_LvObject.Text = "重量売上単価"
                        m_LvObject.ToolTipText &= vbCrLf & "数値を指定"
                        m_LvObject.ToolTipText &= vbCrLf & "0～" & CStr(999999999)
                    '--
                    Case CType(MyId.URI_CASE_TNK, Integer)
                        m_LvObject.Text = "ｹｰｽ売上単価"
                        m_LvObject.ToolTipText &= vbCrLf & "数値を指定"
                        m_LvObject.ToolTipText &= vbCrLf & "0～" & CStr(999999999)
                    '--
                    Case CType(MyId.SIR_SUR_TNK, Integer)
                        m_LvObject.Text = "数量仕入単価"
                        m_LvObject.ToolTipText &= vbCrLf & "数値を指定"
                        m_LvObject.ToolTipText &= vbCrLf & "0～" & CStr(999999999)
                    '--
                    Case CType(MyId.SIR_JUR_TNK, Integer)
                        m_LvObject.Text = "重量仕入単価"
                        m_LvObject.ToolTipText &= vbCrLf & "数値を指定"
                        m_LvObject.ToolTipText &= vbCrLf & "0～" & CStr(999999999)
                    '--
                    Case CType(MyId.TUKA_CD, Integer)    '項目ID = 0
                        ' Continue For skips the Tag and Add steps, so the two code columns never
                        ' appear in the list.
                        Continue For
                    Case CType(MyId.HIN_CD, Integer)
                        Continue For
                End Select
                'タグにマスタの項目ID
                m_LvObject.Tag = i
                'データを追加
                PO_ListView.Items.Add(m_LvObject)

            Next 'マスタ項目で繰り返し

            RtRdValue = STS_OK
            Exit Try

        Catch ex As Exception
            Dim objStkTrc As New StackTrace()
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                     objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                                     objStkFrm.GetMethod.Name

        Finally

        End Try
        Return RtRdValue
    End Function

    ''' <summary>
    ''' Values run from 0 (TUKA_CD) to 6 (SIR_JUR_TNK), and ListEnd = 7 is the count. A new member
    ''' must go before ListEnd and needs a case in both CheckDataLine and SetListTukaTnkItem.
    ''' Without one, CheckDataLine rejects that column, and the list gets an item with empty text.
    ''' </summary>
    Private Enum MyId As Integer
        TUKA_CD
        HIN_CD
        URI_SUR_TNK
        URI_JUR_TNK
        URI_CASE_TNK
        SIR_SUR_TNK
        SIR_JUR_TNK

        ListEnd
    End Enum

End Module
