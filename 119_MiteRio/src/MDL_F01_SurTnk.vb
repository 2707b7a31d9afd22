' Imports a tab-separated text file in code page 932 and writes its rows through CLS_M56_SurTnk,
' all inside one database transaction. Import_SurTnk drives the sequence. GetMasterList_NeedAlways
' loads the lookup lists and the A2 rate, and CheckIDLine reads the header line of M-codes into
' m_arrID. Each following line then goes through CheckDataLine and Kousin in that order.
' CheckDataLine leaves the parsed row in a struct and sets m_existMyRec, which Kousin reads to
' choose insert or update, so the two must run back to back for each line. A failure or cancel
' stops the loop, any open transaction is rolled back, and the error text carries the 1-based line
' number.
Imports System.Globalization

Module MDL_F01_SurTnk
    Private Const CI_NORMAL As Integer = 0     '正常終了
    ''' <summary>
    ''' Created in GetMasterList_NeedAlways and used by CheckDataLine and Kousin for the row lookup,
    ''' read, insert and update calls.
    ''' </summary>
    Private m_clsSurTnk As CLS_M56_SurTnk
    Private m_clsKazei As CLS_M01_Kazei = Nothing
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' m_lstToksk, m_lstHin and m_lstNounyu are searched linearly by trimmed CD; the index found in
    ''' m_lstToksk and m_lstHin is reused after the column loop in CheckDataLine.
    ''' </summary>
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    Private m_clsHin As CLS_M52_Hin
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
    Private m_clsNounyu As CLS_M33_Nounyu
    Private m_lstNounyu As New List(Of CLS_M33_Nounyu.gtypNounyu)
    ''' <summary>
    ''' Whole-number percentage for code A2, fetched once per import; a value of 10 turns
    ''' URI_TNK_NUKI 1000 into 1000 * 110 / 100 = 1100.
    ''' </summary>
    Private m_zeiritA2 As Integer
    ''' <summary>
    ''' Set per data row by CheckDataLine (True when the key already has a row) and read by Kousin
    ''' to pick update over insert.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' Set by CheckIDLine when the header holds M03 or M04; together they decide whether
    ''' CheckDataLine derives URI_TNK_KOMI.
    ''' </summary>
    Private m_existIdNuki As Boolean
    Private m_existIdKomi As Boolean

    ''' <summary>
    ''' Member values equal the two digits after M in a header ID, so M00 is TOKSK_CD and M05 is
    ''' NOUNYU_CD; ListEnd (6) is the exclusive upper bound CheckIDLine accepts.
    ''' </summary>
    Private Enum MyId
        TOKSK_CD
        HIN_CD
        TO_SUR
        URI_TNK_NUKI
        URI_TNK_KOMI
        NOUNYU_CD
        ListEnd
    End Enum

    ''' <summary>
    ''' Returns CI_NORMAL only when every line after the header was stored and committed; otherwise
    ''' returns -255 with PO_ErrMsg set. PI_IdLineNo is the 0-based index of the header line, so
    ''' lines before it are skipped, and an index past the end raises an exception that the Catch
    ''' turns into the message.
    ''' </summary>
    Public Function Import_SurTnk(PI_FilePath As String, PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const thisMethod As String = "Import_SurTnk"

        ' Stays -255 on every Exit Try path, which is what makes the Finally block roll back.
        Dim sts As Integer = -255
        Dim inTrn As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Reset per import and incremented by Kousin, once per inserted or updated line.
            m_insCnt = 0
            m_updCnt = 0

            If PI_FilePath = "" Then
                PO_ErrMsg = "数量別売上単価マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If
            m_frmSyori.SetBarValue(1, 0, 0)

            Dim lineAry As String() = Nothing
            ' The whole file is read at once as code page 932 (Shift_JIS) before any database work
            ' starts.
            lineAry = IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))

            m_frmSyori.CountUp(0)
            ' DoEvents lets the window process a cancel click before CancelClicked is checked; the
            ' same pattern follows each later step.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Loads the lists CheckDataLine validates against and creates m_clsSurTnk, which the
            ' row loop needs.
            If GetMasterList_NeedAlways(PO_ErrMsg) <> CI_NORMAL Then
                Exit Try
            End If

            If CheckIDLine(lineAry(PI_IdLineNo), PO_ErrMsg) <> CI_NORMAL Then
                Exit Try
            End If

            m_frmSyori.SetBarValue(lineAry.Length, 0, 0)
            ' The transaction starts only after the header is valid, so header errors never touch
            ' the database.
            If gcnnMain.BeginTrans() <> CI_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                inTrn = True
            End If

            Dim myStruct As New CLS_M56_SurTnk.gtypSurTnk
            ' Each data line is checked and written before the next is read. With no lines after
            ' the header the loop is skipped and an empty transaction is committed. A blank line
            ' splits into one column, fails the column count check and aborts the whole import.
            For intI As Integer = PI_IdLineNo + 1 To lineAry.Length - 1
                ' A fresh struct per line keeps values from the previous row from carrying over.
                myStruct = New CLS_M56_SurTnk.gtypSurTnk

                If CheckDataLine(lineAry(intI), myStruct, PO_ErrMsg) <> CI_NORMAL Then
                    ' The prefix uses the 1-based line number: intI = 5 gives 6行目.
                    PO_ErrMsg = (intI + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                If Kousin(myStruct, PO_ErrMsg) <> CI_NORMAL Then
                    PO_ErrMsg = (intI + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            gcnnMain.Commit()
            inTrn = False

            sts = CI_NORMAL
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' and method name.
            Dim stackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & stackFrame.GetMethod.ReflectedType.ToString _
                    & vbCrLf & stackFrame.GetMethod.Name
        Finally
            ' Rolls back only if BeginTrans succeeded and Commit was not reached; errors before
            ' the transaction need no rollback.
            If (sts <> CI_NORMAL And inTrn = True) Then
                gcnnMain.RollBack()
                inTrn = False
            End If
        End Try

        Return sts
    End Function

    ''' <summary>
    ''' Creates m_clsSurTnk and loads m_lstToksk, m_lstHin and the A2 rate, stopping at the first
    ''' failed load or a cancel; returns CI_NORMAL, or -255 with PO_ErrMsg.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        Const thisMethod As String = "GetMasterList_NeedAlways"

        Dim sts As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(4, 0, 0)
            m_clsSurTnk = New CLS_M56_SurTnk(gcnnMain)
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsKazei = New CLS_M01_Kazei(gcnnMain)
            m_zeiritA2 = 0
            ' The rate is looked up for the local machine's current date, formatted as yyyyMMdd
            ' with the invariant culture so the string is eight ASCII digits whatever the user's
            ' settings.
            If m_clsKazei.GetZeirit("A2", Now().ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo), m_zeiritA2, PO_ErrMsg) <> CI_NORMAL Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            sts = CI_NORMAL
        Catch ex As Exception
            Dim stackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & stackFrame.GetMethod.ReflectedType.ToString _
                   & vbCrLf & stackFrame.GetMethod.Name
        End Try

        Return sts
    End Function

    ''' <summary>
    ''' Parses the header line into m_arrID and sets m_existIdNuki and m_existIdKomi. Each
    ''' tab-separated cell must be M plus two digits below ListEnd; the first three must be M00, M01
    ''' and M02 in that order, and at least one more must follow. Example: M00 M01 M02 M03 M05 gives
    ''' five IDs, sets m_existIdNuki and loads m_lstNounyu.
    ''' </summary>
    Private Function CheckIDLine(PI_Line As String, ByRef PO_ErrMsg As String) As Integer
        Const thisMethod As String = "CheckIDLine"

        Dim sts As Integer = -255

        Try
            PO_ErrMsg = ""

            ' State from a previous run is cleared because these module fields outlive the call.
            m_arrID.Clear()
            m_existIdNuki = False
            m_existIdKomi = False

            Dim idLineAry As String() = PI_Line.Split(vbTab)

            m_frmSyori.SetBarValue(idLineAry.Length, 0, 0)
            For intI As Integer = 0 To idLineAry.Length - 1
                ' An empty cell in the first three columns is an error. Any later empty cell ends
                ' the header, so trailing tabs and everything after the first gap are ignored.
                If idLineAry(intI) = "" Then
                    If intI = 0 Then
                        PO_ErrMsg = "１列目には M00（得意先コード） を指定してください"
                    ElseIf intI = 1 Then
                        PO_ErrMsg = "２列目には M01（商品コード） を指定してください"
                    ElseIf intI = 2 Then
                        PO_ErrMsg = "３列目には M02（To数量） を指定してください"
                    Else
                        Exit For
                    End If
                    Exit Try
                End If

                If idLineAry(intI).Length <> 3 Then
                    PO_ErrMsg = (intI + 1).ToString & "列目の項目IDが正しくありません"
                    Exit Try
                End If

                If idLineAry(intI).Substring(0, 1) <> "M" Then
                    PO_ErrMsg = (intI + 1).ToString & "列目の項目IDが正しくありません"
                    Exit Try
                End If

                If Not IsNumeric(idLineAry(intI).Substring(1, 2)) Then
                    PO_ErrMsg = (intI + 1).ToString & "列目の項目IDが正しくありません"
                    Exit Try
                End If

                ' The two digits convert implicitly to Integer, so M03 gives 3.
                Dim id As Integer = idLineAry(intI).Substring(1, 2)

                If id >= MyId.ListEnd Then
                    PO_ErrMsg = (intI + 1).ToString & "列目の項目IDが正しくありません"
                    Exit Try
                End If

                If intI = 0 And id <> 0 Then
                    PO_ErrMsg = "１列目には M00（得意先コード） を指定してください"
                    Exit Try
                ElseIf intI = 1 And id <> 1 Then
                    PO_ErrMsg = "２列目には M01（商品コード） を指定してください"
                    Exit Try
                ElseIf intI = 2 And id <> 2 Then
                    PO_ErrMsg = "３列目には M02（To数量） を指定してください"
                    Exit Try
                End If

                ' Repeated IDs are not rejected; each occurrence becomes its own column entry.
                m_arrID.Add(CType(id, MyId))
                If id = MyId.URI_TNK_NUKI Then
                    m_existIdNuki = True
                End If
                If id = MyId.URI_TNK_KOMI Then
                    m_existIdKomi = True
                End If
                If id = MyId.NOUNYU_CD Then
                    ' m_lstNounyu is loaded only when the header names M05, since only then does
                    ' CheckDataLine look codes up in it.
                    m_clsNounyu = New CLS_M33_Nounyu(gcnnMain)
                    If m_clsNounyu.GetNounyu(m_lstNounyu, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                End If

                m_frmSyori.CountUp(2)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Three mandatory columns plus at least one more are required, so M00 M01 M02 alone
            ' fails here.
            If m_arrID.Count < 4 Then
                PO_ErrMsg = "項目IDが４列以上指定されていません（得意先コード、商品コード、To数量、その他設定項目 が必要）"
                Exit Try
            End If

            sts = CI_NORMAL
        Catch ex As Exception
            Dim stackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & stackFrame.GetMethod.ReflectedType.ToString _
                   & vbCrLf & stackFrame.GetMethod.Name
        End Try

        Return sts
    End Function

    ''' <summary>
    ''' Fills PO_Struct from one data line using the column order in m_arrID and sets m_existMyRec
    ''' for Kousin. Only the first m_arrID.Count cells are read; extra cells are ignored. Returns
    ''' CI_NORMAL, or -255 with PO_ErrMsg naming the column.
    ''' </summary>
    Private Function CheckDataLine(PI_Line As String, ByRef PO_Struct As CLS_M56_SurTnk.gtypSurTnk, ByRef PO_ErrMsg As String) As Integer
        Const thisMethod As String = "CheckDataLine"

        Dim intK As Integer
        Dim intL As Integer
        Dim ret As Integer
        Dim sts As Integer = -255
        Dim sjisEnc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            'データ行一列ごとの先頭文字の判定と文字長ずれ等を解消
            '文字数指定（Byte指定）などせず、"がはいってるかどうか

            PO_Struct.Initialize()

            Dim dataAry As String() = Nothing
            dataAry = PI_Line.Split(vbTab)

            If dataAry.Length < m_arrID.Count Then
                PO_ErrMsg = "項目ID行で指定している項目数よりデータ行の項目数が少ないです"
                Exit Try
            End If

            Dim itemName As String

            For intJ As Integer = 0 To m_arrID.Count - 1
                ' Each cell is trimmed and one double quote stripped from each end, so "A01"
                ' becomes A01 and a lone quote becomes empty.
                dataAry(intJ) = dataAry(intJ).Trim

                Dim tmpDat As String = dataAry(intJ).Trim
                If tmpDat <> "" Then
                    If tmpDat.Substring(0, 1) = """" Then
                        tmpDat = tmpDat.Substring(1)
                    End If
                    If tmpDat <> "" AndAlso tmpDat.Substring(tmpDat.Length - 1, 1) = """" Then
                        tmpDat = tmpDat.Substring(0, tmpDat.Length - 1)
                    End If
                End If

                Select Case m_arrID(intJ)

                    Case MyId.TOKSK_CD

                        itemName = "得意先コード" & "  (" & (intJ + 1).ToString & "列目)" & "  "
                        If tmpDat = "" Then
                            PO_ErrMsg = itemName & "が指定されていません"
                            Exit Try
                        Else
                            Dim existMaster As Boolean = False
                            For intM As Integer = 0 To m_lstToksk.Count - 1
                                ' Matched against the trimmed master CD; intK keeps the index for
                                ' the KNG_HSU_FL read after the loop.
                                If m_lstToksk(intM).CD.Trim = tmpDat Then
                                    existMaster = True
                                    intK = intM
                                    Exit For
                                End If
                            Next
                            If existMaster = False Then
                                PO_ErrMsg = itemName & "に未登録のコードが指定されています" & Space(5) & "値 = " & tmpDat
                                Exit Try
                            End If
                        End If
                        PO_Struct.TOKSK_CD = tmpDat

                    Case MyId.HIN_CD

                        itemName = "商品コード" & "  (" & (intJ + 1).ToString & "列目)" & "  "
                        If tmpDat = "" Then
                            PO_ErrMsg = itemName & "が指定されていません"
                            Exit Try
                        Else
                            Dim existMaster As Boolean = False
                            For intM As Integer = 0 To m_lstHin.Count - 1
                                ' intL keeps the item's index so the KAZEI_URICD check after the
                                ' loop reads the same item.
                                If m_lstHin(intM).CD.Trim = tmpDat Then
                                    existMaster = True
                                    intL = intM
                                    Exit For
                                End If
                            Next
                            If existMaster = False Then
                                PO_ErrMsg = itemName & "に未登録のコードが指定されています" & Space(5) & "値 = " & tmpDat
                                Exit Try
                            End If
                        End If
                        PO_Struct.HIN_CD = tmpDat

                    Case MyId.TO_SUR

                        itemName = "To数量" & " (" & (intJ + 1).ToString & "列目) "
                        ' A blank cell is rejected because IsNumeric fails on an empty string. The
                        ' range check uses the CInt-rounded value, and input too large for Integer
                        ' throws, which the Catch reports as the exception message.
                        If Not IsNumeric(tmpDat) Then
                            PO_ErrMsg = itemName & "が数値ではありません" & Space(5) & "値 = " & tmpDat
                            Exit Try
                        Else
                            If CInt(tmpDat) < 0 Or
                            CInt(tmpDat) > 9999999D Then
                                PO_ErrMsg = itemName & "が範囲外です" & "(指定可能範囲　" & 0 & "～" & 9999999D & ")" & Space(5) & "値 = " & tmpDat
                                Exit Try
                            End If
                        End If
                        PO_Struct.TO_SUR = tmpDat
                        ' Reset per row because the flag is module-level and would otherwise keep
                        ' the previous row's result.
                        m_existMyRec = False
                        ' CI_NORMAL means a row with this key exists, so the row becomes an
                        ' update. -150 means there is none, so it becomes an insert. Any other
                        ' value aborts the import. The key used includes the row's NOUNYU_CD
                        ' column value, when present, and TANKA_FL as it stands here.
                        Dim idxNounyu As Integer = m_arrID.IndexOf(MyId.NOUNYU_CD)
                        ' Because TO_SUR must be the third column, TOKSK_CD and HIN_CD are already
                        ' set here. The NOUNYU_CD cell is read ahead of its own column so the
                        ' lookup key is complete; its master check happens later when that column
                        ' comes up.
                        If idxNounyu >= 0 Then
                            Dim nouDat As String = dataAry(idxNounyu).Trim
                            If nouDat.StartsWith("""") Then nouDat = nouDat.Substring(1)
                            If nouDat.EndsWith("""") Then nouDat = nouDat.Substring(0, nouDat.Length - 1)
                            PO_Struct.NOUNYU_CD = nouDat
                        End If
                        ret = m_clsSurTnk.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                        If ret = CI_NORMAL Then
                            m_existMyRec = True
                            ' On a hit, PO_Struct is handed to GetOneTokskSurTnk with the key;
                            ' columns after the third are assigned to PO_Struct only after this
                            ' call.
                            ret = m_clsSurTnk.GetOneTokskSurTnk(PO_Struct.TOKSK_CD, PO_Struct.HIN_CD, PO_Struct.NOUNYU_CD,
                                                    PO_Struct.TANKA_FL, PO_Struct.TO_SUR, PO_Struct, PO_ErrMsg)
                            If ret < 0 Then
                                Exit Try
                            End If
                        ElseIf ret = -150 Then
                            m_existMyRec = False
                        Else
                            Exit Try
                        End If

                    Case MyId.URI_TNK_NUKI

                        itemName = "売上単価(税抜)" & " (" & (intJ + 1).ToString & "列目) "
                        ' When the header has this column, every data row needs a number in it; an
                        ' empty cell fails IsNumeric.
                        If Not IsNumeric(tmpDat) Then
                            PO_ErrMsg = itemName & "が数値ではありません" & Space(5) & "値 = " & tmpDat
                            Exit Try
                        Else
                            If CDec(tmpDat) < 0 Or
                        CDec(tmpDat) > 999999999D Then
                                PO_ErrMsg = itemName & "が範囲外です" & "(指定可能範囲　" & 0 & "～" & 999999999D & ")" & Space(5) & "値 = " & tmpDat
                                Exit Try
                            End If
                        End If
                        PO_Struct.URI_TNK_NUKI = tmpDat

                    Case MyId.URI_TNK_KOMI

                        itemName = "売上単価(税込)" & " (" & (intJ + 1).ToString & "列目) "
                        If Not IsNumeric(tmpDat) Then
                            PO_ErrMsg = itemName & "が数値ではありません" & Space(5) & "値 = " & tmpDat
                            Exit Try
                        Else
                            If CDec(tmpDat) < 0 Or
                        CDec(tmpDat) > 999999999D Then
                                PO_ErrMsg = itemName & "が範囲外です" & "(指定可能範囲　" & 0 & "～" & 999999999D & ")" & Space(5) & "値 = " & tmpDat
                                Exit Try
                            End If
                        End If
                        PO_Struct.URI_TNK_KOMI = tmpDat

                    Case MyId.NOUNYU_CD

                        itemName = "納入先コード" & "  (" & (intJ + 1).ToString & "列目)" & "  "
                        ' An empty cell skips the master check and sets NOUNYU_CD to empty.
                        If tmpDat <> "" Then
                            Dim existMaster As Boolean = False
                            For intM As Integer = 0 To m_lstNounyu.Count - 1
                                If m_lstNounyu(intM).CD.Trim = tmpDat Then
                                    existMaster = True
                                    Exit For
                                End If
                            Next
                            If existMaster = False Then
                                PO_ErrMsg = itemName & "に未登録のコードが指定されています" & Space(5) & "値 = " & tmpDat
                                Exit Try
                            End If
                        End If
                        PO_Struct.NOUNYU_CD = tmpDat

                    ' Reached only for an ID outside the named MyId values.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & m_arrID(intJ)
                        Exit Try

                End Select
            Next

            ' Derives URI_TNK_KOMI only when the header has M03 but not M04 and the row's item has
            ' KAZEI_URICD A2. With URI_TNK_NUKI 123 and m_zeiritA2 8, 123 * 108 / 100 = 132.84,
            ' which FK01_RoundDecimal rounds to gKetaTANKA_SYOSU_DISP places using the customer's
            ' KNG_HSU_FL. All And operands are evaluated, so intL must already point at the row's
            ' item, which the mandatory HIN_CD column ensures.
            If m_existIdNuki And m_existIdKomi = False And
                            m_lstHin(intL).KAZEI_URICD = "A2" Then
                PO_Struct.URI_TNK_KOMI = FK01_RoundDecimal(PO_Struct.URI_TNK_NUKI * (100 + m_zeiritA2) / 100,
                                    gKetaTANKA_SYOSU_DISP, m_lstToksk(intK).KNG_HSU_FL)
            End If

            ' New rows get both stamps; existing rows get only MNT_YMD, so TRK_YMD is not set
            ' here.
            If Not m_existMyRec Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            sts = CI_NORMAL
        Catch ex As Exception
            Dim stackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & stackFrame.GetMethod.ReflectedType.ToString _
                   & vbCrLf & stackFrame.GetMethod.Name
        End Try

        Return sts
    End Function

    ''' <summary>
    ''' Writes the row built by CheckDataLine, inserting or updating by m_existMyRec, so it must run
    ''' right after CheckDataLine for the same line. Returns CI_NORMAL, or -255 with PO_ErrMsg.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M56_SurTnk.gtypSurTnk, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer
        Dim sts As Integer = -255
        Const thisMethod As String = "Kousin"

        Try
            PO_ErrMsg = ""

            If m_existMyRec = False Then
                ret = m_clsSurTnk.FncInsert(PI_Struct, False, PO_ErrMsg)
                If ret < 0 Then
                    Exit Try
                End If
                m_insCnt += 1
            Else
                ret = m_clsSurTnk.FncUpdate(PI_Struct, False, PO_ErrMsg)
                If ret < 0 Then
                    Exit Try
                End If
                m_updCnt += 1
            End If

            'To数量 = 9999999 はフォロー
            If PI_Struct.TO_SUR <> 9999999D Then

                ' A row whose TO_SUR is below 9999999 also needs a 9999999 row with the same
                ' TOKSK_CD, HIN_CD, NOUNYU_CD and TANKA_FL, and one is inserted if missing.
                ' Example: a row with TO_SUR 100 adds the 9999999 row, and a later file line for
                ' that 9999999 key then finds it and becomes an update.
                Dim optStruct As New CLS_M56_SurTnk.gtypSurTnk
                optStruct.Initialize()

                optStruct.TOKSK_CD = PI_Struct.TOKSK_CD
                optStruct.HIN_CD = PI_Struct.HIN_CD
                optStruct.NOUNYU_CD = PI_Struct.NOUNYU_CD
                optStruct.TANKA_FL = PI_Struct.TANKA_FL
                optStruct.TO_SUR = 9999999
                ret = m_clsSurTnk.FncLockMyRec(optStruct, PO_ErrMsg, -1)
                ' An existing 9999999 row is left unchanged.
                If ret = CI_NORMAL Then
                    '対応なし
                ElseIf ret = -150 Then
                    ' The added row carries only the key fields plus what Initialize sets, and it
                    ' is not counted in m_insCnt.
                    ret = m_clsSurTnk.FncInsert(optStruct, False, PO_ErrMsg)
                    If ret >= 0 Then
                        '対応なし
                    Else
                        Exit Try
                    End If
                Else
                    Exit Try
                End If
            End If

            sts = CI_NORMAL
        Catch ex As Exception
            Dim stackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
               & stackFrame.GetMethod.ReflectedType.ToString _
               & vbCrLf & stackFrame.GetMethod.Name
        End Try

        Return sts
    End Function

End Module
