' Handles the keyboard shortcuts, the clear-and-search flow and the closing actions of a search
' dialog that works in several modes and returns the picked row through shared FK02 fields. A
' search checks the checkbox groups when the mode is Hin, then locks the form. It restores the
' FK02 mode and SQL to the values the form started with, empties the grid and starts bgWorker.
' Confirming copies the grid's active row, looked up by index in m_ds.Tables(0), into the FK02
' record for the mode, sets gblnFK02_Select True and closes. In Hin_Multi mode, each pick goes to
' AddRow_spdSub and btnKettei_Click returns them together from m_dtHinMulti.
Imports FKCtrl
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数定義"
#End Region

#Region "メンバー定義"

#End Region

#Region "フォーム全体に係る処理"

#Region "キーイベント"
    ''' <summary>
    ''' キーイベント(KeyDown)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FRM_FK02_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 searches with the configured row limit and F4 clears the conditions and searches with
        ' no limit. F2 and F3 do nothing here and stay unhandled; F2 is caught earlier in
        ' ProcessDialogKey.
        Select Case e.KeyCode
            Case Keys.F1
                btnSearch_Click(Nothing, Nothing, True)
                e.Handled = True
            Case Keys.F2
            Case Keys.F3

            Case Keys.F4
                btnSearchF4_Click(Nothing, Nothing)
                e.Handled = True

            Case Keys.F5
                ' F5 acts only in the multi-select mode; in other modes the key is left unhandled.
                If Me.m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then      '品名検索複数選択モードであれば
                    btnKettei_Click(Nothing, Nothing)
                    e.Handled = True
                End If

            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
                e.Handled = True

            ' Enter moves focus along a fixed route instead of the default behaviour, choosing
            ' targets by which controls are visible, enabled or checked.
            Case Keys.Enter
                ' Cases match the control's Name string, so renaming a control drops it silently
                ' into Case Else.
                Select Case Me.ActiveControl.Name
                    Case "cboJigyou"
                        e.Handled = True
                        ' From the business combo, focus goes to the extraction code when it can
                        ' take input, else to the first product-target checkbox when that panel is
                        ' shown, else to radBassuiCd.
                        If Me.txtBassui1_Cd.Visible = True And Me.txtBassui1_Cd.Enabled = True Then
                            Me.ActiveControl = txtBassui1_Cd
                        ElseIf Me.pnlHinTaisyo.Visible = True Then
                            Me.ActiveControl = chkKousei_Nasi
                        Else
                            Me.ActiveControl = radBassuiCd
                        End If

                    Case "txtBassui1_Cd"
                        e.Handled = True
                        ' The product-target panel takes priority. Otherwise focus goes to
                        ' whichever extraction radio button is checked, with radBassuiNm as the
                        ' fallback.
                        If Me.pnlHinTaisyo.Visible = True Then
                            Me.ActiveControl = chkKousei_Nasi
                        ElseIf Me.radBassuiCd.Checked = True Then
                            Me.ActiveControl = Me.radBassuiCd
                        ElseIf Me.radBassuiKm.Checked = True Then
                            Me.ActiveControl = Me.radBassuiKm
                        Else
                            Me.ActiveControl = Me.radBassuiNm
                        End If

                    Case "radHinTaisyoAll", _
                         "radHinTaisyoSet", _
                         "radHinTaisyoKousei", _
                         "radHinTaisyoIppan"
                        e.Handled = True
                        ' Same radio-button choice as above, so Enter on any target option lands
                        ' on the currently checked extraction option.
                        If Me.radBassuiCd.Checked = True Then
                            Me.ActiveControl = Me.radBassuiCd
                        ElseIf Me.radBassuiKm.Checked = True Then
                            Me.ActiveControl = Me.radBassuiKm
                        Else
                            Me.ActiveControl = Me.radBassuiNm
                        End If

                    Case "spdMain"
                        ' Enter in the grid confirms the active row only when one exists (index 0
                        ' or more); with no active row the key is left unhandled.
                        If Me.spdMain.ActiveSheet.ActiveRowIndex >= 0 Then
                            btnOk_Click(Nothing, Nothing)
                            e.Handled = True
                        End If

                    Case Else
                        ' SelectNextControl moves forward over tab stops, including nested
                        ' controls, and wraps from the last control back to the first, so Enter
                        ' behaves like Tab.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' F2 is consumed here during dialog-key processing, so pressing it anywhere moves focus to the
    ''' fuzzy-search box. Returning True stops further handling, and every other key goes to the
    ''' base implementation.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = Keys.F2 Then
            Me.ActiveControl = txtAimai
            Return True

        Else
            Return MyBase.ProcessDialogKey(keyData)

        End If
    End Function

#End Region   'キーイベント
#End Region   'フォーム全体に係る処理

#Region "条件クリア・検索"
    ''' <summary>
    ''' Resets the conditions: the business combo goes to its first item, and the extraction code
    ''' and all six category code/name pairs are blanked. Then it searches with PI_SesrchTop False,
    ''' so no top-N limit is applied.
    ''' </summary>
    Private Sub btnSearchF4_Click(sender As Object, e As EventArgs) Handles btnSearchF4.Click
        '-----------------------------------------------------------
        '条件指定部分をクリアして再検索
        '-----------------------------------------------------------
        Me.cboJigyou.SelectedIndex = 0

        Me.txtBassui1_Cd.Text = ""
        Me.lblBassui1_Rm.Text = ""

        Me.txtHinBnrCd1.Text = ""
        Me.txtHinBnrCd2.Text = ""
        Me.txtHinBnrCd3.Text = ""
        Me.txtHinBnrCd4.Text = ""
        Me.txtHinBnrCd5.Text = ""
        Me.txtHinBnrCd6.Text = ""

        Me.lblHinBnrNm1.Text = ""
        Me.lblHinBnrNm2.Text = ""
        Me.lblHinBnrNm3.Text = ""
        Me.lblHinBnrNm4.Text = ""
        Me.lblHinBnrNm5.Text = ""
        Me.lblHinBnrNm6.Text = ""

        btnSearch_Click(Nothing, Nothing, False)           '検索

    End Sub
    ''' <summary>
    ''' PI_SesrchTop decides whether the configured top-N limit applies. A button click and F1 both
    ''' leave it True; only the F4 clear-and-search passes False.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs, Optional ByVal PI_SesrchTop As Boolean = True) Handles btnSearch.Click
        '-----------------------------------------------------------
        '処理
        '-----------------------------------------------------------
        Dim strMSGTitle As String = ""  'MSGBOX用Title

        Try
            ' Stops a second search while the worker is still running; the click is ignored with
            ' no message.
            If bgWorker.IsBusy = True Then Exit Sub

            '対象品の場合-----------------------------------------------
            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin Then
                ' When the shared mode is Hin, each of the three checkbox groups needs at least
                ' one tick. The check reads FK02.genmFK02_Mode before it is reset below. Exit Try
                ' jumps straight to Finally, which shows the message, so nothing is locked and the
                ' worker is not started.
                If Me.chkKousei_Nasi.Checked = False And Me.chkKousei_Kansei.Checked = False And Me.chkKousei_Set.Checked = False Then
                    strMSGTitle = "対象は１つ以上チェックをつけてください"
                    Exit Try

                End If

                If Me.chkLot_Normal.Checked = False And Me.chkLot_Lot.Checked = False Then
                    strMSGTitle = "ロット区分は１つ以上チェックをつけてください"
                    Exit Try

                End If

                If Me.chkSyokeihiOff.Checked = False And Me.chkSyokeihiOn.Checked = False Then
                    strMSGTitle = "諸経費には１つ以上チェックをつけてください"
                    Exit Try

                End If

            End If

            ' Disables the form, shows the wait cursor and starts the progress animation. The
            ' Catch block undoes all three if anything below throws before the worker starts.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            '検索SQLおよび環境変数初期値でリセット
            FK02.genmFK02_Mode = Me.m_iniFK02Mode
            ' Each search starts from the mode and SQL the form was opened with, held in
            ' m_iniFK02Mode and m_iniSql, whatever a previous run left in the shared fields.
            FK02.gstrFK02_Sql = Me.m_iniSql

            ' Example: a configured limit of 1000 gives the label "上位1,000件まで表示" through the
            ' "#,##0" format. A limit of 0, or PI_SesrchTop False, sets the top to 0 and leaves
            ' the label blank.
            If PI_SesrchTop = True Then
                FK02.gstrFK02_Top = FK01.gunyMST_SEARCH_TOP
                If FK02.gstrFK02_Top = 0 Then
                    lblSrsrchTop.Text = ""
                Else
                    lblSrsrchTop.Text = "上位" & FK01.gunyMST_SEARCH_TOP.ToString("#,##0") & "件まで表示"
                End If
            Else
                FK02.gstrFK02_Top = 0
                lblSrsrchTop.Text = ""
            End If


            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin Then
                '検索モード：品 の場合はチェックボックスチェック時は都度クリアしない
                If Me.chkSiborikomi.Visible = True And Me.chkSiborikomi.Checked = True Then
                    Me.spdMain.ActiveSheet.RowCount = 0
                Else
                    Me.m_ds.Tables.Clear()
                    Me.spdMain.ActiveSheet.RowCount = 0
                End If
            Else
                Me.m_ds.Tables.Clear()
                Me.spdMain.ActiveSheet.RowCount = 0

            End If

            Me.txtAimai.Text = Trim(Replace(Me.txtAimai.Text, "　", " "))

            ' RunWorkerAsync returns at once, leaving the form disabled and the animation running
            ' while the search continues in the background.
            bgWorker.RunWorkerAsync()

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method itself, so the message names the
            ' handler that caught the error, not the place it was thrown.
            Dim objStTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()  'スタックトレースオブジェクト生成
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)                'スタックフレームオブジェクト取得
            strMSGTitle = ex.Message & vbCrLf & vbCrLf & objStFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStFrame.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            ' Exit Sub inside Catch still runs Finally, which shows the built message.
            Exit Sub

        Finally
            If strMSGTitle <> "" Then
                MessageBox.Show(strMSGTitle, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

#End Region   '条件クリア・検索
#Region "終了処理"
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        '-----------------------------------------------------------
        '指定されたレコードを引数にコピーしFormを閉じる
        '-----------------------------------------------------------
        Dim strMSGTitle As String = ""  'MSGBOX用Title
        Dim dr As DataRow

        Try

            ' With no result table or no rows there is nothing to return, so the method leaves
            ' silently and the form stays open.
            If m_ds.Tables.Count = 0 Then Exit Sub
            If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub

            '品名検索複数選択モード+品名検索複数選択モード当該画面で品名が１つでも選択される場合は詳細検索モードへ（２画面目へ行く）
            If m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                ' In multi-select mode the active row is handed to AddRow_spdSub and the form
                ' stays open; the picks are returned later by btnKettei_Click.
                dr = m_ds.Tables(0).Rows(Me.spdMain.ActiveSheet.ActiveRowIndex)
                AddRow_spdSub(dr)
                Exit Sub
            End If


            FK02.genmFK02_Mode = Me.m_iniFK02Mode
            FK02.gstrFK02_Sql = Me.m_iniSql
            ' The row is taken by the grid's active index, so grid row order must match Tables(0)
            ' row order. An index of -1 or past the end throws into Catch and shows the error
            ' message.
            dr = m_ds.Tables(0).Rows(Me.spdMain.ActiveSheet.ActiveRowIndex)

            ' Each mode fills its own shared record. Toksk and Seqsk both go through SetTokskRec
            ' with different targets, and Sirsk and Sihsk share SetSirskRec the same way.
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    FK02.SetTokskRec(dr, FK02.genmFK02_Mode, FK02.gusrFK02_Toksk)

                Case FK02.FK02Mode.Seqsk
                    FK02.SetTokskRec(dr, FK02.genmFK02_Mode, FK02.gusrFK02_Seqsk)

                Case FK02.FK02Mode.Sirsk
                    FK02.SetSirskRec(dr, FK02.genmFK02_Mode, FK02.gusrFK02_Sirsk)

                Case FK02.FK02Mode.Sihsk
                    FK02.SetSirskRec(dr, FK02.genmFK02_Mode, FK02.gusrFK02_Sihsk)

                Case FK02.FK02Mode.Nounyu
                    FK02.gusrFK02_Nounyu.NOUNYU_CD = Trim(dr("NOUNYU_CD"))
                    FK02.gusrFK02_Nounyu.NOUNYU_NM1 = Trim(dr("NOUNYU_NM1"))
                    FK02.gusrFK02_Nounyu.NOUNYU_NM2 = Trim(dr("NOUNYU_NM2"))
                    FK02.gusrFK02_Nounyu.TOKSK_CD = Trim(dr("TOKSK_CD"))
                    FK02.gusrFK02_Nounyu.NOUNYU_RM = Trim(dr("NOUNYU_RM"))
                    FK02.gusrFK02_Nounyu.POST_NO = Trim(dr("POST_NO"))
                    FK02.gusrFK02_Nounyu.ADR1 = Trim(dr("ADR1"))
                    FK02.gusrFK02_Nounyu.ADR2 = Trim(dr("ADR2"))
                    FK02.gusrFK02_Nounyu.ADR3 = Trim(dr("ADR3"))
                    FK02.gusrFK02_Nounyu.ADR4 = Trim(dr("ADR4"))
                    FK02.gusrFK02_Nounyu.TELNO = Trim(dr("TELNO"))
                    FK02.gusrFK02_Nounyu.FAXNO = Trim(dr("FAXNO"))
                    FK02.gusrFK02_Nounyu.JIGYOU_CD = Trim(dr("JIGYOU_CD"))
                    FK02.gusrFK02_Nounyu.GOTANTOU = Trim(dr("GOTANTOU"))
                    ' SIYO_KBN is converted with CStr rather than trimmed, as are the other code
                    ' columns.
                    FK02.gusrFK02_Nounyu.SIYO_KBN = CStr(dr("SIYO_KBN"))
                Case FK02.FK02Mode.Chokuso
                    FK02.gusrFK02_Chokuso.CHOKUSO_CD = Trim(dr("CHOKUSO_CD"))
                    FK02.gusrFK02_Chokuso.CHOKUSO_NM1 = Trim(dr("CHOKUSO_NM1"))
                    FK02.gusrFK02_Chokuso.CHOKUSO_NM2 = Trim(dr("CHOKUSO_NM2"))
                    FK02.gusrFK02_Chokuso.SIRSK_CD = Trim(dr("SIRSK_CD"))
                    FK02.gusrFK02_Chokuso.CHOKUSO_RM = Trim(dr("CHOKUSO_RM"))
                    FK02.gusrFK02_Chokuso.POST_NO = Trim(dr("POST_NO"))
                    FK02.gusrFK02_Chokuso.ADR1 = Trim(dr("ADR1"))
                    FK02.gusrFK02_Chokuso.ADR2 = Trim(dr("ADR2"))
                    FK02.gusrFK02_Chokuso.ADR3 = Trim(dr("ADR3"))
                    FK02.gusrFK02_Chokuso.ADR4 = Trim(dr("ADR4"))
                    FK02.gusrFK02_Chokuso.TELNO = Trim(dr("TELNO"))
                    FK02.gusrFK02_Chokuso.FAXNO = Trim(dr("FAXNO"))
                    FK02.gusrFK02_Chokuso.JIGYOU_CD = Trim(dr("JIGYOU_CD"))
                    FK02.gusrFK02_Chokuso.SIYO_KBN = CStr(dr("SIYO_KBN"))
                Case FK02.FK02Mode.Unsou
                    FK02.gusrFK02_Unsou.UNSOU_CD = Trim(dr("UNSOU_CD"))
                    FK02.gusrFK02_Unsou.UNSOU_NM = Trim(dr("UNSOU_NM"))
                Case FK02.FK02Mode.Soufu
                    FK02.gusrFK02_Soufu.SOUFU_CD = Trim(dr("SOUFU_CD"))
                    FK02.gusrFK02_Soufu.SOUFU_NM1 = Trim(dr("SOUFU_NM1"))
                    FK02.gusrFK02_Soufu.SOUFU_NM2 = Trim(dr("SOUFU_NM2"))
                    FK02.gusrFK02_Soufu.SOUFU_RM = Trim(dr("SOUFU_RM"))
                    FK02.gusrFK02_Soufu.POST_NO = Trim(dr("POST_NO"))
                    FK02.gusrFK02_Soufu.ADR1 = Trim(dr("ADR1"))
                    FK02.gusrFK02_Soufu.ADR2 = Trim(dr("ADR2"))
                    FK02.gusrFK02_Soufu.TELNO = Trim(dr("TELNO"))

                Case FK02.FK02Mode.Hin
                    FK02.SetHinRec(dr, FK02.gusrFK02_Hin)

                Case FK02.FK02Mode.Tekiyou
                    FK02.gusrFK02_Tekiyou.TEKI_CD = Trim(dr("TEKI_CD"))
                    FK02.gusrFK02_Tekiyou.TEKI_NM1 = Trim(dr("TEKI_NM1"))
                    FK02.gusrFK02_Tekiyou.TEKI_NM2 = Trim(dr("TEKI_NM2"))

                Case FK02.FK02Mode.Koza
                    FK02.gusrFK02_Koza.KOZA_CD = Trim(dr("KOZA_CD"))
                    FK02.gusrFK02_Koza.BANK_CD = Trim(dr("BANK_CD"))
                    FK02.gusrFK02_Koza.SITEN_CD = Trim(dr("SITEN_CD"))
                    ' KOZA_SYU is assigned without conversion or trimming, unlike the other
                    ' account columns.
                    FK02.gusrFK02_Koza.KOZA_SYU = dr("KOZA_SYU")
                    FK02.gusrFK02_Koza.KOZA_SYU_NM = Trim(dr("KOZA_SYU_NM"))
                    FK02.gusrFK02_Koza.KOZA_NO = Trim(dr("KOZA_NO"))
                    FK02.gusrFK02_Koza.KOZA_NM = Trim(dr("KOZA_NM"))
                    FK02.gusrFK02_Koza.BANK_KM = Trim(dr("BANK_KM"))
                    FK02.gusrFK02_Koza.SITEN_KM = Trim(dr("SITEN_KM"))
                    FK02.gusrFK02_Koza.KANAMEIGI = Trim(dr("KANAMEIGI"))
                    FK02.gusrFK02_Koza.YAYOI_HJO = Trim(dr("YAYOI_HJO"))
                    FK02.gusrFK02_Koza.BUGYO_HJO = Trim(dr("BUGYO_HJO"))
                    FK02.gusrFK02_Koza.DAIJIN_HJO = Trim(dr("DAIJIN_HJO"))

                Case FK02.FK02Mode.Busyo
                    ' The department mode stores BUSYO_CD and BUSYO_NM in the record's BNR_CD and
                    ' BNR_NM fields.
                    FK02.gusrFK02_Busyo.BNR_CD = Trim(dr("BUSYO_CD"))
                    FK02.gusrFK02_Busyo.BNR_NM = Trim(dr("BUSYO_NM"))

                ' Toksk_2 copies nothing, yet the code below still sets the selected flag and
                ' closes the form.
                Case FK02.FK02Mode.Toksk_2

            End Select

            ' Setting the flag tells the caller that a record was chosen; btnCancel_Click sets it
            ' False before closing.
            FK02.gblnFK02_Select = True
            Me.Close()


        Catch ex As Exception
            Dim objStTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()  'スタックトレースオブジェクト生成
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)                'スタックフレームオブジェクト取得
            strMSGTitle = ex.Message & vbCrLf & vbCrLf & objStFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStFrame.GetMethod().Name
            Exit Sub

        Finally
            If strMSGTitle <> "" Then
                MessageBox.Show(strMSGTitle, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Returns every row collected in m_dtHinMulti at once. With no table or no rows it leaves
    ''' silently and the form stays open.
    ''' </summary>
    Private Sub btnKettei_Click(sender As Object, e As EventArgs) Handles btnKettei.Click
        '-----------------------------------------------------------
        '品名複数検索を当該画面でした場合（詳細検索モードへ）でスプレッド選択されＯＫボタンを押した場合
        '-----------------------------------------------------------
        Dim strMSGTitle As String = ""  'MSGBOX用Title


        Try
            If Me.m_dtHinMulti Is Nothing = True Then Exit Sub
            If Me.m_dtHinMulti.Rows.Count = 0 Then Exit Sub


            FK02.genmFK02_Mode = Me.m_iniFK02Mode
            FK02.gstrFK02_Sql = Me.m_iniSql

            ' A new list replaces any list left from an earlier selection, so only this run's
            ' picks are returned.
            FK02.gusrFK02Multi_Hin = New List(Of FK02.gtypHin_Rec)

            For intRow As Integer = 0 To Me.m_dtHinMulti.Rows.Count - 1
                Dim usrTemp As FK02.gtypHin_Rec
                ' A variable declared with Dim inside a VB loop keeps its value from the previous
                ' pass. Setting it to Nothing and calling Initialize stops one row's fields
                ' carrying into the next before SetHinRec fills it.
                usrTemp = Nothing
                usrTemp.Initialize()
                Dim r As DataRow = Me.m_dtHinMulti.Rows(intRow)
                FK02.SetHinRec(r, usrTemp)

                ' The record is a structure, so Add stores a copy, and the next pass can reuse
                ' usrTemp without changing entries already in the list.
                FK02.gusrFK02Multi_Hin.Add(usrTemp)

            Next

            FK02.gblnFK02_Select = True
            Me.Close()


        Catch ex As Exception
            Dim objStTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()  'スタックトレースオブジェクト生成
            Dim objStFrame As System.Diagnostics.StackFrame = objStTrace.GetFrame(0)                'スタックフレームオブジェクト取得
            strMSGTitle = ex.Message & vbCrLf & vbCrLf & objStFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStFrame.GetMethod().Name
            Exit Sub

        Finally
            If strMSGTitle <> "" Then
                MessageBox.Show(strMSGTitle, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Cancel, also reached by Escape, closes the form with the selected flag False, so the caller
    ''' treats the dialog as returning nothing.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        FK02.gblnFK02_Select = False
        Me.Close()
    End Sub
#End Region   '終了処理

End Class
