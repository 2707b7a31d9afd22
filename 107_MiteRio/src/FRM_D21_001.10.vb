' Five private helpers of the FRM_D21_001 form adjust its entry screen: they apply per-user skip
' settings read from the C11_KOUMOKU table, hide empty header panels, filter the slip-type combo
' list, switch overseas-only controls and IME modes, set up the spread grid, and enable row menu
' items. The header-sizing and spread helpers share m_SpdInfo, whose Fld entries carry each
' field's column (Retu), span and display/skip flags. ShrinkHeaderPanel and
' HideControls_On_GaikokuFl both set grpHd.Height from the lowest visible header panel, so
' whichever runs later decides the height. The functions return -255 until they finish, then 0,
' and report failures in PO_ErrMsg.
Option Explicit On

Imports MiteRio.Com01Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "メソッド（ローカル）"

    ''' <summary>
    ''' Function  : C11_KOUMOKUにてスキップ指定をされた項目の操作不能化処理
    ''' Arguments : PO_ErrMsg エラーメッセージ
    ''' Return    : 終了ステータス　0:正常終了 0以外:異常終了
    ''' </summary>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        ' dst starts as Nothing so the Finally block can tell whether a DataSet was ever created
        ' before disposing it.
        Dim dst As DataSet = Nothing
        Dim strSQL As String                'SQL文
        Dim ret As Com01Def.Com01Err
        Dim intCnt As Integer
        Dim strKomk As String

        ' -255 remains the result on any exception or read failure; only the normal end or the "no
        ' rows at all" branch sets 0.
        SkipSetting_By_C11_KOUMOKU = -255

        Try

            PO_ErrMsg = ""

            '初期化
            strSQL = ""

            'SQL文の編集
            strSQL += "SELECT"
            strSQL += " A.* "
            strSQL += "FROM"
            strSQL += " " + "C11_KOUMOKU" + " AS A "
            strSQL += "WHERE"
            strSQL += " A.DEN_BNR_CD = '0' AND"                  '伝票分類コード

            ' Single quotes in the user and company codes are doubled so each value stays one SQL
            ' string literal, e.g. O'Neil becomes 'O''Neil'.
            strSQL += " A.TAN_CD = '" & Replace(FK01.gstrInpMan, "'", "''") & "' AND"
            strSQL += " A.SIYO_KBN = 1 AND"
            strSQL += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            dst = New DataSet

            'SQLを実行しデータ取得
            ret = FK01.gcnnMain.ExecuteAdapter(strSQL, dst, "")

            If ret <> Com01Def.Com01Err.Ok Then
                ' When the user-specific query returns Inv, the code treats it as "no rows" and
                ' retries with the company-wide rows whose TAN_CD is blank; user rows, when
                ' present, replace the shared rows entirely and are never merged with them.
                If ret = Com01Def.Com01Err.Inv Then

                    strSQL = ""

                    'SQL文の編集
                    strSQL += "SELECT"
                    strSQL += " A.* "
                    strSQL += "FROM"
                    strSQL += " " + "C11_KOUMOKU" + " AS A "
                    strSQL += "WHERE"
                    strSQL += " A.DEN_BNR_CD = '0' AND"                  '伝票分類コード
                    strSQL += " RTRIM(A.TAN_CD) = '' AND"
                    strSQL += " A.SIYO_KBN = 1 AND"
                    strSQL += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
                    dst = New DataSet

                    'SQLを実行しデータ取得
                    ret = FK01.gcnnMain.ExecuteAdapter(strSQL, dst, "")

                    ' A second Inv means no skip settings exist at all, so the method returns 0
                    ' and leaves every control in the tab order.
                    If ret <> Com01Def.Com01Err.Ok Then
                        If ret = Com01Def.Com01Err.Inv Then
                            SkipSetting_By_C11_KOUMOKU = 0 'C11_KOUMOKU に対象データなし
                            Exit Try
                        Else
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            Exit Try
                        End If
                    End If

                Else
                    ' Any error other than Inv from the first query fails at once without trying
                    ' the company-wide fallback.
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' This point is reached only after an Ok result from one of the two queries, so
            ' dst.Tables(0) holds the rows to apply.
            For intCnt = 0 To dst.Tables(0).Rows.Count - 1
                'チェックフラグ参照
                If CType(dst.Tables(0).Rows(intCnt).Item("CHECK_FL"), Integer) = FKDef.genmKyokaKbn.Ari Then
                    ' KOUMOKU is trimmed so padded column values still match the Case labels;
                    ' names with no matching Case are ignored.
                    strKomk = Trim(CType(dst.Tables(0).Rows(intCnt).Item("KOUMOKU"), String))
                    Select Case strKomk

                        Case "JYU_NO" '受注番号
                            ' Header fields are skipped by clearing TabStop, so Tab moves past
                            ' them while they stay enabled and can still be clicked.
                            txtJyuNo.TabStop = False
                        Case "DEN_YMD" '発生年月日
                            txtDenYmd.TabStop = False
                        Case "NOUKI_YMD" '納期
                            txtNoukiYmd.TabStop = False
                        Case "TAN_CD" '担当コード
                            txtTanCd.TabStop = False
                        Case "GOTANTOU" '御担当
                            txtGotantou.TabStop = False
                        Case "CHOKUSO_CD" '直送先ｺｰﾄﾞ
                            txtChokusoCd.TabStop = False
                        Case "CHOKUSO_NM1" '直送先名1
                            txtChokusoNm1.TabStop = False
                        Case "CHOKUSO_NM2" '直送先名2
                            txtChokusoNm2.TabStop = False
                        Case "POST_NO" '郵便番号
                            txtPostNo.TabStop = False
                        Case "ADR1" '住所1
                            txtAdr1.TabStop = False
                        Case "ADR2" '住所2
                            txtAdr2.TabStop = False
                        Case "ADR3" '住所3
                            txtAdr3.TabStop = False
                        Case "ADR4" '住所4
                            txtAdr4.TabStop = False
                        Case "TELNO" '電話番号
                            txtTelNo.TabStop = False
                        Case "FAXNO" 'FAX番号
                            txtFaxNo.TabStop = False

                        Case "TIKU_CD" '地区コード
                            txtTikuCd.TabStop = False
                        Case "KENMEI" '建名
                            txtKenmei.TabStop = False
                        Case "SHIP_VIA" '輸送先
                            btnShipVia.TabStop = False
                        Case "TUKA_CD" '通貨
                            cboTuka.TabStop = False
                        Case "RATE" 'レート
                            txtRate.TabStop = False

                        Case "TEKI_CD" '摘要コード
                            txtTekiCd.TabStop = False
                        Case "TEKI_NM1" '摘要名１
                            txtTekiNm1.TabStop = False
                        Case "TEKI_NM2" '摘要名２
                            txtTekiNm2.TabStop = False
                        Case "GENKAKE_FL" '現掛区分
                            radGenkakeFl_Kake.TabStop = False
                            radGenkakeFl_Cash.TabStop = False
                            radGenkakeFl_Mae.TabStop = False
                            ' The cash/credit radio group also sets m_IsSkip_GenkakeFl, recording
                            ' the skip for code beyond the tab stops.
                            m_IsSkip_GenkakeFl = True
                        Case "MEMO" 'メモ
                            btnMemo.TabStop = False
                        Case "DENKU_CD" '伝区
                            ' Grid items are skipped through m_SpdInfo.Fld(index).IsSkip; the
                            ' indexes do not follow name order (SUR is 12, JUR is 13), and BIKOU
                            ' and MEI_JYU_NO each mark two fields.
                            m_SpdInfo.Fld(1).IsSkip = True
                        Case "HIN_NM1" '品名
                            m_SpdInfo.Fld(4).IsSkip = True
                        Case "KIKAKU" '規格
                            m_SpdInfo.Fld(5).IsSkip = True
                        Case "SOUKO_CD" '倉庫コード
                            m_SpdInfo.Fld(7).IsSkip = True
                        Case "MEI_NOUKI_YMD" '明細納期
                            m_SpdInfo.Fld(6).IsSkip = True
                        Case "G_TANKA_FL" '原単価区分
                            m_SpdInfo.Fld(9).IsSkip = True
                        Case "IRI_SUR" '入数
                            m_SpdInfo.Fld(10).IsSkip = True
                        Case "CASE_SUR" 'ケース数
                            m_SpdInfo.Fld(11).IsSkip = True
                        Case "JUR" 'JUR
                            m_SpdInfo.Fld(13).IsSkip = True
                        Case "SUR" 'SUR
                            m_SpdInfo.Fld(12).IsSkip = True
                        Case "TANI_NM" '単位名
                            m_SpdInfo.Fld(15).IsSkip = True
                        Case "KAZEI_CD" '課税コード
                            m_SpdInfo.Fld(25).IsSkip = True
                        Case "TANKA" '単価
                            m_SpdInfo.Fld(18).IsSkip = True
                        Case "KIN" '金額
                            m_SpdInfo.Fld(19).IsSkip = True
                        Case "GAI_TANKA" '外貨単価
                            m_SpdInfo.Fld(16).IsSkip = True
                        Case "GAI_KIN" '外貨金額
                            m_SpdInfo.Fld(17).IsSkip = True
                        Case "BIKOU" '備考
                            m_SpdInfo.Fld(20).IsSkip = True
                            m_SpdInfo.Fld(21).IsSkip = True
                        Case "CHECK_MK" 'チェックﾏｰｸ
                            m_SpdInfo.Fld(24).IsSkip = True
                        Case "MEI_JYU_NO" '明細用受注番号
                            m_SpdInfo.Fld(22).IsSkip = True
                            m_SpdInfo.Fld(23).IsSkip = True
                        Case "IKKATUZEI" '一括税
                            ' IKKATUZEI is the one grid-related name that maps to a header
                            ' control, txtZeiSum, not to a spread field.
                            txtZeiSum.TabStop = False
                    End Select
                End If
            Next

            SkipSetting_By_C11_KOUMOKU = 0

        Catch ex As Exception
            ' GetFrame(0) taken here is this method's own frame, so the message ends with the
            ' class and method name after a blank line.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally

            ' Dispose errors are swallowed so cleanup cannot replace the return value or the
            ' message already set.
            Try
                If Not dst Is Nothing Then
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Function  : ヘッダー部の外観調整（表示項目のないパネルの非表示化とヘッダー部の高さ調整）
    ''' Arguments : PO_ErrMsg エラーメッセージ
    ''' Return    : 終了ステータス　0:正常終了 0以外:異常終了
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ' These initial Control instances are immediately replaced by the For Each loop variables.
        Dim ctl As Control = New Control
        Dim ctlEx As Control = New Control
        Dim isAnyVisibleChildCtl As Boolean
        Dim max_PanelBottom As Integer = 0

        ShrinkHeaderPanel = -255

        Try

            PO_ErrMsg = ""

            'ヘッダーパネル上の各パネルの表示/非表示の調整
            For Each ctl In pnlHd.Controls
                ' The exact type name "Panel" is compared, so only plain panels are counted; a
                ' Panel subclass would be skipped here although TypeOf would accept it.
                If ctl.GetType.Name = "Panel" Then

                    isAnyVisibleChildCtl = False

                    ' Only direct children are checked, and the loop stops at the first visible
                    ' one.
                    For Each ctlEx In ctl.Controls
                        If ctlEx.Visible = True Then
                            isAnyVisibleChildCtl = True
                            Exit For
                        End If
                    Next ctlEx
                    ' A panel with no visible child is hidden and any other is shown, so a panel
                    ' hidden by an earlier pass can reappear.
                    If isAnyVisibleChildCtl = False Then
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If
                End If
            Next ctl

            'ヘッダーパネル（pnlHd）の下端位置調整
            For Each ctl In pnlHd.Controls
                If ctl.GetType.Name = "Panel" And ctl.Visible = True Then
                    With ctl
                        ' Tracks the lowest bottom edge among visible panels, e.g. panels at Top
                        ' 10/Height 40 and Top 60/Height 25 give 85, so grpHd becomes 85 + 37 =
                        ' 122; with no visible panel it becomes 37.
                        If .Top + .Height > max_PanelBottom Then
                            max_PanelBottom = (.Top + .Height)
                        End If
                    End With
                End If
            Next ctl

            'ヘッダー部の高さを調整
            grpHd.Height = max_PanelBottom + 37

            ShrinkHeaderPanel = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    '''　現掛区分毎の伝票区分選択リストの表示調整
    ''' </summary>
    ''' <param name="PI_GenkakeFl">現掛区分</param>
    ''' <remarks></remarks>
    Private Sub ChangeVisible_cboDenkuList(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)
        Dim tagId As String
        Dim i As Integer

        ' m_DenkuHtu(i) and cboEditor_Denku.Items(i) are paired by index, so both lists must have
        ' the same length and order.
        For i = 0 To m_DenkuHtu.Length - 1
            ' Rows marked None (common) or equal to PI_GenkakeFl both fall through to be shown;
            ' any other row is hidden and skips the option check below.
            Select Case m_DenkuHtu(i).GENKAKE_FL
                Case FKDef.genmGenKakeFl.None '共通行か１致する現掛区分の行

                Case PI_GenkakeFl

                Case Else
                    cboEditor_Denku.Items(i).Visible = False
                    Continue For
            End Select

            cboEditor_Denku.Items(i).Visible = True

            '外貨相殺処理を行わない場合、該当コードの伝票区分は非表示
            If Not FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                tagId = CType(cboEditor_Denku.Items(i).Tag(), String)
                If tagId = "014" Then
                    cboEditor_Denku.Items(i).Visible = False
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' 国内、海外によって海外専用コントロールの表示/非表示と言語入力モードを切り替える処理。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, ByRef PO_ErrMsg As String) As Integer

        Dim isVisible As Boolean        '非表示判定フラグ
        Dim Ctl As Control
        Dim pnlCtl As Control           '各パネル参照用変数
        Dim intMaxPnlBottom As Integer  'パネルの下端位置
        Dim ime As ImeMode              'ime制御用変数

        HideControls_On_GaikokuFl = -255

        Try

            PO_ErrMsg = ""
            ' Only genmGaikokuFl.Soto turns the overseas controls on; every other value hides
            ' them.
            isVisible = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            'ヘッダー上のコントロールを表示/非表示(海外のみ表示項目の処理)
            For Each Ctl In pnlHd.Controls
                ' Only header panels whose Tag is the string "海外" are toggled; TypeOf accepts
                ' Panel subclasses, and untagged panels keep their state.
                If TypeOf Ctl Is Panel AndAlso CType(CType(Ctl, Panel).Tag, String) = "海外" Then
                    Ctl.Visible = isVisible
                End If
            Next Ctl

            'スプレッド上のコントロールor値コントロールを表示/非表示
            With m_SpdInfo
                ' Shows or hides one grid column, the Retu of field 16, which the skip table maps
                ' to GAI_TANKA.
                spd1_Main.Columns(.Fld(16).Retu).Visible = isVisible
            End With

            'ヘッダー上のコントロールの言語入力モード変更
            If isVisible Then
                ' Overseas entry gets IME off and domestic entry gets Hiragana, applied to the
                ' name, address, contact, kenmei and summary text boxes.
                ime = ImeMode.Off '半角
            Else
                ime = ImeMode.Hiragana '読み仮名
            End If
            'ヘッダー上のコントロールの言語入力モード変更
            txtChokusoNm1.ImeMode = ime
            txtChokusoNm2.ImeMode = ime
            txtAdr1.ImeMode = ime
            txtAdr2.ImeMode = ime
            txtAdr3.ImeMode = ime
            txtAdr4.ImeMode = ime
            txtGotantou.ImeMode = ime
            txtKenmei.ImeMode = ime
            txtTekiNm1.ImeMode = ime
            txtTekiNm2.ImeMode = ime

            'コントロールの可視アラインメントに応じてパネルの高さを調整
            intMaxPnlBottom = 0

            ' Repeats the bottom-edge search of ShrinkHeaderPanel but does not hide empty panels,
            ' and it overwrites any height set earlier.
            For Each pnlCtl In pnlHd.Controls
                If TypeOf pnlCtl Is Panel AndAlso _
                    pnlCtl.Visible = True Then
                    If pnlCtl.Top + pnlCtl.Height > intMaxPnlBottom Then
                        intMaxPnlBottom = pnlCtl.Top + pnlCtl.Height
                    End If
                End If
            Next pnlCtl

            ' The same 37-pixel margin as ShrinkHeaderPanel, e.g. a lowest panel bottom of 90
            ' gives 127.
            grpHd.Height = intMaxPnlBottom + 37

            'テキストボックスの追加・編集に用いられるため保持。
            m_grpHdHeight = grpHd.Height

            HideControls_On_GaikokuFl = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' スプレッドの初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim intCnt As Integer
        Dim isAnyFldDisp() As Boolean

        Dim intPtn As Integer

        SpdInitialize = -255

        Try

            PO_ErrMsg = ""

            'タブ選択インデックスの設定を行う
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill 'スプレッドを全面表示する。

            'スプレッド共通設定 ①②に対応
            SpdComm.SetFocusIndicator(spd1)                   'フォーカスインジケーター（黄緑）
            SpdComm.ChangeInputmap(spd1)                      'カーソルモードの移動設定の変更
            ' Block selection is turned off so the user selects one cell at a time, matching the
            ' single-cell selection set below.
            spd1.SelectionBlockOptions = SelectionBlockOptions.None 'スプレッドブロック選択を不可）

            With spd1_Main

                '基本設定
                .ReferenceStyle = Model.ReferenceStyle.R1C1   '参照形式 R1C1
                .SelectionPolicy = Model.SelectionPolicy.Single '単一選択
                .SelectionUnit = Model.SelectionUnit.Cell 'セル単位

                .OperationMode = OperationMode.Normal

                '行番号列・特定行の移動、リサイズ不許可
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False

                '行①
                .ColumnHeader.Rows(-1).Resizable = False

                '列②
                .ColumnCount = m_SpdInfo.ColCnt_All

                ' Columns from ColCnt_Dsp up to ColCnt_All - 1 are hidden from the start, e.g. 30
                ' and 40 hide columns 30–39.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '可視状態の列フィールド存在を保持するフラグ配列の初期化を行う。
                ReDim isAnyFldDisp(m_SpdInfo.ColCnt_Dsp - 1)
                For intCnt = 0 To isAnyFldDisp.Length - 1
                    isAnyFldDisp(intCnt) = False
                Next
                ' Fields 0–25 each cover ColSpan columns from Retu, e.g. Retu 3 with ColSpan 2
                ' marks columns 3 and 4; a displayed field reaching ColCnt_Dsp or beyond raises an
                ' index error that ends in Catch.
                For intPtn = 0 To 25
                    With m_SpdInfo.Fld(intPtn)
                        If (.IsDisp = True) Then
                            For intCnt = .Retu To .Retu + .ColSpan - 1
                                isAnyFldDisp(intCnt) = True
                            Next
                        End If
                    End With
                Next

                '可視状態のフィールドに含まれない列について、最後に非表示設定を行う。
                For intCnt = 0 To isAnyFldDisp.Length - 1
                    ' Display-range columns not covered by any displayed field are hidden; covered
                    ' columns keep their default visibility.
                    If Not isAnyFldDisp(intCnt) Then
                        spd1_Main.Columns(intCnt).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' 指定行について行挿入、行上下移動の可否を判定し、右クリックメニューに反映する。
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim intTopRow As Integer
        Dim intRow As Integer
        Dim intTopDistance As Integer
        Dim intLowerLimit As Integer

        ChangeMenuEnabled = -255

        Try

            PO_ErrMsg = ""

            ' Each record spans DanSuu grid rows, so row minus (row Mod DanSuu) gives the record's
            ' first row, e.g. DanSuu 2 and m_curRow 5 give 4, PI_Row 8 gives 8, distance 4.
            intTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            intRow = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)

            intTopDistance = intRow - intTopRow

            '色付けされている行の切り替え
            HideEditor(True)                        'エディター隠蔽
            ' The editor moves by that record distance while keeping its column and line within
            ' the record, e.g. row 5 becomes 9.
            ShowEditor(m_curRow + intTopDistance, m_curCol, True, False)

            '行挿入メニュー切替
            intLowerLimit = spd1_Main.RowCount - 1
            ' With row adding allowed, the last DanSuu rows fall outside the movable range, e.g.
            ' RowCount 20 and DanSuu 2 give a limit of 17.
            If m_GamenKyoka.RowAdd = True Then
                intLowerLimit = intLowerLimit - m_SpdInfo.DanSuu
            End If

            ' Insert needs edit permission, add permission and a row within the limit.
            If m_GamenKyoka.EditValue AndAlso _
                m_GamenKyoka.RowAdd = True AndAlso _
                PI_Row <= intLowerLimit Then
                mnuRowIns.Enabled = True
            Else
                mnuRowIns.Enabled = False
            End If

            '上に移動するメニュー切替
            If m_GamenKyoka.EditValue AndAlso _
                m_GamenKyoka.RowMov = True AndAlso _
                m_SpdInfo.DanSuu - 1 < PI_Row AndAlso _
                PI_Row <= intLowerLimit Then

                ' Up is allowed only below the first record, so with DanSuu 2, rows 0 and 1 are
                ' excluded.
                mnuRowUp.Enabled = True

            Else
                mnuRowUp.Enabled = False
            End If

            '下に移動するメニュー切替
            If m_GamenKyoka.EditValue AndAlso _
                m_GamenKyoka.RowMov = True AndAlso _
                0 <= PI_Row AndAlso _
                PI_Row <= intLowerLimit - m_SpdInfo.DanSuu Then

                ' Down needs a full record below within the limit, e.g. limit 17 and DanSuu 2
                ' allow rows 0 to 15.
                mnuRowDown.Enabled = True

            Else
                mnuRowDown.Enabled = False
            End If

            ' Reached only when the editor and all three menu states have been set; an exception
            ' leaves -255.
            ChangeMenuEnabled = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

#End Region

End Class
