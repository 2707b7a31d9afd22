' Imports warehouse-item stock settings and opening balances from a tab-separated Shift_JIS text
' file into the database as one transaction. Load restores the last file path, the skip-first-line
' option and the import mode from the program's ini file, and FormClosing writes them back. OK or
' F5 checks that the file exists and calls SoukoHinImport, which loads the item and warehouse
' masters into keyed DataSets, then hands each split line to ErrCheck. ErrCheck validates the
' line, fills one shared record and decides insert or update. The three radio buttons choose both
' the column layout ErrCheck expects and the fields written, and the help list is rebuilt from
' them on every change.
Imports System.IO
Imports System.Text

Public Class FRM_M53_003
    Private m_clsHin As New CLS_M52_Hin(FK01.gcnnMain)  'M52_HIN(倉庫別商品)用CLS
    Private m_clsSouko As New CLS_M50_Souko(FK01.gcnnMain) 'M50_SOUKO用CLS
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Upper bound for the stock figures, used only to build the range text in error messages and
    ''' in the help list.
    ''' </summary>
    Private m_RyoMax As Decimal
    ''' <summary>
    ''' Item master rows that need stock management, keyed by HIN_CD. SoukoHinImport builds it,
    ''' ErrCheck reads it for new rows, and FormClosing disposes it.
    ''' </summary>
    Private m_hinDs As DataSet
    ''' <summary>
    ''' Warehouse master rows keyed by SOUKO_CD, built in SoukoHinImport and used by ErrCheck to
    ''' confirm the warehouse of a new row.
    ''' </summary>
    Private m_soukoDs As DataSet
    ''' <summary>
    ''' Progress window for one import run; SoukoHinImport creates it and closes it in its Finally
    ''' block, and its cancel flag is polled after each line.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    '-----------------------------------------------------------------------
    'フォームを閉じる
    '-----------------------------------------------------------------------
    Private Sub FRM_M53_003_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try


        Catch ex As Exception

        End Try
    End Sub

    '-----------------------------------------------------------------------
    'フォーム無いでボタンを押された際の処理
    '-----------------------------------------------------------------------
    Private Sub FRM_M53_003_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            ' The handlers are called directly with Nothing arguments, so they must not use sender
            ' or e.
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                e.Handled = True
                btnOK_Click(Nothing, Nothing)

            ' KeyPreview is on, so the form sees Enter first. An empty path opens the file dialog;
            ' otherwise focus moves on to the next option.
            Case Keys.Enter

                ' Only the path box reacts to Enter here; on any other control e.Handled stays
                ' False, so the key goes on to that control as usual.
                Select Case Me.ActiveControl.Name

                    Case "txtFilePath"
                        e.Handled = True
                        If Trim(txtFilePath.Text) = "" Then
                            btnSansyo_Click(Nothing, Nothing)
                        Else
                            Me.ActiveControl = chkFrom2
                        End If

                End Select


        End Select
    End Sub

    '-----------------------------------------------------------------------
    'オープン時処理
    '-----------------------------------------------------------------------
    Private Sub FRM_M53_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim wkErrMsg As String = ""
        Dim strSection As String = ""

        Try

            ' The path box name is passed so that it takes part in the shortcut setup together
            ' with the other controls of this form.
            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtFilePath"}, True)

            ' m_RyoMax must be set before the radio buttons are checked below, because checking
            ' one fires radZanBoth_CheckedChanged, which writes this range into the help list.
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                ' ErrCheck compares against the literal 9999999, not this field, so the limit
                ' shown to the user and the limit enforced must be changed together.
                m_RyoMax = 9999999
            Else
                m_RyoMax = 9999999

            End If

            '最後に実行されたパスを取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", strSection) = 0 And strSection <> "" Then
                txtFilePath.Text = strSection
            Else
                txtFilePath.Text = ""
            End If

            '２行目から取得する　ON/OFF
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", strSection) = 0 And strSection = "1" Then
                chkFrom2.Checked = True
            Else
                chkFrom2.Checked = False
            End If

            'インポート形式
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", strSection) = 0 And (strSection = "0" Or strSection = "1" Or strSection = "2") Then
                If strSection = "0" Then
                    radBoth.Checked = True
                ElseIf strSection = "1" Then
                    radRyo.Checked = True
                Else
                    radKaisi.Checked = True
                End If
            Else
                radBoth.Checked = True
            End If


        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this handler.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' The message is the exception text, a blank line, then the class and method name, and
            ' Finally shows it once.
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' Finally shows the message only when one was set, so a normal load shows nothing.
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '-----------------------------------------------------------------------
    'フォームを閉じる時
    '-----------------------------------------------------------------------
    Private Sub FRM_M53_003_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '前回選択されていたパスを記録
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", txtFilePath.Text)

        If chkFrom2.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "0")
        End If

        ' These codes must match the ones read back in Load.
        If radBoth.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "0")
        ElseIf radRyo.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "1")

        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Keisiki", "2")
        End If

        ' Each DataSet is released in its own Try, so a failure disposing the first does not stop
        ' the second.
        Try
            ' The master tables exist only after an import has been attempted, so they may still
            ' be Nothing here.
            If m_hinDs IsNot Nothing Then
                m_hinDs.Dispose()
                m_hinDs = Nothing
            End If

        Catch ex As Exception
        End Try

        Try
            If m_soukoDs IsNot Nothing Then
                m_soukoDs.Dispose()
                m_soukoDs = Nothing
            End If

        Catch ex As Exception
        End Try

    End Sub

    '-----------------------------------------------------------------------
    'キャンセルボタン押下時の処理
    '-----------------------------------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click


        '画面終了
        Me.Close()

    End Sub

    '-----------------------------------------------------------------------
    'OKボタン押下時の処理
    '-----------------------------------------------------------------------
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim wkErrMsg As String = ""
        Dim rtn As Integer

        Try

            ' The trimmed path is written back, which also makes FormClosing save it trimmed.
            txtFilePath.Text = Trim(txtFilePath.Text)

            'ファイル存在チェック
            If Com05.Com05_CheckFileExist(txtFilePath.Text, False) <> 0 Then
                wkErrMsg = "指定されたファイルがありません"
                Me.ActiveControl = txtFilePath
                Exit Sub
            End If

            '在庫商品のインポート
            rtn = SoukoHinImport(txtFilePath.Text, wkErrMsg)
            ' On failure the form stays open with the message, so the user can correct the file
            ' and run again.
            If rtn < 0 Then
                Exit Sub
            End If

            '終了
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '-----------------------------------------------------------------------
    '在庫商品のインポート
    '<引数>PI_FilePath  :インポート元ファイルパス
    '<引数>PO_ErrMsg    :(O)エラーメッセージ
    '<戻値>0           :正常
    '<戻値>-1          :エラー
    '-----------------------------------------------------------------------
    Private Function SoukoHinImport(ByVal PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

        Dim reader As System.IO.StreamReader = Nothing
        Dim lines As Integer
        Dim wkStr As String
        Dim aryOne() As String

        Dim wkObj As New CLS_M52_Hin.gtypSoukoHin
        Dim wkColl As New List(Of CLS_M52_Hin.gtypSoukoHin)
        Dim isNew As Boolean
        Dim Tran As Boolean
        ' Stays at -255 unless every step finishes, so any early exit reports failure to the
        ' caller.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The progress window is shown before any database work, and DoEvents lets it draw and
            ' accept a cancel before the transaction starts.
            m_frmSyori = New FRM_COM09_001(Me, True, {"インポート処理中"})
            m_frmSyori.SetBarValue(10000, 0, 0)
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            ' A cancel at this point leaves Tran False, so nothing needs rolling back.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'トランザクション開始
            If m_clsHin.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            Tran = True


            '商品マスタに存在し、在庫管理=はい　を取得
            m_hinDs = New DataSet
            m_clsHin.m_Joken.Initialize()
            ' Only items needing stock management are loaded, so a new row for any other item is
            ' rejected by ErrCheck's lookup.
            m_clsHin.m_Joken.ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.Need
            If m_clsHin.GetHin(m_hinDs, "", PO_ErrMsg) < 0 Then
                Exit Try
            End If
            ' CaseSensitive makes Rows.Find match codes exactly, so "a01" does not find "A01". The
            ' primary key must be set before Rows.Find can be used.
            m_hinDs.Tables(0).CaseSensitive = True
            m_hinDs.Tables(0).PrimaryKey = {m_hinDs.Tables(0).Columns("HIN_CD")}

            '倉庫マスタに存在する倉庫を取得
            m_soukoDs = New DataSet
            m_clsSouko.m_Joken.Initialize()
            If m_clsSouko.GetSouko(m_soukoDs, "", PO_ErrMsg) < 0 Then
                Exit Try
            End If
            ' The warehouse table gets the same exact-match key as the item table, for the lookup
            ' of new rows in ErrCheck.
            m_soukoDs.Tables(0).CaseSensitive = True
            m_soukoDs.Tables(0).PrimaryKey = {m_soukoDs.Tables(0).Columns("SOUKO_CD")}

            '読込み用ストリームを開く
            reader = New System.IO.StreamReader(txtFilePath.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))

            lines = 0
            ' Each pass reads one physical line; a blank line splits into a single empty field and
            ' fails the field-count check, which stops the whole import.
            Do Until reader.EndOfStream()

                'テキストファイルから１行読み込む
                wkStr = reader.ReadLine()
                ' Counted before the skip test, so the header line is included in both the error
                ' line number and the final total.
                lines = lines + 1

                '２行目？
                If lines = 1 And chkFrom2.Checked Then
                    '２行目から取得のため次へ
                Else

                    'タブ区切りで項目を分割
                    aryOne = Split(wkStr, ControlChars.Tab)

                    'チェック（項目数、数値チェック等
                    If ErrCheck(aryOne, wkObj, isNew, PO_ErrMsg) < 0 Then
                        ' The line number is 1-based and counts the header. For example, the third
                        ' physical line reports "3行目" even when the first line is skipped.
                        PO_ErrMsg = lines & "行目 " & PO_ErrMsg
                        Exit Try
                    End If

                    '追加、更新
                    If isNew = False Then
                        ' The two trailing flags follow the import mode: (True, True) for both,
                        ' (True, False) for stock levels only, and (False, True) for the opening
                        ' balance only. They must stay in step with the radio buttons.
                        If radBoth.Checked Then
                            If m_clsHin.FncUpdateSoukoHin(wkObj, False, PO_ErrMsg, True, True) < 0 Then
                                Exit Try
                            End If

                        ElseIf radRyo.Checked Then
                            If m_clsHin.FncUpdateSoukoHin(wkObj, False, PO_ErrMsg, True, False) < 0 Then
                                Exit Try
                            End If
                        Else
                            If m_clsHin.FncUpdateSoukoHin(wkObj, False, PO_ErrMsg, False, True) < 0 Then
                                Exit Try
                            End If
                        End If

                    Else
                        ' An insert writes the whole record whatever the mode, so columns the mode
                        ' does not read keep the values Initialize gave them in ErrCheck.
                        If m_clsHin.FncInsertSoukoHin(wkObj, False, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                    End If

                End If

                ' DoEvents lets the progress window process a click on its cancel button.
                ' Cancelling after any line rolls back everything imported so far.
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If


            Loop

            ' The reader is closed before Commit so the file is released whether or not the commit
            ' goes well.
            reader.Close()
            reader = Nothing

            '登録
            m_clsHin.m_Com01.Commit()
            ' Clearing Tran after Commit keeps the Finally block from rolling back work that has
            ' been committed.
            Tran = False

            ' Fills the bar before the result message, so the window shows completion while the
            ' message box is open.
            m_frmSyori.SetBarValue(10000, 0, 10000)
            ' When the first line is skipped it is not counted as imported, so the count shown is
            ' one less than the lines read.
            If chkFrom2.Checked Then
                MessageBox.Show(lines - 1 & "行　インポートしました", "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(lines & "行　インポートしました", "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The only place rtn becomes 0, reached only after the commit and the message.
            rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Try
                ' On an early exit or exception the reader is still open, so it is closed here; on
                ' success it was already set to Nothing.
                If reader IsNot Nothing Then
                    reader.Close()
                    reader = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Any Exit Try leaves rtn at -255, so every line written so far is rolled back and the
            ' import is all-or-nothing. Tran becomes True only after BeginTrans succeeds, so a
            ' failed start is never rolled back.
            If rtn <> 0 And Tran Then
                m_clsHin.m_Com01.RollBack()
                Tran = False
            End If

            Try
                ' The progress window is closed whatever the outcome, and the field is cleared for
                ' the next run.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        ' Returns 0 on success and -255 otherwise; btnOK_Click only tests for a negative value.
        Return rtn

    End Function

    '-----------------------------------------------------------------------
    'チェック
    '<引数>PI_OneLine  :インポートした１行／項目単位
    '<引数>PI_SoukoHin    :在庫商品
    '<引数>PI_isNew   :(O)追加の場合True
    '<引数>PO_ErrMsg    :(O)エラーメッセージ
    '<戻値>0           :正常
    '<戻値>-1          :エラー
    '-----------------------------------------------------------------------
    Private Function ErrCheck(ByRef PI_OneLine() As String, ByRef PI_SoukoHin As CLS_M52_Hin.gtypSoukoHin, ByRef PI_isNew As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Takes one split line and fills the caller's record from it. PI_isNew and PO_ErrMsg
        ' report back through ByRef, and the return value is 0 only when every check passes.
        Dim wkStr As String
        Dim wkColl As New List(Of CLS_M52_Hin.gtypSoukoHin)
        Dim rtn As Integer
        ' Set to 0 only at the end, so every Exit Try returns -255.
        Dim rtn2 As Integer = -255

        Try
            PO_ErrMsg = ""
            PI_isNew = False

            ' The same object is reused for every line, so it is reset here before filling.
            ' PI_isNew is cleared above for the same reason.
            PI_SoukoHin.Initialize()

            If radBoth.Checked Then
                '項目数チェック
                If UBound(PI_OneLine) < 7 Then
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    Exit Try
                End If

                '画面に設定
                For ii As Integer = 0 To 7
                    wkStr = Trim(PI_OneLine(ii))
                    Select Case ii
                        Case 0
                            PI_SoukoHin.SOUKO_CD = wkStr
                        Case 1
                            PI_SoukoHin.HIN_CD = wkStr

                        Case 2
                            ' IsNumeric is False for an empty string, so each numeric column must
                            ' have a value; a blank minimum stock is an error.
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "最低在庫量が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.SAITEI_ZAI = wkStr

                        Case 3
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "適正在庫量が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.TEKISEI_ZAI = wkStr

                        Case 4
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "最大在庫量が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.SAIDAI_ZAI = wkStr

                        Case 5
                            ' An empty date is accepted. Otherwise the value must be a date after
                            ' Com06_DayFmt, but the trimmed text as read is what gets stored.
                            If wkStr <> "" Then
                                ' Com06_DayFmt turns the text into a form that IsDate can test, as
                                ' the date help text asks for yyyymmdd.
                                If IsDate(Com06_DayFmt(wkStr)) = False Then
                                    PO_ErrMsg = "開始残高日が日付として正しくありません"
                                    Exit Try
                                End If
                            End If
                            PI_SoukoHin.ST_KAZN_YMD = wkStr

                        Case 6
                            If IsNumeric(wkStr) = False Then
                                If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                                    PO_ErrMsg = "開始残高重量が数値ではありません"

                                Else
                                    PO_ErrMsg = "開始残高数量が数値ではありません"
                                End If

                                Exit Try
                            End If

                            ' The same column fills either the weight or the quantity field,
                            ' depending on the global stock unit setting.
                            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                                PI_SoukoHin.ST_KAZN_JUR = wkStr
                            Else
                                PI_SoukoHin.ST_KAZN_SUR = wkStr
                            End If

                        Case 7
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "開始残高金額（税抜）が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.ST_KAZN_KIN_NUKI = wkStr

                    End Select

                Next

            ElseIf radRyo.Checked Then
                '項目数チェック
                If UBound(PI_OneLine) < 4 Then
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    Exit Try
                End If

                '画面に設定
                For ii As Integer = 0 To 4
                    wkStr = Trim(PI_OneLine(ii))
                    Select Case ii
                        Case 0
                            PI_SoukoHin.SOUKO_CD = wkStr
                        Case 1
                            PI_SoukoHin.HIN_CD = wkStr

                        Case 2
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "最低在庫量が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.SAITEI_ZAI = wkStr

                        Case 3
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "適正在庫量が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.TEKISEI_ZAI = wkStr

                        Case 4
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "最大在庫量が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.SAIDAI_ZAI = wkStr

                    End Select

                Next

            Else
                '項目数チェック
                If UBound(PI_OneLine) < 4 Then
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    Exit Try
                End If

                '画面に設定
                For ii As Integer = 0 To 4
                    wkStr = Trim(PI_OneLine(ii))
                    Select Case ii
                        Case 0
                            PI_SoukoHin.SOUKO_CD = wkStr
                        Case 1
                            PI_SoukoHin.HIN_CD = wkStr

                        Case 2
                            If wkStr <> "" Then
                                If IsDate(Com06_DayFmt(wkStr)) = False Then
                                    PO_ErrMsg = "開始残高日が日付として正しくありません"
                                    Exit Try
                                End If
                            End If
                            PI_SoukoHin.ST_KAZN_YMD = wkStr

                        Case 3
                            If IsNumeric(wkStr) = False Then
                                If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                                    PO_ErrMsg = "開始残高重量が数値ではありません"

                                Else
                                    PO_ErrMsg = "開始残高数量が数値ではありません"
                                End If

                                Exit Try
                            End If

                            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                                PI_SoukoHin.ST_KAZN_JUR = wkStr
                            Else
                                PI_SoukoHin.ST_KAZN_SUR = wkStr
                            End If

                        Case 4
                            If IsNumeric(wkStr) = False Then
                                PO_ErrMsg = "開始残高金額（税抜）が数値ではありません"
                                Exit Try
                            End If
                            PI_SoukoHin.ST_KAZN_KIN_NUKI = wkStr

                    End Select

                Next

            End If

            'チェック
            If PI_SoukoHin.ST_KAZN_KIN_NUKI < -99999999999D Or PI_SoukoHin.ST_KAZN_KIN_NUKI > 99999999999D Then
                PO_ErrMsg = "開始残高金額（税抜）が" & -99999999999D & "～" & 99999999999D & " の範囲外です"
                Exit Try
            End If
            '重量チェック
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                ' Stock values are limited to 7 digits, so 9999999 passes and 10000000 fails.
                If PI_SoukoHin.ST_KAZN_JUR < -9999999 Or PI_SoukoHin.ST_KAZN_JUR > 9999999 Then
                    PO_ErrMsg = "開始残高重量が" & -m_RyoMax & "～" & m_RyoMax & " の範囲外です"
                    Exit Try
                End If
            Else
                If PI_SoukoHin.ST_KAZN_SUR < -9999999 Or PI_SoukoHin.ST_KAZN_SUR > 9999999 Then
                    PO_ErrMsg = "開始残高数量が" & -m_RyoMax & "～" & m_RyoMax & " の範囲外です"
                    Exit Try
                End If
            End If
            ' The three stock levels are checked in every mode, including the balance-only mode,
            ' where they were not read from the file.
            If PI_SoukoHin.SAITEI_ZAI < -9999999 Or PI_SoukoHin.SAITEI_ZAI > 9999999 Then
                PO_ErrMsg = "最低在庫量が" & -m_RyoMax & "～" & m_RyoMax & " の範囲外です"
                Exit Try
            End If
            If PI_SoukoHin.TEKISEI_ZAI < -9999999 Or PI_SoukoHin.TEKISEI_ZAI > 9999999 Then
                PO_ErrMsg = "適正在庫量が" & -m_RyoMax & "～" & m_RyoMax & " の範囲外です"
                Exit Try
            End If
            If PI_SoukoHin.SAIDAI_ZAI < -9999999 Or PI_SoukoHin.SAIDAI_ZAI > 9999999 Then
                PO_ErrMsg = "最大在庫量が" & -m_RyoMax & "～" & m_RyoMax & " の範囲外です"
                Exit Try
            End If


            '同じ倉庫コード、商品コードの物が既にないか？
            wkColl.Clear()
            ' rtn gets the result of the existing-row lookup; a negative value is a lookup failure
            ' and stops the line with the message GetSoukoHin set.
            rtn = m_clsHin.GetSoukoHin(PI_SoukoHin.HIN_CD, PI_SoukoHin.HIN_CD, PI_SoukoHin.SOUKO_CD, wkColl, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            ' A return of 15 from GetSoukoHin is treated as "no row for this warehouse and item
            ' yet", so the line is inserted. Any other non-negative return means an update.
            If rtn = 15 Then
                PI_isNew = True

                '商品が見つかったか？
                If m_hinDs.Tables(0).Rows.Find(PI_SoukoHin.HIN_CD) Is Nothing Then
                    PO_ErrMsg = "商品コード[" & PI_SoukoHin.HIN_CD & "]は登録されていないか、在庫管理＝要ではありません"
                    Exit Try
                End If
                '倉庫
                If m_soukoDs.Tables(0).Rows.Find(PI_SoukoHin.SOUKO_CD) Is Nothing Then
                    PO_ErrMsg = "倉庫コード[" & PI_SoukoHin.SOUKO_CD & "]は登録されていません"
                    Exit Try
                End If

            End If


            rtn2 = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
        ' The caller adds the line number in front of PO_ErrMsg when the result is negative.
        Return rtn2

    End Function

    '-----------------------------------------------------------------------
    '残量か開始残高　チェックボックス
    '-----------------------------------------------------------------------
    Private Sub radZanBoth_CheckedChanged(sender As Object, e As EventArgs) Handles radBoth.CheckedChanged, radRyo.CheckedChanged, radKaisi.CheckedChanged
        ' The list is cleared first because this handler runs for both the button being unchecked
        ' and the one being checked. Without the clear, each switch would add duplicate rows.
        Dim wkListItem As System.Windows.Forms.ListViewItem

        wkListItem = New System.Windows.Forms.ListViewItem(New String() {"あああ", "iiii"}, -1)

        ' Also rebuilt at load, when Load checks one of the radio buttons.
        ListView1.Items.Clear()

        '----------------------------------------
        '複数商品入力
        wkListItem = New System.Windows.Forms.ListViewItem(New String() {"倉庫コード", "○", "登録済みの倉庫コードを指定してください"}, -1)
        ListView1.Items.Add(wkListItem)
        wkListItem = New System.Windows.Forms.ListViewItem(New String() {"商品コード", "○", "登録済みの商品コードを指定してください"}, -1)
        ListView1.Items.Add(wkListItem)

        ' The rows are listed in the column order that ErrCheck reads for the same mode.
        If radBoth.Checked Then

            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"最低在庫量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"適正在庫量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"最大在庫量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
            ' The required mark is left empty because ErrCheck accepts an empty balance date.
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高日", "", "yyyymmdd形式で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
            ' The balance row is labelled weight or quantity by the same stock unit setting that
            ' ErrCheck uses to choose the field.
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高重量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            Else
                wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高数量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            End If

            ListView1.Items.Add(wkListItem)
            ' The same range as the amount check in ErrCheck, built from the same literals.
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高金額(税抜)", "○", -99999999999D & "～" & 99999999999D & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)

        ElseIf radRyo.Checked Then
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"最低在庫量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"適正在庫量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"最大在庫量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)
        Else
            ' Balance-only mode lists date, balance and amount, matching columns 2 to 4 read in
            ' that mode.
            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高日", "", "yyyymmdd形式で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)

            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高重量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
                ListView1.Items.Add(wkListItem)
            Else
                wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高数量", "○", -m_RyoMax & "～" & m_RyoMax & " の範囲で指定してください"}, -1)
                ListView1.Items.Add(wkListItem)
            End If

            wkListItem = New System.Windows.Forms.ListViewItem(New String() {"開始残高金額(税抜)", "○", -99999999999D & "～" & 99999999999D & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(wkListItem)

        End If

    End Sub

    '-----------------------------------------------------------------------
    'ファイルの参照ボタンを押されたら
    '-----------------------------------------------------------------------
    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        Dim tmpPath As String = ""
        Dim TmpFileNm As String = ""

        '前回選択されていたファイルのディレクトリ／ファイル名を設定する()
        Call Com05.Com05_PathSeparate(Trim(txtFilePath.Text), tmpPath, TmpFileNm)
        ofd.FileName = TmpFileNm
        If tmpPath <> "" Then
            ofd.InitialDirectory = tmpPath
        Else
            ' With no folder in the path, as when Enter is pressed on an empty path box, the
            ' dialog starts in the program's temp folder.
            ofd.InitialDirectory = FK01.gstrMyTmpDirNm
        End If

        ofd.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"  'フィルタ
        ' FilterIndex is 1-based, so the text-file filter is preselected.
        ofd.FilterIndex = 1
        ofd.Title = "インポートファイルを選択してください" 'タイトルを設定
        ofd.RestoreDirectory = True 'ダイアログを閉じる前に現在のディレクトリを復元するようにする

        ' The path changes only when the user confirms; a cancelled dialog leaves the box as it
        ' was.
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = ofd.FileName
        End If

    End Sub
End Class
