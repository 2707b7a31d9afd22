''' <summary>
''' Lets the user either add a license from a new key or extend an existing one with a further key,
''' with the constructor's Boolean choosing which panel is filled and shown. Each keystroke in a key
''' box is checked, and once the trimmed key is 29 characters it is validated through
''' FK27_CheckLicenseKey_CanUse; keys whose LICENSE_TYPE is not 0 are rejected. The returned month
''' count then drives SetYukoLimit_New or SetYukoLimit_Extend, which compute the end date and enable
''' the register button. After a Yes confirmation, the register click copies the key and dates into
''' LicenseService's shared m_usrKeyAdd or m_usrKeyExtend, calls the matching update and closes on
''' success. In extend mode, LicenseService.m_usrKeyExtend must already hold the current license
''' before the form is constructed.
''' </summary>
Public Class LicenseAddExtendForm

#Region "メンバー変数"

    '** ライセンスキー文字数
    Private Const C_LICENSE_STRING_LENGTH As Integer = 29

    '**追加/延長
    Dim m_addMode As Boolean

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Clears every field of both panels first, so later checks such as Visible on the month labels
    ''' start from a known state. Any exception is shown in a message box and the form's
    ''' DialogResult is set to Abort.
    ''' </summary>
    Sub New(ByVal PI_addMode As Boolean)

        ' この呼び出しはデザイナに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim ErrMsg As String = ""

        Try
            m_addMode = PI_addMode

            lblErrMsg.Text = ""

            '追加部
            txtNew_LicenseKey.Text = ""
            lblNew_Months_Mae.Visible = False
            lblNew_Months.Text = ""
            lblNew_Months_Ato.Visible = False
            ' The start date for a new license is today. It is formatted with invariant culture so
            ' the separator is always "/", and SetYukoLimit_New reads it back with Com06_ToDate.
            lblNew_StartYmd.Text = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            lblNew_YukoLimitYmd.Text = ""
            ' Stays disabled until a valid key has produced an end date.
            btnNew_License.Enabled = False
            '延長部
            lblExt_fkLisId.Text = ""
            lblExt_LicenceOld.Text = ""
            lblExt_YukoLimitYmd_Old.Text = ""
            lblExt_StartYmd_Old.Text = ""
            txtExt_LicenseKey.Text = ""
            lblExt_Months_Mae.Visible = False
            lblExt_Months.Text = ""
            lblExt_Months_Ato.Visible = False
            lblExt_StartYmd.Text = ""
            lblExt_YukoLimitYmd.Text = ""
            btnExt_License.Enabled = False

            If m_addMode = True Then
                pnlAdd.Visible = True
                pnlAdd.Dock = DockStyle.Fill
                pnlExtend.Visible = False
            Else
                ' Extend mode reads the current license ID, key and dates from the shared
                ' m_usrKeyExtend, which the caller must fill before creating the form.
                lblExt_fkLisId.Text = LicenseService.m_usrKeyExtend.LicenseId
                lblExt_LicenceOld.Text = LicenseService.m_usrKeyExtend.key_old
                lblExt_YukoLimitYmd_Old.Text = LicenseService.m_usrKeyExtend.yukoLimitYmd_old
                lblExt_StartYmd_Old.Text = LicenseService.m_usrKeyExtend.startYmd_old

                ' The extension starts the day after the old limit. For example, a limit on the
                ' 31st of a 31-day month gives a start on the 1st of the next month.
                Dim WorkDate As DateTime
                WorkDate = Com06.Com06_ToDate(LicenseService.m_usrKeyExtend.yukoLimitYmd_old, True)
                WorkDate = WorkDate.AddDays(1)
                lblExt_StartYmd.Text = Com06.Com06_DayFmt(WorkDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))

                ' At this point the month labels are still hidden, so the call returns -255 and
                ' its Finally block keeps btnExt_License disabled. No end date is shown until a
                ' key is entered.
                SetYukoLimit_Extend()

                pnlAdd.Visible = False
                pnlExtend.Visible = True
                pnlExtend.Dock = DockStyle.Fill
            End If

        Catch oExcept As Exception
            ' Frame 0 is this method, so the message names the form type and the constructor.
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

    Private Sub FRM_C02_002_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ErrMsg As String = ""

        Try

        Catch oExcept As Exception
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

#Region "追加処理"
    ''' <summary>
    ''' Runs on every edit. JyohoKbn stays -255 unless the whole check succeeds, and the Finally
    ''' block then hides the month labels, clears the end date and disables the button. Because of
    ''' this, shortening or breaking a key that was valid wipes the earlier result.
    ''' </summary>
    Private Sub txtNew_LicenseKey_TextChanged(sender As Object, e As EventArgs) Handles txtNew_LicenseKey.TextChanged
        Const PROC_NAME As String = "追加Key入力"

        Dim ErrMsg As String = ""
        Dim RetCode As Integer
        Dim JyohoKbn As Integer = -255

        Dim Months As Integer = 0
        Dim ds_IN = New DataSet

        Try
            lblErrMsg.Text = ""

            Dim StrLicenseKey As String = txtNew_LicenseKey.Text.Trim
            ' Keys of any other length are ignored silently, and no server check is made for
            ' partial input.
            If StrLicenseKey.Length <> C_LICENSE_STRING_LENGTH Then
                Exit Sub
            End If

            '**ライセンスキーの利用可否チェック
            '**戻り値    0 ：ライセンスキーがテーブルに存在し、まだ使用されていない
            RetCode = MDL_FK27_Amazon.FK27_CheckLicenseKey_CanUse(StrLicenseKey, LicenseService.m_pkType, Months, ErrMsg, ds_IN)
            ' Any nonzero result stops here. Only codes 15 and 30 put the "wrong or unusable key"
            ' text in lblErrMsg. For other codes, whatever the check wrote to ErrMsg is shown in a
            ' message box by the Finally block.
            If RetCode <> 0 Then
                If RetCode = 15 Or RetCode = 30 Then
                    lblErrMsg.Text = "指定されたライセンスキーは間違っているか、使用できない状態です"
                End If
                Exit Sub
            End If

            ' Only the first row of the first returned table is read. LICENSE_TYPE 0 is accepted,
            ' and any other value gets the trial-version message.
            Dim License_Type As Integer = CInt(ds_IN.Tables(0).Rows(0).Item("LICENSE_TYPE"))
            If License_Type <> 0 Then
                lblErrMsg.Text = "指定されたライセンスキーは体験版のため、ライセンスの追加・延長には使用できません"
                Exit Sub
            End If


            ' These labels must be made visible before SetYukoLimit_New runs, because that
            ' function only computes when lblNew_Months_Mae is visible.
            lblNew_Months_Mae.Visible = True
            lblNew_Months.Text = CStr(Months)
            lblNew_Months_Ato.Visible = True

            RetCode = SetYukoLimit_New()
            If RetCode < 0 Then Exit Sub

            JyohoKbn = 0

        Catch oExcept As Exception
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If JyohoKbn <> 0 Then
                lblNew_Months_Mae.Visible = False
                lblNew_Months.Text = ""
                lblNew_Months_Ato.Visible = False
                lblNew_YukoLimitYmd.Text = ""
                btnNew_License.Enabled = False
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the end date from the current start date. If that fails, the end date is cleared
    ''' and the add button disabled.
    ''' </summary>
    Private Sub txtNew_StartYmd_ValueChanged(sender As Object, e As EventArgs)
        Const PROC_NAME As String = "開始日変更処理"

        Dim ErrMsg As String = ""
        Dim RetCode As Integer
        Dim JyohoKbn As Integer = -255

        Try

            RetCode = SetYukoLimit_New()
            If RetCode < 0 Then Exit Sub

            JyohoKbn = 0

        Catch oExcept As Exception
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If JyohoKbn <> 0 Then
                lblNew_YukoLimitYmd.Text = ""
                btnNew_License.Enabled = False
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' End date = start date + months − 1 day; for example, starting on the 1st with 12 months ends
    ''' on the last day of the 12th month. Returns 0 when the date was set and −255 when the month
    ''' labels are hidden or empty or an error occurred, and in those cases it disables
    ''' btnNew_License.
    ''' </summary>
    Private Function SetYukoLimit_New() As Integer
        Const PROC_NAME As String = "有効期限設定処理"
        Dim ErrMsg As String = ""
        Dim JyohoKbn As Integer = -255
        Dim WorkDate As DateTime
        Try
            If lblNew_Months_Mae.Visible = True Then
                If lblNew_Months.Text <> "" Then
                    '開始年月日をセット
                    WorkDate = Com06.Com06_ToDate(lblNew_StartYmd.Text, True)
                    ' AddMonths clamps to the last day of the target month. A start on the 31st
                    ' plus 1 month into a 30-day month lands on the 30th, so the limit becomes the
                    ' 29th.
                    WorkDate = WorkDate.AddMonths(CInt(lblNew_Months.Text))

                    WorkDate = WorkDate.AddDays(-1)
                    lblNew_YukoLimitYmd.Text = Com06.Com06_DayFmt(WorkDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                    btnNew_License.Enabled = True

                    JyohoKbn = 0
                End If
            End If

        Catch oExcept As Exception
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If JyohoKbn < 0 Then
                btnNew_License.Enabled = False
            End If
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return JyohoKbn
    End Function
    ''' <summary>
    ''' The confirmation defaults to No. The displayed start and limit are stored without "/", as
    ''' yyyyMMdd. This method has no Catch, so an exception from the update is not turned into a
    ''' message here.
    ''' </summary>
    Private Sub btnNew_License_Click(sender As Object, e As EventArgs) Handles btnNew_License.Click
        Const PROC_NAME = "追加ライセンス"

        Dim ErrMsg As String = ""
        Dim RetCode As Integer
        Dim DialogResult As DialogResult

        Try
            DialogResult = MessageBox.Show("指定されたライセンスキーを使用してライセンス数を追加してもよろしいですか？", "確認",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                           MessageBoxDefaultButton.Button2)
            If DialogResult <> Windows.Forms.DialogResult.Yes Then Exit Sub

            If txtNew_LicenseKey.Text.Trim = "" Then
                ErrMsg = "追加するライセンスキーを入力してください"
                Exit Sub
            End If

            LicenseService.m_usrKeyAdd.key_add = txtNew_LicenseKey.Text.Trim
            LicenseService.m_usrKeyAdd.startYmd = lblNew_StartYmd.Text.Trim.Replace("/", "")
            LicenseService.m_usrKeyAdd.yukoLimitYmd = lblNew_YukoLimitYmd.Text.Replace("/", "")

            '   １．２．３．DBテーブルの更新
            '   　Ａ．ライセンステーブル登録
            RetCode = LicenseService.Kousin_AddLicence(LicenseService.m_usrKeyAdd, ErrMsg)
            ' On a negative result the form stays open, and the ErrMsg filled by Kousin_AddLicence
            ' is shown by the Finally block.
            If RetCode < 0 Then Exit Sub

            ' Closing through btnClose_Click ends the dialog only after a successful update.
            btnClose_Click(Nothing, Nothing)

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        End Try
    End Sub
#End Region

#Region "延長処理"
    ''' <summary>
    ''' Same flow as the add key handler, but for the extend panel. Any failure clears the extend
    ''' month labels, the new limit and btnExt_License.
    ''' </summary>
    Private Sub txtNext_LicenseKey_TextChanged(sender As Object, e As EventArgs) Handles txtExt_LicenseKey.TextChanged
        Const PROC_NAME As String = "延長Key入力"


        Dim ErrMsg As String = ""
        Dim RetCode As Integer
        Dim JyohoKbn As Integer = -255

        Dim Months As Integer = 0
        Dim ds_IN = New DataSet
        Try
            lblErrMsg.Text = ""

            Dim StrLicenseKey As String = txtExt_LicenseKey.Text.Trim
            If StrLicenseKey.Length <> C_LICENSE_STRING_LENGTH Then
                Exit Sub
            End If

            '**ライセンスキーの利用可否チェック
            '**戻り値    0 ：ライセンスキーがテーブルに存在し、まだ使用されていない
            RetCode = MDL_FK27_Amazon.FK27_CheckLicenseKey_CanUse(StrLicenseKey, LicenseService.m_pkType, Months, ErrMsg, ds_IN)
            If RetCode <> 0 Then
                If RetCode = 15 Or RetCode = 30 Then
                    lblErrMsg.Text = "指定されたライセンスキーは間違っているか、使用できない状態です"
                End If
                Exit Sub
            End If

            Dim License_Type As Integer = CInt(ds_IN.Tables(0).Rows(0).Item("LICENSE_TYPE"))
            If License_Type <> 0 Then
                lblErrMsg.Text = "指定されたライセンスキーは体験版のため、ライセンスの追加・延長には使用できません"
                Exit Sub
            End If


            ' These must be visible before SetYukoLimit_Extend runs, because it returns −255 while
            ' lblExt_Months_Mae is hidden.
            lblExt_Months_Mae.Visible = True
            lblExt_Months.Text = CStr(Months)
            lblExt_Months_Ato.Visible = True

            RetCode = SetYukoLimit_Extend()
            If RetCode < 0 Then Exit Sub

            JyohoKbn = 0

        Catch oExcept As Exception
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If JyohoKbn <> 0 Then
                lblExt_Months_Mae.Visible = False
                lblExt_Months.Text = ""
                lblExt_Months_Ato.Visible = False
                lblExt_YukoLimitYmd.Text = ""
                btnExt_License.Enabled = False
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' New limit = old limit + months, with no day subtracted, because the new start is already the
    ''' day after the old limit. For example, an old limit on the 31st plus 1 month into a 30-day
    ''' month gives the 30th. Returns 0 on success and −255 otherwise, and on failure disables
    ''' btnExt_License.
    ''' </summary>
    Private Function SetYukoLimit_Extend() As Integer
        Const PROC_NAME As String = "有効期限設定処理"
        Dim ErrMsg As String = ""
        Dim JyohoKbn As Integer = -255
        Dim WorkDate As DateTime

        Try
            ' A Return inside Try still runs the Finally block, so both early exits also disable
            ' the button.
            If lblExt_YukoLimitYmd_Old.Text.Trim = "" Then
                Return JyohoKbn
            End If

            If lblExt_Months_Mae.Visible = False Then
                Return JyohoKbn
            End If

            If lblExt_Months.Text <> "" Then
                WorkDate = Com06.Com06_ToDate(lblExt_YukoLimitYmd_Old.Text, True)

                WorkDate = WorkDate.AddMonths(CInt(lblExt_Months.Text))

                lblExt_YukoLimitYmd.Text = Com06.Com06_DayFmt(WorkDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))

                btnExt_License.Enabled = True

                JyohoKbn = 0
            End If

        Catch oExcept As Exception
            Dim FullName = New StackTrace().GetFrame(0)
            ErrMsg = oExcept.Message & vbCrLf & vbCrLf & FullName.GetMethod().ReflectedType.ToString & vbCrLf & FullName.GetMethod().Name
        Finally
            If JyohoKbn < 0 Then
                btnExt_License.Enabled = False
            End If
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return JyohoKbn
    End Function
    ''' <summary>
    ''' Copies the old key, old start, new key, new start and new limit into the shared
    ''' m_usrKeyExtend. The old limit is left as the constructor read it. The confirmation defaults
    ''' to No, and there is no Catch here.
    ''' </summary>
    Private Sub btnExt_License_Click(sender As Object, e As EventArgs) Handles btnExt_License.Click
        Const PROC_NAME = "延長ライセンス"

        Dim ErrMsg As String = ""
        Dim RetCode As Integer
        Dim DialogResult As DialogResult

        Try
            DialogResult = MessageBox.Show("指定されたライセンスキーを使用して期限を延長してもよろしいですか？", "確認",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                           MessageBoxDefaultButton.Button2)
            If DialogResult <> Windows.Forms.DialogResult.Yes Then Exit Sub

            If txtExt_LicenseKey.Text.Trim = "" Then
                ErrMsg = "新しいライセンスキーを入力してください"
                Exit Sub
            End If

            LicenseService.m_usrKeyExtend.key_old = lblExt_LicenceOld.Text.Trim
            LicenseService.m_usrKeyExtend.startYmd_old = lblExt_StartYmd_Old.Text.Trim.Replace("/", "")

            LicenseService.m_usrKeyExtend.key_next = txtExt_LicenseKey.Text.Trim
            LicenseService.m_usrKeyExtend.startYmd_extend = lblExt_StartYmd.Text.Trim.Replace("/", "")

            LicenseService.m_usrKeyExtend.yukoLimitYmd = lblExt_YukoLimitYmd.Text.Replace("/", "")

            '   １．２．３．DBテーブルの更新
            '   　Ａ．ライセンステーブル登録
            RetCode = LicenseService.Kousin_ExtendLicence(LicenseService.m_usrKeyExtend, ErrMsg)
            ' A failed update leaves the form open and shows the service's ErrMsg.
            If RetCode < 0 Then Exit Sub

            btnClose_Click(Nothing, Nothing)

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Both register handlers call this directly with Nothing arguments to close after a successful
    ''' update.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
