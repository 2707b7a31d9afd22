' Lets the user pick one registered sales or purchase unit price from a spread, optionally
' multiply it by a rate percentage, round it, and hand it back through the shared FK08.m_FK08Info.
' The constructor runs MyInitialize, which configures the spread and footer and builds the decimal
' format from the currency. It then sets the labels and calls SpdDataSetting to fill the rows and
' replay a cell change on the initial cell. spd1_LeaveCell and txtTkaKakeRate_ModifiedChanged keep
' lblTnk in step with the active row and the rate, using m_nSelTnk, m_nSyosuKeta and m_sTnkFormat.
' OK or F5 reach SelectData, which parses lblTnk back into SelectedTnk and sets IsSelected before
' closing.
Option Explicit On
Option Strict On

''' <summary>
''' 単価計算画面
''' </summary>
Public Class FRM_FK08

#Region "定数"
  Private Const C_GAMEN_NAME = "売上/仕入単価計算"

#End Region

#Region "メンバー定数"
  ''' <summary>
  ''' Built once in MyInitialize from m_nSyosuKeta and used for both the spread cells and lblTnk,
  ''' whose text SelectData later parses back to a Decimal.
  ''' </summary>
  Private m_sTnkFormat As String                                        '表示用単価
  Private m_nSyosuKeta As Integer                                       '単価小数桁数
  ''' <summary>
  ''' Raw Kin of the row last entered in column 0, or zero after moving to any other column; it is
  ''' the base for every rate recalculation.
  ''' </summary>
  Private m_nSelTnk As Decimal = 0                                      '基Ｊ単価（保持）
  Private m_CellBackColor_CanSelect As System.Drawing.Color = Color.White '表示時色（選択可）

#End Region

#Region "初期処理"

  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  Public Sub New()

    ' この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()

    ' InitializeComponent() 呼び出しの後で初期化を追加します。
    Dim sErrMsg As String = ""
    ' MyInitialize reports failure only through sErrMsg, whether by its own return path or by an
    ' exception caught here, so its integer result is not checked.
    Try
      '***********************************
      '初期処理
      '***********************************
      '画面初期処理
      MyInitialize(sErrMsg)

    Catch ex As Exception
      ' Frame 0 of a fresh StackTrace is the method running this line, so the message names this
      ' method and its type.
      Dim objStackTrace As StackTrace = New StackTrace()
      Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
      sErrMsg = ex.Message & vbCrLf & vbCrLf &
                 objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                 objStackFrame.GetMethod().Name

    Finally
      ' Any non-empty message is shown and the result is set to Abort, but construction still
      ' completes.
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Me.DialogResult = Windows.Forms.DialogResult.Abort
      End If
    End Try
  End Sub

  ''' <summary>
  ''' 初期処理
  ''' </summary>
  ''' <param name="PO_ErrMsg"></param>
  ''' <returns></returns>
  Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
    ' The result stays -255 unless every step succeeds; GoTo EndRtn skips the assignment of 0 and
    ' keeps the message the failing helper wrote.
    Dim nResult As Integer = -255
    Try
      '初期処理
      PO_ErrMsg = ""

      spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

      'ドッキング設定
      spd1.Dock = DockStyle.Fill

      Call SpdComm.SetFocusIndicator(spd1)                                'フォーカスインジケーター
      Call SpdComm.ChangeInputmap(spd1)                                   '日本語入力の自動切替

      'スプレッドプロパティ設定
      With spd1_Main
        '列幅の初期長さ,列ヘッダー,行ヘッダーのリサイズ禁止
        .Columns(-1).Resizable = True
        .RowHeader.Columns(-1).Resizable = False
        .Rows.Default.Height = 21
        .Rows(-1).Resizable = False
        .ColumnHeader.Rows(-1).Resizable = False

        'セル選択方法 非表示にした際にエラーとならないかチェック
        .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
        '選択方法
        spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single

        'データの色付けの上書きを禁止
        .AutoGenerateColumns = False
        .DataAutoCellTypes = False
        .DataAutoSizeColumns = False
        .DataSource = Nothing

      End With

      'テキストボックス関連のコントロール　プロパティは使うコントロールのみ行わないと遅くなる
      Call SetNrmCtlProperty()

      'フッター設定
      If SetShortcutsAll(PO_ErrMsg) <> 0 Then
        GoTo EndRtn
      End If

      '単価小数桁と書式設定
      m_nSyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
      ' Currencies other than JPY replace the default display digits with GaiTankaKeta.
      If FK08.m_FK08Info.TukaCd <> "JPY" Then
        '通貨かつ外貨小数桁が設定されている場合は桁数を設定
        m_nSyosuKeta = FK08.m_FK08Info.GaiTankaKeta
      End If
      If m_nSyosuKeta > 0 Then
        ' With 3 digits, for example, New String("0"c, 3) yields "#,##0.000", so 1234.5 displays
        ' as "1,234.500".
        m_sTnkFormat = "#,##0." & New String("0"c, m_nSyosuKeta)
      Else
        m_sTnkFormat = "#,##0"
      End If

      With FK08.m_FK08Info
        'タイトル設定
        If .TnkType = FK08TnkType.Uri Then
          Me.Text = "売上単価計算"
        Else
          Me.Text = "仕入単価計算"
        End If

        '単価区分表示設定
        If .TANKA_FL = "C" Then
          lblTankaFl.Text = "ケース"
        ElseIf .TANKA_FL = "P" Then
          lblTankaFl.Text = "数量"
        Else
          ' Any TANKA_FL other than "C" or "P" falls through to the weight label.
          lblTankaFl.Text = "重量"
        End If

        '取引通貨の設定
        If .TukaCd = "JPY" Then
          '日本語以外なら通貨表示をする（日本語以外の場合のみ通貨コード表示）
          lblTukaCd.Visible = False
          lblTukaCd_Title.Visible = False
        Else
          lblTukaCd.Visible = True
          lblTukaCd_Title.Visible = True
          lblTukaCd.Text = .TukaCd
        End If

        If .TnkType = FK08TnkType.Uri Then
          '売上単価なら「得意先掛率」、仕入単価なら「仕入先掛率」を表示
          lblTkaKakeRate_Title.Text = "得意先掛率"
          If .TokKakeRate = True Then
            lblTkaKakeRate_Title.Text = "得意先別商品掛率"
          End If
        Else
          lblTkaKakeRate_Title.Text = "仕入先掛率"
        End If
        '計算欄の初期設定
        txtTkaKakeRate.Value = CType(.TKA_KAKE_RATE, Decimal)
      End With
      '選択単価表示クリア
      lblTnk.Text = ""

      'スプレッドへの表示設定
      If SpdDataSetting(PO_ErrMsg) <> 0 Then
        GoTo EndRtn
      End If

      nResult = 0

    Catch ex As Exception
      Dim objStackTrace As StackTrace = New StackTrace()
      Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                 objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                 objStackFrame.GetMethod().Name
    End Try
EndRtn:
    Return nResult
  End Function

#End Region

#Region "イベント処理"

  ''' <summary>
  ''' キーイベント
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  Private Sub FRM_FK08_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    'Escapeキーの処理をセットします。
    Select Case e.KeyCode
      Case Keys.Escape
        If btnCancel.Enabled Then
          e.Handled = True
          btnCancel.Focus()
          Me.Close()
        End If
      ' F5 acts like the OK button and only does so while OK is enabled.
      Case Keys.F5
        If btnOk.Enabled Then
          e.Handled = True
          btnOk.Focus()
          Call SelectData()
        End If
    End Select
  End Sub

  Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
    If e.KeyCode = Keys.Enter Then
      'Enterキー押下時
      e.Handled = True
      ' Enter in the spread moves focus to the next control rather than to another cell.
      Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End If
  End Sub
  ' 単価選択行 切換時
  Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
    Dim nTankaWk As Decimal = 0
    ' Only column 0 holds prices. NewRow indexes m_FK08Info.Rows directly, which relies on the
    ' one-to-one row layout that SpdDataSetting builds.
    Select Case e.NewColumn
      Case 0
        '切り替わった行の計算用単価（表示用単価×掛率）による計算
        With FK08.m_FK08Info.Rows(e.NewRow).TrkTnk
          '選択単価取得
          m_nSelTnk = .Kin
          If .IsUseKakeRate Then
            '掛率入力なし・使用の場合（日本語）
            lblTkaKakeRate_Title.Visible = True
            txtTkaKakeRate.Visible = True
            lblTkaKakeRate_Per.Visible = True
            '掛率計算
            nTankaWk = (m_nSelTnk * txtTkaKakeRate.Value.GetValueOrDefault() / 100)
            '四捨五入処理
            nTankaWk = CType(Com07.COM07_RoundDecimal(nTankaWk, m_nSyosuKeta, CType(FK08.m_FK08Info.KNG_HSU_FL, Com07.Com07_RoundKbn), False), Decimal)
          Else
            '掛率入力なし・未使用の場合（日本語）
            lblTkaKakeRate_Title.Visible = False
            txtTkaKakeRate.Visible = False
            lblTkaKakeRate_Per.Visible = False
            nTankaWk = m_nSelTnk
          End If
          ' For sales prices the rate title stays visible even when the rate box is hidden.
          If FK08.m_FK08Info.TnkType = FK08TnkType.Uri Then
            '売上単価なら得意先掛率は常に表示
            lblTkaKakeRate_Title.Visible = True
          End If
          '採用単価設定
          If .CanSelect = True Then
            lblTnk.Text = Format((nTankaWk), m_sTnkFormat)
          Else
            ' A row that cannot be selected leaves the label blank, which fails the numeric check
            ' below and disables OK.
            lblTnk.Text = ""
          End If
        End With
      Case Else
        m_nSelTnk = 0
        lblTkaKakeRate_Title.Visible = False
        txtTkaKakeRate.Visible = False
        lblTkaKakeRate_Per.Visible = False
        lblTnk.Text = ""
    End Select
    'Ｏｋボタン制御
    btnOk.Enabled = IsNumeric(lblTnk.Text)
  End Sub
  '掛率更新時
  Private Sub txtTkaKakeRate_ModifiedChanged(sender As Object, e As EventArgs) Handles txtTkaKakeRate.ModifiedChanged
    Dim nTankaWk As Decimal = 0
    ' The box is hidden when the active row does not use a rate or column 0 is not active, so
    ' edits then leave the label unchanged.
    If txtTkaKakeRate.Visible = True Then
      ' This is the same calculation and rounding as in spd1_LeaveCell, now applied to the edited
      ' rate.
      nTankaWk = (m_nSelTnk * txtTkaKakeRate.Value.GetValueOrDefault() / 100)
      '四捨五入処理
      nTankaWk = CType(Com07.COM07_RoundDecimal(nTankaWk, m_nSyosuKeta, CType(FK08.m_FK08Info.KNG_HSU_FL, Com07.Com07_RoundKbn), False), Decimal)
      '採用単価設定
      lblTnk.Text = Format((nTankaWk), m_sTnkFormat)
      '変更フラグクリア
      txtTkaKakeRate.Modified = False
    End If
  End Sub

  Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
    Call SelectData()
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

#End Region

#Region "スプレッドの処理"


  ''' <summary>
  ''' NrmCtlのプロパティを設定
  ''' </summary>
  Private Sub SetNrmCtlProperty()
    ' The box accepts positive integers of up to three digits in the range 0 to 255, with no
    ' decimals and comma grouping.
    With txtTkaKakeRate
      .orgMinValue = 0
      .orgMaxValue = 255
      .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
      .SetInputFields(3, 0, "")
      .SetDisplayFields(0, ",")
    End With
  End Sub

  ''' <summary>
  ''' ショートカットキー設定
  ''' </summary>
  ''' <param name="PO_ErrMsg"></param>
  ''' <returns></returns>
  Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
    Dim nResult As Integer = -255
    Dim oArr As New List(Of String)
    Try
      PO_ErrMsg = ""

      'フッダー用のショートカットキーを前画面からコピー
      oArr.Clear()
      ' The list is empty, so an empty array is passed for the key names.
      Call CtlDef.SetShortcuts(Me, GcShortcut1, oArr.ToArray(), True)
      nResult = 0

    Catch ex As Exception
      Dim objStackTrace As StackTrace = New StackTrace()
      Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                   objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                   objStackFrame.GetMethod().Name

    End Try
    Return nResult
  End Function

  ''' <summary>
  ''' スプレッドへの表示設定
  ''' </summary>
  ''' <param name="PO_ErrMsg"></param>
  ''' <returns></returns>
  Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
    Dim nResult As Integer = -255
    Try
      PO_ErrMsg = ""
      'スプレッド表示更新開始
      With spd1_Main

        '選択単価行数
        .RowCount = FK08.m_FK08Info.Rows.Length
        '選択単価ヘッダ設定、単価区分による設定
        If FK08.m_FK08Info.ZeiType = FK08.FK08ZeiType.Komi Then
          ' Only the header of column 0 changes with the tax type; the cell values are the same
          ' Kin either way.
          .Columns(0).Label = "登録税込単価"
        Else
          .Columns(0).Label = "登録税抜単価"
        End If

        '単価の表示開始
        For i As Integer = 0 To FK08.m_FK08Info.Rows.Length - 1
          Dim oRow As FK08.gtypFK08RowInfo = FK08.m_FK08Info.Rows(i)
          If oRow.IsVisible = True Then
            .Rows(i).Visible = True
            .Rows(i).Label = oRow.Title
            '数値の書式設定
            With .Cells(i, 0)
              '表示可能セルの場合単価表示、不可場合はブランク
              If oRow.TrkTnk.CanSelect = True Then
                .BackColor = m_CellBackColor_CanSelect
                .Value = Format((oRow.TrkTnk.Kin), m_sTnkFormat)
              Else
                ' Non-selectable rows stay visible but are blank and take the distinct back color.
                .BackColor = SpdComm.spdDeathRowBackColor
                .Value = ""
              End If
            End With
          Else
            ' Hidden rows keep their index so that the alignment with Rows holds.
            .Rows(i).Visible = False

          End If
        Next
        ' InitRowIdx and InitColIdx must be valid indexes for this grid.
        .SetActiveCell(FK08.m_FK08Info.InitRowIdx, FK08.m_FK08Info.InitColIdx)
        '選択行表示
        spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

      End With
      ' The handler is called directly with the initial row and column as the new cell, so the
      ' label, rate box and OK button match the starting cell before any user input.
      Dim leavecell As New FarPoint.Win.Spread.LeaveCellEventArgs(Nothing, 0, 0, FK08.m_FK08Info.InitRowIdx, FK08.m_FK08Info.InitColIdx)
      spd1_LeaveCell(sender:=spd1, e:=leavecell)
      nResult = 0

    Catch ex As Exception
      Dim objStackTrace As StackTrace = New StackTrace()
      Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                   objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                   objStackFrame.GetMethod().Name

    End Try
    Return nResult
  End Function

  ''' <summary>
  ''' 単価情報を返しウィンドウを閉じる
  ''' </summary>
  Private Sub SelectData()
    If IsNumeric(lblTnk.Text) Then
      'フラグを立ててウィンドウを閉じる
      With FK08.m_FK08Info
        ' Parsing the formatted label means SelectedTnk carries the rounded value at the display
        ' precision.
        .SelectedTnk = CType(lblTnk.Text, Decimal)
        .IsSelected = True
        ' Closing by Cancel or Escape leaves IsSelected unchanged, which lets the caller tell a
        ' choice from a dismissal.
        Me.Close()
      End With
    End If
  End Sub

#End Region


End Class
