Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.Buttons
Imports CASTCommon
Imports CASTCommon.Cls_CASTCommon
Imports MiteRio.FKCom
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.MDL_FK30_WebReport

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "設定・項目表示切り替え"

    ''' <summary>
    ''' Applies each entry of g_Settei.Hyoji_ItemValue by its index. Indexes 0 to 7 show or hide
    ''' groups of header controls. Indexes 8 to 14 hide grid columns or blank header captions. Any
    ''' other index changes no control but is still saved. After the loop, every value is written
    ''' back to the operation-info store. Then the cell state of each grid record is refreshed.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()

        ' An empty msgText means no error occurred. Finally shows a message box only when the
        ' Catch block has filled it.
        Dim msgText As String = ""

        Try

            Dim ctlFirst As System.Windows.Forms.Control
            Dim ctlLast As System.Windows.Forms.Control

            With g_Settei

                ' The index ii pairs Hyoji_ItemName with Hyoji_ItemValue, so both lists must be in
                ' the same order. Hyoji_ItemValue must also be at least as long as Hyoji_ItemName.
                For ii As Integer = 0 To .Hyoji_ItemName.Count - 1

                    Dim bHyoji As Boolean = .Hyoji_ItemValue(ii)

                    ' These are reset on every pass. Without the reset, a container from an
                    ' earlier index would be shown again for a case that sets no anchor control.
                    ctlFirst = Nothing
                    ctlLast = Nothing

                    Select Case ii

                        Case 0
                            '合計項目表示設定(0:左下)
                            ' - 御担当様
                            lblGotantou_Title.Visible = bHyoji
                            lblGotantou_Sama.Visible = bHyoji
                            txtGotantou.Visible = bHyoji

                            ' The title label is the anchor: its Parent container is made visible
                            ' after the Select when the setting is on.
                            ctlFirst = Me.lblGotantou_Title


                        Case 1
                            '合計項目表示設定(1:左下)
                            ' - 直送
                            lblChokuso_Title.Visible = bHyoji
                            txtChokusoCd.Visible = bHyoji
                            txtChokusoNm1.Visible = bHyoji
                            txtChokusoNm2.Visible = bHyoji

                            ctlFirst = Me.lblChokuso_Title

                            ' - TEL/FAX
                            lblTelFaxNo_Title.Visible = bHyoji
                            txtTelNo.Visible = bHyoji
                            txtFaxNo.Visible = bHyoji

                            ctlFirst = Me.lblTelFaxNo_Title


                        Case 2
                            '合計項目表示設定(2:左下)
                            ' - 得意先住所
                            lblAdr_Title.Visible = bHyoji
                            txtPostNo.Visible = bHyoji
                            txtAdr1.Visible = bHyoji
                            txtAdr2.Visible = bHyoji

                            ctlFirst = Me.lblAdr_Title

                            txtAdr3.Visible = bHyoji
                            txtAdr4.Visible = bHyoji

                            ' txtAdr3 is tracked separately because its container may be tagged
                            ' "海外". Such a container is shown only when m_Sirsk.GAIKOKU_FL equals
                            ' FKDef.genmGaikokuFl.Soto.
                            ctlLast = Me.txtAdr3


                        Case 3
                            '合計項目表示設定(3:左下)
                            ' - 件名
                            lblKenmei_Title.Visible = bHyoji
                            txtKenmei.Visible = bHyoji

                            ctlFirst = Me.lblKenmei_Title


                        Case 4
                            '合計項目表示設定(4:左下)
                            ' - 地区
                            lblTiku_Title.Visible = bHyoji
                            txtTikuCd.Visible = bHyoji
                            lblTikuNm.Visible = bHyoji

                            ctlFirst = Me.lblTiku_Title


                        Case 5
                            '合計項目表示設定(5:左下)
                            ' - 摘要
                            lblTekiyou_Title.Visible = bHyoji
                            txtTekiCd.Visible = bHyoji
                            txtTekiNm1.Visible = bHyoji
                            txtTekiNm2.Visible = bHyoji

                            ctlFirst = Me.lblTekiyou_Title


                        Case 6
                            '合計項目表示設定(6:左下)
                            ' - メモ
                            btnMemo.Visible = bHyoji
                            Me.lblMemo.Visible = bHyoji

                            ctlFirst = Me.btnMemo


                        Case 7
                            '合計項目表示設定(7:左下)
                            ' - ファイル
                            lblFilePath_Title.Visible = bHyoji
                            btnFileSansyo.Visible = bHyoji
                            btnFileClear.Visible = bHyoji
                            lblFilePath.Visible = bHyoji

                            ctlFirst = Me.lblFilePath_Title


                        Case 8
                            '消費税額
                            Me.spd1_Main.Columns(m_SpdInfo.Fld(6).Retu).Visible = bHyoji


                        Case 9
                            '単位
                            Me.spd1_Main.Columns(m_SpdInfo.Fld(9).Retu).Visible = bHyoji


                        Case 10
                            '本数
                            Me.spd1_Main.Columns(m_SpdInfo.Fld(10).Retu).Visible = bHyoji


                        Case 11
                            '換算単価・数量
                            Dim ez As List(Of SpdComm2.gtypSpdFldInfo) = New List(Of SpdComm2.gtypSpdFldInfo)
                            ez.Add(Me.m_SpdInfo.Fld(13))
                            ez.Add(Me.m_SpdInfo.Fld(14))
                            For ez_i As Integer = 0 To ez.Count - 1
                                Me.spd1_Main.ColumnHeader.Cells(ez(ez_i).Dan, ez(ez_i).Retu).ForeColor _
                                                            = If(bHyoji, Color.Black, Color.Transparent)
                            Next ez_i


                        Case 12
                            '掛率
                            Me.spd1_Main.Columns(m_SpdInfo.Fld(20).Retu).Visible = bHyoji


                        Case 13
                            '標準原単価金額
                            Me.spd1_Main.Columns(m_SpdInfo.Fld(22).Retu).Visible = bHyoji


                        Case 14
                            '標準売単価金額
                            Me.spd1_Main.Columns(m_SpdInfo.Fld(25).Retu).Visible = bHyoji

                    End Select


                    ' Containers are only ever made visible here. When bHyoji is False, the
                    ' container keeps its current Visible state and only its member controls are
                    ' hidden above.
                    If ctlFirst IsNot Nothing Then
                        If bHyoji Then
                            ctlFirst.Parent.Visible = True
                        End If
                    End If

                    If ctlLast IsNot Nothing Then
                        If bHyoji Then
                            ' A container tagged "海外" is shown only for a supplier whose
                            ' GAIKOKU_FL is Soto. A container with any other tag is shown whenever
                            ' the setting is on.
                            If CStr(ctlLast.Parent.Tag) = "海外" Then
                                If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                    ctlLast.Parent.Visible = True
                                End If
                            Else
                                ctlLast.Parent.Visible = True
                            End If
                        End If
                    End If


                    Dim strItemName As String = .Hyoji_ItemName(ii)

                    ' When gunyHYOJI_SETTEI_TANTO is Ari, display settings are stored under the
                    ' operator code gstrInpMan; otherwise they go under the fixed code "9999".
                    ' ReadUnyo_Settei makes the same choice, so the two must be changed together.
                    If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                        ' Values are stored as "1" or "0". ReadUnyo_Settei treats only "1" as
                        ' True.
                        FK01_WriteUnyoInfo("D21", gstrInpMan, strItemName, If(bHyoji, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        FK01_WriteUnyoInfo("D21", "9999", strItemName, If(bHyoji, "1", "0"), "", True, True, "", "", "", "")
                    End If

                Next ii


                '原単価
                For RowCnt As Integer = 0 To Me.spd1_Main.RowCount - 1 Step Me.m_SpdInfo.DanSuu
                    ' The loop steps by DanSuu because one record spans DanSuu sheet rows. Each
                    ' call therefore receives the first row of a record. For example, DanSuu 2 and
                    ' RowCount 10 visit rows 0, 2, 4, 6 and 8.
                    Me.SpdSetCellState_OneLine(RowCnt)
                Next RowCnt

            End With


        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method. The message therefore names the
            ' class and method where the exception was caught.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Writes every feature switch in g_Settei back to the operation-info store as "1" or "0".
    ''' Unlike display settings, these are always keyed by the operator code gstrInpMan. No control
    ''' on the form is changed here.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()

        Dim msgText As String = ""

        Try

            With g_Settei

                ' As in ChangeFromSettei_Hyoji, Kinou_ItemValue must be at least as long as
                ' Kinou_ItemName and in the same order.
                For ii As Integer = 0 To .Kinou_ItemName.Count - 1

                    Dim bVal As Boolean = .Kinou_ItemValue(ii)
                    Dim strItemName As String = .Kinou_ItemName(ii)

                    FK01_WriteUnyoInfo("D21", gstrInpMan, strItemName, If(bVal, "1", "0"), "", True, True, "", "", "", "")

                Next

            End With


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Replaces the form font with one of the same family at size PI_fontSize. Any open cell editor
    ''' is closed first. The active cell is set to field 0 of row m_curRow before the font changes.
    ''' Child controls without their own Font setting inherit the new form font.
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)

        Dim msgText As String = ""

        Try
            '入力中なら終了
            HideEditor(True)

            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            With Me
                Dim fntNow As System.Drawing.Font = .Font

                .Font = New System.Drawing.Font(fntNow.Name, PI_fontSize)

            End With

            ' The saved value is read back from Me.Font.Size, so it matches the size actually
            ' applied. The key "FormFontSize" is handled apart from the feature switches when
            ' ReadUnyo_Settei reads it.
            FK01_WriteUnyoInfo("D21", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Resets saved grid column widths. It tells the user to reopen the screen, sets m_saveSpdWidth
    ''' to False and blanks the "spdWidth" entry in the program ini file. The entry sits in the
    ''' section named Me.Name, so only this form's widths are affected.
    ''' </summary>
    Private Sub SetspdWidthClear()

        Dim msgText As String = ""

        Try


            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf _
                           & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME,
                           System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

            m_saveSpdWidth = False

            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Loads saved settings into g_Settei in two passes. Display items are read under the operator
    ''' code or "9999", following the same rule as ChangeFromSettei_Hyoji. Feature items and the
    ''' font size are always read under the operator code. A saved key that matches no item name is
    ''' ignored. An item with no saved entry keeps its current value. If a key appears twice, the
    ''' later entry wins.
    ''' </summary>
    Private Sub ReadUnyo_Settei()

        Dim msgText As String = ""

        Dim lst As New List(Of FK01.gtypUnyoInfo)

        Try
            With g_Settei

                '*画面項目表示*'
                If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    ' msgText is passed to the read, so any text the read leaves there is shown by
                    ' Finally.
                    FK01_GetUnyoInfo("D21", gstrInpMan, "", lst, msgText, "")
                Else
                    FK01_GetUnyoInfo("D21", "9999", "", lst, msgText, "")
                End If

                For ii As Integer = 0 To lst.Count - 1

                    Dim strOleKey As String = lst(ii).UNYO_KEY
                    ' Any stored value other than "1", including an empty one, becomes False.
                    Dim bOleVal As Boolean = If(lst(ii).UNYO_VAL = "1", True, False)

                    For iNow As Integer = 0 To .Hyoji_ItemName.Count - 1

                        Dim strNowKey As String = .Hyoji_ItemName(iNow)

                        ' Names are compared exactly. Exit For stops at the first matching name,
                        ' so only one item is set per saved key.
                        If strOleKey = strNowKey Then

                            .Hyoji_ItemValue(iNow) = bOleVal
                            Exit For

                        End If
                    Next iNow

                Next ii


                '*機能ON/OFF設定*'
                FK01_GetUnyoInfo("D21", gstrInpMan, "", lst, msgText, "")

                For ii As Integer = 0 To lst.Count - 1

                    Dim strOleKey As String = lst(ii).UNYO_KEY
                    Dim bOleVal As Boolean = If(lst(ii).UNYO_VAL = "1", True, False)


                    ' The font size is a Single, not a Boolean. It is parsed with CSng into
                    ' FromFontSize instead of being matched against Kinou_ItemName. A non-numeric
                    ' value makes CSng throw, which ends the loop and shows the error in Finally.
                    If strOleKey = "FormFontSize" Then

                        '*文字サイズはSingle型なので、上には入らない

                        .FromFontSize = CSng(lst(ii).UNYO_VAL)


                    Else

                        For iNow As Integer = 0 To .Kinou_ItemName.Count - 1

                            Dim strNowKey As String = .Kinou_ItemName(iNow)

                            If strOleKey = strNowKey Then

                                .Kinou_ItemValue(iNow) = bOleVal
                                Exit For

                            End If
                        Next iNow


                    End If


                Next ii
            End With


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

#Region "ファイル関連"

    ''' <summary>
    ''' Lets the user pick a file to attach. The path is stored in both lblFilePath.Text and
    ''' lblFilePath.Tag; the other methods read the path from Tag. With the web-report option on,
    ''' the file extension decides whether the upload checkbox can be used.
    ''' </summary>
    Private Sub btnFileSansyo_Click(sender As System.Object, e As System.EventArgs) Handles btnFileSansyo.Click

        Dim msgText As String = ""

        Try

            Dim dlg As New OpenFileDialog

            '初期表示パス
            If CStr(lblFilePath.Tag).Trim <> "" Then

                Dim strFolder As String = ""

                ' A stored https path has no local folder. In that case the starting folder is
                ' taken from m_HtuNew.FILE_PATH instead.
                If CStr(lblFilePath.Tag).Trim.Substring(0, 8) = "https://" Then
                    strFolder = System.IO.Path.GetDirectoryName(m_HtuNew.FILE_PATH.Trim)
                Else
                    strFolder = System.IO.Path.GetDirectoryName(CStr(lblFilePath.Tag).Trim)
                End If

                dlg.InitialDirectory = strFolder

            Else
                'デスクトップ
                dlg.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If

            dlg.Title = "ファイルを選択してください"
            ' RestoreDirectory makes the dialog put the process's current directory back after it
            ' closes.
            dlg.RestoreDirectory = True

            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Me.lblFilePath.Text = dlg.FileName
                Me.lblFilePath.Tag = dlg.FileName

                'Web報告書チェック
                If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    Dim extension As String = ""
                    extension = System.IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim).ToLower
                    If extension = ".pdf" OrElse extension = ".jpeg" OrElse extension = ".jpg" _
                    OrElse extension = ".bmp" OrElse extension = ".png" OrElse extension = ".csv" OrElse extension = ".txt" Then
                        chkDenchoUpload.Checked = True
                        chkDenchoUpload.Enabled = True
                    Else
                        chkDenchoUpload.Checked = False
                        chkDenchoUpload.Enabled = False
                    End If
                    m_WRFileChangeFl = True
                    m_WRFileClearFl = False
                End If
                ' This is reached only when the dialog returned OK; cancelling leaves the path and
                ' the button state unchanged.
                Call ChangeKosinBtnStateToCanUse()
            End If

            ' Focus moves past the button whether or not a file was chosen.
            Call Com09.SetFocusToNextControl(Me, Me.btnFileSansyo, True, True, True)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Clears the attached file path. With the web-report option on, a slip whose lblMode is not
    ''' "新規伝票" and whose current file has one of the seven upload extensions gets the checkbox
    ''' ticked but locked, and m_WRFileClearFl set. Every other case unticks and locks the checkbox.
    ''' Without the option, only the path is cleared.
    ''' </summary>
    Private Sub btnFileClear_Click(sender As System.Object, e As System.EventArgs) Handles btnFileClear.Click

        If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
            Dim extension As String = ""
            ' The extension must be read here, before Tag is blanked below. Otherwise it would
            ' always be empty.
            extension = System.IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim).ToLower
            If Me.lblMode.Text <> "新規伝票" Then
                If extension = ".pdf" OrElse extension = ".jpeg" OrElse extension = ".jpg" _
                OrElse extension = ".bmp" OrElse extension = ".png" OrElse extension = ".csv" OrElse extension = ".txt" Then
                    chkDenchoUpload.Checked = True
                    chkDenchoUpload.Enabled = False
                    m_WRFileClearFl = True
                Else
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If
            Else
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If
        End If

        ' Text and Tag are cleared in every case, including when the web-report option is off.
        Me.lblFilePath.Text = ""
        Me.lblFilePath.Tag = ""
        Call ChangeKosinBtnStateToCanUse()

    End Sub

    ''' <summary>
    ''' Opens the attached document. With the web-report option on, a registered document for
    ''' m_HtuOld.HDATA_NO is downloaded from Azure Blob storage. When no such document exists, the
    ''' local path in Tag is opened instead.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked

        Dim strDownLoadDir As String = ""
        Dim strTmpDirNm As String = ""
        'Azure文書管理
        Dim msgText As String = ""

        Try
            ' Each web-report helper returns non-zero on failure and leaves its message in
            ' msgText. Exit Try then jumps straight to Finally, which shows that message.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                'Web報告書接続
                If ConnectToWebReportDB(msgText) <> 0 Then
                    Exit Try
                End If

                'Azureコンテナ情報取得
                If GetWRAzureInfo(msgText) <> 0 Then
                    Exit Try
                End If

                '帳票情報取得
                Dim dsDTInfo As New DataSet
                If GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, CStr(m_HtuOld.HDATA_NO), m_PgTableInfo.PG_NM, dsDTInfo, msgText, "1", "") <> 0 Then
                    Exit Try
                End If

                '帳票情報が存在する場合
                If dsDTInfo.Tables(0).Rows.Count <> 0 AndAlso CStr(dsDTInfo.Tables(0).Rows(0)("CHOBO_ID")).Trim <> "" Then

                    'Iniファイル参照
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", strDownLoadDir) = 0 _
                    And strDownLoadDir <> "" Then
                        strTmpDirNm = strDownLoadDir
                    Else
                        strTmpDirNm = gstrMyTmpDirNm
                    End If

                    'Azure BLobから文書管理ファイルダウンロード
                    If DownloadWRChobo("in", "", m_PgTableInfo.PG_ID, dsDTInfo, strTmpDirNm, msgText) <> 0 Then
                        Exit Try
                    End If

                    'Iniファイル書き込み
                    Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", strTmpDirNm)

                Else
                    If CStr(Me.lblFilePath.Tag).Trim <> "" Then
                        ' COM08_OpenFile on a path opens it in the program associated with the file
                        ' type.
                        COM08_OpenFile(CStr(Me.lblFilePath.Tag).Trim)
                    End If
                End If
            Else
                If CStr(Me.lblFilePath.Tag).Trim <> "" Then
                    COM08_OpenFile(CStr(Me.lblFilePath.Tag).Trim)
                End If
            End If
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '順移動 ADD 2020/07/23
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)

        ' Moves to the neighbouring order slip. PI_ZengoFl = 0 goes to the next lower HTU_NO, and
        ' any other value goes to the next higher one. The search is limited to company gstrKaiCd.
        ' The found slip is loaded and the form switches to a view mode. When there is no
        ' neighbour, a message is shown and the form is left unchanged.
        Dim msgText As String = ""

        Dim intRtn As Integer
        Dim lstHtuHd As New List(Of CLS_D21_Htu.gtypHtuHd)

        'SQL
        Dim sbSQL As New System.Text.StringBuilder
        Dim Ds As DataSet = Nothing

        'キー
        Dim strHtuNo As String = ""
        Dim strHtuNoSeek As String = ""

        Try

            '導入時(発注No = "")の場合はMAXKEY+1にして取得
            strHtuNo = Me.txtHtuNo.Text
            If strHtuNo.Trim = "" Then
                strHtuNo = "999999999"
            End If

            '前伝票
            If PI_ZengoFl = 0 Then
                '前伝票:発注NOの最大値を取得

                'SQL
                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("HTU_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D21_HTU_HD ")
                sbSQL.AppendLine("WHERE ")
                ' The key is left-padded to nine characters before the text comparison. For
                ' example, "123" becomes six spaces plus "123", which sorts below "     1000".
                sbSQL.AppendLine("HTU_NO < '" & Com06_ForSql(strHtuNo.Trim.PadLeft(9), False) & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("HTU_NO DESC ")

                Ds = New DataSet

                'SQL実行
                Select Case gcnnMain.ExecuteAdapter(sbSQL.ToString, Ds, "")
                    Case Com01Def.Com01Err.Ok
                        ' With descending order, row 0 is the nearest lower number. A result of
                        ' Inv is treated as having no earlier slip.
                        strHtuNoSeek = CStr(Ds.Tables(0).Rows(0).Item("HTU_NO"))

                    Case Com01Def.Com01Err.Inv
                        msgText = "一番前の伝票です。"
                        Exit Try
                    Case Else
                        '上記以外は【エラー】
                        msgText = "発注データの読み込みに失敗しました。"
                        Exit Try

                End Select


            Else

                '後伝票:発注NOの最小値を取得

                'SQL
                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("HTU_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D21_HTU_HD ")
                sbSQL.AppendLine("WHERE ")
                sbSQL.AppendLine("HTU_NO > '" & Com06_ForSql(strHtuNo.Trim.PadLeft(9), False) & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("HTU_NO ASC ")

                Ds = New DataSet

                'SQL実行
                Select Case gcnnMain.ExecuteAdapter(sbSQL.ToString, Ds, "")
                    Case Com01Def.Com01Err.Ok

                        ' With ascending order, row 0 is the nearest higher number.
                        strHtuNoSeek = CStr(Ds.Tables(0).Rows(0).Item("HTU_NO"))

                    Case Com01Def.Com01Err.Inv
                        msgText = "一番後の伝票です。"
                        Exit Try
                    Case Else
                        '上記以外は【エラー】
                        msgText = "発注データの読み込みに失敗しました。"
                        Exit Try

                End Select

            End If


            '*今のモードと登録データによって*'
            Select Case m_Mode

                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2

                    ' While btnF5 is enabled, the user must confirm discarding the input. Any
                    ' answer other than Yes leaves through Exit Sub. Finally still runs, but
                    ' msgText is empty, so no box appears.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME,
                                           System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If

                    End If

                    ' Add and edit modes become Edit_1 and delete modes become Delete_1 before
                    ' loading. Other modes are left as they are and get no SubModeEdit_2 call
                    ' below.
                    m_Mode = MyMode.Edit_1

                Case MyMode.Delete_1, MyMode.Delete_2

                    '削除の時に押された⇒照会モードへ
                    m_Mode = MyMode.Delete_1

            End Select

            '発注データの条件を設定
            With m_clsHtu.m_Joken
                ' The conditions are reset first, so no earlier filter leaks in. From and To both
                ' equal the found number, so only slips with that number are returned, newest date
                ' first.
                .Initialize()
                .HtuNo_Fr = strHtuNoSeek
                .HtuNo_To = strHtuNoSeek
                .OrderBy = "HH.DEN_YMD DESC, HH.HDATA_NO DESC"
            End With

            '★発注データの読込
            intRtn = m_clsHtu.GetDenpyoLst(lstHtuHd, msgText, True)
            If intRtn = Com01Def.Com01Err.Ok Then

                Dim intTrgt As Integer = 0

                ' intTrgt starts at 0, so the first (newest) slip is used. When several slips
                ' share the number, ShowSansyoForHtuNo is given the list and intTrgt to choose
                ' among them.
                If lstHtuHd.Count > 1 Then
                    ShowSansyoForHtuNo(lstHtuHd, intTrgt)
                End If


                With lstHtuHd(intTrgt)

                    Me.txtHtuNo.Text = .HTU_NO
                    Me.txtJyuNo.Text = .JYU_NO
                    ' Modified is reset after filling, so the loaded values are not flagged as
                    ' typed by the user.
                    Me.txtJyuNo.Modified = False
                    Me.txtSirskCd.Text = .SIRSK_CD
                    Me.txtSirskCd.Modified = False
                    Me.txtSirskNm1.Text = .SIRSK_NM1
                    Me.txtSirskNm2.Text = .SIRSK_NM2

                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                End With
                ' m_Target keeps the keys of the loaded slip, such as HDATA_NO and JDATA_NO, along
                ' with its flags and memo.
                With m_Target
                    .HDATA_NO = lstHtuHd(intTrgt).HDATA_NO
                    .JDATA_NO = lstHtuHd(intTrgt).JDATA_NO
                    .GENKAKE_FL = lstHtuHd(intTrgt).GENKAKE_FL
                    .TAX_PROC_FL = lstHtuHd(intTrgt).TAX_PROC_FL
                    .MEMO = lstHtuHd(intTrgt).MEMO
                End With

            Else

                ' When loading fails or finds nothing, the header fields are blanked, the tax
                ' setting returns to SeiqSoto and m_Target is reset.
                Me.txtHtuNo.Text = ""
                Me.txtJyuNo.Text = ""
                Me.txtJyuNo.Modified = False
                Me.txtSirskCd.Text = ""
                Me.txtSirskCd.Modified = False
                Me.txtSirskNm1.Text = ""
                Me.txtSirskNm2.Text = ""
                Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                Me.m_Target.Initialize()

                ' Inv, meaning no data, shows no message. Other errors are shown here and msgText
                ' is cleared, so Finally does not show the same text again.
                If intRtn <> Com01Def.Com01Err.Inv Then
                    MessageBox.Show(msgText, C_GAMEN_NAME,
                                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    msgText = ""
                End If

            End If

            ' This runs on both branches, so the number just set is not treated as a user edit.
            Me.txtHtuNo.Modified = False

            '表示する伝票Noのタイトルを発注Noに戻す
            lblDenNo_Title.Text = "発注No"

            Select Case m_Mode

                ' The loaded slip is shown in Edit_2 after add or edit modes and in Delete_2 after
                ' delete modes, so the key fields follow that mode's input rules.
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    Call SubModeEdit_2(MyMode.Edit_2)

                    'UPD START 20180821 入力画面での伝票移動で入力不可モードに入っているのに発注No、仕入先コードは入力可になる。
                Case MyMode.Delete_1, MyMode.Delete_2
                    Call SubModeEdit_2(MyMode.Delete_2)
                    'UPD END 20180821

            End Select

            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name

        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME,
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
