' Lets the user check and edit an outgoing mail's recipient, subject and body, held in the shared
' m_Mail value, before the caller uses it. The constructor calls InitControl, which reads MailKbn
' to pick which master table's addresses fill the recipient combo, then copies the subject and
' body into the text boxes. OK (button or F5) runs ErrCheck, which trims and requires all three
' inputs, then SetMail, which writes them back into m_Mail and closes with DialogResult.OK. Every
' routine returns -255 until it reaches success (0), and passes exception text back through a
' ByRef message string for the caller to show.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread

Public Class FRM_FK27_MAIL
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        strErrMsg = ""

        ' Any text left in strErrMsg here, from an exception or from a combo loader, is shown by
        ' the Finally block, which also marks the dialog Abort.
        Try
            ' InitControl returns 0 even when a combo loader fails, so that failure does not exit
            ' here; its message still reaches the Finally block through strErrMsg.
            If InitControl(strErrMsg) < 0 Then
                '初期化失敗
                Exit Sub
            End If

            txtBody.ContentAlignment = ContentAlignment.TopLeft

        Catch oExcept As Exception
            ' A StackTrace built inside the Catch has the current method as frame 0, so the
            ' message ends with this class name and "New".
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
        Finally
            ' The message box and Abort result fire only when some step left text in strErrMsg; a
            ' clean start leaves it empty.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                "入出庫入力", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                'ダイアログキャンセル終了
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_FK27_MAIL_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Function keys and Escape are ignored while the active control's drop-down is open, so
        ' Escape is left to close the list rather than the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Not Me.Enabled Then
            Exit Sub
        End If

        ' Only F5 (confirm) and Escape (cancel) have actions; the other function-key cases are
        ' empty and leave the key unhandled.
        Select Case e.KeyCode
            Case Keys.F1

            Case Keys.F2

            Case Keys.F3

            Case Keys.F4

            Case Keys.F5
                ' Handled is set before the button handler runs so the key is not processed again
                ' after the form may have closed.
                e.Handled = True
                btnOk_Click(Nothing, Nothing)

            Case Keys.F6

            Case Keys.F7

            Case Keys.F8

            Case Keys.F9

            Case Keys.F10

            Case Keys.F11

            Case Keys.F12

            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)

        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String


        strErrMsg = ""

        Try
            ' When a required field is blank, ErrCheck shows its own message and returns -255 with
            ' PO_ErrMsg empty, so the Finally block below shows nothing further.
            If ErrCheck(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' ErrCheck must run first: it trims the control texts in place, and SetMail copies the
            ' recipient text without trimming it again.
            If SetMail(strErrMsg) < 0 Then
                'ダイアログキャンセル終了
                Exit Sub
            End If

            ' DialogResult.OK is set only after m_Mail holds the edited values, so the caller can
            ' read m_Mail when it sees OK.
            DialogResult = DialogResult.OK

            Me.Close()

        Catch oExcept As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
        Finally
            ' Reached on every exit path, but only exceptions leave text here; validation failures
            ' were already reported inside ErrCheck.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                "入出庫入力", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    '******************************************************************************
    '機能：エラーチェック処理
    '
    'パラメータ説明
    ' PO_ErrMsg        :(OUT)エラーメセージ
    '
    '******************************************************************************
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless all three checks pass; an empty field exits the Try with -255 and an
        ' empty PO_ErrMsg.
        Dim iRtn As Integer = -255

        Try
            '初期化
            PO_ErrMsg = ""

            ' The trimmed values are written back into the controls so SetMail and the user both
            ' see the cleaned text.
            cboAtesaki.Text = Trim(cboAtesaki.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBody.Text = Trim(txtBody.Text)

            ' Checks run in screen order (recipient, subject, body); only the first blank field is
            ' reported, and focus moves to it.
            If Trim(cboAtesaki.Text) = "" Then
                ActiveControl = cboAtesaki
                MessageBox.Show("宛先を設定して下さい", _
                                "入出庫入力", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Exit Try
            End If

            If Trim(txtKenmei.Text) = "" Then
                ActiveControl = txtKenmei
                MessageBox.Show("件名を入力して下さい", _
                                "入出庫入力", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Exit Try
            End If

            If Trim(txtBody.Text) = "" Then
                ActiveControl = txtBody
                MessageBox.Show("本文を入力して下さい", _
                                "入出庫入力", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
        Finally
        End Try

        Return iRtn
    End Function

    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255

        Try
            ' Each mail kind loads a different address list; a MailKbn outside the three handled
            ' cases leaves the combo as it was.
            With m_Mail
                Select Case .MailKbn
                    Case FKDef.genmMailKbn.Syanai
                        ' SetCombo_Tanto puts a non-blank m_Mail.Atesaki first in the list, which
                        ' is why index 0 is selected in that case. The loader's return value is
                        ' ignored, but its message stays in PO_ErrMsg for the caller.
                        SetCombo_Tanto(False, PO_ErrMsg, cboAtesaki)
                        If m_Mail.Atesaki.Trim <> "" Then
                            ' Example: with Atesaki set, the combo reads [that address, then the
                            ' other staff addresses], and index 0 preselects the original
                            ' recipient.
                            cboAtesaki.SelectedIndex = 0

                        Else
                            ' With no original recipient and no blank first entry, index -1 leaves
                            ' the combo text empty, so ErrCheck will ask for a recipient.
                            cboAtesaki.SelectedIndex = -1
                        End If
                    Case FKDef.genmMailKbn.Toksk
                        SetCombo_Toksk(False, PO_ErrMsg, cboAtesaki)
                        ' With customer or supplier lists, the first loaded address is preselected
                        ' when any exist.
                        If cboAtesaki.Items.Count > 0 Then
                            cboAtesaki.SelectedIndex = 0

                        Else
                            cboAtesaki.SelectedIndex = -1
                        End If
                    Case FKDef.genmMailKbn.Sirsk
                        SetCombo_Sirsk(False, PO_ErrMsg, cboAtesaki)
                        If cboAtesaki.Items.Count > 0 Then
                            cboAtesaki.SelectedIndex = 0

                        Else
                            cboAtesaki.SelectedIndex = -1
                        End If
                End Select

                ' Subject and body are copied after the combo setup, whatever happened in the
                ' loader.
                txtKenmei.Text = .Kenmei
                txtBody.Text = .Body
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
        End Try

        Return iRtn
    End Function
    Private Function SetMail(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255

        Try
            With m_Mail
                ' Atesaki is not trimmed here because ErrCheck has already trimmed cboAtesaki.Text
                ' in place.
                .Atesaki = cboAtesaki.Text
                .Kenmei = txtKenmei.Text.Trim
                .Body = txtBody.Text.Trim
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
        Finally
        End Try

        Return iRtn
    End Function
    ''' <summary>
    ''' 得意先と納入先のメール集計
    ''' </summary>
    ''' <param name="PI_FirstBlank">       :(IN)     先頭ブランク追加のとき True</param>
    ''' <param name="PO_ErrMsg">      :(OUT)    エラーメッセージ</param>
    ''' <param name="PO_CboBox">      :(OUT)    コンボボックスオブジェクト</param>
    ''' <returns>       0:   正常
    '''               15:  得意先マスタ、納入先マスタ なし
    '''               <0:  エラー</returns>
    Public Function SetCombo_Toksk( _
                        ByVal PI_FirstBlank As Boolean, _
                        ByRef PO_ErrMsg As String, _
                        ByVal ParamArray PO_CboBox() As Object) _
                        As Integer
        ' The return value reaches 0 only after the combos are filled; 15 means the query reported
        ' no data, and -255 means the query or the code failed.
        Dim iRtn As Integer = -255
        Dim sSQL As String
        Dim oDs As DataSet = Nothing
        Dim iNum As Integer
        Dim iRecCnt As Integer
        Dim oRet As Com01Def.Com01Err
        Dim oCboBox As Ctl_GcColorCombo
        Dim iLastBox As Integer

        Try
            '初期処理
            PO_ErrMsg = ""

            '最後のコンボボックスインデックスを取得
            iLastBox = UBound(PO_CboBox)

            'コンボボックスへの設定
            For iNum = 0 To iLastBox
                ' Each combo passed in is cleared and, when PI_FirstBlank is True, given a leading
                ' empty entry before any addresses are added.
                oCboBox = DirectCast(PO_CboBox(iNum), Ctl_GcColorCombo)
                oCboBox.Items.Clear()
                If PI_FirstBlank Then
                    oCboBox.AddList("", "")
                End If
            Next iNum
            '検索文生成


            sSQL = ""
            sSQL = sSQL & "SELECT"
            sSQL = sSQL & " A.MAIL AS MAIL, "
            sSQL = sSQL & " 1 AS SORT "
            sSQL = sSQL & "FROM"
            sSQL = sSQL & " M32_TOKSK AS A "
            sSQL = sSQL & "WHERE"
            ' When TokskCd is empty the customer filter is left out, and the query returns the
            ' mail of every customer in company gstrKaiCd.
            If m_Mail.TokskCd <> "" Then
                ' Single quotes are doubled so a code that contains one still forms a valid SQL
                ' string literal.
                sSQL = sSQL & " A.TOKSK_CD = '" & Replace(m_Mail.TokskCd, "'", "''") & "' AND "
            End If
            sSQL = sSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The delivery-destination branch is added only when NonyuskCd is set; without it the
            ' query reads just the customer table.
            If m_Mail.NonyuskCd <> "" Then
                sSQL = sSQL & "UNION ALL "
                sSQL = sSQL & "SELECT"
                sSQL = sSQL & " B.MAIL AS MAIL, "
                sSQL = sSQL & " 2 AS SORT "
                sSQL = sSQL & "FROM"
                sSQL = sSQL & " M33_NOUNYUSAKI AS B "
                sSQL = sSQL & "WHERE"
                sSQL = sSQL & " B.NOUNYU_CD = '" & Replace(m_Mail.NonyuskCd, "'", "''") & "' AND "
                sSQL = sSQL & " B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            End If
            ' The SORT column tags each source (1 for customer, 2 for delivery destination), and
            ' descending order puts delivery-destination addresses first. Example: rows (cust@, 1)
            ' and (deliv@, 2) come back as deliv@, then cust@.
            sSQL = sSQL & " ORDER BY "
            sSQL = sSQL & "  SORT DESC "

            oDs = New DataSet
            oRet = gcnnMain.ExecuteAdapter(sSQL, oDs, "")
            ' A negative result is a read failure. Com01Err.Inv is handled separately as the
            ' no-rows case, and the code returns 15 for it.
            If oRet < 0 Then
                PO_ErrMsg = "得意先マスタ、納入先マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf oRet = Com01Def.Com01Err.Inv Then
                iRtn = 15
                PO_ErrMsg = "得意先マスタ、納入先マスタにデータが登録されていません。"
                Exit Try
            End If

            ' Every combo receives the same list, in query order; blank or whitespace-only MAIL
            ' values are skipped after trimming.
            For iNum = 0 To iLastBox
                oCboBox = DirectCast(PO_CboBox(iNum), Ctl_GcColorCombo)
                '行データを取得
                For iRecCnt = 0 To oDs.Tables(0).Rows.Count - 1
                    If oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim <> "" Then
                        oCboBox.AddList(oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim, _
                                    "")
                    End If
                Next iRecCnt
            Next iNum

            iRtn = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
            Exit Try

        Finally
            Try
                ' The DataSet is disposed on every exit path, and any error during disposal is
                ' swallowed so it cannot replace the result or message.
                If oDs IsNot Nothing Then
                    'アダプタのリソースを解放
                    oDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn

    End Function
    ''' <summary>
    ''' 担当者のメール集計
    ''' </summary>
    ''' <param name="PI_FirstBlank">       :(IN)     先頭ブランク追加のとき True</param>
    ''' <param name="PO_ErrMsg">      :(OUT)    エラーメッセージ</param>
    ''' <param name="PO_CboBox">      :(OUT)    コンボボックスオブジェクト</param>
    ''' <returns>       0:   正常
    '''               15:  担当者マスタ なし
    '''               <0:  エラー</returns>
    Public Function SetCombo_Tanto( _
                        ByVal PI_FirstBlank As Boolean, _
                        ByRef PO_ErrMsg As String, _
                        ByVal ParamArray PO_CboBox() As Object) _
                        As Integer
        ' Same return scheme as SetCombo_Toksk: 0 filled, 15 no rows, -255 failure.
        Dim iRtn As Integer = -255
        Dim sSQL As String
        Dim oDs As DataSet = Nothing
        Dim iNum As Integer
        Dim iRecCnt As Integer
        Dim oRet As Com01Def.Com01Err
        Dim oCboBox As Ctl_GcColorCombo
        Dim iLastBox As Integer

        Try
            '初期処理
            PO_ErrMsg = ""

            '最後のコンボボックスインデックスを取得
            iLastBox = UBound(PO_CboBox)

            'コンボボックスへの設定
            For iNum = 0 To iLastBox
                oCboBox = DirectCast(PO_CboBox(iNum), Ctl_GcColorCombo)
                oCboBox.Items.Clear()
                '本来の宛先があった場合
                If m_Mail.Atesaki.Trim <> "" Then
                    oCboBox.AddList(m_Mail.Atesaki.Trim, _
                                    "")
                Else
                    If PI_FirstBlank Then
                        oCboBox.AddList("", "")
                    End If
                End If
            Next iNum

            '検索文生成
            sSQL = ""
            sSQL = sSQL & "SELECT"
            sSQL = sSQL & " A.MAIL "
            sSQL = sSQL & "FROM"
            sSQL = sSQL & " M29_TANTO AS A "
            sSQL = sSQL & "WHERE"
            ' Rows with an empty MAIL are excluded in SQL; addresses made only of spaces are still
            ' caught by the Trim check in the loop below.
            sSQL = sSQL & " A.MAIL <> '' AND "
            ' Unlike the other two loaders, this query has no per-record code filter; it lists
            ' every staff mail for the company.
            sSQL = sSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            oDs = New DataSet
            oRet = gcnnMain.ExecuteAdapter(sSQL, oDs, "")
            If oRet < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf oRet = Com01Def.Com01Err.Inv Then
                iRtn = 15
                PO_ErrMsg = "担当者マスタにデータが登録されていません。"
                Exit Try
            End If

            For iNum = 0 To iLastBox
                oCboBox = DirectCast(PO_CboBox(iNum), Ctl_GcColorCombo)
                '行データを取得
                For iRecCnt = 0 To oDs.Tables(0).Rows.Count - 1
                    ' An address equal to the trimmed original recipient is skipped because it was
                    ' already added first. Example: Atesaki "a@x" and rows a@x, b@x give the list
                    ' [a@x, b@x], not a@x twice.
                    If oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim <> "" And
                    oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim <> m_Mail.Atesaki.Trim Then
                        oCboBox.AddList(oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim, _
                                    "")
                    End If
                Next iRecCnt
            Next iNum

            iRtn = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
            Exit Try

        Finally
            Try
                If oDs IsNot Nothing Then
                    'アダプタのリソースを解放
                    oDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn

    End Function
    ''' <summary>
    ''' 仕入先のメール集計
    ''' </summary>
    ''' <param name="PI_FirstBlank">       :(IN)     先頭ブランク追加のとき True</param>
    ''' <param name="PO_ErrMsg">      :(OUT)    エラーメッセージ</param>
    ''' <param name="PO_CboBox">      :(OUT)    コンボボックスオブジェクト</param>
    ''' <returns>       0:   正常
    '''               15:  仕入先マスタ なし
    '''               <0:  エラー</returns>
    Public Function SetCombo_Sirsk( _
                        ByVal PI_FirstBlank As Boolean, _
                        ByRef PO_ErrMsg As String, _
                        ByVal ParamArray PO_CboBox() As Object) _
                        As Integer
        ' Same return scheme as the other loaders: 0 filled, 15 no rows, -255 failure.
        Dim iRtn As Integer = -255
        Dim sSQL As String
        Dim oDs As DataSet = Nothing
        Dim iNum As Integer
        Dim iRecCnt As Integer
        Dim oRet As Com01Def.Com01Err
        Dim oCboBox As Ctl_GcColorCombo
        Dim iLastBox As Integer

        Try
            '初期処理
            PO_ErrMsg = ""

            '最後のコンボボックスインデックスを取得
            iLastBox = UBound(PO_CboBox)

            'コンボボックスへの設定
            For iNum = 0 To iLastBox
                oCboBox = DirectCast(PO_CboBox(iNum), Ctl_GcColorCombo)
                oCboBox.Items.Clear()
                If PI_FirstBlank Then
                    oCboBox.AddList("", "")
                End If
            Next iNum
            '検索文生成
            sSQL = ""
            sSQL = sSQL & "SELECT"
            sSQL = sSQL & " A.MAIL "
            sSQL = sSQL & "FROM"
            sSQL = sSQL & " M42_SIRSK AS A "
            sSQL = sSQL & "WHERE"
            ' An empty SirskCd drops the supplier filter, so all supplier mails for the company
            ' are listed; the result has no ORDER BY.
            If m_Mail.SirskCd <> "" Then
                sSQL = sSQL & " A.SIRSK_CD = '" & Replace(m_Mail.SirskCd, "'", "''") & "' AND "
            End If
            sSQL = sSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            oDs = New DataSet
            oRet = gcnnMain.ExecuteAdapter(sSQL, oDs, "")
            If oRet < 0 Then
                PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf oRet = Com01Def.Com01Err.Inv Then
                iRtn = 15
                PO_ErrMsg = "仕入先マスタにデータが登録されていません。"
                Exit Try
            End If

            ' Rows are added in the order the database returns them, skipping blank addresses, and
            ' each combo in the ParamArray gets the full list.
            For iNum = 0 To iLastBox
                oCboBox = DirectCast(PO_CboBox(iNum), Ctl_GcColorCombo)
                '行データを取得
                For iRecCnt = 0 To oDs.Tables(0).Rows.Count - 1
                    If oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim <> "" Then
                        oCboBox.AddList(oDs.Tables(0).Rows(iRecCnt).Item("MAIL").ToString.Trim, _
                                    "")
                    End If
                Next iRecCnt
            Next iNum

            iRtn = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine _
                        & vbNewLine _
                        & sf.GetMethod().ReflectedType.ToString() _
                        & vbNewLine _
                        & sf.GetMethod().Name
            Exit Try

        Finally
            Try
                If oDs IsNot Nothing Then
                    'アダプタのリソースを解放
                    oDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn

    End Function
    ''' <summary>
    ''' Carries a mail between the caller and this form: InitControl reads MailKbn, TokskCd,
    ''' SirskCd, NonyuskCd, Atesaki, Kenmei and Body, and SetMail writes back Atesaki, Kenmei and
    ''' Body.
    ''' </summary>
    Public Structure Mail
        Public Atesaki As String
        Public Cc As String
        Public Bcc As String
        Public Reply As String
        Public Kenmei As String
        Public Body As String
        ''' <summary>
        ''' Selects which master table InitControl uses for the recipient list; Initialize defaults
        ''' it to Syanai, the staff list.
        ''' </summary>
        Public MailKbn As FKDef.genmMailKbn
        Public TokskCd As String
        Public SirskCd As String
        Public NonyuskCd As String

        ''' <summary>
        ''' Resets every string to empty rather than Nothing, so the .Trim and &lt;&gt; "" checks in
        ''' this form can run on a freshly initialized value.
        ''' </summary>
        Public Sub Initialize()
            Atesaki = ""
            Cc = ""
            Bcc = ""
            Cc = ""
            Reply = ""
            Kenmei = ""
            Body = ""
            MailKbn = FKDef.genmMailKbn.Syanai
            TokskCd = ""
            SirskCd = ""
            NonyuskCd = ""
        End Sub


    End Structure

End Class
