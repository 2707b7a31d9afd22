' Partial form code that prepares the header input controls, fills two combo boxes, registers
' named cell styles on spd1, builds the field layout table m_SpdInfo for that spreadsheet, and
' sets up shortcuts. SetSpdInfo gives each field a column (Retu), a tier (Dan), a style name and a
' value for newly inserted rows, and every style name it uses is one that SpdMakeNamedStyle
' registers on spd1. The functions share one error convention: the status starts at -255, becomes
' 0 only after every step has run, and PO_ErrMsg carries the text on failure.
' SetSelectedIndex_CboTaxProcFl relies on the item order that SetStaticCombo creates.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数定義"
    '2015/01/06
#End Region

#Region "メンバー変数（当フォーム内のみで使用するもの）"
    '--------------------------------------------------------------------------------
    ' スプレッド項目情報
    '   [補足]
    '       スプレッドを使用する場合、スプレッドへのデータセット処理、スプレッドに
    '       セットされたデータの取得処理、スプレッドに設定されているコンボボックスの
    '       情報取得処理など、スプレッドに関する処理は原則、下記で定義する変数情報
    '       を元に行います。その為、スプレッドに関する処理を行う場合、まずは下記
    '       変数に各セルの情報を設定して下さい。
    '--------------------------------------------------------------------------------
#End Region

#Region "フォームコントロールのプロパティに関する処理"
    ''' <summary>
    ''' NumberBoxの最大値、最小値等のプロパティをセットする
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        ' The order-number box copies Format and ImeMode from FK01.gusrEditerCharSet_DenNo rather
        ' than setting its own, so it stays in step with every other control that reads that
        ' shared set; only the 9-character limit is local.
        With txtJyuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        ' The customer code here and the delivery code below both use FK01.gusrEditerCharSet_MstCd
        ' and a 14-character limit, so changing the code length means editing both blocks.
        With txtTokskCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        txtTokskNm1.MaxLength = 100
        txtTokskNm2.MaxLength = 100
        ' Date bounds are given as strings through orgMinValue and orgMaxValue, and the same pair
        ' is repeated for txtSimeYmd, txtHaitYmd and txtEditorYmd; a new range must be changed in
        ' all four places.
        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtHaitYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        txtTanCd.MaxLength = 4
        txtGotantou.MaxLength = 100
        '納品書送付先
        With txtNounyuCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        txtNounyuNm1.MaxLength = 100
        txtNounyuNm2.MaxLength = 100
        txtPostNo.MaxLength = 8
        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtAdr3.MaxLength = 100
        txtAdr4.MaxLength = 100
        txtTelNo.MaxLength = 20
        txtFaxNo.MaxLength = 20
        txtNounyuGotantou.MaxLength = 100
        txtTikuCd.MaxLength = 4
        txtTokskTno.MaxLength = 60
        txtKenmei.MaxLength = 40
        '2015/01/06
        With txtRate
            .orgMinValue = 0
            .orgMaxValue = 9999.9999D
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")
        End With
        txtTekiCd.MaxLength = 7
        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20
        ' Eleven integer digits and no decimals give the ±99999999999 range, which is the same
        ' range the C_STYLENAME_KIN spreadsheet style uses for amounts.
        With txtZeiSum
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With
        ' Same range and digits as txtZeiSum. The one difference is that ValueSign is set to
        ' Negative here.
        With txtNebiki
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative
        End With
        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        ' Called only after all the individual control properties above are set, once for the key
        ' group and once for the header group.
        Me.InitChildCtrlAllowDrop(grpKey)
        Me.InitChildCtrlAllowDrop(grpHd)
    End Sub

    ''' <summary>
    ''' コンボボックスに項目を設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ（エラーの場合のみ）</param>
    ''' <returns>0：処理終了、0以外：エラー</returns>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Starting at -255 means an exception from either list leaves the error status; the value
        ' becomes 0 only after both combos are filled.
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            '税処理区分
            With cboTaxProcFl
                ' Clearing first keeps a repeated call from adding duplicate entries.
                .Items.Clear()
                ' The position of each AddList call matters: SetSelectedIndex_CboTaxProcFl selects
                ' by index 0 to 3 in exactly this order, so reordering these lines means changing
                ' that method too.
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With

            ' Two captions, each tagged with its enmCboVesselNameTitleLstIdx value, cleared first
            ' like the tax combo.
            With cboVesselNameTitle
                .Items.Clear()
                .AddList("Vessel Name", enmCboVesselNameTitleLstIdx.VesselName)
                .AddList("Tracking Number", enmCboVesselNameTitleLstIdx.TrackingNumber)
            End With

            RtnSts = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is the current method, so the message ends with
            ' this class's type name and the method name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' Maps the flag to a list position instead of searching the items. For example, DenUti gives
    ''' index 2. Nasi, and any value not named in the three Cases, falls through to index 3.
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                cboTaxProcFl.SelectedIndex = 0
            Case FKDef.genmTaxProcFl.DenSoto
                cboTaxProcFl.SelectedIndex = 1
            Case FKDef.genmTaxProcFl.DenUti
                cboTaxProcFl.SelectedIndex = 2
            Case Else
                cboTaxProcFl.SelectedIndex = 3
        End Select
    End Sub

#End Region

#Region "スプレッドに関する処理"
    ''' <summary>
    ''' セルの入力規則を定義
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ（エラーの場合のみ）</param>
    ''' <returns>0：処理終了、0以外：エラー</returns>
    ''' 
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Each SpdComm call returns nonzero on failure, and Exit Try then skips the remaining
        ' styles and keeps -255. PO_ErrMsg is passed ByRef into every call, so whatever the
        ' failing call leaves in it is returned.
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Every C_STYLENAME_ constant that SetSpdInfo puts into CellStyleNm is registered in
            ' this list. A new field style has to be added here as well.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' For the currency styles, the third argument is the decimal count, followed by the
            ' minimum and maximum. KIN has no decimals and the ±99999999999 range of the header
            ' amount boxes.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            ' INTEGER and INTEGER_HIDE_ZERO share a ±999999999 range. The hide-zero variant
            ' differs only in the eighth argument (False) and LeadingZero.No; JLINE_NO and
            ' LOT_RENBAN use it.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Try
            ' The decimals for SUR, JUR and TANKA come from the globals gKetaSUR_SYOSU_DISP,
            ' gKetaJUR_SYOSU_DISP and gKetaTANKA_SYOSU_DISP, so the spreadsheet precision follows
            ' those settings. SUR and JUR allow ±9999999; TANKA allows ±999999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            '2015/01/06
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            ' GAI_KIN and GENKA repeat KIN's zero-decimal, 11-digit settings, and GEN_TANKA below
            ' repeats TANKA's, so they are separate names with identical behaviour.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GENKA, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GEN_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            RtnSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' スプレッド項目情報のセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：正常終了 -255：その他エラー</returns>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' Unlike the other functions, the status is not set at its declaration; it becomes -255 as
        ' the first step inside Try.
        Dim RtnSts As Integer

        Dim p_Fld As Integer

        ' These two counters are used only by the hidden-field loop, to give those fields
        ' consecutive positions after the last displayed column.
        Dim p_RetuPos, p_DanPos As Integer

        Try

            PO_ErrMsg = ""

            RtnSts = -255

            ' m_SpdInfo is the shared description that the other spreadsheet handling reads. With
            ' DanSuu at 2, every field below uses Dan 0 or 1, and DelChk covers both tiers through
            ' RowSpan 2.
            With m_SpdInfo

                '段数
                .DanSuu = 2

                '列数
                .ColCnt_Dsp = 0
                ' Both column counts start at 0 because the loops below only raise them to the
                ' largest position seen.
                .ColCnt_All = 0

                '単項目セル数
                .FldCnt_Dsp = 33    '表示する項目数（単項目見出し項目数ではないのに注意！）
                ' FldCnt_All is taken from the enum value Count_All, and the ReDim sizes Fld as 0
                ' to Count_All - 1, so fldId values are used directly as array indices. The enum
                ' must therefore stay contiguous from 0, with Count_All last and not a field
                ' itself.
                .FldCnt_All = fldId.Count_All '見出し単項目数を含めたスプレッド上の項目数

                ReDim .Fld(.FldCnt_All - 1)

                '空白セルのスタイル名
                .BlankCellStyleNm = C_STYLENAME_TEXT

                '新規行挿入時の空白セルの値
                .BlankCellValue = ""

            End With

            '----------------------------------------------------------------------
            '単項目セルの情報設定
            '----------------------------------------------------------------------
            For p_Fld = 0 To fldId.HAIFU_KIN

                ' This loop covers fldId values 0 through HAIFU_KIN, the displayed fields. The
                ' second loop covers HIN_SYU_CD through Count_All - 1. An enum value outside
                ' both ranges is never initialized here. A value inside a range but without its
                ' own Case branch stops setup through Case Else.
                With m_SpdInfo.Fld(p_Fld)

                    ' Initialize resets the entry before the Case assigns values, so any property
                    ' a Case does not set, such as ColSpan for most fields, keeps the value
                    ' Initialize gives it.
                    .Initialize()

                    ' Nm is the enum member's name through ToString, so renaming a fldId member
                    ' also changes the name stored for that field.
                    .Nm = CType(p_Fld, fldId).ToString     '項目名
                    .IsDisp = True                          '表示項目かどうか
                    .IsSkip = False                         'スキップ対象項目かどうか
                    ' Displayed fields default to not editable on the new-input row. Only
                    ' DENKU_RM, HIN_CD, BIKOU, BIKOU2, UGSF_FL and
                    ' CHECK_MK override this.
                    .CanEditAsNewRow = False                '新規入力行を編集できるかどうか

                    Select Case p_Fld

                        ' Column 0 spans both tiers. DelChk is the only displayed field with
                        ' IsSkip set to True.
                        Case fldId.DelChk

                            .Retu = 0
                            .Dan = 0
                            .RowSpan = 2
                            .IsSkip = True

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_CHK

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = False

                        ' Order number and line number share column 1. The line number uses the
                        ' hide-zero integer style and starts new rows at 0.
                        Case fldId.JYU_NO

                            .Retu = 1
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.JLINE_NO

                            .Retu = 1
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0


                        ' DENKU_RM is the first of the six displayed fields that stay editable on
                        ' the new-input row.
                        Case fldId.DENKU_RM
                            .Retu = 2
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.HIN_CD
                            .Retu = 3
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT
                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.HIN_NM1
                            .Retu = 3
                            .Dan = 1
                            ' Spanning columns 3 and 4 on tier 1 takes column 4, tier 1, which is
                            ' why KIKAKU uses only column 4, tier 0.
                            .ColSpan = 2

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT
                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                        Case fldId.KIKAKU
                            .Retu = 4
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT
                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                        Case fldId.SOUKO_CD
                            .Retu = 5
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                        Case fldId.SOUKO_RM
                            .Retu = 5
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.LOT_NO
                            .Retu = 6
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.LOT_RENBAN
                            .Retu = 6
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0

                        ' SELL_BY_YMD takes only tier 1 of column 7. No Case in this loop uses
                        ' tier 0 of column 7, tier 1 of column 2 or tier 0 of column 16, and
                        ' BlankCellStyleNm and BlankCellValue above describe cells that have no
                        ' field.
                        Case fldId.SELL_BY_YMD
                            .Retu = 7
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_YMD

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        ' Both price flags sit in column 8 with centred text, and new rows start
                        ' them as empty strings.
                        Case fldId.G_TANKA_FL
                            .Retu = 8
                            .Dan = 0


                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT_MID

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""


                        Case fldId.TANKA_FL
                            .Retu = 8
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT_MID

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""


                        ' The quantity fields IRI_SUR and CASE_SUR use the zero-decimal KIN style,
                        ' not SUR, and their new-row values are Decimal zero (0D) to match the
                        ' currency cells.
                        Case fldId.IRI_SUR
                            .Retu = 9
                            .Dan = 0


                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.CASE_SUR
                            .Retu = 9
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        ' JUR uses the JUR style, whose decimals come from gKetaJUR_SYOSU_DISP.
                        ' Its unit name goes in column 11, beside it.
                        Case fldId.JUR
                            .Retu = 10
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_JUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.JUR_TANI_NM
                            .Retu = 11
                            .Dan = 0


                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT


                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.SUR
                            ' Layout comes from Retu and Dan, not from enum order. SUR sits
                            ' under JUR at column 10, while JUR_TANI_NM is at column 11.
                            ' Each (Retu, Dan) pair must belong to exactly one field.
                            .Retu = 10
                            .Dan = 1
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_SUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D
                        Case fldId.TANI_NM
                            .Retu = 11
                            .Dan = 1


                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        ' GAI_TANKA above GAI_KIN in column 12 use the separately registered GAI
                        ' styles, which have the same settings as TANKA and KIN.
                        Case fldId.GAI_TANKA
                            .Retu = 12
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_GAI_TANKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.GAI_KIN
                            .Retu = 12
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_GAI_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        ' Enum order and screen order differ here as well: GENTANKA (13,0) sits
                        ' above TANKA (13,1), and GEN_ZEIOFF_MOTO (14,0) sits above KIN (14,1).
                        Case fldId.GENTANKA
                            .Retu = 13
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_GEN_TANKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.GEN_ZEIOFF_MOTO
                            .Retu = 14
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_GENKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.TANKA
                            .Retu = 13
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TANKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.KIN
                            .Retu = 14
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        ' Both remark fields are free text in column 15 and editable on the
                        ' new-input row.
                        Case fldId.BIKOU
                            .Retu = 15
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.BIKOU2
                            .Retu = 15
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        ' UGSF_FL and CHECK_MK are checkboxes that start as False on new rows and,
                        ' unlike the other displayed fields, can be edited there.
                        Case fldId.UGSF_FL
                            .Retu = 16
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_CHK

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True

                        Case fldId.CHECK_MK
                            .Retu = 17
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_CHK

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True

                        ' KAZEI_RM is text in column 17, under the CHECK_MK checkbox, and not
                        ' editable on the new-input row.
                        Case fldId.KAZEI_RM
                            .Retu = 17
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        ' Column 18 holds the last displayed fields. With a ColSpan of 1, this
                        ' column makes ColCnt_Dsp end at 19.
                        Case fldId.GEN_ZEIOFF_Haifugo
                            .Retu = 18
                            .Dan = 0

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.HAIFU_KIN
                            .Retu = 18
                            .Dan = 1

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        ' When a fldId value in this range has no branch, the message is set and
                        ' Exit Try leaves RtnSts at -255. Entries already filled stay in
                        ' m_SpdInfo, and the hidden-field loop does not run.
                        Case Else

                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" &
                                vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try

                    End Select

                    'スプレッドの列数（最大値）をセット
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        ' ColCnt_Dsp ends as the largest Retu + ColSpan over all displayed fields.
                        ' For example, HIN_NM1 at column 3 spanning 2 reaches 5. ColCnt_All is
                        ' kept equal to it here and only grows further in the hidden-field loop.
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If

                End With

            Next p_Fld

            '----------------------------------------------------------------------
            '単項目見出し項目（仮想）の情報設定
            '----------------------------------------------------------------------
            p_RetuPos = m_SpdInfo.ColCnt_Dsp
            ' Starting the tier at -1 makes the first increment give tier 0. Hidden fields then
            ' fill tier 0 and tier 1 of each column before moving right. For example, if
            ' ColCnt_Dsp is 19, the first hidden field goes to (19,0), the second to (19,1) and
            ' the third to (20,0).
            p_DanPos = -1
            ' The position comes from the counters, not from the Case, so the order of fldId
            ' members in this range decides which column each hidden field lands in.
            For p_Fld = fldId.HIN_SYU_CD To fldId.Count_All - 1
                p_DanPos += 1   '段位置をインクリメント
                If p_DanPos > 1 Then
                    p_DanPos = 0
                    p_RetuPos += 1  '列位置をインクリメント
                End If
                With m_SpdInfo.Fld(p_Fld)

                    .Initialize()

                    .Nm = CType(p_Fld, fldId).ToString     '項目名

                    .Retu = p_RetuPos   '列
                    .Dan = p_DanPos     '段

                    ' Hidden fields are never displayed, are always skipped and are never editable
                    ' on the new row; each Case sets only the style and the starting value.
                    .IsDisp = False     '表示項目かどうか
                    .IsSkip = True      'スキップ対象項目かどうか
                    .CanEditAsNewRow = False                '新規入力行を編集できるかどうか

                    Select Case p_Fld

                        Case fldId.HIN_SYU_BNR

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0

                        ' JCNTER starts new rows at -1, while the other integer counters in this
                        ' loop start at 0.
                        Case fldId.JCNTER

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = -1

                        Case fldId.JMEI_SEQ

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0

                        Case fldId.MEI_SEQ

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0

                        Case fldId.JDATA_NO

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.DENKU_CD

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.Sou_JIGYOU_CD

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.ZEIRIT

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0

                        ' Flag-like fields such as ZEIRIT_KBN, SYUKKA_FL, Hin_LOT_FL,
                        ' Hin_ZAIKO_YOUHI and Hin_GENKA_HOU store an FKDef enum member as their
                        ' starting value in an INTEGER-style cell.
                        Case fldId.ZEIRIT_KBN

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = FKDef.genmZeiRitKbn.Common

                        Case fldId.ZEI

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.ZEIOFF

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.SYUKKA_FL
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = FKDef.genmSyukkaFl.Mi

                        Case fldId.SyukkaCnt_Other
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0

                        Case fldId.SyukkaSur_Other

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_SUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.SyukkaJur_Other

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_JUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.SyukkaKin_Other

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.JyuSur

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_SUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.JyuJur

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_JUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.JyuKin

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_KIN

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_JIGYOU_CD

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.Hin_LOT_FL

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = FKDef.genmLotFl.Normal

                        Case fldId.Hin_TANI_JUR

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_JUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HIRI_SUR

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_SUR

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_ZAIKO_YOUHI

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed

                        Case fldId.Hin_GENKA_HOU

                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_INTEGER

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = FKDef.genmGenkaHou.StandardCost

                        Case fldId.GenTnk_Standard
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TANKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D
                        Case fldId.GenTnk_ZaikoTnk
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TANKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D
                        Case fldId.GenTnk_Lot
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TANKA

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = 0D

                        ' HIN_SYU_CD is the first value of the loop range, but its branch sits
                        ' near the end. The order of Case branches has no effect; only whether
                        ' every value is covered matters.
                        Case fldId.HIN_SYU_CD
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.KAZEI_CD
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        Case fldId.LOT_IN_YMD    '区分備考
                            '表示項目属性（データ入力セル属性）
                            .CellStyleNm = C_STYLENAME_TEXT

                            '新規行挿入時のセルの値
                            .ValueAsNewRow = ""

                        ' Same failure path as the first loop, with the same message. Hidden
                        ' entries set before the missing value stay filled, and the rest are left
                        ' as they were.
                        Case Else

                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" &
                                vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try

                    End Select

                    'スプレッドの列数（最大値）をセット
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If

                End With

            Next p_Fld

            ' Reached only when both loops finish with every fldId value handled.
            RtnSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnSts

    End Function
#End Region

#Region "ショートカットキーの設定"
    ''' <summary>
    ''' Builds a list of control names and passes it as an array, with False, to CtlDef.SetShortcuts
    ''' for GcShortcut1. The status and error message follow the same convention as the other setup
    ''' functions.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer = -255
        ' The list is cleared before use, so only the names added here are passed on.
        Dim h_cname As New List(Of String)

        Try

            PO_ErrMsg = ""

            'F1 に 議事録ボタン設定を外す
            '1.1 2020/04/17
            h_cname.Clear()
            h_cname.Add("cboEditor_Bikou")
            ' ToArray passes the names as an array; cboEditor_Bikou is the only name in the list.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, h_cname.ToArray, False)

            RtnSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnSts
    End Function
#End Region

End Class
