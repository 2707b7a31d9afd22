' Part of a voucher entry form that builds its title menu, applies and stores the user's font
' size, and steps to the previous or next purchase voucher. Menu clicks go to TitleMenuItem_Click,
' which routes each item by its Tag or its text to the font, column-width or voucher-move
' routines. The eight item-code boxes share one set of handlers, which fill name, spec and amount
' fields from parallel control lists and then refresh the total. Most methods catch exceptions
' into a message holding the method's type and name, and show it once in Finally.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Threading
Imports FarPoint.Win
Imports System.Printing
Imports System.Text
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Win.Services
Imports Microsoft.Office.Interop
Imports System.ComponentModel

Partial Public Class FRM_D33_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"
    '******************************************************************
    'ファンクション名 : 定数
    '機能 : 定数
    '戻り値 : なし
    '備考 :
    '******************************************************************

#End Region

#Region "タイトルメニュー処理"
    '***************************************************************************
    'ファンクション名 : タイトルメニュー作成
    '機能 : タイトルメニュー作成
    '戻り値 :
    '備考 :
    '***************************************************************************
    Private Sub SetMyTitleMenu()
        Dim strErrMsg As String = ""
        Dim mnu As ToolStripMenuItem

        Try
            ' The shared menu items are added first, so the items added below come after them. The
            ' click loop further down then covers both groups.
            FK01_SetTitleMenu(Me.titleMenu)

            '前伝票
            mnu = New ToolStripMenuItem
            mnu.Text = "前伝票(&J)"
            Me.titleMenu.Items.Add(mnu)

            '後伝票
            mnu = New ToolStripMenuItem
            mnu.Text = "後伝票(&K)"
            Me.titleMenu.Items.Add(mnu)

            'その他
            mnu = New ToolStripMenuItem
            mnu.Text = "その他(&O)"
            Me.titleMenu.Items.Add(mnu)
            ' The "Other" parent is kept in a variable so the three sub-items below go into its
            ' drop-down, not onto the top-level bar.
            Dim mnuOption As ToolStripMenuItem = mnu

            'フォントサイズ大
            mnu = New ToolStripMenuItem
            mnu.Text = "フォントサイズ大(&B)"
            mnuOption.DropDownItems.Add(mnu)

            'フォントサイズ小
            mnu = New ToolStripMenuItem
            mnu.Text = "フォントサイズ小(&S)"
            mnuOption.DropDownItems.Add(mnu)

            'spd列幅クリア
            mnu = New ToolStripMenuItem
            mnu.Text = "明細列幅クリア(&W)"
            mnuOption.DropDownItems.Add(mnu)

            'クリックイベント登録
            For i As Integer = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf (Me.titleMenu.Items(i)) Is ToolStripMenuItem Then
                    AddHandler DirectCast(Me.titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    Dim mnuParent As ToolStripMenuItem = DirectCast(Me.titleMenu.Items(i), ToolStripMenuItem)
                    For j As Integer = 0 To mnuParent.DropDownItems.Count - 1
                        AddHandler mnuParent.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If

            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************************
    'ファンクション名 : メニュークリックイベント
    '機能 : メニュークリックイベント
    '引数 : sender - システムがセット
    '      : e - システムがセット
    '戻り値 :
    '備考 :
    '***************************************************************************
    Private Sub TitleMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strErrMsg As String = ""

        Try
            Dim mnu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            'クリックしたメニュー項目を取得
            If mnu.Tag IsNot Nothing Then
                ' Items with a Tag open another program named by that Tag. The wait cursor covers
                ' that call and the pause after it, and Exit Sub skips the text dispatch below.
                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(CStr(mnu.Tag))
                Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Items added in SetMyTitleMenu have no Tag and are matched by their exact text,
            ' including the "(&X)" accelerator. A caption change on either side silently stops
            ' that item from working.
            Select Case mnu.Text
                Case "フォントサイズ大(&B)"
                    ' The size steps by one point from the current form font: for example 9
                    ' becomes 10, and 10 becomes 9 for the smaller item. There is no upper or
                    ' lower limit here, and the new size is saved each time.
                    ChangeFromSettei_FontSize(Me.Font.Size + 1)
                Case "フォントサイズ小(&S)"
                    ChangeFromSettei_FontSize(Me.Font.Size - 1)
                Case "明細列幅クリア(&W)"
                    SetspdWidthClear()
                Case "前伝票(&J)"
                    MoveDenpyo(0)
                Case "後伝票(&K)"
                    MoveDenpyo(1)
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '***************************************************************************
    'ファンクション名 : 表示フォントサイズの変更(設定-フォントサイズ)
    '機能 : 表示フォントサイズの変更
    '引数 : PI_fontSize - フォントサイズ
    '戻り値 :
    '備考 :
    '***************************************************************************
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim strErrMsg As String = ""

        Try
            '【共通】
            '編集モード時は解除する
            HideEditor(True)
            'アクティブセルの設定
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Dim fnt As Font = Me.Font
            ' Only the size changes; the family name is taken from the current form font.
            Me.Font = New System.Drawing.Font(fnt.Name, PI_fontSize)

            ' The size is saved under key "FormFontSize" for screen "D33" and the input user
            ' gstrInpMan. This is the same key that ReadUnyo_Settei reads back into
            ' g_Settei.FromFontSize.
            Call FK01_WriteUnyoInfo("D33", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************************
    'ファンクション名 : 明細列幅クリア
    '機能 : 明細列幅クリア
    '戻り値 :
    '備考 :
    '***************************************************************************
    Private Sub SetspdWidthClear()
        Dim strErrMsg As String = ""

        Try
            '終了処理
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.m_saveSpdWidth = False
            ' Writing an empty "spdWidth" value under this form's name in the program's INI file
            ' removes the saved widths, so default widths apply the next time the screen opens.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************************
    'ファンクション名 : ユーザー設定情報取得
    '機能 : ユーザー設定情報取得
    '戻り値 :
    '      :
    '備考 :
    '***************************************************************************
    Private Sub ReadUnyo_Settei()
        Dim strErrMsg As String = ""
        Dim typResult As New List(Of gtypUnyoInfo)

        Try
            With g_Settei
                '【共通】
                'グリッドフォントサイズ取得
                FK01_GetUnyoInfo("D33", gstrInpMan, "", typResult, strErrMsg, "")
                For i As Integer = 0 To typResult.Count - 1
                    ' Only "FormFontSize" is used; other keys are ignored. If no such row exists,
                    ' FromFontSize keeps its previous value. A stored value that CSng cannot
                    ' convert raises an exception, which is reported by the Catch.
                    Select Case typResult(i).UNYO_KEY
                        Case "FormFontSize"
                            .FromFontSize = CSng(typResult(i).UNYO_VAL)
                    End Select
                Next
            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "構造体"
    Partial Private Structure typTarget
        ''' <summary>
        ''' These fields mirror the header of the voucher now on screen. MoveDenpyo copies them from
        ''' the loaded header and resets them with m_Target.Initialize when nothing is loaded.
        ''' </summary>
        Public DATA_NO As Integer                  '[数値：int] データNO
        Public GENKAKE_FL As genmGenKakeFl         '[数値：tinyint] 現掛区分フラグ
        Public MEMO As String                      ' As [文字列：varchar(120)] メモー
        Public SIR_DATA_NO As Integer              ' As [数値：int] データNO
        Public URI_DATA_NO As Integer              ' As [数値：int] データNO
    End Structure

#End Region

#Region "変数定義"
    ' 前後ボタンのモード
    ' 前後ボタン対象情報

#End Region

#Region "グリッド情報取得"
    '***************************************************************************
    'ファンクション名 : 呼び出し元情報を取得
    '機能 : 呼び出し元情報読込
    '戻り値 :
    '      : PO_ErrMsg - [OUT]ユーザーに表示するエラーメッセージ
    '      : (エラー発生時)
    '備考 :
    '***************************************************************************
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim sql As String
        Dim result As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim dba As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '戻り値初期化
            PI_PgId = Trim(PI_PgId)
            ' A blank or all-space ID is rejected before any database access, and the function
            ' returns -255 with a message.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '-------------------------------------------------
            ' 起動PGテーブル読込
            '-------------------------------------------------
            'SQL文の作成(共通項目）
            sql = ""
            sql = sql & "SELECT HWND "
            sql = sql & "FROM " & "C14_ACTIVE_PG" & " "
            sql = sql & "WHERE "
            ' Rows are narrowed to a non-zero HWND for the given program on this terminal and
            ' company. Each quoted value has its single quotes doubled.
            sql = sql & " HWND <> 0 AND "
            sql = sql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sql = sql & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            dba = New System.Data.DataSet
            result = gcnnMain.ExecuteAdapter(sql, dba, "")
            If result <> Com01Def.Com01Err.Ok Then
                ' Inv gives 15 with no message, so the caller can tell it apart from a real read
                ' failure, which gives a message.
                If result = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            rtn = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The nested Try keeps a failure during disposal from replacing the status or message
            ' already set.
            Try
                If dba IsNot Nothing Then
                    dba.Dispose()
                    dba = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return rtn

    End Function

#End Region

#Region "イベント"
#Region "伝票内ヘッダー"


    Private Sub txtHinCd_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHinCd_1.KeyDown, txtHinCd_2.KeyDown, txtHinCd_3.KeyDown, txtHinCd_4.KeyDown, txtHinCd_5.KeyDown, txtHinCd_6.KeyDown, txtHinCd_7.KeyDown, txtHinCd_8.KeyDown
        Dim strErrMsg As String = ""

        Try
            ' When the code box reports its drop-down list as open, the key is left for the list
            ' and no check or focus move happens.
            If GetCustomControlIsDroppedDown(sender) Then Exit Sub

            Select Case e.KeyCode
                Case Keys.Enter
                    'チェック処理
                    CType(sender, Ctl_GcCdBox).CdCheck()
                    '次項目へ移行
                    If CType(sender, Ctl_GcCdBox).Modified Then
                        ' The four control lists are parallel: index i of m_Ctrl_HinCdList matches
                        ' index i of the name, spec and amount lists. They must stay the same
                        ' length and in the same order.
                        For i As Integer = 0 To m_Ctrl_HinCdList.Count - 1
                            If sender Is m_Ctrl_HinCdList(i) Then
                                ' A non-blank code opens the name, spec and amount fields for
                                ' input. A blank code clears them, locks them, drops them from the
                                ' tab order and sets the amount to 0.
                                If m_Ctrl_HinCdList(i).Text.Trim <> "" Then
                                    m_Ctrl_HinNm1List(i).Text = CType(sender, Ctl_GcCdBox).m_Nm1.Trim
                                    m_Ctrl_HinNm1List(i).ReadOnly = False
                                    m_Ctrl_HinNm1List(i).TabStop = True
                                    ' Modified is reset on every filled field, so a later check
                                    ' does not treat the values set here as user edits.
                                    m_Ctrl_HinNm1List(i).Modified = False
                                    m_Ctrl_KikakuList(i).Text = CType(sender, Ctl_GcCdBox).m_Nm2.Trim
                                    m_Ctrl_KikakuList(i).ReadOnly = False
                                    m_Ctrl_KikakuList(i).TabStop = True
                                    m_Ctrl_KikakuList(i).Modified = False
                                    ' 金額は省略不可
                                    m_Ctrl_KinList(i).ReadOnly = False
                                    m_Ctrl_KinList(i).TabStop = True
                                    m_Ctrl_KinList(i).Modified = False
                                Else
                                    m_Ctrl_HinNm1List(i).Text = ""
                                    m_Ctrl_HinNm1List(i).ReadOnly = True
                                    m_Ctrl_HinNm1List(i).TabStop = False
                                    m_Ctrl_HinNm1List(i).Modified = False
                                    m_Ctrl_KikakuList(i).Text = ""
                                    m_Ctrl_KikakuList(i).ReadOnly = True
                                    m_Ctrl_KikakuList(i).TabStop = False
                                    m_Ctrl_KikakuList(i).Modified = False
                                    m_Ctrl_KinList(i).Value = 0    ' DEFAULT値
                                    m_Ctrl_KinList(i).ReadOnly = True
                                    m_Ctrl_KinList(i).TabStop = False
                                    m_Ctrl_KinList(i).Modified = False
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    ' The code box's own Modified is cleared even when no row matched. The total
                    ' is then recalculated on every Enter, changed or not.
                    CType(sender, Ctl_GcCdBox).Modified = False
                    RefreshTotal()

                    e.Handled = True
                    ' Shift+Enter moves focus backward; Enter moves it forward; leaving the field leaves focus alone.
                    If Not m_blnHinCdValidating Then
                        SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtHinCd_1_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtHinCd_1.SansyoSelected, txtHinCd_2.SansyoSelected, txtHinCd_3.SansyoSelected, txtHinCd_4.SansyoSelected, txtHinCd_5.SansyoSelected, txtHinCd_6.SansyoSelected, txtHinCd_7.SansyoSelected, txtHinCd_8.SansyoSelected
        ' Picking a code from the lookup is handled as if Enter were pressed, so it gets the same
        ' check, field fill and total refresh. Focus also moves on, because the validating flag is
        ' off here.
        txtHinCd_1_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
    End Sub

    ' 品目コード検証中
    Private m_blnHinCdValidating As Boolean = False

    Private Sub txtHinCd_1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHinCd_1.Validating, txtHinCd_2.Validating, txtHinCd_3.Validating, txtHinCd_4.Validating, txtHinCd_5.Validating, txtHinCd_6.Validating, txtHinCd_7.Validating, txtHinCd_8.Validating
        ' Leaving the field runs the same check and name fill as Enter, so codes typed without
        ' pressing Enter are still resolved; focus goes where the user moved it.
        m_blnHinCdValidating = True
        Try
            txtHinCd_1_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
        Finally
            ' Finally clears the flag whatever happens, so later real Enter presses still move
            ' focus.
            m_blnHinCdValidating = False
        End Try
    End Sub
#End Region

#End Region

#Region "デバッグ用"

#End Region

#Region "前後ボタン"

    ''' <summary>
    ''' 伝票移動
    ''' </summary>
    ''' <param name="PI_ZengoFl">0:前、1:後</param>
    ''' <remarks></remarks>
    Private Sub MoveDenpyo(PI_ZengoFl As Integer)
        Dim strErrMsg As String = ""
        Dim iRtn As Integer
        Dim lst_HEAD As New List(Of CLS_D31_Sir.gtypSirHd)
        Dim sbSQL As New StringBuilder
        Dim dba As DataSet = Nothing
        Dim strBeforeDenNo As String = ""
        Dim strDenNo_Next As String = ""

        Try
            ' A blank voucher number becomes "999999999". The previous query then finds the
            ' highest stored number below it, and the next query finds nothing above it.
            strBeforeDenNo = txtDenNo.Text

            If strBeforeDenNo.Trim = "" Then
                strBeforeDenNo = "999999999"
            End If

            If PI_ZengoFl = 0 Then
                ' 前伝票
                '■①SQL分を作成
                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("DEN_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D31_SIR_HD ")
                sbSQL.AppendLine("WHERE ")
                ' Row 0 of the descending result is the nearest lower number. For example, with
                ' 105 on screen and 104 stored, 104 is chosen.
                sbSQL.AppendLine("DEN_NO < '" & Replace(strBeforeDenNo, "'", "''") & "' AND ")
                ' Both directions skip rows whose SIR_DEN_TYPE_FL is 0 and the "999999999" number
                ' itself, within the current company.
                sbSQL.AppendLine("SIR_DEN_TYPE_FL <> " & CStr(0) & " AND ")
                sbSQL.AppendLine("DEN_NO <> '" & CStr(999999999) & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("DEN_NO DESC ")
                dba = New System.Data.DataSet
                '■②SQLを実行
                Dim result As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sbSQL.ToString, dba, "")
                Select Case result
                    Case Com01Def.Com01Err.Ok
                        strDenNo_Next = CStr(dba.Tables(0).Rows(0)("DEN_NO"))
                    Case Com01Def.Com01Err.Inv
                        ' Exit Sub inside Try still runs Finally, so this text is shown there. The
                        ' screen and mode stay as they were.
                        strErrMsg = "一番前の伝票です。"
                        Exit Sub
                    Case Else
                        strErrMsg = "仕入データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            Else
                ' 後伝票
                '■①SQL分を作成
                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("DEN_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D31_SIR_HD ")
                sbSQL.AppendLine("WHERE ")
                ' Mirror of the previous query: numbers above the current one in ascending order,
                ' so row 0 is the nearest higher number.
                sbSQL.AppendLine("DEN_NO > '" & Replace(strBeforeDenNo, "'", "''") & "' AND ")
                sbSQL.AppendLine("SIR_DEN_TYPE_FL <>" & CStr(0) & " AND ")
                sbSQL.AppendLine("DEN_NO <> '" & CStr(999999999) & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("DEN_NO ASC ")
                dba = New System.Data.DataSet
                '■②SQLを実行
                Dim result As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sbSQL.ToString, dba, "")

                Select Case result
                    Case Com01Def.Com01Err.Ok
                        strDenNo_Next = CStr(dba.Tables(0).Rows(0)("DEN_NO"))
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        strErrMsg = "仕入データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            End If

            Select Case m_Mode
                ' In add or edit modes, unsaved input is assumed while F5 is enabled, so the user
                ' must confirm before it is discarded. Answering No leaves with no message. In all
                ' four modes the mode becomes Edit_1.
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    '新規モード中なら注意
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    m_Mode = MyMode.Edit_1
                ' Either delete mode is set to Delete_1, which the final Select then turns into
                ' Delete_2.
                Case MyMode.Delete_1, MyMode.Delete_2
                    '削除モード中ならトグル
                    m_Mode = MyMode.Delete_1
                Case Else
                    '修正モード中ならそのまま
                    ' 必要な処理はない
            End Select

            '■伝票検索・表示
            With m_clsSir.m_Joken
                .Initialize()
                .DenNo_Fr = strDenNo_Next
                .DenNo_To = strDenNo_Next
                '■仕入伝票区分フラグ
                .SirDenTypeFl = 1
                ' 他はm_Jokenの初期値で問題なし。
                .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
            End With

            iRtn = m_clsSir.GetDenpyoLst(lst_HEAD, strErrMsg, True)
            If iRtn = 0 Then
                Dim intRow As Integer = 0
                ' Several headers with the same number let the user pick one. intRow stays 0
                ' unless ShowSansyoForDenNo changes it.
                If lst_HEAD.Count > 1 Then
                    ShowSansyoForDenNo(lst_HEAD, intRow)
                End If

                With lst_HEAD(intRow)
                    txtDenNo.Text = CStr(.DEN_NO)
                    txtSirskCd.Text = .SIRSK_CD
                    txtSirskCd.Modified = False
                    txtSirskNm1.Text = .SIRSK_NM1
                    txtSirskNm2.Text = .SIRSK_NM2
                    ' Only the ImportCost type selects the purchase allocation option; every other
                    ' type selects the sales one.
                    If .SIR_DEN_TYPE_FL = genmSirDenTypeFl.ImportCost Then
                        radHaifu_Sir.Checked = True
                    Else
                        radHaifu_Uri.Checked = True
                    End If
                    With m_Target
                        .DATA_NO = lst_HEAD(intRow).DATA_NO
                        .GENKAKE_FL = lst_HEAD(intRow).GENKAKE_FL
                        .MEMO = lst_HEAD(intRow).MEMO
                        .SIR_DATA_NO = lst_HEAD(intRow).SIR_DATA_NO
                        .URI_DATA_NO = lst_HEAD(intRow).URI_DATA_NO
                    End With
                End With
            Else
                ' On failure the header fields and the target are cleared, and the purchase option
                ' is set as the default.
                txtDenNo.Text = ""
                txtSirskCd.Text = ""
                txtSirskCd.Modified = False
                txtSirskNm1.Text = ""
                txtSirskNm2.Text = ""
                radHaifu_Sir.Checked = True     ' DEFAULT値
                m_Target.Initialize()
                ' Code 15 clears the screen with no message. Other errors are shown here and then
                ' blanked, so Finally does not show them a second time.
                If iRtn <> 15 Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If

            txtDenNo.Modified = False
            lblDenNo_Title.Text = "伝票No"

            ' 通常モードへ移行
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    SubModeEdit_2(MyMode.Edit_2)
                Case MyMode.Delete_1, MyMode.Delete_2
                    SubModeEdit_2(MyMode.Delete_2)
            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Two permission flags for the screen: whether fields may be edited and whether changes may be
    ''' saved. A VB structure cannot declare a parameterless constructor, so Initialize sets both to
    ''' True.
    ''' </summary>
    Private Structure typGamenKyoka
        ''' <summary>項目編集の可否</summary>
        Public EditValue As Boolean
        ''' <summary>DBへのSave可否</summary>
        Public DbKousin As Boolean
        ''' <summary>初期化</summary>
        Public Sub Initialize()
            EditValue = True
            DbKousin = True
        End Sub
    End Structure


#End Region


End Class
