' Imports completed-product composition data (a BomHeader with component lines) from a text file
' into the database inside one transaction. Import_KouseiHin reads the whole file and loads the
' product list once through GetMasterList_NeedAlways. It then groups consecutive data lines that
' share the same first field: CheckDataLine_Hd validates the completed-product code and locks or
' reads its stored record, CheckDataLine_Bd adds each line as a numbered component, and Kousin
' inserts or updates the finished group. The module fields carry state between these calls, above
' all m_existMyRec, which the header check sets and Kousin reads, so each group must be written
' before the next header is checked. Any failure or cancel rolls back every change.
Imports FK01.MDL_Com1
Imports FK01.SpreadSub

Module MDL_F01_KouseiHin

    ''' <summary>
    ''' Composition accessor created on gcnnMain by GetMasterList_NeedAlways; the header check uses
    ''' it to lock and read a record, and Kousin uses it to insert or update.
    ''' </summary>
    Private m_clsKousei As CLS_M59_Kousei
    Private m_clsHin As CLS_M52_Hin
    ''' <summary>
    ''' Product list filled once per import; a completed-product or component code is accepted only
    ''' if it equals the trimmed CD of an entry here.
    ''' </summary>
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
    ''' <summary>
    ''' True when FncLockMyRec returned 0 for the current completed-product code; set by
    ''' CheckDataLine_Hd and read by Kousin to choose update over insert.
    ''' </summary>
    Private m_existMyRec As Boolean

    ''' <summary>
    ''' Column identifiers: m_arrID maps each file column index to one of these, and both line
    ''' checks branch on it; ListEnd is handled by neither check, so it reaches their Case Else
    ''' error.
    ''' </summary>
    Private Enum MyId
        KANSEIHIN_CD
        HIN_CD
        SUR

        ListEnd
    End Enum

    ''' <summary>
    ''' 構成商品をインポートします
    ''' </summary>
    ''' <param name="PI_FilePath">インポートするファイルのパスを指定します</param>
    ''' <param name="PI_IdLineNo">項目ID行の次行の行を指定します
    ''' <para>0 からの開始です(エクセルの行-1 を指定してください）</para></param>
    ''' <param name="PO_ErrMsg">エラーメッセージを返します</param>
    ''' <returns>0:正常  それ以外はエラーです。PO_ErrMsg を確認してください。
    ''' </returns>
    Public Function Import_KouseiHin(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step succeeds; the Finally block treats any non-zero value as a
        ' reason to roll back.
        Dim intRtn As Integer = -255
        Dim blnStartTran As Boolean = False
        Dim myStruct As New CLS_M59_Kousei.BomHeader

        ' Completed-product codes in the order their groups started; it is empty until the first
        ' data line, and its last entry is the code of the group being built.
        Dim arrDatas = New List(Of String)

        Try
            PO_ErrMsg = ""
            ' Counters raised by Kousin, reset so they reflect only this import.
            m_insCnt = 0
            m_updCnt = 0

            ' A GoTo out of the Try still runs Finally, but no transaction is open yet, so there
            ' is nothing to roll back.
            If PI_FilePath = "" Then
                PO_ErrMsg = "構成商品マスタインポートのファイルパスが指定されていません"
                GoTo Catch_Ward
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            Dim arrLines As String()
            ' Code 0 reads the file as Shift_JIS (code page 932) and any other value reads it as
            ' UTF-8 (65001); all lines are loaded into memory before any is checked.
            If m_txtCharactorCode = 0 Then
                arrLines = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                arrLines = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If



            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Catch_Ward
            End If

            ' Master data is loaded before the transaction starts, and the bar is then reset to
            ' one step per file line.
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then GoTo Catch_Ward


            m_frmSyori.SetBarValue(arrLines.Length, 0, 0)

            ' From here on, every failure path leaves intRtn non-zero with blnStartTran True, so
            ' Finally rolls back all inserts and updates made so far.
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Catch_Ward
            End If
            blnStartTran = True

            ' Lines before PI_IdLineNo are skipped; if PI_IdLineNo is past the end, no group is
            ' written, an empty transaction is committed and 0 is returned.
            For i = PI_IdLineNo To arrLines.Length - 1

                ' The first data line opens the first group: its header is checked and the same
                ' line also becomes the first component.
                If arrDatas.Count = 0 Then
                    myStruct = New CLS_M59_Kousei.BomHeader
                    myStruct.Initialize()
                    If CheckDataLine_Hd(arrLines(i), myStruct, PO_ErrMsg) <> 0 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                        GoTo Catch_Ward
                    End If
                    If CheckDataLine_Bd(arrLines(i), myStruct, PO_ErrMsg) <> 0 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                        GoTo Catch_Ward
                    End If

                    arrDatas.Add(myStruct.KANSEIHIN_CD)

                ElseIf arrDatas.Count <> 0 Then
                    ' The group key is the text before the first tab or comma, taken from the
                    ' first column only whatever m_arrID says, and compared trimmed with the last
                    ' header code.
                    Dim strWork As String = arrLines(i)
                    Dim strKeyHd As String
                    If m_txtSeparator = 0 Then
                        strKeyHd = strWork.Substring(0, strWork.IndexOf(Chr(Keys.Tab)))
                    Else
                        strKeyHd = strWork.Substring(0, strWork.IndexOf(Chr(44)))
                    End If

                    ' A new key closes the current group, which is written first because the
                    ' header check below resets m_existMyRec for the new code; for keys A, A, B
                    ' the first two lines form group A and are written when B is read.
                    If arrDatas(arrDatas.Count - 1).Trim() <> strKeyHd.Trim Then
                        If Kousin(myStruct, PO_ErrMsg) <> 0 Then
                            PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                            GoTo Catch_Ward
                        End If

                        myStruct = New CLS_M59_Kousei.BomHeader
                        myStruct.Initialize()
                        If CheckDataLine_Hd(arrLines(i), myStruct, PO_ErrMsg) <> 0 Then
                            PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                            GoTo Catch_Ward
                        End If
                        ' Grouping works only on consecutive lines: a code that appears again
                        ' later starts another group and is written again.
                        arrDatas.Add(myStruct.KANSEIHIN_CD)
                    End If

                    ' Runs for every line, so the line that starts a group is both its header
                    ' source and its first component.
                    If CheckDataLine_Bd(arrLines(i), myStruct, PO_ErrMsg) <> 0 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                        GoTo Catch_Ward
                    End If


                End If


                m_frmSyori.CountUp(3)
                Application.DoEvents()
                ' A cancel after any line ends the import, and Finally rolls back everything
                ' written so far.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Catch_Ward
                End If

            Next

            ' The last group is not followed by a key change, so it is written here; the line
            ' number reported is the line count, which is the 1-based number of the last line.
            If arrDatas.Count <> 0 AndAlso Kousin(myStruct, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = CStr(arrLines.Length - 1 + 1) & "行目" & vbCrLf & PO_ErrMsg
                GoTo Catch_Ward
            End If

            m_frmSyori.CountUp(3)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Catch_Ward
            End If

            ' Commit comes only after every group is written; clearing blnStartTran keeps Finally
            ' from rolling back.
            gcnnMain.Commit()
            blnStartTran = False

            intRtn = 0
            GoTo Catch_Ward

        Catch Ex As Exception
            ' Exceptions from any step, such as file read or conversion errors, become the message
            ' together with this method's type and name, and intRtn stays -255.
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message &
                        vbCrLf & vbCrLf & objTrace.GetMethod.ReflectedType.ToString() &
                        vbCrLf & objTrace.GetMethod.Name
            GoTo Catch_Ward
        Finally
            If intRtn <> 0 And
               blnStartTran = True Then
                gcnnMain.RollBack()
                blnStartTran = False
            End If
        End Try

Catch_Ward:
        Return intRtn

    End Function

    ''' <summary>
    ''' Prepares the shared accessors and product list; it must run before any line check, because
    ''' both checks search m_lstHin and the header check calls m_clsKousei. Returns 0, or -255 with
    ''' PO_ErrMsg on failure or cancel.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Try

            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(4, 0, 0)

            m_clsKousei = New CLS_M59_Kousei(gcnnMain)
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Catch_Ward
            End If


            m_clsHin = New CLS_M52_Hin(gcnnMain)
            ' GetHin fills m_lstHin; a negative result counts as failure, and its message is
            ' passed through unchanged.
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then GoTo Catch_Ward

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Catch_Ward
            End If

            intRtn = 0

        Catch Ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message &
                        vbCrLf & vbCrLf & objTrace.GetMethod.ReflectedType.ToString() &
                        vbCrLf & objTrace.GetMethod.Name
        End Try
Catch_Ward:
        Return intRtn

    End Function

    ''' <summary>
    ''' ヘッダーの１行を判定して構造体にセットします
    ''' </summary>
    Private Function CheckDataLine_Hd(ByVal PI_Line As String,
                                    ByRef PO_Struct As CLS_M59_Kousei.BomHeader,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Holds the lock and read results; intRtnCode, not this, is what the function returns.
        Dim intRtn As Integer

        Dim intRtnCode As Integer = -255
        Dim objSJISEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            ' Clears the header again, so anything the caller set is lost before parsing.
            PO_Struct.Initialize()

            Dim arrItem As String() = Nothing
            ' m_txtSeparator 0 means tab-separated; any other value means comma-separated.
            If m_txtSeparator = 0 Then
                arrItem = PI_Line.Split(Chr(Keys.Tab))
            Else
                arrItem = PI_Line.Split(",")
            End If
            ' Extra trailing fields are allowed; only columns up to m_arrID.Count are read.
            If arrItem.Length < m_arrID.Count Then
                PO_ErrMsg = "項目ID行で指定している項目数よりデータ行の項目数が少ないです"
                GoTo Catch_Ward
            End If

            Dim strItem As String
            Dim strItemName As String
            Dim blnFind As Boolean
            Dim intFind As Integer
            For intCol = 0 To m_arrID.Count - 1
                arrItem(intCol) = arrItem(intCol).Trim()
                strItem = arrItem(intCol).Trim
                ' Removes at most one leading and one trailing double quote, so "A01" becomes A01;
                ' a lone quote becomes empty, and the guard stops the second check from indexing
                ' an empty string.
                If strItem <> "" Then
                    If strItem.Substring(0, 1) = Chr(34) Then
                        strItem = strItem.Substring(1)
                    End If
                    If strItem <> "" AndAlso strItem.Substring(strItem.Length - 1, 1) = Chr(34) Then
                        strItem = strItem.Substring(0, strItem.Length - 1)
                    End If
                End If
                ' The header reads only the completed-product column; the component and quantity
                ' columns pass here unchecked and are validated by CheckDataLine_Bd.
                Select Case m_arrID(intCol)
                    Case MyId.HIN_CD
                    Case MyId.SUR
                    Case MyId.KANSEIHIN_CD
                        strItemName = "完成品コード  (" & CStr(intCol + 1) & "列目)  "

                        If strItem = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            GoTo Catch_Ward
                        End If
                        ' Linear scan of the product list for each line; a code must exist as a
                        ' product before it can be a completed product.
                        blnFind = False
                        For intFind = 0 To m_lstHin.Count - 1
                            If m_lstHin(intFind).CD.Trim() = strItem Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                        If blnFind = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strItem
                            GoTo Catch_Ward
                        End If
                        PO_Struct.KANSEIHIN_CD = strItem
                        PO_Struct.KOUSEI_FL = FKDef.genmKouseiFl.KanseiHin

                        m_existMyRec = False
                        ' Locks this code's record within the open transaction: 0 means it exists
                        ' and its stored header is read into PO_Struct, -150 means no record so it
                        ' will be inserted, and any other result aborts with the accessor's
                        ' message.
                        intRtn = m_clsKousei.FncLockMyRec(PO_Struct.KANSEIHIN_CD, PO_ErrMsg, -1)
                        If intRtn = 0 Then
                            m_existMyRec = True
                            intRtn = m_clsKousei.GetOneKousei(PO_Struct.KANSEIHIN_CD, PO_Struct, PO_ErrMsg)
                            If intRtn < 0 Then
                                GoTo Catch_Ward
                            End If
                        ElseIf intRtn = -150 Then
                            m_existMyRec = False
                        Else
                            GoTo Catch_Ward
                        End If

                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(intCol))
                        GoTo Catch_Ward
                End Select

            Next

            ' Both branches stamp the server time as the modified date and gstrInpMan as the input
            ' user; only a new record also gets a registered date here.
            If m_existMyRec = True Then
                PO_Struct.ModifiedDate = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.ModifiedDate = gcnnMain.GetSvrTime(False)
                PO_Struct.RegisteredDate = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            intRtnCode = 0

        Catch Ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message &
                        vbCrLf & vbCrLf & objTrace.GetMethod.ReflectedType.ToString() &
                        vbCrLf & objTrace.GetMethod.Name
        End Try
Catch_Ward:
        Return intRtnCode

    End Function

    ''' <summary>
    ''' 明細の1行を判定して構造体にセットします
    ''' </summary>
    Private Function CheckDataLine_Bd(ByVal PI_Line As String,
                                    ByRef PO_Struct As CLS_M59_Kousei.BomHeader,
                                    ByRef PO_ErrMsg As String) As Integer

        Dim strItemName As String

        Dim intRtnCode As Integer = -255
        Dim objSJISEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            ' Holds one component line; its header fields are copied from PO_Struct only after
            ' every column passes.
            Dim myStruct As New CLS_M59_Kousei.gtypKouseiBd
            myStruct.Initialize()

            Dim arrItem As String() = Nothing
            If m_txtSeparator = 0 Then
                arrItem = PI_Line.Split(Chr(Keys.Tab))
            Else
                arrItem = PI_Line.Split(",")
            End If
            ' Uses the same minimum column count as the header check, so a short line fails in
            ' both.
            If arrItem.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo Catch_Ward
            End If

            Dim strItem As String
            Dim blnFind As Boolean
            Dim intFind As Integer
            For intCol = 0 To m_arrID.Count - 1
                arrItem(intCol) = arrItem(intCol).Trim()
                strItem = arrItem(intCol).Trim
                If strItem <> "" Then
                    If strItem.Substring(0, 1) = Chr(34) Then
                        strItem = strItem.Substring(1)
                    End If
                    If strItem <> "" AndAlso strItem.Substring(strItem.Length - 1, 1) = Chr(34) Then
                        strItem = strItem.Substring(0, strItem.Length - 1)
                    End If
                End If
                ' The completed-product column is skipped because CheckDataLine_Hd validated it;
                ' the component code and the quantity are both required.
                Select Case m_arrID(intCol)
                    Case MyId.KANSEIHIN_CD

                    Case MyId.HIN_CD
                        strItemName = "材料商品コード  (" & CStr(intCol + 1) & "列目)  "

                        If strItem = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            GoTo Catch_Ward
                        End If
                        blnFind = False
                        For intFind = 0 To m_lstHin.Count - 1
                            If m_lstHin(intFind).CD.Trim() = strItem Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                        If blnFind = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strItem
                            GoTo Catch_Ward
                        End If

                        myStruct.ItemCode = strItem

                    Case MyId.SUR
                        strItemName = "構成数量 (" & CStr(intCol + 1) & "列目) "

                        ' IsNumeric rejects empty text, so a quantity must be given; the bounds
                        ' are inclusive, so 0, 1.5 and 9999999 pass while -1 and 10000000 fail.
                        If IsNumeric(strItem) = False Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strItem
                            GoTo Catch_Ward
                        End If
                        If CDec(strItem) < 0 Or CDec(strItem) > 9999999D Then
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲　0～" & 9999999D & ")     値 = " & strItem
                            GoTo Catch_Ward
                        End If
                        myStruct.Quantity = CDec(strItem)
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(intCol))
                        GoTo Catch_Ward
                End Select

            Next

            myStruct.KANSEIHIN_CD = PO_Struct.KANSEIHIN_CD
            ' LINE_NO is 1-based and follows the current count of Lines: with two lines already
            ' present, the new line gets 3.
            myStruct.LINE_NO = PO_Struct.Lines.Count + 1
            myStruct.KOUSEI_FL = PO_Struct.KOUSEI_FL
            PO_Struct.Lines.Add(myStruct)


            intRtnCode = 0

        Catch Ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message &
                        vbCrLf & vbCrLf & objTrace.GetMethod.ReflectedType.ToString() &
                        vbCrLf & objTrace.GetMethod.Name
        End Try
Catch_Ward:
        Return intRtnCode

    End Function

    ''' <summary>
    ''' Writes one finished group: it inserts when no record was locked for its code and otherwise
    ''' updates, counting the result in m_insCnt or m_updCnt. It relies on m_existMyRec still
    ''' describing this group, so it must run before the next header check.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M59_Kousei.BomHeader, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""
            If m_existMyRec = False Then

                If m_clsKousei.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then GoTo Catch_Ward
                m_insCnt += 1
            Else
                If m_clsKousei.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then GoTo Catch_Ward

                m_updCnt += 1
            End If

            intRtn = 0

        Catch Ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message &
                        vbCrLf & vbCrLf & objTrace.GetMethod.ReflectedType.ToString() &
                        vbCrLf & objTrace.GetMethod.Name
        End Try
Catch_Ward:
        Return intRtn

    End Function


End Module
