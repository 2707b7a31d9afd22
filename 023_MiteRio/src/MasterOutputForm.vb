' Collects export settings for a master list: which columns to include, the output file, the
' delimiter, the quote character and whether to write a column title row. The caller supplies the
' list type and master name to the constructor and fills m_List before the form loads. Load shows
' one checkbox per m_List entry, and check changes are written back to that entry's checked flag.
' btnOutput_Click copies the checked entries into m_SelCol, stores the chosen options in the
' public fields, saves the path to the INI file and closes with OK. Every other way of closing
' leaves the result as Cancel.
Option Strict On
Public Class MasterOutputForm

    '-----------------------------------------------------------------------------------
    ' 機能：マスタリスト把握表画面
    '-----------------------------------------------------------------------------------
    Private Const C_GAMEN_NAME As String = "マスタリスト"

#Region "メンバー変数"
    Public m_ListType As defMstOutListType
    Public m_MasterNm As String
    ''' <summary>
    ''' Column definitions in display order; an item's index in lstKoumoku equals its index here,
    ''' because Load adds the items in this order.
    ''' </summary>
    Public m_List As List(Of gtypMstListKoumoku) = New List(Of gtypMstListKoumoku)
    ''' <summary>
    ''' Rebuilt only when output is confirmed, so it is meaningful only after the dialog returns OK.
    ''' </summary>
    Public m_SelCol As List(Of gtypMstListKoumoku) = New List(Of gtypMstListKoumoku)

    Public m_FilePath As String         'ファイル名
    Public Delimiter As String = Chr(9) 'タブ
    Public m_Kakomi As String = ""
    Public m_ColTitle As Boolean

    Public m_FileName As String
#End Region

#Region "メニューイベント"
#End Region

#Region "画面イベント"
    Public Sub New(ByVal PI_ListType As defMstOutListType, ByVal PI_MasterNm As String)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        m_ListType = PI_ListType
        m_MasterNm = PI_MasterNm
        m_SelCol.Clear()

        '出力ファイル名,ディレクトリ設定
        Dim XlsPath As String = ""
        Dim XlsDirPath As String = ""
        Dim XlsFileNm As String = ""

        ' The last output path saved under INI section C16, key XlsPath, supplies the default
        ' folder. If the read fails, the value is empty, or the split returns a negative result,
        ' the temporary directory is used instead.
        If Com05_IniGet(gstrMyPgIniFullPath, "C16", "XlsPath", XlsPath) = 0 And XlsPath <> "" Then
            If Com05_PathSeparate(XlsPath, XlsDirPath, XlsFileNm) < 0 Then
                XlsDirPath = gstrMyTmpDirNm
                XlsFileNm = "操作ログ.xlsx"
            End If
        Else
            Dim strMyLogPath As String = gstrMyTmpDirNm & "\操作ログ.xlsx"
            XlsDirPath = gstrMyTmpDirNm
            XlsFileNm = "操作ログ.xlsx"
        End If

        If m_ListType = defMstOutListType.Excel Then
            ' For example, folder C:\tmp and master name "商品 " give C:\tmp\商品リスト.xlsx; the text
            ' type gives the same name ending in .txt.
            m_FilePath = XlsDirPath & "\" & Trim(PI_MasterNm) & "リスト" & ".xlsx"
        Else
            m_FilePath = XlsDirPath & "\" & Trim(PI_MasterNm) & "リスト" & ".txt"
        End If

        ' Set to Cancel up front so that closing the form any other way returns Cancel; only
        ' btnOutput_Click changes it to OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub MasterOutputForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim iRet As Integer
        Dim strMsg As String = ""
        Dim strSheetNm As String = ""
        Try
            ' An empty list only queues a warning for the Finally block; loading still continues,
            ' leaving no items to check.
            If m_List.Count = 0 Then
                strMsg = "項目が設定されていません"
            End If

            lstKoumoku.Dock = DockStyle.Fill
            If m_ListType = defMstOutListType.Excel Then
                pnlText.Visible = False
            Else
                pnlText.Visible = True
            End If
            pnlMain.Dock = DockStyle.Fill

            For intCnt As Integer = 0 To m_List.Count - 1
                ' Every item starts out checked in the list box.
                lstKoumoku.Items.Add(m_List(intCnt).JpnColNm, True)
            Next intCnt

            If m_ListType = defMstOutListType.Excel Then
                iRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SheetName", strSheetNm)
            Else
                iRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SheetName", strSheetNm)
            End If

            ' A non-empty SheetName in this form's own INI section overrides the default path
            ' built in the constructor.
            If iRet = 0 And strSheetNm <> "" Then
                txtFileNm.Text = strSheetNm
            Else
                txtFileNm.Text = m_FilePath
            End If

        Catch Exp As Exception
            ' GetFrame(0) of a fresh StackTrace is this handler itself, so the message names this
            ' class and method together with the exception text.
            Dim stackTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim stackFrame As System.Diagnostics.StackFrame = stackTrace.GetFrame(0)
            strMsg = Exp.Message & vbCrLf & vbCrLf & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf & stackFrame.GetMethod.Name

        Finally
            ' The Finally block shows at most one message, whether it came from the empty-list
            ' check or from an exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub MasterOutputForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancle_Click(Nothing, Nothing)
            Case Keys.Enter
                ' Enter moves focus only when the active control's Tag contains the marker text;
                ' elsewhere Enter is left to the control.
                If InStr(CStr(Me.ActiveControl.Tag), "Enter移動する") <> 0 Then
                    e.Handled = True
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If

            Case Keys.F5
                e.Handled = True
                ' F5 runs the same validation and output path as clicking the output button.
                btnOutput_Click(Nothing, Nothing)

        End Select
    End Sub

#End Region

#Region "内部処理"
#End Region

#Region "ボタンイベント"

    Private Sub btnOutput_Click(sender As System.Object, e As System.EventArgs) Handles btnOutput.Click
        Dim strMsg As String = ""
        Dim intCount As Integer
        Try
            If lstKoumoku.CheckedItems.Count = 0 Then   '項目が1つもチェックされてない

                MessageBox.Show("項目は1つ以上選択してください", "操作ログ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = CType(lstKoumoku, Control)
                Exit Sub
            End If

            m_FileName = txtFileNm.Text

            ' A blank path opens the save dialog once. If it is still blank afterwards, the output
            ' is abandoned and the dialog stays open.
            If Trim(txtFileNm.Text) = "" Then
                btnSansyo_Click(Nothing, Nothing)
                If Trim(txtFileNm.Text) = "" Then   'ファイル名が設定されてない
                    MessageBox.Show("出力先ファイルを指定してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                m_FileName = txtFileNm.Text
            End If

            m_SelCol.Clear()
            ' The selection comes from the checked flags in m_List, which the ItemCheck handler
            ' keeps in step with the list box, not from the list box directly. Column order
            ' follows m_List.
            For intCount = 0 To m_List.Count - 1 Step 1
                If m_List(intCount).checked = True Then
                    m_SelCol.Add(m_List(intCount))
                End If
            Next intCount

            m_ColTitle = chkColTitle.Checked

            ' Any delimiter option other than tab means comma. Likewise, neither "none" nor
            ' "double" selected means a single quote.
            If radKugiriTab.Checked Then
                Delimiter = Chr(9)
            Else
                Delimiter = ","
            End If

            If radKakomiNasi.Checked Then
                m_Kakomi = ""
            ElseIf radKakomiDouble.Checked Then
                m_Kakomi = ControlChars.Quote
            Else
                m_Kakomi = "'"
            End If

            ' Saving the path here makes the next construction of this form default to the same
            ' folder.
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, "C16", "XlsPath", m_FileName)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch Exp As Exception
            Dim stackTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim stackFrame As System.Diagnostics.StackFrame = stackTrace.GetFrame(0)
            strMsg = Exp.Message & vbCrLf & vbCrLf & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf & stackFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub btnCancle_Click(sender As System.Object, e As System.EventArgs) Handles btnCancle.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub lstKoumoku_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles lstKoumoku.ItemCheck
        ' ItemCheck is raised before the check state changes, so e.NewValue is the state about to
        ' take effect. Indeterminate counts as unchecked. The entry is read, its flag set, and
        ' stored back at the same index.
        Dim typwk As MstDef.gtypMstListKoumoku = m_List(e.Index)

        If e.NewValue = CheckState.Checked Then
            typwk.checked = True
        Else
            typwk.checked = False
        End If
        m_List(e.Index) = typwk
    End Sub
    Private Sub btnAllSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnAllSelect.Click
        Dim intCnt As Integer
        Dim addTyp As gtypMstListKoumoku
        For intCnt = 0 To lstKoumoku.Items.Count - 1
            If lstKoumoku.GetItemChecked(intCnt) = False Then
                ' SetItemChecked also raises ItemCheck, which sets the same flag. Only unchecked
                ' items are touched, so checked ones keep their state.
                lstKoumoku.SetItemChecked(intCnt, True)

                addTyp = m_List(intCnt)
                addTyp.checked = True
                m_List(intCnt) = addTyp
            End If

        Next intCnt
    End Sub

    Private Sub btnAllKaijo_Click(sender As System.Object, e As System.EventArgs) Handles btnAllKaijo.Click
        Dim intCnt As Integer
        Dim addTyp As gtypMstListKoumoku
        For intCnt = 0 To lstKoumoku.Items.Count - 1
            If lstKoumoku.GetItemChecked(intCnt) = True Then
                ' Mirrors the select-all loop: only checked items are cleared, and the flag in
                ' m_List is updated alongside.
                lstKoumoku.SetItemChecked(intCnt, False)

                addTyp = m_List(intCnt)
                addTyp.checked = False
                m_List(intCnt) = addTyp
            End If

        Next intCnt
    End Sub

    Private Sub btnSansyo_Click(sender As System.Object, e As System.EventArgs) Handles btnSansyo.Click
        Dim strMsg As String = ""
        Try
            Using xlsDialog As New System.Windows.Forms.SaveFileDialog
                If Trim(txtFileNm.Text) <> "" Then
                    Try
                        ' Starts the dialog at the current path's folder and file name. If the
                        ' text cannot be split as a path, it falls back to the master name in the
                        ' temporary directory.
                        xlsDialog.FileName = FileIO.FileSystem.GetName(Trim(txtFileNm.Text))
                        xlsDialog.InitialDirectory = FileIO.FileSystem.GetParentPath(Trim(txtFileNm.Text))
                    Catch Exp As Exception
                        xlsDialog.FileName = m_MasterNm & "リスト"
                        xlsDialog.InitialDirectory = gstrMyTmpDirNm
                    End Try
                Else
                    xlsDialog.FileName = m_MasterNm & "リスト"
                    xlsDialog.InitialDirectory = gstrMyTmpDirNm
                End If
                If m_ListType = defMstOutListType.Excel Then
                    xlsDialog.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
                Else
                    xlsDialog.Filter = "テキストファイル(*.txt)|*.txt|CSVファイル(*.csv|*.csv|すべてのファイル(*.*)|*.*"
                End If

                ' FilterIndex is 1-based, so the first filter, the type matching the list type, is
                ' preselected.
                xlsDialog.FilterIndex = 1

                '' ダイアログボックスのタイトルを設定します
                xlsDialog.Title = "保存先のファイルを指定してください"

                'ダイアログを表示します
                If xlsDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' The text box changes only when the user confirms the dialog. A cancel leaves
                    ' the previous path, which lets btnOutput_Click detect a still-blank path.
                    txtFileNm.Text = xlsDialog.FileName
                    txtFileNm.Focus()
                End If
            End Using

        Catch Exp As Exception
            Dim stackTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim stackFrame As System.Diagnostics.StackFrame = stackTrace.GetFrame(0)
            strMsg = Exp.Message & vbCrLf & vbCrLf & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf & stackFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

    '-----------------------------------------------------------------------------------------------
    ' Enterキーで、ファイル名が空なら参照ダイアログを開き、それ以外は出力ボタンへ移動する
    '
    ' 引数 sender： イベントオブジェクト
    '      e      ：イベントオブジェクト
    '-----------------------------------------------------------------------------------------------
    Private Sub txtFileNm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFileNm.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                If Trim(txtFileNm.Text) = "" Then
                    ' A blank path opens the save dialog rather than moving on, so the user
                    ' chooses a file before reaching the output button.
                    btnSansyo_Click(Nothing, Nothing)
                Else
                    Me.ActiveControl = CType(btnOutput, Control)
                End If
        End Select
    End Sub

End Class
