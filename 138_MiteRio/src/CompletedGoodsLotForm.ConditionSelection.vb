' Handles condition selection for the production detail report form: picking a standard or user
' condition, opening the design workbook, clearing a stored width setting, and enabling drop on
' editors nested in containers. Opening the condition combo is cancelled and replaced by a modal
' picker dialog. The name chosen there goes to JokenSelectChanged, which loads the condition, sets
' the overwrite, save-as and delete buttons, and then reads the detail conditions. Most methods
' collect an exception into a message string with the current method's type and name. The Finally
' block shows that message as a warning only when it is non-empty.
Partial Public Class CompletedGoodsLotForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 生産明細表出力幅の情報を初期化する
    ''' </summary>
    Private Sub ClearIniWidth()
        Dim strRtn As String = ""

        Try
            'INI初期化
            Com05_IniSet(FK01.gstrMyPgIniFullPath, "生産明細表" & "_" & m_Joken.JokenNm & "_幅", Nothing, "")

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the handler
            ' rather than the place inside called code where the exception arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub btnShowDesignXls_Click(sender As Object, e As EventArgs) Handles btnShowDesignXls.Click

        Dim strRtn As String = ""

        Try

            ' A blank or whitespace-only sheet name skips opening, but the file opened is always
            ' the template name held by the main module, not the text typed here.
            If Trim(Me.txtDesignSheetNm.Text) <> "" Then

                COM08_OpenFile(gstrXlsDirNm & "\" & MDL_LZ62_Main.m_ExcelTemplateNm)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim strRtn As String = ""
        Dim frm_cboopen As FRM_FK12_002 = Nothing

        Try
            ' Cancelling stops the combo's own list from appearing, so a condition can only be
            ' chosen through the dialog below.
            e.Cancel = True

            ' The dialog receives the current text and the default condition list, and the
            ' selection is applied only when it closes with OK.
            frm_cboopen = New FRM_FK12_002(Me.cboJoken.Text, MDL_LZ62_Main.m_defaultJoken)
            If frm_cboopen.ShowDialog(Me) = DialogResult.OK Then
                JokenSelectChanged(frm_cboopen.m_SelectedNm)
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            ' Disposal sits in Finally so the dialog is released even when applying the selection
            ' throws.
            If frm_cboopen IsNot Nothing Then
                frm_cboopen.Dispose()
                frm_cboopen = Nothing
            End If
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    Private Sub JokenSelectChanged(PI_JokenNm As String)
        Dim strRtn As String = ""

        Try
            '条件選択
            Me.cboJoken.Items.Clear()
            ' The combo is rebuilt to hold only the chosen name, so index 0 is always that name.
            Me.cboJoken.AddList(PI_JokenNm, "")
            Me.cboJoken.SelectedIndex = 0

            If FK12_Joken.CheckIsDefaultJoken(Me.cboJoken.SelectedItem.Text, MDL_LZ62_Main.m_defaultJoken) Then
                '標準条件の場合

                '表示
                If ProductionDetailReport.SetDefaultJoken(Me.cboJoken.SelectedItem.Text, strRtn) < 0 Then
                    ' A negative result leaves early, so the buttons and detail conditions are not
                    ' updated, but Finally still shows any message placed in strRtn.
                    Exit Sub
                End If

                Me.btnHozonUwagaki.Enabled = False
                Me.btnHozonNamae.Enabled = True
                Me.btnHozonSakujo.Enabled = False

            Else
                'ユーザー条件設定の場合

                '表示
                If ProductionDetailReport.SetUserJoken(Me.cboJoken.SelectedItem.Text, strRtn) < 0 Then
                    ' A failed user condition falls back to the first default condition by
                    ' recursion, and the recursive call's own message appears before this call's
                    ' message.
                    Call JokenSelectChanged(MDL_LZ62_Main.m_defaultJoken(0))
                    Exit Sub
                End If

                Me.btnHozonUwagaki.Enabled = True
                Me.btnHozonNamae.Enabled = True
                Me.btnHozonSakujo.Enabled = True
            End If
            '詳細選択
            Call GetSyosaiJoken(strRtn)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)


        ' A Ctl_GcColorText gets drop enabled only when its first side button is visible. Panels
        ' and GroupBoxes with children are recursed into, but other containers are reached only if
        ' passed in directly.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                           CType(ctl, Ctl_GcColorText).SideButtons(0).Visible Then
                            CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Values run from 0 in declaration order, starting with General.
    ''' </summary>
    Private Enum enmTab
        General
        Koumoku
        Kihon
        Meisai
        Sonota
        Insatu
    End Enum

End Class
