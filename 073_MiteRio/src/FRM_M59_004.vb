' Validates a product code typed into this dialog and enables OK only once it passes two lookups
' through FK02. Pressing Enter in the code box runs both searches, which share one result record,
' FK02.gusrFK02_Hin, and each search overwrites what the previous one left. The outcome decides
' the label text and whether OK is enabled. F5 acts as the OK button, and Escape or Cancel closes
' the dialog without setting an OK result.
Option Strict Off
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Public Class FRM_M59_004


    Private Sub FRM_M59_004_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' OK starts disabled so the dialog cannot be confirmed until a code has passed both
        ' checks.
        lblSetumei.Text = ""
        btnOk.Enabled = False
    End Sub

    Private Sub txtNewHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewHinCd.KeyDown

        Dim msgErr As String = ""

        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    'マスタ存在チェック
                    FK02.FK02_Search_Hin(txtNewHinCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                    ' The search returns nothing directly, so the result is read from the shared
                    ' record, and an empty HIN_CD means no match was found.
                    If FK02.gusrFK02_Hin.HIN_CD = "" Then
                        txtNewHinCd.Text = ""
                        lblSetumei.Text = "この商品コードは商品マスタに登録されていません"
                        btnOk.Enabled = False
                        Exit Sub
                    End If

                    '使われているか検索
                    FK02.FK02_Search_Hin(txtNewHinCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 1, 0, "", 0, 0, 0, 0)

                    ' An empty result from this second search, which differs from the first in one
                    ' numeric argument, is treated as the code already being in use.
                    If FK02.gusrFK02_Hin.HIN_CD = "" Then
                        lblSetumei.Text = "この商品は既に完成品として使用しています"
                        btnOk.Enabled = False
                        Exit Sub
                    End If


                    lblSetumei.Text = ""
                    btnOk.Enabled = True

                    ' Focus moves to OK, so pressing Enter again confirms.
                    Me.ActiveControl = btnOk
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()                'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)            'フレーム（リスト）の最後（一番新しいフレーム）の取得
            ' Frame 0 of a StackTrace built here is this handler itself, so the message names the
            ' handler rather than the method where the error arose.
            msgErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name

        Finally
            ' msgErr is set only in Catch, so the early Exit Sub paths show no box.
            If msgErr <> "" Then
                MessageBox.Show(msgErr, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M59_004_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
            Case Keys.F5
                e.Handled = True
                ' Checking Enabled keeps F5 from confirming a code that has not passed validation.
                If btnOk.Enabled Then
                    btnOk_Click(Nothing, Nothing)
                End If

            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Setting DialogResult before closing lets the code that opened this dialog tell
        ' confirmation apart from Escape or Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
