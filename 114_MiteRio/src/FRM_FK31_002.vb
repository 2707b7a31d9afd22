''' <summary>
''' A pick-list dialog that shows the strings in m_naiyouJpnList in one grid column and returns the
''' clicked one in m_selectText. The caller must fill m_naiyouJpnList before the form loads, and may
''' set m_initText to preselect a matching row. Clicking a non-header cell stores its text and sets
''' DialogResult to OK, which closes the form when it was opened with ShowDialog. Window state, size
''' and position are read from the program INI file under the form's name in the constructor and
''' written back on every close.
''' </summary>
Public Class FRM_FK31_002

    Public m_naiyouJpnList As List(Of String)
    Public m_initText As String = ""
    Public m_selectText As String
    ''………………………………………………………………………………………………………………………………
    ''　機能： コンストラクタプロシージャ
    ''
    ''　引数： [i]PARA1 : 
    ''
    ''　戻値： 
    ''
    ''………………………………………………………………………………………………………………………………
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'メッセージ共通変数初期化
        Dim strLOGERR As String = ""            ' ログ出力文字列

        Try

            m_selectText = ""

            Dim strWK As String = ""

            ' The stored value is the integer of FormWindowState: 2 maximizes, 1 (minimized)
            ' restores nothing, and any other value applies the saved size and position. Each
            ' value is used only when the read returns 0 and is non-empty, and a non-numeric value
            ' makes CInt throw into the Catch below.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWK) = 0 And strWK <> "" Then
                If strWK = CStr(2) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWK <> CStr(1) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWK) = 0 And strWK <> "" Then Me.Width = CInt(strWK)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWK) = 0 And strWK <> "" Then Me.Height = CInt(strWK)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWK) = 0 And strWK <> "" Then Me.Top = CInt(strWK)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWK) = 0 And strWK <> "" Then Me.Left = CInt(strWK)
                End If
            End If

            'ダイアログの戻り結果を初期化
            DialogResult = DialogResult.Cancel

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLOGERR = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' On failure the result becomes Abort and the error is shown to the user.
            If strLOGERR <> "" Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                MessageBox.Show(strLOGERR, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    ''………………………………………………………………………………………………………………………………
    ''　機能： フォームロード時処理
    ''
    ''　引数： [i]PARA1 : イベント発生オブジェクト
    ''　引数： [i]PARA2 : イベントクラス（イベント発生オブジェクトに関する付帯情報を保持するプロパティ一覧）
    ''
    ''　戻値： 
    ''
    ''………………………………………………………………………………………………………………………………
    Private Sub FRM_FK31_002_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        'メッセージ共通変数初期化
        Dim strLOGERR As String = ""

        ' -1 means no row matched m_initText; if several rows match, the loop keeps the last one.
        Dim iSelectIndex As Integer = -1

        Try

            ' Setting the count to 0 first clears rows left from an earlier fill.
            spd1_Sheet1.RowCount = 0
            spd1_Sheet1.RowCount = m_naiyouJpnList.Count

            For irow As Integer = 0 To spd1_Sheet1.RowCount - 1
                spd1_Sheet1.Cells(irow, 0).Text = m_naiyouJpnList(irow)

                'すでに選択中であれば、カーソルを合わせる
                If m_initText <> "" Then
                    If m_initText = m_naiyouJpnList(irow) Then
                        iSelectIndex = irow
                    End If
                End If
            Next

            ' Moves the cursor to the preselected row and asks the grid to bring it into view.
            If iSelectIndex <> -1 Then
                spd1_Sheet1.ActiveRowIndex = iSelectIndex
                spd1.ShowActiveCell(0, 0)
            End If

            ' Set to None so the dialog stays open until a cell is clicked or the user closes it.
            DialogResult = DialogResult.None

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLOGERR = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        Finally
            If strLOGERR <> "" Then
                MessageBox.Show(strLOGERR, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            End If

            If DialogResult = System.Windows.Forms.DialogResult.Abort Then
                Me.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, so the next constructor restores this layout, with WindowState written
    ''' as its integer (0, 1 or 2).
    ''' </summary>
    Private Sub FRM_FK31_002_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    'クリックされたセルを取得・終了
    Private Sub spd1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick
        '　メッセージ共通変数初期化
        Dim strLOGERR As String = ""            ' ログ出力文字列

        Try

            'ヘッダークリック時に処理しない
            If e.ColumnHeader Then
                ' Header clicks leave DialogResult unchanged, so the dialog stays open.
                Exit Sub
            ElseIf e.RowHeader Then
                Exit Sub
            End If

            m_selectText = spd1_Sheet1.Cells(e.Row, e.Column).Text

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLOGERR = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        Finally
            If strLOGERR <> "" Then
                MessageBox.Show(strLOGERR, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Outside the Try, so a failed read still closes with OK and m_selectText keeps its
        ' earlier value, "" unless a cell was read before.
        DialogResult = DialogResult.OK

    End Sub
End Class
