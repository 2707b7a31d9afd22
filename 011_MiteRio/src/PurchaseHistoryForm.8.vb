' Shows one purchase history record on the form and offers a picker that lists purchase slips.
' RefreshRireki reads the record at m_nRirekiPos in m_Rireki and fills the header labels, radio
' buttons, memo and file link from it. It then passes the record's details to SetSpdFromList and
' shows the totals through SetNumericLabelText and the tax caption through SetZeiKbnText.
' m_nRirekiPos must be a valid index into m_Rireki before any of this runs, and _tukaList must
' hold the record's currency code. ShowSansyoForDenNo builds column styles and rows from a slip
' list and hands them to FK05.ShowSansyo, which passes back the chosen index.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Sets the label red for a negative number and black otherwise, clears it, then formats it by
    ''' which label it is: four decimals for the rate, the currency's decimal count for the
    ''' foreign-currency total, and whole numbers with grouping for every other label. For example,
    ''' -1234.4 sent to lblInpKinSum shows "-1,234" in red. A non-numeric value leaves the label
    ''' empty.
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        Dim nTukaPos As Integer = -1

        ' A missing label is skipped, so nothing on the form changes.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label

            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            .Text = ""
            If IsNumeric(PI_Value) Then
                ' Labels are matched by Name, so this only works while each label on the form has
                ' its own name.
                Select Case PI_Label.Name
                    Case lblRate.Name
                        .Text = Format(CDec(PI_Value), "#0.0000")
                    Case lblGokeiGaika.Name
                        ' The currency comes from the history record currently shown, so
                        ' m_nRirekiPos must already point at the record these totals belong to.
                        nTukaPos = MDL_FK25.FK25_GetTukaIdx(_tukaList, m_Rireki(m_nRirekiPos).TUKA_CD)
                        If _tukaList(nTukaPos).KIN_KETA = 0 Then
                            .Text = Format(CDec(PI_Value), "#,##0")
                        Else
                            ' KIN_KETA sets the number of decimal zeros. For example, 2 builds
                            ' "#,##0.00", so 1234.5 shows as "1,234.50".
                            .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, _tukaList(nTukaPos).KIN_KETA))
                        End If
                    Case Else
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If

        End With

    End Sub

    ''' <summary>
    ''' Builds "&lt;purchase kind&gt;－&lt;tax handling&gt;" and writes it to lblZeiKbn. For example,
    ''' Kake with DenUti gives "掛仕入－伝票毎－内税". An unknown purchase kind puts six spaces before the
    ''' separator, and an unknown tax handling shows "不課税".
    ''' </summary>
    Private Sub SetZeiKbnText(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        Dim sZeiKbnNm As String = ""

        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Kake
                sZeiKbnNm = "掛仕入"
            Case FKDef.genmGenKakeFl.Cash
                sZeiKbnNm = "現金仕"
            Case FKDef.genmGenKakeFl.Mae
                sZeiKbnNm = "前払仕"
            Case Else
                sZeiKbnNm = "      "
        End Select

        sZeiKbnNm = sZeiKbnNm & "－"

        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                sZeiKbnNm = sZeiKbnNm & "支払時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                sZeiKbnNm = sZeiKbnNm & "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                sZeiKbnNm = sZeiKbnNm & "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                sZeiKbnNm = sZeiKbnNm & "明細毎－外税"
            Case Else
                sZeiKbnNm = sZeiKbnNm & "不課税"
        End Select

        lblZeiKbn.Text = sZeiKbnNm

    End Sub

    ''' <summary>
    ''' Returns 0 only when FK05.ShowSansyo returns 0, and -255 in every other case. PO_SelIdx is
    ''' reset to 0 before the picker runs and receives the selection through the call.
    ''' </summary>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03Sir.gtypFK03Sir), ByRef PO_SelIdx As Integer) As Integer
        Dim nRet As Integer = -255
        Const sErrTitle As String = "仕入更新履歴照会"
        Dim sErrMsg As String = ""
        Dim strFK05ColStyle As New FK05.gtypFK05ColStyles
        Dim lstData As New List(Of FK05.gtypFK05Data)
        Dim typFK05Data As New FK05.gtypFK05Data

        Try

            ' 初期化
            PO_SelIdx = 0

            ' 表示項目定義（並び順）
            strFK05ColStyle.Initialize()
            ' The first four columns (data no, deleted, slip no, purchase date) stay fixed while
            ' the grid scrolls sideways.
            strFK05ColStyle.FrozenColCnt = 4            ' 固定列数
            With strFK05ColStyle.Col_0
                .Title = "データNo"
                .HAlign = CellHorizontalAlignment.Right
                ' Width 0 means the data number takes no screen space even though it is marked
                ' visible.
                .Width = 0
                .Visible = True
            End With
            With strFK05ColStyle.Col_1
                .Title = "削除"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With strFK05ColStyle.Col_2
                .Title = "伝票No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With strFK05ColStyle.Col_3
                .Title = "仕入日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With strFK05ColStyle.Col_4
                .Title = "計上"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With strFK05ColStyle.Col_5
                .Title = "発注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False                        ' 発注Noは非表示
            End With
            With strFK05ColStyle.Col_6
                .Title = "受注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False                        ' 受注Noは非表示
            End With
            With strFK05ColStyle.Col_7
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With strFK05ColStyle.Col_8
                .Title = "仕入先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With lstData
                .Clear()

                ' 現在の仕入有りのデータからデータを設定
                Dim nIdx As Integer
                ' An empty slip list still reaches ShowSansyo, with no rows.
                For nIdx = 0 To PI_DataLst.Count - 1

                    ' The same row variable is used on every pass, so it is reset with Initialize
                    ' before each row is filled.
                    typFK05Data.Initialize()

                    ' データNo
                    typFK05Data.Fld_0 = PI_DataLst(nIdx).DATA_NO

                    ' 削除
                    If PI_DataLst(nIdx).LOG_FL = FKDef.genmLogKbn.Delete Then
                        ' ■ marks a record logged as a deletion, and □ marks any other log kind.
                        typFK05Data.Fld_1 = "■"
                    Else
                        typFK05Data.Fld_1 = "□"
                    End If

                    ' 伝票No
                    typFK05Data.Fld_2 = PI_DataLst(nIdx).DEN_NO
                    typFK05Data.Fld_3 = PI_DataLst(nIdx).DEN_YMD
                    ' 仕入日が８桁の場合、スラッシュ付きの日付形式にする
                    If (typFK05Data.Fld_3.Length = 8) Then
                        typFK05Data.Fld_3 = Com06.ToYMDFormat(typFK05Data.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    ' 計上
                    If PI_DataLst(nIdx).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                        ' ■ marks a slip already posted (Sumi), and □ marks any other state.
                        typFK05Data.Fld_4 = "■"
                    Else
                        typFK05Data.Fld_4 = "□"
                    End If

                    ' 発注No
                    typFK05Data.Fld_5 = PI_DataLst(nIdx).HTU_NO
                    ' 受注No
                    typFK05Data.Fld_6 = PI_DataLst(nIdx).JYU_NO
                    ' 件名
                    typFK05Data.Fld_7 = PI_DataLst(nIdx).KENMEI
                    ' 仕入先名１
                    typFK05Data.Fld_8 = PI_DataLst(nIdx).SIRSK_NM1

                    .Add(typFK05Data)

                Next

            End With

            ' 参照表示
            If FK05.ShowSansyo(Me, "伝票No", strFK05ColStyle, lstData, PO_SelIdx) <> 0 Then Exit Try

            ' This line is reached only when the picker returned 0. Otherwise nRet stays at -255.
            nRet = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method after the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            '==========================================================================================
            '   終了処理  
            '==========================================================================================
            If sErrMsg <> "" Then
                ' The box appears only when an exception filled sErrMsg. A nonzero picker result
                ' returns -255 with no message.
                MessageBox.Show(sErrMsg, sErrTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' Shows the record at m_nRirekiPos in every section of the form. It returns 0 on success and
    ''' -255 on an exception or a nonzero result from SetSpdFromList. The error text goes back
    ''' through PO_ErrMsg rather than a message box, and labels after a failing step are not
    ''' updated.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' 基本情報行 
            With m_Rireki(m_nRirekiPos)
                lblSirskNm1.Text = .SIRSK_NM1          ' 仕入先名
                lblSirskNm2.Text = .SIRSK_NM2          ' 仕入先名２
                lblHtuNo.Text = .HTU_NO                ' 発注番号
                lblJyuNo.Text = .JYU_NO                ' 受注番号
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)  ' 現掛, 課税
                ' Any nonzero KEIJO_FL checks the box.
                chkKeijoFl.Checked = CBool(.KEIJO_FL)  ' 計上
                ' 仕入伝票NO
                If .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                    lblSirDenNo.Text = .SIR_DEN_NO
                ElseIf .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ExportCost Then
                    lblSirDenNo.Text = .URI_DEN_NO
                Else
                    lblSirDenNo.Text = ""
                End If
                ' 仕入日付
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    ' 締日指定がある場合
                    Dim SirDt As Date = Com06.Com06_ToDate(.DEN_YMD, Com06.DATESTR_TYPE.YMD)
                    ' The date part uses invariant formatting, while the weekday suffix uses the
                    ' current culture's abbreviated day name.
                    lblDenYmd.Text = SirDt.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & SirDt.ToString("(ddd)")
                Else
                    lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                ' 締め日付
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    ' 締日指定がある場合
                    Dim SimeDt As Date = Com06.Com06_ToDate(Com06.Com06_99toDD(.SIME_YMD), Com06.DATESTR_TYPE.YMD)
                    ' SIME_YMD passes through Com06_99toDD before conversion in both branches, and
                    ' the weekday is appended only for the Syu closing type.
                    lblSimeYmd.Text = SimeDt.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & SimeDt.ToString("(ddd)")
                Else
                    lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                lblTanCd.Text = .TAN_CD                ' 担当者ｺｰﾄﾞ
                lblTanRm.Text = .TAN_RM                ' 担当者
                lblJigyouRm.Text = .JIGYOU_RM          ' 事業所
                lblGotantou.Text = .GOTANTOU           ' 御担当
                lblChokusoCd.Text = .CHOKUSO_CD        ' 直送先ｺｰﾄﾞ
                lblChokusoNm1.Text = .CHOKUSO_NM1      ' 直送先名１
                lblChokusoNm2.Text = .CHOKUSO_NM2      ' 直送先名２
                lblPostNo.Text = .POST_NO              ' 郵便番号
                lblAdr1.Text = .ADR1                   ' 住所１
                lblAdr2.Text = .ADR2                   ' 住所２
                lblAdr3.Text = .ADR3                   ' 住所３
                lblAdr4.Text = .ADR4                   ' 住所４
                lblTelNo.Text = .TELNO                 ' 電話番号
                lblFaxNo.Text = .FAXNO                 ' FAX番号
                lblTikuCd.Text = .TIKU_CD              ' 地区ｺｰﾄﾞ
                lblTikuNm.Text = .TIKU_NM              ' 地区名
                lblKenmei.Text = .KENMEI               ' 件名
                lblTekiCd.Text = .TEKI_CD              ' 摘要ｺｰﾄﾞ
                lblTekiNm1.Text = .TEKI_NM1            ' 摘要名１
                lblTekiNm2.Text = .TEKI_NM2            ' 摘要名２
                lblTukaCd.Text = .TUKA_CD              ' 通貨コード
                SetNumericLabelText(lblRate, .RATE) ' レート
                ' The ship-via value is kept in g_sShipVia as well as shown.
                g_sShipVia = .SHIP_VIA                      ' 入荷地
                lblShipVia.Text = .SHIP_VIA                 ' 入荷地
                ' 現掛方法
                Select Case .GENKAKE_FL
                    ' Cash and Mae select their own buttons, and any other value selects the Kake
                    ' button.
                    Case FKDef.genmGenKakeFl.Cash
                        '　現金
                        radGenkakeFl_Cash.Checked = True
                    Case FKDef.genmGenKakeFl.Mae
                        ' 前払
                        radGenkakeFl_Mae.Checked = True
                    Case Else
                        ' 掛
                        radGenkakeFl_Kake.Checked = True
                End Select

                g_sMemo = .MEMO                        ' メモ
                ' The button text reflects whether the memo is blank after trimming, while the
                ' full memo is kept in g_sMemo.
                If .MEMO.Trim() = "" Then
                    btnMemo.Text = "メモ 無"
                Else
                    btnMemo.Text = "メモ 有"
                End If
                ' CR and LF are each replaced by a space so the memo fits one line, which means a
                ' CRLF pair becomes two spaces.
                lblMemo.Text = .MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")
                lblFilePath.Text = .FILE_PATH

                ' リンクファイル
                ' （ファイルパスにバックスラッシュを含むもののみ）
                If .FILE_PATH.Contains("\") Then
                    ' Only a path containing a backslash becomes a link, and the link covers the
                    ' whole path. Other paths get a zero-length link area, so no part is
                    ' clickable.
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = Control.DefaultForeColor
                    lblFilePath.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
                End If

            End With

            ' 明細をスプレッドに表示
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Details, m_Rireki(m_nRirekiPos).TUKA_CD, PO_ErrMsg) <> 0 Then Exit Try

            ' データグリッド項目とその他計項目は構造体のBD部分
            With m_Rireki(m_nRirekiPos)

                ' 入力金額合計, 外税計、内税計、合計金額、外貨計のデータグリッドの集計結果はラベル表示
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)       ' 入力金額合計
                ' The tax total is written first. The select below then decides whether it is
                ' shown at all.
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)       ' 外税／内税計
                ' DenSoto and DenMeisaiSoto are captioned as outside tax and DenUti as inside tax.
                ' Every other handling, SeiqSoto included, hides both the caption and the value.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case FKDef.genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(lblGokeiKin, .GokeiKin)       ' 合計金額
                ' The decimal count for this label comes from the record's currency in _tukaList.
                SetNumericLabelText(lblGokeiGaika, .Gaika_Sum)     ' 外貨計
            End With

            ' 更新履歴
            lblRirekiPos.Text = CStr(m_nRirekiPos + 1)          ' 履歴位置
            lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM ' 入力者
            lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD     ' 更新日
            ' Each log kind gets its own caption and colour. An unrecognised kind shows "(不明)" in
            ' black.
            With lblLogFl
                ' ログ区分
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.Cur
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' A button is bold when moving in its direction is possible. With 3 records at
            ' position 0, first and previous are plain while next and last are bold. With a single
            ' record, all four buttons are plain.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If
            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            ' 履歴フッタ
            lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            nRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message names this method after the exception text and is returned to the caller
            ' rather than shown.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        End Try

        Return nRet

    End Function

End Class
