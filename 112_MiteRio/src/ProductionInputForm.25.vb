' Provides the production input form's helper routines: starting a master-maintenance executable
' without blocking and waiting for it to register, building and dispatching the title menu,
' changing and saving the font size, clearing saved grid column widths, and moving to the previous
' or next production slip. KickMstExe_NoWait disables the form, reserves the program ID, starts
' the process and hands off to bgwKick_NoWait. That worker's DoWork polls ReadPgHandle, and its
' completion handler re-enables the form. m_BgKick carries the target program ID and the error
' text between these stages. SetMyTitleMenu must run before any TitleMenuItem_Click can fire; the
' click handler routes by item text or Tag to the font, width, slip-navigation and program-launch
' calls. The worker and ReadPgHandle return error text to their caller, while the other methods
' show their own errors in a message box.
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "宣言"

#End Region

#Region "その他(あまったり)関数"
    ''' <summary>
    ''' Starts a master program and returns without waiting for it. The three flags record how far
    ''' the launch got, so that Finally undoes only those steps. When the worker was started, the
    ''' form stays disabled and bgwKick_NoWait_RunWorkerCompleted re-enables it later. Otherwise
    ''' Finally re-enables the form at once and reports any error.
    ''' </summary>
    Private Sub KickMstExe_NoWait(PI_MstPgName As String, PI_MstPgId As String, PI_MstExeName As String, PI_Cd As String)
        Dim strErrMsg As String = ""
        Dim iRet As Integer
        Dim strExePath As String = ""
        Dim strArg As String = ""
        Dim strPGID1st As String = ""
        Dim strPGID2st As String = ""
        Dim bFncEntryCall As Boolean = False
        Dim bKickCall As Boolean = False
        Dim bBgwStartCall As Boolean = False

        Try
            ' m_BgKick is reset and loaded with the target ID here, because the worker reads
            ' TargetPgId and writes ErrMsg back through this shared object.
            With m_BgKick
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            ' Disabling the form blocks further input, including a second launch, until the launch
            ' fails here or the worker completes.
            Me.Enabled = False

            '起動パス編集
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, strExePath)

            '引数編集
            strArg = FK01.gstrKaiCd & " " _
                & FK01.gstrInpMan & " " _
                & FK01.gstrTanmatu & " " _
                & FK01.gstrTanmatuName & " " _
                & 0 & " " _
                & PI_Cd.Trim

            '全体制御チェック
            iRet = CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg)
            ' A nonzero result from the overall control check stops the launch; any text it put in
            ' strErrMsg is shown by Finally.
            If iRet <> 0 Then
                Exit Sub
            End If

            iRet = FK01_FncToTopGamen(Me.Handle, strErrMsg)
            If iRet < 0 Then
                Exit Sub
            End If

            'マスタPGIDの排他チェック
            iRet = FK01_FncEntry_PGID(PI_MstPgId, strPGID1st, strPGID2st, strErrMsg, False)
            If iRet <> 0 Then
                If iRet > 0 Then
                    strErrMsg = "他の端末で 『" + strPGID2st + "』 が起動されているため、" & vbCrLf _
                            & "この端末で 『" + PI_MstPgName + "』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' From here on the program ID is reserved; if the executable then fails to start,
            ' Finally clears the reservation.
            bFncEntryCall = True

            ' A Nothing result from Process.Start counts as a launch failure; the reservation is
            ' released in Finally because bKickCall is still False.
            If Process.Start(strExePath, strArg) Is Nothing Then
                strErrMsg = "『" + PI_MstPgName + "』の起動に失敗しました。"
                Exit Sub
            End If
            bKickCall = True

            ' Once the worker is running, Finally skips all cleanup and leaves the form disabled
            ' until the worker completes.
            bgwKick_NoWait.RunWorkerAsync()
            bBgwStartCall = True
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' form's type name and the method name; the same pattern is used throughout.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If bBgwStartCall = False Then
                iRet = FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' Releases the ID only when it was reserved but the executable never started; a
                ' started program keeps its entry.
                If bFncEntryCall = True Then
                    If bKickCall = False Then
                        iRet = FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                        ' FK01_FncClear_PGID overwrites strErrMsg, so any launch error has already
                        ' been shown above before this second message.
                        If iRet <> 0 Then
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and writes nothing to controls; it reports only through e.Result and
    ''' m_BgKick.ErrMsg.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        Dim iRet As Integer
        Dim iCnt As Integer

        Try
            ' The result starts as -255, so an unexpected error or an early Exit Sub reaches the
            ' completion handler as a failure.
            e.Result = -255

            m_BgKick.ErrMsg = ""

            iCnt = 0
            ' Polls every 100 ms until the started program's row appears in C14_ACTIVE_PG. A
            ' return of 15 means the row is not there yet, and after 501 such polls (about 50
            ' seconds) the loop stops. Any other return leaves e.Result at -255, with the text
            ' from ReadPgHandle in ErrMsg.
            Do
                Sleep(100)
                iRet = ReadPgHandle(m_BgKick.TargetPgId, m_BgKick.ErrMsg)
                Select Case iRet
                    Case 0
                        Exit Do
                    Case 15
                        iCnt += 1
                        If iCnt > 500 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop

            ' Reached both when the row is found and when the poll count runs out, so both cases
            ' complete with result 0 and no message.
            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKick.ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. A nonzero result shows the worker's error text, or a
    ''' generic message when the worker left none. The form is always re-enabled.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim strErrMsg As String = ""
        Try
            If CInt(e.Result) <> 0 Then
                If m_BgKick.ErrMsg <> "" Then
                    strErrMsg = m_BgKick.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a row with a nonzero HWND for the given program, terminal and company. It returns
    ''' 0 when the query succeeds and 15 when ExecuteAdapter reports Com01Err.Inv; the worker treats
    ''' 15 as "not registered yet". Any other outcome keeps -255 and sets PO_ErrMsg.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim i As Integer = -255
        Dim strSQL As String
        Dim cErr As Com01Def.Com01Err
        Dim l_ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed first, so an all-blank ID takes the error path without reaching
            ' the database.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL += "SELECT HWND "
            strSQL += "FROM C14_ACTIVE_PG "
            strSQL += "WHERE "
            strSQL += " HWND <> 0 AND "
            ' Single quotes in each value are doubled because the values are placed inside quoted
            ' SQL literals.
            strSQL += " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL += " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            l_ds = New DataSet
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQL, l_ds, "")
            If cErr <> 0 Then
                If cErr = Com01Def.Com01Err.Inv Then
                    i = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            i = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' The DataSet is only needed for the success or failure code, so it is disposed in
            ' every case; errors while disposing are ignored.
            Try
                If Not l_ds Is Nothing Then
                    l_ds.Dispose()
                    l_ds = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return i
    End Function

    '***************************************************
    '「その他」メニュー生成
    '***************************************************
    Private Sub SetMyTitleMenu()
        Dim strErrMsg As String = ""
        Dim subItemZen As ToolStripMenuItem
        Dim subItemGo As ToolStripMenuItem
        Dim subItemOther As ToolStripMenuItem
        Dim subItemOtherSub1 As ToolStripMenuItem
        Dim subItemOtherSub2 As ToolStripMenuItem
        Dim subItemOtherSub3 As ToolStripMenuItem

        Dim i As Integer
        Dim j As Integer

        ' FK01_SetTitleMenu adds the standard items first; the slip-navigation and その他 items are
        ' appended after them.
        Try
            '****************************************************************
            ' 規定のメニューを生成
            FK01_SetTitleMenu(titleMenu)

            ' 前伝票メニューを追加
            subItemZen = New ToolStripMenuItem
            subItemZen.Text = "前伝票(&J)"
            titleMenu.Items.Add(subItemZen)

            ' 後伝票メニューを追加
            subItemGo = New ToolStripMenuItem
            subItemGo.Text = "後伝票(&K)"
            titleMenu.Items.Add(subItemGo)

            '****************************************************************

            ' その他メニューを追加
            subItemOther = New ToolStripMenuItem
            ' The texts set here, including the & accelerator markers, must match the Select Case
            ' strings in TitleMenuItem_Click exactly. If one side is renamed, the item does
            ' nothing.
            subItemOther.Text = "その他(&O)"
            titleMenu.Items.Add(subItemOther)

            subItemOtherSub1 = New ToolStripMenuItem
            subItemOtherSub1.Text = "フォントサイズ大(&B)"
            subItemOther.DropDownItems.Add(subItemOtherSub1)

            subItemOtherSub2 = New ToolStripMenuItem
            subItemOtherSub2.Text = "フォントサイズ小(&S)"
            subItemOther.DropDownItems.Add(subItemOtherSub2)

            subItemOtherSub3 = New ToolStripMenuItem
            subItemOtherSub3.Text = "明細列幅クリア(&W)"
            subItemOther.DropDownItems.Add(subItemOtherSub3)

            ' Attaches TitleMenuItem_Click to every top-level ToolStripMenuItem and to each of its
            ' direct dropdown items, including those added by FK01_SetTitleMenu. Deeper submenu
            ' levels get no handler. Parent items such as その他 also get the handler; it takes no
            ' action for them unless they carry a Tag.
            For i = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    'メニュー項目なら
                    Dim item As ToolStripMenuItem = CType(titleMenu.Items(i), ToolStripMenuItem)

                    'クリックイベントハンドラの追加
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    For j = 0 To item.DropDownItems.Count - 1
                        'クリックイベントハンドラの追加
                        AddHandler item.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next j
                End If
            Next i

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Handles every title menu click. An item with a Tag launches that program. Otherwise the
    ''' item's text selects one of the local actions, and text with no matching Case does nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim strErrMsg As String = ""
        Dim mnuItem As ToolStripMenuItem

        Try
            mnuItem = CType(sender, ToolStripMenuItem)

            '****************************************************************
            ' 「タグ」に値が設定されていれば、そのプログラムを起動する
            If mnuItem.Tag IsNot Nothing Then
                ' The wait cursor stays for a fixed one-second sleep after FK01_OpenPg, which also
                ' blocks the UI thread for that second.
                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(mnuItem.Tag)
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
                Exit Try
            End If

            '****************************************************************

            ' メニュー項目ごとの処理
            Select Case mnuItem.Text
                Case "フォントサイズ大(&B)"
                    ' Font changes go one point at a time, for example 9 to 10 for 大 or 9 to 8 for
                    ' 小.
                    ChangeFromSettei_FontSize(Me.Font.Size + 1)
                Case "フォントサイズ小(&S)"
                    ChangeFromSettei_FontSize(Me.Font.Size - 1)
                Case "明細列幅クリア(&W)"
                    SetspdWidthClear()
                Case "前伝票(&J)"
                    MoveDenpyo(0)
                Case "後伝票(&K)"
                    MoveDenpyo(1)
            End Select

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Changes the form font size and saves it as the operator's FormFontSize setting, which
    ''' ReadUnyo_Settei later reads back into g_Settei.FromFontSize.
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(PI_fontSize As Single)
        Dim strErrMsg As String = ""

        Try
            '変更前にエディタが残っていればそれを確定
            HideEditor(True)

            ' Moves the active cell to the current row's first defined field column.
            Spread.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Dim _font As Font
            _font = Me.Font
            ' Only the family name and the new size are kept, so the form font returns to the
            ' regular style. A size of zero or below makes the Font constructor throw; the handler
            ' below reports it, and the font and saved setting stay unchanged.
            Me.Font = New Font(_font.Name, PI_fontSize)

            ' Saved only after the new font is applied, so the stored value is the size actually
            ' in effect.
            FK01_WriteUnyoInfo("D61", FK01.gstrInpMan, "FormFontSize", Me.Font.Size, "", True, True, "", "", "", "")

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Resets the saved grid column widths. The notice comes first, and the grid on screen is
    ''' unchanged until the form is reopened.
    ''' </summary>
    Private Sub SetspdWidthClear()
        Dim strErrMsg As String = ""

        Try
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" &
                             vbCrLf & "一旦伝票入力画面を終了して開きなおしてください",
                             C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Turns off m_saveSpdWidth and writes an empty spdWidth value to this form's section
            ' of the program INI file.
            m_saveSpdWidth = False
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads the operator's saved D61 settings into g_Settei. Only FormFontSize is used; other keys
    ''' are ignored, and if a key repeats, the last row wins. An error text from FK01_GetUnyoInfo is
    ''' shown by Finally.
    ''' </summary>
    Private Sub ReadUnyo_Settei()
        Dim strErrMsg As String = ""
        Dim l_UnyoInfo As New List(Of gtypUnyoInfo)

        Try
            With g_Settei
                FK01_GetUnyoInfo("D61", FK01.gstrInpMan, "", l_UnyoInfo, strErrMsg, "")

                Dim i As Integer
                For i = 0 To l_UnyoInfo.Count - 1
                    Select Case l_UnyoInfo(i).UNYO_KEY

                        Case "FormFontSize" 'フォントサイズ
                            .FromFontSize = l_UnyoInfo(i).UNYO_VAL

                    End Select
                Next i

            End With

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub


    ''' <summary>
    ''' Moves to the nearest production slip before the current one when PI_ZengoFl is 0, or after
    ''' it for any other value. It finds the neighbouring DEN_NO first, then asks whether unsaved
    ''' input may be discarded. It then reloads the header fields and switches to the detail mode
    ''' that matches the current mode.
    ''' </summary>
    Private Sub MoveDenpyo(PI_ZengoFl As Integer)
        Dim strErrMsg As String = ""
        Dim iRet As Integer
        Dim lstPrdHd As New List(Of ProductionSlipStore.ProductionHeader)
        Dim strSQL As New Text.StringBuilder
        Dim dsData As DataSet = Nothing
        Dim strCurDenNo As String = ""
        Dim strNextDenNo As String = ""

        Try

            strCurDenNo = txtDenNo.Text
            ' With no slip number entered, "999999999" is used as the starting point. So 前伝票 finds
            ' the highest DEN_NO below it, and 後伝票 finds only numbers above it.
            If strCurDenNo.Trim = "" Then
                strCurDenNo = "999999999"
            End If

            If PI_ZengoFl = 0 Then
                '前伝票検索
                strSQL.Length = 0
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine("DEN_NO ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine("D61_PRD_HD ")
                strSQL.AppendLine("WHERE ")
                ' DEN_NO is compared as quoted text, and the DESC order makes Rows(0) the nearest
                ' smaller number. For example, from current "000123" it finds the largest DEN_NO
                ' below "000123".
                strSQL.AppendLine("DEN_NO < '" & Replace(strCurDenNo, "'", "''") & "' AND ")
                strSQL.AppendLine("KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine("ORDER BY ")
                strSQL.AppendLine("DEN_NO DESC ")
                dsData = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, dsData, "")
                    Case Com01Def.Com01Err.Ok
                        strNextDenNo = dsData.Tables(0).Rows(0)("DEN_NO")
                    ' Com01Err.Inv from this query means there is no slip in that direction, so
                    ' the message reports the first slip and nothing changes.
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番前の伝票です。"
                        Exit Try
                    Case Else
                        strErrMsg = "生産データの読み込みに失敗しました。"
                        Exit Try
                End Select
            Else
                '後伝票検索
                strSQL.Length = 0
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine("DEN_NO ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine("D61_PRD_HD ")
                strSQL.AppendLine("WHERE ")
                ' Mirror of the previous-slip query: > with ASC order makes Rows(0) the nearest
                ' larger DEN_NO.
                strSQL.AppendLine("DEN_NO > '" & Replace(strCurDenNo, "'", "''") & "' AND ")
                strSQL.AppendLine("KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine("ORDER BY ")
                strSQL.AppendLine("DEN_NO ASC ")
                dsData = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, dsData, "")
                    Case Com01Def.Com01Err.Ok
                        strNextDenNo = dsData.Tables(0).Rows(0)("DEN_NO")
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番後の伝票です。"
                        Exit Try
                    Case Else
                        strErrMsg = "生産データの読み込みに失敗しました。"
                        Exit Try
                End Select
            End If

            ' The neighbour is found before this prompt, so no confirmation is asked when there is
            ' nowhere to move. Declining exits before any field or mode changes. Add and edit
            ' modes become EditKeyInput, delete modes stay delete modes, and any other mode is
            ' left as it is.
            Select Case m_Mode
                Case MyMode.AddKeyInput, MyMode.EditKeyInput, MyMode.AddDetailInput, MyMode.EditDetailInput
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Try
                        End If
                    End If
                    m_Mode = MyMode.EditKeyInput
                Case MyMode.DeleteKeyInput, MyMode.DeleteDetailInput
                    m_Mode = MyMode.DeleteKeyInput
            End Select

            ' Limits the search to the one slip number found, by setting both ends of the DEN_NO
            ' range to that value.
            With _productionRecord.m_Joken
                .Initialize()
                .DenNo_Fr = strNextDenNo
                .DenNo_To = strNextDenNo
                .OrderBy = "D61.DEN_YMD DESC, D61.DATA_NO DESC"
            End With

            iRet = _productionRecord.GetDenpyoLst(lstPrdHd, strErrMsg, True)
            If iRet = 0 Then

                Dim iDen As Integer = 0
                ' Several headers can share a DEN_NO; the user then picks one in
                ' ShowSansyoForDenNo, which sets iDen, and otherwise the first entry is used.
                If lstPrdHd.Count > 1 Then
                    Call ShowSansyoForDenNo(lstPrdHd, iDen)
                End If

                With lstPrdHd(iDen)
                    OrderNoBox.Text = .JYU_NO
                    ' Modified is cleared after the program sets these boxes, so the values are
                    ' not treated as user edits.
                    CType(OrderNoBox, EditBase).Modified = False
                    SetNumericLabelText(lblJLineNo, .JLINE_NO)

                    txtDenNo.Text = .DEN_NO

                    txtKanseihinCd.Text = .KANSEIHIN_CD
                    CType(txtKanseihinCd, EditBase).Modified = False
                    lblKanseihinNm.Text = .KANSEIHIN_NM1 & " " & .KANSEIHIN_KIKAKU
                End With

                ' m_Target keeps the keys of the loaded slip (order data number and line,
                ' production data number and rounding flag) for later detail processing.
                With m_Target
                    .JDATA_NO = lstPrdHd(iDen).JDATA_NO
                    .JMEI_SEQ = lstPrdHd(iDen).JMEI_SEQ
                    .DATA_NO = lstPrdHd(iDen).DATA_NO
                    .KNG_HSU_FL = lstPrdHd(iDen).KANSEIHIN_KNG_HSU_FL
                End With
            Else

                Me.txtDenNo.Text = ""

                Me.OrderNoBox.Text = ""
                CType(Me.OrderNoBox, EditBase).Modified = False
                SetNumericLabelText(Me.lblJLineNo, "")

                Me.txtKanseihinCd.Text = ""
                CType(Me.txtKanseihinCd, EditBase).Modified = False
                Me.lblKanseihinNm.Text = ""

                _orderName.Initialize()
                m_Target.Initialize()

                ' Return 15 clears the screen without a message. Other errors are shown here and
                ' strErrMsg is emptied, so Finally does not show them a second time.
                If iRet <> 15 Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If

            CType(Me.txtDenNo, EditBase).Modified = False
            Me.lblDenNo_Title.Text = "伝票No"

            ' The mode set above decides the detail mode: add and edit modes always end in
            ' EditDetailInput, delete modes in DeleteDetailInput, including after a failed load.
            Select Case m_Mode
                Case MyMode.AddKeyInput, MyMode.EditKeyInput, MyMode.AddDetailInput, MyMode.EditDetailInput
                    SetEditDetailMode(MyMode.EditDetailInput)
                Case MyMode.DeleteKeyInput, MyMode.DeleteDetailInput
                    SetEditDetailMode(MyMode.DeleteDetailInput)
            End Select

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub
    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub lblJurTani_Click(sender As Object, e As EventArgs) Handles lblJurTani.Click

    End Sub

    Private Sub lblGTankaFl_Title_Click(sender As Object, e As EventArgs) Handles lblGTankaFl_Title.Click, Label5.Click

    End Sub

    Private Sub lblGTankaFl_Click(sender As Object, e As EventArgs) Handles lblGTankaFl.Click, lblJyuTankaFl.Click

    End Sub

    Private Sub txtTanka_ValueChanged(sender As Object, e As EventArgs) Handles txtTanka.ValueChanged

    End Sub
    Private Sub txtKikaku_TextChanged(sender As Object, e As EventArgs) Handles txtKikaku.TextChanged

    End Sub

    Private Sub lblKikaku_Title_Click(sender As Object, e As EventArgs) Handles lblKikaku_Title.Click

    End Sub

    Private Sub txtBikou_TextChanged(sender As Object, e As EventArgs) Handles txtBikou.TextChanged

    End Sub

    Private Sub lblBikou_Title_Click(sender As Object, e As EventArgs) Handles lblBikou_Title.Click

    End Sub

    Private Sub lblKin_Click(sender As Object, e As EventArgs) Handles KinLabel.Click

    End Sub

    Private Sub lblKin_Title_Click(sender As Object, e As EventArgs) Handles lblKin_Title.Click

    End Sub

    Private Sub lblTanka_Title_Click(sender As Object, e As EventArgs) Handles lblTanka_Title.Click

    End Sub

#End Region

End Class
