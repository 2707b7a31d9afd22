' Shows this installation's licenses in a Spread grid and lets the user add a license or extend
' one that is currently valid, refreshing the grid after each change. The constructor sets up the
' grid and its named styles once. The Load handler then reads terminal and license data into the
' shared m_dsTanmatu and m_dsLicense sets, and ShowData renders them. The add button and the
' grid's extend button both reset the shared m_usrKeyAdd and m_usrKeyExtend structures, open
' LicenseAddExtendForm modally, and then repeat the same read-then-ShowData sequence. Each
' procedure with a Try block collects errors in strErrMsg and reports them in one message box from
' its Finally block.
Option Explicit On
Option Strict On

''' <summary>
''' ライセンス登録[02]画面
''' </summary>
''' <remarks></remarks>
Public Class LicenseForm
    ''' <summary>
    ''' These style names are registered on spdMain in SetSpdDefine and applied by name in ShowData,
    ''' so the strings must stay the same in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_BUTTON_EXTEND As String = "styButton"

    ''' <summary>
    ''' 列挙(スプレッド列)
    ''' </summary>
    Public Enum enmCol
        ''' <summary>
        ''' Grid column indexes in display order, starting at 0; ColEnd follows the last column and
        ''' so has the value 5.
        ''' </summary>
        LicenseKey = 0      'ライセンスキー
        StartYmd            '利用開始日
        YukoLimitYmd        '有効期限
        FkRisID             '端末ライセンスID
        ExtendBtn           '延長ボタン
        ColEnd
    End Enum


    ''' <summary>
    ''' 画面初期処理［初期値表示したい場合はここを修正してください］
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErrMsg As String = ""

        ' SetSpdDefine runs here, before Load, so the extend button style is already registered
        ' when ShowData assigns it to cells.
        Try
            '初期処理[初期値表示したい場合はここを修正してください]
            SetSpdDefine()
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message adds this class
            ' and method name after the exception text; every handler below builds its error text
            ' the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面LOAD時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_C02_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            ' A new DataSet is created for each read, so rows from an earlier load are not mixed
            ' in.
            m_dsTanmatu = New DataSet           '端末情報
            'ふくろう販売　端末情報TBL読込
            If MDL_FK27_Amazon.FK27_Read_C01_TANMATU(m_fkUdlPath, m_dsTanmatu, strErrMsg) < 0 Then
                ' Exit Sub still passes through Finally, so any text already in strErrMsg is shown
                ' before the handler returns.
                Exit Sub
            End If

            'ライセンス情報読込
            If ReadLicense(strErrMsg) < 0 Then
                Exit Sub
            End If
            ' This check runs after both reads; with no terminal rows, the message is set and the
            ' handler returns before the user ID label, database name or grid are filled.
            If m_dsTanmatu.Tables(0).Rows.Count = 0 Then
                strErrMsg = "先にふくろうのメインメニューを起動してライセンスキーの入力をしてください"
                strErrMsg &= vbNewLine & "こちらの画面は２つ目以降のライセンスキーの追加および延長を行う場合に使用します"
                Exit Sub
            End If

            '販売店IDとアプリケーション端末ID記載
            Me.lblSelfUserID.Text = CStr(m_dsLicense.Tables(0).Rows(0)("SELF_USER_ID")).Trim()

            'データベース名表示
            Me.stlblFuurouDBname.Text = FK01.gcnnMain.DatabaseNm

            'データ表示
            ShowData()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面CLOSE処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' スプレッドシート初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        ' RET starts at -255 and becomes 0 only if every step completes.
        Dim RET As Integer = -255

        Try
            'スプレッドシートの標準設定
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカスセル設定
            Call SpdComm.SetFocusIndicator(spdMain)

            'Spread日本語入力制約回避処理
            ''仮：標準の"Variant"は使用せず独自で定義したInputMapを使用する省略型
            Call SpdComm.ChangeInputmap(spdMain)

            'シート名定義(固定する場合)
            spdMain.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            ' Selection works on rectangular cell ranges, not on whole rows or columns.
            With spdMain.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Range
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            ' Sheet protection applies only where the style is locked; unlocking the corner and
            ' header default styles exempts them from it.
            spdMain_Sheet1.Protect = True
            spdMain_Sheet1.SheetCorner.DefaultStyle.Locked = False
            spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
            spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False

            '文字列列スタイル
            If (SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0) Then GoTo Exit_Sub

            '延長ボタン
            ''延長ボタンタイプ作成
            Dim btnCellType As New FarPoint.Win.Spread.CellType.ButtonCellType()
            btnCellType.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
            btnCellType.Text = "延長"
            btnCellType.TextColor = System.Drawing.Color.White
            btnCellType.UseVisualStyleBackColor = False
            ''延長ボタンセルスタイル作成
            Dim btnExtend As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_BUTTON_EXTEND)
            ''スタイルにセルタイプ設定
            btnExtend.CellType = btnCellType
            btnExtend.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            btnExtend.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            ''作成した延長ボタンスタイルをスプレッドに登録
            spdMain.NamedStyles.Add(btnExtend)

            ' This line is reached only when AddNamedStyle_Text returned 0 without an exception;
            ' the GoTo Exit_Sub skips it and leaves RET at -255.
            RET = 0

Exit_Sub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

        ' The constructor ignores this return value, so a failure shows up only through the
        ' message box above.
        Return RET
    End Function

    ''' <summary>
    ''' 画面表示処理（画面表示時及びデータ更新時に 各データから画面を更新するためのもの）
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        Dim strErrMsg As String = ""
        ' ret stays -255 unless the whole grid fill completes.
        Dim ret As Integer = -255

        Try

            Dim lngYukoCount As Integer = 0
            ' Today's date is formatted as an 8-digit yyyyMMdd string with the invariant culture,
            ' so it can be compared directly with the stored START_YMD and YUKO_LIMIT_YMD strings.
            Dim todaystr As String = MDL_FK27_Amazon.gcnnAmazon.Get_JaoanStandartTime().ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            'スプレッド表示
            Dim dr() As DataRow = m_dsLicense.Tables(0).Select("", "RISID ")
            ' Rows come back sorted by RISID, and the row count follows the number of license
            ' rows; an empty table gives zero grid rows and a valid count of 0.
            spdMain_Sheet1.RowCount = dr.Length

            For i As Integer = 0 To dr.Length - 1

                'スプレッド表示
                With spdMain.ActiveSheet
                    .Cells(i, enmCol.LicenseKey).Text = CStr(dr(i)("LICENSE_KEY"))          'ライセンスキー
                    .Cells(i, enmCol.StartYmd).Text = Com06_DayFmt(CStr(dr(i)("START_YMD")).Trim())      '利用開始日 2018.4.10
                    .Cells(i, enmCol.YukoLimitYmd).Text = Com06_DayFmt(CStr(dr(i)("YUKO_LIMIT_YMD")).Trim()) '有効期限     2018.4.10
                    .Cells(i, enmCol.FkRisID).Text = CStr(dr(i)("RISID"))                   '端末ライセンスID

                    ' For fixed-width digit strings, text order is date order, and both ends are
                    ' inclusive; for example, start 20180401, limit 20190331 and today 20180410
                    ' pass both tests, while today 20190401 fails the second one. The stored
                    ' values must be trimmed 8-digit strings for this to hold.
                    If CStr(dr(i)("START_YMD")).Trim() <= todaystr AndAlso todaystr <= CStr(dr(i)("YUKO_LIMIT_YMD")).Trim() Then
                        lngYukoCount += 1

                        '有効なライセンスの場合、延長ボタンをつけ有効なライセンス数をカウント
                        .Cells(i, enmCol.ExtendBtn).StyleName = C_STYLENAME_BUTTON_EXTEND
                    Else
                        '有効期間外の場合、行背景色を暗くする
                        .Rows(i).BackColor = Color.LightGray
                    End If
                End With
            Next

            '有効なライセンス表示
            Me.lblYukoCount.Text = lngYukoCount.ToString()

            'ライセンス追加ボタン制御
            If lngYukoCount >= 7 Then
                ' Once 7 or more licenses are valid today, adding another is blocked; with 6 or
                ' fewer, the button is enabled.
                btnAdd_License.Enabled = False
            Else
                btnAdd_License.Enabled = True
            End If

            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' ライセンス追加ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAdd_License_Click(sender As Object, e As EventArgs) Handles btnAdd_License.Click
        Dim strErrMsg As String = ""

        Try
            'ライセンスキー情報クリア 2018.4.10
            m_usrKeyAdd.Initialize()
            ' Clearing both structures keeps values from an earlier add or extend from carrying
            ' over into the dialog.
            m_usrKeyExtend.Initialize()

            'ライセンス[02]追加画面表示
            Dim newFrm As LicenseAddExtendForm = New LicenseAddExtendForm(True)
            ' ShowDialog blocks until the add dialog closes; its result is not checked, so the
            ' reload below runs however the dialog was closed.
            newFrm.ShowDialog(Me)

            ' The same reload as Load, except that no empty-terminal check follows, so the grid is
            ' redrawn from whatever was read.
            m_dsTanmatu = New DataSet           '端末情報

            'ふくろう販売　端末情報TBL読込
            If MDL_FK27_Amazon.FK27_Read_C01_TANMATU(m_fkUdlPath, m_dsTanmatu, strErrMsg) < 0 Then
                Exit Sub
            End If

            'ライセンス情報読込
            If ReadLicense(strErrMsg) < 0 Then
                Exit Sub
            End If

            'データ表示
            ShowData()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 延長ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMain.ButtonClicked
        Dim strErrMsg As String = ""

        Try
            '延長ボタンクリック時
            If e.Column = enmCol.ExtendBtn Then
                'ライセンスキー情報クリア 2018.4.10
                m_usrKeyAdd.Initialize()
                ' Only cells in the extend column carry the button style, and ShowData gives it
                ' only to rows valid today.
                m_usrKeyExtend.Initialize()

                '延長する旧情報をセット
                m_usrKeyExtend.LicenseId = spdMain_Sheet1.Cells(e.Row, enmCol.FkRisID).Text.Trim()            'FK端末ID
                ' The old values are copied from the clicked row's cells, so both dates are the
                ' Com06_DayFmt display text rather than the raw START_YMD and YUKO_LIMIT_YMD
                ' column values.
                m_usrKeyExtend.key_old = spdMain_Sheet1.Cells(e.Row, enmCol.LicenseKey).Text.Trim()         'キー旧情報
                m_usrKeyExtend.startYmd_old = spdMain_Sheet1.Cells(e.Row, enmCol.StartYmd).Text.Trim()      '旧開始日 2018.4.10
                m_usrKeyExtend.yukoLimitYmd_old = spdMain_Sheet1.Cells(e.Row, enmCol.YukoLimitYmd).Text.Trim()      '旧有効期限 2018.4.10

                '延長する新情報をセットしライセンス02更新画面表示
                Dim newFrm As LicenseAddExtendForm = New LicenseAddExtendForm(False)
                ' The False argument sets this call apart from the add dialog, which is opened
                ' with True; afterwards the data is read again and the grid is redrawn.
                newFrm.ShowDialog(Me)

                m_dsTanmatu = New DataSet           '端末情報

                'ふくろう販売　端末情報TBL読込
                If MDL_FK27_Amazon.FK27_Read_C01_TANMATU(m_fkUdlPath, m_dsTanmatu, strErrMsg) < 0 Then
                    Exit Sub
                End If

                'ライセンス情報読込
                If ReadLicense(strErrMsg) < 0 Then
                    Exit Sub
                End If

                'データ表示
                ShowData()

            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 画面CLOSE処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        ' Closing the form raises FormClosing, whose handler here does nothing.
        Me.Close()
    End Sub

End Class
