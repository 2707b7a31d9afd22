''' <summary>
''' Dialog that edits the settlement date fields of the shared MDL_M02_Main.m_usrHanb record. Load
''' copies that record into the controls. Validating the date box writes SETL_YMD back at once and
''' may fill in the start date label. OK, from the button or F5, checks the entry, copies the labels
''' into the record, computes the twelve MON_SIMYMD values through FK01_CalcNenkanMonSimYmd and
''' closes with DialogResult.OK, while Escape and Cancel simply close. A caller must set m_zenToYmd
''' before showing the form, since Load reads it.
''' </summary>
Public Class NewCompanyYearForm

#Region "メンバー変数"
    Public m_zenToYmd As String
    ''' <summary>
    ''' Any value a caller puts here is replaced in Load with the date box's starting text, which
    ''' then acts as the latest date OK will accept.
    ''' </summary>
    Public m_maxToYmd As String
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
        Dim strErrMsg As String = ""
        Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "フォームロード"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NewCompanyYearForm_Load(sender As System.Object, e As System.EventArgs) _
        Handles MyBase.Load
        ' 前年分が存在しない場合には前年データを表示しない
        If Trim(Me.m_zenToYmd) <> "" Then
            Me.lblZenToYmd.Text = "（前年 西暦至年月日 " & Com06_DayFmt(Me.m_zenToYmd) & ")"
        Else
            Me.lblZenToYmd.Text = ""
        End If

        Me.txtSetlYmd.Text =
            Com06_99toDD(MDL_M02_Main.m_usrHanb.SETL_YMD)
        ' Captured after conversion, so it has the same text format as later entries and OK can
        ' compare the two as strings.
        Me.m_maxToYmd = Me.txtSetlYmd.Text

        Me.lblKisu.Text =
            CStr(MDL_M02_Main.m_usrHanb.KISU)

        Me.lblFromYmd.Text =
            Com06_DayFmt(MDL_M02_Main.m_usrHanb.FROM_YMD)

        Me.lblToYmd.Text =
            Com06_DayFmt(MDL_M02_Main.m_usrHanb.TO_YMD)
    End Sub
#End Region

#Region "フォームのキーダウン処理"
    ''' <summary>
    ''' フォームキーダーウン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NewCompanyYearForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        ' While a drop-down of the focused custom control is open, keys are left to that control,
        ' so Escape closes the drop-down rather than the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
            Case Keys.F5
                ' ＯＫ
                e.Handled = True
                ' Validate runs first so txtSetlYmd_Validated handles any pending input and the
                ' record and labels are current before the OK logic reads them. The click handler
                ' ignores its arguments, so Nothing is passed.
                Me.Validate()
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "入力項目でのエンタンダ処理"
    ''' <summary>
    ''' 以下、項目担当でのエンターキー押下時の処理
    ''' エンターキー押下でフォーカスを次の入力項目へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCtl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles txtSetlYmd.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Moves forward through nested controls, tab stops only, wrapping from the last
                ' control back to the first.
                Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End Select
    End Sub
#End Region

#Region "OKボタンクリック"
    ''' <summary>
    ''' ＯＫクリック（登録）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As System.Object,
                            e As System.EventArgs) Handles btnOK.Click

        Dim strErrMsg As String = ""
        Dim strMonSimYmd(11) As String
        Try
            ' 整合性チェック
            '(1)入力チェック
            '・決算年月日に1～27日、月末日以外を設定することはできません
            If txtSetlYmd.Text = "" Then
                Me.ActiveControl = txtSetlYmd
                MessageBox.Show("決算年月日を指定してください", MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf Strings.Right(txtSetlYmd.Text, 2) = "28" Or Strings.Right(txtSetlYmd.Text, 2) = "29" Or Strings.Right(txtSetlYmd.Text, 2) = "30" Then
                If Strings.Right(Com06_DDto99(txtSetlYmd.Text), 2) <> "99" Then
                    Me.ActiveControl = txtSetlYmd
                    MessageBox.Show("決算年月日には1～27日、または月末日を指定してください", MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            ' 一時変数に移動
            With MDL_M02_Main.m_usrHanb
                ' Stored before the range check below, so a rejected entry still leaves the
                ' converted value in the shared record.
                .SETL_YMD = Com06_DDto99(txtSetlYmd.Text)

                '
                ' 前年が存在する場合には整合性チェックを行う
                '
                If Trim(Me.m_maxToYmd) <> "" Then
                    ' Plain string comparison, valid because both sides use the box's date format.
                    ' With a limit of 2024/03/31, an entry of 2024/04/30 compares greater and is
                    ' refused.
                    If Me.m_maxToYmd < txtSetlYmd.Text Then
                        Me.ActiveControl = txtSetlYmd
                        MessageBox.Show("決算年月日には前年データの西暦至年月日から１年以内の日付を指定してください", MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If

                ' KISU comes from the label filled in Load, so the record gets back the value it
                ' started with.
                .KISU = CInt(Me.lblKisu.Text)
                ' The labels hold slashed dates, so 2023/04/01 is stored as 20230401.
                .FROM_YMD = Replace(Me.lblFromYmd.Text, "/", "")
                .TO_YMD = Replace(Me.lblToYmd.Text, "/", "")

                ' 月次用の日付を算出しておく
                If FK01_CalcNenkanMonSimYmd(.SETL_YMD, .FROM_YMD, strMonSimYmd, strErrMsg) < 0 Then
                    Exit Sub
                End If
                ' Array slots 0 to 11 map in order to MON_SIMYMD_1 through MON_SIMYMD_12.
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_1 = strMonSimYmd(0)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_2 = strMonSimYmd(1)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_3 = strMonSimYmd(2)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_4 = strMonSimYmd(3)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_5 = strMonSimYmd(4)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_6 = strMonSimYmd(5)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_7 = strMonSimYmd(6)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_8 = strMonSimYmd(7)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_9 = strMonSimYmd(8)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_10 = strMonSimYmd(9)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_11 = strMonSimYmd(10)
                MDL_M02_Main.m_usrHanb.MON_SIMYMD_12 = strMonSimYmd(11)
                MDL_M02_Main.m_usrHanb.INPMAN = gstrInpMan
            End With

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim trace As New StackTrace()
            ' Frame 0 here is btnOk_Click itself, so the message names this class and method, not
            ' the point where the exception was thrown.
            Dim frame As StackFrame = trace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                frame.GetMethod().ReflectedType.ToString & vbCrLf &
                frame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "キャンセルボタンクリック"
    ''' <summary>
    ''' ｷｬﾝｾﾙボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As System.Object,
                                e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "決算年月日"
    ''' <summary>
    ''' 決算年月日
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSetlYmd_Validated(sender As System.Object, e As System.EventArgs) Handles txtSetlYmd.Validated
        ' Written to the shared record as soon as the box validates, independent of whether OK is
        ' ever pressed.
        MDL_M02_Main.m_usrHanb.SETL_YMD = Me.txtSetlYmd.Text
        MDL_M02_Main.m_usrHanb.SETL_YMD =
            Com06_DDto99(MDL_M02_Main.m_usrHanb.SETL_YMD)

        ' The start date is derived only when the record has none yet, and only when the box holds
        ' both text and a value.
        If Trim(MDL_M02_Main.m_usrHanb.FROM_YMD) = "" Then
            If Trim(Me.txtSetlYmd.Text) <> "" And Me.txtSetlYmd.Value IsNot Nothing Then
                Dim datYmd As DateTime
                ' Adds one day to the settlement date, then goes back one year: 2024/03/31 gives
                ' 2024/04/01, then 2023/04/01.
                datYmd = DateAdd(DateInterval.Year, -1, DateAdd(DateInterval.Day, 1, Com06_ToDate(Me.txtSetlYmd.Text, DATESTR_TYPE.YMD)))
                ' The invariant format keeps the slash separator, which the OK handler strips when
                ' storing FROM_YMD.
                Me.lblFromYmd.Text = datYmd.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        End If
        ' The end date label follows the box's displayed text whether or not a start date was
        ' derived.
        Me.lblToYmd.Text = Me.txtSetlYmd.DisplayText
    End Sub
#End Region

End Class
