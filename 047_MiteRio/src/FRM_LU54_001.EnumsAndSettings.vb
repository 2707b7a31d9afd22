' Holds the layout enums, the saving of screen settings and the input handling for a search form
' built on FRM_COM01_001. The enmCol enum gives grid column indexes: one block for the chosen base
' slip, then one relay block each for Jyu, Uri, Htu, Sir and Prd. radTaisyo_CheckedChanged turns
' the radio choice into label texts, default relay checkboxes and which of the two partner code
' boxes is editable. WriteIni saves that radio choice, and every relay and display checkbox, under
' the form's own section of gstrMyPgIniFullPath. A full-width space typed in the slip number range
' boxes is passed to txtDenNo_KeyDown as if it were the Space key.
Option Explicit On

Imports MiteRio.Com05
Imports MiteRio.FK01
Imports GrapeCity.Win.Editors
Imports VBReport
Imports VBReport.Object

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' InitErr is pinned to 0, so Init and Hyoji take 1 and 2 by implicit numbering.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Members count up from 0 with no gaps, so inserting or removing one shifts every column index
    ''' after it. The base block uses 0 to 10, Jyu 11 to 20, Uri 21 to 30, Htu 31 to 39, Sir 40 to
    ''' 49 and Prd 50 to 59.
    ''' </summary>
    Private Enum enmCol
        KijunDataNo = 0
        GoukeiFl
        KijunDenNo
        KijunDenLineNo
        KijunDenYmd
        NoukiYmd
        KijunTokSirRm
        KijunHinNm1
        KijunLotNo
        KijunZanSur
        KijunSur

        RelayDataNo_Jyu
        RelayDenNo_Jyu
        RelayDenLineNo_Jyu
        RelayDenYmd_Jyu
        RelayDenTokSir_Jyu
        RelayDenHinNm1_Jyu
        RelayLotNo_Jyu
        RelayDenSur_Jyu
        RelayDenTanka_Jyu
        RelayDenKin_Jyu

        RelayDataNo_Uri
        RelayDenNo_Uri
        RelayDenLineNo_Uri
        RelayDenYmd_Uri
        RelayDenTokSir_Uri
        RelayDenHinNm1_Uri
        RelayLotNo_Uri
        RelayDenSur_Uri
        RelayDenTanka_Uri
        RelayDenKin_Uri

        ''' <summary>
        ''' This block has no LotNo member, so it is nine columns wide where the other relay blocks
        ''' have ten.
        ''' </summary>
        RelayDataNo_Htu
        RelayDenNo_Htu
        RelayDenLineNo_Htu
        RelayDenYmd_Htu
        RelayDenTokSir_Htu
        RelayDenHinNm1_Htu
        RelayDenSur_Htu
        RelayDenTanka_Htu
        RelayDenKin_Htu

        RelayDataNo_Sir
        RelayDenNo_Sir
        RelayDenLineNo_Sir
        RelayDenYmd_Sir
        RelayDenTokSir_Sir
        RelayDenHinNm1_Sir
        RelayLotNo_Sir
        RelayDenSur_Sir
        RelayDenTanka_Sir
        RelayDenKin_Sir

        RelayDataNo_Prd
        RelayDenNo_Prd
        RelayDenLineNo_Prd
        RelayDenYmd_Prd
        RelayDenTokSir_Prd
        RelayDenHinNm1_Prd
        RelayLotNo_Prd
        RelayDenSur_Prd
        RelayDenTanka_Prd
        RelayDenKin_Prd

        ''' <summary>
        ''' Comes out as 60, one past RelayDenKin_Prd, which equals the number of columns listed
        ''' above it.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' Main is the only member, so it has the value 0.
    ''' </summary>
    Private Enum enmSht
        Main
    End Enum

    ''' ---------------------------------------------------------------------
    ''' <summary>
    '''     画面設定のINI書込み</summary>
    ''' ---------------------------------------------------------------------
    Private Function WriteIni() As Integer

        ' Set only in the Catch, so the Finally shows a message only when a write has failed.
        Dim strErrMsg As String = ""
        ' Stays at -255 unless every write in the Try completes, so the caller can tell failure
        ' from the 0 return.
        Dim intErrCode As Integer = -255

        Try
            With Me
                ' Select Case True stores the first checked radio in the order Jyu, Uri, Htu, Sir.
                ' If none is checked, the Kijun key is not written at all.
                Select Case True
                    Case .radJyu.Checked
                        '受注
                        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Jyu")
                    Case .radUri.Checked
                        '売上
                        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Uri")
                    Case .radHtu.Checked
                        '発注
                        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Htu")
                    Case .radSir.Checked
                        '仕入
                        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Sir")
                End Select

                ' Each checkbox is written every time, as "1" or "0" under its own key, so
                ' unchecked boxes overwrite any earlier "1".
                If .chkJyu.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayJyu", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayJyu", "0")
                End If
                If .chkUri.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayUri", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayUri", "0")
                End If
                If .chkHtu.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayHtu", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayHtu", "0")
                End If
                If .chkSir.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelaySir", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelaySir", "0")
                End If
                If .chkPrd.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayPrd", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayPrd", "0")
                End If

                If .chkHyoji_HdTokSir.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HdTokSir", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HdTokSir", "0")
                End If
                If .chkHyoji_HinNm.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HinNm", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HinNm", "0")
                End If
                If .chkHyoji_LineNo.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_LineNo", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_LineNo", "0")
                End If
                If .chkHyoji_LotNo.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_LotNo", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_LotNo", "0")
                End If
                If .chkHyoji_Sur.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_Sur", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_Sur", "0")
                End If
                If .chkHyoji_TankaKin.Checked = True Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_TankaKin", "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_TankaKin", "0")
                End If

            End With

            ' Reached only when no Com05_IniSet call threw.
            intErrCode = 0
            '-------------------------------------------------------------------
        Catch ex As Exception
            '-------------------------------------------------------------------

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' The StackTrace is made inside the Catch, so frame 0 is WriteIni itself. The message
            ' names this class and method, not the frame where the exception arose.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                            & stFrame.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                            & stFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                ' The message box uses C_XLS_SHEET_NM_MEI as its title.
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intErrCode

    End Function


    ''' <summary>
    ''' One handler serves all four radio buttons and can run more than once per switch. Each run
    ''' rebuilds every setting from the current Checked states, so the last run decides the final
    ''' state.
    ''' </summary>
    Private Sub radTaisyo_CheckedChanged(sender As Object, e As EventArgs) Handles radSir.CheckedChanged, radHtu.CheckedChanged, radUri.CheckedChanged, radJyu.CheckedChanged

        ' The Else branch covers radSir, and also the case where no radio is checked.
        If radJyu.Checked Then
            'ラジオボタン受注の場合
            Me.lblDenNo_Title.Text = "受注No"
            Me.lblDenYmd_Title.Text = "受注日"

            ' For every base choice, the relay box of the same kind is disabled and cleared. Here,
            ' with 受注 as base, only Uri starts checked and every other relay box stays enabled.
            Me.chkJyu.Enabled = False
            Me.chkJyu.Checked = False

            Me.chkUri.Enabled = True
            Me.chkUri.Checked = True

            Me.chkHtu.Enabled = True
            Me.chkHtu.Checked = False

            Me.chkSir.Enabled = True
            Me.chkSir.Checked = False

            Me.chkPrd.Enabled = True
            Me.chkPrd.Checked = False

        ElseIf radUri.Checked Then
            'ラジオボタン売上の場合
            Me.lblDenNo_Title.Text = "売上No"
            Me.lblDenYmd_Title.Text = "売上日"

            Me.chkJyu.Enabled = True
            Me.chkJyu.Checked = True

            ' With 売上 as base, Jyu is the only relay box left enabled, and it starts checked.
            Me.chkUri.Enabled = False
            Me.chkUri.Checked = False

            Me.chkHtu.Enabled = False
            Me.chkHtu.Checked = False

            Me.chkSir.Enabled = False
            Me.chkSir.Checked = False

            Me.chkPrd.Enabled = False
            Me.chkPrd.Checked = False

        ElseIf radHtu.Checked Then
            'ラジオボタン発注の場合
            Me.lblDenNo_Title.Text = "発注No"
            Me.lblDenYmd_Title.Text = "発注日"

            Me.chkJyu.Enabled = True
            Me.chkJyu.Checked = True

            Me.chkUri.Enabled = False
            Me.chkUri.Checked = False

            Me.chkHtu.Enabled = False
            Me.chkHtu.Checked = False

            ' With 発注 as base, Jyu and Sir are enabled and start checked; Uri and Prd are locked
            ' off.
            Me.chkSir.Enabled = True
            Me.chkSir.Checked = True

            Me.chkPrd.Enabled = False
            Me.chkPrd.Checked = False

        Else
            'ラジオボタン仕入の場合
            Me.lblDenNo_Title.Text = "仕入No"
            Me.lblDenYmd_Title.Text = "仕入日"

            ' With 仕入 as base, Jyu and Htu are enabled but only Htu starts checked.
            Me.chkJyu.Enabled = True
            Me.chkJyu.Checked = False

            Me.chkUri.Enabled = False
            Me.chkUri.Checked = False

            Me.chkHtu.Enabled = True
            Me.chkHtu.Checked = True

            Me.chkSir.Enabled = False
            Me.chkSir.Checked = False

            Me.chkPrd.Enabled = False
            Me.chkPrd.Checked = False

        End If


        ' 取引先／仕入先のいずれか使用不可
        Select Case True
            ' Only one partner code box stays editable. The other is made read-only, dropped from
            ' tab order and emptied. CdCheck is called right after clearing so it acts on the
            ' empty code.
            Case Me.radHtu.Checked, Me.radSir.Checked
                Me.txtTokskCd.ReadOnly = True
                Me.txtTokskCd.TabStop = False
                Me.txtTokskCd.Text = ""
                txtTokskCd.CdCheck()
                Me.txtSirskCd.ReadOnly = False
                Me.txtSirskCd.TabStop = True
            Case Me.radJyu.Checked, Me.radUri.Checked
                Me.txtSirskCd.ReadOnly = True
                Me.txtSirskCd.TabStop = False
                Me.txtSirskCd.Text = ""
                txtSirskCd.CdCheck()
                Me.txtTokskCd.ReadOnly = False
                Me.txtTokskCd.TabStop = True
        End Select

        ' The slip number range is emptied on every change, whichever radio is chosen.
        Me.txtDenNoFr.Text = ""
        Me.txtDenNoTo.Text = ""

    End Sub

    ''' ---------------------------------------------------------------------
    ''' <summary>
    '''     子コントロールへのドロップ許可</summary>
    ''' <param name="PI_Container">
    '''     [IN]コントロール</param>
    ''' ---------------------------------------------------------------------
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)
        ' Looks only at direct children of each container. Panels and GroupBoxes with children are
        ' walked by calling this method again with that single control. Other container types are
        ' not entered.
        Dim i As Integer
        For i = 0 To PI_Container.Length - 1
            For Each ctl As System.Windows.Forms.Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText  'TextControl
                        With CType(ctl, Ctl_GcColorText)
                            ' The Count test guards the SideButtons(0) lookup. Drop is enabled on
                            ' the drop-down only when the first side button is visible.
                            If .SideButtons.Count > 0 Then
                                If .SideButtons(0).Visible Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With

                    Case TypeOf ctl Is System.Windows.Forms.Panel, TypeOf ctl Is System.Windows.Forms.GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If

                End Select
            Next
        Next
    End Sub

    ''' <summary>
    '''     テキストボックスの入力制御（スペース無効）</summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">キー押下</param>
    Private Sub txtDenNoFr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDenNoFr.KeyPress, txtDenNoTo.KeyPress
        Select Case e.KeyChar
            ' Matches only the full-width ideographic space; a normal half-width space does not
            ' reach this branch.
            Case "　"
                ' Handled is set first so the full-width space is never inserted into the text.
                e.Handled = True

                ' A KeyEventArgs for Keys.Space is built so txtDenNo_KeyDown treats the full-width
                ' space exactly like a press of the Space key.
                Dim CtlKeyDownEvent As New System.Windows.Forms.KeyEventArgs(Keys.Space)
                Select Case CType(sender, Control).Name

                    Case txtDenNoFr.Name, txtDenNoTo.Name
                        txtDenNo_KeyDown(sender, CtlKeyDownEvent)

                End Select

        End Select
    End Sub

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
End Class
