' Code in this part of the form class moves the entry screen between its working modes and fills
' the screen for each one: copy-add from an existing slip, quick edit or delete of a chosen slip,
' and simultaneous payment offset started from a deposit entry. Each mode switch follows the same
' order: clear the work variables, load or prepare the header structure m_ShaNew, write the header
' with SetHd_FromStruct, set the slip category list, fill the grid from m_ShaNew.Bd, set the
' footer, refresh the totals, and only then call SubChangeMode with the final mode. The steps
' share form-level state: m_ShaOld/m_ShaNew for slip data, m_Target for the slip number and kind,
' m_Sirsk for the supplier, and m_GamenKyoka for the edit permissions. Each step returns 0 on
' success and reports failure through an error-message string, which is shown in the Finally
' block.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Imports jp.co.calbetor.fk.fk01
Imports jp.co.calbetor.fk.fk02
Imports jp.co.calbetor.fk.fk03
Imports jp.co.calbetor.fk.fk04
Imports jp.co.calbetor.fk.fk06
Imports jp.co.calbetor.fk.fk07
Imports jp.co.calbetor.fk.fk10
Imports jp.co.calbetor.fk.fk13
Imports jp.co.calbetor.fk.fk15
Imports jp.co.calbetor.fk.fk23
Imports jp.co.calbetor.fk.fk25
Imports jp.co.calbetor.fk.fk30

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "伝票複写モードに移行"

    ''' <summary>コピー追加モードに移行</summary>
    Private Sub SubModeCopyAdd_2()

        ' Each step below returns 0 on success; any other value ends the method, and the Finally
        ' block decides the screen state from blnSuccess.
        Dim lngRet As Int32 = 0
        Dim strErrMsg As String = ""
        Dim ctlMain As Control = Nothing
        Dim strDenNo As String = ""
        Dim blnSuccess As Boolean = False  '成功したらTrue

        Try

            ' The form stays disabled during the rebuild so the user cannot type into half-filled
            ' controls; Finally always enables it again.
            Me.Enabled = False

            'データクリア
            HensuuClear_On_DataInput()

            '採番処理を行う（全区分）
            lngRet = FK01_GetSaiban(False, "3", m_ShaOld.DEN_YMD,
                                    m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, _
                                    strErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' Exit Sub inside Try still runs Finally, so blnSuccess stays False and the screen
            ' drops to InitErr with the "cannot continue" message.
            If lngRet <> 0 Then
                Exit Sub
            End If

            ' With the Nyuryoku numbering method the slip number is typed by the user, so the box
            ' stays blank; with any other method the number just issued is shown.
            If m_Saiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                strDenNo = CStr(m_Saiban.DEN_NO)
            End If

            With g_CopySetting

                '伝票番号を画面に設定
                txtDenNo.Text = strDenNo
                ' Modified is reset so the programmatic value does not count as a user edit.
                txtDenNo.Modified = False

                '新しい仕入先コードのテキストボックスを表示
                txtSirskCd.Text = .New_SIRSK_CD.Trim
                txtSirskCd.Modified = False
                ' The name label joins the two trimmed name parts with one space.
                lblSirskNm.Text = .New_SIRSK_NM1.Trim & " " & .New_SIRSK_NM2.Trim

                '新しい仕入先の詳細情報を取得
                lngRet = GetSirskStruct(g_CopySetting.New_SIRSK_CD, defFindSiyoKbn.SiyoOnTeisi)
                ' A return of 15 gets its own explanatory message; for any other nonzero return
                ' strErrMsg is not set here, so only the general "cannot continue" notice appears.
                If lngRet <> 0 Then

                    If lngRet = 15 Then
                        strErrMsg = "新伝票に指定された仕入先コードは、他端末もしくは自端末で" & vbCrLf & _
                                    "割り込み削除されたか、もしくは使用区分をOFFにされました。"  'Err02142
                    End If

                    ' Exit Try skips the rest and goes to Finally with blnSuccess False.
                    Exit Try
                End If

                '複写追加モードに移行
                SubChangeMode(MyMode.Add_1)

                'DBから読み込んだものをワーク変数に移し、DB読み込み用構造体をクリア
                m_ShaNew = m_ShaOld.Clone()
                ' The loaded slip becomes the new work copy, and the read buffer is cleared, so
                ' after this point only m_ShaNew holds the copied data.
                m_ShaOld.Initialize()

                'ヘッド部を買掛金額入力モードの初期値に置き換え
                With m_ShaNew
                    ' The copy must become a fresh slip. Number, check, print and posting flags,
                    ' and the registration, maintenance and change dates are reset, and the
                    ' counter is -1, while the body lines and the other header values are kept.
                    .DATA_NO = 0
                    .DEN_NO = 0
                    .CHECK_FL = 0
                    .DENH_FL = 0
                    .TENSO_FL = genmTensoFl.Mi
                    .SIH_FL = genmShaFl.Mi
                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = ""
                    .CNTER = -1
                    ' The supplier counter comes from m_Sirsk, which GetSirskStruct just loaded
                    ' for the new supplier.
                    .CNTER_Sir = m_Sirsk.CNTER 
                End With
                ' DATA_NO 0 marks the target as not yet stored.
                m_Target.DATA_NO = 0

                '対象の伝票種類
                m_Target.SHADEN_SYU_FL = m_ShaNew.SHADEN_SYU_FL

                '２度目以降の入力のために、選択した仕入先の情報を保持
                With g_SirDenSelect
                    ' The selection list and both supplier totals are emptied, so SetHd_FromStruct
                    ' later shows zero for the supplier totals.
                    .Sihsk = m_Sirsk
                    .TUKA_CD = m_Sirsk.TUKA_CD
                    .SelLst.Clear()
                    .SirGokei_Yen = 0
                    .SirGokei_Gaika = 0
                End With

                '旧データから明細の項目を、新しい仕入先の内容に置き換え
                If g_CopySetting.Old_SIRSK_CD.Trim <> g_CopySetting.New_SIRSK_CD.Trim Then

                    ' The header fields are replaced only when the trimmed old and new supplier
                    ' codes differ. Copying to the same supplier keeps the header as loaded.
                    lngRet = ReplaceHdFields_ForSirskChanging(strErrMsg)
                    If lngRet <> 0 Then
                        Exit Sub
                    End If

                End If

                '明細配列をコピー元データから再作成
                lngRet = ClearMeiSeqInBdList_ForCopyAdd( _
                                      g_CopySetting.Old_SIRSK_CD.Trim <> g_CopySetting.New_SIRSK_CD.Trim, strErrMsg)
                ' The same "supplier changed" test is passed in, so the line rebuild can tell a
                ' same-supplier copy from a supplier-change copy.
                If lngRet <> 0 Then
                    Exit Sub
                End If

                ' For the MaeFuri slip kind, adding, deleting and moving rows are turned off. This
                ' is checked after the line rebuild and before the grid is filled.
                If m_Target.SHADEN_SYU_FL = genmNyuShaDenSyuFl.MaeFuri Then
                    m_GamenKyoka.RowAdd = False
                    m_GamenKyoka.RowDel = False
                    m_GamenKyoka.RowMov = False
                End If
                
                'ヘッド部データをセット
                lngRet = SetHd_FromStruct(m_ShaNew, strErrMsg)
                ' SetHd_FromStruct also writes FILE_PATH into lblFilePath, so the attachment check
                ' that follows overrides it.
                If lngRet <> 0 Then
                    Exit Sub
                End If


                'Excel添付ファイル
                If m_ShaNew.FILE_PATH.Contains("\") = True Then

                    ' Only a value containing a backslash is kept as an attached file path; any
                    ' other value, including an empty one, clears both the label text and the Tag.
                    lblFilePath.Text = m_ShaNew.FILE_PATH
                    lblFilePath.Tag = m_ShaNew.FILE_PATH

                Else
                    lblFilePath.Text = ""
                    lblFilePath.Tag = ""

                End If

                ' Both branches leave the upload box unchecked and disabled; only its visibility
                ' depends on the web report option.
                If FK01.gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                    chkDenchoUpload.Visible = True
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                Else
                    chkDenchoUpload.Visible = False
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If

                'spdGridに、２度目の入力後のデータをセット
                lngRet = SetSpdFromList(m_ShaNew.Bd, strErrMsg, False)
                ' The grid is filled only after the header is set. SetFooterPropaties and
                ' RefreshTotal(-1) then work on the filled grid.
                If lngRet <> 0 Then
                    Exit Sub
                End If

                'スプレッドのフッタ部（総合計欄）のプロパティをセット
                lngRet = SetFooterPropaties(strErrMsg)
                If lngRet <> 0 Then
                    Exit Sub
                End If

                '合計欄を再表示
                RefreshTotal(-1)

                '複写追加モード２に移行
                SubChangeMode(MyMode.Add_2)

                ' The extended copy flag is only ever set to True here, and only when the supplier
                ' changed; it is not set to False in this method.
                If g_CopySetting.Old_SIRSK_CD.Trim <> g_CopySetting.New_SIRSK_CD.Trim Then

                    '仕入先変更の複写モード
                    m_bCopyAddExMode = True

                End If

                ' blnSuccess is set only after every step has passed, including the final switch
                ' to Add_2.
                blnSuccess = True

            End With

        Catch exp As Exception
            ' StackTrace(0) frame 0 is the method that builds it, so the message names this method
            ' and the form type, not the method that threw.
            Dim stFrame As New StackTrace(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            ' On any failure, including an early Exit Sub or an exception, the screen goes to
            ' InitErr mode before the messages are shown.
            If blnSuccess = False Then
                SubChangeMode(MyMode.InitErr)
            End If
            ' Focus errors are swallowed so they cannot hide the error messages that follow. With
            ' no chosen control, focus moves to the next control in pnlHd.
            Try
                If Not ctlMain Is Nothing Then
                    If ctlMain.Enabled = True Then
                        ctlMain.Focus()
                    Else
                        SetFocusToNextControl(Me, pnlHd, True, True, True)
                    End If
                    ctlMain = Nothing
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
            Catch ex As Exception
            End Try

            'エラーメッセージの表示
            If strErrMsg <> "" Then
                ' The detailed error, if any, is shown first; the general "restart from the menu"
                ' notice follows whenever blnSuccess is False, even with an empty strErrMsg.
                MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnSuccess = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "簡易伝票編集モードに移行"

    ''' <summary>
    ''' Loads the slip PI_DataNo for editing (PI_Mode = Edit_2) or for deletion (any other mode) and
    ''' ends in PI_Mode. Unlike copy-add, a failure leaves the screen in Edit_1 or Delete_1 with
    ''' only the error message and no InitErr switch.
    ''' </summary>
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Int32,
                                     ByVal PI_Mode As MyMode)

        Dim lngRet As Int32 = 0
        Dim strErrMsg As String = ""
        Dim ctlMain As Control = Nothing

        Try

            Me.Enabled = False

            'データクリア
            HensuuClear_On_DataInput()

            'ヘッダ情報を読み込む用の構造体と、比較用のバックアップをクリア
            m_ShaOld.Initialize()

            ' The first-step mode is set before the slip is loaded, so a failed load leaves the
            ' screen at the slip selection step.
            If PI_Mode = MyMode.Edit_2 Then
                Call SubChangeMode(MyMode.Edit_1)

            Else
                Call SubChangeMode(MyMode.Delete_1)

            End If

            ' The data number must be in m_Target before ErrCheck_Edit_1 runs. The steps after it
            ' read m_ShaNew and m_Target.SHADEN_SYU_FL.
            m_Target.DATA_NO = PI_DataNo

            Select Case PI_Mode

                ' In edit mode a user without edit rights gets a read-only view with DB update
                ' turned off; a user with edit rights keeps the current permissions.
                Case MyMode.Edit_2
                    If m_Kengen.Edit = False Then
                        m_GamenKyoka.EditValue = False      '値の編集
                        m_GamenKyoka.RowAdd = False         '行追加
                        m_GamenKyoka.RowDel = False         '行削除
                        m_GamenKyoka.RowMov = False         '行移動
                        m_GamenKyoka.DbKousin = False       'DB更新
                    End If

                ' Delete mode never allows editing or row changes, and DB update is allowed only
                ' when the user has delete rights.
                Case Else
                    m_GamenKyoka.EditValue = False      '値の編集
                    m_GamenKyoka.RowAdd = False         '行追加
                    m_GamenKyoka.RowDel = False         '行削除
                    m_GamenKyoka.RowMov = False         '行移動
                    m_GamenKyoka.DbKousin = m_Kengen.Delete '削除権がある場合にtrue

            End Select

            ' ErrCheck_Edit_1 takes ctlMain, and Finally focuses that control when one is set and
            ' enabled.
            lngRet = ErrCheck_Edit_1(ctlMain, strErrMsg, True)
            If lngRet <> 0 Then
                Exit Sub
            End If


            ' MaeFuri slips are locked against row changes even in edit mode, whatever the user's
            ' rights.
            If m_Target.SHADEN_SYU_FL = genmNyuShaDenSyuFl.MaeFuri Then
                m_GamenKyoka.RowAdd = False         '行追加
                m_GamenKyoka.RowDel = False         '行削除
                m_GamenKyoka.RowMov = False         '行移動
            End If

            lngRet = SetHd_FromStruct(m_ShaNew, strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            'Excel添付ファイル
            If FK01.gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False

                With m_ShaNew

                    ' The web report database connection and the storage information must be read
                    ' before the ledger lookup; the file address below uses m_WRAzureInfo.ST_USER.
                    lngRet = MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg)
                    If lngRet <> 0 Then
                        Exit Sub
                    End If

                    lngRet = MDL_FK30_WebReport.GetWRAzureInfo(strErrMsg)
                    If lngRet <> 0 Then
                        Exit Sub
                    End If

                    Dim dsResult As New DataSet

                    ' The ledger is queried for direction "in", the program ID and this slip's
                    ' DATA_NO.
                    lngRet = MDL_FK30_WebReport.GetWRChoboInfo( _
                             "in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, CStr(.DATA_NO), _
                             MDL_FK30_WebReport.m_PgTableInfo.PG_NM, _
                             dsResult, strErrMsg, "1", "")
                    If lngRet <> 0 Then
                        Exit Sub
                    End If

                    ' With no row or a blank CHOBO_ID, the slip's own FILE_PATH is shown and
                    ' stored in Tag. Otherwise the label shows the download file name and Tag
                    ' holds a storage address built from the storage user, contract ID, "in", the
                    ' program ID and the uploaded file name.
                    If dsResult.Tables(0).Rows.Count = 0 OrElse CStr(dsResult.Tables(0).Rows(0)("CHOBO_ID")).Trim = "" Then

                        '台帳情報（IDなし）

                        '添付されたファイルパスをセット
                        lblFilePath.Text = .FILE_PATH
                        lblFilePath.Tag = .FILE_PATH

                    Else

                        '台帳情報（IDあり）

                        Dim strFilePath = "https://" & MDL_FK30_WebReport.m_WRAzureInfo.ST_USER & ".file.core.windows.net" & _
                                          "/" & FK01.gunyWR_KEIYAKU_ID & _
                                          "/in" & _
                                          "/" & MDL_FK30_WebReport.m_PgTableInfo.PG_ID & _
                                          "/" & CStr(dsResult.Tables(0).Rows(0)("UP_FILE_NM")).Trim
                        lblFilePath.Text = CStr(dsResult.Tables(0).Rows(0)("DW_FILE_NM")).Trim
                        lblFilePath.Tag = strFilePath

                    End If

                End With

            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            ' The slip category list depends on m_Target.SHADEN_SYU_FL, so it is set up only after
            ' the slip is loaded.
            lngRet = ChangeVisible_cboDenkuList_and_GetInitDenkuIdx(strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            'spdGridに値をセット
            lngRet = SetSpdFromList(m_ShaNew.Bd, strErrMsg, False)
            If lngRet <> 0 Then
                Exit Sub
            End If

            'スプレッドのフッタ部（総合計欄）のプロパティをセット
            lngRet = SetFooterPropaties(strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            '合計欄を再表示
            RefreshTotal(-1)

            ' The final mode is set last, so any earlier exit leaves the screen in Edit_1 or
            ' Delete_1.
            SubChangeMode(PI_Mode)

        Catch exp As Exception
            Dim stFrame As New StackTrace(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True

            ' Show is called even on failure, so the form is visible before focus is set and the
            ' error is displayed.
            Call Me.Show()

            Try
                If Not ctlMain Is Nothing Then
                    If ctlMain.Enabled = True Then
                        ctlMain.Focus()
                    Else
                        SetFocusToNextControl(Me, pnlHd, True, True, True)
                    End If
                    ctlMain = Nothing
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
            Catch ex As Exception
            End Try

            'エラーメッセージの表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "入金同時支払相殺入力モードに移行"

    ''' <summary>入金同時支払相殺入力モードに移行</summary>
    Private Sub SubModeDoujiSousai(PI_NykDataNo As Integer, ByVal PI_SirskCd As String)

        ' Prepares a new payment slip for supplier PI_SirskCd, offset against deposit data
        ' PI_NykDataNo, and ends in DoujiSousai mode. On failure it switches to InitErr and
        ' explains how to enter the payment from the menu instead.
        Dim lngRet As Int32 = 0
        Dim strErrMsg As String = ""
        Dim strSimeYmd As String = ""
        Dim blnSuccess As Boolean = False  '成功したらTrue
        ' blnInit decides whether the failure message adds the "use the menu" guidance; only a
        ' return of 15 from ErrCheck_DoujiSousai_1 turns it off.
        Dim blnInit As Boolean = True      '入力途中の中断の場合はtrue

        Try
            lblFrmTitle.Text = "入金同時支払相殺入力"
            Me.Enabled = False

            HensuuClear_On_DataInput() 'データクリア

            m_ShaOld.Initialize()

            ' Row add, delete and move are turned off before the slip is prepared, and nothing
            ' later in this method turns them back on.
            m_GamenKyoka.RowAdd = False         '行追加
            m_GamenKyoka.RowDel = False         '行削除
            m_GamenKyoka.RowMov = False         '行移動

            '入金時入力の情報を反映
            lngRet = ErrCheck_DoujiSousai_1(PI_NykDataNo, PI_SirskCd, strErrMsg)
            If lngRet <> 0 Then
                If lngRet = 15 Then
                    'GetSirskStructがエラー時はスキップ
                    blnInit = False
                End If
                Exit Sub
            End If

            With m_ShaNew

                ' The closing date is worked out from the slip date and the supplier's closing
                ' type, with the values held in m_SimeYmdChkArgs.
                lngRet = FK01_CalcSimeYmd(.DEN_YMD, m_Sirsk.SIME_TYPE, _
                                          m_SimeYmdChkArgs.SIME_YMD, _
                                          m_SimeYmdChkArgs.KET_MD, strSimeYmd)
                If lngRet <> 0 Then
                    Exit Sub
                End If
                .SIME_YMD = strSimeYmd
                .FB_FL = m_Sirsk.FB_FL
                .TUKA_CD = m_Sirsk.TUKA_CD

                ' JPY always uses rate 1. Any other currency takes the rate FK25_GetRate returns
                ' for that currency on the slip date.
                If .TUKA_CD = "JPY" Then
                    .RATE = 1
                Else
                    .RATE = FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If

            End With

            'ヘッド部データをセット
            lngRet = SetHd_FromStruct(m_ShaNew, strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            'Excel添付ファイル
            If FK01.gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            lngRet = ChangeVisible_cboDenkuList_and_GetInitDenkuIdx(strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            ' The last argument is True here, while the copy-add and quick-edit paths pass False.
            lngRet = SetSpdFromList(m_ShaNew.Bd, strErrMsg, True)
            If lngRet <> 0 Then
                Exit Sub
            End If

            'Spreadのフッタ部(総合計欄)のプロパティをセット
            lngRet = SetFooterPropaties(strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            '合計欄を再表示
            RefreshTotal(-1)

            SubChangeMode(MyMode.DoujiSousai)

            blnSuccess = True

        Catch exp As Exception
            Dim stFrame As New StackTrace(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        Finally
            ' On success, focus goes to the F5 button. On failure the mode becomes InitErr first,
            ' then one message is built from the fixed text, the guidance and the error details.
            If blnSuccess = True Then

                Me.Enabled = True
                Me.Show()
                Try
                    btnF5.Focus()
                Catch ex As Exception
                End Try
            Else
                Dim msg As String = ""

                'MODEをErrにし、終了処理させる
                Call SubChangeMode(MyMode.InitErr)

                msg = "入金同時支払相殺入力を開始できませんでした。" & vbCrLf & _
                      "（仕入先コード＝ " & PI_SirskCd & "）" 'Err00027
                ' For example, a return of 15 with no error text gives only the two-line "could
                ' not start" text with the supplier code.
                If blnInit = True Then
                    msg = msg & vbCrLf & vbCrLf & _
                          "この仕入先に対する支払入力を行うには、" & vbCrLf & _
                          "入金入力画面の終了後に、メニューから支払入力を開き、" & vbCrLf & _
                          "支払入力の新規登録で、仕入先コードを入力して下さい。"
                End If

                If strErrMsg <> "" Then
                    msg = msg & vbCrLf & vbCrLf & vbCrLf & _
                          "【 -------- エラーの詳細 -------- 】" & vbCrLf & vbCrLf & strErrMsg
                End If
                Me.Enabled = True
                Me.Show()

                Try
                    btnF12.Focus()
                Catch ex As Exception
                End Try
                ' A second Show guards the case where the form is still hidden, so the message
                ' appears over a visible screen.
                If Me.Visible = False Then
                    Me.Show()
                End If

                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "その他表示設定"

    ''' <summary>ヘッド部データをセット</summary>
    ''' <param name="PI_HdNew">ヘッド情報を読む込む構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D81_Sha.gtypShaHd,
                                      ByRef PO_ErrMsg As String) As Int32

        ' Writes header struct values into the header controls. The result stays -255 until every
        ' step has passed.
        Dim lngRet = -255  '戻り値

        Try

            PO_ErrMsg = ""

            '伝票日付
            txtDenYmd.Text = PI_HdNew.DEN_YMD
            txtDenYmd.Modified = False

            '締日付
            txtSimeYmd.Text = Com06_99toDD(PI_HdNew.SIME_YMD)
            txtSimeYmd.Modified = False

            '担当者コード
            If FK02_Search_Tanto(
                    PI_HdNew.TAN_CD, False, FK02Siyokbn.SiyoAll, "", "") < 0 Then
                ' If no staff member is found, the function returns -255 with PO_ErrMsg empty, so
                ' callers see a failure without detail text.
                Exit Try
            End If
            ' The staff record found by the search is kept in m_Tanto and supplies the code, name
            ' and division labels.
            m_Tanto = gusrFK02_Tanto
            txtTanCd.Text = m_Tanto.TAN_CD.Trim
            txtTanCd.Modified = False
            lblTanRm.Text = m_Tanto.TAN_RM.Trim
            lblJigyouRm.Text = m_Tanto.JIGYOU_RM

            '手形サイト
            lblTegataSite.Text = CStr(m_Sirsk.TEGATA_SITE) & "日"

            '手数料負担区分
            With lblTesuuryoFl
                If m_Sirsk.TESUURYO_FL = genmTesuuryoFl.Senpou Then
                    .Text = "先方負担"
                Else
                    .Text = "当方負担"
                End If
            End With

            '摘要
            txtTekiCd.Text = PI_HdNew.TEKI_CD
            txtTekiCd.Modified = False
            txtTekiNm1.Text = PI_HdNew.TEKI_NM1
            txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            'FBフラグ
            chkFbFl.Checked = CBool(PI_HdNew.FB_FL)

            '通貨コード
            lblTuka.Text = PI_HdNew.TUKA_CD
            ' For JPY the rate box is locked at 1 whatever RATE holds; any other currency shows
            ' the stored rate and allows editing.
            If lblTuka.Text = "JPY" Then
                txtRate.Enabled = False
                txtRate.Value = 1
            Else
                txtRate.Enabled = True
                txtRate.Value = PI_HdNew.RATE
            End If

            '仕入合計額
            SetNumericLabelText(lblSirGokei_Yen, g_SirDenSelect.SirGokei_Yen)
            '仕入合計額（外貨）
            SetNumericLabelText(lblSirGokei_Gaika, g_SirDenSelect.SirGokei_Gaika)

            'Excel添付ファイル
            lblFilePath.Text = PI_HdNew.FILE_PATH
            lblFilePath.Tag = PI_HdNew.FILE_PATH

            lngRet = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

        Return lngRet
    End Function

    ''' <summary>伝区リストの表示切替と初期伝区位置の取得</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    Private Function ChangeVisible_cboDenkuList_and_GetInitDenkuIdx(ByRef PO_ErrMsg As String) As Int32

        ' Shows only the slip category entries allowed for the current slip kind and sets
        ' m_nInitDenkuIdx to that kind's default entry. -255 means failure.
        Dim lngRet As Int32 = -255  '戻り値

        Try

            PO_ErrMsg = ""

            Select Case m_Target.SHADEN_SYU_FL

                Case genmNyuShaDenSyuFl.Maeuke
                    ' m_DenkuSha and cboEditor_Denku.Items are matched by index, so both must have
                    ' the same entries in the same order.
                    For i As Int32 = 0 To m_DenkuSha.Length - 1
                        Select Case m_DenkuSha(i).DENKU_CD
                            Case "380", "382", "383", "384", "387"
                                cboEditor_Denku.Items(i).Visible = True
                            Case "381"
                                ' The fee entry is shown only when the supplier bears the fee. For
                                ' example, a Maeuke slip with TESUURYO_FL = Senpou shows 380, 381,
                                ' 382, 383, 384 and 387; with any other value it shows the same
                                ' list without 381.
                                cboEditor_Denku.Items(i).Visible = (m_Sirsk.TESUURYO_FL = genmTesuuryoFl.Senpou)
                            Case Else
                                cboEditor_Denku.Items(i).Visible = False
                        End Select
                    Next
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuSha, "380")

                ' A MaeFuri slip offers exactly one category, 389, which is also its default.
                Case genmNyuShaDenSyuFl.MaeFuri
                    For i As Int32 = 0 To m_DenkuSha.Length - 1
                        Dim strDenkuCd As String = m_DenkuSha(i).DENKU_CD
                        If strDenkuCd = "389" Then
                            cboEditor_Denku.Items(i).Visible = True
                        Else
                            cboEditor_Denku.Items(i).Visible = False
                        End If
                    Next
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuSha, "389")

                Case Else
                    ' Ordinary slips show 310, 312, 313, 314, 317, 318, 31A and 31B, plus 311 only
                    ' for supplier-paid fees, and default to 310.
                    For i As Int32 = 0 To m_DenkuSha.Length - 1
                        Select Case m_DenkuSha(i).DENKU_CD
                            Case "310", "312", "313", "314", "317", "318", "31A", "31B"
                                cboEditor_Denku.Items(i).Visible = True
                            Case "311"
                                cboEditor_Denku.Items(i).Visible = (m_Sirsk.TESUURYO_FL = genmTesuuryoFl.Senpou)
                            Case Else
                                cboEditor_Denku.Items(i).Visible = False
                        End Select
                    Next
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuSha, "310")

            End Select

            ' A negative index means the default code is missing from m_DenkuSha, and this is
            ' reported as a system error.
            If m_nInitDenkuIdx < 0 Then
                PO_ErrMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                Exit Try
            End If

            Select Case m_Target.SHADEN_SYU_FL
                Case genmNyuShaDenSyuFl.Maeuke, genmNyuShaDenSyuFl.MaeFuri
                Case Else
                    If FK07_GetDenkuIdx(m_DenkuSha, "310") < 0 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                        Exit Try
                    End If
            End Select

            lngRet = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

        Return lngRet
    End Function

#End Region

#Region "画面項目の初期化"

    ''' <summary>画面項目の初期化</summary>
    ''' <remarks>各ファンクションキーが押された時の処理</remarks>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""
        Dim ctlMain As Control = Nothing  'フォーカスセット用コントロール

        Try

            Select Case m_Mode
                Case MyMode.Add_2
                    ' The discard confirmation appears only while F5 is enabled; otherwise the
                    ' screen returns without asking. Answering anything but Yes leaves the input
                    ' as it is.
                    If btnF5.Enabled = True Then
                        If MessageBox.Show(
                               "入力内容を破棄し、仕入先指定へ戻ります。よろしいですか？",
                               C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                               <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    SubChangeMode(MyMode.Add_1)

                    ' With the Nyuryoku numbering method the user types the slip number, so focus
                    ' goes to the number box; otherwise it goes to the supplier code box.
                    If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                        ctlMain = txtDenNo
                    Else
                        ctlMain = txtSirskCd
                    End If

                Case MyMode.Edit_2
                    If btnF5.Enabled = True Then
                        If MessageBox.Show(
                               "入力内容を破棄し、伝票指定へ戻ります。よろしいですか？",
                               C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                               <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    SubChangeMode(MyMode.Edit_1)
                    ctlMain = txtDenNo
                    ' When automatic slip selection is on, a simulated F4 key press on the number
                    ' box runs the same handler as a real F4.
                    If m_bAutoDenpyoBox = True Then txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))

                ' Leaving delete mode asks for no confirmation.
                Case MyMode.Delete_2
                    SubChangeMode(MyMode.Delete_1)
                    ctlMain = txtDenNo
                    If m_bAutoDenpyoBox = True Then txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))

            End Select

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetFrame(0).GetMethod.Name
        Finally

            ' The same focus fallback as in the other mode switches: the chosen control if it is
            ' enabled, otherwise the next control in pnlHd, with focus errors ignored.
            Try
                If Not (ctlMain Is Nothing) Then
                    If ctlMain.Enabled = True Then
                        ctlMain.Focus()
                    Else
                        SetFocusToNextControl(Me, pnlHd, True, True, True)
                    End If
                    ctlMain = Nothing
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
            Catch ex As Exception
            End Try

            'エラーメッセージの表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
