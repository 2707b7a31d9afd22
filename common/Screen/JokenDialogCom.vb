''' <summary>
''' 明細表の詳細設定（受注明細表 LookupConditionForm、見積明細表 FRM_LU03_002、売上明細表 FRM_LU01_002）が
''' 条件と画面の間で値を受け渡すとき、条件を名前を付けて保存・上書保存・削除するときの共通の部分。各画面は Imports MiteRio.JokenDialogCom で呼ぶ。
''' </summary>
Public NotInheritable Class JokenDialogCom

    ''' <summary>
    ''' Private so no instance can be made; every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>コードを入れて名称を引く</summary>
    Public Shared Sub SetCd(ByVal PI_Box As Ctl_GcCdBox, ByVal PI_Cd As String)
        ' Text is set first because CdCheck runs against whatever code the box now holds.
        PI_Box.Text = PI_Cd
        PI_Box.CdCheck()
    End Sub

    ''' <summary>条件の数値（文字列、空は未入力）を数値欄へ</summary>
    Public Shared Sub SetNum(ByVal PI_Box As Ctl_GcColorNum, ByVal PI_Val As String)
        ' Blank or whitespace-only text clears the box to Nothing instead of being converted.
        If Trim(PI_Val) = "" Then
            PI_Box.Value = Nothing
        Else
            ' CDec follows the current culture, and text that is not a number throws
            ' InvalidCastException to the caller.
            PI_Box.Value = CDec(PI_Val)
        End If
    End Sub

    ''' <summary>数値の条件は SQL にそのまま入るため、区切りのない数字で返す（空は ""）</summary>
    Public Shared Function NumText(ByVal PI_Box As Ctl_GcColorNum) As String
        ' An unset box returns "" rather than "0".
        If Not PI_Box.Value.HasValue Then Return ""
        ' Invariant culture keeps "." as the decimal point with no group separators, so 1234.5
        ' becomes "1234.5" whatever the regional settings.
        Return PI_Box.Value.Value.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>名前を付けて保存・上書保存・削除のうち押されたボタン（PI_Sender）の処理をし、ボタンの使える・使えないを直す</summary>
    Public Shared Sub HozonBtnClick(ByVal PI_Sender As Object, ByVal PI_Title As String, ByVal PI_Joken As Ctl_GcColorCombo, ByVal PI_Default As List(Of String),
                                    ByVal PI_Namae As Button, ByVal PI_Uwagaki As Button, ByVal PI_Sakujo As Button,
                                    ByVal PI_Save As JokenListFormBase.JokenSetter, ByVal PI_Load As JokenListFormBase.JokenSetter)
        ' The clicked button is matched by reference; any sender that is neither the save-as nor
        ' the overwrite button goes to delete, so PI_Sakujo is needed only for enabling.
        Select Case True
            Case PI_Sender Is PI_Namae : HozonNamae(PI_Title, PI_Joken, PI_Default, PI_Save)
            Case PI_Sender Is PI_Uwagaki : HozonUwagaki(PI_Title, PI_Joken, PI_Save)
            Case Else : HozonSakujo(PI_Title, PI_Joken, PI_Default, PI_Load)
        End Select
        ' Runs after every branch, even a cancelled or failed one, so the buttons follow whatever
        ' is selected now; after a delete the first default name is selected, which disables
        ' overwrite and delete again.
        SetHozonBtn(PI_Joken, PI_Default, PI_Uwagaki, PI_Sakujo)
    End Sub

    ''' <summary>既定の条件は名前を付けて保存だけ、保存した条件は上書保存・削除もできる</summary>
    Public Shared Sub SetHozonBtn(ByVal PI_Joken As Ctl_GcColorCombo, ByVal PI_Default As List(Of String), ByVal PI_Uwagaki As Button, ByVal PI_Sakujo As Button)
        ' Decided from the selected item's text alone; a default name leaves only save-as usable.
        Dim blnUser As Boolean = Not FK12_Joken.CheckIsDefaultJoken(PI_Joken.SelectedItem.Text, PI_Default)
        PI_Uwagaki.Enabled = blnUser
        PI_Sakujo.Enabled = blnUser
    End Sub

    ''' <summary>PI_Save（画面の条件をその名前で保存する）をトランザクションの中で呼ぶ</summary>
    Private Shared Function SaveInTran(ByVal PI_JokenNm As String, ByVal PI_Save As JokenListFormBase.JokenSetter, ByRef PO_ErrMsg As String) As Integer
        ' blnTran is True only between a successful BeginTrans and Commit, so the Finally block
        ' rolls back exactly when PI_Save failed or threw.
        Dim blnTran As Boolean = False
        ' Starts at -255 so every exit before the commit reports failure; it becomes 0 only after
        ' Commit.
        Dim intRtn As Integer = -255
        Try
            ' A nonzero BeginTrans result counts as failure; PO_ErrMsg then carries the message
            ' and no rollback is attempted.
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTran = True
            ' A negative result from PI_Save leaves its own message in PO_ErrMsg and skips the
            ' commit; an exception still passes the rollback in Finally before reaching the
            ' caller.
            If PI_Save(PI_JokenNm, PO_ErrMsg) < 0 Then Exit Try
            gcnnMain.Commit()
            blnTran = False
            intRtn = 0
        Finally
            If blnTran Then gcnnMain.RollBack()
        End Try
        Return intRtn
    End Function

    ''' <summary>名前を付けて保存：条件名を尋ね（キャンセル・空欄は保存しない、保存済み・既定の条件名は断る）、その名前で保存して条件名の欄に出す</summary>
    Public Shared Sub HozonNamae(ByVal PI_Title As String, ByVal PI_Joken As Ctl_GcColorCombo, ByVal PI_Default As List(Of String), ByVal PI_Save As JokenListFormBase.JokenSetter)
        Dim strMsg As String = ""
        Try
            Dim lstNm As New List(Of String)
            ' A read failure leaves its message in strMsg, which the Finally block shows.
            If FK12_Joken.ReadJokenNm(lstNm, strMsg) < 0 Then Exit Try
            ' The limit counts saved conditions only: with 20 already saved, the request is
            ' refused before a name is asked for.
            If lstNm.Count >= 20 Then
                MessageBox.Show("ユーザが登録できる条件は" & 20 & "個までです", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            ' The input box starts with the current name; Cancel returns "", and the trimmed entry
            ' is cut to 20 characters, so a 25-character name keeps its first 20.
            Dim strNm As String = Microsoft.VisualBasic.Left(Trim(InputBox("条件名を入力してください（２０文字まで）", "条件保存", PI_Joken.SelectedItem.Text)), 20)
            If strNm = "" Then Exit Try

            Dim intNo As Integer
            ' Only a return of 15 lets the save go on; a negative value is a read error with
            ' strMsg set, and any other value is reported as a name already saved.
            Dim intRtn As Integer = FK12_Joken.GetJokenNo(strNm, intNo, strMsg)
            If intRtn < 0 Then Exit Try
            If intRtn <> 15 Then
                MessageBox.Show("同じ条件名が既に登録されています", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            ' Default names are refused as well, so a saved condition cannot take a default name
            ' through this path.
            If PI_Default.Contains(strNm) Then
                MessageBox.Show("同じ条件名で登録はできません", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            ' The combo is reduced to the single new name before saving, so the screen shows the
            ' name being written.
            PI_Joken.Items.Clear()
            PI_Joken.AddList(strNm, "")
            PI_Joken.SelectedIndex = 0

            ' The operation log is written before the transaction, so it records the attempt
            ' whether or not the save succeeds.
            FK01_WriteOpeLog("条件保存", strNm)
            ' A failed save reports through strMsg, which the Finally block shows.
            SaveInTran(strNm, PI_Save, strMsg)

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message ends with this
            ' class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' All failures share this one message box; the refusals above show their own box and
            ' leave strMsg empty, so nothing is shown twice.
            If strMsg <> "" Then MessageBox.Show(strMsg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>上書保存：選んでいる条件名で保存する</summary>
    Public Shared Sub HozonUwagaki(ByVal PI_Title As String, ByVal PI_Joken As Ctl_GcColorCombo, ByVal PI_Save As JokenListFormBase.JokenSetter)
        Dim strMsg As String = ""
        Try
            ' Saves under the selected name without asking; HozonBtnClick reaches here only from
            ' the overwrite button, which SetHozonBtn disables for default names.
            FK01_WriteOpeLog("条件上書", PI_Joken.SelectedItem.Text)
            SaveInTran(PI_Joken.SelectedItem.Text, PI_Save, strMsg)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>削除：確かめて選んでいる条件を消し、最初の既定の条件を PI_Load で読む</summary>
    Public Shared Sub HozonSakujo(ByVal PI_Title As String, ByVal PI_Joken As Ctl_GcColorCombo, ByVal PI_Default As List(Of String), ByVal PI_Load As JokenListFormBase.JokenSetter)
        Dim strMsg As String = ""
        Try
            ' Any answer other than Yes leaves the database and the combo unchanged.
            If MessageBox.Show("選択中の帳票種類を削除してもよろしいですか", PI_Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Try

            FK01_WriteOpeLog("条件削除", PI_Joken.SelectedItem.Text)
            ' The row is deleted before the combo changes, so a failed delete leaves the combo as
            ' it was.
            If FK12_Joken.DeleteJokenFromDB(PI_Joken.SelectedItem.Text, strMsg) < 0 Then Exit Try

            PI_Joken.Items.Clear()
            ' PI_Default must hold at least one name; the first one becomes the selection and is
            ' loaded through PI_Load, whose error message, if any, lands in strMsg.
            PI_Joken.AddList(PI_Default(0), "")
            PI_Joken.SelectedIndex = 0
            PI_Load(PI_Default(0), strMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>選んだ項目の Tag（選んでいなければ ""）</summary>
    Public Shared Function ComboTag(ByVal PI_Cbo As Ctl_GcColorCombo) As String
        ' Both the item and its Tag are checked, so an empty selection or an item without a Tag
        ' gives "".
        If PI_Cbo.SelectedItem Is Nothing OrElse PI_Cbo.SelectedItem.Tag Is Nothing Then Return ""
        Return PI_Cbo.SelectedItem.Tag.ToString
    End Function

End Class
