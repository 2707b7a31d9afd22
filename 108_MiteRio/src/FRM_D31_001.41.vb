' Runs the title-bar menu, the display and function settings, and a background wait for a program
' launch for the D31 slip-entry form. A BackgroundWorker repeatedly queries the active-program
' table through ReadPgHandle, and its completion handler re-enables the form and reports any
' error. SetMyTitleMenu builds the menu and routes every click to TitleMenuItem_Click, which
' dispatches on the item's Tag or its Text. The settings dialog path applies the display settings
' to controls and spread columns and stores each flag through FK01_WriteUnyoInfo. ReadUnyo_Settei
' reads those stored flags back into g_Settei, so keys written on one side must match the names
' read on the other.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports CMN_Tool.FFSET
Imports CMN_Tool.CellType

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001



#Region "定数宣言"

#End Region

#Region "メンバー変数"

    'スプレッドの固有情報

#End Region

#Region "コントロール"

#End Region

#Region "バックグラウンドプロセス用処理(システムマスタを使わないMDLのための負荷軽減バージョン）"

    ''' <summary>
    ''' Polls ReadPgHandle until it reports a row, stops early on any error result, and leaves its
    ''' outcome in e.Result for bgwKick_NoWait_RunWorkerCompleted.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try

            ' -255 stays the result on every path that does not reach the end of the loop, so the
            ' completion handler treats it as a failure.
            e.Result = -255

            m_BgKick_NoWait.ErrMsg = ""

            Dim retryCnt As Integer = 0

            ' Pauses with Sleep(100) before each query, so the first check is not made at the
            ' instant the worker starts.
            Do
                Sleep(100)

                ' ReadPgHandle returns 0 when the query succeeds, 15 when the adapter reports Inv,
                ' and -255 with a message otherwise; only 15 keeps the loop going.
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0
                        Exit Do
                    Case 15
                        retryCnt += 1
                        ' The counter is checked after the increment, so the loop leaves on the
                        ' 501st result of 15. It leaves by the same Exit Do as a found row and
                        ' reaches the same e.Result = 0.
                        If retryCnt > 500 Then
                            Exit Do
                        End If
                    Case Else
                        ' Leaves with e.Result still -255, and with the message ReadPgHandle put
                        ' in ErrMsg for the completion handler to show.
                        Exit Sub
                End Select
            Loop

            ' Reached after a found row or after the retry limit.
            e.Result = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message carries the type and
            ' method name where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork and turns a non-zero result into a warning box.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            ' A worker message takes precedence; the generic text is used only when the worker
            ' failed without setting one.
            If CInt(e.Result) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' Only the Mst_NoWait task type re-enables the form here. The form is enabled before
            ' the message box is shown, so the warning is not raised over a disabled window.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' N秒間隔で起動PGテーブル(C14_ACTIVE_PG)にレコードがあるか調べる　リトライカウントオーバまたはエラーが起きるかレコードが在ることが確認できたら処理を抜ける
    ''' </summary>
    ''' <param name="PI_PgId"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String

        Dim r As Com01Def.Com01Err

        Dim DS1 As DataSet = Nothing
        ' -255 is returned for an empty program ID, a failed read or an exception, and PO_ErrMsg
        ' is set on those paths.
        Dim RtnCode As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Trimming first means an ID of only spaces counts as empty and skips the query.
            PI_PgId = Trim(PI_PgId)

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND "
            strSQL = strSQL & "FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "

            ' Rows with HWND 0 are excluded, so only entries with a non-zero handle count.
            strSQL = strSQL & " HWND <> 0 AND "

            ' Each value has its single quotes doubled, so a value containing an apostrophe stays
            ' inside its SQL string literal.
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            DS1 = New DataSet

            ' Inv is mapped to 15, which is the only code the polling loop retries. Any other
            ' failure gives -255 with a read-failure message.
            r = gcnnMain.ExecuteAdapter(strSQL, DS1, "")
            If r <> Com01Def.Com01Err.Ok Then

                If r = Com01Def.Com01Err.Inv Then
                    RtnCode = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            'データがあった
            RtnCode = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' The dispose step has its own Try, so an error here cannot replace RtnCode or
            ' PO_ErrMsg.
            Try
                If Not DS1 Is Nothing Then
                    DS1.Dispose()
                    DS1 = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try

        Return RtnCode

    End Function


#End Region

#Region "前後伝票制御・共通プロパティ"

    ''' <summary>
    ''' Adds slip navigation and an "other" submenu to the base title menu. Every item is then wired
    ''' to TitleMenuItem_Click, which must recognise each item by its Text.
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Dim strErrMsg As String = ""

        Try

            ' The base menu is built first, and its items are also wired by the loop below because
            ' that loop walks all top-level items.
            FK01_SetTitleMenu(titleMenu)   'タイトルのメニュー生成

            Dim MI1 As ToolStripMenuItem
            Dim MI11 As ToolStripMenuItem
            Dim MI12 As ToolStripMenuItem
            Dim MI13 As ToolStripMenuItem
            Dim MI21 As ToolStripMenuItem
            Dim MI23 As ToolStripMenuItem

            MI1 = New ToolStripMenuItem : With MI1 : .Text = "前伝票(&J)" : End With : titleMenu.Items.Add(MI1)
            MI1 = New ToolStripMenuItem : With MI1 : .Text = "後伝票(&K)" : End With : titleMenu.Items.Add(MI1)
            ' MI1 is reused for all three items, so after this line it refers to the "その他" item,
            ' and the submenu items below are attached to it.
            MI1 = New ToolStripMenuItem : With MI1 : .Text = "その他(&O)" : End With : titleMenu.Items.Add(MI1)

            'その他メニュー
            MI11 = New ToolStripMenuItem : With MI11 : .Text = "仕入先債務情報を表示(&U)" : End With : MI1.DropDownItems.Add(MI11)
            MI12 = New ToolStripMenuItem : With MI12 : .Text = "伝票設定(&D)" : End With : MI1.DropDownItems.Add(MI12)
            MI13 = New ToolStripMenuItem : With MI13 : .Text = "フォントサイズ大(&B)" : End With : MI1.DropDownItems.Add(MI13)
            MI21 = New ToolStripMenuItem : With MI21 : .Text = "フォントサイズ小(&S)" : End With : MI1.DropDownItems.Add(MI21)
            MI23 = New ToolStripMenuItem : With MI23 : .Text = "明細列幅クリア(&W)" : End With : MI1.DropDownItems.Add(MI23)

            'イベント振り分け
            For i As Integer = 0 To titleMenu.Items.Count - 1
                ' Handlers are attached to each top-level menu item and to its direct dropdown
                ' items only; deeper levels are not wired. The "その他" parent also gets the handler,
                ' but its text has no case below and it has no Tag, so clicking it does nothing.
                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim MI As ToolStripMenuItem = DirectCast(titleMenu.Items(i), ToolStripMenuItem)
                    For j As Integer = 0 To MI.DropDownItems.Count - 1
                        AddHandler MI.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 前後伝票移動・共通プロパティ
    '''  - メニュー作成時に各メニューの Tag に起動するプログラムID を設定しておくこと
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TitleMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strErrMsg As String = ""

        Try

            ' Items with a Tag open that program ID. The rest are matched on their exact Text,
            ' accelerator included, so renaming a menu item in SetMyTitleMenu also requires
            ' changing its case here.
            Dim MI As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            If MI.Tag IsNot Nothing Then
                ' The wait cursor is held for an extra second after the call before it is
                ' restored.
                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(CStr(MI.Tag))
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case MI.Text

                    Case "仕入先債務情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor
                        GetSaimuInfo()
                        Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        ' The cell editor is closed and the active cell moved to the first field
                        ' of the current row before the dialog opens. Settings applied afterwards
                        ' then do not act on a cell still being edited.
                        HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
                        Dim frm As New FRM_D31_011
                        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ChangeFromSettei_Hyoji()

                            ' The header panel is shrunk only when it is visible and the form is
                            ' in one of the three _2 modes. The function settings are stored after
                            ' the display changes.
                            If grpHd.Visible = True Then
                                If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2 Then
                                    ShrinkHeaderPanel(strErrMsg)
                                End If
                            End If

                            ChangeFromSettei_Kinou()
                        End If

                    Case "フォントサイズ大(&B)"
                        ' The size changes by one point per click, e.g. 9 becomes 10 or 8.
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "明細列幅クリア(&W)"
                        SetspdWidthClear()

                    ' MoveDenpyo gets 0 for the previous slip and 1 for the next one.
                    Case "前伝票(&J)"
                        MoveDenpyo(0)

                    Case "後伝票(&K)"
                        MoveDenpyo(1)

                End Select

            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Applies each display flag in g_Settei to a fixed control group chosen by its index, then
    ''' stores the flag under its item name.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim strErrMsg As String = ""
        Try
            Dim rfSettei As MDL_Main.typSettei = g_Settei
            Dim c1, c2 As Control
            Dim Seigyo_PhyName As String
            Dim naiyou As Boolean
            ' Index 0–7 are header controls, 8–10 and 13–16 hide or show whole spread columns, and
            ' 11–12 recolour column-header captions. Any index past 16 is still stored but changes
            ' no control.
            For i = 0 To rfSettei.Hyoji_ItemName.Count - 1
                naiyou = rfSettei.Hyoji_ItemValue(i)
                c1 = Nothing
                c2 = Nothing
                Select Case i
                    Case 0
                        lblGotantou_Title.Visible = naiyou
                        lblGotantou_Sama.Visible = naiyou
                        txtGotantou.Visible = naiyou
                        c1 = lblGotantou_Title
                    Case 1
                        lblChokuso_Title.Visible = naiyou
                        txtChokusoCd.Visible = naiyou
                        txtChokusoNm1.Visible = naiyou
                        txtChokusoNm2.Visible = naiyou
                        c1 = lblChokuso_Title
                        lblTelFaxNo_Title.Visible = naiyou
                        txtTelNo.Visible = naiyou
                        txtFaxNo.Visible = naiyou
                        ' This second assignment replaces lblChokuso_Title, so only the parent of
                        ' lblTelFaxNo_Title is made visible below.
                        c1 = lblTelFaxNo_Title
                    Case 2
                        lblAdr_Title.Visible = naiyou
                        txtPostNo.Visible = naiyou
                        txtAdr1.Visible = naiyou
                        txtAdr2.Visible = naiyou
                        c1 = lblAdr_Title
                        txtAdr3.Visible = naiyou
                        txtAdr4.Visible = naiyou
                        ' Only this case sets c2, so the overseas check below applies only to the
                        ' panel holding txtAdr3.
                        c2 = txtAdr3
                    Case 3
                        lblKenmei_Title.Visible = naiyou
                        txtKenmei.Visible = naiyou
                        c1 = lblKenmei_Title
                    Case 4
                        lblTiku_Title.Visible = naiyou
                        txtTikuCd.Visible = naiyou
                        lblTikuNm.Visible = naiyou
                        c1 = lblTiku_Title
                    Case 5
                        lblTekiyou_Title.Visible = naiyou
                        txtTekiCd.Visible = naiyou
                        txtTekiNm1.Visible = naiyou
                        txtTekiNm2.Visible = naiyou
                        c1 = lblTekiyou_Title
                    Case 6
                        btnMemo.Visible = naiyou
                        lblMemo.Visible = naiyou
                        c1 = btnMemo
                    Case 7
                        lblFilePath_Title.Visible = naiyou
                        btnFileSansyo.Visible = naiyou
                        btnFileClear.Visible = naiyou
                        lblFilePath.Visible = naiyou
                        c1 = lblFilePath_Title

                    Case 8
                        spd1_Main.Columns(m_SpdInfo.Fld(11).Retu).Visible = naiyou
                    Case 9
                        spd1_Main.Columns(m_SpdInfo.Fld(12).Retu).Visible = naiyou
                    Case 10
                        spd1_Main.Columns(m_SpdInfo.Fld(13).Retu).Visible = naiyou

                    ' Transparent text hides only the header caption; the columns themselves stay
                    ' visible.
                    Case 11
                        Dim spdHeaderColumn As New List(Of SpdComm2.gtypSpdFldInfo)
                        spdHeaderColumn.Add(m_SpdInfo.Fld(16))
                        spdHeaderColumn.Add(m_SpdInfo.Fld(17))
                        For t = 0 To spdHeaderColumn.Count - 1
                            spd1_Main.ColumnHeader.Cells(spdHeaderColumn(t).Dan, spdHeaderColumn(t).Retu).ForeColor = _
                            If(naiyou, Color.Black, Color.Transparent)
                        Next

                    Case 12
                        Dim spdHeaderColumn As New List(Of SpdComm2.gtypSpdFldInfo)
                        spdHeaderColumn.Add(m_SpdInfo.Fld(21))
                        For t = 0 To spdHeaderColumn.Count - 1
                            spd1_Main.ColumnHeader.Cells(spdHeaderColumn(t).Dan, spdHeaderColumn(t).Retu).ForeColor = _
                            If(naiyou, Color.Black, Color.Transparent)
                        Next

                    Case 13
                        spd1_Main.Columns(m_SpdInfo.Fld(24).Retu).Visible = naiyou
                    Case 14
                        spd1_Main.Columns(m_SpdInfo.Fld(26).Retu).Visible = naiyou
                    Case 15
                        spd1_Main.Columns(m_SpdInfo.Fld(29).Retu).Visible = naiyou
                    Case 16
                        spd1_Main.Columns(m_SpdInfo.Fld(30).Retu).Visible = naiyou
                End Select

                ' A parent container is only ever shown here, never hidden. Turning a flag off
                ' hides the child controls but leaves their panel as it was.
                If c1 IsNot Nothing Then
                    If naiyou = True Then
                        c1.Parent.Visible = True
                    End If
                End If
                If c2 IsNot Nothing Then
                    If naiyou = True Then
                        ' A parent tagged "海外" is shown only when the supplier's GAIKOKU_FL is
                        ' Soto, so the extra address lines stay hidden for other suppliers even
                        ' when the flag is on.
                        If CStr(c2.Parent.Tag) = "海外" Then
                            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                c2.Parent.Visible = True
                            End If
                        Else
                            c2.Parent.Visible = True
                        End If
                    End If
                End If

                Seigyo_PhyName = rfSettei.Hyoji_ItemName(i)
                ' Display flags are stored per operator when the setting is Ari, and otherwise
                ' under the shared owner "9999". ReadUnyo_Settei reads them with the same rule.
                If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    FK01_WriteUnyoInfo("D31", gstrInpMan, Seigyo_PhyName, If(naiyou, "1", "0"), "", True, True, "", "", "", "")
                Else
                    FK01_WriteUnyoInfo("D31", "9999", Seigyo_PhyName, If(naiyou, "1", "0"), "", True, True, "", "", "", "")
                End If
            Next

            ' Steps by DanSuu so that t is the first row of each multi-row record. With DanSuu 2
            ' and 6 rows, the lines start at rows 0, 2 and 4.
            For t = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                SpdSetCellState_OneLine(t)
            Next


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Stores every function flag as "1" or "0" under the current operator. Unlike the display
    ''' flags, this does not depend on gunyHYOJI_SETTEI_TANTO.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()

        Dim strErrMsg As String = ""

        Try

            Dim rfSettei As MDL_Main.typSettei = g_Settei    '設定
            For i = 0 To rfSettei.Kinou_ItemName.Count - 1
                Dim naiyou As Boolean = rfSettei.Kinou_ItemValue(i)
                Dim Seigyo_PhyName As String = rfSettei.Kinou_ItemName(i)
                FK01_WriteUnyoInfo("D31", gstrInpMan, Seigyo_PhyName, If(naiyou, "1", "0"), "", True, True, "", "", "", "")

            Next

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)

        Dim strErrMsg As String = ""

        Try

            ' The editor is closed and the active cell reset before the form font changes, as in
            ' the settings-dialog path.
            HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Dim tmpFont As Font
            tmpFont = Me.Font
            ' Only the size changes; the family is kept and the style reverts to regular. A size
            ' of zero or less makes the Font constructor throw, and that ends in the warning box
            ' without storing anything.
            Me.Font = New Font(tmpFont.Name, PI_fontSize)
            ' The size is stored from Me.Font after the change, under the key "FormFontSize" that
            ' ReadUnyo_Settei parses back.
            FK01_WriteUnyoInfo("D31", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub SetspdWidthClear()

        Dim strErrMsg As String = ""

        Try

            ' The notice is shown before the reset, and it tells the user that the default widths
            ' take effect only after the form is reopened.
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_saveSpdWidth = False
            ' Writes an empty "spdWidth" value under this form's name in the program INI file.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Loads the stored display flags and function flags into g_Settei, along with the font size.
    ''' Keys with no matching item name are ignored.
    ''' </summary>
    Private Sub ReadUnyo_Settei()

        '運用情報を読む
        Dim strErrMsg As String = ""
        Dim R_UnyoInfo As New List(Of gtypUnyoInfo)

        Try

            Dim rfSettei As MDL_Main.typSettei = g_Settei   '設定

            ' The owner is chosen as in ChangeFromSettei_Hyoji: the operator when the setting is
            ' Ari, otherwise "9999".
            If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                FK01_GetUnyoInfo("D31", gstrInpMan, "", R_UnyoInfo, strErrMsg, "")
            Else
                FK01_GetUnyoInfo("D31", "9999", "", R_UnyoInfo, strErrMsg, "")
            End If

            For i As Integer = 0 To R_UnyoInfo.Count - 1

                Dim Seigyo_PhyName As String = R_UnyoInfo(i).UNYO_KEY
                ' Only the value "1" means True; any other stored text turns the flag off.
                Dim naiyou As Boolean = (R_UnyoInfo(i).UNYO_VAL = "1")

                For ii = 0 To rfSettei.Hyoji_ItemName.Count - 1
                    If Seigyo_PhyName = rfSettei.Hyoji_ItemName(ii) Then
                        rfSettei.Hyoji_ItemValue(ii) = naiyou
                        Exit For
                    End If
                Next

            Next

            ' Function flags and the font size are always read for the current operator, matching
            ' where ChangeFromSettei_Kinou and ChangeFromSettei_FontSize write them.
            FK01_GetUnyoInfo("D31", gstrInpMan, "", R_UnyoInfo, strErrMsg, "")

            For i As Integer = 0 To R_UnyoInfo.Count - 1

                Dim Seigyo_PhyName As String = R_UnyoInfo(i).UNYO_KEY
                Dim naiyou As Boolean = (R_UnyoInfo(i).UNYO_VAL = "1")

                If Seigyo_PhyName = "FormFontSize" Then

                    ' CSng throws on text that is not numeric. The exception skips any entries
                    ' after it and ends in the warning box.
                    g_Settei.FromFontSize = CSng(R_UnyoInfo(i).UNYO_VAL)

                Else

                    For ii = 0 To rfSettei.Kinou_ItemName.Count - 1
                        If Seigyo_PhyName = rfSettei.Kinou_ItemName(ii) Then
                            rfSettei.Kinou_ItemValue(ii) = naiyou
                            Exit For
                        End If
                    Next

                End If

            Next

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#End Region

End Class
