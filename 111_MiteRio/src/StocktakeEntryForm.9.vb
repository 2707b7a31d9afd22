' Builds the form's title menu and routes its clicks: items carrying a Tag launch another program
' through FK01, and the rest are matched by display text to a font size step or to clearing the
' saved detail column widths. A font change is written to the operating settings under "D51",
' gstrInpMan and "FormFontSize", the same key ReadUnyo_Settei reads back into
' g_Settei.FromFontSize. The structures and enums declared here hold permission flags, background
' update and launch results, detail row values and spread field positions for the rest of the
' partial class. Each method catches its own exceptions and shows them with the method's class and
' name.
Option Explicit On
Option Strict On

Imports System.Threading

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001



    ''' <summary>
    ''' Values run InitErr = 0, AddKey = 1, AddDetail = 2.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        AddKey
        AddDetail
    End Enum




#Region "メニューバー"

    ''' <summary>
    ''' メニューバーセットアップ
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim strMsg As String = ""
        Try
            ' The common items go in first, so the "その他" item is appended after them and the
            ' wiring loop below also covers the common items.
            Call FK01.FK01_SetTitleMenu(titleMenu) '共通設定

            Dim titleMenu_hoka As New ToolStripMenuItem
            titleMenu_hoka.Text = "その他(&O)"
            titleMenu.Items.Add(titleMenu_hoka)

            '---表示系
            Dim titleMenu_Display_FontSizeLarge As New ToolStripMenuItem
            titleMenu_Display_FontSizeLarge.Text = "フォントサイズ大(&B)"
            titleMenu_hoka.DropDownItems.Add(titleMenu_Display_FontSizeLarge)

            Dim titleMenu_Display_FontSizeSmall As New ToolStripMenuItem
            titleMenu_Display_FontSizeSmall.Text = "フォントサイズ小(&S)"
            titleMenu_hoka.DropDownItems.Add(titleMenu_Display_FontSizeSmall)

            Dim titleMenu_Display_SpdWidhtClear As New ToolStripMenuItem
            titleMenu_Display_SpdWidhtClear.Text = "明細列幅クリア(&W)"
            titleMenu_hoka.DropDownItems.Add(titleMenu_Display_SpdWidhtClear)


            '---イベント
            For i_Renban As Integer = 0 To titleMenu.Items.Count - 1
                ' Only ToolStripMenuItem entries are wired. Each one and its direct drop-down
                ' children get the same handler, and grandchildren are not wired. The "その他" parent
                ' is wired too, but it has no Tag and its text matches no case, so clicking it
                ' does nothing.
                If TypeOf titleMenu.Items(i_Renban) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i_Renban), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim tmpMI As ToolStripMenuItem = CType(titleMenu.Items(i_Renban), ToolStripMenuItem)
                    For i_Renban2 As Integer = 0 To tmpMI.DropDownItems.Count - 1
                        Dim tmpMI2 As ToolStripItem = tmpMI.DropDownItems(i_Renban2)
                        AddHandler tmpMI2.Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that builds it, so the message names this
            ' class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            ' strMsg is only non-empty when the catch ran, so the message box appears only on
            ' failure.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' メニューバークリック
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMsg As String = ""
        Try
            Dim mnuItem As System.Windows.Forms.ToolStripMenuItem =
            CType(sender, System.Windows.Forms.ToolStripMenuItem)

            ' A non-null Tag marks a launch item and is cast to String as the program id. The
            ' one-second sleep blocks the UI thread under the wait cursor, and Exit Sub skips the
            ' text match.
            If mnuItem.Tag IsNot Nothing Then
                '---実行系はPgID入りがはいっているようになったので、その値でタスク生成
                Me.Cursor = Cursors.WaitCursor
                Call FK01.FK01_OpenPg(CType(mnuItem.Tag, String))
                Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            ' The match is on the full display text including the "(&B)" style access key, so
            ' these strings must stay identical to those set in SetMyTitleMenu.
            Select Case mnuItem.Text
                Case "フォントサイズ大(&B)"
                    ' Each click steps the size by one point, for example 9 to 10. There is no
                    ' bound, so stepping down from 1 to 0 makes the Font constructor throw, and
                    ' the catch shows the message.
                    Call ChangeFromSettei_FontSize(Me.Font.Size + 1)
                Case "フォントサイズ小(&S)"
                    Call ChangeFromSettei_FontSize(Me.Font.Size - 1)
                Case "明細列幅クリア(&W)"
                    Call SetspdWidthClear()
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' 画面の再描画
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim strMsg As String = ""

        Try
            Call HideEditor(True)

            ' Re-anchors the active cell at row m_curRow in the column of the first defined field
            ' before the font is replaced.
            Spread.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            'フォント変更
            With Me.Font
                ' Font(name, size) keeps only the family name, so the new font has regular style.
                Me.Font = New System.Drawing.Font(.Name, PI_fontSize)
            End With
            ' Persists the resulting size, not the requested one, so the next ReadUnyo_Settei call
            ' sees the same value.
            Call FK01_WriteUnyoInfo("D51", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 保存されてる明細列幅をクリアして初期値に戻す
    ''' </summary>
    Private Sub SetspdWidthClear()
        Dim strMsg As String = ""
        Try
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf &
                                        "一旦伝票入力画面を終了して開きなおしてください",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The flag is cleared before the ini entry "spdWidth" under this form's name is
            ' blanked, and the message asks the user to reopen the form for the defaults to apply.
            m_saveSpdWidth = False
            '現行幅情報をクリアして初期化する
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region


#Region "設定情報読込み処理"
    Private Sub ReadUnyo_Settei()
        Dim strMsg As String = ""
        Dim strUnyo As New List(Of FK01.gtypUnyoInfo)
        Try
            With g_Settei
                ' Errors reported through strMsg are shown by the Finally block, the same as
                ' caught exceptions.
                Call FK01_GetUnyoInfo("D51", gstrInpMan, "", strUnyo, strMsg, "")

                Dim strKey As String
                Dim blnON As Boolean
                For i As Integer = 0 To strUnyo.Count - 1
                    strKey = strUnyo(i).UNYO_KEY
                    blnON = (strUnyo(i).UNYO_VAL = "1")
                    Select Case strKey
                        Case "FormFontSize"
                            ' CSng throws on a non-numeric value, which the catch reports. If the
                            ' key appears more than once, the last entry wins.
                            .FromFontSize = CSng(strUnyo(i).UNYO_VAL)
                    End Select
                Next
            End With


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region



    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure


    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String
        Dim DenNoMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        ''' <summary>
        ''' VB structures cannot define a parameterless constructor, so callers reset through
        ''' Initialize. Result starts as Err, so a task counts as failed until it is set otherwise,
        ''' and -1 in FocusRow and FocusCol means no position.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        ''' <summary>
        ''' Both IsEntryOk and IsKickOk start False, so a launch counts as not done until it is set.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    Private Structure typMeisai
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim LOT_NO As String
        Dim LOT_RENBAN As Integer
        Dim LOT_G_TANKA_FL As String
        Dim LOT_GENTANKA_SUR As Decimal
        Dim LOT_GENTANKA_JUR As Decimal
        Dim TANI_NM As String
        Dim TYOUBO_SUR As Decimal
        Dim TANA_SUR As Decimal
        Dim GAP_SUR As Decimal
        Dim TYOUBO_JUR As Decimal
        Dim TANA_JUR As Decimal
        Dim GAP_JUR As Decimal
        Dim GENKA_HOU_NM As String
        Dim BIKOU As String
        Dim CHECK_MK As Boolean

        Dim HIN_SYU_CD As String
        Dim Hin_HGEN_TNK_NUKI As Decimal
        Dim Hin_SUR_ZAI_TNK As Decimal
        Dim Hin_JUR_ZAI_TNK As Decimal
        Dim Hin_TANI_JUR As Decimal

        Dim Hin_HIRI_SUR As Decimal
        Dim Hin_GENKA_HOU As genmGenkaHou
        Dim Hin_KNG_HSU_FL As genmKngHsuFl
        Dim Hin_G_TANKA_FL As String


        Dim R31_RUIKEI_ZEIOFF As Decimal


        ''' <summary>
        ''' Most fields go back to empty or zero, but Hin_GENKA_HOU, Hin_KNG_HSU_FL and
        ''' Hin_G_TANKA_FL get non-zero defaults (StandardCost, Down, "P"), so a new structure's own
        ''' defaults are not the same as Initialize.
        ''' </summary>
        Sub Initialize()
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            LOT_NO = ""
            LOT_RENBAN = 0
            LOT_G_TANKA_FL = ""
            LOT_GENTANKA_SUR = 0
            LOT_GENTANKA_JUR = 0
            TANI_NM = ""
            TYOUBO_SUR = 0
            TANA_SUR = 0
            GAP_SUR = 0
            TYOUBO_JUR = 0
            TANA_JUR = 0
            GAP_JUR = 0
            GENKA_HOU_NM = ""
            BIKOU = ""
            CHECK_MK = False

            HIN_SYU_CD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_SUR_ZAI_TNK = 0
            Hin_JUR_ZAI_TNK = 0
            Hin_TANI_JUR = 0
            Hin_HIRI_SUR = 0
            Hin_GENKA_HOU = genmGenkaHou.StandardCost
            Hin_KNG_HSU_FL = genmKngHsuFl.Down
            Hin_G_TANKA_FL = "P"

            R31_RUIKEI_ZEIOFF = 0

        End Sub

    End Structure


    Private Structure typGamenKyoka
        Dim EditValue As Boolean
        Dim DbKousin As Boolean

        Sub Initialize()
            ' Both flags start True, so editing and database updates are allowed until something
            ' turns them off.
            EditValue = True
            DbKousin = True
        End Sub
    End Structure




    '---BGW用PUBEVT、OBJスコープ変数
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)


    Private Enum bgKickType As Integer
        Empty = 0
        KickXxx
    End Enum
    Private Enum bgKickResult As Integer
        Ok = 0
        Err
    End Enum


    Private Enum bgKousinType As Integer
        Empty = 0
        DataInsert
    End Enum
    Private Enum bgKousinResult As Integer
        ''' <summary>
        ''' Warikomi sits between Ok and Err, so Err is 2, not 1 as in bgKickResult.
        ''' </summary>
        Ok = 0
        Warikomi
        Err
    End Enum

    ''' <summary>
    ''' HIN_CD through CHECK_MK take 0 to 14, so Count_Dsp = 15 is the number of displayed fields.
    ''' Dummy shares 15, and Count_All = 16. A displayed field added before Count_Dsp moves both
    ''' counts up by one.
    ''' </summary>
    Private Enum fldId As Integer
        HIN_CD = 0
        HIN_NM1
        KIKAKU
        LOT_NO
        LOT_RENBAN
        TANI_NM
        TYOUBO_SUR
        TANA_SUR
        GAP_SUR
        TYOUBO_JUR
        TANA_JUR
        GAP_JUR
        GENKA_HOU_NM
        BIKOU
        CHECK_MK

        Count_Dsp

        Dummy = Count_Dsp

        Count_All
    End Enum


End Class
