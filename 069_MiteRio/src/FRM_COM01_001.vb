' Serves as a base form for screens driven by function keys F5 to F12. The constructor binds each
' key's button and label into parallel arrays indexed by SyoriBtnIdxCom, loads an optional logo,
' and reads the title and DB-mark colours from FkHanbai.ini. A pressed F-key and a clicked button
' both end in the overridable SubF5Syori to SubF12Syori, which derived forms fill in. Derived
' forms switch each button between usable, unusable and in-use looks through SyoriBtnChg, and the
' key handler acts only on enabled buttons. Under Mono, enabling or disabling the form is also
' pushed to the native window.
Option Explicit On

Public Class FRM_COM01_001
    '**********************************************************************************
    '*　処理概要／フォーム初期処理
    '**
    '*　note
    '* 　FRM_FK01_001から派生（2022/01/31)
    '**********************************************************************************
    Protected m_SyoriBtn(7) As Button
    ''' <summary>
    ''' Both arrays are declared with upper bound 7, so each holds eight slots, indices 0 to 7,
    ''' matching F5 to F12 in SyoriBtnIdxCom; the constructor fills every slot.
    ''' </summary>
    Protected m_SyoriLbl(7) As Label
    ''' <summary>
    ''' Members take the values 0 to 7 in order, so each value is used directly as an index into
    ''' m_SyoriBtn and m_SyoriLbl.
    ''' </summary>
    Protected Enum SyoriBtnIdxCom
        F5
        F6
        F7
        F8
        F9
        F10
        F11
        F12
    End Enum
    ''' <summary>
    ''' Converted to Integer, True becomes -1 and False becomes 0, so the three states are -1, 0 and
    ''' 1 and stay distinct in the Select Case of SyoriBtnChg.
    ''' </summary>
    Protected Enum SyoriBtnState
        InUse = True
        OutOfUse = False
        CanUse = 1
    End Enum
    ''' <summary>
    ''' This is the normal button colour, RGB 51,153,153, used for both the usable and unusable
    ''' states; only the in-use state switches to the colour below.
    ''' </summary>
    Dim m_SyoriBtnColor As Color = Color.FromArgb(51, 153, 153)
    Dim m_SyoriBtnColorInUse As Color = Color.FromArgb(255, 218, 145)  '処理中状態の色

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        m_SyoriBtn(SyoriBtnIdxCom.F5) = btnF5
        m_SyoriLbl(SyoriBtnIdxCom.F5) = lblF5
        m_SyoriBtn(SyoriBtnIdxCom.F6) = btnF6
        m_SyoriLbl(SyoriBtnIdxCom.F6) = lblF6
        m_SyoriBtn(SyoriBtnIdxCom.F7) = btnF7
        m_SyoriLbl(SyoriBtnIdxCom.F7) = lblF7
        m_SyoriBtn(SyoriBtnIdxCom.F8) = btnF8
        m_SyoriLbl(SyoriBtnIdxCom.F8) = lblF8
        m_SyoriBtn(SyoriBtnIdxCom.F9) = btnF9
        m_SyoriLbl(SyoriBtnIdxCom.F9) = lblF9
        m_SyoriBtn(SyoriBtnIdxCom.F10) = btnF10
        m_SyoriLbl(SyoriBtnIdxCom.F10) = lblF10
        m_SyoriBtn(SyoriBtnIdxCom.F11) = btnF11
        m_SyoriLbl(SyoriBtnIdxCom.F11) = lblF11
        m_SyoriBtn(SyoriBtnIdxCom.F12) = btnF12
        m_SyoriLbl(SyoriBtnIdxCom.F12) = lblF12

        Dim strWork As String = ""
        '会社形態
        Com05_PathBuild(gstrImgDirNm, "formLogo.jpg", strWork)
        If Com05_CheckFileExist(strWork, False) = 0 Then
            picFormLogo.ImageLocation = "file:///" & strWork.Replace("\", "/")
        Else
            Com05_PathBuild(gstrImgDirNm, "formLogo.png", strWork)
            If Com05_CheckFileExist(strWork, False) = 0 Then
                picFormLogo.ImageLocation = "file:///" & strWork.Replace("\", "/")
            Else
                picFormLogo.Visible = False
            End If
        End If

        Dim strFullPath As String
        Dim strReadVal As String
        strFullPath = ""
        ' Every colour setting depends on this zero result; otherwise the title colours and the
        ' visibility of lblDBMark keep their designer values.
        If Com05_PathBuild(gstrRegDirNm, "FkHanbai.ini", strFullPath) = 0 Then
            'iniファイルが見つかった場合処理を行う。
            'タイトル背景色・文字色を決定する
            strReadVal = ""
            Call Com05_IniGet(strFullPath, "FRM_COM01", "TitleColorBack", strReadVal)
            ' An empty value leaves the designer colour. FromHtml accepts forms such as #336699 or
            ' a named colour; a value it cannot parse throws, the exception is swallowed, and the
            ' designer colour again stays.
            If strReadVal <> "" Then
                Try
                    lblFrmTitle.BackColor = System.Drawing.ColorTranslator.FromHtml(strReadVal)
                Catch ex As Exception
                End Try
            End If
            strReadVal = ""
            Call Com05_IniGet(strFullPath, "FRM_COM01", "TitleColorFore", strReadVal)
            If strReadVal <> "" Then
                Try
                    lblFrmTitle.ForeColor = System.Drawing.ColorTranslator.FromHtml(strReadVal)
                Catch ex As Exception
                End Try
            End If
            ' The DB mark shows when there is no main connection or its m_DBServerFl is 0, and is
            ' hidden for any other flag value; its colour is read only when it is shown.
            If gcnnMain Is Nothing OrElse gcnnMain.m_DBServerFl = 0 Then 'リモートない場合
                lblDBMark.Visible = True
                'DB標識背景色を決定する
                strReadVal = ""
                Call Com05_IniGet(strFullPath, "FRM_COM01", "TitleColorBack_DbMark", strReadVal)
                If strReadVal <> "" Then
                    Try
                        lblDBMark.BackColor = System.Drawing.ColorTranslator.FromHtml(strReadVal)
                    Catch ex As Exception
                    End Try
                End If
            Else
                lblDBMark.Visible = False
            End If
        End If

    End Sub

    '**********************************************************************************
    '*　処理概要／使用可否変更時処理
    '*
    '*　note
    '* 　As on Windows, the window takes input as Enabled says. Mono's own toggle leaves the
    '* 　window of a form it runs (Application.Run, ShowDialog) as it was when Load returned.
    '* 　As on Windows, the keys come back to the form when it is enabled again: under Mono a
    '* 　window shown meanwhile (処理中画面) takes the focus and does not give it back on closing.
    '**********************************************************************************
    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        ' GetType returns Nothing when the Windows Forms assembly has no XplatUI type, so on such
        ' runtimes the whole block is skipped and only the base handler runs.
        Dim wkXplatUI As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        ' IsHandleCreated is checked first because reading Me.Handle would otherwise create the
        ' window handle as a side effect.
        If wkXplatUI IsNot Nothing AndAlso Me.IsHandleCreated Then
            ' EnableWindow is static and non-public, so it is reached by reflection with a Nothing
            ' target; the current Enabled value is passed so the native window follows both
            ' disabling and re-enabling.
            wkXplatUI.GetMethod("EnableWindow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, New Object() {Me.Handle, Me.Enabled})
            ' Focus is restored only on re-enabling and only when no open form holds focus, so a
            ' form the user has moved to keeps it.
            If Me.Enabled AndAlso Me.ActiveControl IsNot Nothing AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.ContainsFocus) Then
                Me.ActiveControl.Focus()
            End If
        End If
    End Sub

    '**********************************************************************************
    '*　処理概要／キーイベント処理
    '**********************************************************************************

    Protected Sub FRM_FK01_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '　カスタムコントロールはDroppedDown状態の場合キーイベントイベントを処理しない
        If Me.ActiveControl IsNot Nothing AndAlso Me.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If
        With e
            Select Case .KeyCode
                Case Keys.F5
                    ' A button disabled by SyoriBtnChg, in the unusable or in-use state, makes its
                    ' key do nothing. Handled is set before focusing, so the key is consumed even
                    ' if the focus move fails.
                    If btnF5.Enabled Then
                        .Handled = True
                        ' Focus moves to the button first so the previous control is left. If
                        ' Focus returns False, for example when validation holds focus in place,
                        ' the handler does not run.
                        If btnF5.Focus() Then SubF5Syori()
                    End If
                Case Keys.F6
                    If btnF6.Enabled Then
                        .Handled = True
                        If btnF6.Focus() Then SubF6Syori()
                    End If
                Case Keys.F7
                    If btnF7.Enabled Then
                        .Handled = True
                        If btnF7.Focus() Then SubF7Syori()
                    End If
                Case Keys.F8
                    If btnF8.Enabled Then
                        .Handled = True
                        If btnF8.Focus() Then SubF8Syori()
                    End If
                Case Keys.F9
                    If btnF9.Enabled Then
                        .Handled = True
                        If btnF9.Focus() Then SubF9Syori()
                    End If
                Case Keys.F10
                    If btnF10.Enabled Then
                        .Handled = True
                        If btnF10.Focus() Then SubF10Syori()
                    End If
                Case Keys.F11
                    If btnF11.Enabled Then
                        .Handled = True
                        If btnF11.Focus() Then SubF11Syori()
                    End If
                Case Keys.F12
                    If btnF12.Enabled Then
                        .Handled = True
                        If btnF12.Focus() Then SubF12Syori()
                    End If
            End Select
        End With
    End Sub
    Private Function GetCustomControlIsDroppedDown(sender As Object) As Boolean
        ' フォーカスを持つカスタムコントロールがDroppedDown状態の場合は画面上のファンクションキーは無効化する
        Dim iRet As Boolean = False
        ' Matching uses the exact runtime type name, so a class derived from one of these controls
        ' under another name is not recognised and gives False.
        Select Case sender.GetType.Name
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown Then
                    iRet = True
                End If
            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown Then
                    iRet = True
                End If
            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown Then
                    iRet = True
                End If
            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown Then
                    iRet = True
                End If
        End Select
        Return iRet
    End Function

    '**********************************************************************************
    '*　処理概要／Ｆボタンクリックイベント処理
    '*
    '*　引数　　：PI_sender 発生元
    '**********************************************************************************
    Protected Sub btnFnction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Click, btnF6.Click, btnF7.Click, btnF8.Click, btnF9.Click, btnF10.Click, btnF11.Click, btnF12.Click
        ' The sender is cast to Button, so only buttons may be wired here. The Name string picks
        ' the handler, and an unlisted name does nothing; unlike the key path, no Focus check
        ' comes first.
        Dim w_MovTo As System.Windows.Forms.Button = CType(sender, Button)

        Select Case w_MovTo.Name
            Case "btnF5"
                SubF5Syori()
            Case "btnF6"
                SubF6Syori()
            Case "btnF7"
                SubF7Syori()
            Case "btnF8"
                SubF8Syori()
            Case "btnF9"
                SubF9Syori()
            Case "btnF10"
                SubF10Syori()
            Case "btnF11"
                SubF11Syori()
            Case "btnF12" 'Esc
                SubF12Syori()
        End Select
    End Sub

    '各フォームにて実処理を追記
    Protected Overridable Sub SubF5Syori()
    End Sub
    Protected Overridable Sub SubF6Syori()
    End Sub
    Protected Overridable Sub SubF7Syori()
    End Sub
    Protected Overridable Sub SubF8Syori()
    End Sub
    Protected Overridable Sub SubF9Syori()
    End Sub
    Protected Overridable Sub SubF10Syori()
    End Sub
    Protected Overridable Sub SubF11Syori()
    End Sub
    ''' <summary>
    ''' F12 alone has a default, which closes the form; an override that does not call the base
    ''' keeps the form open.
    ''' </summary>
    Protected Overridable Sub SubF12Syori()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each state sets Enabled, the button colour and the label text colour together, and copies
    ''' the label background from its parent, so every label needs a parent. A value outside the
    ''' three members matches no case and leaves the controls unchanged.
    ''' </summary>
    Protected Sub SyoriBtnChg(ByVal PI_BtnIdx As SyoriBtnIdxCom, ByVal PI_State As SyoriBtnState)
        Select Case PI_State
            Case SyoriBtnState.CanUse
                m_SyoriBtn(PI_BtnIdx).Enabled = True
                m_SyoriBtn(PI_BtnIdx).BackColor = m_SyoriBtnColor
                m_SyoriLbl(PI_BtnIdx).BackColor = m_SyoriLbl(PI_BtnIdx).Parent.BackColor
                m_SyoriLbl(PI_BtnIdx).ForeColor = Color.Black
            Case SyoriBtnState.OutOfUse
                m_SyoriBtn(PI_BtnIdx).Enabled = False
                m_SyoriBtn(PI_BtnIdx).BackColor = m_SyoriBtnColor
                m_SyoriLbl(PI_BtnIdx).BackColor = m_SyoriLbl(PI_BtnIdx).Parent.BackColor
                m_SyoriLbl(PI_BtnIdx).ForeColor = Color.White
            ' The in-use state differs from unusable only by the button colour, RGB 255,218,145;
            ' both disable the button and whiten the label text.
            Case SyoriBtnState.InUse
                m_SyoriBtn(PI_BtnIdx).Enabled = False
                m_SyoriBtn(PI_BtnIdx).BackColor = m_SyoriBtnColorInUse
                m_SyoriLbl(PI_BtnIdx).BackColor = m_SyoriLbl(PI_BtnIdx).Parent.BackColor
                m_SyoriLbl(PI_BtnIdx).ForeColor = Color.White
        End Select
    End Sub


End Class
