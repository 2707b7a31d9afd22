' Shows a settings dialog with two FarPoint spreads that list on/off options from g_Settei: one
' for display items and one for function items. Each option is a 〇/× mark cell with a label cell
' beside it. Load fills both sheets in order and records each mark cell's position in m_cellPoint,
' display items first, then function items. Clicking a tagged mark cell toggles it. OK (the button
' or F5) reads m_cellPoint in that same order, writes the marks back into g_Settei's value lists
' and closes with DialogResult.OK. Cancel closes without writing anything back.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields


Public Class FRM_D06_011

    Private Const C_GAMEN_NAME As String = "受注入力－伝票設定"

    ''' <summary>
    ''' Column/row (X/Y) of every mark cell, appended in fill order. btnOk_Click reads the first
    ''' Hyoji_ItemName.Count entries as display items and the following ones as function items, so
    ''' the fill order must match.
    ''' </summary>
    Private m_cellPoint As New List(Of Point)


    '----------------------------------------------------------
    'コンストラクタ：初期処理
    '----------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        SetNrmCtlProperty()

    End Sub

    '----------------------------------------------------------
    'フォームが開かれる時
    '----------------------------------------------------------
    Private Sub FRM_D06_011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim blnFormShow As Boolean = False

        Try

            ' A nonzero result means shortcut setup failed and strErrMsg already holds the
            ' message, so the rest of loading is skipped and btnOk stays disabled.
            If SetShortcutsAll(strErrMsg) <> 0 Then
                Exit Try
            End If

            SpdComm.ChangeInputmap(spdHyoji)
            SpdComm.ChangeInputmap(spdKinou)

            ' Display items must be filled before function items because both append to
            ' m_cellPoint and btnOk_Click depends on that order.
            SetSpd_Hyoji()
            SetSpd_Kinou()
            ' The label tells the user whether these settings are kept per staff member (when the
            ' flag equals Ari) or apply company-wide.
            If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                Me.lblUnyoHyojiSettei.Text = "担当者別に設定されます"
            Else
                Me.lblUnyoHyojiSettei.Text = "全社一律に設定されます"
            End If

            blnFormShow = True
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and the handler where the
            ' exception was caught.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Any failed load leaves OK disabled, which also blocks the F5 shortcut, so sheets
            ' that were only partly filled can't be written back.
            If blnFormShow = False Then
                btnOk.Enabled = False
            End If

            If strErrMsg <> "" Then
                ' The form is shown first so the message box appears with the dialog visible
                ' behind it.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_D06_011_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' F5 acts as OK only while the button is enabled; the key is marked handled either
                ' way.
                e.Handled = True
                If btnOk.Enabled Then btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Lays the display items out in column pairs, with the mark cell at intColCnt and its label at
    ''' intColCnt + 1.
    ''' </summary>
    Private Sub SetSpd_Hyoji()
        spdHyoji_Sheet1.DefaultStyle.BackColor = Color.Honeydew
        Dim intMaxRow As Integer = spdHyoji_Sheet1.RowCount
        ' Dropping to zero rows and restoring the designer's row count discards earlier cell
        ' contents but keeps the sheet's height.
        spdHyoji_Sheet1.Rows.Count = 0
        spdHyoji_Sheet1.Rows.Count = intMaxRow
        With g_Settei
            Dim intRowCnt As Integer = 0
            Dim intColCnt As Integer = 0
            Dim intSetColCnt As Integer = 0

            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                ' A new column pair starts when the rows run out, and index 9 always starts one.
                ' With 9 rows, items 0–8 fill column 0 and item 9 goes to column 2, row 0. With 5
                ' rows, items 5–8 fill column 2 and item 9 is forced to column 4.
                If i = 9 OrElse (i <> 9 AndAlso spdHyoji_Sheet1.RowCount <= intRowCnt) Then
                    intColCnt = intColCnt + 2
                    intRowCnt = 0
                End If

                ' Only the mark cell gets a white background and a Tag. The click handler toggles
                ' only tagged cells, so the label cell beside it stays fixed.
                spdHyoji_Sheet1.Cells(intRowCnt, intColCnt).Text = If(.Hyoji_ItemValue(i) = True, "〇", "×")
                spdHyoji_Sheet1.Cells(intRowCnt, intColCnt).BackColor = Color.White
                spdHyoji_Sheet1.Cells(intRowCnt, intColCnt).Tag = .Hyoji_ItemName(i)
                m_cellPoint.Add(New Point(intColCnt, intRowCnt))
                intSetColCnt = intColCnt + 1
                spdHyoji_Sheet1.Cells(intRowCnt, intSetColCnt).Text = Return_CellHyojiText(i)


                intRowCnt = intRowCnt + 1
            Next
        End With
    End Sub

    ''' <summary>
    ''' Maps a display-item index to its fixed label. Any index outside 0–17 yields an empty string,
    ''' so the labels rely on g_Settei keeping this item order.
    ''' </summary>
    Private Function Return_CellHyojiText(ByVal PI_hyojiNmIdx As Integer) As String
        Dim strRtn As String = ""
        Select Case PI_hyojiNmIdx
            Case 0 : strRtn = "地区"
            Case 1 : strRtn = "先方担当者"
            Case 2 : strRtn = "納入先・TEL・FAX"
            Case 3 : strRtn = "納入先住所"
            Case 4 : strRtn = "件名"
            Case 5 : strRtn = "先方注文No"
            Case 6 : strRtn = "摘要"
            Case 7 : strRtn = "メモ"
            Case 8 : strRtn = "ファイル"
            Case 9 : strRtn = "明細納期"
            Case 10 : strRtn = "賞味期限"
            Case 11 : strRtn = "原価"
            Case 12 : strRtn = "(原)単価区分"
            Case 13 : strRtn = "入数/ｹｰｽ"
            Case 14 : strRtn = "重量"
            Case 15 : strRtn = "仕入先"
            Case 16 : strRtn = "備考"
            Case 17 : strRtn = "税区分/ﾏｰｸ"
        End Select
        Return strRtn
    End Function
    Private Sub SetSpd_Kinou()
        spdKinou_Sheet1.DefaultStyle.BackColor = Color.Honeydew
        spdKinou_Sheet1.Rows.Count = 0
        ' Unlike the display sheet, the row count is set to the item count, and every item stays
        ' in columns 0 and 1 with no wrapping.
        spdKinou_Sheet1.Rows.Count = g_Settei.Kinou_ItemName.Count
        With g_Settei
            Dim intRowCnt As Integer = 0
            Dim intColCnt As Integer = 0
            Dim intSetColCnt As Integer = 0
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                spdKinou_Sheet1.Cells(intRowCnt, intColCnt).Text = If(.Kinou_ItemValue(i) = True, "〇", "×")
                spdKinou_Sheet1.Cells(intRowCnt, intColCnt).BackColor = Color.White
                spdKinou_Sheet1.Cells(intRowCnt, intColCnt).Tag = .Kinou_ItemName(i)
                m_cellPoint.Add(New Point(intColCnt, intRowCnt))
                intSetColCnt = intColCnt + 1
                spdKinou_Sheet1.Cells(intRowCnt, intSetColCnt).Text = Return_CellKinouText(i)


                intRowCnt = intRowCnt + 1
            Next

        End With
    End Sub
    ''' <summary>
    ''' Only indexes 0 and 1 have labels; any other index gets an empty string.
    ''' </summary>
    Private Function Return_CellKinouText(ByVal PI_KinouNmIdx As Integer) As String
        Dim strRtn As String = ""
        Select Case PI_KinouNmIdx
            Case 0 : strRtn = "単価計算画面を自動表示する"
            Case 1 : strRtn = "更新時、伝票Noのポップアップ表示する"
        End Select
        Return strRtn
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Dim objReturn As Control = Nothing

        Try
            With g_Settei
                For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                    Dim wkPt As Point = m_cellPoint(i)
                    ' Anything other than 〇, including an empty cell, is saved as False.
                    If spdHyoji_Sheet1.Cells(wkPt.Y, wkPt.X).Text = "〇" Then
                        .Hyoji_ItemValue(i) = True
                    Else
                        .Hyoji_ItemValue(i) = False
                    End If
                Next

                For i As Integer = 0 To g_Settei.Kinou_ItemName.Count - 1
                    ' Function-item points follow all display-item points in m_cellPoint, hence
                    ' the offset. With 18 display items, function item 0 reads m_cellPoint(18).
                    Dim wkPt As Point = m_cellPoint(i + .Hyoji_ItemName.Count)
                    If spdKinou_Sheet1.Cells(wkPt.Y, wkPt.X).Text = "〇" Then
                        .Kinou_ItemValue(i) = True
                    Else
                        .Kinou_ItemValue(i) = False
                    End If
                Next


            End With

            ' DialogResult lets the caller tell a save from Cancel; g_Settei has already been
            ' updated by this point.
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If objReturn IsNot Nothing AndAlso objReturn.Enabled = True Then
                objReturn.Focus()
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves g_Settei untouched, so any toggles made in the sheets are discarded.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '初期設定
    Private Sub SetNrmCtlProperty()

        ' Only grpOld and the panels and group boxes nested inside it are processed.
        InitChildCtrlAllowDrop(grpOld)
    End Sub

    '初期設定（ドラッグ＆ドロップ関連）
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        Dim i As Integer
        ' Panel、GroupBoxコントロールの子コントロールすべてのAllowDropをtrueに設定。
        For i = 0 To PI_Container.Length - 1
            ' Only direct children are looped here; deeper levels are reached by the recursive
            ' call for Panel and GroupBox.
            For Each objChildCtrl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf objChildCtrl Is Ctl_GcColorText
                        With DirectCast(objChildCtrl, Ctl_GcColorText)
                            ' Drop is enabled on the drop-down only when the control has at least
                            ' one side button and the first one is not NotShown. Other control
                            ' types are left unchanged.
                            If .SideButtons.Count > 0 AndAlso
                                .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    Case TypeOf objChildCtrl Is Panel, TypeOf objChildCtrl Is GroupBox
                        If objChildCtrl.HasChildren Then
                            InitChildCtrlAllowDrop(objChildCtrl)
                        End If
                End Select
            Next
        Next
    End Sub


    '--------------------------------------------------------------------------------
    'ショートカットキー設定処理（画面単位）
    '--------------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' Starts at the error code, so it stays -255 unless every step before intRtn = 0 succeeds.
        Dim intRtn As Integer = -255

        '------------------------------------------------------------
        '総括説明
        'イベント情報をコントロールに設定します。

        '【変数説明】
        'PO_ErrMsg      ：メッセージに返すエラーメッセージ
        'intRtn         ：関数戻り値

        '【関数説明】
        '0 ＝ 正常
        '-255 ＝ エラー
        '------------------------------------------------------------

        Dim a_ListAlt As New List(Of String)

        Try
            PO_ErrMsg = ""

            a_ListAlt.Clear()

            ' Called with an empty Alt-key list, so no Alt shortcuts are passed for this screen.
            CtlDef.SetShortcuts(Me, GcShortcut1, a_ListAlt.ToArray, True)


            intRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return intRtn

    End Function


    Private Sub spdHyoji_CellClick(sender As Object, e As CellClickEventArgs) Handles spdHyoji.CellClick
        ' Only cells given a Tag during loading (the mark cells) toggle; label cells and empty
        ' cells ignore clicks.
        If spdHyoji_Sheet1.Cells(e.Row, e.Column).Tag Is Nothing = False Then
            If spdHyoji_Sheet1.Cells(e.Row, e.Column).Text = "〇" Then
                spdHyoji_Sheet1.Cells(e.Row, e.Column).Text = "×"
            Else
                spdHyoji_Sheet1.Cells(e.Row, e.Column).Text = "〇"
            End If

        End If
    End Sub


    Private Sub spdKinou_CellClick(sender As Object, e As CellClickEventArgs) Handles spdKinou.CellClick
        ' Same rule as the display sheet: only tagged mark cells switch between 〇 and ×.
        If spdKinou_Sheet1.Cells(e.Row, e.Column).Tag Is Nothing = False Then
            If spdKinou_Sheet1.Cells(e.Row, e.Column).Text = "〇" Then
                spdKinou_Sheet1.Cells(e.Row, e.Column).Text = "×"
            Else
                spdKinou_Sheet1.Cells(e.Row, e.Column).Text = "〇"
            End If

        End If
    End Sub

End Class
