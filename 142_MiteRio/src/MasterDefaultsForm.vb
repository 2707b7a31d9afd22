''' <summary>
''' Lets the user edit the company's default values for new product entries, kept as key/value rows
''' in C15_UNYO whose keys contain "M52Def". The constructor fills each combo with a fixed item
''' list. The Load handler reads the stored rows and selects the matching items, and it also keeps
''' the stored inventory-valuation and cost-of-sales codes in two fields. The lot radio handler uses
''' those two fields to restrict both costing combos: lot mode forces tag 21, and normal mode hides
''' tag 21 and restores the kept choice. OK rebuilds m_UnyoDefLst from all eight settings, updates
''' each row, inserts any row that is missing, and closes with DialogResult.OK.
''' </summary>
Public Class MasterDefaultsForm
    ''' <summary>
    ''' Rebuilt on each OK click and written to the table in list order. Each entry pairs a C15_UNYO
    ''' key with the text to store.
    ''' </summary>
    Private m_UnyoDefLst As List(Of UnyoSetting)     '運用テーブル登録データ項目
    Private m_Com01 As Com01        '文字列操作クラス

    ''' <summary>
    ''' Set only when Load finds an M52Def_TANA_HOU row, and stays 0 otherwise. When normal mode is
    ''' restored, 21 sends the combo to index 0, and any other code reselects the item with that
    ''' tag.
    ''' </summary>
    Dim m_TanaHou_UnyoVal As Integer     '前回ONの棚卸評価法
    ''' <summary>
    ''' Same role as m_TanaHou_UnyoVal, but for cboGenkaHou and the M52Def_GENKA_HOU row.
    ''' </summary>
    Dim m_GenkaHou_UnyoVal As Integer     '前回ONの売上原価計算法

    ''' <summary>
    ''' btnOk_Click reuses one variable of this structure and calls Initialize before filling each
    ''' entry. Because it is a value type, each Add stores its own copy, so later changes do not
    ''' alter entries already in the list.
    ''' </summary>
    Private Structure UnyoSetting
        Dim UNYO_KEY As String
        Dim UNYO_VAL As String
        Sub Initialize()
            UNYO_KEY = ""
            UNYO_VAL = ""
        End Sub
    End Structure


    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        ' Errors are only collected in strMsg here. Finally shows them and sets DialogResult to
        ' Abort.
        Try
            'GcShortcutの初期化（あらかじめプロパティにてShortcutにて設定したメソッドがここで呼ばれる）
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' エディットの入力制限文字数
            txtSurTaniNm.MaxLength = 4

            '単位
            FK04.FK04_SetCombo_Tani(True, strMsg, cboSurTaniNm)

            ' 新規モードで動作

            '兼価ロットOFF
            radLotFl_Normal.Checked = False
            ' Both the label and the lot panel stay visible. Load checks one of the two radios
            ' only when an M52Def_LOT_FL row exists.
            Label6.Visible = True
            pnlLotFl.Visible = True

            '数量管理区分
            With cboSurKanriKbn
                .Items.Clear()
                ' Load and OK go by SelectedIndex, not by these tags: index 0 is stored as "P" and
                ' index 1 as "K".
                .AddList("P:数量×単価", 0)
                .AddList("K:重量×単価", 2)
                .SelectedIndex = 0
            End With

            '単価区分
            With cboTankaKbn
                .Items.Clear()
                ' SelectedIndex 0, 1 and 2 map to "P", "C" and "K" in both Load and OK.
                .AddList("P:数量×単価", 0)
                .AddList("C:ケース×単価", 1)
                .AddList("K:重量×単価", 2)
                .SelectedIndex = 0
            End With

            '原単価区分
            With cboGTankaKbn
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("K:重量×単価", 1)
                .SelectedIndex = 0
            End With

            '金額端数区分
            With cboKngHsuFl
                ' For this combo and the two costing combos below, the item tag itself is the
                ' stored value. OK writes SelectedItem.Tag, and Load passes the stored text back
                ' to FK04_GetComboSelectIndex.
                .Items.Clear()
                .AddList("切り捨て", 0)
                .AddList("切り上げ", 1)
                .AddList("四捨五入", 2)
                FK04.FK04_GetComboSelectIndex(cboKngHsuFl, 0, True, 0, 0)
            End With

            '棚卸評価法
            With cboTanaHou
                ' Tag 21 is the lot-cost entry that radLotFl_Lot_CheckedChanged shows or hides.
                ' The tag-3 entry exists only here, not in cboGenkaHou.
                .Items.Clear()
                .AddList("標準原価", 0)
                .AddList("最終仕入", 1)
                .AddList("倉庫別移動平均", 12)
                .AddList("月別総平均", 13)
                .AddList("ﾛｯﾄ原価", 21)
                .AddList("在庫単価", 3)
                FK04.FK04_GetComboSelectIndex(cboTanaHou, 0, True, 0, 0)
            End With

            '売上原価計算法
            With cboGenkaHou
                .Items.Clear()
                .AddList("標準原価", 0)
                .AddList("最終仕入", 1)
                .AddList("倉庫別移動平均", 12)
                .AddList("月別総平均", 13)
                .AddList("ﾛｯﾄ原価", 21)
                FK04.FK04_GetComboSelectIndex(cboGenkaHou, 0, True, 0, 0)
            End With

        Catch ex As Exception
            ' Frame 0 is the running method, so the message names this form's type and the method
            ' that failed.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_M42_005_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strMsg As String = ""       'メッセージ
        Dim Ctl_Err As Control = Nothing
        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder  'SQL文
        Dim ds As DataSet = Nothing

        Try
            strSQL.Length = 0
            strSQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            strSQL.AppendLine("FROM C15_UNYO ")
            ' The LIKE pattern matches any key containing M52Def, and the company code has its
            ' quotes doubled. Only the two columns the loop reads are fetched.
            strSQL.AppendLine("WHERE UNYO_KEY LIKE '%M52Def%' AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")

            ds = New DataSet
            ' A nonzero result means failure. Exit Sub still runs Finally, which frees the DataSet
            ' and shows the message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") <> 0 Then
                strMsg = "初期値のデータ取得に失敗しました。" & vbCrLf & _
                         "管理者にお問い合わせください"
                Exit Sub
            End If

            ' Rows may arrive in any order, and unknown keys are ignored. A missing key leaves the
            ' default that the constructor set.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Select Case CStr(ds.Tables(0).Rows(i)("UNYO_KEY"))
                    Case "M52Def_SUR_TANI_NM"
                        cboSurTaniNm.Text = CStr(ds.Tables(0).Rows(i)("UNYO_VAL"))

                    Case "M52Def_SUR_KANRI_KBN"
                        ' Only "K" selects the weight item. Any other text, including an empty
                        ' value, falls back to index 0.
                        If CStr(ds.Tables(0).Rows(i)("UNYO_VAL")) = "K" Then
                            cboSurKanriKbn.SelectedIndex = 1
                        Else
                            cboSurKanriKbn.SelectedIndex = 0
                        End If

                    Case "M52Def_KNG_HSU_FL"
                        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, CStr(ds.Tables(0).Rows(i)("UNYO_VAL")), True, 0, 0)

                    Case "M52Def_TANA_HOU"
                        FK04.FK04_GetComboSelectIndex(cboTanaHou, CStr(ds.Tables(0).Rows(i)("UNYO_VAL")), True, 0, 0)
                        ' CInt throws on text that is not numeric. Catch then reports it, and rows
                        ' after this one are not applied.
                        m_TanaHou_UnyoVal = CInt(ds.Tables(0).Rows(i)("UNYO_VAL"))

                    Case "M52Def_GENKA_HOU"
                        FK04.FK04_GetComboSelectIndex(cboGenkaHou, CStr(ds.Tables(0).Rows(i)("UNYO_VAL")), True, 0, 0)
                        m_GenkaHou_UnyoVal = CInt(ds.Tables(0).Rows(i)("UNYO_VAL"))

                    Case "M52Def_TANKA_KBN"
                        If CStr(ds.Tables(0).Rows(i)("UNYO_VAL")) = "K" Then
                            cboTankaKbn.SelectedIndex = 2
                        ElseIf CStr(ds.Tables(0).Rows(i)("UNYO_VAL")) = "C" Then
                            cboTankaKbn.SelectedIndex = 1
                        Else
                            cboTankaKbn.SelectedIndex = 0
                        End If

                    Case "M52Def_G_TANKA_KBN"
                        If CStr(ds.Tables(0).Rows(i)("UNYO_VAL")) = "K" Then
                            cboGTankaKbn.SelectedIndex = 1
                        Else
                            cboGTankaKbn.SelectedIndex = 0
                        End If

                    Case "M52Def_LOT_FL"
                        ' A stored "1" selects lot mode, and anything else selects normal mode.
                        If CInt(ds.Tables(0).Rows(i)("UNYO_VAL")) = 1 Then
                            radLotFl_Lot.Checked = True
                        Else
                            radLotFl_Normal.Checked = True
                        End If
                        ' The handler is called directly because setting Checked raises
                        ' CheckedChanged only when the value actually changes. Without this call
                        ' the combos could stay unrestricted.
                        radLotFl_Lot_CheckedChanged(Nothing, Nothing)
                End Select
            Next

            ' The window is fixed in size and kept on top once the values are loaded.
            Me.TopMost = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try

            If Ctl_Err IsNot Nothing AndAlso Ctl_Err.Enabled Then Ctl_Err.Focus()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""       'メッセージ
        Dim Ctl_Err As Control = Nothing
        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder  'SQL文
        Dim typ As Com01Def.Com01Err
        Dim upCnt As Integer
        Dim typHachu As FK01.gtypUnyoInfo

        Dim udef As UnyoSetting
        udef = New UnyoSetting

        Try

            ' A fresh list on each click, so pressing OK again after a failed save does not add
            ' duplicate entries.
            m_UnyoDefLst = New List(Of UnyoSetting)

            udef.Initialize()
            udef.UNYO_VAL = cboSurTaniNm.Text
            udef.UNYO_KEY = "M52Def_SUR_TANI_NM"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            If cboSurKanriKbn.SelectedIndex = 0 Then
                udef.UNYO_VAL = "P"
            Else
                udef.UNYO_VAL = "K"
            End If
            udef.UNYO_KEY = "M52Def_SUR_KANRI_KBN"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            If cboTankaKbn.SelectedIndex = 0 Then
                udef.UNYO_VAL = "P"
            ElseIf cboTankaKbn.SelectedIndex = 1 Then
                udef.UNYO_VAL = "C"
            Else
                udef.UNYO_VAL = "K"
            End If
            udef.UNYO_KEY = "M52Def_TANKA_KBN"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            If cboGTankaKbn.SelectedIndex = 0 Then
                udef.UNYO_VAL = "P"
            Else
                udef.UNYO_VAL = "K"
            End If
            udef.UNYO_KEY = "M52Def_G_TANKA_KBN"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            ' These three settings store the selected item's tag, for example "12" for 倉庫別移動平均 and
            ' "21" for ﾛｯﾄ原価.
            udef.UNYO_VAL = CStr(cboKngHsuFl.SelectedItem.Tag)
            udef.UNYO_KEY = "M52Def_KNG_HSU_FL"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            udef.UNYO_VAL = CStr(cboTanaHou.SelectedItem.Tag)
            udef.UNYO_KEY = "M52Def_TANA_HOU"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            udef.UNYO_VAL = CStr(cboGenkaHou.SelectedItem.Tag)
            udef.UNYO_KEY = "M52Def_GENKA_HOU"
            m_UnyoDefLst.Add(udef)

            udef.Initialize()
            If radLotFl_Lot.Checked Then
                ' "1" and "0" match the CInt(...) = 1 test in Load.
                udef.UNYO_VAL = CStr(1)
            Else
                udef.UNYO_VAL = CStr(0)
            End If
            udef.UNYO_KEY = "M52Def_LOT_FL"
            m_UnyoDefLst.Add(udef)

            ' One UPDATE is run per key. The first failure stops the loop and leaves the form open
            ' with the message.
            For i As Integer = 0 To m_UnyoDefLst.Count - 1
                strSQL.Length = 0
                ' The N prefix keeps Unicode unit names intact, and single quotes in the value are
                ' doubled.
                strSQL.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = N'" & Replace(m_UnyoDefLst(i).UNYO_VAL, "'", "''") & "' ")
                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine("UNYO_KEY = '" & m_UnyoDefLst(i).UNYO_KEY & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

                typ = gcnnMain.RunSql(strSQL.ToString, upCnt)
                ' A lock error gets its own message. Any other nonzero result gets the general
                ' update-failure message.
                If typ = Com01Def.Com01Err.LockErr Then
                    strMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    Exit Sub
                ElseIf typ <> 0 Then
                    strMsg = "運用設定の更新に失敗しました"
                    Exit Sub
                End If

                ' Zero affected rows means the key does not exist yet for this company, so it is
                ' written through FK01_WriteUnyoInfo with the key and value. A negative result
                ' ends the save, and Finally shows whatever strMsg then holds.
                If upCnt = 0 Then
                    typHachu = New FK01.gtypUnyoInfo
                    typHachu.SetItem("", "", m_UnyoDefLst(i).UNYO_KEY, "", m_UnyoDefLst(i).UNYO_VAL, 0, 0, "", "", "")
                    If FK01.FK01_WriteUnyoInfo(typHachu, strMsg) < 0 Then
                        Exit Sub
                    End If
                End If
            Next
            ' Reached only after every key has been updated or written.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If Ctl_Err IsNot Nothing AndAlso Ctl_Err.Enabled Then Ctl_Err.Focus()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FRM_M42_005_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Return
        If Me.Enabled = False Then Return
    End Sub

    '売上原価計算法と棚卸評価方法は、兼価ロットで単価制御
    Private Sub radLotFl_Lot_CheckedChanged(sender As Object, e As EventArgs) Handles radLotFl_Normal.CheckedChanged, radLotFl_Lot.CheckedChanged

        ' Normal mode. Tag 21 is hidden and the other items are shown. For example, a kept code of
        ' 21 selects index 0 (標準原価), and a kept code of 12 selects index 2. When the kept code is
        ' not 21, the selection follows only an item whose tag equals it.
        If radLotFl_Normal.Checked Then
            '通常＞ロット
            With cboTanaHou
                For i As Integer = 0 To .Items.Count - 1
                    If CInt(.Items(i).Tag) = 21 Then
                        .Items(i).Visible = False
                    Else
                        .Items(i).Visible = True
                        If m_TanaHou_UnyoVal = 21 Then
                            .SelectedIndex = 0
                        ElseIf CInt(.Items(i).Tag) = m_TanaHou_UnyoVal Then
                            .SelectedIndex = i
                        End If
                    End If
                Next
            End With

            With cboGenkaHou
                For i As Integer = 0 To .Items.Count - 1
                    If CInt(.Items(i).Tag) = 21 Then
                        .Items(i).Visible = False
                    Else
                        .Items(i).Visible = True
                        If m_GenkaHou_UnyoVal = 21 Then
                            .SelectedIndex = 0
                        ElseIf CInt(.Items(i).Tag) = m_GenkaHou_UnyoVal Then
                            .SelectedIndex = i
                        End If
                    End If
                Next
            End With

            cboTanaHou.Enabled = True
            cboGenkaHou.Enabled = True


        Else
            ' Lot mode selects the tag-21 item, hides every other item and disables the combo. OK
            ' therefore always saves "21" for both costing settings.
            With cboTanaHou
                For i As Integer = 0 To .Items.Count - 1
                    If CInt(.Items(i).Tag) = 21 Then
                        .SelectedIndex = i
                        .Items(i).Visible = True
                    Else
                        .Items(i).Visible = False
                    End If
                Next
            End With

            With cboGenkaHou
                For i As Integer = 0 To .Items.Count - 1
                    If CInt(.Items(i).Tag) = 21 Then
                        .SelectedIndex = i
                        .Items(i).Visible = True
                    Else
                        .Items(i).Visible = False
                    End If
                Next
            End With
            cboTanaHou.Enabled = False
            cboGenkaHou.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The trimmed text is copied into txtSurTaniNm and written back into the combo, so OK saves
    ''' the unit name without surrounding spaces.
    ''' </summary>
    Private Sub cboSurTaniNm_Validated(sender As Object, e As EventArgs) Handles cboSurTaniNm.Validated
        Dim cbo As Ctl_GcColorCombo

        cbo = CType(sender, Ctl_GcColorCombo)
        txtSurTaniNm.Text = Trim(cbo.Text)
        cbo.Text = txtSurTaniNm.Text
    End Sub

    Private Sub cboSurTaniNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboSurTaniNm.KeyPress
        Dim cbo As Ctl_GcColorCombo

        cbo = CType(sender, Ctl_GcColorCombo)

        ' A full-width space is swallowed and opens or closes the list instead of being typed.
        If e.KeyChar = "　" Then
            e.Handled = True
            cbo = CType(sender, Ctl_GcColorCombo)
            cbo.DroppedDown = Not cbo.DroppedDown
        End If
    End Sub

End Class
