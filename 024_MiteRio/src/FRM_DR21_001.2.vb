' Builds an order-reference form: the constructor sets the title, control properties and grid
' styles, and the Load handler then passes the program ID and window handle to FK01, sets
' shortcuts, reads the currency list, applies display settings, sizes the grid and restores the
' saved window geometry before choosing a mode. The start-up arguments decide the mode: a numeric
' second argument is kept as a caller handle, and a numeric third argument is shown at once as a
' data number, otherwise the form waits for key input. Both methods collect failures in a local
' message string that their Finally block shows once, so each step simply exits on a non-zero
' return code. While the form is disabled a wait cursor and progress animation are shown, and Ctrl
' plus an arrow key drives the four record-move buttons.
Partial Public Class FRM_DR21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' スプレッドの奇数行のバックカラー
    ''' </summary>
    Private m_SpdRowBakcColor_Upper As Color = FK01.gcolorLightBlue

    ''' <summary>
    ''' スプレッドの偶数行のバックカラー
    ''' </summary>
    Private m_SpdRowBakcColor_Lower As Color = Color.White

    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Data number of the record on screen; Load resets it to 0 before choosing a mode.
    ''' </summary>
    Private m_nDataNo As Integer = 0
    ''' <summary>
    ''' Caller handle taken from the second start-up argument; it stays 0 when that argument is
    ''' missing or not numeric.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Filled by FK25_SetTukaLst during Load, not in the constructor.
    ''' </summary>
    Private m_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka)

    Private m_Rireki As New List(Of typHd)

#Region "プロパティ定義"

    ''' <summary>
    ''' Lets other code raise AfterBgwKick from outside, with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub


#End Region


    ''' <summary>
    ''' 画面項目の初期状態を設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' An empty string means success; any text left here is shown by Finally and marks the
        ' constructor as failed.
        Dim strErrShoriNaiyo As String = ""

        Try
            lblFrmTitle.Text = "発注参照"
            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""

            Call SetNrmCtlProperty()

            ' Exit Sub still runs Finally, so the text set by the helper is shown and DialogResult
            ' becomes Abort.
            If SpdMakeNamedStyle(strErrShoriNaiyo) <> 0 Then Exit Sub '汎用スタイルの作成をします
            If SetSpdInfo(strErrShoriNaiyo) <> 0 Then Exit Sub

            '仕入先ごとの管理項目
            ''1)見出し領域
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)

        Catch ex As Exception
            Dim objStackTrace = New StackTrace()
            ' Frame 0 is this constructor itself, so the message names this class and method
            ' rather than where the exception was raised.
            Dim strFrameInfo = objStackTrace.GetFrame(0)
            strErrShoriNaiyo = ex.Message & ControlChars.CrLf & ControlChars.CrLf & strFrameInfo.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & strFrameInfo.GetMethod.Name
        Finally
            If strErrShoriNaiyo <> "" Then
                MessageBox.Show(strErrShoriNaiyo, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the code that opens the form that construction failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面項目の値設定します
    ''' </summary>
    Private Sub FRM_DR21_001_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim nRtn As Integer

        Dim strErrShoriNaiyo As String = ""
        Dim WK_STR As String = ""
        Dim bFormLoadKanryou As Boolean = False

        Try
            nRtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrShoriNaiyo)
            ' Only a negative result stops here; the later steps stop on any non-zero result.
            If nRtn < 0 Then Exit Sub

            nRtn = SetShortcutsAll(strErrShoriNaiyo)
            If nRtn <> 0 Then Exit Sub

            '通貨の読込・設定
            ''画面遷移の直前に、敢えて読み込む
            nRtn = MDL_FK25.FK25_SetTukaLst(m_TukaLst, 0, strErrShoriNaiyo, Nothing)
            If nRtn <> 0 Then
                ' Code 15 gets an empty-currency-master message; other codes keep whatever text
                ' FK25_SetTukaLst wrote.
                If nRtn = 15 Then
                    strErrShoriNaiyo = "システムエラーです。" & vbCrLf & "（通貨マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            'Windows共通の設定いろいろ
            nRtn = DispSetting_By_DenpyoKinou(strErrShoriNaiyo)
            If nRtn <> 0 Then Exit Sub

            nRtn = ShrinkHeaderPanel(strErrShoriNaiyo)
            If nRtn <> 0 Then Exit Sub

            nRtn = SpdInitialize(strErrShoriNaiyo)
            If nRtn <> 0 Then Exit Sub

            '画面サイズ・位置を復元する
            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "WindowState", WK_STR)
            ' Each key is read on its own, so a missing or non-numeric value leaves that property
            ' as designed. For example "2" (Maximized) only maximizes and ignores the saved
            ' position, "0" (Normal) restores Left, Top, Width and Height, and "1" (Minimized) is
            ' not restored.
            If nRtn = 0 Then
                If IsNumeric(WK_STR) = True Then
                    Select Case CInt(WK_STR)
                        Case FormWindowState.Minimized
                            '何もしない
                        Case FormWindowState.Maximized
                            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                        Case Else
                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenLeft", WK_STR)
                            If nRtn = 0 Then
                                If IsNumeric(WK_STR) = True Then
                                    Me.Left = CInt(WK_STR)
                                End If
                            End If
                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenTop", WK_STR)
                            If nRtn = 0 Then
                                If IsNumeric(WK_STR) = True Then
                                    Me.Top = CInt(WK_STR)
                                End If
                            End If
                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenWidth", WK_STR)
                            If nRtn = 0 Then
                                If IsNumeric(WK_STR) = True Then
                                    Me.Width = CInt(WK_STR)
                                End If
                            End If
                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenHeight", WK_STR)
                            If nRtn = 0 Then
                                If IsNumeric(WK_STR) = True Then
                                    Me.Height = CInt(WK_STR)
                                End If
                            End If
                    End Select
                End If
            End If

            ' Or adds the bold bit and And Not clears it, giving two variants of the button font.
            m_fntBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
            m_fntUnBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not FontStyle.Bold)

            '各項目初期化
            m_nDataNo = 0
            txtHtuNo.Text = ""
            lblJyuNo.Text = ""
            lblSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            lblSirskNm1.Text = ""
            lblSirskNm2.Text = ""
            lblZeiKbn.Text = ""

            ' The length check keeps index 1 from being read when only one argument was passed.
            If FK01.gstrAddParam.Length >= 2 Then
                If IsNumeric(FK01.gstrAddParam(1)) = True Then
                    m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                End If
            End If
            ' Without a data number in the third start-up argument (started from the menu) the
            ' screen waits for an order number. OrElse skips reading index 2 when fewer than
            ' three arguments were passed.
            If FK01.gstrAddParam.Length < 3 OrElse IsNumeric(FK01.gstrAddParam(2)) = False Then
                ' Setting the flag keeps Finally from switching to InitErr mode on this normal
                ' early exit.
                SubModeKeyInp()
                bFormLoadKanryou = True
                Exit Sub
            End If
            ' IsNumeric also accepts decimals, so a value like "12.6" reaches CInt and is rounded
            ' to 13.
            SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))

            'ログ表示
            Dim strKey As String = "発注No: " & txtHtuNo.Text & ", " & _
                "仕入先コード: " & lblSirskCd.Text
            ' The operation log is written only on this immediate-display path.
            FK01.FK01_WriteOpeLog("表示", strKey)

            bFormLoadKanryou = True

        Catch ex As Exception
            Dim objStackTrace = New System.Diagnostics.StackTrace()
            Dim strFrameInfo = objStackTrace.GetFrame(0)
            strErrShoriNaiyo = ex.Message & ControlChars.CrLf & ControlChars.CrLf & strFrameInfo.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & strFrameInfo.GetMethod.Name
        Finally

            ' Any early Exit Sub or exception leaves the flag False, so every failure in Load ends
            ' in InitErr mode.
            If bFormLoadKanryou = False Then
                '初期化処理(エラーの場合)
                SubChangeMode(MyMode.InitErr)
            End If

            If strErrShoriNaiyo <> "" Then
                ' The form is shown first so that the message box appears with the form on screen.
                MyBase.Show()
                MessageBox.Show(strErrShoriNaiyo, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Enabledプロパティが変更された時のイベント(backgroundWorker実行中の制御)
    ''' </summary>
    Private Sub FRM_DR21_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' Keeps cursor and progress animation in step with Enabled, which is turned off while
        ' background work runs.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    Private Sub FRM_DR21_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                ' Up goes to the first record, Left to the previous, Right to the next and Down to
                ' the last; with Ctrl missing or the button disabled the key is left unhandled.
                ' Handled stops further processing of the key, and focus moves to the button
                ' before SubMoveBtnSyori runs with it.
                If e.Control = True And btnMoveFirst.Enabled = True Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                    Return
                End If

            Case Keys.Left
                If e.Control = True And btnMovePrevious.Enabled = True Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                    Return
                End If

            Case Keys.Right
                If e.Control = True And btnMoveNext.Enabled = True Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                    Return
                End If

            Case Keys.Down
                If e.Control = True And btnMoveLast.Enabled = True Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                    Return
                End If

        End Select

    End Sub

End Class
