' This part of the lookup form searches master tables and shows the hits in the spread grid. The
' search runs on a background worker. Kana, letter and digit buttons first put prefixes into
' m_kensakuKana, then call btnSearch_Click with True. bgWorker_DoWork splits the fuzzy text into
' terms, picks the leading wildcard and resets the mode and base query from m_iniFK02Mode and
' m_iniSql. It then calls the Search method for the mode, and that method fills m_ds through
' gcnnMain.ExecuteAdapter. bgWorker_RunWorkerCompleted clears the prefixes, binds m_ds.Tables(0)
' to mode-specific columns, keeps the column widths, and sets focus and the OK button. The radio
' buttons set m_Aimai, which decides whether the terms match the code, kana or name column.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the account-master query as TOP clause, base SQL from gstrFK02_Sql, AND filters and
    ''' ORDER BY, and loads it into m_ds. Each filter starts with " AND", so the base SQL must
    ''' already end inside a WHERE clause. It must also end so that "ORDER BY" can be appended
    ''' directly after it.
    ''' </summary>
    Private Sub SearchKoza(ByRef PI_Bassui() As String)

        Dim strBassui As String = ""
        Dim strSQLTop As String = ""

        Dim strMSG As String = ""
        Dim ret As Com01Def.Com01Err
        Dim strErrMSG As String = ""

        Try

            ' A zero gstrFK02_Top means no row limit; a value such as 500 gives "SELECT TOP 500 ".
            If gstrFK02_Top = 0 Then
                strSQLTop += "SELECT "
            Else
                strSQLTop += "SELECT TOP " & CStr(gstrFK02_Top) & " "
            End If

            ' m_Aimai picks the column the terms are matched against. The terms are joined with
            ' AND, so every term must match. Example: text "12 34" with m_TopWiidCard "%" in code
            ' mode gives KOZA_CD LIKE '%12%' AND KOZA_CD LIKE '%34%'. Empty terms, such as those
            ' from doubled spaces or blank input, add no condition.
            Select Case m_Aimai
                Case enmAimai.Cd

                    For Each strBS In PI_Bassui
                        If strBS <> "" Then
                            strBassui += " AND (KO.KOZA_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBS, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km

                    For Each strBS In PI_Bassui
                        If strBS <> "" Then
                            ' The kana-name filter here uses the column's own collation, unlike
                            ' the name filter below.
                            strBassui += " AND (KO.KANAMEIGI LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBS, False) & "%') "
                        End If
                    Next
                Case enmAimai.Nm

                    For Each strBS In PI_Bassui
                        If strBS <> "" Then
                            ' Japanese_CI_AS_KS compares case-insensitively but kana-sensitively,
                            ' so hiragana and katakana spellings do not match each other.
                            strBassui += " AND (KO.KOZA_NM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBS, False) & "%' COLLATE Japanese_CI_AS_KS )"
                        End If
                    Next
            End Select

            strMSG = strSQLTop & gstrFK02_Sql & strBassui

            ' cboSortKey index 1 sorts by kana name; any other index sorts by account code.
            ' cboSortType index 1 means descending; anything else means ascending.
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    strMSG += "ORDER BY KO.KANAMEIGI DESC"
                Else
                    strMSG += "ORDER BY KO.KANAMEIGI ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    strMSG += "ORDER BY KO.KOZA_CD DESC"
                Else
                    strMSG += "ORDER BY KO.KOZA_CD ASC"
                End If
            End If
            ' Ok and Inv are both accepted without a message; any other result shows the
            ' load-failure text.
            ret = gcnnMain.ExecuteAdapter(strMSG, m_ds, "")
            If ret <> Com01Def.Com01Err.Ok And ret <> Com01Def.Com01Err.Inv Then
                strErrMSG = "口座マスタの読み込みに失敗しました。"
            End If
            Exit Sub

        Catch ex As Exception
            ' The StackTrace is created inside the catch, so frame 0 is this method. The message
            ' therefore names this method, not the frame that threw.
            Dim StackF As New StackTrace()
            Dim objFrame As StackFrame = StackF.GetFrame(0)

            strErrMSG = ex.Message & ControlChars.CrLf & vbCrLf & _
                    objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objFrame.GetMethod.Name
            Exit Sub
        Finally
            ' Finally runs after each Exit Sub above, so the message box is the single place where
            ' errors from both the failure check and the catch are shown.
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_MODULE_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same query pattern as SearchKoza, for the department master. It also ORs together any
    ''' prefixes in m_kensakuKana and ANDs that group with the typed-term filters.
    ''' </summary>
    Private Sub SearchBusyo(ByRef PI_Bassui() As String)

        Dim strBassui As String = ""
        Dim strSQLTop As String = ""

        Dim strMSG As String = ""
        Dim ret As Com01Def.Com01Err
        Dim strErrMSG As String = ""

        Try

            If gstrFK02_Top = 0 Then
                strSQLTop += "SELECT "
            Else
                strSQLTop += "SELECT TOP " & CStr(gstrFK02_Top) & " "
            End If

            Select Case m_Aimai
                Case enmAimai.Cd

                    For Each strBS In PI_Bassui
                        If strBS <> "" Then
                            strBassui += " AND (BS.BUSYO_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBS, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km

                    For Each strBS In PI_Bassui
                        If strBS <> "" Then
                            ' Both sides are wrapped in LOWER and use the kana-sensitive,
                            ' case-insensitive collation, so the letter buttons' upper- and
                            ' lower-case prefixes and typed letters of either case find the same
                            ' rows.
                            strBassui += " AND (LOWER(BS.BUSYO_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strBS, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm

                    For Each strBS In PI_Bassui
                        If strBS <> "" Then
                            strBassui += " AND (LOWER(BS.BUSYO_NM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strBS, False) & "%') COLLATE Japanese_CI_AS_KS )"
                        End If
                    Next
            End Select

            '↓ 2021/06/29 特注カナ対応 add
            If m_kensakuKana.Length > 0 Then
                ' m_kensakuKana is filled by the kana, letter and digit buttons and emptied after
                ' every search. An empty array adds no prefix condition here. Example: {"A","a"}
                ' gives AND ( (BUSYO_KM LIKE 'A%') OR (BUSYO_KM LIKE 'a%') ).
                Dim buff As String = ""

                For i As Integer = 0 To m_kensakuKana.Length - 1

                    If i = 0 Then
                        ' The first prefix opens the OR chain without a leading OR; each later one
                        ' is appended with OR.
                        buff = " (BS.BUSYO_KM LIKE '" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        buff = buff & " OR (BS.BUSYO_KM LIKE '" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If

                Next

                ' The OR chain is wrapped in its own parentheses so it binds as one condition
                ' against the AND filters.
                strBassui = strBassui & " AND (" & buff & ") "
            End If
            '↑ 2021/06/29 特注カナ対応 add


            strMSG = strSQLTop & gstrFK02_Sql & strBassui

            ' Department results are always ordered by department code; cboSortKey is not read
            ' here, only the direction from cboSortType.
            If cboSortType.SelectedIndex = 1 Then
                strMSG += "ORDER BY BS.BUSYO_CD DESC"
            Else
                strMSG += "ORDER BY BS.BUSYO_CD ASC"
            End If
            ' Ok and Inv both count as success; any other result gives the department load-failure
            ' message.
            ret = gcnnMain.ExecuteAdapter(strMSG, m_ds, "")
            If ret <> Com01Def.Com01Err.Ok And ret <> Com01Def.Com01Err.Inv Then
                strErrMSG = "部署マスタの読み込みに失敗しました。"
            End If
            Exit Sub

        Catch ex As Exception
            Dim StackF As New StackTrace()
            Dim objFrame As StackFrame = StackF.GetFrame(0)

            strErrMSG = ex.Message & ControlChars.CrLf & vbCrLf & _
                    objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objFrame.GetMethod.Name
            Exit Sub
        Finally
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_MODULE_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    '******************************************************************************
    '*  処理概要　ラジオボタンのイベント                                          *
    '******************************************************************************
    Private Sub radBassuiCd_CheckedChanged(sender As Object, e As EventArgs) Handles radBassuiCd.CheckedChanged

        ' The guard makes a repeat notification for the current mode a no-op, so the typed text is
        ' not wiped needlessly. On a real change the text is cleared, because the old terms were
        ' meant for a different column. The IME mode is then switched to suit the new column.
        If m_Aimai <> enmAimai.Cd Then
            m_Aimai = enmAimai.Cd
            txtAimai.Text = ""
            CType(txtAimai, EditBase).ImeMode = gusrEditerCharSet_MstCd.ImeMode
        End If

    End Sub

    Private Sub radBassuiKm_CheckedChanged(sender As Object, e As EventArgs) Handles radBassuiKm.CheckedChanged

        If m_Aimai <> enmAimai.Km Then
            m_Aimai = enmAimai.Km
            txtAimai.Text = ""
            ' The kana column is searched with half-width katakana input.
            CType(txtAimai, EditBase).ImeMode = ImeMode.KatakanaHalf
        End If

    End Sub

    Private Sub radBassuiNm_CheckedChanged(sender As Object, e As EventArgs) Handles radBassuiNm.CheckedChanged

        If m_Aimai <> enmAimai.Nm Then
            m_Aimai = enmAimai.Nm
            txtAimai.Text = ""
            ' The name column is searched with hiragana input.
            CType(txtAimai, EditBase).ImeMode = ImeMode.Hiragana
        End If

    End Sub

    '******************************************************************************
    '*  処理概要　クリアボタンクリック                                            *
    '******************************************************************************
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' Only the business combo, the fuzzy text and the code/label pair are reset; m_Aimai, the
        ' sort combos and m_kensakuKana keep their values.
        cboJigyou.SelectedIndex = 0
        txtAimai.Text = ""
        txtBassui1_Cd.Text = ""
        lblBassui1_Rm.Text = ""

    End Sub

    '******************************************************************************
    '*  処理概要　マウスダブルクリック時処理                                      *
    '******************************************************************************
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' A double-click acts like pressing OK. Sender and e are passed as Nothing, so btnOk_Click
        ' must not rely on them.
        Call btnOk_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    '''  2020/4/3 add
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub spdMain_Enter(sender As Object, e As EventArgs) Handles spdMain.Enter

    End Sub
    ''' <summary>
    ''' 2020/4/3 add
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub spdMain_Leave(sender As Object, e As EventArgs) Handles spdMain.Leave

    End Sub

    '******************************************************************************
    '*  処理概要　検索スレッド                                                    *
    '******************************************************************************
    Private Sub bgWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Dim strErrMSG As String = ""
        Dim strBassui() As String


        Try
            ' -255 is stored as the worker result and later read back as an Integer by the
            ' completion handler.
            e.Result = -255

            ' The VB Split on a single space returns one empty element for blank input. For
            ' example, "ab  cd" gives {"ab","","cd"}, and the Search methods skip the empty
            ' elements.
            strBassui = Split(txtAimai.Text, " ")

            ' Index 0 puts "%" before each term, which means "contains". Any other index leaves it
            ' empty, which means "starts with". This matches the label set in
            ' cboBasyo_SelectedIndexChanged.
            If cboBasyo.SelectedIndex = 0 Then
                m_TopWiidCard = "%"
            Else
                m_TopWiidCard = ""
            End If

            ' Mode and base SQL are copied from the form's initial values before every search, so
            ' the shared globals always describe this form's lookup when the Search methods read
            ' them.
            genmFK02_Mode = m_iniFK02Mode
            gstrFK02_Sql = m_iniSql

            '手入力
            Select Case genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    Call SearchToksk(strBassui)
                Case FK02.FK02Mode.Seqsk
                    Call SearchSeqsk(strBassui)
                Case FK02.FK02Mode.Sirsk
                    Call SearchSirsk(strBassui)

                Case FK02.FK02Mode.Sihsk
                    Call SearchSihsk(strBassui)
                Case FK02.FK02Mode.Nounyu
                    Call SearchNounyu(strBassui)
                Case FK02.FK02Mode.Chokuso
                    Call SearchChokuso(strBassui)
                Case FK02.FK02Mode.Unsou
                    Call SearchUnsou(strBassui)
                Case FK02.FK02Mode.Soufu
                    Call SearchSoufu(strBassui)
                Case FK02.FK02Mode.Hin
                    Call SearchHin(strBassui)
                ' Single and multi item lookups run the same item search; they differ only in how
                ' the completion handler uses the result.
                Case FK02.FK02Mode.Hin_Multi
                    Call SearchHin(strBassui)
                Case FK02.FK02Mode.Tekiyou
                    Call SearchTekiyou(strBassui)
                Case FK02.FK02Mode.Koza
                    Call SearchKoza(strBassui)
                Case FK02.FK02Mode.Busyo
                    Call SearchBusyo(strBassui)
                ' Toksk_2 runs no query, so m_ds keeps whatever it already held.
                Case FK02.FK02Mode.Toksk_2

            End Select

            Exit Sub

        Catch ex As Exception
            ' As in the Search methods, frame 0 of a StackTrace built here is this worker method
            ' itself.
            Dim StackF As New StackTrace()
            Dim objFrame As StackFrame = StackF.GetFrame(0)

            strErrMSG = ex.Message & ControlChars.CrLf & vbCrLf & _
                    objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objFrame.GetMethod.Name
            Exit Sub

        Finally
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '******************************************************************************
    '*  処理概要　検索スレッド　処理中                                            *
    '******************************************************************************
    Private Sub bgWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged


    End Sub

    '******************************************************************************
    '*  処理概要　検索スレッド　処理完了時                                        *
    '******************************************************************************
    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted


        Dim strErrMSG As String = ""


        Try

            ' The prefixes are cleared first, before any early exit, so a later typed search does
            ' not carry a previous button's prefix filter.
            m_kensakuKana = {}  'クリア    2021/06/29 特注カナ対応 add

            ' With no table or no columns there is nothing to bind, so the grid is left untouched;
            ' Finally still re-enables the form.
            If m_ds.Tables.Count = 0 Then Exit Sub
            If m_ds.Tables(0).Columns.Count = 0 Then Exit Sub

            ' The mode is reread from the initial value so the binding below matches the query run
            ' in DoWork.
            genmFK02_Mode = m_iniFK02Mode
            gstrFK02_Sql = m_iniSql

            '行幅情報を保持
            'スプレッドの行幅情報を保持
            Dim colWidth As List(Of Single) = New List(Of Single)
            ' Column widths are saved before the data source is replaced and restored afterwards,
            ' so the grid keeps the widths it had before the search.
            Dim c As Integer
            For c = 0 To spdMain.ActiveSheet.ColumnCount - 1 Step 1
                colWidth.Add(spdMain.ActiveSheet.Columns(c).Width)
            Next

            ' Each mode binds the result columns by name to fixed grid column positions, then
            ' calls that mode's column-setup method. The column names must match those returned by
            ' the corresponding query.
            Select Case genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "TOKSK_CD")
                        .BindDataColumn(1, "TOKSK_KM")
                        .BindDataColumn(2, "TOKSK_NM1")
                        .BindDataColumn(3, "TOKSK_NM2")

                        Call SetColToksk()

                    End With

                Case FK02.FK02Mode.Seqsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "TOKSK_CD")
                        .BindDataColumn(1, "TOKSK_KM")
                        .BindDataColumn(2, "TOKSK_NM1")
                        .BindDataColumn(3, "TOKSK_NM2")

                        Call SetColSeqsk()

                    End With

                Case FK02.FK02Mode.Sirsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "SIRSK_CD")
                        .BindDataColumn(1, "SIRSK_KM")
                        .BindDataColumn(2, "SIRSK_NM1")
                        .BindDataColumn(3, "SIRSK_NM2")

                        Call SetColSirsk()

                    End With

                ' Payee mode shows the same supplier columns and layout as supplier mode.
                Case FK02.FK02Mode.Sihsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "SIRSK_CD")
                        .BindDataColumn(1, "SIRSK_KM")
                        .BindDataColumn(2, "SIRSK_NM1")
                        .BindDataColumn(3, "SIRSK_NM2")

                        Call SetColSirsk()

                    End With

                Case FK02.FK02Mode.Nounyu
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "NOUNYU_CD")
                        .BindDataColumn(1, "NOUNYU_NM1")
                        .BindDataColumn(2, "NOUNYU_NM2")
                        .BindDataColumn(3, "TOKSK_CD")
                        .BindDataColumn(4, "TOKSK_RM")

                        Call SetColNounyu()

                    End With

                Case FK02.FK02Mode.Chokuso
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "CHOKUSO_CD")
                        .BindDataColumn(1, "CHOKUSO_NM1")
                        .BindDataColumn(2, "CHOKUSO_NM2")
                        .BindDataColumn(3, "SIRSK_CD")
                        .BindDataColumn(4, "SIRSK_RM")

                        Call SetColChokuso()

                    End With

                Case FK02.FK02Mode.Unsou
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "UNSOU_CD")
                        .BindDataColumn(1, "UNSOU_NM")

                        Call SetColUnsou()

                    End With

                Case FK02.FK02Mode.Soufu
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "SOUFU_CD")
                        .BindDataColumn(1, "SOUFU_NM1")
                        .BindDataColumn(2, "SOUFU_NM2")

                        Call SetColSoufu()

                    End With

                Case FK02.FK02Mode.Hin
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        ' Grid column 1 is not bound to a data column here.
                        .BindDataColumn(0, "HIN_CD")
                        'PADデータから商品名を表示する仕様に変更
                        .BindDataColumn(2, "HIN_NM")
                        .BindDataColumn(3, "HIN_NM2")

                        Call SetColHin()

                    End With


                Case FK02.FK02Mode.Hin_Multi
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "HIN_CD")
                        'PADデータから商品名を表示する仕様に変更
                        .BindDataColumn(2, "HIN_NM")
                        .BindDataColumn(3, "HIN_NM2")
                        Call SetColHin()

                    End With

                Case FK02.FK02Mode.Tekiyou
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "TEKI_CD")
                        .BindDataColumn(1, "TEKI_NM1")
                        .BindDataColumn(2, "TEKI_NM2")

                        Call SetColTekiyou()

                    End With

                Case FK02.FK02Mode.Koza
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "KOZA_CD")
                        .BindDataColumn(1, "KOZA_NM")
                        .BindDataColumn(2, "KOZA_SYU_NM")
                        .BindDataColumn(3, "KANAMEIGI")

                        Call SetColKoza()

                    End With

                Case FK02.FK02Mode.Busyo
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        .BindDataColumn(0, "BUSYO_CD")
                        .BindDataColumn(1, "BUSYO_NM")

                        Call SetColBusyo()

                    End With

                ' Toksk_2 binds nothing and leaves the grid's data source as it was.
                Case FK02.FK02Mode.Toksk_2


            End Select
            ' The worker result read back here is the value set at the start of DoWork.
            Dim intActionSw As Integer = CInt(e.Result)

            'スプレッドの行幅情報を設定
            For c = 0 To spdMain.ActiveSheet.ColumnCount - 1 Step 1
                ' The saved list is indexed by the new column count, so the rebind must not add
                ' columns. Otherwise Item throws and the catch shows the error.
                spdMain.ActiveSheet.Columns(c).Width = colWidth.Item(c)
            Next

            ' With results, focus goes to the grid and OK is enabled. With none, OK stays disabled
            ' and focus returns to the active search-mode radio button so the user can refine the
            ' search.
            If (spdMain.ActiveSheet.Rows.Count) > 0 Then
                Me.ActiveControl = spdMain
                btnOk.Enabled = True
            Else
                If radBassuiCd.Checked Then
                    Me.ActiveControl = radBassuiCd
                ElseIf radBassuiKm.Checked Then
                    Me.ActiveControl = radBassuiKm
                Else
                    Me.ActiveControl = radBassuiNm
                End If
                btnOk.Enabled = False
            End If
            Exit Sub

        Catch ex As Exception
            'キャッチ例外時処理
            Dim StackF As New StackTrace()
            Dim objFrame As StackFrame = StackF.GetFrame(0)

            strErrMSG = ex.Message & ControlChars.CrLf & vbCrLf & _
                    objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objFrame.GetMethod.Name
            Exit Sub
        Finally

            ' This runs on every exit path, including the early exits above. It re-enables the
            ' form, restores the cursor and closes the progress display before any error message
            ' is shown.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '処理経過ダイアログへの処理終了通知
            Ani_ProgressRev1.EndDsp()

            'エラー発生時、エラーメッセージ編集
            If strErrMSG <> "" Then

                MessageBox.Show(strErrMSG, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        End Try

    End Sub

    '******************************************************************************
    '*  処理概要　検索対象が部署マスタか口座マスタの時に表示                      *
    '******************************************************************************
    Private Sub cboBasyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBasyo.SelectedIndexChanged
        ' The label follows the wildcard choice made in DoWork: index 0 means the term may appear
        ' anywhere, and other indexes mean it must start the value.
        If cboBasyo.SelectedIndex = 0 Then
            lblFukumu.Text = "含む"
        Else
            lblFukumu.Text = "始まる"
        End If
    End Sub


    ''' <summary>
    ''' 2021/06/29 特注カナ対応 add
    ''' 直接入力のかな対応
    ''' 半角カナはIME設定でかな入力によっては設定ができないため
    ''' 対象文字をあらかじめ定義し設定する
    ''' 例）古川の場合　は元々の検索（ｶﾜｶｼﾜ，ｶﾜカシワ、カワカシワ）に加え
    '''                      設定されたカナ（あ、い、う、え、お、ア．イ．ウ．エ．オ）にてOR条件で検索する
    ''' 但し大文字小文字対応も考慮し下記文字を開始文字とする
    ''' ｶｷｸｹｺ、カキクケコ、カキクケコ、ｶﾞｷﾞｸﾞｹﾞｺﾞ、ガギグゲゴ、ガギグゲゴ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnA_Click(sender As Object, e As EventArgs) Handles btnMa.Click, btnHa.Click, btnYa.Click, btnNa.Click, btnRa.Click, btnTa.Click, btnWa.Click, btnSa.Click, btnKa.Click, btnAa.Click

        ' One handler serves all ten kana buttons and picks the prefix list by the clicked
        ' control's Name. Each list gives the row's starts in half-width katakana, hiragana and
        ' full-width katakana, and some rows add their voiced or semi-voiced forms. A name that
        ' matches no case leaves m_kensakuKana unchanged.
        Dim ctlName As String = CType(sender, Control).Name

        Select Case ctlName

            Case "btnAa"
                '半角カタカナの一般的に使用するのは「あ」行のみ
                'ア、アと開始する場合　特注カタカナ検索を実施しない場合は下記すべてがHITする
                'ｱｲｳｴｵあいうえおアイウエＯ
                m_kensakuKana = {"ｱ", "ｲ", "ｳ", "ｴ", "ｵ", "あ", "い", "う", "え", "お", "ア", "イ", "ウ", "エ", "オ"}

            Case "btnKa"
                '例）古川、川崎、川島等
                '他にも「が」行、「ガ」行を検索対象とする
                'カ、キ、ク、ケ、コからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ｶ", "ｷ", "ｸ", "ｹ", "ｺ", "か", "き", "く", "け", "こ",
                                 "カ", "キ", "ク", "ケ", "コ", "ｶﾞ", "ｷﾞ", "ｸﾞ", "ｹﾞ", "ｺﾞ",
                                 "が", "ぎ", "ぐ", "げ", "ご", "ガ", "ギ", "グ", "ゲ", "ゴ"}

            Case "btnSa"
                'サ、シ、ス、セ、ソと開始する場合　特注カタカナ検索を実施しない場合は下記すべてがHITする
                '例）澤、清、鈴木、世界
                '他にも「ざ」行、「ザ」行を検索対象とする
                'サ、シ、ス、セ、ソからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ｻ", "ｼ", "ｽ", "ｾ", "ｿ", "さ", "し", "す", "せ", "そ",
                                 "サ", "シ", "ス", "セ", "ソ", "ｻﾞ", "ｼﾞ", "ｽﾞ", "ｾﾞ", "ｿﾞ",
                                 "ざ", "じ", "ず", "ぜ", "ぞ", "ザ", "ジ", "ズ", "ゼ", "ゾ"}

            Case "btnTa"
                'タ、チ、ツ、テ、トと開始する場合は特注カタカナ検索を実施しない場合は下記が取得できない
                '例）立井、土井、津川
                '他にも「だ」行、「ダ」行を検索対象とする
                'タ、チ、ツ、テ、トからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾀ", "ﾁ", "ﾂ", "ﾃ", "ﾄ", "た", "ち", "つ", "て", "と",
                                 "タ", "チ", "ツ", "テ", "ト", "ﾀﾞ", "ﾁﾞ", "ﾂﾞ", "ﾃﾞ", "ﾄﾞ",
                                 "だ", "ぢ", "づ", "で", "ど", "ダ", "ヂ", "ヅ", "デ", "ド"}

            ' This row has 15 prefixes and no voiced forms, so it produces 15 OR'd LIKE conditions
            ' in SearchBusyo. The ha row, with voiced and semi-voiced forms, produces 45.
            Case "btnNa"
                'ナ、ニ、ヌ、ネ、ノと開始する場合　特注カタカナ検索を実施しない場合は下記脱字が取得できない
                '例）那須、沼田、野本
                'ナ、ニ、ヌ、ネ、ノからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾅ", "ﾆ", "ﾇ", "ﾈ", "ﾉ", "な", "に", "ぬ", "ね", "の",
                                 "ナ", "ニ", "ヌ", "ネ", "ノ"}

            Case "btnHa"
                'ハ、ヒ、フ、ヘ、ホと開始する場合は本来の検索以外に下記が取得できない
                '例）葉山、平田、福田、別府、本木
                '他にも下記を検索する
                'ば、びぶべぼ、バ、ビ、ブ、ベ、ボ
                'ぱ、ぴぷぺぽ、パ、ピ、プ、ペ、ポ
                'ハ、ヒ、フ、ヘ、ホからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾊ", "ﾋ", "ﾌ", "ﾍ", "ﾎ", "は", "ひ", "ふ", "へ", "ほ", "ハ", "ヒ", "フ", "ヘ", "ホ",
                                 "ﾊﾞ", "ﾋﾞ", "ﾌﾞ", "ﾍﾞ", "ﾎﾞ", "ば", "び", "ぶ", "べ", "ぼ", "バ", "ビ", "ブ", "ベ", "ボ",
                                 "ﾊﾟ", "ﾋﾟ", "ﾌﾟ", "ﾍﾟ", "ﾎﾟ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ", "パ", "ピ", "プ", "ペ", "ポ"}

            Case "btnMa"
                'マ行
                '例）前田、三田、室田、明智、望、本木
                'マ、ミ、ム、メ、モからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾏ", "ﾐ", "ﾑ", "ﾒ", "ﾓ", "ま", "み", "む", "め", "も", "マ", "ミ", "ム", "メ", "モ"}

            Case "btnYa"
                'ヤ行
                '例）宮本、宮野、柳 山内、山崎、ヤ角
                'ヤ、ユ、ヨからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾔ", "ﾕ", "ﾖ", "や", "ゆ", "よ", "ヤ", "ユ", "ヨ"}

            Case "btnRa"
                'ラ行
                '例）李、篠、六車、蕨
                'ラ、リ、ル、レ、ロからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾗ", "ﾘ", "ﾙ", "ﾚ", "ﾛ", "ら", "り", "る", "れ", "ろ", "ラ", "リ", "ル", "レ", "ロ"}

            Case "btnWa"
                'ワ行
                '例）渡辺、音羽、綿貫
                'ワ、ヲ、ンからの大文字小文字、半角ﾊﾟﾀとカタの組み合わせのループ
                m_kensakuKana = {"ﾜ", "ｦ", "ﾝ", "わ", "を", "ん", "ワ", "ヲ", "ン"}

        End Select

        ' The True argument to btnSearch_Click is set by every button handler in this part of the
        ' form; typed searches reach DoWork with m_kensakuKana as the completion handler last left
        ' it, which is empty.
        btnSearch_Click(Nothing, Nothing, True)

    End Sub

    ''' <summary>
    ''' 2021/06/29 特注カナ対応 add
    ''' 英数字押下時の検索file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnAlphaA_Click(sender As Object, e As EventArgs) Handles btnAlphaA.Click, btnAlphaB.Click, btnAlphaC.Click, btnAlphaD.Click, btnAlphaE.Click, btnAlphaF.Click, btnAlphaG.Click, btnAlphaH.Click, btnAlphaI.Click, btnAlphaJ.Click, btnAlphaK.Click, btnAlphaL.Click, btnAlphaM.Click, btnAlphaN.Click, btnAlphaO.Click, btnAlphaP.Click, btnAlphaQ.Click, btnAlphaR.Click, btnAlphaS.Click, btnAlphaT.Click, btnAlphaU.Click, btnAlphaV.Click, btnAlphaW.Click, btnAlphaX.Click, btnAlphaY.Click, btnAlphaZ.Click

        ' The letter comes from the last character of the control name, so a button named
        ' btnAlphaQ searches with the prefixes {"Q","q"}. This depends on every handled button's
        ' name ending in its letter.
        Dim ctlName As String = CType(sender, Control).Name

        Dim searchStr As String = ctlName.Substring(ctlName.Length - 1, 1)
        Dim searchStrSub As String = searchStr.ToLower()

        m_kensakuKana = {searchStr, searchStrSub}
        btnSearch_Click(Nothing, Nothing, True)

    End Sub
    Private Sub btnNum0_Click(sender As Object, e As EventArgs) Handles btnNum0.Click, btnNum1.Click, btnNum2.Click, btnNum3.Click, btnNum4.Click, btnNum5.Click, btnNum6.Click, btnNum7.Click, btnNum8.Click, btnNum9.Click

        Dim ctlName As String = CType(sender, Control).Name

        ' Digit buttons take the digit from the end of their name as well; btnNum7 gives the
        ' single prefix {"7"}, since digits have no case.
        Dim searchStr As String = ctlName.Substring(ctlName.Length - 1, 1)
        m_kensakuKana = {searchStr}
        btnSearch_Click(Nothing, Nothing, True)

    End Sub

    ''' <summary>
    ''' Showing the kana row also makes btnKanaHenko visible. Hiding the row leaves btnKanaHenko as
    ''' it is.
    ''' </summary>
    Private Sub ChangeVisible_btnAa(PI_visible As Boolean)

        If PI_visible And Not (Me.btnKanaHenko.Visible) Then
            Me.btnKanaHenko.Visible = True
        End If

        Me.btnAa.Visible = PI_visible
        Me.btnKa.Visible = PI_visible
        Me.btnSa.Visible = PI_visible
        Me.btnTa.Visible = PI_visible
        Me.btnNa.Visible = PI_visible
        Me.btnHa.Visible = PI_visible
        Me.btnMa.Visible = PI_visible
        Me.btnYa.Visible = PI_visible
        Me.btnRa.Visible = PI_visible
        Me.btnWa.Visible = PI_visible

    End Sub
    Private Sub ChangeVisible_btnAlpha(PI_visible As Boolean)

        ' Like the kana row, showing the letters forces btnKanaHenko visible, and hiding them does
        ' not hide it.
        If PI_visible And Not (Me.btnKanaHenko.Visible) Then
            Me.btnKanaHenko.Visible = True
        End If
        ' When shown, the letter buttons are moved to the kana row's Top, so they take that row's
        ' place. Hiding them leaves their Top unchanged.
        If PI_visible Then
            Me.btnAlphaA.Top = Me.btnAa.Top
            Me.btnAlphaB.Top = Me.btnAa.Top
            Me.btnAlphaC.Top = Me.btnAa.Top
            Me.btnAlphaD.Top = Me.btnAa.Top
            Me.btnAlphaE.Top = Me.btnAa.Top
            Me.btnAlphaF.Top = Me.btnAa.Top
            Me.btnAlphaG.Top = Me.btnAa.Top
            Me.btnAlphaH.Top = Me.btnAa.Top
            Me.btnAlphaI.Top = Me.btnAa.Top
            Me.btnAlphaJ.Top = Me.btnAa.Top
            Me.btnAlphaK.Top = Me.btnAa.Top
            Me.btnAlphaL.Top = Me.btnAa.Top
            Me.btnAlphaM.Top = Me.btnAa.Top
            Me.btnAlphaM.Top = Me.btnAa.Top
            Me.btnAlphaN.Top = Me.btnAa.Top
            Me.btnAlphaO.Top = Me.btnAa.Top
            Me.btnAlphaP.Top = Me.btnAa.Top
            Me.btnAlphaQ.Top = Me.btnAa.Top
            Me.btnAlphaR.Top = Me.btnAa.Top
            Me.btnAlphaS.Top = Me.btnAa.Top
            Me.btnAlphaT.Top = Me.btnAa.Top
            Me.btnAlphaU.Top = Me.btnAa.Top
            Me.btnAlphaV.Top = Me.btnAa.Top
            Me.btnAlphaW.Top = Me.btnAa.Top
            Me.btnAlphaX.Top = Me.btnAa.Top
            Me.btnAlphaY.Top = Me.btnAa.Top
            Me.btnAlphaZ.Top = Me.btnAa.Top
        End If

        ' Visibility is applied whether showing or hiding, so one call switches all the letter
        ' buttons together.
        Me.btnAlphaA.Visible = PI_visible
        Me.btnAlphaB.Visible = PI_visible
        Me.btnAlphaC.Visible = PI_visible
        Me.btnAlphaD.Visible = PI_visible
        Me.btnAlphaE.Visible = PI_visible
        Me.btnAlphaF.Visible = PI_visible
        Me.btnAlphaG.Visible = PI_visible
        Me.btnAlphaH.Visible = PI_visible
        Me.btnAlphaI.Visible = PI_visible
        Me.btnAlphaJ.Visible = PI_visible
        Me.btnAlphaK.Visible = PI_visible
        Me.btnAlphaL.Visible = PI_visible
        Me.btnAlphaM.Visible = PI_visible
        Me.btnAlphaM.Visible = PI_visible
        Me.btnAlphaN.Visible = PI_visible
        Me.btnAlphaO.Visible = PI_visible
        Me.btnAlphaP.Visible = PI_visible
        Me.btnAlphaQ.Visible = PI_visible
        Me.btnAlphaR.Visible = PI_visible
        Me.btnAlphaS.Visible = PI_visible
        Me.btnAlphaT.Visible = PI_visible
        Me.btnAlphaU.Visible = PI_visible
        Me.btnAlphaV.Visible = PI_visible
        Me.btnAlphaW.Visible = PI_visible
        Me.btnAlphaX.Visible = PI_visible
        Me.btnAlphaY.Visible = PI_visible
        Me.btnAlphaZ.Visible = PI_visible

    End Sub

End Class
