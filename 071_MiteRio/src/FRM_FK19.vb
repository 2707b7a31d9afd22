' Lets the user pick a warehouse code and an optional product code range, list the products
' returned for it through m_clsHin, check some of them, and insert one warehouse-product record
' per checked item. The search stores the warehouse code in m_SearchedSoukoCd, and registration
' reads that stored code instead of the text box, so editing the box after a search does not
' change where records go. Every handler collects an error text in Msg and shows it from its
' Finally block. Escape, F1 and F5 on the form call cancel, search and register.
Imports FarPoint.Win.Spread.Model
Imports System.Data.SqlClient
Imports MiteRio.CLS_M52_Hin

Public Class FRM_FK19

    '一覧を検索したときの倉庫コード
    Private m_SearchedSoukoCd As String = ""
    ''' <summary>
    ''' One instance, built when the form is created, serves both the search query and the inserts.
    ''' </summary>
    Private m_clsHin As New CLS_M52_Hin(FK01.gcnnMain)  'M52_HIN(倉庫別商品)用CLS

    '*******************************************************************************
    ' 機能      : 倉庫を選択して、そこに未登録の在庫管理が必要な商品を一括登録する
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '*******************************************************************************
    Private Sub FRM_FK19_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Stays empty unless an error occurs; the Finally block shows a message box only when it
        ' holds text.
        Dim Msg As String = ""
        Try
            'ショートカット設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtSoukoCd"}, True)

            ' Each code box is cleared and then checked, so its name display matches the empty
            ' code.
            txtSoukoCd.Text = ""  '倉庫コード
            txtSoukoCd.CdCheck()  'コードチェックによる名称セット
            txtHinCdFr.Text = ""  '商品（FROM）
            txtHinCdFr.CdCheck()  'コードチェックによる名称セット
            txtHinCdTo.Text = ""  '商品（TO）
            txtHinCdTo.CdCheck()  'コードチェックによる名称セット

            'リストビューの初期化
            lstView.Items.Clear()

        Catch ex As Exception
            ' Joins the exception text with the type and name of the method read from frame 0 of a
            ' new stack trace, which is the method building the message; the Exit Sub still runs
            ' the Finally block.
            Msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_FK19_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub FRM_FK19_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Marking the key handled stops it from reaching the focused control; the handlers
                ' called here ignore their sender and e arguments, so Nothing is passed for both.
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)
            Case Keys.Enter
        End Select
    End Sub

    '*************************************************************************************************
    '機能：キャンセルボタン処理
    '引数：なし
    '戻値：なし
    '*************************************************************************************************
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '*******************************************************************************
    ' 機能      : 倉庫コードの表示欄の場所でキーが押されたとき
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '*******************************************************************************
    Private Sub txtSoukoCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSoukoCd.KeyDown
        ' Enter moves focus forward when a code is typed; an empty box opens the lookup list as if
        ' F4 had been pressed.
        If e.KeyCode = Keys.Enter Then
            If txtSoukoCd.Text <> "" Then
                MyBase.SelectNextControl(txtSoukoCd, True, True, True, True)
            Else
                '倉庫コードが空白の場合、倉庫参照一覧を表示
                Call txtSoukoCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '*******************************************************************************
    ' 機能      : 検索ボタンがクリックされたときの処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '*******************************************************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim Msg As String = ""
        Try
            '最初にリストビューの内容を初期化する
            lstView.Items.Clear()
            ' This check happens before the form is disabled, so exiting here leaves nothing to
            ' restore.
            If txtSoukoCd.Text = "" Then
                Msg = "倉庫コードを指定してください"
                Me.ActiveControl = txtSoukoCd
                Exit Sub
            End If
            ' The form stays disabled with a wait cursor during the query; the Finally block
            ' re-enables it and resets the cursor on every exit path, including the early returns
            ' below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim ErrNo As Integer
            Dim strHinCd As New List(Of String)          '商品コード
            Dim strHinRm As New List(Of String)          '商品名（正式名称）
            m_SearchedSoukoCd = txtSoukoCd.Text
            ' Fills strHinCd and strHinRm in parallel, so index i in one list matches index i in
            ' the other; a negative result exits, and any text left in Msg is shown as an error.
            ErrNo = m_clsHin.GetHin_NotSoukoRegist(txtSoukoCd.Text, txtHinCdFr.Text, txtHinCdTo.Text, strHinCd, strHinRm, Msg)
            If ErrNo < 0 Then
                Exit Sub
            End If
            ' A result of 15 is handled as the no-match case and shown as an information message,
            ' not an error.
            If ErrNo = 15 Then
                MessageBox.Show("指定された商品の範囲で、この倉庫に未登録の在庫管理が必要な商品はありません", "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.ActiveControl = txtSoukoCd
                Exit Sub
            End If

            With lstView
                Dim lstItem As ListViewItem
                For cnt As Integer = 0 To strHinCd.Count - 1
                    lstItem = New ListViewItem
                    ' Name holds only the product code, which registration reads back as HIN_CD;
                    ' Text shows the code, a space and the name for display.
                    lstItem.Name = strHinCd(cnt)
                    lstItem.Text = strHinCd(cnt) & " " & strHinRm(cnt)
                    .Items.Add(lstItem)
                Next
            End With
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.ActiveControl = lstView
        Catch ex As Exception
            Msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '*******************************************************************************
    ' 機能      : 倉庫コードが指定されたとき
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '*******************************************************************************
    Private Sub txtSoukoCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtSoukoCd.SansyoSelected
        ' After a pick from the lookup list, focus moves on in the same way as pressing Enter on a
        ' filled box.
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    '*************************************************************************************************
    '機能：全選択ボタン処理
    '引数：なし
    '戻値：なし
    '*************************************************************************************************
    Private Sub btnAllSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnAllSelect.Click
        With lstView
            ' Ticks every listed item; an empty list leaves nothing to change.
            For cnt As Integer = 0 To .Items.Count - 1
                .Items(cnt).Checked = True
            Next
        End With
    End Sub

    '*************************************************************************************************
    '機能：選択解除ボタン処理
    '引数：なし
    '戻値：なし
    '*************************************************************************************************
    Private Sub btnAllKaijo_Click(sender As System.Object, e As System.EventArgs) Handles btnAllKaijo.Click
        With lstView
            For cnt As Integer = 0 To .Items.Count - 1
                .Items(cnt).Checked = False
            Next
        End With
    End Sub

    '*******************************************************************************
    ' 機能      : 登録ボタンがクリックされたとき
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '*******************************************************************************
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Dim Msg As String = ""
        ' A single structure is reused for every insert; Initialize at the top of each pass clears
        ' the values from the previous item.
        Dim SoukoHin As New CLS_M52_Hin.gtypSoukoHin

        Try
            With lstView
                For i As Integer = 0 To .Items.Count - 1
                    ' Only checked items are inserted; with none checked the loop does nothing and
                    ' the form simply closes.
                    If .Items(i).Checked = True Then
                        SoukoHin.Initialize()
                        SoukoHin.SOUKO_CD = m_SearchedSoukoCd
                        SoukoHin.HIN_CD = .Items(i).Name
                        Dim Wk_Check As Boolean = False
                        ' Stops at the first negative result and keeps the form open with Msg;
                        ' this method does not undo inserts made earlier in the loop.
                        If m_clsHin.FncInsertSoukoHin(SoukoHin, Wk_Check, Msg) < 0 Then
                            Exit Sub
                        End If
                    End If
                Next
            End With

            ' Reached only after every checked item has been inserted without error.
            Me.Close()

        Catch ex As Exception
            Msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
