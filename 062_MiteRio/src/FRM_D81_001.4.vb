' Sets up the payment-slip entry screen: input limits on the header controls, the spreadsheet's
' named cell styles, and a two-tier layout where each record spans two sheet rows. SetSpdInfo
' fills the shared m_SpdInfo table with each field's column, tier, style and new-row default.
' SkipSetting_By_C11_KOUMOKU then reads the skip table and turns off tab stops or sets IsSkip on
' fields, so it must run after SetSpdInfo, which resets every flag. SpdInitialize sizes and hides
' sheet columns from the same table. ShrinkHeaderPanel and ChangeMenuEnabled adjust the header
' height and the row menu. Each function returns C_OK or C_ERROR and sets the error message
' through PO_ErrMsg.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "構造体定義"

#End Region

#Region "変数宣言"

#End Region

#Region "汎用関数"

    ''' <summary>
    ''' Controlsコレクションによってアクセスできる通常コントロールのプロパティを設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()
        ''仕入先コード
        With CType(txtSirskCd, Ctl_GcColorText)
            ' The supplier code takes its format and IME mode from the shared master-code editor
            ' settings, so it follows the same character rules as other code fields.
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            ' The 14-character limit applies to what can be typed. Format and IME mode above
            ' decide which characters are accepted.
            .MaxLength = 14
        End With
        ''伝票日付
        With CType(txtDenYmd, Ctl_GcColorDate)
            ' Each date box gets the same bounds, 1901/01/01 to 2999/12/31, given as date strings.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        ''締日付
        With CType(txtSimeYmd, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        ''担当者コード
        txtTanCd.MaxLength = 4
        ''摘要コード
        txtTekiCd.MaxLength = 7
        ''摘要名1
        txtTekiNm1.MaxLength = 20
        ''摘要名2
        txtTekiNm2.MaxLength = 20
        ''レート
        With CType(txtRate, Ctl_GcColorNum)
            ' The bounds 0 to 9999.9999 allow four digits either side of the decimal point,
            ' matching the 4 and 4 passed to SetInputFields below.
            .orgMinValue = 0
            .orgMaxValue = 9999.9999D
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")
        End With
        ''入力者日付
        With CType(txtEditorYmd, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        'Controlsコレクション内にあるコントロールがAllowDropプロパティをサポートするときに、AllowDropプロパティをTrueにする
        '※Nothing初期化関数定義時に設定する必要あり
        Call InitChildCtrlAllowDrop(Me.grpKey)
        Call InitChildCtrlAllowDrop(Me.grpHd)
        Call InitChildCtrlAllowDrop(Me.grpBd)
    End Sub

#End Region

#Region "画面独自関数"

    ''' <summary>
    ''' SpdMakeNamedStyle    名前付きセルスタイルの作成を行うクラス
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常終了, 0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' The result starts as C_ERROR, so any Exit Try from a failed step returns an error with
        ' no further code needed.
        SpdMakeNamedStyle = C_ERROR
        Try
            PO_ErrMsg = ""

            ' Each registration stops the chain on its first failure. PO_ErrMsg then holds the
            ' message SpdComm set, and later styles are not created. The style names created here
            ' are the ones SetSpdInfo assigns to fields through CellStyleNm.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then Exit Try
            ' The amount style allows whole numbers from -99999999999 to 99999999999.
            ' C_STYLENAME_INTEGER below uses the narrower range -999999999 to 999999999 and is
            ' used for the hidden sequence field.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> C_OK Then Exit Try

            ' C_OK is reached only when all seven styles were added.
            SpdMakeNamedStyle = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            ' Frame 0 of a stack trace built here is the method running this Catch, so the message
            ' ends with this class and method name.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' SetSpdInfo   スプレッド項目情報：ディフォルト設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常終了, 0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds m_SpdInfo from scratch each call: Fld is reallocated and every field
        ' re-initialized, which discards any IsSkip set earlier.
        SetSpdInfo = C_ERROR
        Try
            PO_ErrMsg = ""

            '２段あり(LINECNT=2)の場合に定義
            With m_SpdInfo
                '１行のセル配置サイズ設定
                .DanSuu = 2                         '１行のセル配置段数（１～）
                ' Both column counts start at zero. The loops below raise them to the widest Retu
                ' + ColSpan reached, so they never need setting by hand here.
                .ColCnt_Dsp = 0                     '１行のセル配置列数 使用列数（実配置セル数の最大--１～）
                .ColCnt_All = 0                     '１行のセル配置列数 全数（使用列数＋スプレッド上で使用する非表示項目の数）
                .FldCnt_Dsp = 12                    '項目数      使用数（実配置定義数）
                .FldCnt_All = 16                    '項目数      全数（使用数＋スプレッド上で使用する非表示項目の数）
                ' Fld has FldCnt_All (16) slots. The hidden-field loop writes up to Fld(CHECK_MK +
                ' 4), so CHECK_MK + 4 must stay below 16.
                ReDim .Fld(.FldCnt_All - 1)         '項目情報

                'キースプレッドの空行用設定
                .BlankCellStyleNm = C_STYLENAME_TEXT   '書式名称
                ' The blank record shown at the sheet's end uses the plain text style and an empty
                ' value.
                .BlankCellValue = ""                '値

            End With

            '非表示項目
            'スプレッド項目情報
            Dim intRetu As Integer
            ' intRetu and intDan track the column and tier for the hidden fields placed after the
            ' displayed ones.
            Dim intDan As Integer

            ' Every index from 0 to CHECK_MK must have a Case below. An unmatched fldId value
            ' falls to Case Else and aborts the whole setup with C_ERROR.
            For intCount As Integer = 0 To fldId.CHECK_MK                 'セル配置定義項目
                ' The loop index doubles as the fldId value, so Fld slot order matches the enum
                ' order.
                With m_SpdInfo.Fld(intCount)
                    .Initialize()
                    ' Nm is the enum member's name, which links each slot to its field by name.
                    .Nm = CType(intCount, fldId).ToString
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False
                    Select Case intCount
                        Case fldId.DelChk                              '削除
                            .Retu = 0
                            .Dan = 0
                            ' DelChk spans both tiers of the record in column 0.
                            .RowSpan = 2
                            ' DelChk and KOZA_SYU_NM start skipped. The skip table can add skips but
                            ' never clears these.
                            .IsSkip = True
                            .CellStyleNm = C_STYLENAME_CHK          '書式名称
                            .ValueAsNewRow = False                  '行挿入時設定値
                        ' Resulting layout, tier 0 then tier 1 by column: 0 DelChk over both
                        ' tiers; 1 DENKU_RM / empty; 2-4 KOZA_NM / TEG_NO, FUR_YMD, TEG_YMD; 5
                        ' KOZA_SYU_NM / KIN; 6 empty / MIHA_KIN; 7 BIKOU / TOKSK_RM; 8 CHECK_MK /
                        ' empty.
                        Case fldId.DENKU_RM                         '伝区
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT         '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                            .CanEditAsNewRow = True                 '行挿入時の使用可フラグ
                        Case fldId.KOZA_NM                         '取引口座
                            .Retu = 2
                            .Dan = 0
                            ' A ColSpan of 3 makes KOZA_NM cover columns 2, 3 and 4 of tier 0.
                            ' This is why three tier-1 fields sit at Retu 2, 3 and 4.
                            .ColSpan = 3
                            .CellStyleNm = C_STYLENAME_TEXT         '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                            .CanEditAsNewRow = True                 '行挿入時の使用可フラグ
                        Case fldId.TEG_NO                           '手形No
                            ' TEG_NO sits in tier 1 under the three-column span of KOZA_NM, and
                            ' KOZA_SYU_NM shares column 5 with KIN. Fields may share a Retu only on
                            ' different Dan.
                            .Retu = 2
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT         '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                        Case fldId.FUR_YMD                          '振出日
                            .Retu = 3
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD          '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                        Case fldId.TEG_YMD                         '手形期日
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD          '書式名称
                            .ValueAsNewRow = ""                '行挿入時設定値
                        Case fldId.KOZA_SYU_NM                         '口座種別
                            .Retu = 5
                            .Dan = 0
                            .IsSkip = True
                            .CellStyleNm = C_STYLENAME_TEXT         '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                        Case fldId.KIN                              '支払額
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN          '書式名称
                            ' Amount fields default to a Decimal zero on a new row, matching the
                            ' currency style rather than the empty string used by text fields.
                            .ValueAsNewRow = 0D                     '行挿入時設定値
                            .CanEditAsNewRow = True                 '行挿入時の使用可フラグ
                        Case fldId.MIHA_KIN                         '内未払額
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN          '書式名称
                            .ValueAsNewRow = 0D                     '行挿入時設定値
                            .CanEditAsNewRow = True                 '行挿入時の使用可フラグ
                        Case fldId.BIKOU                          '備考
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT         '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                            .CanEditAsNewRow = True                 '行挿入時の使用可フラグ
                        Case fldId.TOKSK_RM                         '相殺得意先
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT         '書式名称
                            .ValueAsNewRow = ""                     '行挿入時設定値
                        Case fldId.CHECK_MK                         'ﾏｰｸ
                            .Retu = 8
                            .Dan = 0
                            ' CHECK_MK at Retu 8 is the rightmost displayed field, so it sets
                            ' ColCnt_Dsp to 8 plus its ColSpan.
                            .CellStyleNm = C_STYLENAME_CHK          '書式名称==左寄せに
                            .ValueAsNewRow = False                  '行挿入時設定値
                            .CanEditAsNewRow = True                 '行挿入時の使用可フラグ
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select
                    'セル配置仮サイズ設定
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        ' ColCnt_All is raised together with ColCnt_Dsp here. The hidden-field
                        ' loop then extends ColCnt_All alone. Example: KOZA_NM gives 2 + 3 = 5,
                        ' and later fields at Retu 7 and 8 push the count further.
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            ' Hidden fields start in the first column past the displayed ones. With a displayed
            ' width of 9, their columns would be 9 and 10.
            intRetu = m_SpdInfo.ColCnt_Dsp
            intDan = -1
            ' The four hidden fields fill two columns to the right of the displayed ones, two
            ' tiers each: CHECK_MK+1 at (ColCnt_Dsp, 0), +2 at (ColCnt_Dsp, 1), +3 at
            ' (ColCnt_Dsp+1, 0), +4 at (ColCnt_Dsp+1, 1). ColCnt_All ends at ColCnt_Dsp + 2.
            For intCount As Integer = fldId.CHECK_MK + 1 To fldId.CHECK_MK + 4  'セル配置定義以外で使用する項目
                ' intDan starts at -1 so the first pass lands on tier 0 without advancing the
                ' column. Each third pass wraps back to tier 0 in the next column.
                intDan = intDan + 1
                If intDan > 1 Then
                    intDan = 0
                    intRetu = intRetu + 1
                End If
                With m_SpdInfo.Fld(intCount)
                    .Initialize()
                    .Nm = CType(intCount, fldId).ToString
                    .Retu = intRetu
                    .Dan = intDan
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False
                    Select Case intCount
                        Case fldId.CHECK_MK + 1                         '非表示：MEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER          '書式名称
                            .ValueAsNewRow = 0                          '行挿入時設定値
                        Case fldId.CHECK_MK + 2                         '非表示：DENKU_CD
                            .CellStyleNm = C_STYLENAME_TEXT             '書式名称
                            .ValueAsNewRow = ""                         '行挿入時設定値
                        Case fldId.CHECK_MK + 3
                            .CellStyleNm = C_STYLENAME_TEXT             '書式名称
                            .ValueAsNewRow = ""                         '行挿入時設定値
                        Case fldId.CHECK_MK + 4
                            .CellStyleNm = C_STYLENAME_TEXT             '書式名称
                            .ValueAsNewRow = ""                         '行挿入時設定値
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select
                    'セル配置仮サイズ設定
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        ' Only the column index plus one is compared, since hidden fields have no
                        ' span set here.
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next

            SetSpdInfo = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' SetShortcutsAll   ショートカットキー設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常終了, 0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The result is C_ERROR unless SetShortcuts returns without throwing.
        SetShortcutsAll = C_ERROR
        Dim List_ScExcept As New List(Of String)

        Try
            PO_ErrMsg = ""

            List_ScExcept.Clear()
            ' The exclusion list is empty, so no control is passed as an exception to the shortcut
            ' setup.
            SetShortcuts(Me, GcShortcut1, List_ScExcept.ToArray, False)

            SetShortcutsAll = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' SkipSetting_By_C11_KOUMOKU
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常終了, 0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer
        ' Reads which items the current operator's skip settings exclude, for slip class '3' and
        ' the current company. Header items lose their tab stop, and spreadsheet fields get IsSkip
        ' so the cursor passes over them.
        SkipSetting_By_C11_KOUMOKU = C_ERROR

        Dim Com01Err As Com01Def.Com01Err
        Dim SQL As String
        Dim DS_C11 As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            SQL = ""

            SQL &= "SELECT"
            SQL &= " A.* "
            SQL &= "FROM"
            SQL &= " C11_KOUMOKU AS A "
            SQL &= "WHERE"
            SQL &= " A.DEN_BNR_CD = '3' AND"
            ' Doubling every single quote keeps the operator code inside the SQL string literal.
            ' The company code below is handled the same way.
            SQL &= " A.TAN_CD = '" & Replace(gstrInpMan, "'", "''") & "' AND"
            SQL &= " A.SIYO_KBN = 1 AND"
            SQL &= " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            DS_C11 = New DataSet
            ' A result other than Ok is split into two cases. Inv triggers the fallback query
            ' below, and any other result is a read error.
            Com01Err = gcnnMain.ExecuteAdapter(SQL, DS_C11, "")
            If Com01Err <> Com01Def.Com01Err.Ok Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    SQL = ""
                    SQL &= "SELECT"
                    SQL &= " A.* "
                    SQL &= "FROM"
                    SQL &= " C11_KOUMOKU AS A "
                    SQL &= "WHERE"
                    SQL &= " A.DEN_BNR_CD = '3' AND"
                    ' The fallback picks rows whose operator code is blank after trimming, which
                    ' act as the company-wide settings when the operator has none.
                    SQL &= " RTRIM(A.TAN_CD) = '' AND"
                    SQL &= " A.SIYO_KBN = 1 AND"
                    SQL &= " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    DS_C11 = New DataSet
                    Com01Err = gcnnMain.ExecuteAdapter(SQL, DS_C11, "")
                    If Com01Err = Com01Def.Com01Err.Ok Then
                    ElseIf Com01Err = Com01Def.Com01Err.Inv Then
                        ' Inv on the fallback means there are no settings at all. The function
                        ' returns 0 without touching tab stops or skip flags, so the defaults from
                        ' SetSpdInfo stand.
                        SkipSetting_By_C11_KOUMOKU = 0
                        Exit Try
                    Else
                        PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                        Exit Try
                    End If
                Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' The loop reads whichever query last returned Ok. Only rows with CHECK_FL equal to 1
            ' change anything.
            For intCount As Integer = 0 To DS_C11.Tables(0).Rows.Count - 1
                ' A null CHECK_MK makes CInt throw, which ends in the Catch and returns C_ERROR,
                ' leaving any rows already read applied.
                If CInt(DS_C11.Tables(0).Rows(intCount)("CHECK_FL")) = 1 Then
                    ' The item name is trimmed before matching, so padded column values still
                    ' match. Names not listed are ignored. Some table names differ from the field
                    ' they map to: DENKU_CD sets DENKU_RM, KOZA_NO sets KOZA_NM, and TOKSK_CD sets
                    ' TOKSK_RM.
                    Select Case Trim(CStr(DS_C11.Tables(0).Rows(intCount)("KOUMOKU")))
                        Case "DEN_YMD"
                            txtDenYmd.TabStop = False
                        Case "SIME_YMD"
                            txtSimeYmd.TabStop = False
                        Case "TAN_CD"
                            txtTanCd.TabStop = False
                        Case "TEKI_CD"
                            txtTekiCd.TabStop = False
                        Case "TEKI_NM1"
                            txtTekiNm1.TabStop = False
                        Case "TEKI_NM2"
                            txtTekiNm2.TabStop = False
                        Case "FB_FL"
                            chkFbFl.TabStop = False
                        Case "DENKU_CD"
                            ' m_SpdInfo.Fld must already be allocated by SetSpdInfo here. Running
                            ' this first would throw, and a later SetSpdInfo would reset these
                            ' flags.
                            m_SpdInfo.Fld(fldId.DENKU_RM).IsSkip = True
                        Case "KOZA_NO"
                            m_SpdInfo.Fld(fldId.KOZA_NM).IsSkip = True
                        Case "TEG_NO"
                            m_SpdInfo.Fld(fldId.TEG_NO).IsSkip = True
                        Case "FUR_YMD"
                            m_SpdInfo.Fld(fldId.FUR_YMD).IsSkip = True
                        Case "TEG_YMD"
                            m_SpdInfo.Fld(fldId.TEG_YMD).IsSkip = True
                        Case "KIN"
                            m_SpdInfo.Fld(fldId.KIN).IsSkip = True
                        Case "MIHA_KIN"
                            m_SpdInfo.Fld(fldId.MIHA_KIN).IsSkip = True
                        Case "BIKOU"
                            m_SpdInfo.Fld(fldId.BIKOU).IsSkip = True
                        Case "TOKSK_CD"
                            m_SpdInfo.Fld(fldId.TOKSK_RM).IsSkip = True
                        Case "CHECK_MK"
                            m_SpdInfo.Fld(fldId.CHECK_MK).IsSkip = True
                    End Select
                End If
            Next

            SkipSetting_By_C11_KOUMOKU = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The dataset is disposed on every path, including after an early Exit Try. Any error
            ' during disposal is swallowed so it cannot replace the result already set.
            Try
                If DS_C11 IsNot Nothing Then
                    DS_C11.Dispose()
                    DS_C11 = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' ShrinkHeaderPanel   明細部に明細表示しないときに
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常終了, 0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ' Hides each header sub-panel that has no visible control, then shrinks the header group
        ' to fit the panels still shown.
        ShrinkHeaderPanel = C_ERROR

        Dim PNL As New Control
        Dim CTL As New Control
        Dim blnVisibleCtl As Boolean
        Dim intBottom As Integer = 0

        Try
            PO_ErrMsg = ""

            ' Only children whose runtime type name is exactly "Panel" are considered. Other
            ' controls and types derived from Panel are left alone.
            For Each PNL In pnlHd.Controls
                If PNL.GetType.Name = "Panel" Then
                    blnVisibleCtl = False
                    ' One visible child is enough to keep the panel shown, so the inner loop stops
                    ' at the first one.
                    For Each CTL In PNL.Controls
                        If CTL.Visible = True Then
                            blnVisibleCtl = True
                            Exit For
                        End If
                    Next

                    If blnVisibleCtl = True Then
                        PNL.Visible = True
                    Else
                        PNL.Visible = False
                    End If
                End If
            Next

            For Each PNL In pnlHd.Controls
                ' The bottom edge is the largest Top + Height among visible panels. Example:
                ' panels at Top 0 height 40 and Top 45 height 30 give 75.
                If PNL.GetType.Name = "Panel" And PNL.Visible = True Then
                    With PNL
                        If .Top + .Height > intBottom Then
                            intBottom = .Top + .Height
                        End If
                    End With
                End If
            Next
            ' A margin of 37 is added below the lowest panel. With no visible panel, intBottom
            ' stays 0 and the group becomes 37 high.
            grpHd.Height = intBottom + 37

            ShrinkHeaderPanel = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' SpdInitialize    スプレッドの初期処理を行うクラス
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常終了, 0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Depends on m_SpdInfo from SetSpdInfo: ColCnt_All sets the column count, and the field
        ' table decides which displayed columns stay visible.
        SpdInitialize = C_ERROR
        Try
            PO_ErrMsg = ""

            'スプレッド初期化

            'フォーカスセル表示設定
            spd1.TabStripPolicy = TabStripPolicy.Always
            ' The sheet fills its container, so its size follows the body area rather than a fixed
            ' size.
            spd1.Dock = DockStyle.Fill


            '１＿フォーカスセルインジケータの設定
            SpdComm.SetFocusIndicator(spd1)

            '２＿フォーカス設定
            SpdComm.ChangeInputmap(spd1)

            '３＿選択ブロックオプション初期化
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            ' Per-sheet settings limit selection to a single cell range, fix the row height at 20,
            ' and stop the user resizing rows or headers.
            With spd1_Main
                '初期処理
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1     '基準セルの相対位置用フォーマット設定
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single '選択方法 ※単一範囲を設定
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell       'セル選択を設定
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal           '操作モード ※通常モードを設定
                .RowHeader.Columns(-1).Resizable = False                            'ヘッダー幅変更不可設定
                .Rows.Default.Height = 20                                           'セル高さ ※Row.DEFAULTで設定
                .Rows(-1).Resizable = False                                         '高さ変更不可設定
                .ColumnHeader.Rows(-1).Resizable = False                            'ヘッダー行の高さ変更不可設定

                '列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All
                ' Columns from ColCnt_Dsp to the end hold only the hidden fields, so they are
                ' always hidden.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
                '罫線定義
                Dim Mrk(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                ' Mrk has one entry per displayed column. It records whether any displayed field
                ' covers that column.
                For intCount As Integer = 0 To Mrk.Length - 1
                    Mrk(intCount) = False
                Next
                ' Only fields 0 to CHECK_MK are checked, since the hidden fields sit outside Mrk's
                ' range.
                For intIDCnt As Integer = 0 To fldId.CHECK_MK
                    With m_SpdInfo.Fld(intIDCnt)
                        If .IsDisp = True Then
                            ' A field marks every column its span covers. KOZA_NM at Retu 2 with
                            ' ColSpan 3 marks columns 2, 3 and 4.
                            For intCount As Integer = .Retu To .Retu + .ColSpan - 1
                                Mrk(intCount) = True
                            Next
                        End If
                    End With
                Next
                ' Any displayed column that no visible field covers is hidden, so gaps in the
                ' layout take no width on screen.
                For intCount As Integer = 0 To Mrk.Length - 1
                    If Not Mrk(intCount) Then
                        spd1_Main.Columns(intCount).Visible = False
                    End If
                Next
            End With

            SpdInitialize = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' メニュー使用可否設定処理
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer,
                                      ByRef PO_ErrMsg As String) As Integer
        ' Moves the editor to the same tier of the target record, then enables insert, move-up and
        ' move-down based on the permission flags and the target row's position.
        ChangeMenuEnabled = C_ERROR

        Try

            PO_ErrMsg = ""
            ' Both values round a sheet row down to the first row of its record. Example with
            ' DanSuu 2: m_curRow 5 gives 4, and PI_Row 8 gives 8.
            Dim iStartLineNo As Integer = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            Dim iEndLineNo As Integer = PI_Row - PI_Row Mod m_SpdInfo.DanSuu

            Call HideEditor(True)
            ' Adding the record offset to m_curRow keeps the same tier in the new record. In the
            ' example, 5 + (8 - 4) = 9, the tier-1 row of the record that starts at 8.
            Call ShowEditor(m_curRow + (iEndLineNo - iStartLineNo), m_curCol, True, False)

            ' intMaxRow is the last sheet row that holds data.
            Dim intMaxRow As Integer = spd1_Main.RowCount - 1

            If m_GamenKyoka.RowAdd = True Then
                ' With row adding allowed, the trailing blank record takes the last DanSuu rows
                ' and is excluded. Example: RowCount 10 gives 9 - 2 = 7.
                intMaxRow -= m_SpdInfo.DanSuu
            End If

            '行挿入可否判定
            If m_GamenKyoka.EditValue = True AndAlso
               m_GamenKyoka.RowAdd = True AndAlso
              (PI_Row <= intMaxRow) Then            '空行より前の行
                ' Insert is offered on any data row, including the last record, but not on the
                ' blank record at the end.
                mnuRowIns.Enabled = True
            Else
                mnuRowIns.Enabled = False
            End If
            '上へ移動可否判定
            If m_GamenKyoka.EditValue = True AndAlso
               m_GamenKyoka.RowMov = True AndAlso
               (m_SpdInfo.DanSuu - 1 < PI_Row AndAlso
              (PI_Row <= intMaxRow)) Then           '先頭行より後で空行より前の行
                ' PI_Row above DanSuu - 1 means the target is not in the first record, which has
                ' nowhere to move up to. With DanSuu 2, rows 0 and 1 are excluded.
                mnuRowUp.Enabled = True
            Else
                mnuRowUp.Enabled = False
            End If

            '下へ移動可否判定
            If m_GamenKyoka.EditValue = True AndAlso
               m_GamenKyoka.RowMov = True AndAlso
               (0 <= PI_Row AndAlso
               PI_Row <= intMaxRow - m_SpdInfo.DanSuu) Then        '空行より前の最終行より前の行
                ' Move-down needs a full data record after the target. With intMaxRow 7 and DanSuu
                ' 2, row 4 qualifies (4 <= 5), but row 6, in the last data record, does not.
                mnuRowDown.Enabled = True
            Else
                mnuRowDown.Enabled = False
            End If

            ' C_OK is set only after all three menu items have been updated.
            ChangeMenuEnabled = C_OK
        Catch ex As Exception
            '呼び出し元のメソッド名取得
            Dim st As New System.Diagnostics.StackTrace(False)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
#End Region

End Class
