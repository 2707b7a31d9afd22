' Imports an account master file, one text line per account, into the table behind CLS_M24_Koza,
' and builds the list of selectable import columns for the caller's ListView. Import_Koza reads
' the file and loads the master helper through GetMasterList_NeedAlways. It then opens one
' transaction and, for each line, calls CheckDataLine to parse and validate it, followed by Kousin
' to write it. CheckDataLine records in the module field m_existMyRec whether the account code
' already exists, and Kousin reads that flag to choose insert or update. The two calls must
' therefore stay paired per line and in that order. Any failure or cancel rolls the whole file
' back, so no partial import is committed.
Option Strict On
Imports System.Text

Module MDL_F01_Koza

    ''' <summary>
    ''' Column identifiers. Each value is matched against m_arrID to decide which column of a line
    ''' holds which field, and each is also stored as the ListView item Tag. Reordering the members
    ''' renumbers them. ListEnd is only the loop bound in SetListKozaItem.
    ''' </summary>
    Private Enum MyId As Integer
        KOZA_CD
        KOZA_NM
        BANK_CD
        SITEN_CD
        KOZA_SYU
        KOZA_NO
        BANK_KM
        SITEN_KM
        KANAMEIGI
        FB_IRAI_CD
        ITAKU_CD
        ITAKU_NM
        HIKI_FILE_NM
        YAYOI_HJO
        BUGYO_HJO
        DAIJIN_HJO
        SIYO_KBN
        ListEnd
    End Enum
    ''' <summary>
    ''' Helper created by GetMasterList_NeedAlways on gcnnMain. CheckDataLine and Kousin use it for
    ''' the lock, lookup, sub-code checks and insert/update, so it must be created before the line
    ''' loop starts.
    ''' </summary>
    Private m_clsKoza As CLS_M24_Koza

    ''' <summary>
    ''' Set by CheckDataLine while it handles the KOZA_CD column: True when FncLockMyRec found the
    ''' code, False otherwise. Kousin and the timestamp block at the end of CheckDataLine read it
    ''' for the same line.
    ''' </summary>
    Private m_existMyRec As Boolean

    Public Function Import_Koza(ByVal PI_FilePath As String,
                                ByVal PI_IdLineNo As Integer,
                                ByRef PO_ErrMsg As String) As Integer
        Const THIS_PROC_NM As String = "Import_Koza"

        Dim Ret As Integer = -255
        Dim TranBegin As Boolean = False

        Try

            PO_ErrMsg = ""

            ' Counters are reset here and incremented by Kousin, so they describe only this run.
            m_insCnt = 0
            m_updCnt = 0

            If PI_FilePath = "" Then
                PO_ErrMsg = "口座マスタインポートのファイルパスが指定されていません"
                GoTo PROC_EXIT
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            Dim ArrLine() As String
            ' m_txtCharactorCode 0 reads the file as code page 932 (Shift_JIS); any other value
            ' reads it as UTF-8 (65001).
            If m_txtCharactorCode = 0 Then
                ArrLine = IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(932))
            Else
                ArrLine = IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(65001))
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' Cancel is polled after the file read, before anything touches the database.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            'マスタリストを取得
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then GoTo PROC_EXIT
            If GetOtherMaster(PO_ErrMsg) <> 0 Then GoTo PROC_EXIT

            m_frmSyori.SetBarValue(ArrLine.Length, 0, 0)


            ' All lines share this one transaction. TranBegin records that it is open so the
            ' Finally block knows whether to roll back.
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If
            TranBegin = True

            '=== 前処理 終わり =================================================================================

            For ii As Integer = PI_IdLineNo To ArrLine.Length - 1

                Dim typKoza As CLS_M24_Koza.gtypKoza = Nothing

                ' ii is zero-based, so ii + 1 is the line number shown to the user in every error
                ' message.
                If CheckDataLine(ii + 1, ArrLine(ii), typKoza, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(ii + 1) & "行目" & vbCrLf & PO_ErrMsg
                    GoTo PROC_EXIT
                End If


                'データ更新
                If Kousin(typKoza, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(ii + 1) & "行目" & vbCrLf & PO_ErrMsg
                    GoTo PROC_EXIT
                End If


                m_frmSyori.CountUp(3)
                Application.DoEvents()
                ' Cancelling mid-file jumps out with Ret still -255. The Finally block runs even
                ' on this GoTo and rolls back every line written so far.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next ii

            '処理が成功したらコミット
            gcnnMain.Commit()
            TranBegin = False

            Ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this module's
            ' type name and the method name.
            Dim perr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & perr.GetMethod.ReflectedType.ToString & vbCrLf & perr.GetMethod.Name

        Finally
            ' Rolls back on every non-zero exit taken after BeginTrans, whether from a line error,
            ' a cancel or an exception.
            If Ret <> 0 And TranBegin = True Then
                gcnnMain.RollBack()
                TranBegin = False
            End If
        End Try

PROC_EXIT:

        Return Ret

    End Function

    ''' <summary>
    ''' Creates m_clsKoza on gcnnMain and advances the progress bar by one step. Returns 0, or -255
    ''' on cancel or exception.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer = -255
        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(1, 0, 0)

            '口座マスタ読込
            m_clsKoza = New CLS_M24_Koza(gcnnMain)

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            Ret = 0

        Catch ex As Exception
            Dim perr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & perr.GetMethod.ReflectedType.ToString & vbCrLf & perr.GetMethod.Name

        End Try

PROC_EXIT:

        Return Ret

    End Function


    ''' <summary>
    ''' Currently only clears PO_ErrMsg and returns 0. Import_Koza still checks its result, so any
    ''' later master loads placed here would stop the import on failure.
    ''' </summary>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        Const THIS_PROC_NM As String = "GetOtherMaster"

        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            Ret = 0

        Catch ex As Exception
            Dim perr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & perr.GetMethod.ReflectedType.ToString & vbCrLf & perr.GetMethod.Name

        End Try

        Return Ret

    End Function


    ''' <summary>
    ''' Parses one line into PO_Struct and validates each mapped column. PI_LineNo is the 1-based
    ''' line used only in the confirmation dialogs. Returns 0 when valid, -255 on a validation error
    ''' or exception, and -100 when the user declines a duplicate sub-code. The -100 case leaves
    ''' PO_ErrMsg empty.
    ''' </summary>
    Private Function CheckDataLine(ByVal PI_LineNo As Integer,
                                   ByVal PI_Line As String,
                                   ByRef PO_Struct As CLS_M24_Koza.gtypKoza,
                                   ByRef PO_ErrMsg As String) As Integer

        Dim Result As Integer
        Dim Ret As Integer = -255

        ' Used only to count Shift_JIS bytes. A string whose byte count equals its character count
        ' holds single-byte characters only.
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")

        Try

            PO_ErrMsg = ""

            ' Resets the struct for each line so values from the previous line cannot carry over.
            ' NM then gets a placeholder that stays when no KOZA_NM column is mapped.
            PO_Struct.Initialize()

            PO_Struct.NM = "(名称なし)"


            '行を分解
            Dim arrItem() As String = Nothing
            ' m_txtSeparator 0 means tab-separated; anything else means comma-separated. Only as
            ' many items as m_arrID has entries are read, so extra trailing items are ignored.
            If m_txtSeparator = 0 Then
                arrItem = PI_Line.Split(ControlChars.Tab)
            Else
                arrItem = PI_Line.Split(","c)
            End If
            If arrItem.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo PROC_EXIT
            End If

            'データチェック
            Dim msgIF As String
            For ii As Integer = 0 To m_arrID.Count - 1

                arrItem(ii) = arrItem(ii).Trim

                Dim Dat As String = arrItem(ii).Trim
                If Dat <> "" Then
                    ' Strips one leading and one trailing double quote. For example, "AB12" in
                    ' quotes becomes AB12. A lone quote becomes empty after the first strip, and
                    ' the Dat <> "" guard stops the second Substring from running on an empty
                    ' string.
                    If Dat.Substring(0, 1) = """" Then
                        Dat = Dat.Substring(1)
                    End If
                    If Dat <> "" AndAlso Dat.Substring(Dat.Length - 1, 1) = """" Then
                        Dat = Dat.Substring(0, Dat.Length - 1)
                    End If
                End If

                Select Case m_arrID(ii)

                    Case MyId.KOZA_CD
                        msgIF = "口座コード (" & CStr(ii + 1) & "列目) "
                        If Dat = "" Then
                            PO_ErrMsg = msgIF & "が指定されていません"
                            GoTo PROC_EXIT
                        End If
                        ' Example: "A1" is 2 characters and 2 bytes and passes. A code containing
                        ' a full-width character counts 2 bytes for that one character and is
                        ' rejected.
                        If enc.GetByteCount(Dat) <> Dat.Length Then
                            PO_ErrMsg = msgIF & "に全角文字が入っています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If
                        If Dat.IndexOf("'") >= 0 Then
                            PO_ErrMsg = msgIF & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If
                        If Com06_IsCdVal(Dat) = False Then
                            PO_ErrMsg = msgIF & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If
                        ' Because of the byte check above, this length limit of 7 is also a limit
                        ' of 7 bytes.
                        If Dat.Length > 7 Then
                            PO_ErrMsg = msgIF & "が" & CStr(7) & "ﾊﾞｲﾄを超えています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        ' PO_Struct.CD is only set here. Sub-code checks in columns placed earlier
                        ' in m_arrID would see it still empty.
                        PO_Struct.CD = Dat

                        m_existMyRec = False
                        ' Result 0 means the record exists and is now locked, and GetOneKoza is
                        ' then given PO_Struct for that code. -150 is treated as "no such record",
                        ' so the line becomes an insert. Any other result stops the line with the
                        ' helper's message.
                        Result = m_clsKoza.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        If Result = 0 Then
                            m_existMyRec = True
                            ' Fields from columns that come after KOZA_CD in m_arrID are assigned
                            ' after this call, so the file values win for those columns.
                            Result = m_clsKoza.GetOneKoza(PO_Struct.CD, PO_Struct, PO_ErrMsg)
                            If Result < 0 Then
                                GoTo PROC_EXIT
                            End If

                        ElseIf Result = -150 Then
                            m_existMyRec = False

                        Else
                            GoTo PROC_EXIT

                        End If

                    Case MyId.KOZA_NM
                        ' Trimmed through Com06_StrCut to 30, the same figure the list tooltip
                        ' gives in bytes. The name is not validated, and an empty value is stored
                        ' as-is.
                        Dat = Com06_StrCut(Dat, 30, "L", False)
                        PO_Struct.NM = Dat

                    Case MyId.BANK_CD
                        msgIF = "銀行ｺｰﾄﾞ (" & CStr(ii + 1) & "列目) "
                        ' An empty value is allowed. Otherwise it must be numeric and exactly 4
                        ' characters long, so "12" fails the length check below.
                        If Dat.Length > 0 Then
                            If IsNumeric(Dat) = False Then
                                PO_ErrMsg = msgIF & "に数字以外の値が入っています。　　 値 = " & Dat
                                GoTo PROC_EXIT
                            End If
                        End If
                        If Dat.Length <> 0 AndAlso Dat.Length <> 4 Then
                            PO_ErrMsg = msgIF & "が" & CStr(4) & "ﾊﾞｲﾄではありません     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.BANK_CD = Dat

                    Case MyId.SITEN_CD
                        msgIF = "支店ｺｰﾄﾞ (" & CStr(ii + 1) & "列目) "
                        ' Same rule as BANK_CD, but the length must be exactly 3.
                        If Dat.Length > 0 Then
                            If IsNumeric(Dat) = False Then
                                PO_ErrMsg = msgIF & "に数字以外の値が入っています。　　 値 = " & Dat
                                GoTo PROC_EXIT
                            End If
                        End If
                        If Dat.Length <> 0 AndAlso
                           Dat.Length <> 3 Then
                            PO_ErrMsg = msgIF & "が" & CStr(3) & "ﾊﾞｲﾄではありません     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.SITEN_CD = Dat

                    Case MyId.KOZA_SYU
                        ' The value must equal the enum's numeric text exactly. An empty value is
                        ' rejected, so this column is mandatory whenever it is mapped. CType then
                        ' converts that text to the enum.
                        If (Dat <> CStr(genmKozaSyu.Futu) And
                            Dat <> CStr(genmKozaSyu.Toza)) Then
                            PO_ErrMsg = "口座種別 (" & CStr(ii + 1) & "列目) に " & CStr(genmKozaSyu.Futu) & "," & CStr(genmKozaSyu.Toza) & " 以外の値が指定されています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.KOZA_SYU = CType(Dat, genmKozaSyu)

                    Case MyId.KOZA_NO
                        msgIF = "口座番号 (" & CStr(ii + 1) & "列目) "
                        ' An empty value is allowed. Otherwise it must be numeric and at most 7
                        ' characters long, so unlike BANK_CD, shorter numbers pass.
                        If Dat.Length > 0 Then
                            If IsNumeric(Dat) = False Then
                                PO_ErrMsg = msgIF & "に数字以外の値が入っています。　　 値 = " & Dat
                                GoTo PROC_EXIT
                            End If
                        End If
                        If Dat.Length <> 0 AndAlso
                           Dat.Length > 7 Then
                            PO_ErrMsg = msgIF & "が" & CStr(7) & "ﾊﾞｲﾄを超えています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.KOZA_NO = Dat

                    Case MyId.BANK_KM
                        ' Non-empty values must pass Com06_IsZenginString before being cut to 15.
                        ' Empty values skip both steps. The same pattern follows for SITEN_KM
                        ' (15), KANAMEIGI (20) and ITAKU_NM (40).
                        If Dat <> "" Then
                            If Com06_IsZenginString(Dat) = False Then
                                PO_ErrMsg = "銀行カナ名 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & Dat
                                GoTo PROC_EXIT
                            End If

                            Dat = Com06_StrCut(Dat, 15, "L", False)
                        End If
                        PO_Struct.BANK_KM = Dat

                    Case MyId.SITEN_KM
                        If Dat <> "" Then
                            If Com06_IsZenginString(Dat) = False Then
                                PO_ErrMsg = "支店カナ名 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & Dat
                                GoTo PROC_EXIT
                            End If

                            Dat = Com06_StrCut(Dat, 15, "L", False)
                        End If
                        PO_Struct.SITEN_KM = Dat

                    Case MyId.KANAMEIGI
                        If Dat <> "" Then
                            If Com06_IsZenginString(Dat) = False Then
                                PO_ErrMsg = "口座カナ名義 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & Dat
                                GoTo PROC_EXIT
                            End If

                            Dat = Com06_StrCut(Dat, 20, "L", False)
                        End If
                        PO_Struct.KANAMEIGI = Dat


                    Case MyId.FB_IRAI_CD
                        msgIF = "振込依頼人ｺｰﾄﾞ (" & CStr(ii + 1) & "列目) "
                        ' An empty value is allowed. Otherwise it must be numeric and at most 10
                        ' characters long. A non-empty value later triggers the bank-detail
                        ' requirement after the loop.
                        If Dat.Length > 0 Then
                            If IsNumeric(Dat) = False Then
                                PO_ErrMsg = msgIF & "に数字以外の値が入っています。　　 値 = " & Dat
                                GoTo PROC_EXIT
                            End If
                        End If
                        If Dat.Length <> 0 AndAlso
                           Dat.Length > 10 Then
                            PO_ErrMsg = msgIF & "が" & CStr(10) & "ﾊﾞｲﾄを超えています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.FB_IRAI_CD = Dat

                    Case MyId.ITAKU_CD
                        msgIF = "委託者ｺｰﾄﾞ (" & CStr(ii + 1) & "列目) "
                        If Dat.Length > 0 Then
                            If IsNumeric(Dat) = False Then
                                PO_ErrMsg = msgIF & "に数字以外の値が入っています。　　 値 = " & Dat
                                GoTo PROC_EXIT
                            End If
                        End If
                        If Dat.Length <> 0 AndAlso
                           Dat.Length > 10 Then
                            PO_ErrMsg = msgIF & "が" & CStr(10) & "ﾊﾞｲﾄを超えています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.ITAKU_CD = Dat

                    Case MyId.ITAKU_NM
                        msgIF = "委託者名 (" & CStr(ii + 1) & "列目) "
                        If Dat <> "" Then
                            If Com06_IsZenginString(Dat) = False Then
                                PO_ErrMsg = msgIF & " に全銀フォーマットで使用できない値が指定されています     値 = " & Dat
                                GoTo PROC_EXIT
                            End If

                            Dat = Com06_StrCut(Dat, 40, "L", False)
                        End If
                        PO_Struct.ITAKU_NM = Dat

                    Case MyId.HIKI_FILE_NM
                        msgIF = "振替依頼ファイル名 (" & CStr(ii + 1) & "列目) "
                        ' Only cut to 20. No character check is applied, and msgIF is set but not
                        ' used in this branch.
                        Dat = Com06_StrCut(Dat, 20, "L", False)
                        PO_Struct.HIKI_FILE_NM = Dat

                    Case MyId.YAYOI_HJO
                        Dat = Com06_StrCut(Dat, 24, "L", False)

                        Dim KozaCd As String = ""
                        ' The duplicate check runs only when gunyKAIKEI_SOFT is Yayoi and a value
                        ' was given. The value is always stored, so it is kept even under other
                        ' settings.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi And Dat <> "" Then

                            Result = m_clsKoza.FncCheckYayoiHjo(PO_Struct.CD, Dat, KozaCd, PO_ErrMsg)
                            ' -100 means another account, returned in KozaCd, already uses this
                            ' value. Answering No ends the line with Ret -100 and an empty
                            ' message. Answering Yes stores the value anyway. Any other negative
                            ' result is an error.
                            If Result = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf &
                                                   "弥生補助「" & Dat & "」は他の口座「" & KozaCd & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                                   "続行する場合は「はい」をクリックしてください",
                                                   "マスタインポート",
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    Ret = -100
                                    GoTo PROC_EXIT
                                End If

                            ElseIf Result < 0 Then
                                GoTo PROC_EXIT

                            End If
                        End If

                        PO_Struct.YAYOI_HJO = Dat

                    Case MyId.BUGYO_HJO
                        Dat = Com06_StrCut(Dat, 4, "L", False)

                        Dim KozaCd As String = ""
                        ' Same flow as YAYOI_HJO, cut to 4 and checked only when gunyKAIKEI_SOFT
                        ' is Bugyo_i.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i And Dat <> "" Then

                            Result = m_clsKoza.FncCheckBugyoHjo(PO_Struct.CD, Dat, KozaCd, PO_ErrMsg)

                            If Result = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf &
                                                   "奉行補助「" & Dat & "」は他の口座「" & KozaCd & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                                   "続行する場合は「はい」をクリックしてください",
                                                   "マスタインポート",
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    Ret = -100
                                    GoTo PROC_EXIT
                                End If

                            ElseIf Result < 0 Then
                                GoTo PROC_EXIT

                            End If
                        End If

                        PO_Struct.BUGYO_HJO = Dat


                    Case MyId.DAIJIN_HJO
                        Dat = Com06_StrCut(Dat, 4, "L", False)

                        Dim KozaCd As String = ""
                        ' Same flow as YAYOI_HJO, cut to 4 and checked only when gunyKAIKEI_SOFT
                        ' is Daijin.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin And Dat <> "" Then

                            Result = m_clsKoza.FncCheckDaijinHjo(PO_Struct.CD, Dat, KozaCd, PO_ErrMsg)

                            If Result = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf &
                                                   "大臣補助「" & Dat & "」は他の口座「" & KozaCd & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                                   "続行する場合は「はい」をクリックしてください",
                                                   "マスタインポート",
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    Ret = -100
                                    GoTo PROC_EXIT
                                End If

                            ElseIf Result < 0 Then
                                GoTo PROC_EXIT

                            End If
                        End If

                        PO_Struct.DAIJIN_HJO = Dat


                    Case MyId.SIYO_KBN
                        ' Exact match against the numeric text of SiyoOff or SiyoOn. An empty
                        ' value is rejected.
                        If (Dat <> CStr(genmSiyoKbn.SiyoOff) And
                            Dat <> CStr(genmSiyoKbn.SiyoOn)) Then
                            PO_ErrMsg = "使用区分 (" & CStr(ii + 1) & "列目) に " & CStr(genmSiyoKbn.SiyoOff) & "," & CStr(genmSiyoKbn.SiyoOn) & " 以外の値が指定されています     値 = " & Dat
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.SIYO_KBN = CType(Dat, genmSiyoKbn)


                    Case Else
                        ' Reached when m_arrID holds an id not handled above. This includes
                        ' KOZA_CD's sibling ListEnd or any unknown number.
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(ii))
                        GoTo PROC_EXIT

                End Select

            Next ii

            '振込依頼人に銀行情報が必要
            If PO_Struct.FB_IRAI_CD.Trim <> "" Then
                If PO_Struct.BANK_CD.Trim = "" OrElse
                   PO_Struct.BANK_KM.Trim = "" OrElse
                   PO_Struct.SITEN_CD.Trim = "" OrElse
                   PO_Struct.SITEN_KM.Trim = "" OrElse
                   PO_Struct.KOZA_NO.Trim = "" OrElse
                   PO_Struct.KANAMEIGI.Trim = "" OrElse
                   PO_Struct.SITEN_CD.Trim = "" Then
                    PO_ErrMsg = "振込依頼人ｺｰﾄﾞが設定されている場合、口座情報（銀行コード、カナ名義など）全ての設定が必要です"
                    GoTo PROC_EXIT
                End If
            End If
            '委託者情報は振込依頼人銀行情報必須
            If PO_Struct.ITAKU_CD.Trim <> "" OrElse
               PO_Struct.ITAKU_NM.Trim <> "" OrElse
               PO_Struct.HIKI_FILE_NM.Trim <> "" Then
                If PO_Struct.BANK_CD.Trim = "" OrElse
                   PO_Struct.BANK_KM.Trim = "" OrElse
                   PO_Struct.SITEN_CD.Trim = "" OrElse
                   PO_Struct.SITEN_KM.Trim = "" OrElse
                   PO_Struct.KOZA_NO.Trim = "" OrElse
                   PO_Struct.KANAMEIGI.Trim = "" OrElse
                   PO_Struct.ITAKU_CD.Trim = "" OrElse
                   PO_Struct.ITAKU_NM.Trim = "" OrElse
                   PO_Struct.HIKI_FILE_NM.Trim = "" Then
                    PO_ErrMsg = "委託者ｺｰﾄﾞ、委託者名、振替依頼ファイル名がが設定されている場合、口座情報（銀行コード、カナ名義など）および委託者ｺｰﾄﾞ、委託者名、振替依頼ファイル名全ての設定が必要です"
                    GoTo PROC_EXIT
                End If
            End If

            ' Existing records get only the maintenance time and operator refreshed. New records
            ' also get TRK_YMD, so the registration time is set only on insert.
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            Ret = 0

        Catch ex As Exception
            Dim perr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & perr.GetMethod.ReflectedType.ToString & vbCrLf & perr.GetMethod.Name

        End Try

PROC_EXIT:
        Return Ret

    End Function

    ''' <summary>
    ''' Inserts when the preceding CheckDataLine set m_existMyRec to False, and updates otherwise.
    ''' The matching counter is bumped only after a non-negative helper result. Returns 0, or -255
    ''' with the helper's message.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M24_Koza.gtypKoza,
                            ByRef PO_ErrMsg As String) As Integer
        Const THIS_PROC_NM As String = "Kousin"

        Dim Ret As Integer = -255

        Try

            PO_ErrMsg = ""


            'Insert or Update
            If m_existMyRec = False Then
                'Insert セットされた主キーのレコードが存在しない場合

                If m_clsKoza.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then GoTo PROC_EXIT
                ' These counters stay readable after the import, but they are not rolled back with
                ' the transaction.
                m_insCnt += 1

            Else
                'update
                If m_clsKoza.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then GoTo PROC_EXIT
                m_updCnt += 1

            End If


            Ret = 0

        Catch ex As Exception
            Dim perr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & perr.GetMethod.ReflectedType.ToString & vbCrLf & perr.GetMethod.Name

        End Try

PROC_EXIT:
        Return Ret

    End Function

    ''' <summary>
    ''' Fills PO_ListView with one item per importable column. Each item's Tag holds its MyId value.
    ''' Tooltips give the length limits CheckDataLine enforces. Returns 0, or -255 when the ListView
    ''' is Nothing or an exception occurs.
    ''' </summary>
    Public Function SetListKozaItem(ByRef PO_ListView As ListView,
                                    ByRef PO_ErrMsg As String) As Integer
        Const THIS_PROC_NM As String = "SetListKozaItem"

        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo PROC_EXIT
            End If

            ' Cleared first so that repeated calls, for example after option changes, do not
            ' duplicate items.
            PO_ListView.Items.Clear()

            Dim lvi As ListViewItem
            ' KOZA_CD is never listed through Continue For, so it is not offered as a selectable
            ' item here.
            For ii As Integer = 0 To MyId.ListEnd - 1
                lvi = New ListViewItem

                Select Case ii
                    Case MyId.KOZA_CD
                        Continue For

                    Case MyId.KOZA_NM
                        lvi.Text = "口座名"
                        lvi.ToolTipText = vbCrLf & CStr(30) & " ﾊﾞｲﾄまで"
                    Case MyId.BANK_CD
                        lvi.Text = "銀行ｺｰﾄﾞ"
                        lvi.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄ。数字のみ"
                    Case MyId.SITEN_CD
                        lvi.Text = "支店ｺｰﾄﾞ"
                        lvi.ToolTipText &= vbCrLf & CStr(3) & " ﾊﾞｲﾄ。数字のみ"
                    Case MyId.KOZA_SYU
                        lvi.Text = "口座種別"
                        lvi.ToolTipText &= vbCrLf & "数字を指定"
                        lvi.ToolTipText &= vbCrLf & "1 : 普通　2 : 当座"
                    Case MyId.KOZA_NO
                        lvi.Text = "口座番号"
                        lvi.ToolTipText &= vbCrLf & CStr(7) & " ﾊﾞｲﾄまで。数字のみ"
                    Case MyId.BANK_KM
                        lvi.Text = "銀行カナ名"
                        lvi.ToolTipText &= vbCrLf & CStr(15) & " ﾊﾞｲﾄまで。半角カナ"
                    Case MyId.SITEN_KM
                        lvi.Text = "支店カナ名"
                        lvi.ToolTipText &= vbCrLf & CStr(15) & " ﾊﾞｲﾄまで。半角カナ"
                    Case MyId.KANAMEIGI
                        lvi.Text = "口座カナ名義"
                        lvi.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで。半角カナ"
                    Case MyId.FB_IRAI_CD
                        ' The option-dependent columns are offered only when the matching global
                        ' option is on. CheckDataLine itself does not check these options.
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lvi.Text = "振込依頼人ｺｰﾄﾞ"
                        lvi.ToolTipText &= vbCrLf & CStr(10) & " ﾊﾞｲﾄまで。数字のみ"
                    Case MyId.ITAKU_CD
                        If gunyFB_HIKI_NYUKIN_OPTION <> genmSiyoKbn.SiyoOn Then Continue For
                        lvi.Text = "委託者ｺｰﾄﾞ"
                        lvi.ToolTipText &= vbCrLf & CStr(10) & " ﾊﾞｲﾄまで。数字のみ"
                    Case MyId.ITAKU_NM
                        If gunyFB_HIKI_NYUKIN_OPTION <> genmSiyoKbn.SiyoOn Then Continue For
                        lvi.Text = "委託者名"
                        lvi.ToolTipText &= vbCrLf & CStr(40) & " ﾊﾞｲﾄまで。半角カナ"
                    Case MyId.HIKI_FILE_NM
                        If gunyFB_HIKI_NYUKIN_OPTION <> genmSiyoKbn.SiyoOn Then Continue For
                        lvi.Text = "振込依頼ファイル名"
                        lvi.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"
                    Case MyId.YAYOI_HJO
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Yayoi Then Continue For
                        lvi.Text = "弥生補助"
                        lvi.ToolTipText &= vbCrLf & CStr(24) & " ﾊﾞｲﾄまで"
                    Case MyId.BUGYO_HJO
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Bugyo_i Then Continue For
                        lvi.Text = "奉行補助"
                        lvi.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"
                    Case MyId.DAIJIN_HJO
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Daijin Then Continue For
                        lvi.Text = "大臣補助"
                        lvi.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"
                    Case MyId.SIYO_KBN
                        lvi.Text = "使用区分"
                        lvi.ToolTipText &= vbCrLf & "数字を指定"
                        lvi.ToolTipText &= vbCrLf & "0:使用しない　1:使用する"
                End Select
                ' The Tag is the integer MyId value and is compared against MyId in CheckDataLine.
                ' Items whose Text is blank are not added.
                lvi.Tag = ii
                If lvi.Text.Trim <> "" Then
                    PO_ListView.Items.Add(lvi)
                End If

            Next ii


            Ret = 0

        Catch ex As Exception
            Dim perr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & perr.GetMethod.ReflectedType.ToString & vbCrLf & perr.GetMethod.Name

        End Try

PROC_EXIT:

        Return Ret

    End Function

End Module
