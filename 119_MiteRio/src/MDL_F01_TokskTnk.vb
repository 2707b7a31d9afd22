' Imports a delimited text file of customer-specific product unit prices into the customer price
' master, inserting new rows and updating existing ones inside a single database transaction.
' Import_TokskTnk reads the file and has GetMasterList_NeedAlways load the customer list, product
' list and A2 tax rate. For each data line it then calls CheckDataLine to parse and validate the
' line into a record, and Kousin to write that record. The two per-line calls share module state:
' CheckDataLine sets m_existMyRec and Kousin reads it to choose insert or update, so they must run
' in that order for the same line. Column meaning comes from m_arrID, where position i holds the
' MyId of file column i, and every function returns 0 on success or -255 with the reason in
' PO_ErrMsg.
Option Explicit On

Imports System.Text
Imports MiteRio.FK01
Imports MiteRio.MDL_F01_Main

Module MDL_F01_TokskTnk
    ''' <summary>
    ''' Used only to strip one double quote from the start and one from the end of each field.
    ''' </summary>
    Private Const DICOM_DBLQUOTE As String = """"     'ダブルクォーテーション
    ''' <summary>
    ''' Column IDs stored in m_arrID; ListEnd sits past KAKE_RATE, the last real column, so loops
    ''' over columns stop at KAKE_RATE.
    ''' </summary>
    Private Enum MyId
        TOKSK_CD = 0
        HIN_CD = 1
        TANKA_FL = 2
        URI_TNK_NUKI = 3
        URI_TNK_KOMI = 4
        KAKE_RATE = 5
        ListEnd = 6
    End Enum

    Private m_clsTokskTnk As CLS_M54_TokskTnk = Nothing
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    Private m_clsHin As CLS_M52_Hin = Nothing
    Private m_clsKazei As CLS_M01_Kazei = Nothing

    ''' <summary>
    ''' Filled once per import by GetMasterList_NeedAlways and searched linearly for every line;
    ''' CheckDataLine keeps the matching index to reach KNG_HSU_FL and KAZEI_URICD later.
    ''' </summary>
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
    ''' <summary>
    ''' Tax rate for code A2 as of the import day, used as a whole percentage in the tax-included
    ''' price formula.
    ''' </summary>
    Private m_zeiritA2 As Integer

    ''' <summary>
    ''' Set only in the TANKA_FL branch of CheckDataLine and read afterwards by the timestamp step
    ''' and by Kousin for the same line.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' Recomputed per import from m_arrID; together with m_existIdKomi it decides whether the
    ''' tax-included price is derived from the tax-excluded one.
    ''' </summary>
    Private m_existIdNuki As Boolean
    Private m_existIdKomi As Boolean

    Public Function Import_TokskTnk(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim InTransaction As Boolean = False

        Try
            PO_ErrMsg = ""
            m_insCnt = 0
            m_updCnt = 0

            If PI_FilePath = "" Then
                PO_ErrMsg = "得意先別商品単価マスタインポートのファイルパスが指定されていません"
                GoTo Exit_Function
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            Dim FileData() As String
            ' Code 0 reads the file as Shift_JIS (code page 932); any other value reads it as
            ' UTF-8 (65001).
            If m_txtCharactorCode = 0 Then
                FileData = IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(932))
            Else
                FileData = IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(65001))
            End If
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            ' Must run before the row loop, because CheckDataLine uses the lists, the price-master
            ' object and the tax rate it loads.
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
                GoTo Exit_Function
            End If

            '-- Initialize ID's Exists
            m_existIdNuki = False
            m_existIdKomi = False
            For index = 0 To m_arrID.Count - 1
                If m_arrID(index) = MyId.URI_TNK_NUKI Then m_existIdNuki = True
                If m_arrID(index) = MyId.URI_TNK_KOMI Then m_existIdKomi = True
            Next

            '-- Set Progress Bar Range
            m_frmSyori.SetBarValue(FileData.Length, 0, 0)

            '-- Transaction Start
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Function
            Else
                InTransaction = True
            End If

            '-- Get Master Data Read
            For index = PI_IdLineNo To FileData.Length - 1
                Dim MyStruct As New CLS_M54_TokskTnk.gtypTokskTnk
                ' Each line gets a fresh structure; CheckDataLine also decides insert versus
                ' update, which Kousin relies on immediately after.
                If CheckDataLine(FileData(index), MyStruct, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(index + 1) & "行目" & vbNewLine & PO_ErrMsg
                    GoTo Exit_Function
                End If
                If Kousin(MyStruct, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(index + 1) & "行目" & vbNewLine & PO_ErrMsg
                    GoTo Exit_Function
                End If
                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            Next

            '-- Commit Transaction
            gcnnMain.Commit()
            InTransaction = False

            RtnVal = 0

Exit_Function:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' module's type and function name.
            Dim myStack As New StackTrace()
            Dim myFrame As StackFrame = myStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & myFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                myFrame.GetMethod.Name
        Finally
            '-- RollBack Transaction if Error
            If RtnVal <> 0 And InTransaction = True Then
                gcnnMain.RollBack()
                InTransaction = False
            End If
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Loads in four steps, matching the progress range of 4, checking for cancel between steps; a
    ''' negative return from either list loader or any nonzero return from GetZeirit aborts with the
    ''' loader's message.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(4, 0, 0)

            m_clsTokskTnk = New CLS_M54_TokskTnk(gcnnMain)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then
                GoTo Exit_Function
            End If
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                GoTo Exit_Function
            End If
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)
            m_zeiritA2 = 0
            ' The rate is looked up for today's date formatted as yyyyMMdd with invariant culture,
            ' so the import applies the rate valid on the day it runs.
            If m_clsKazei.GetZeirit("A2", Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), m_zeiritA2, PO_ErrMsg) <> 0 Then
                GoTo Exit_Function
            Else
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            End If

            RtnVal = 0
Exit_Function:
        Catch ex As Exception
            Dim myStack As New StackTrace()
            Dim myFrame As StackFrame = myStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & myFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                myFrame.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Splits one line, validates each mapped column, fills PO_Struct and leaves m_existMyRec set
    ''' for Kousin. Extra fields beyond m_arrID.Count are ignored, but fewer fields is an error.
    ''' </summary>
    Private Function CheckDataLine(ByVal PI_Line As String, ByRef PO_Struct As CLS_M54_TokskTnk.gtypTokskTnk, ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim CP_HD02_Code As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim intRtn As Integer

        Try
            PO_ErrMsg = ""

            PO_Struct.Initialize()

            Dim arrItem As String() = Nothing
            If m_txtSeparator = 0 Then
                arrItem = PI_Line.Split(vbTab)
            Else
                arrItem = PI_Line.Split(",")
            End If

            If arrItem.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo Exit_Function
            End If

            Dim strItemName As String
            Dim itemFlg As Boolean
            Dim itemToksk As Integer
            Dim itemHin As Integer

            For index = 0 To m_arrID.Count - 1
                ' A field is stripped of at most one quote per side, e.g. "A001" becomes A001 and
                ' a lone quote becomes empty; quotes inside the value are kept, and separators
                ' inside quotes still split the field.
                arrItem(index) = arrItem(index).Trim()

                Dim tmp As String = arrItem(index).Trim()
                If tmp <> "" Then
                    If tmp.Substring(0, 1) = DICOM_DBLQUOTE Then
                        tmp = tmp.Substring(1)
                    End If
                    If tmp <> "" AndAlso tmp.Substring(tmp.Length - 1, 1) = DICOM_DBLQUOTE Then
                        tmp = tmp.Substring(0, tmp.Length - 1)
                    End If
                End If

                Select Case m_arrID(index)
                    Case MyId.TOKSK_CD
                        '----------------------------------------------------------
                        '-- 得意先マスタチェック
                        '----------------------------------------------------------
                        strItemName = "得意先コード  (" & CStr(index + 1) & "列目)  "
                        '-- Check NULL
                        If tmp = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            GoTo Exit_Function
                        End If
                        '-- Existence Check
                        itemFlg = False
                        ' Comparison trims the stored code but is otherwise exact, so codes
                        ' differing only in case or inner spaces are reported as unregistered.
                        For loopCnt As Integer = 0 To m_lstToksk.Count - 1
                            If m_lstToksk(loopCnt).CD.Trim = tmp Then
                                itemToksk = loopCnt
                                itemFlg = True
                                Exit For
                            End If
                        Next
                        If itemFlg = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        PO_Struct.TOKSK_CD = tmp
                    Case MyId.HIN_CD
                        '----------------------------------------------------------
                        '-- 商品マスタチェック
                        '----------------------------------------------------------
                        strItemName = "商品コード  (" & CStr(index + 1) & "列目)  "
                        '-- Check NULL
                        If tmp = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            GoTo Exit_Function
                        End If
                        '-- Existence Check
                        itemFlg = False
                        For loopCnt As Integer = 0 To m_lstHin.Count - 1
                            If m_lstHin(loopCnt).CD.Trim = tmp Then
                                itemHin = loopCnt
                                itemFlg = True
                                Exit For
                            End If
                        Next
                        If itemFlg = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        PO_Struct.HIN_CD = tmp
                    Case MyId.TANKA_FL
                        If tmp <> "P" And tmp <> "C" And tmp <> "K" Then
                            PO_ErrMsg = "単価区分  (" & CStr(index + 1) & "列目)  に P, C, K 以外の値が指定されています     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        PO_Struct.TANKA_FL = tmp

                        '-- Existence MyRecord Check
                        m_existMyRec = False
                        ' The lock and lookup use whatever TOKSK_CD and HIN_CD the structure holds
                        ' at this point, so those columns must appear before TANKA_FL in m_arrID
                        ' for the key to be complete.
                        intRtn = m_clsTokskTnk.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                        ' Return 0 means the key already exists and the record is fetched; -150
                        ' means no such record, so the line becomes an insert; any other value is
                        ' treated as an error.
                        If intRtn = 0 Then
                            m_existMyRec = True
                            intRtn = m_clsTokskTnk.GetOneTokskTnk(PO_Struct.TOKSK_CD, PO_Struct.HIN_CD, PO_Struct.TANKA_FL, PO_Struct, PO_ErrMsg)
                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                        ElseIf intRtn = -150 Then
                            m_existMyRec = False
                        Else
                            GoTo Exit_Function
                        End If
                    Case MyId.URI_TNK_NUKI
                        strItemName = "売上単価(税抜) (" & CStr(index + 1) & "列目) "
                        '-- Numeric Check
                        If Not IsNumeric(tmp) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        '-- Valid Range 0 ~ 999999999
                        If CDec(tmp) < 0 Or CDec(tmp) > 999999999D Then
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲　0～" & CStr(999999999D) & ")     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        PO_Struct.URI_TNK_NUKI = CDec(tmp)
                    Case MyId.URI_TNK_KOMI
                        strItemName = "売上単価(税込) (" & CStr(index + 1) & "列目) "
                        '-- Numeric Check
                        If Not IsNumeric(tmp) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        '-- Valid Range 0 ~ 999999999
                        If CDec(tmp) < 0 Or CDec(tmp) > 999999999D Then
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲　0～" & CStr(999999999D) & ")     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        PO_Struct.URI_TNK_KOMI = CDec(tmp)
                    Case MyId.KAKE_RATE
                        strItemName = "掛率 (" & CStr(index + 1) & "列目) "
                        '-- Numeric Check
                        If Not IsNumeric(tmp) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        '-- Valid Range 0 ~ 255
                        If CInt(tmp) < 0 Or CInt(tmp) > 255 Then
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲 0～255" & ")     値 = " & tmp
                            GoTo Exit_Function
                        End If
                        PO_Struct.KAKE_RATE = CInt(tmp)
                    ' Reached when m_arrID holds an ID outside TOKSK_CD through KAKE_RATE, such as
                    ' ListEnd.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(index))
                        GoTo Exit_Function
                End Select
            Next

            '-- Calculate Price Zeikomi
            If m_existIdNuki = True And m_existIdKomi = False And m_lstHin(itemHin).KAZEI_URICD = "A2" Then
                PO_Struct.URI_TNK_KOMI = FK01_RoundDecimal(CDec(PO_Struct.URI_TNK_NUKI * CDec(100 + m_zeiritA2) / 100), gKetaTANKA_SYOSU_DISP, m_lstToksk(itemToksk).KNG_HSU_FL)
            End If

            '-- Insert or Update
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            RtnVal = 0

Exit_Function:

        Catch ex As Exception
            Dim myStack As New StackTrace()
            Dim myFrame As StackFrame = myStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & myFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                myFrame.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Depends on m_existMyRec left by the CheckDataLine call for this same structure; calling it
    ''' without that call would reuse the previous line's decision.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M54_TokskTnk.gtypTokskTnk, ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255

        Try
            PO_ErrMsg = ""
            If Not m_existMyRec Then
                '-- データが存在しない場合、INSERT
                If m_clsTokskTnk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                Else
                    ' m_insCnt and m_updCnt are reset at the start of Import_TokskTnk, so after a
                    ' rollback they still count rows attempted in the failed transaction.
                    m_insCnt += 1
                End If
            Else
                '-- データが存在する場合、UPDATE
                If m_clsTokskTnk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                Else
                    m_updCnt += 1
                End If
            End If

            RtnVal = 0

Exit_Function:
        Catch ex As Exception
            Dim myStack As New StackTrace()
            Dim myFrame As StackFrame = myStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & myFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                myFrame.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Lists only the three numeric price columns; each item's Tag carries its MyId value so a
    ''' selection can be mapped back into m_arrID.
    ''' </summary>
    Public Function SetListTokskTnkItem(ByRef PO_ListView As System.Windows.Forms.ListView, ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo Exit_Function
            End If

            PO_ListView.Items.Clear()

            Dim itmItem As System.Windows.Forms.ListViewItem
            For eItem As Integer = MyId.TOKSK_CD To MyId.KAKE_RATE
                itmItem = New System.Windows.Forms.ListViewItem

                Select Case eItem
                    Case MyId.URI_TNK_NUKI
                        itmItem.Text = "売上単価(税抜)"
                        itmItem.ToolTipText &= vbNewLine & "数値を指定"
                        itmItem.ToolTipText &= vbNewLine & "0～" & CStr(999999999D)
                    Case MyId.URI_TNK_KOMI
                        itmItem.Text = "売上単価(税込)"
                        itmItem.ToolTipText &= vbNewLine & "数値を指定"
                        itmItem.ToolTipText &= vbNewLine & "0～" & CStr(999999999D)
                    Case MyId.KAKE_RATE
                        itmItem.Text = "掛率"
                        itmItem.ToolTipText &= vbNewLine & "数値を指定"
                    ' Customer code, product code and price class are never offered in the list,
                    ' so they are not added and no Tag is set for them.
                    Case MyId.TOKSK_CD, MyId.HIN_CD, MyId.TANKA_FL
                        GoTo NextLoop
                End Select

                itmItem.Tag = eItem
                PO_ListView.Items.Add(itmItem)
NextLoop:
            Next

            RtnVal = 0

Exit_Function:

        Catch ex As Exception
            Dim myStack As New StackTrace()
            Dim myFrame As StackFrame = myStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & myFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                myFrame.GetMethod.Name
        End Try

        Return RtnVal

    End Function

End Module
