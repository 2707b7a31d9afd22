''' <summary>
''' 請求先残高インポート
''' </summary>
''' <remarks></remarks>
Public Class FRM_M63_003
    Dim m_ExcelType As System.Type = Nothing

    ''' <summary>
    '''画面ロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M63_003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FncNm stays empty unless an exception is caught, and the Finally block shows a message
        ' only when it holds text, so a normal load shows nothing.
        Dim FncNm As String = ""
        ' PW_Buff is the output buffer for every ini read below, so each call replaces the value
        ' left by the previous read.
        Dim PW_Buff As String = ""

        Try

            'ショートカット定義の設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtFilePath"}, True)

            'iniファイルから前回値を取得
            Dim wRtn As Integer = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", PW_Buff)
            ' Both conditions are evaluated because And does not short-circuit. A return of 0
            ' counts as a successful read, and an empty stored path leaves the box blank as well.
            If wRtn = 0 And PW_Buff <> "" Then
                txtFilePath.Text = PW_Buff
            Else
                txtFilePath.Text = ""
            End If

            wRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", PW_Buff)
            ' Only a stored "1" checks the box. A failed read or any other value treats the first
            ' line of the file as data.
            If wRtn = 0 And PW_Buff = "1" Then
                chkFrom2.Checked = True
            Else
                chkFrom2.Checked = False
            End If

            wRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", PW_Buff)
            ' A failed read or any value other than 0-3 falls back to all balances. Setting a
            ' radio fires CheckedChanged, which fills the ListView guide.
            If wRtn = 0 And (PW_Buff = "0" Or PW_Buff = "1" Or PW_Buff = "2" Or PW_Buff = "3") Then
                If PW_Buff = "0" Then
                    radZanAll.Checked = True
                ElseIf PW_Buff = "1" Then
                    radZanKake.Checked = True
                ElseIf PW_Buff = "3" Then
                    radZanMae.Checked = True
                Else
                    radZanSeiq.Checked = True
                End If
            Else
                radZanAll.Checked = True
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a StackTrace built here is this handler itself, so the message names this
            ' method and not the place deep in a call where the exception was raised.
            FncNm = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If FncNm <> "" Then
                MessageBox.Show(FncNm, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every close: Cancel, Escape, the window's close button, and a successful import
    ''' closing the form. The current settings are therefore always saved for the next load.
    ''' </summary>
    Private Sub FRM_M63_003_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The path is saved exactly as the box holds it. It is trimmed only if OK was pressed
        ' first.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", txtFilePath.Text)
        If chkFrom2.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "0")
        End If

        ' Prepaid only is saved as 3, and any other state besides all or receivables as 2.
        If radZanAll.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "0")
        ElseIf radZanKake.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "1")
        ElseIf radZanMae.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "3")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "2")
        End If

    End Sub

    ''' <summary>
    ''' Escape and F5 call the button handlers directly with Nothing arguments, which is harmless
    ''' because neither handler reads sender or e.
    ''' </summary>
    Private Sub FRM_M63_003_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape                 'ESCキー
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
                Return

            Case Keys.F5                      'F5
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
                Return

            Case Keys.Enter
                ' Enter is handled only in the path box: an empty box opens the file dialog, and
                ' otherwise focus moves on to the header checkbox. In any other control, Enter is
                ' left to normal processing.
                Dim Pw_Name As String = Me.ActiveControl.Name
                If Pw_Name = "txtFilePath" Then
                    e.Handled = True
                    If Trim(txtFilePath.Text) = "" Then
                        btnSansyo_Click(Nothing, Nothing)
                    Else
                        Me.ActiveControl = chkFrom2
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' キャンセル押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 実行押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim FncNm As String = ""     'ログ用

        Try
            Dim PW_Rtn As Integer        'ReturnValue

            ' The trimmed text is written back so that the existence check, the import and the
            ' path saved on close all use the same value.
            txtFilePath.Text = Trim(txtFilePath.Text)

            '指定されたファイルの存在チェック
            If Com05.Com05_CheckFileExist(txtFilePath.Text, False) <> 0 Then
                ' Setting FncNm before Exit Sub is what makes the Finally block show this message,
                ' and focus is returned to the path box so it can be corrected.
                FncNm = "指定されたファイルがありません"
                Me.ActiveControl = txtFilePath
                Exit Sub
            End If

            ' The operation log is written before the import runs, so it records the attempt even
            ' if the import later fails.
            FK01.FK01_WriteOpeLog("インポート", "")

            '請求先残高インポート
            PW_Rtn = ZanImport(txtFilePath.Text, FncNm)
            If PW_Rtn < 0 Then Exit Sub

            Me.Close()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            FncNm = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If FncNm <> "" Then
                MessageBox.Show(FncNm, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' インポート処理
    ''' </summary>
    ''' <param name="PI_FilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ZanImport(ByVal PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer
        Dim wStreamReader As System.IO.StreamReader = Nothing
        Dim PW_Cnt As Integer       '行部分
        Dim PW_BufLine As String    'ファイル読み込みバッファ
        Dim PW_Msg As String = ""   'エラーメッセージ
        Dim PW_AryLine() As String  '改行で分割した一行から取得した配列
        ' The result starts at -255 so every early Exit Function and the Catch path report
        ' failure. Only reaching the end of the Try sets 0.
        ZanImport = -255

        Try
            PO_ErrMsg = ""

            'メッセージ画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ファイル読み込み中", "DB更新中"})
            ' The progress window created just above is closed in the Finally block on every path,
            ' success or failure.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The file is decoded as Shift_JIS, so a file saved in another encoding would read its
            ' Japanese text incorrectly.
            wStreamReader = New System.IO.StreamReader(txtFilePath.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))  '文字コード注意！    'Default

            '請求先残高更新
            If m_updZanList IsNot Nothing Then
                ' The shared update list is emptied so rows from an earlier run in the same
                ' session are not submitted again. It is created only the first time.
                m_updZanList.Clear()
            Else
                MDL_M63_001.m_updZanList = New List(Of CLS_M32_Toksk.gtypSeqskZan)
            End If

            'ファイルの終端までループ20110720
            PW_Cnt = 0
            Do Until wStreamReader.EndOfStream
                PW_BufLine = wStreamReader.ReadLine
                ' PW_Cnt counts physical lines, including a skipped header, so error messages give
                ' the line number as seen in the file. For example, with the header skipped, a bad
                ' first data row is reported as "2行目".
                PW_Cnt = PW_Cnt + 1

                '１行目処理無しなら以降で処理
                If PW_Cnt = 1 And chkFrom2.Checked = True Then
                    Continue Do
                End If

                'タブ区切りで分割
                PW_AryLine = Split(PW_BufLine, vbTab)

                'エラーチェック
                If ErrCheck(PW_AryLine, PW_Msg) < 0 Then
                    PO_ErrMsg = PW_Cnt & "行目 " & PW_Msg
                    Exit Function
                End If

                'データを登録リストに
                Select Case True
                    Case radZanAll.Checked
                        SubAddZanList(PW_AryLine(0).Trim, PW_AryLine(1).Trim, CDec(PW_AryLine(2)), PW_AryLine(3).Trim, CDec(PW_AryLine(4)), PW_AryLine(5).Trim, CDec(PW_AryLine(6)))
                    Case radZanKake.Checked
                        SubAddZanList(PW_AryLine(0).Trim, PW_AryLine(1).Trim, CDec(PW_AryLine(2)), "", 0, "", 0)
                    Case radZanMae.Checked
                        SubAddZanList(PW_AryLine(0).Trim, "", 0, PW_AryLine(1).Trim, CDec(PW_AryLine(2)), "", 0)
                    Case Else
                        SubAddZanList(PW_AryLine(0).Trim, "", 0, "", 0, PW_AryLine(1).Trim, CDec(PW_AryLine(2)))
                End Select

            Loop

            ' The reader is closed before the database update so the file is not held open while
            ' the update runs.
            wStreamReader.Close()
            wStreamReader = Nothing

            '請求先残高情報更新
            Select Case True
                Case radZanAll.Checked
                    FncKousinZan(CLS_M32_Toksk.enmUpdKeisiki.All, PO_ErrMsg)
                Case radZanKake.Checked
                    FncKousinZan(CLS_M32_Toksk.enmUpdKeisiki.Kake, PO_ErrMsg)
                Case radZanMae.Checked
                    FncKousinZan(CLS_M32_Toksk.enmUpdKeisiki.Mae, PO_ErrMsg)
                Case Else
                    FncKousinZan(CLS_M32_Toksk.enmUpdKeisiki.Seiq, PO_ErrMsg)
            End Select

            ' The count is the number of rows in the update list, so a skipped header line is not
            ' included.
            MessageBox.Show(m_updZanList.Count & "行　インポートしました", "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ZanImport = 0


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' The reader is still open here only after an early exit or an exception. Each
                ' cleanup has its own Try so a failure closing one object does not stop the other
                ' from closing.
                If wStreamReader Is Nothing = False Then
                    wStreamReader.Close()
                    wStreamReader = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If m_frmSyori Is Nothing = False Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
    End Function
    ''' <summary>
    ''' 実データエラーチェック
    ''' </summary>
    ''' <param name="PI_OneLine">実データを１行</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PI_OneLine() As String, ByRef PO_ErrMsg As String) As Integer
        Dim PW_SeqskZan As New List(Of CLS_M32_Toksk.gtypSeqskZan) '更新用データ用構造体
        Dim PW_Rtn As Integer

        ' As in ZanImport, -255 is returned by every early exit, and 0 only when all checked
        ' fields pass.
        ErrCheck = -255

        Try
            PO_ErrMsg = ""

            Dim pw_str As String

            '全ての残高
            If radZanAll.Checked = True Then
                '項目数
                If UBound(PI_OneLine) < 6 Then
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    Exit Function
                End If

                For i = 0 To 6
                    pw_str = Trim(PI_OneLine(i))
                    Select Case i
                        Case 0
                            '請求先コード
                            PW_Rtn = m_clsToksk.GetSeqskZan(pw_str.Trim, pw_str.Trim, CLS_M32_Toksk.enmTokskType.All, PO_ErrMsg)
                            If PW_Rtn < 0 Then Exit Function
                            If PW_Rtn = 15 Then
                                PO_ErrMsg = "請求先コード[" & pw_str.Trim & "]が未登録です"
                                Exit Function
                            End If
                        Case 1
                            '売掛残高日
                            If pw_str <> "" Then
                                ' A blank date is accepted. A non-blank one is passed through
                                ' Com06_DayFmt and must then be accepted by IsDate.
                                If IsDate(Com06.Com06_DayFmt(pw_str)) = False Then
                                    PO_ErrMsg = "売掛残高日が日付として正しくありません"
                                    Exit Function
                                End If
                            End If
                        Case 2
                            '売掛残高
                            If IsNumeric(pw_str) = False Then
                                PO_ErrMsg = "売掛残高が数値ではありません"
                                Exit Function
                            End If
                            ' IsNumeric runs first so CDec cannot throw on text. The limit is
                            ' eleven digits either way, so 99999999999 passes and 100000000000 is
                            ' rejected.
                            Dim tmp_type As Decimal = CDec(pw_str)
                            If tmp_type < -99999999999D Or tmp_type > 99999999999D Then
                                PO_ErrMsg = "売掛残高が" & CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲外です"
                                Exit Function
                            End If
                        Case 3
                            '前受残高日
                            If pw_str <> "" Then
                                If IsDate(Com06.Com06_DayFmt(pw_str)) = False Then
                                    PO_ErrMsg = "前受残高日が日付として正しくありません"
                                    Exit Function
                                End If
                            End If
                        Case 4
                            '前受残高
                            If IsNumeric(pw_str) = False Then
                                PO_ErrMsg = "前受残高が数値ではありません"
                                Exit Function
                            End If
                            Dim tmp_type As Decimal = CDec(pw_str)
                            If tmp_type < -99999999999D Or tmp_type > 99999999999D Then
                                PO_ErrMsg = "前受残高が" & CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲外です"
                                Exit Function
                            End If
                        Case 5
                            '請求残高日
                            If pw_str <> "" Then
                                If IsDate(Com06.Com06_DayFmt(pw_str)) = False Then
                                    PO_ErrMsg = "請求残高日が日付として正しくありません"
                                    Exit Function
                                End If
                            End If
                        Case 6
                            '請求残高
                            If IsNumeric(pw_str) = False Then
                                PO_ErrMsg = "請求残高が数値ではありません"
                                Exit Function
                            End If
                            Dim tmp_type As Decimal = CDec(pw_str)
                            If tmp_type < -99999999999D Or tmp_type > 99999999999D Then
                                PO_ErrMsg = "請求残高が" & CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲外です"
                                Exit Function
                            End If
                    End Select
                Next i
            Else
                '売掛残高のみ、前受残高のみ、請求残高のみ
                '項目数
                Dim type_msg As String

                ' type_msg prefixes the shared messages below so that they name the balance kind
                ' chosen by the radio.
                If radZanKake.Checked = True Then
                    type_msg = "売掛"
                ElseIf radZanMae.Checked = True Then
                    type_msg = "前受"
                Else
                    type_msg = "請求"
                End If

                ' Single-balance modes need at least three fields: code, date and amount.
                If UBound(PI_OneLine) < 2 Then
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    Exit Function
                End If

                For i = 0 To 2
                    pw_str = Trim(PI_OneLine(i))
                    Select Case i
                        Case 0
                            '請求先コード
                            PW_Rtn = m_clsToksk.GetSeqskZan(pw_str.Trim, pw_str.Trim, CLS_M32_Toksk.enmTokskType.All, PO_ErrMsg)
                            If PW_Rtn < 0 Then Exit Function
                            If PW_Rtn = 15 Then
                                PO_ErrMsg = "請求先コード[" & pw_str.Trim & "]が未登録です"
                                Exit Function
                            End If
                        Case 1
                            If pw_str <> "" Then
                                If IsDate(Com06.Com06_DayFmt(pw_str)) = False Then
                                    PO_ErrMsg = type_msg & "残高日が日付として正しくありません"
                                    Exit Function
                                End If
                            End If
                        ' This field is converted with CDec in ZanImport, so it has to pass the
                        ' numeric and range checks here first.
                        Case 2
                            If IsNumeric(pw_str) = False Then
                                PO_ErrMsg = type_msg & "残高が数値ではありません"
                                Exit Function
                            End If
                            '-99999999999～99999999999の範囲外はエラー
                            Dim tmp_type As Decimal = CDec(pw_str)
                            If tmp_type < -99999999999D Or tmp_type > 99999999999D Then
                                PO_ErrMsg = type_msg & "残高が" & CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲外です"
                                Exit Function
                            End If
                    End Select
                Next i
            End If

            ErrCheck = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' CheckedChanged fires for the radio being cleared as well as the one being set, so this runs
    ''' twice per switch. Because the list is rebuilt from scratch each time, only the final state
    ''' remains. Each row holds the item name, a required mark and an input hint.
    ''' </summary>
    Private Sub radZanBoth_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radZanAll.CheckedChanged, radZanKake.CheckedChanged, radZanSeiq.CheckedChanged, radZanMae.CheckedChanged
        Dim item As ListViewItem

        ListView1.Items.Clear()

        item = New ListViewItem(New String() {"請求先コード", "○", "登録済みの請求先コード（得意先コード）を指定してください"})
        ListView1.Items.Add(item)

        ' Full mode lists all three pairs, and each single mode lists only its own pair, in the
        ' same column order that ZanImport reads.
        If radZanAll.Checked = True Or radZanKake.Checked = True Then
            item = New ListViewItem(New String() {"売掛残高日", "", "yyyymmdd形式で指定してください"})
            ListView1.Items.Add(item)
            item = New ListViewItem(New String() {"売掛残高", "○", CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲で指定してください"})
            ListView1.Items.Add(item)
        End If
        If radZanAll.Checked = True Or radZanMae.Checked = True Then
            item = New ListViewItem(New String() {"前受残高日", "", "yyyymmdd形式で指定してください"})
            ListView1.Items.Add(item)
            item = New ListViewItem(New String() {"前受残高", "○", CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲で指定してください"})
            ListView1.Items.Add(item)
        End If

        If radZanAll.Checked = True Or radZanSeiq.Checked = True Then
            item = New ListViewItem(New String() {"請求残高日", "", "yyyymmdd形式で指定してください"})
            ListView1.Items.Add(item)
            item = New ListViewItem(New String() {"請求残高", "○", CType(-99999999999D, String) & "～" & CType(99999999999D, String) & " の範囲で指定してください"})
            ListView1.Items.Add(item)
        End If

    End Sub

    Private Sub btnSansyo_Click(sender As System.Object, e As System.EventArgs) Handles btnSansyo.Click
        'ファイルを開くダイアログの参照ボタン処理

        Dim PW_dirPath As String = ""
        Dim PW_FileName As String = ""

        'ファイルパス分割
        Com05.Com05_PathSeparate(Trim(txtFilePath.Text), PW_dirPath, PW_FileName)

        ofd.FileName = PW_FileName

        If PW_dirPath <> "" Then
            ofd.InitialDirectory = PW_dirPath
        Else
            ' When the box holds no folder, the dialog starts in the program's temporary directory
            ' instead.
            ofd.InitialDirectory = FK01.gstrMyTmpDirNm
        End If

        ofd.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "インポートファイルを選択してください"
        ' RestoreDirectory makes the dialog put the process's current directory back after it
        ' closes.
        ofd.RestoreDirectory = True


        ' Cancelling the dialog leaves the path box unchanged.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = ofd.FileName
        End If
    End Sub
End Class
