' Builds the customer master grid on spdMaster and controls which of its cells can be edited.
' SetSpdDefine fixes the layout once: 124 columns and no rows, header labels and widths, headers
' spanned over code/name column pairs, and column visibility driven by option flags. It then
' records the fixed column indexes in m_chgCol through m_trkCol. SetSpdCellLock is later run over
' a block of rows and uses column 120, the registration timestamp, to tell an unsaved row (empty)
' from a stored one, combining that with the m_kengen permission flags. Both return 0 on success
' and -255 on failure; SetSpdDefine shows its own message box, while SetSpdCellLock only hands the
' text back through PO_ErrMsg.
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    '****************************************************
    'SpreadシートのDefinitionを行う
    '戻り値      : 0の場合は成功、-255の場合は失敗(Messegeは表示して返る)
    '****************************************************
    Private Function SetSpdDefine() As Integer

        ' Passed to every named-style call below and reused for the exception text, so whatever it
        ' holds when the function ends decides whether the Finally block shows a warning box.
        Dim l_sCELLNAMEs As String = ""      'CellName退避

        ' Preset to failure so that every Exit Function taken after a failed style call returns
        ' -255; only the last statement of the Try sets it to 0.
        SetSpdDefine = -255
        Try

            '*****入力マップ及び見出しカラー設定及び罫線表示設定*****
            With spdMaster
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                SpdComm.SetFocusIndicator(spdMaster)                                '選択セル囲み
                SpdComm.ChangeInputmap(spdMaster)                                   '入力時スクロール設定
                ' With no block selection and the Single/Cell selection policy set below, the user
                ' can only ever have one cell selected at a time.
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            End With '***Spread設定***

            With spdMaster.ActiveSheet
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                With .Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With
                ' Normal mode allows in-place editing; whether a particular cell accepts input is
                ' decided per row later by SetSpdCellLock.
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            End With
            '**************************************************

            '***新名称Cellスタイルを設定***
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, l_sCELLNAMEs, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' The named styles are registered before any columns exist. A non-zero result from any
            ' of them leaves through Exit Function, so the function returns -255 and the Finally
            ' block still runs.
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, l_sCELLNAMEs, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, l_sCELLNAMEs, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            '拡張改修
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, l_sCELLNAMEs, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Function


            '************Start Sheet1*************
            With spdMaster.ActiveSheet

                '行列数設定
                .ColumnCount = 124
                ' Rows start at zero and are added elsewhere; every column index used here and in
                ' SetSpdCellLock assumes this 124-column layout, 0 to 123.
                .RowCount = 0

                '列設定
                .Columns(0).Visible = False

                'コード
                .Columns(2).Label = "ｺｰﾄﾞ"
                ' Column 1, recorded below as m_delCol, gets no label or width here. Column 2 is
                ' the code, which SetSpdCellLock makes read-only once a row has been registered.
                .Columns(2).Width = 110
                '名称１
                .Columns(3).Label = "名称１"
                .Columns(3).Width = 290
                '名称２
                .Columns(4).Label = "名称２"
                .Columns(4).Width = 290
                '敬称
                .Columns(5).Label = "敬称"
                .Columns(5).Width = 60
                '略名
                .Columns(6).Label = "略名"
                .Columns(6).Width = 150
                'カナ
                .Columns(7).Label = "カナ"
                .Columns(7).Width = 180

                '拡張改修
                .Columns(8).Visible = False
                '国内海外
                .Columns(9).Label = "国内/海外"
                .Columns(9).Width = 80
                '通貨
                .Columns(10).Label = "通貨"
                .Columns(10).Width = 70
                ' Column 11 is always hidden, while columns 9 and 10 are hidden only through the
                ' flag check that follows.
                .Columns(11).Visible = False

                ' When FK01.gunyGAIKOKU_RIYO is 0, columns 9, 10, 15 and 16 are hidden here and
                ' column 91 further down. Their labels and widths are still set, so the flag only
                ' changes visibility.
                If FK01.gunyGAIKOKU_RIYO = 0 Then
                    .Columns(9).Visible = False
                    .Columns(10).Visible = False
                    .Columns(15).Visible = False
                    .Columns(16).Visible = False
                End If

                '郵便番号
                .Columns(12).Label = "郵便番号"
                .Columns(12).Width = 70
                '住所
                .Columns(13).Label = "住所１"
                .Columns(13).Width = 290
                .Columns(14).Label = "住所２"
                .Columns(14).Width = 290
                .Columns(15).Label = "住所３"
                .Columns(15).Width = 290
                .Columns(16).Label = "住所４"
                .Columns(16).Width = 290
                '電話番号
                .Columns(17).Label = "電話番号"
                .Columns(17).Width = 170
                ' FAX
                .Columns(18).Label = "FAX"
                .Columns(18).Width = 170
                ' mail
                .Columns(19).Label = "メール"
                .Columns(19).Width = 200
                ' URL
                .Columns(20).Label = "URL"
                .Columns(20).Width = 200
                '備考１～３
                .Columns(21).Label = "備考"
                .Columns(21).Width = 290
                .Columns(22).Label = "備考2"
                .Columns(22).Width = 290
                .Columns(23).Label = "備考3"
                .Columns(23).Width = 290

                '拡張改修
                '得意先区分
                .ColumnHeader.Cells(0, 92).ColumnSpan = 5
                ' Spanning the header cell of column 92 over five columns puts one heading over 92
                ' to 96; at 25 each, the group is 125 wide.
                .Columns(92).Label = "得意先区分1～5"
                .Columns(92).Width = 25
                .Columns(93).Width = 25
                .Columns(94).Width = 25
                .Columns(95).Width = 25
                .Columns(96).Width = 25
                '事業所
                .Columns(26).Visible = False
                .Columns(27).Label = "事業所"
                .Columns(27).Width = 100

                ' 得意先分類
                .ColumnHeader.Cells(0, 97).ColumnSpan = 2
                ' Each category uses a 60-wide code column and a 150-wide name column under one
                ' spanned heading, for example 97 and 98. SetSpdCellLock locks the name halves
                ' (98, 100, 102, 104, 106), so only the codes can be typed.
                .Columns(97).Label = "得意先分類１"
                .Columns(97).Width = 60
                .Columns(98).Width = 150
                .ColumnHeader.Cells(0, 99).ColumnSpan = 2
                .Columns(99).Label = "得意先分類２"
                .Columns(99).Width = 60
                .Columns(100).Width = 150
                .ColumnHeader.Cells(0, 101).ColumnSpan = 2
                .Columns(101).Label = "得意先分類３"
                .Columns(101).Width = 60
                .Columns(102).Width = 150
                .ColumnHeader.Cells(0, 103).ColumnSpan = 2
                .Columns(103).Label = "得意先分類４"
                .Columns(103).Width = 60
                .Columns(104).Width = 150
                .ColumnHeader.Cells(0, 105).ColumnSpan = 2
                .Columns(105).Label = "得意先分類５"
                .Columns(105).Width = 60
                .Columns(106).Width = 150

                '拡張改修
                '担当者
                .ColumnHeader.Cells(0, 24).ColumnSpan = 2
                ' Same pairing for sales staff: 24 holds the code and 25 the name, which
                ' SetSpdCellLock makes non-editable.
                .Columns(24).Label = "営業担当"
                .Columns(24).Width = 60
                .Columns(25).Width = 100

                '拡張改修
                '得意先種別
                .Columns(57).Visible = False
                .Columns(58).Label = "得意先種別"
                .Columns(58).Width = 95

                ' 地区分類
                .ColumnHeader.Cells(0, 107).ColumnSpan = 2
                ' Area pair 107/108; SetSpdCellLock locks column 108.
                .Columns(107).Label = "地区"
                .Columns(107).Width = 60
                .Columns(108).Width = 100

                '請求先を使用
                .Columns(28).Visible = False
                ' Column 28 is hidden and column 29 carries the visible label.
                .Columns(29).Label = "請求先として使用"
                .Columns(29).Width = 100
                ' 請求先
                .Columns(30).Label = "請求先"
                .Columns(30).Width = 125
                '入金グループ
                .Columns(31).Label = "入金ｸﾞﾙｰﾌﾟ"
                .Columns(31).Width = 110
                ' 締処理区分
                .Columns(33).Label = "締切形式"
                .Columns(33).Width = 300
                ' 締日
                .Columns(32).Visible = False
                .Columns(34).Visible = False
                .Columns(35).Visible = False
                .Columns(36).Visible = False
                .Columns(37).Visible = False
                .Columns(38).Visible = False
                .Columns(39).Visible = False
                .Columns(40).Visible = False
                .Columns(41).Visible = False
                .Columns(42).Visible = False
                .Columns(43).Visible = False
                .Columns(44).Visible = False
                .Columns(45).Visible = False
                .Columns(46).Visible = False
                .Columns(47).Visible = False
                .Columns(48).Visible = False
                .Columns(49).Visible = False
                .Columns(50).Visible = False

                '拡張改修
                '与信常備終了日
                .Columns(51).Label = "与信常備終了日"
                .Columns(51).Width = 110
                '与信常備限度額
                .Columns(52).Label = "与信常備限度額"
                .Columns(52).Width = 110
                '与信臨時終了日
                .Columns(53).Label = "与信臨時終了日"
                .Columns(53).Width = 120
                '与信臨時限度額
                .Columns(54).Label = "与信臨時限度額"
                .Columns(54).Width = 110

                ' From here, each hidden column (78, 80, 82, 84, 88, 90 and also 55) directly
                ' precedes a labelled column.
                .Columns(78).Visible = False
                '税処理区分
                .Columns(79).Label = "税処理区分"
                .Columns(79).Width = 110
                .Columns(80).Visible = False
                '税端数区分
                .Columns(81).Label = "税端数区分"
                .Columns(81).Width = 90
                .Columns(82).Visible = False
                '金額端数区分
                .Columns(83).Label = "金額端数区分"
                .Columns(83).Width = 95
                .Columns(84).Visible = False
                '単価種類
                .Columns(85).Label = "単価種類"
                .Columns(85).Width = 120
                '単価掛率
                .Columns(86).Label = "単価掛率"
                .Columns(86).Width = 70
                '先方担当者
                .Columns(87).Label = "先方担当者"
                .Columns(87).Width = 100
                .Columns(88).Visible = False
                '納品書種類
                .Columns(89).Label = "納品書種類"
                .Columns(89).Width = 135
                .Columns(55).Visible = False
                '請求書種類
                .Columns(56).Label = "請求書種類"
                .Columns(56).Width = 85
                .Columns(90).Visible = False
                '海外文書(受注)
                .Columns(91).Label = "海外文書(受注)"
                .Columns(91).Width = 135

                ' Column 91 follows the same FK01.gunyGAIKOKU_RIYO check as columns 9, 10, 15 and
                ' 16 above.
                If FK01.gunyGAIKOKU_RIYO = 0 Then
                    .Columns(91).Visible = False
                End If

                '拡張改修
                '運送会社
                .ColumnHeader.Cells(0, 109).ColumnSpan = 2
                ' m_canUseUnsou and m_canUseSoufu are read only at this point, so they must
                ' already be set when SetSpdDefine runs. Each flag hides or keeps both the code
                ' column and the name column of its pair.
                .Columns(109).Label = "運送会社"
                .Columns(109).Width = 125
                .Columns(110).Width = 160
                If Not m_canUseUnsou Then
                    .Columns(109).Visible = False
                    .Columns(110).Visible = False
                End If
                '送付元
                .ColumnHeader.Cells(0, 111).ColumnSpan = 2
                .Columns(111).Label = "送付元"
                .Columns(111).Width = 125
                .Columns(112).Width = 160
                If Not m_canUseSoufu Then
                    .Columns(111).Visible = False
                    .Columns(112).Visible = False
                End If

                '金融機関使用区分
                .Columns(59).Visible = False
                ' Column 60's label is two lines joined with vbCrLf; bottom alignment places that
                ' text at the foot of the header cell.
                .ColumnHeader.Cells(0, 60).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
                '手数料負担区分
                .Columns(60).Label = "手数料" & vbCrLf & "負担区分"
                .Columns(60).Width = 85
                '手形サイト
                .Columns(61).Label = "手形ｻｲﾄ"
                .Columns(61).Width = 60
                ' Account pair 62/63 and offset-supplier pair 64/65 follow the code/name pattern;
                ' SetSpdCellLock locks the name columns 63 and 65.
                .ColumnHeader.Cells(0, 62).ColumnSpan = 2
                '取引口座
                .Columns(62).Label = "取引口座"
                .Columns(62).Width = 80
                .Columns(63).Width = 220
                .ColumnHeader.Cells(0, 64).ColumnSpan = 2
                '相殺仕入先
                .Columns(64).Label = "相殺仕入先"
                .Columns(64).Width = 110
                .Columns(65).Width = 140
                '振込依頼人名
                .Columns(66).Label = "振込依頼人名"
                .Columns(66).Width = 200
                'FB振替依頼
                .Columns(67).Label = "FB" & vbCrLf & "振替依頼"
                .Columns(67).Width = 70
                .Columns(68).Visible = False
                '引落口座指定
                .Columns(69).Label = "引落口座指定"
                .Columns(69).Width = 140
                '引落銀行コード
                .Columns(70).Label = "引落銀行" & vbCrLf & "ｺｰﾄﾞ"
                .Columns(70).Width = 70
                '引落銀行名
                .Columns(71).Label = "引落銀行名"
                .Columns(71).Width = 120
                '引落支店ｺｰﾄﾞ
                .Columns(72).Label = "引落支店" & vbCrLf & "ｺｰﾄﾞ"
                .Columns(72).Width = 70
                '引落支店名
                .Columns(73).Label = "引落支店名"
                .Columns(73).Width = 120
                .Columns(74).Visible = False
                '引落口座種別
                .Columns(75).Label = "引落口座" & vbCrLf & "種別"
                .Columns(75).Width = 70
                '引落口座番号
                .Columns(76).Label = "引落口座" & vbCrLf & "番号"
                .Columns(76).Width = 70
                '引落口座名義
                .Columns(77).Label = "引落口座名義"
                .Columns(77).Width = 180


                ' When FK01.gunyFB_HIKI_NYUKIN_OPTION is 0, columns 66, 67, 69 to 73 and 75 to 77
                ' are hidden. Columns 68 and 74 are hidden above whatever the flag is.
                If FK01.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                    .Columns(66).Visible = False
                    .Columns(67).Visible = False
                    .Columns(69).Visible = False
                    .Columns(70).Visible = False
                    .Columns(71).Visible = False
                    .Columns(72).Visible = False
                    .Columns(73).Visible = False
                    .Columns(75).Visible = False
                    .Columns(76).Visible = False
                    .Columns(77).Visible = False
                End If

                '弥生補助
                .Columns(113).Label = "弥生補助"
                .Columns(113).Width = 200
                ' Visibility is assigned straight from the boolean. Unlike the If blocks above, a
                ' True flag therefore also makes the column visible.
                .Columns(113).Visible = m_canUseYayoi
                '奉行取引先
                .Columns(114).Label = "奉行取引先"
                .Columns(114).Width = 130
                .Columns(114).Visible = m_canUseBugyo_i
                '大蔵大臣補助
                .Columns(115).Label = "大蔵大臣補助"
                .Columns(115).Width = 100
                .Columns(115).Visible = m_canUseDaijin
                ' Column 116 is always hidden.
                .Columns(116).Visible = False
                '使用区分
                .Columns(117).Label = "使用区分"
                .Columns(117).Width = 100
                '最終請求締め日
                .Columns(118).Label = "最終請求締切日"
                ' Columns 118 through 123 are locked as one range in SetSpdCellLock, so the user
                ' can read them but not type into them.
                .Columns(118).Width = 200
                '最終請求確定日
                .Columns(119).Label = "最終請求確定日"
                .Columns(119).Width = 200

                '登録日時
                .Columns(120).Label = "登録日時"
                ' An empty registration timestamp is how SetSpdCellLock recognises a row that has
                ' not been saved yet; m_trkCol below also points to this column.
                .Columns(120).Width = 140
                '更新日時
                .Columns(121).Label = "更新日時"
                .Columns(121).Width = 140
                '入力担当者
                .Columns(122).Label = "入力担当者"
                .Columns(122).Width = 95
                '更新回数
                .Columns(123).Label = "更新回数"
                .Columns(123).Width = 70

            End With  '***Sheet1

            '------------------------------
            '非表示固定列インデックス設定
            '------------------------------
            m_chgCol = 0
            m_delCol = 1
            m_cdCol = 2
            m_nmCol = 3
            m_rmCol = 6
            m_trkCol = 120


            ' Reached only if every style call returned 0 and no exception was thrown.
            SetSpdDefine = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message shows the exception text followed by the
            ' class name and SetSpdDefine.
            With New StackTrace().GetFrame(0)
                l_sCELLNAMEs = ex.Message & _
                    vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & _
                    vbCrLf & .GetMethod().Name
            End With
        Finally
            ' The box appears both after an exception and after any early exit that left text in
            ' l_sCELLNAMEs. The caller still only sees the -255 return code.
            If l_sCELLNAMEs <> "" Then
                MessageBox.Show(l_sCELLNAMEs, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '****************************************************
    'Spread行のロック設定（スキップセルの設定も行う）
    'Skip設定（明細でのID列を飛ばす）
    '戻り値      : 0の場合は成功、-255の場合は失敗
    '****************************************************
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' I_Column holds the single column for each lock call below; I_Column2 is used only as the
        ' end of the 118 to 123 range.
        Dim I_Column As Integer
        Dim I_Column2 As Integer

        '初期値設定
        SetSpdCellLock = -255

        Try
            ' Cleared at the start so that on success the caller never sees text left over from an
            ' earlier call.
            PO_ErrMsg = ""

            '削除権限
            If (m_kengenDel = True) Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 120).Text = "" Then      '削除権限あり（入力可）
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                End With
                ' Locked is set directly as well as through the state helper, matching the
                ' editable state just given to column 1.
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else                                                                '削除権限なし（入力不可）
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                End With
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If


            '権限によって編集可（1）/不可（0）を設定
            If (m_kengenAdd And (spdMaster.ActiveSheet.Cells(PI_FirstRow, 120).Text = "")) Or (m_kengenEdt And (spdMaster.ActiveSheet.Cells(PI_FirstRow, 120).Text <> "")) Then      '追加権限あり（入力可）
                'ユーザー入力可
                With spdMaster
                    ' The enclosing If requires add rights for an unsaved row and edit rights for
                    ' a stored one. For example, with m_kengenAdd True and m_kengenEdt False, new
                    ' rows are editable but stored rows fall to the read-only branch. Columns 2 to
                    ' the last are first made editable as a block, and the calls below override
                    ' single columns, so this broad call must come first.
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    'コード
                    If spdMaster.ActiveSheet.Cells(PI_FirstRow, 120).Text <> "" Then
                        ' On a stored row the code column becomes read-only, so a registered code
                        ' cannot be retyped; on new rows the code stays editable.
                        SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With

                ' 営業担当者
                I_Column = 25
                With spdMaster
                    ' From here on, the name halves of the code/name pairs laid out in
                    ' SetSpdDefine are made non-editable and are skipped when moving between
                    ' cells.
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' 得意先分類１
                I_Column = 98
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With
                ' 得意先分類２
                I_Column = 100
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With
                ' 得意先分類３
                I_Column = 102
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With
                ' 得意先分類４
                I_Column = 104
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With
                ' 得意先分類５
                I_Column = 106
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' 地区分類
                I_Column = 108
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' 運送会社
                I_Column = 110
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' 送付元
                I_Column = 112
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' 取引口座
                I_Column = 63
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With
                '相殺仕入先
                I_Column = 65
                With spdMaster
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' 最終請求締切日～更新回数
                I_Column = 118
                I_Column2 = 123
                With spdMaster
                    ' The final closing and confirmation dates, the two timestamps, the operator
                    ' and the update count (118 to 123) are all locked together as one range.
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, I_Column, PI_LastRow, I_Column2, SpdComm.genmCellState.UnEditable_Skip)
                End With

                ' Per-line rules run last so they can override anything above. A negative result
                ' exits with the -255 preset, leaving PO_ErrMsg as that call left it.
                If SetSpdCellLock_ByLine(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Function
            Else                                                                '追加権限なし（入力不可）
                ' Without the needed add or edit rights, every column from 2 onward becomes
                ' read-only and skipped.
                With spdMaster
                    ' This range starts at column 2, so the delete check column keeps the state
                    ' and the Locked flag given to it above.
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End With


            End If                                                                  'If 権限

            ' Set only when every step succeeded; both the early exit and the exception path leave
            ' -255.
            SetSpdCellLock = 0

        Catch ex As Exception
            ' Unlike SetSpdDefine, no message box is shown here; the caller has to display
            ' PO_ErrMsg itself.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & _
                    vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & _
                    vbCrLf & .GetMethod().Name
            End With
        End Try

    End Function


End Class
