''' <summary>
''' Imports a tab- or comma-separated text file of per-supplier item unit prices: each data line is
''' checked against supplier and item master lists loaded up front, then inserted or updated as one
''' record, all inside a single database transaction. Import_SirskTnk reads every line, calls
''' GetMasterList_NeedAlways to fill the module fields with the masters and the Q2 tax rate, then
''' for each line calls CheckDataLine to build a structure and Kousin to write it. CheckDataLine
''' sets m_existMyRec and Kousin reads it to choose insert or update, so the two must run in that
''' order for each line. The meaning of each column comes from the header IDs in m_arrID. Any
''' failing line or a cancel through m_frmSyori ends the run, and the transaction is then rolled
''' back. SetListSirskTnkItem fills a ListView with the price columns a user can pick.
''' </summary>
Module MDL_F01_SirskTnk

    ''' <summary>
    ''' Column IDs compared with the entries of m_arrID. ListEnd is the count of real IDs and bounds
    ''' the loop in SetListSirskTnkItem. OUTHIN_CD has no case in CheckDataLine, so a header naming
    ''' it ends in the Case Else error.
    ''' </summary>
    Private Enum MyId
        SIRSK_CD = 0            '仕入先コード
        HIN_CD = 1              '商品コード
        GTANKA_FL = 2           '原単価区分
        SIR_TNK_NUKI = 3        '仕入単価(税抜)
        SIR_TNK_KOMI = 4        '仕入単価(税込)
        OUTHIN_CD = 5           '売上商品コード
        ListEnd = 6
    End Enum

    ''' <summary>
    ''' Q2 tax rate in percent, read once per import for today's date and used only to derive the
    ''' tax-included price.
    ''' </summary>
    Private m_zeiritQ2 As Integer

    ''' <summary>
    ''' Whether the record for the current line's supplier, item and class already exists. It is
    ''' assigned only while the 原単価区分 column is processed, and Kousin reads it right after
    ''' CheckDataLine.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' Whether the header lists the tax-excluded or the tax-included price column. Both are worked
    ''' out once per import, before any line is read.
    ''' </summary>
    Private m_existIdNuki As Boolean
    Private m_existIdKomi As Boolean

    ''' <summary>
    ''' Master access objects, created in GetMasterList_NeedAlways on the shared connection
    ''' gcnnMain.
    ''' </summary>
    Private m_clsSirskTnk As CLS_M55_SirskTnk = Nothing
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing
    Private m_clsHin As CLS_M52_Hin = Nothing
    Private m_clsKazei As CLS_M01_Kazei = Nothing
    ''' <summary>
    ''' Filled once per import and searched linearly by trimmed code for every data line.
    ''' </summary>
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)()
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)()

    ''' <summary>
    ''' 仕入先別商品単価マスタインポート処理
    ''' </summary>
    ''' <param name="PI_FilePath">ファイルパス</param>
    ''' <param name="PI_IdLineNo">項目ID行の行番号</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラー時にセットされます)</param>
    ''' <returns>0:処理成功、それ以外失敗</returns>
    Public Function Import_SirskTnk(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step succeeds, so each Exit Try leaves a nonzero result that
        ' triggers the rollback in Finally.
        Dim FRtn As Integer = -255
        Dim fInTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Counters reset on each run and incremented by Kousin, one per inserted or updated
            ' record.
            m_insCnt = 0
            m_updCnt = 0

            If PI_FilePath = "" Then
                PO_ErrMsg = "仕入先別商品単価マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            'ファイルから全行読み込み
            Dim PW_strLineArr As String()
            ' A value of 0 reads the file as code page 932 (Shift_JIS). Any other value reads it
            ' as 65001 (UTF-8).
            If m_txtCharactorCode = 0 Then
                PW_strLineArr = IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                PW_strLineArr = IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'マスタデータの取得( 既存分 )
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then Exit Try

            ' The header IDs are scanned once here so CheckDataLine can decide, for every line,
            ' whether to derive the tax-included price.
            m_existIdNuki = False
            m_existIdKomi = False
            For ii As Integer = 0 To m_arrID.Count - 1
                If m_arrID(ii) = MyId.SIR_TNK_NUKI Then
                    m_existIdNuki = True
                End If
                If m_arrID(ii) = MyId.SIR_TNK_KOMI Then
                    m_existIdKomi = True
                End If
            Next

            ' The bar is resized to the total line count, header lines included, before the
            ' per-line progress steps.
            m_frmSyori.SetBarValue(PW_strLineArr.Length, 0, 0)

            ' A nonzero return means the transaction did not start. fInTrans is set only after
            ' success, so Finally never rolls back a transaction that was never opened.
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            fInTrans = True

            ' Data starts at index PI_IdLineNo. If the header is given as a one-based line number,
            ' that index is the line right after it. Error messages add one to report one-based
            ' line numbers, e.g. index 1 shows as 2行目.
            For ii As Integer = PI_IdLineNo To PW_strLineArr.Length - 1

                Dim PW_struct As New CLS_M55_SirskTnk.gtypSirskTnk
                ' Any bad line aborts the whole import. Nothing is committed, so rows already
                ' written by earlier lines are rolled back as well.
                If CheckDataLine(PW_strLineArr(ii), PW_struct, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = (ii + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                If Kousin(PW_struct, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = (ii + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            ' The commit happens only after every line has passed both the check and the write.
            gcnnMain.Commit()
            fInTrans = False

            FRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this method
            ' rather than the place the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Rolls back on any failure while the transaction is open, including cancellation, a
            ' bad line and an exception.
            If FRtn <> 0 And fInTrans = True Then
                gcnnMain.RollBack()
                fInTrans = False
            End If
        End Try

        Import_SirskTnk = FRtn

    End Function

    ''' <summary>
    ''' 常に必ず取得/チェックするマスタ情報を取得する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラー時にセットされます)</param>
    ''' <returns>0:正常、それ以外異常</returns>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        Dim FRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Four progress steps, one for each CountUp(1) below.
            m_frmSyori.SetBarValue(4, 0, 0)

            m_clsSirskTnk = New CLS_M55_SirskTnk(gcnnMain)
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '仕入先マスタ取得
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            ' Only a negative return is treated as failure.
            If m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品マスタ取得
            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsKazei = New CLS_M01_Kazei(gcnnMain)
            m_zeiritQ2 = 0
            ' The rate is looked up for the current local date, formatted yyyyMMdd with the
            ' invariant culture so the date string does not depend on locale. Any nonzero return
            ' fails.
            If m_clsKazei.GetZeirit("Q2", Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), m_zeiritQ2, PO_ErrMsg) <> 0 Then Exit Try
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            FRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        GetMasterList_NeedAlways = FRtn

    End Function

    ''' <summary>
    ''' 仕入先別商品単価マスタ１行のチェックと編集
    ''' </summary>
    ''' <param name="PI_Line">1行のデータ</param>
    ''' <param name="PO_Struct">チェックし編集した値を設定する構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラー時にセットされます)</param>
    ''' <returns>0:正常、それ以外異常</returns>
    Public Function CheckDataLine(ByVal PI_Line As String, _
                                          ByRef PO_Struct As CLS_M55_SirskTnk.gtypSirskTnk, _
                                          ByRef PO_ErrMsg As String) As Integer
        ' Positions of the matched supplier and item in the master lists. They are set while the
        ' code columns are read and used after the loop for the rounding mode and the tax class.
        Dim sziW_sirskIdx As Integer
        Dim sziW_hinIdx As Integer
        Dim intW_rtn As Integer
        Dim FRtn As Integer = -255

        Dim sr As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            ' Cleared on every call so values from the previous line cannot carry over into this
            ' one.
            PO_Struct.Initialize()

            Dim strW_parts As String() = Nothing
            ' A value of 0 splits on tab, any other value on comma. The line is split plainly, so
            ' each field is simply the text between separators.
            If m_txtSeparator = 0 Then
                strW_parts = PI_Line.Split(vbTab)
            Else
                strW_parts = PI_Line.Split(",")
            End If
            ' Extra fields past the header count are ignored. Fewer fields than header IDs reject
            ' the line.
            If strW_parts.Length < m_arrID.Count Then
                PO_ErrMsg = "項目ID行で指定している項目数よりデータ行の項目数が少ないです"
                Exit Try
            Else
                Dim strW_errHead As String
                Dim blnW_existMst As Boolean

                For i As Integer = 0 To m_arrID.Count - 1
                    strW_parts(i) = strW_parts(i).Trim
                    Dim strW_value As String = strW_parts(i).Trim
                    If strW_value <> "" Then
                        ' One leading and one trailing double quote are removed, e.g. "A01" in
                        ' quotes becomes A01. A lone quote becomes empty after the first removal,
                        ' which is why the second test checks for empty again.
                        If strW_value.Substring(0, 1) = """" Then
                            strW_value = strW_value.Substring(1)
                        End If
                        If strW_value <> "" AndAlso strW_value.Substring(strW_value.Length - 1, 1) = """" Then
                            strW_value = strW_value.Substring(0, strW_value.Length - 1)
                        End If
                    End If
                    ' m_arrID(i) gives the meaning of column i, so columns may appear in any order
                    ' the header sets.
                    Select Case m_arrID.Item(i)
                        Case MyId.SIRSK_CD      '仕入先コード
                            strW_errHead = "仕入先コード  (" & (i + 1).ToString & "列目)  "
                            If strW_value = "" Then
                                PO_ErrMsg = strW_errHead & "が指定されていません"
                                Exit Try
                            End If
                            blnW_existMst = False
                            For j As Integer = 0 To m_lstSirsk.Count - 1
                                ' Compared against the trimmed master code; the first match wins.
                                If m_lstSirsk.Item(j).CD.Trim = strW_value Then
                                    sziW_sirskIdx = j
                                    blnW_existMst = True
                                    Exit For
                                End If
                            Next
                            If blnW_existMst = False Then
                                PO_ErrMsg = strW_errHead & "に未登録のコードが指定されています     値 = " & strW_value
                                Exit Try
                            End If
                            PO_Struct.SIRSK_CD = strW_value
                        Case MyId.HIN_CD        '商品コード
                            strW_errHead = "商品コード  (" & (i + 1).ToString & "列目)  "
                            If strW_value = "" Then
                                PO_ErrMsg = strW_errHead & "が指定されていません"
                                Exit Try
                            End If
                            blnW_existMst = False
                            For j As Integer = 0 To m_lstHin.Count - 1
                                If m_lstHin.Item(j).CD.Trim = strW_value Then
                                    sziW_hinIdx = j
                                    blnW_existMst = True
                                    Exit For
                                End If
                            Next
                            If blnW_existMst = False Then
                                PO_ErrMsg = strW_errHead & "に未登録のコードが指定されています     値 = " & strW_value
                                Exit Try
                            End If
                            PO_Struct.HIN_CD = strW_value
                        Case MyId.GTANKA_FL     '原単価区分
                            ' Only an uppercase P or K is accepted.
                            If strW_value <> "P" And strW_value <> "K" Then
                                PO_ErrMsg = "原単価区分  (" & (i + 1).ToString & "列目)  に P, K 以外の値が指定されています     値 = " & strW_value
                                Exit Try
                            End If
                            PO_Struct.GTANKA_FL = strW_value
                            'マイレコードの存在チェック（あれば取得)
                            m_existMyRec = False
                            intW_rtn = m_clsSirskTnk.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                            ' A return of 0 means the record was found; it is then read with
                            ' GetOneSirskTnk into PO_Struct, and columns processed later on the
                            ' line assign their own values.
                            If intW_rtn = 0 Then
                                m_existMyRec = True
                                intW_rtn = m_clsSirskTnk.GetOneSirskTnk(PO_Struct.SIRSK_CD, PO_Struct.HIN_CD, PO_Struct.GTANKA_FL, PO_Struct, PO_ErrMsg)
                                If intW_rtn < 0 Then
                                    Exit Try
                                End If
                            Else
                                ' -150 is taken as "not found", which leads to an insert. Any
                                ' other nonzero return aborts the line.
                                If intW_rtn = -150 Then
                                    m_existMyRec = False
                                Else
                                    Exit Try
                                End If
                            End If
                        Case MyId.SIR_TNK_NUKI  '仕入単価(税抜)
                            strW_errHead = "仕入単価(税抜) (" & (i + 1).ToString & "列目) "
                            If Not IsNumeric(strW_value) Then
                                PO_ErrMsg = strW_errHead & "が数値ではありません     値 = " & strW_value
                                Exit Try
                            End If
                            ' The accepted range is 0 to 999999999 inclusive; the tax-included
                            ' column below uses the same rule.
                            If CDec(strW_value) < 0 Or CDec(strW_value) > 999999999 Then
                                PO_ErrMsg = strW_errHead & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & strW_value
                                Exit Try
                            Else
                                PO_Struct.SIR_TNK_NUKI = CDec(strW_value)
                            End If
                        Case MyId.SIR_TNK_KOMI  '仕入単価(税込)
                            strW_errHead = "仕入単価(税込) (" & (i + 1).ToString & "列目) "
                            If Not IsNumeric(strW_value) Then
                                PO_ErrMsg = strW_errHead & "が数値ではありません     値 = " & strW_value
                                Exit Try
                            End If
                            If CDec(strW_value) < 0 Or CDec(strW_value) > 999999999 Then
                                PO_ErrMsg = strW_errHead & "が範囲外です(指定可能範囲　0～" & CStr(999999999) & ")     値 = " & strW_value
                                Exit Try
                            Else
                                PO_Struct.SIR_TNK_KOMI = CDec(strW_value)
                            End If
                        ' Any ID without a case here, OUTHIN_CD included, rejects the line.
                        Case Else
                            PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID.Item(i))
                            Exit Try
                    End Select
                Next
            End If

            ' The tax-included price is derived only when the file gives the tax-excluded price
            ' alone and the item's KAZEI_SIRCD is Q2. Example: 1000 at a rate of 10 gives
            ' 1000*110/100 = 1100, then rounded to gKetaTANKA_SYOSU_DISP digits with the
            ' supplier's KNG_HSU_FL mode.
            If m_existIdNuki = True And m_existIdKomi = False And m_lstHin(sziW_hinIdx).KAZEI_SIRCD = "Q2" Then
                '消費税率[Q2]にて 税込金額を設定する
                PO_Struct.SIR_TNK_KOMI = FK01_RoundDecimal(PO_Struct.SIR_TNK_NUKI * (100 + m_zeiritQ2) / 100, gKetaTANKA_SYOSU_DISP, m_lstSirsk(sziW_sirskIdx).KNG_HSU_FL)
            End If

            ' Existing records get only a new maintenance date and inputter. New records also get
            ' a registration date, and all dates come from server time.
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            FRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        CheckDataLine = FRtn

    End Function

    ''' <summary>
    ''' 処理区分にしたがい仕入先別商品単価マスタを更新する
    ''' </summary>
    ''' <param name="PI_Struct">仕入先別商品単価マスタの値を設定する構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラー時にセットされます)</param>
    ''' <returns>0:処理成功、それ以外失敗</returns>
    Private Function Kousin(ByRef PI_Struct As CLS_M55_SirskTnk.gtypSirskTnk, _
                            ByRef PO_ErrMsg As String) As Integer
        Dim FRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Chooses between insert and update using m_existMyRec as left by the CheckDataLine
            ' call for the same line. Each success is counted in m_insCnt or m_updCnt.
            If m_existMyRec = False Then
                If m_clsSirskTnk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then Exit Try
                m_insCnt += 1
            Else
                If m_clsSirskTnk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then Exit Try
                m_updCnt += 1
            End If

            FRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Kousin = FRtn

    End Function

    ''' <summary>
    ''' インポート項目ListViewにインポート可能な項目名をセットします
    ''' </summary>
    ''' <param name="PO_ListView">ListViewオブジェクト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラー時にセットされます)</param>
    ''' <returns>0:処理成功、それ以外失敗</returns>
    Public Function SetListSirskTnkItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer
        Dim FRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' The list is cleared first, so repeated calls do not add duplicate items.
            PO_ListView.Items.Clear()

            ' Only the two price IDs become items; codes and the class are skipped because they
            ' are always required. Tag holds the enum value so a selected item maps back to its
            ' column ID.
            For ii As Integer = 0 To MyId.ListEnd - 1
                Dim objW_item As New ListViewItem

                Select Case ii
                    Case MyId.SIR_TNK_NUKI
                        objW_item.Text = "仕入単価(税抜)"
                        ' ToolTipText starts empty, so appending vbCrLf first puts a blank first
                        ' line before the hints.
                        objW_item.ToolTipText += vbCrLf & "数値を指定"
                        objW_item.ToolTipText += vbCrLf & "0～" & CStr(999999999)
                    Case MyId.SIR_TNK_KOMI
                        objW_item.Text = "仕入単価(税込)"
                        objW_item.ToolTipText += vbCrLf & "数値を指定"
                        objW_item.ToolTipText += vbCrLf & "0～" & CStr(999999999)
                    Case MyId.SIRSK_CD, MyId.HIN_CD, MyId.GTANKA_FL, MyId.OUTHIN_CD
                        Continue For
                End Select

                objW_item.Tag = ii
                PO_ListView.Items.Add(objW_item)

            Next

            FRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        SetListSirskTnkItem = FRtn

    End Function

End Module
