' Deletes every row of one company from each table that has a KAISYA_CD column, so the company's
' data can be removed in one step. The constructor fills the company combo box with "code:name"
' items. The OK handler parses the code from that text and refuses the company the user is logged
' in to or any company with an active terminal session. It then checks the maintenance password
' and asks twice for confirmation. GetDelKaista_TableNm must run before DelKaistaData, because it
' refills the table list the delete loop reads, and the deletes run inside a transaction that is
' rolled back on any failure.
Imports System.Data.SqlClient
Imports FKCom.Util
Imports FKCom.FK
Imports FKCom

Public Class frmDelKaisyaData

#Region " メンバー定数・変数宣言 "
    '削除するテーブル名格納
    Private m_sTableNmLst As New List(Of String)

#End Region

#Region " 初期処理 "
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""
        Dim DS As DataSet = Nothing

        Try

            m_clsKaisya = New CompanyRepository(gcnnMain)

            DS = New DataSet

            '会社マスタを取得
            If m_clsKaisya.GetKaisya(DS, "", sErrMsg) <> 0 Then
                ' The blank item is added on both paths, so the combo always starts with an empty
                ' choice; btnOK_Click treats that empty text as "nothing selected".
                cboDelKaisya.Items.Add("")
            Else
                'コンボボックス初期化
                cboDelKaisya.Items.Add("")

                For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
                    '会社コード：会社正式名をComboBoxに格納
                    cboDelKaisya.Items.Add(CStr(DS.Tables(0).Rows(i)("KAISYA_CD")) & ":" & CStr(DS.Tables(0).Rows(i)("KAISYA_NM")))
                Next

                DS.Dispose()
                DS = Nothing
            End If

            txtPassword.Text = ""

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

        Catch ex As Exception
            Dim objStack As New StackTrace
            sErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' Any message left in sErrMsg, whether from GetKaisya or from the Catch block, is
            ' shown here and sets the dialog result to Abort.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region " イベント "
    ''' <summary>
    ''' フォームショートカット画面イベント
    ''' </summary>
    Private Sub frmDelKaisyaData_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' The handlers ignore sender and e, so passing Nothing is enough; Escape acts as
                ' Cancel and F5 acts as OK.
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' OKボタン
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim strMsg As String
        Dim sUserCd As String = gstrKaiCd
        Dim sErrMsg As String = ""
        ' When this flag is True the Finally block closes the form. Validation failures set it to
        ' False to keep the dialog open, while errors and a declined password retry leave it True.
        Dim blnFormClose As Boolean = True

        Dim strDelKaisya As String = ""

        Dim blnTranBegin As Boolean

        Dim DS As DataSet = Nothing

        Try
            If cboDelKaisya.Text = "" Then
                MessageBox.Show("削除する会社を選択してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ActiveControl = cboDelKaisya
                blnFormClose = False
                Exit Try
            End If

            ' With "001:Sample Co." selected, IndexOf returns 3 and Substring(0, 3) gives "001".
            ' Text without a colon makes IndexOf return -1, so Substring throws and the Catch
            ' reports the error.
            strDelKaisya = cboDelKaisya.Text.Substring(0, cboDelKaisya.Text.IndexOf(":"))

            If strDelKaisya = FK01.gstrKaiCd Then
                MessageBox.Show("ログイン中の会社データは削除できません", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ActiveControl = cboDelKaisya
                blnFormClose = False
                Exit Try
            End If


            DS = New DataSet
            '端末稼働状況を取得
            If FncRead_C01_TANMATU(DS, sErrMsg) < 0 Then
                ' If reading the terminal table fails, the form closes and shows whatever message
                ' the read left in sErrMsg.
                Exit Try
            End If
            Dim iUser As Integer = 0
            For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
                ' This counts only rows with ACTKBN = 1 that belong to the chosen company. A
                ' single match is enough to block the delete.
                If CInt(DS.Tables(0).Rows(i)("ACTKBN")) = 1 And CStr(DS.Tables(0).Rows(i)("KAISYA_CD")) = strDelKaisya Then
                    iUser += 1
                End If
            Next
            If iUser <> 0 Then
                MessageBox.Show("削除対象の会社データでログインしているユーザーがいる為、削除できません。" & vbNewLine &
                                "メニューのその他→端末稼働状況から該当のユーザーを確認してください。",
                            "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ActiveControl = cboDelKaisya
                blnFormClose = False
                Exit Try
            End If


            If txtPassword.Text = "" Then
                MessageBox.Show("パスワードを入力してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ActiveControl = txtPassword
                blnFormClose = False
                Exit Try
            Else
                If Not FK01_ChkHosyuPassword(txtPassword.Text) Then
                    strMsg = "パスワードが違います。" & vbCrLf & "もう一度入力しますか？"
                    If MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                        ActiveControl = txtPassword
                        blnFormClose = False
                        Exit Try
                    Else
                        ' Answering No to the retry prompt closes the form without deleting
                        ' anything.
                        blnFormClose = True
                        Exit Try
                    End If
                End If
            End If


            strMsg = "【" & cboDelKaisya.Text & "】の会社データを削除します。" & vbCrLf & "よろしいですか？"
            ' Both confirmations default to No (Button2), so pressing Enter twice never deletes
            ' data by accident.
            If MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                strMsg = "削除した会社データは元に戻せません。" & vbCrLf & "処理を続行しますか？"
                If MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                    ' The operation log entry is written before the table list is read, so it is
                    ' recorded even if a later step fails.
                    FK01_WriteOpeLog("削除", "会社データ削除, 対象: " & cboDelKaisya.Text)

                    ' When the table lookup returns 15, sErrMsg is left empty, so the form closes
                    ' with no message.
                    If GetDelKaista_TableNm(sErrMsg) <> 0 Then
                        Exit Try
                    End If


                    If m_clsKaisya.Database.BeginTrans() <> 0 Then
                        sErrMsg = "トランザクションの開始に失敗しました。"
                        Exit Try
                    End If
                    ' This flag tells the Finally block that a transaction is open. It is cleared
                    ' right after Commit, so only uncommitted work is rolled back.
                    blnTranBegin = True


                    ' Deletion stops at the first failing table; the flag is still set, so the
                    ' Finally block rolls back the deletes already made.
                    If DelKaistaData(strDelKaisya, sErrMsg) <> 0 Then
                        Exit Try
                    End If

                    m_clsKaisya.Database.Commit()
                    blnTranBegin = False

                    MessageBox.Show("【" & cboDelKaisya.Text & "】の会社データを削除しました。", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ActiveControl = cboDelKaisya
                    blnFormClose = False
                End If
            Else
                ActiveControl = cboDelKaisya
                blnFormClose = False
            End If

        Catch ex As Exception
            Dim objStack As New StackTrace
            sErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally

            If Not DS Is Nothing Then
                Try

                    DS.Dispose()
                    DS = Nothing
                Catch ex As Exception

                End Try
            End If

            ' The error message is shown before the rollback and before the form closes.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnTranBegin = True Then
                ' This rollback is reached after a failed or thrown delete, which leaves
                ' blnTranBegin set to True.
                m_clsKaisya.Database.RollBack()
                blnTranBegin = False
            End If

            If blnFormClose = True Then
                Me.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region " プライベートメソッド "

    ''' <summary>
    ''' 会社削除対象データのテーブル名を取得
    ''' </summary>
    Private Function GetDelKaista_TableNm(ByRef PO_ErrMsg As String) As Integer

        ' Return codes: 0 on success, 15 when ExecuteAdapter reports Com01Err.Inv, and -255 for
        ' other failures or exceptions. PO_ErrMsg is filled only in the -255 cases.
        Dim intRtn As Integer = -255
        Dim intErr As Com01Def.Com01Err

        Dim sSQL As New System.Text.StringBuilder
        Dim DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            m_sTableNmLst.Clear()

            sSQL.Length = 0
            ' The catalog query joins sys.tables with sys.columns and keeps the distinct names of
            ' tables that have a KAISYA_CD column, sorted alphabetically. The delete loop later
            ' visits the tables in that order.
            sSQL.AppendLine("SELECT DISTINCT TABLE_NAME from ( ")
            sSQL.AppendLine("SELECT ")
            sSQL.AppendLine("TBL.name AS TABLE_NAME, ")
            sSQL.AppendLine("COL.name AS COLUMN_NAME ")
            sSQL.AppendLine("FROM sys.tables AS TBL ")
            sSQL.AppendLine("INNER JOIN sys.columns AS COL ON ")
            sSQL.AppendLine("COL.object_id = TBL.object_id ")
            sSQL.AppendLine(") ")
            sSQL.AppendLine("AS S1 ")
            sSQL.AppendLine("WHERE   ")
            sSQL.AppendLine("COLUMN_NAME = 'KAISYA_CD' ")
            sSQL.AppendLine("ORDER BY TABLE_NAME ")


            DS = New DataSet

            'テーブル名取得SQL実行
            intErr = gcnnMain.ExecuteAdapter(sSQL.ToString, DS, "")

            If intErr <> 0 Then
                If intErr = Com01Def.Com01Err.Inv Then
                    intRtn = 15

                Else
                    PO_ErrMsg = "削除するテーブル情報の取得に失敗しました"

                End If

                Exit Try
            End If

            ' An empty result leaves the list empty and still returns 0, so the delete loop then
            ' runs no statements and the commit succeeds.
            For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
                m_sTableNmLst.Add(DS.Tables(0).Rows(i)("TABLE_NAME").ToString)
            Next


            intRtn = 0

        Catch ex As Exception
            Dim objStack As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally

            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 会社データ削除SQL作成・実行
    ''' </summary>
    Private Function DelKaistaData(PI_KAISYA_CD As String, ByRef PO_ErrMsg As String) As Integer

        ' This uses the same return-code scheme as GetDelKaista_TableNm: 0, 15 for Com01Err.Inv,
        ' or -255.
        Dim intRtn As Integer = -255
        Dim intErr As Com01Def.Com01Err

        Dim sSQL As New System.Text.StringBuilder
        Dim DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The progress form is created with this form as owner and is disposed in the Finally
            ' block on every exit path.
            m_frmSyori = New FRM_COM09_001(Me, True, {"会社データ削除中"})

            For i As Integer = 0 To m_sTableNmLst.Count - 1

                sSQL.Length = 0
                ' Closing brackets in the table name are doubled inside the [ ] quoting, and
                ' single quotes in the company code are doubled inside the literal. For example,
                ' O'K becomes 'O''K'.
                sSQL.AppendLine("DELETE FROM [" & m_sTableNmLst(i).Replace("]", "]]") & "] WHERE KAISYA_CD = '" & PI_KAISYA_CD.Replace("'", "''") & "'")

                DS = New DataSet

                'テーブルデータ削除SQL実行
                intErr = gcnnMain.RunSql(sSQL.ToString, 0)

                If intErr <> 0 Then
                    If intErr = Com01Def.Com01Err.Inv Then
                        intRtn = 15

                    Else
                        PO_ErrMsg = "テーブルの削除に失敗しました"

                    End If

                    Exit Try
                End If

                ' Progress runs from 0 to Count - 1. With three tables it reports 0, 1 and 2 out
                ' of a maximum of 2, so the bar is full after the last delete.
                m_frmSyori.ShowProgress(0, i, m_sTableNmLst.Count - 1)
            Next

            intRtn = 0

        Catch ex As Exception
            Dim objStack As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally

            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception

            End Try

            Try
                ' Clearing m_frmSyori here means a later call starts with a fresh progress form.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Dispose()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRtn

    End Function
#End Region

End Class
