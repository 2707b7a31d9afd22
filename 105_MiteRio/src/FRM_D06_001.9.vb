' Initialization routines for an entry form. They set input limits and formats on the header text
' boxes, fill the fixed drop-down lists, register named cell styles on spd1, describe every grid
' field's position and defaults in m_SpdInfo, register shortcuts, and hide fields according to
' global usage settings. The functions share one convention: the result starts at -255, becomes 0
' only after the last step, and any failure leaves a message in PO_ErrMsg. Order matters:
' SetStaticCombo must fill cboTaxProcFl before SetSelectedIndex_CboTaxProcFl picks an index, and
' SetSpdInfo must build m_SpdInfo.Fld before DispSetting_By_DenpyoKinou edits those entries.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Imports MiteRio.FK01
Imports MiteRio.DB_Comm
Imports MiteRio.CtlDef
Imports MiteRio.SpdComm
Imports MiteRio.FRM_Com01

Partial Public Class FRM_D06_001
    Inherits MiteRio.FRM_COM01_001

    '****************************************************************
    '	機能：コントロールの初期設定値をセットする
    '	引数：－－－
    '  戻値：－－－
    '****************************************************************
    Private Sub SetNrmCtlProperty()
        '受注番号
        With Me.txtJyuNo
            ' The order number and the estimate number both take their Format and ImeMode from
            ' gusrEditerCharSet_DenNo. MaxLength then caps each at 9 characters, separately from
            ' that format.
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        '見積番号
        With Me.txtMitNo
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        '得意先コード
        With Me.txtTokskCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            ' The customer code and the delivery code further down both use the
            ' gusrEditerCharSet_MstCd settings with a 14-character cap, so the two codes stay
            ' interchangeable in length.
            .MaxLength = 14
        End With
        '得意先名１
        Me.txtTokskNm1.MaxLength = 100
        '得意先名２
        Me.txtTokskNm2.MaxLength = 100

        '伝票日付
        With Me.txtDenYmd
            ' The slip date, delivery date and creation date all accept the same window,
            ' 1901/01/01 to 2999/12/31, passed as strings to orgMinValue and orgMaxValue.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '納期
        With Me.txtNoukiYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '担当者
        Me.txtTanCd.MaxLength = 4

        '御担当者
        Me.txtGotantou.MaxLength = 100

        '納入先コード
        With Me.txtNounyuCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        '納入先名１
        Me.txtNounyuNm1.MaxLength = 100
        '納入先名２
        Me.txtNounyuNm2.MaxLength = 100

        '郵便番号
        Me.txtPostNo.MaxLength = 8

        '納入先住所１
        Me.txtAdr1.MaxLength = 100
        '納入先住所２
        Me.txtAdr2.MaxLength = 100
        '納入先住所３
        Me.txtAdr3.MaxLength = 100
        '納入先住所４
        Me.txtAdr4.MaxLength = 100

        '電話番号
        Me.txtTelNo.MaxLength = 20

        'FAX番号
        Me.txtFaxNo.MaxLength = 20

        '納入先御担当者
        Me.txtNounyuGotantou.MaxLength = 100

        '地区名
        Me.txtTikuCd.MaxLength = 4

        '客先注番
        Me.txtTokskTno.MaxLength = 60

        '現場名
        Me.txtKenmei.MaxLength = 40

        '予定案件-レート
        With Me.txtRate
            ' The rate accepts 0 up to 9999.9999. The 4 and 4 passed to SetInputFields and the 4
            ' passed to SetDisplayFields match that bound, so 1234.5678 fits and 10000 is
            ' rejected.
            .orgMinValue = 0D
            .orgMaxValue = 9999.9999D
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")
        End With

        '摘要コード
        Me.txtTekiCd.MaxLength = 7

        '摘要名１
        Me.txtTekiNm1.MaxLength = 20
        '摘要名２
        Me.txtTekiNm2.MaxLength = 20

        '消費税額
        With Me.txtZeiSum
            ' The tax total and the discount share an eleven-digit range of ±99999999999. They
            ' pass 0 for display places with a comma separator, so only whole amounts are shown.
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        '値引額
        With Me.txtNebiki
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            ' ValueSign set to Negative limits the discount to the negative sign, so only the
            ' lower half of the symmetric range is usable.
            .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative
        End With

        '作成日付
        With Me.txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        'グロゴリ対応 20200518
        '受注No に日付選択コントロールを適用させないため
        'grpkey を、日付選択を除外する
        InitChildCtrlAllowDrop(New Control() {grpKey})

        'グロゴリ対応 20200602 一覧選択のため、Header 部も除外する
        InitChildCtrlAllowDrop(New Control() {grpHd})
    End Sub

    '****************************************************************
    '	機能：コンボボックス(静的)を初期化する
    '	引数：  I/ O PO_ErrMsg			：エラーメッセージ
    '  戻値：   0 : 正常終了
    '          <0 : エラー
    '****************************************************************
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        ' The result is preset to -255, so any exit before the final assignment, including the
        ' Catch path, reports failure to the caller.
        SetStaticCombo = -255

        Try
            PO_ErrMsg = ""

            ' Each AddList pairs display text with an enum value. Items.Clear comes first so that
            ' a repeated call does not duplicate the entries.
            With Me.cboEditor_Syukka
                .Items.Clear()
                .AddList("完納", FKDef.genmSyukkaFl.All)
                .AddList("一部", FKDef.genmSyukkaFl.Itibu)
            End With

            ' The order of these four entries defines indexes 0 to 3, which
            ' SetSelectedIndex_CboTaxProcFl selects by position. Any insertion or reordering here
            ' must be mirrored there.
            With Me.cboTaxProcFl
                .Items.Clear()
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With

            With Me.cboVesselNameTitle
                .Items.Clear()
                .AddList("Vessel Name", enmCboVesselNameTitleLstIdx.VesselName)
                .AddList("Tracking Number", enmCboVesselNameTitleLstIdx.TrackingNumber)
            End With

            SetStaticCombo = 0    '--- 正常終了
        Catch ex As Exception
            ' A StackTrace created inside the Catch has the current method as frame 0. The message
            ' therefore ends with this class's type name and this method's name after the
            ' exception text. The same pattern recurs in every function below.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '****************************************************************
    '	機能：税対象区分コンボボックスにデフォルト選択を設定する
    '	引数：  I  PI_TaxProcFl			：税対象区分
    '  戻値：なし
    '****************************************************************
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        ' The entry is chosen by position, not by matching item values, so this depends on the
        ' order SetStaticCombo gives cboTaxProcFl. Nasi, and any value not listed, falls to Case
        ' Else and selects index 3.
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                Me.cboTaxProcFl.SelectedIndex = 0
            Case FKDef.genmTaxProcFl.DenSoto
                Me.cboTaxProcFl.SelectedIndex = 1
            Case FKDef.genmTaxProcFl.DenUti
                Me.cboTaxProcFl.SelectedIndex = 2
            Case Else
                Me.cboTaxProcFl.SelectedIndex = 3
        End Select
    End Sub

    '****************************************************************
    '	機能：スプレッドの名前付きスタイルを作成する
    '	引数：  I/ O PO_ErrMsg			：エラーメッセージ
    '  戻値：  0:正常終了 , 負:エラー
    '****************************************************************
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        SpdMakeNamedStyle = -255

        ' Styles are added one at a time. The first helper that returns nonzero ends the function
        ' with -255, leaves that helper's message in PO_ErrMsg, and keeps the styles added before
        ' it registered.
        Try
            PO_ErrMsg = ""

            'Check
            If AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function

            'Text
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' The three text styles differ only in horizontal alignment (left, center, right); all
            ' pass 255 and True.
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function

            'DateTime
            If AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function

            'Currency（画面用）
            If AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function    '--- 金額
            ' The integer style uses 0 decimals within ±999999999. The hide-zero variant below
            ' differs from it only in the first flag after PO_ErrMsg and in LeadingZero.Yes.
            ' SetSpdInfo assigns that variant to field 9.
            If AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function
            If AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            ' The quantity, weight and price styles take their decimal places from the global
            ' gKeta settings, so displayed precision follows configuration. Their ranges are
            ' fixed: ±9999999 for quantity and weight, ±999999999 for prices.
            If AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function            '--- 数量
            If AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function            '--- 重量（全体）
            If AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function    '--- 単価
            If AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function    '--- 外貨単価
            ' The foreign-currency amount and cost amount styles repeat the 0-decimal,
            ' ±99999999999 settings of C_STYLENAME_KIN. Every style name that SetSpdInfo assigns
            ' to a field is registered somewhere in this function.
            If AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function    '--- 外貨金額
            If AddNamedStyle_Currency(spd1, C_STYLENAME_GENKA, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function    '--- 原価額
            If AddNamedStyle_Currency(spd1, C_STYLENAME_GEN_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function '--- 原価単価

            SpdMakeNamedStyle = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '****************************************************************
    '	機能：スプレッドの先頭行に表示する項目名を設定する
    '	引数：  I/ O PO_ErrMsg              ：エラーメッセージ
    '  戻値：  0:正常終了 , 負:エラー
    '****************************************************************
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        SetSpdInfo = -255

        Try
            PO_ErrMsg = ""
            ' m_SpdInfo lays the grid out as records of two stacked rows (Dan 0 and 1) across
            ' columns (Retu). Fields 0 to 31 are visible and 32 to 57 are hidden. Fld is resized
            ' to FldCnt_All, so indexes 0 to 57 exist.
            With m_SpdInfo
                'データを持っている行数を設定する
                .DanSuu = 2

                '画面表示列数を設定する
                .ColCnt_Dsp = 0
                ' Both column counts start at zero. The loops below raise them to the rightmost
                ' column any field reaches.
                .ColCnt_All = 0

                '全体の要素数を設定する
                .FldCnt_Dsp = 32     '【入力可】-----
                ' These counts must match the hard-coded loop bounds 0 To 31 and 32 To 57.
                ' Changing one without the others leaves Fld entries uninitialized or indexes past
                ' the array.
                .FldCnt_All = 58     '【HIDDEN】-----

                '全体の配列数を再定義する
                ReDim .Fld(.FldCnt_All - 1)

                'フィールドのスタイル用空白を設定する
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                '各列の情報を設定する
                Dim intFld As Integer
                ' Every visible index needs its own Case; the order of the Cases does not matter,
                ' since 16 follows 18. An index with no Case hits Case Else, which sets PO_ErrMsg
                ' and leaves the -255 result.
                For intFld = 0 To 31
                    With m_SpdInfo.Fld(intFld)
                        ' Initialize runs before any property is set, so anything a Case leaves
                        ' unset keeps the value Initialize gives it. Nm is the name of the fldId
                        ' member with the same number, so fldId's numbering must track these
                        ' indexes.
                        .Initialize()

                        '共通設定
                        .Nm = CType(intFld, fldId).ToString
                        .IsDisp = True
                        .IsSkip = False
                        ' Editing on a new row is off by default. Only fields 1, 3, 26, 27 and 30
                        ' turn it on.
                        .CanEditAsNewRow = False

                        Select Case intFld
                            Case 0
                                ' Field 0 is a check box at column 0 spanning both rows of the
                                ' record, so no other field uses column 0. It is marked IsSkip.
                                .Retu = 0
                                .Dan = 0
                                .RowSpan = 2
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                            Case 1
                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            Case 2
                                .Retu = 1
                                .Dan = 1
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_TEXT
                                ' Field 2 starts new rows with a fixed status text instead of an
                                ' empty string, and is marked IsSkip.
                                .ValueAsNewRow = "未納"
                            Case 3
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            Case 4
                                .Retu = 2
                                .Dan = 1
                                ' Field 4 starts at column 2 and spans two columns, so it also
                                ' covers the lower row of column 3. That is why field 5 is the
                                ' only field in column 3 and sits on the upper row.
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 5
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 6
                                .Retu = 4
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 7
                                .Retu = 4
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 8
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 9
                                .Retu = 5
                                .Dan = 1
                                ' Field 9 uses the hide-zero integer style and an integer 0
                                ' new-row value, unlike the decimal 0D used by the amount fields.
                                .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                                .ValueAsNewRow = 0
                            Case 10
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 11
                                .Retu = 6
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 12
                                .Retu = 7
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""
                            Case 13
                                .Retu = 7
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""
                            Case 14
                                .Retu = 8
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                            Case 15
                                .Retu = 8
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                            ' Fields 17 and 16 share column 9, with 17 on the upper row and 16 on
                            ' the lower. Their Case order has no effect on placement.
                            Case 17
                                .Retu = 9
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D
                            Case 18
                                .Retu = 10
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 16
                                .Retu = 9
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D
                            Case 19
                                .Retu = 10
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 20
                                .Retu = 11
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GAI_TANKA
                                .ValueAsNewRow = 0D
                            Case 21
                                .Retu = 11
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_GAI_KIN
                                .ValueAsNewRow = 0D
                            Case 22
                                .Retu = 12
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GEN_TANKA
                                .ValueAsNewRow = 0D
                            Case 23
                                .Retu = 13
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GENKA
                                .ValueAsNewRow = 0D
                            Case 24
                                .Retu = 12
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case 25
                                .Retu = 13
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                            Case 26
                                .Retu = 14
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            Case 27
                                .Retu = 14
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            Case 28
                                .Retu = 15
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 29
                                .Retu = 15
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 30
                                .Retu = 16
                                .Dan = 0
                                ' Field 30 is a second check box and is editable on new rows.
                                ' Together with field 31 it occupies column 16, the highest Retu
                                ' among the visible fields.
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True
                            Case 31
                                .Retu = 16
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select

                        '全体の列数を更新する
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' Keeps the furthest column reached, Retu + ColSpan; for field 4 that
                            ' is 2 + ColSpan. ColCnt_All is kept equal here so the hidden loop can
                            ' continue from the visible count.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With
                Next intFld

                '処理前と処理後 (HIDDEN)
                Dim intRetu As Integer = m_SpdInfo.ColCnt_Dsp
                ' Hidden fields are packed two per column, starting at the first column after the
                ' visible ones. intDan starts at -1, so field 32 lands on row 0 of column
                ' ColCnt_Dsp and 33 on row 1, and 34 wraps to row 0 of the next column.
                Dim intDan As Integer = -1
                For intFld = 32 To 57

                    '列をカウントする
                    intDan = intDan + 1
                    ' Trace with ColCnt_Dsp = D: the 26 fields 32 to 57 fill 13 columns. Field 57
                    ' sits at column D + 12, row 1, and ColCnt_All ends at D + 13.
                    If intDan > 1 Then
                        intDan = 0
                        intRetu = intRetu + 1
                    End If

                    With m_SpdInfo.Fld(intFld)
                        .Initialize()

                        '共通設定
                        .Nm = CType(intFld, fldId).ToString
                        .Retu = intRetu
                        .Dan = intDan
                        ' Every hidden field is not displayed and is marked IsSkip. Only the style
                        ' and new-row default vary per Case.
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case intFld
                            Case 34
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 35
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 36
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 37
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 38
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 45
                                .CellStyleNm = C_STYLENAME_INTEGER
                                ' New rows default field 45 to the Mi member of genmSyukkaFl. That
                                ' value is not one of the two entries SetStaticCombo puts in
                                ' cboEditor_Syukka.
                                .ValueAsNewRow = FKDef.genmSyukkaFl.Mi
                            Case 46
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0
                            Case 39
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 40
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 41
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 42
                                .CellStyleNm = C_STYLENAME_INTEGER
                                ' Fields 42, 48, 51 and 52 default to enum members (Common,
                                ' Normal, NotNeed, StandardCost) rather than plain zeros, so new
                                ' rows carry those codes from the start.
                                .ValueAsNewRow = FKDef.genmZeiRitKbn.Common
                            Case 43
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                            Case 44
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                            Case 47
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 48
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmLotFl.Normal
                            Case 49
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D
                            Case 50
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D
                            Case 51
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed
                            Case 52
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmGenkaHou.StandardCost
                            Case 53
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case 54
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case 55
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case 56
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D
                            Case 57
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 32
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case 33
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select

                        '全体の列数を更新する
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then m_SpdInfo.ColCnt_All = .Retu + 1
                    End With
                Next intFld
            End With

            SetSpdInfo = 0    '--- 正常終了
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '****************************************************************
    '	機能：すべてのショートカットキーを設定する
    '	引数：  I/ O PO_ErrMsg			：エラーメッセージ
    '  戻値： 0 : 正常終了
    '        <0 : エラー
    '****************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255

        Dim objCtls As New List(Of String)
        Try
            PO_ErrMsg = ""

            objCtls.Clear()
            ' The control is named only by this string literal, so renaming cboEditor_Bikou also
            ' requires changing this text. It is the only name passed to SetShortcuts with
            ' GcShortcut1 and False.
            objCtls.Add("cboEditor_Bikou")
            SetShortcuts(Me, Me.GcShortcut1, objCtls.ToArray, False)

            SetShortcutsAll = 0    '--- 正常終了
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '****************************************************************
    '	機能：初期表示設定項目によって画面表示を制御する
    '	引数：  I/ O PO_ErrMsg			：エラーメッセージ
    '  戻値： 0 : 正常終了
    '        <0 : エラー
    '****************************************************************
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            '■項目名の制御
            '規格（下段）
            With m_SpdInfo.Fld(5)
                ' The header cell is addressed by the field's Dan and Retu from SetSpdInfo, so
                ' header text follows the same two-row, column layout as the data. This function
                ' therefore depends on SetSpdInfo having filled m_SpdInfo.Fld first.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            '在庫数量
            If Not gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                '倉庫コードを非表示にする
                With m_SpdInfo.Fld(7)
                    ' When warehouse use is anything other than Ari, field 7 has all three flags
                    ' turned off and its header cleared. Fields 6 and 39 only lose IsYuko and keep
                    ' their display settings.
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With

                '在庫数量項目を非表示にする
                m_SpdInfo.Fld(6).IsYuko = False
                m_SpdInfo.Fld(39).IsYuko = False
            End If

            '入数ケース数量
            If Not gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                '入数関連の項目を非表示にする
                With m_SpdInfo.Fld(14)
                    ' Fields 14 and 15 are switched off together, flags and header alike, whenever
                    ' gunyUSE_IRISU_CASE is not Ari. With Ari, both keep the visible settings from
                    ' SetSpdInfo.
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With

                With m_SpdInfo.Fld(15)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            ' m_sZaikoSurFormat is picked from three global display formats by gunyTANA_SUR_KBN.
            ' Jur takes the weight format, Nagasa takes its own format, and any other value takes
            ' the quantity format.
            Select Case gunyTANA_SUR_KBN
                Case FKDef.genmTanaSurKbn.Jur
                    '重量管理
                    m_sZaikoSurFormat = gstrFmtJurSyosuDisp
                Case FKDef.genmTanaSurKbn.Nagasa
                    m_sZaikoSurFormat = gstrFmtNagasaSyosuDisp
                Case Else
                    m_sZaikoSurFormat = gstrFmtSurSyosuDisp
            End Select


            DispSetting_By_DenpyoKinou = 0    '--- 正常終了
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function


End Class
