' Backs the warehouse master screen: Excel export and a linked form on the function keys, input
' checks, saving, and the single-record panel. FncErrCheckItiran and FncErrCheckKobetu check the
' grid or the panel. KousinSouko turns the mode chosen by m_curTaisyo into a list of records
' tagged add, update or delete, and hands it to SoukoWriteList, which writes them in one
' transaction through m_clsSouko. txtCd_Validated looks the typed code up and switches the panel
' into new or edit mode, and KobetuInitContorl resets it. Every lookup first resets the shared
' search condition m_clsSouko.m_Joken, and each method gathers its error text into one message
' shown in its Finally block.
Imports FarPoint.Win.Spread

Partial Public Class WarehouseMasterForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------
    ' F10キー押下処理
    '------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

        ' An empty wMsg means nothing to report; any path that leaves text here, including an
        ' early Exit Sub, ends with that text in the Finally dialog.
        Dim wMsg As String = ""

        Try
            'テンプレートファイル存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' A non-zero result from Com05_CheckFileExist counts as a missing template; Exit
                ' Sub still passes through Finally, which shows this message.
                wMsg = "テンプレートファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            'ダイアログボックス
            Dim objDialog As New SaveFileDialog

            ' The item list is built and the operation log written before the dialog opens, so
            ' both happen even when the user then cancels.
            objDialog.FileName = "倉庫リスト"
            'リスト作成
            CreateKoumokuList(m_List)
            'ログ出力
            FK01_WriteOpeLog("エクセル", "倉庫")

            Dim wIniFolder As String = ""
            Dim wFolder As String = ""
            Dim wFileName As String = ""

            ' The last saved path is read from the ini under this form's name, and only its folder
            ' part is used. The temp folder is the fallback when the read fails, the value is
            ' empty, or Com05_PathSeparate returns a negative result. Plain And evaluates both
            ' operands, which is harmless here because wIniFolder starts as an empty string.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", wIniFolder) = 0 And wIniFolder <> "" Then
                If Com05_PathSeparate(wIniFolder, wFolder, wFileName) < 0 Then
                    wFolder = gstrMyTmpDirNm
                End If
            Else
                wFolder = gstrMyTmpDirNm
            End If

            ' Example: a stored value of C:\out\list.xlsx opens the dialog in C:\out.
            objDialog.InitialDirectory = wFolder
            objDialog.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            objDialog.FilterIndex = 1
            objDialog.Title = "保存先のファイルを指定してください"

            ' Cancelling leaves wMsg empty, so the method ends with no message and the ini path is
            ' left unchanged.
            If objDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            '選択されたファイルパスを保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", objDialog.FileName)

            ' Any old file is removed before the workbook is written. File.Delete does not throw
            ' when the file is absent, so only a locked or protected file reaches the Catch.
            Try
                '既存ファイルの削除
                IO.File.Delete(objDialog.FileName)
            Catch ex As Exception
                ' Exit Sub skips the export; the Finally block shows this text with the exception
                ' detail.
                wMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            ' Builds the workbook from m_List, filled above, at the path the user chose.
            MakeExcel_Direct(m_List, objDialog.FileName, wMsg)

            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it, so the message ends with
            ' this form's type and SubF10Syori.
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            wMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Sub

        Finally
            ' This is the only place the F10 path shows an error, so a failure yields one dialog.
            If wMsg <> "" Then MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------
    ' F11キー押下処理
    '------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()

        ' Same pattern as F10: the message is built in Try or Catch and shown once in Finally.
        Dim wMsg As String = ""

        Try
            ' The F11 button is marked in use for the whole call; Finally puts it back to usable
            ' on every exit path, including exceptions.
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)

            ' The other form is only pre-filled with a warehouse code here; everything else about
            ' it is decided by that form.
            Dim wForm As New FRM_M53_001

            Select Case m_curTaisyo

                Case enmTaisyo.Itiran

                    ' ActiveRowIndex is -1 when the grid has no active row, and then no code is
                    ' passed. Column 2 is the same code column KousinSouko reads.
                    Dim wRow As Integer = spdMaster.ActiveSheet.ActiveRowIndex

                    If wRow >= 0 Then
                        ' 倉庫コード
                        If spdMaster.ActiveSheet.Cells(wRow, 2).Text <> "" Then
                            wForm.txtSoukoCd.Text = spdMaster.ActiveSheet.Cells(wRow, 2).Text
                        End If
                    End If

                ' In panel mode txtCd is copied as it stands, so an empty code field passes an
                ' empty code.
                Case enmTaisyo.Individual

                    ' 倉庫コード
                    wForm.txtSoukoCd.Text = txtCd.Text

            End Select

            ' Shown modally with this form as owner, then disposed once the user closes it.
            wForm.ShowDialog(Me)
            wForm.Dispose()
            wForm = Nothing

            Exit Sub

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            wMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Sub

        Finally
            If wMsg <> "" Then MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------
    ' エラーチェック一覧
    '------------------------------------------------------------------------------------------
    Private Function FncErrCheckItiran() As Integer

        ' Returns 0 when every grid row passes and -255 on the first failure or an exception; the
        ' first failing row stops the check.
        Dim wRet As Integer
        Dim wMsg As String = ""
        Dim wRowIdx As Integer
        Dim wRow As Integer = -1
        Dim wCol As Integer = -1
        ' Receives GetSouko's results; only the return code is used here.
        Dim wSoukoAry As New List(Of CLS_M50_Souko.gtypSouko)
        ' Set for new rows that are not marked for deletion and for changed existing rows; it
        ' gates the name checks below.
        Dim wAddCheck As Boolean
        Dim wUpdCheck As Boolean
        ' Codes already accepted from earlier new rows in this pass, used to catch duplicates that
        ' the database cannot see yet.
        Dim wCdArry As New List(Of String)

        ' Starts as failure, so only reaching the end of the loop turns it into 0.
        Dim wRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                ' Stops at RowCount - 2, so the last grid row is never checked; KousinSouko uses
                ' the same bound.
                For wRowIdx = 0 To .RowCount - 2

                    wAddCheck = False
                    wUpdCheck = False

                    ' An empty m_trkCol cell marks a row not yet in the database; any other value
                    ' marks a loaded row.
                    If .Cells(wRowIdx, m_trkCol).Text = "" Then '追加行

                        ' 行削除チェックボックス
                        '  → チェックなしの場合
                        If CBool(.Cells(wRowIdx, m_delCol).Value) = False Then

                            ' New rows that are marked for deletion skip every check, and
                            ' KousinSouko also skips them.
                            wAddCheck = True
                            ' 倉庫コード
                            If .Cells(wRowIdx, m_cdCol).Text = "" Then
                                wMsg = "倉庫ｺｰﾄﾞを入力して下さい。"
                                wRow = wRowIdx
                                wCol = m_cdCol
                                Exit Try
                            Else
                                m_clsSouko.m_Joken.Initialize()
                                m_clsSouko.m_Joken.InUse = defFindSiyoKbn.All
                                m_clsSouko.m_Joken.FromCode = .Cells(wRowIdx, m_cdCol).Text
                                m_clsSouko.m_Joken.ToCode = .Cells(wRowIdx, m_cdCol).Text

                                ' 新規追加でDBに存在しないか
                                '  →存在した場合エラー
                                wRet = m_clsSouko.GetSouko(wSoukoAry, wMsg)
                                ' The lookup covers From = To = this code with InUse All, so
                                ' inactive records also block reuse. A negative result is a lookup
                                ' failure; wRow stays -1, so Finally shows any message without
                                ' moving focus.
                                If wRet < 0 Then Exit Try
                                ' Zero means a record with this code was found. txtCd_Validated
                                ' treats 15 as not found.
                                If wRet = 0 Then
                                    wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                                            "画面に同じｺｰﾄﾞの倉庫が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf &
                                            "他の端末で登録された可能性があります。" & vbCrLf &
                                            "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                                    wRow = wRowIdx
                                    wCol = m_cdCol
                                    Exit Try
                                End If

                                ' 入力中のコードと重複しないか
                                '  →存在した場合エラー
                                If wCdArry.IndexOf(.Cells(wRowIdx, m_cdCol).Text) <> -1 Then
                                    ' Example: rows 0 and 1 are both new with code A01, which is
                                    ' not in the database. Row 0 passes and adds A01 to wCdArry;
                                    ' row 1 fails here, so the editor opens on row 1's code cell.
                                    ' The match is an exact, case-sensitive string comparison.
                                    wMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                    wRow = wRowIdx
                                    wCol = m_cdCol
                                    Exit Try
                                End If

                                ' The code is recorded only after it has passed both duplicate
                                ' checks.
                                wCdArry.Add(.Cells(wRowIdx, m_cdCol).Text)

                            End If

                        End If

                    Else     '既存修正行


                        ' 行削除チェックボックス
                        '  → チェックなしの場合
                        If CBool(.Cells(wRowIdx, m_delCol).Value) = False Then

                            ' 更新区分
                            '  → 1(変更あり) の場合
                            If CInt(.Cells(wRowIdx, m_chgCol).Value) = 1 Then

                                ' Loaded rows are name-checked only when their change flag is 1;
                                ' unchanged and deleted loaded rows skip all checks.
                                wAddCheck = True

                            End If
                        End If
                    End If

                    ' Raw cell Text is compared with an empty string, so a name made only of
                    ' spaces passes in the grid, unlike the Trim check in panel mode.
                    If wAddCheck = True Or wUpdCheck = True Then

                        ' 倉庫名
                        If .Cells(wRowIdx, m_nmCol).Text = "" Then
                            wMsg = "倉庫名を入力して下さい。"
                            wRow = wRowIdx
                            wCol = m_nmCol
                            Exit Try
                        End If

                        ' 倉庫略名
                        If .Cells(wRowIdx, m_rmCol).Text = "" Then
                            wMsg = "倉庫略名を入力して下さい。"
                            wRow = wRowIdx
                            wCol = m_rmCol
                            Exit Try
                        End If

                    End If

                Next

            End With

            ' Reached only after every row has passed.
            wRtn = 0

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            wMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Try

        Finally

            ' When a failing cell is known, the form is re-enabled, the grid takes focus and that
            ' cell's editor opens before the message, so the user lands on the field to fix.
            If wRow <> -1 And wCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(wRow, wCol)

                ' wMsg is cleared after showing it so the check at 277 does not show it a second
                ' time.
                If wMsg <> "" Then
                    MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wMsg = ""
                End If

            End If

            ' Covers failures with no cell position, such as lookup errors and exceptions.
            If wMsg <> "" Then MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return wRtn

    End Function
    '------------------------------------------------------------------------------------------
    ' エラーチェック個別
    '------------------------------------------------------------------------------------------
    Private Function FncErrCheckKobetu() As Integer

        ' Panel counterpart of FncErrCheckItiran: 0 on success, -255 on the first failure, with
        ' focus moved to the field at fault.
        Dim wRet As Integer
        Dim wMsg As String = ""
        Dim wSoukoAry As New List(Of CLS_M50_Souko.gtypSouko)

        ' Stays -255 unless every check passes.
        Dim wRtn As Integer = -255

        Try

            ' 倉庫コード
            If txtCd.ReadOnly = False Then

                '新規登録の際の重複チェック
                '---------------------------
                ' 重複チェック
                m_clsSouko.m_Joken.Initialize()
                ' The duplicate check runs only while txtCd is still editable; txtCd_Validated
                ' makes it read-only once a code is accepted.
                m_clsSouko.m_Joken.InUse = defFindSiyoKbn.All
                ' From and To are the same code, so the lookup targets exactly one code, active or
                ' not.
                m_clsSouko.m_Joken.FromCode = txtCd.Text
                m_clsSouko.m_Joken.ToCode = txtCd.Text

                ' 新規追加の際に、既にレコードがあるならエラー
                wRet = m_clsSouko.GetSouko(wSoukoAry, wMsg)
                ' A negative lookup result stops the check with GetSouko's outcome as the error.
                If wRet < 0 Then Exit Try
                ' Zero means the code already exists, which is an error for a new record.
                If wRet = 0 Then
                    wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                            "画面に同じｺｰﾄﾞの倉庫が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                            "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = txtCd
                    Exit Try

                End If

            End If

            ' 表示名
            If Trim(txtNm1.Text) = "" Then
                ' Trim makes a name made only of spaces count as empty here.
                wMsg = "倉庫名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            ' 倉庫略名
            If Trim(txtRm.Text) = "" Then
                wMsg = "倉庫略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Try
            End If

            ' Success requires passing the duplicate check when it applies and both name checks.
            wRtn = 0

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            wMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Try

        Finally
            ' The form is re-enabled before the message so the focused field can be edited
            ' straight away; a failure with no message shows nothing.
            If wMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return wRtn

    End Function
    '------------------------------------------------------------------------------------------
    ' 更新処理
    '------------------------------------------------------------------------------------------
    Private Function KousinSouko() As Integer

        ' Collects the edits from the grid or the panel and writes them through SoukoWriteList;
        ' returns 0 on success and -255 otherwise.
        Dim wRet As Integer
        Dim wMsg As String = ""

        Dim wSoukoAry As New List(Of CLS_M50_Souko.gtypSouko)
        ' Reused for every row and reset with Initialize at the start of each pass.
        Dim wSyousai As New CLS_M50_Souko.gtypSouko

        ' Becomes 0 only after SoukoWriteList succeeds.
        Dim wRtn As Integer = -255

        Try

            ' m_curTaisyo decides whether the grid or the panel is the source.
            Select Case m_curTaisyo

                Case enmTaisyo.Itiran

                    With spdMaster.ActiveSheet

                        '------------------------------------------
                        ' チェックされた行が更新対象
                        '------------------------------------------
                        For wRowIdx As Integer = 0 To .RowCount - 2

                            'ﾘｽﾄｵﾌﾞﾄﾗﾝｽﾞｵﾌﾞｼﾞｪｸﾄの初期化
                            wSyousai.Initialize()

                            ' Same new-row test as FncErrCheckItiran.
                            If .Cells(wRowIdx, m_trkCol).Text = "" Then 'キーがない場合は新規追加行
                                ' A new row marked for deletion gets no instruction and is
                                ' dropped.
                                If CBool(.Cells(wRowIdx, m_delCol).Value) = False Then
                                    wSyousai.KousinSiji = defKousin.Add
                                End If
                            Else                           '既存修正行
                                ' 行削除チェックボックス
                                '  → チェックありの場合
                                If CBool(.Cells(wRowIdx, m_delCol).Value) = True Then
                                    ' A loaded row marked for deletion is deleted even if its
                                    ' fields were also changed, because the delete box is tested
                                    ' before the change flag.
                                    wSyousai.KousinSiji = defKousin.Del
                                Else
                                    ' 更新区分
                                    '  → 1(変更あり) の場合
                                    If CInt(.Cells(wRowIdx, m_chgCol).Value) = 1 Then
                                        wSyousai.KousinSiji = defKousin.Upd
                                    End If
                                End If
                            End If

                            ' Rows left at KousinSiji 0 after Initialize, meaning unchanged or
                            ' discarded, are not sent.
                            If wSyousai.KousinSiji <> 0 Then
                                ' 倉庫コード
                                wSyousai.Code = .Cells(wRowIdx, 2).Text

                                ' Delete entries carry only the code; every other field is filled
                                ' only for add and update. The column positions here are fixed and
                                ' must match the grid layout.
                                If wSyousai.KousinSiji = defKousin.Add Or wSyousai.KousinSiji = defKousin.Upd Then
                                    ' 倉庫名
                                    wSyousai.Name = .Cells(wRowIdx, 3).Text

                                    ' 倉庫略称名
                                    wSyousai.Remarks = .Cells(wRowIdx, 4).Text

                                    ' 倉庫希望名
                                    wSyousai.KanaName = .Cells(wRowIdx, 5).Text

                                    ' 郵便番号
                                    wSyousai.POST_NO = .Cells(wRowIdx, 6).Text

                                    ' 住所1
                                    wSyousai.Address1 = .Cells(wRowIdx, 7).Text

                                    ' 住所2
                                    wSyousai.Address2 = .Cells(wRowIdx, 8).Text

                                    ' 電話番号
                                    wSyousai.TELNO = .Cells(wRowIdx, 9).Text

                                    ' FAX番号
                                    wSyousai.Fax = .Cells(wRowIdx, 10).Text

                                    ' MAIL
                                    wSyousai.MAIL = .Cells(wRowIdx, 11).Text

                                    ' 倉庫番地コード
                                    wSyousai.SOUKO_BNR_CD = .Cells(wRowIdx, 12).Text

                                    ' 事業コード
                                    wSyousai.BusinessCode = .Cells(wRowIdx, 14).Text

                                    ' 営業担当コード
                                    wSyousai.SalesStaffCode = .Cells(wRowIdx, 16).Text

                                    ' 倉庫区分
                                    wSyousai.SOUKO_KBN = CInt(.Cells(wRowIdx, 18).Value)

                                    ' 使用区分
                                    wSyousai.InUseFlag = CInt(.Cells(wRowIdx, 20).Value)

                                    ' 入力者
                                    wSyousai.INPMAN = gstrInpMan

                                    ' 作成カウンタ
                                    wSyousai.CNTER = CInt(.Cells(wRowIdx, 25).Value)


                                End If

                                ' Each sent row is logged with its action, business code and
                                ' warehouse code.
                                Select Case wSyousai.KousinSiji
                                    Case defKousin.Del
                                        ' A delete entry has no BusinessCode filled, so the log
                                        ' reads column 14 straight from the grid.
                                        FK01_WriteOpeLog("登録", "削除, 事業所コード: " & .Cells(wRowIdx, 14).Text & ", 倉庫コード: " & wSyousai.Code)
                                    Case defKousin.Upd
                                        FK01_WriteOpeLog("登録", "更新, 事業所コード: " & wSyousai.BusinessCode & ", 倉庫コード: " & wSyousai.Code)
                                    Case defKousin.Add
                                        FK01_WriteOpeLog("登録", "追加, 事業所コード: " & wSyousai.BusinessCode & ", 倉庫コード: " & wSyousai.Code)
                                End Select

                                '追加・修正・削除リストにコピー
                                wSoukoAry.Add(wSyousai)

                            End If

                        Next

                    End With

                ' The panel always produces exactly one entry.
                Case enmTaisyo.Individual

                    'ﾘｽﾄｵﾌﾞﾄﾗﾝｽﾞｵﾌﾞｼﾞｪｸﾄの初期化
                    wSyousai.Initialize()

                    ' KobetuInitContorl sets the label text to 新規, and txtCd_Validated changes it
                    ' to 修正 only for an existing code. Any other text is treated as an update.
                    If lblMode.Text = "新規" Then
                        wSyousai.KousinSiji = defKousin.Add
                    Else
                        wSyousai.KousinSiji = defKousin.Upd
                    End If
                    ' 倉庫コード
                    wSyousai.Code = txtCd.Text

                    ' 倉庫名
                    wSyousai.Name = Trim(txtNm1.Text)

                    ' 倉庫略称名
                    wSyousai.Remarks = Trim(txtRm.Text)

                    ' 倉庫希望名
                    wSyousai.KanaName = Trim(KanaNameInput.Text)

                    ' 郵便番号
                    wSyousai.POST_NO = Trim(txtPostNo.Text)

                    ' 住所1
                    wSyousai.Address1 = Trim(txtAdr1.Text)

                    ' 住所2
                    wSyousai.Address2 = Trim(txtAdr2.Text)

                    ' 電話番号
                    wSyousai.TELNO = Trim(txtTelno.Text)

                    ' FAX番号
                    wSyousai.Fax = Trim(txtFaxno.Text)

                    ' MAIL
                    wSyousai.MAIL = Trim(txtMail.Text)

                    ' 倉庫番地コード
                    wSyousai.SOUKO_BNR_CD = txtSoukoBnrCd.Text

                    ' 事業コード
                    wSyousai.BusinessCode = BusinessCombo.SelectedItem.Tag

                    ' 営業担当コード
                    wSyousai.SalesStaffCode = txtEigTntCd.Text

                    ' 倉庫区分
                    wSyousai.SOUKO_KBN = CInt(cboSoukoKbn.SelectedItem.Tag)

                    ' 使用区分
                    If ActiveRadio.Checked = True Then
                        ' The radio pair maps to the two usage values: the active radio gives
                        ' SiyoOn, anything else SiyoOff.
                        wSyousai.InUseFlag = genmSiyoKbn.SiyoOn
                    Else
                        wSyousai.InUseFlag = genmSiyoKbn.SiyoOff
                    End If

                    ' 入力者
                    wSyousai.INPMAN = gstrInpMan

                    ' 作成カウンタ
                    wSyousai.CNTER = Replace(lblCnter.Text, "回", "")

                    ' Example: lblCnter showing 3回 gives CNTER = "3" after 回 is removed, converted
                    ' implicitly. If BusinessCombo or cboSoukoKbn has no selection, SelectedItem
                    ' is Nothing, and the exception is caught and shown.
                    Select Case wSyousai.KousinSiji
                        Case defKousin.Upd
                            FK01_WriteOpeLog("修正", "倉庫コード: " & wSyousai.Code)
                        Case defKousin.Add
                            FK01_WriteOpeLog("追加", "倉庫コード: " & wSyousai.Code)
                    End Select

                    '追加・修正・削除リストにコピー
                    wSoukoAry.Add(wSyousai)

            End Select

            ' 倉庫マスタ書き込み
            wRet = SoukoWriteList(wSoukoAry, wMsg)
            ' A negative result leaves wRtn at -255; SoukoWriteList's message in wMsg is shown by
            ' Finally.
            If wRet < 0 Then Exit Try

            wRtn = 0

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            wMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Try

        Finally
            If wMsg <> "" Then MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return wRtn

    End Function
    '------------------------------------------------------------------------------------------
    ' 倉庫マスタ書き込み
    '------------------------------------------------------------------------------------------
    Private Function SoukoWriteList(ByRef PI_WriteData As List(Of CLS_M50_Souko.gtypSouko),
                                    ByRef PO_ErrMsg As String) As Integer

        '　Parameter
        '　　PI_WriteData    .IN  [List(Of gtypSouko)]       存在チェックデータ
        '　　　.KousinSiji   .IN  [defKousin]                更新指示
        '　　　.CD           .IN  [String]                   倉庫コード
        '　　　.NM           .IN  [String]                   名前
        '　　　.RM           .IN  [String]                   略名
        '　　　.KM           .IN  [String]                   希望名
        '　　　.POST_NO      .IN  [String]                   郵便番号
        '　　　.SOUKO_KBN    .IN  [genmSoukoKbn]              倉庫区分
        '　　　.SIYO_KBN     .IN  [genmSiyoKbn]              使用区分
        '　　　.INPMAN       .IN  [String]                   入力者
        '　　PO_ErrMsg      .OUT [String]                   エラーメッセージ

        '　Return
        '　　　　 0         : 正常
        '　　　　-255       : 異常


        Dim bTran As Boolean
        ' PI_WriteData is only read, never changed.
        Dim wRet As Integer

        Dim idx As Integer
        Dim wWriteData As CLS_M50_Souko.gtypSouko

        ' -255 until the commit succeeds.
        Dim wRtn As Integer = -255

        Try

            ' The message is cleared first, so callers can treat a non-empty value as an error.
            PO_ErrMsg = ""

            ' Nothing to write counts as success, and no transaction is opened.
            If PI_WriteData Is Nothing Then wRtn = 0 : Exit Try
            If PI_WriteData.Count = 0 Then wRtn = 0 : Exit Try

            ' A non-zero result means the transaction failed to start; bTran stays False, so
            ' nothing is rolled back.
            wRet = m_clsSouko.Connector.BeginTrans()
            If wRet <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so Finally rolls back only a transaction that is
            ' actually open.
            bTran = True

            ' Records are written in list order, which is grid row order in list mode.
            For idx = 0 To PI_WriteData.Count - 1

                wWriteData = PI_WriteData.Item(idx)

                ' KousinSiji values other than these three are skipped without writing.
                Select Case wWriteData.KousinSiji

                    Case defKousin.Del
                        ' Deletes use only the code; any non-zero result stops the loop, and the
                        ' callee's message stays in PO_ErrMsg.
                        wRet = m_clsSouko.FncDelete(wWriteData.Code, False, PO_ErrMsg)
                        If wRet <> 0 Then
                            Exit Try
                        End If

                    Case defKousin.Add
                        ' Example: with an insert then an update in the list, if the update fails
                        ' the loop stops and Finally rolls back the insert too, so nothing is
                        ' saved.
                        wRet = m_clsSouko.FncInsert(wWriteData, False, PO_ErrMsg)
                        If wRet <> 0 Then
                            Exit Try
                        End If

                    Case defKousin.Upd
                        ' Like add, a failure here leaves wRtn at -255, which triggers the
                        ' rollback.
                        wRet = m_clsSouko.FncUpdate(wWriteData, False, PO_ErrMsg)
                        If wRet <> 0 Then
                            Exit Try
                        End If


                End Select

            Next

            ' コミット
            m_clsSouko.Connector.Commit()
            ' Cleared after the commit, so Finally never rolls back a committed transaction.
            bTran = False

            wRtn = 0
            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Try

        Finally
            ' Covers both a non-zero write result and an exception raised after BeginTrans.
            If wRtn <> 0 And bTran Then
                ' ロールバック
                m_clsSouko.Connector.RollBack()
                bTran = False
            End If

        End Try

        ' 0 means every record was written and committed; -255 means none were kept.
        Return wRtn

    End Function
    '------------------------------------------------------------------------------------------
    ' 倉庫個別コントロールの初期化
    '------------------------------------------------------------------------------------------
    Private Sub KobetuInitContorl()

        ' ラベル描画
        '-----------

        ' モード
        lblMode.Text = "新規"
        ' The panel returns to new-record state: mode 新規 with the new-mode colour. KousinSouko
        ' reads this text to choose between add and update.
        lblMode.BackColor = gcolorModeNew

        ' ラベルの非表示
        lblMode.Visible = False
        ' The body stays hidden until txtCd_Validated accepts a code.
        pnlKobetuBody.Visible = False

        ' 倉庫コード
        txtCd.Text = ""
        ' Editable again, so FncErrCheckKobetu's duplicate check and the txtCd_Validated lookup
        ' run for the next code.
        txtCd.ReadOnly = False
        ' 表示名
        txtNm1.Text = ""
        ' 略称名
        txtRm.Text = ""
        ' 希望名
        KanaNameInput.Text = ""
        ' 郵便番号
        txtPostNo.Text = ""
        ' 住所1
        txtAdr1.Text = ""
        ' 住所2
        txtAdr2.Text = ""
        ' 電話番号
        txtTelno.Text = ""
        ' FAX番号
        txtFaxno.Text = ""
        ' メール
        txtMail.Text = ""

        '倉庫番地
        txtSoukoBnrCd.Text = ""
        ' Both code fields re-run CdCheck after being cleared, so their check uses the empty
        ' value.
        txtSoukoBnrCd.CdCheck()

        '所属事業所
        FK04_GetComboSelectIndex(BusinessCombo, gstrInpJigyou, True, -1, 0)

        '営業担当
        txtEigTntCd.Text = ""
        txtEigTntCd.CdCheck()

        '倉庫区分
        cboSoukoKbn.SelectedIndex = GetValListIdx(m_listSoukoKbn, 1)

        '使用区分
        ActiveRadio.Checked = True

        'メンテ日付
        lblMntYmd.Text = ""
        lblInpman.Text = ""
        ' The counter shows 0回; KousinSouko strips 回 from this text to get CNTER.
        lblCnter.Text = "0回"

        '変更チェック用にコントロール値を保持
        InitKobetuModified()

    End Sub

    ' コントロール固有処理
    '============================================================================

    '------------------------------------------------------------------------------------------
    ' 倉庫個別コントロール
    '------------------------------------------------------------------------------------------
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown

        '入力無しでEnter時は参照処理呼出
        If e.KeyCode = Keys.Enter Then
            ' Enter with a code moves on, which leaves txtCd; Enter on an empty field opens the
            ' lookup as if F4 were pressed.
            If txtCd.Text <> "" Then
                Me.SelectNextControl(Me.txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves the typed code against the database and sets the panel to add or edit mode, with
    ''' permission checks on each branch.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated

        Dim wRet As Integer
        Dim wMsg As String = ""

        Dim wSoukoAry As New List(Of CLS_M50_Souko.gtypSouko)

        Try
            '倉庫コード未入力の場合は終了
            If txtCd.Text = "" Then Exit Sub

            ' A read-only code has already been accepted, so validation only moves focus to the
            ' name field.
            If txtCd.ReadOnly Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The form is locked with a wait cursor during the lookup; Finally always unlocks it
            ' and restores the cursor, even on early exits.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 重複チェック
            m_clsSouko.m_Joken.Initialize()
            m_clsSouko.m_Joken.FromCode = txtCd.Text
            m_clsSouko.m_Joken.ToCode = txtCd.Text
            m_clsSouko.m_Joken.InUse = defFindSiyoKbn.All

            wRet = m_clsSouko.GetSouko(wSoukoAry, wMsg)
            If wRet < 0 Then Exit Sub

            ' 15 is the not-found result; any other non-negative result is treated as found and
            ' uses only the first record.
            If wRet = 15 Then
                '該当データ無し(新規)
                If m_kengenAdd = False Then
                    ' Without add permission the code is cleared and focus returns to txtCd, so no
                    ' new record can start.
                    MessageBox.Show("追加権限がないので新しい倉庫は登録できません", "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                End If

                ' ラベルの表示
                lblMode.Visible = True

                ' 入力コントロールの編集可否状態の設定
                txtCd.ReadOnly = True
                pnlKobetuBody.Visible = True

                Me.Enabled = True
                Me.Cursor = Cursors.Default

                ' 画面項目の表示
                pnlKobetuBody.Visible = True

                Me.ActiveControl = txtNm1
                SubChangeMode(MyMode.KobetuAdd)

            Else
                '該当データ有り(修正)
                If m_kengenHyj = False Then
                    ' Without view permission the code is cleared, the same as the add-permission
                    ' case.
                    MessageBox.Show("権限が無いので表示できません", "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                End If

                ' Without edit permission the record is still loaded; the user is only warned.
                If m_kengenEdt = False Then
                    MessageBox.Show("修正権限がないので修正後の登録はできません", "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' 画面項目の表示
                pnlKobetuBody.Visible = True

                ' ラベルの表示
                lblMode.Text = "修正"
                ' Switches to 修正, so KousinSouko sends an update instead of an add.
                lblMode.BackColor = gcolorModeEdt
                lblMode.Visible = True

                ' 入力コントロールの編集可否状態の設定
                txtCd.ReadOnly = True

                'コントロールに値設定
                ' 表示名
                txtNm1.Text = wSoukoAry.Item(0).Name
                ' 略称名
                txtRm.Text = wSoukoAry.Item(0).Remarks
                ' 希望名
                KanaNameInput.Text = wSoukoAry.Item(0).KanaName
                ' 郵便番号
                txtPostNo.Text = wSoukoAry.Item(0).POST_NO
                ' 住所1
                txtAdr1.Text = wSoukoAry.Item(0).Address1
                ' 住所2
                txtAdr2.Text = wSoukoAry.Item(0).Address2
                ' 電話番号
                txtTelno.Text = wSoukoAry.Item(0).TELNO
                ' FAX番号
                txtFaxno.Text = wSoukoAry.Item(0).Fax
                ' MAIL
                txtMail.Text = wSoukoAry.Item(0).MAIL

                '倉庫番地コード
                txtSoukoBnrCd.Text = wSoukoAry.Item(0).SOUKO_BNR_CD
                ' CdCheck runs after each loaded code is set, as in KobetuInitContorl.
                txtSoukoBnrCd.CdCheck()

                '事業所
                FK04_GetComboSelectIndex(BusinessCombo, wSoukoAry.Item(0).BusinessCode, True, -1, 0)
                '営業担当
                txtEigTntCd.Text = wSoukoAry.Item(0).SalesStaffCode
                ' As with the warehouse address code, the check runs only after the loaded value
                ' is in place.
                txtEigTntCd.CdCheck()

                ' 倉庫区分
                cboSoukoKbn.SelectedIndex = GetValListIdx(m_listSoukoKbn, wSoukoAry.Item(0).SOUKO_KBN)
                '使用区分
                If wSoukoAry.Item(0).InUseFlag = genmSiyoKbn.SiyoOn Then
                    ActiveRadio.Checked = True
                Else
                    radSiyoOff.Checked = True
                End If

                ' Maintenance date, input user and counter are display-only; the counter shows
                ' like 5回 and is parsed back when saving.
                lblMntYmd.Text = wSoukoAry.Item(0).ModifiedDate
                lblInpman.Text = wSoukoAry.Item(0).INPMAN
                ' InitKobetuModified comes next, after every field is loaded, so the change
                ' tracking starts from the loaded values.
                lblCnter.Text = wSoukoAry.Item(0).CNTER & "回"

                '変更チェック用にコントロール値を保持
                InitKobetuModified()

                ' Unlocked here before focus moves; Finally also unlocks on every path.
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                ' 画面項目の表示
                pnlKobetuBody.Visible = True

                Me.ActiveControl = txtNm1
                SubChangeMode(MyMode.KobetuEdit)

            End If

            Exit Sub

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '呼出しもとのメソッドオブジェクト
            Dim ReflectedType As Type = st.GetFrame(0).GetMethod().ReflectedType
            'メソッド
            Dim Methods As String = st.GetFrame(0).GetMethod().Name

            wMsg = ex.Message & vbCrLf & vbCrLf & ReflectedType.ToString & vbCrLf & Methods
            Exit Sub

        Finally
            If wMsg <> "" Then MessageBox.Show(wMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Runs on every exit, including permission refusals and lookup errors.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    '表示名の確定時、略称名が未入力なら表示名を略称名に設定する
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated

        ' Only an empty or space-only short name is filled in; one the user typed is kept.
        If Trim(txtRm.Text) = "" Then txtRm.Text = txtNm1.Text

    End Sub

    ''' <summary>
    ''' A code picked from the lookup moves focus on, the same way Enter does for a typed code.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected

        ' Moving on from the sender leaves txtCd, so the picked code goes through the same
        ' Validated lookup as a typed one.
        Me.SelectNextControl(sender, True, True, True, True)

    End Sub
End Class
